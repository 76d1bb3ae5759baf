' Builds and previews or exports the Crystal report for one inventory document. It runs eight
' queries keyed on the inventory number over one shared ADO connection. It binds the recordsets by
' position to the report's tables and to any subreports, then applies paper, orientation and
' margin settings. The order of the query list must match the report's table order. The connection
' and recordsets stay open until the preview closes or the export finishes; then they are closed
' and a temporary report file, if present, is copied over the report file.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module Sk_ModInventory
    Public Function SK_InventoryPrintPreview(ByRef P_RptName As Object, ByRef P_Invno As Object, Optional ByRef P_Type As Integer = 0, Optional ByRef P_PrtSetup As Integer = 0, Optional ByRef P_Papersize As Integer = 0, Optional ByRef P_Height As Integer = 0, Optional ByRef P_Width As Integer = 0, Optional ByRef P_Orientation As Integer = 0, Optional ByRef P_Top As Integer = 0, Optional ByRef P_Bottom As Integer = 0, Optional ByRef P_Left As Integer = 0, Optional ByRef P_Right As Integer = 0)
        ' Every runtime error jumps to GradeError, which resumes at the statement after the
        ' failing one, so the function carries on to its end even when a query, report load or
        ' export fails.
        On Error GoTo GradeError
        Dim FsNew As Object, CrApplication As New CRAXDDRT.Application
        Dim CrReport As CRAXDDRT.Report
        Dim I As Integer, Psno, Portrait, Landscape, A, PaperSize As Object
        Dim OpN, OpNPath, Pa, Sname, CrFormulaFields, CrRptSecObject, getfilter As Object
        Dim PN, SoubRptName, SubrptName, PaperWCM, PS As Object
        Dim DirNameOAe, DirNameDetail, DirNameSale, DirNamePara, DirNamePart, DirNameDist, DirNameProd, DirNameComp As String
        Dim ALLDAta, STitem() As String
        Dim Open_con As New Connection
        Dim SourceObject() As Recordset
        Dim j, Upri, tcr As Object
        Dim RSParty As New Recordset
        Dim RSDistrict As New Recordset
        Dim rsproduct As New Recordset, RSS, DSFunction As Recordset
        Dim FrmReport As Sk_FrmReport = Sk_FrmReport
        Dim SUB_Rpt() As CRAXDDRT.Report, Count As Object, TotalReport, x, f, ff, aa As Integer
        Dim P_String, Pgst, PgstNo, CrSubRptName As Object
        Open_con.Open(ADOStrcnn)
        FrmReport.Text = "Print Preview"
        ' Val turns P_Invno into a number before it is joined into the SQL, so "12abc" becomes 12
        ' and the filter reads Inventoryno = (12).
        DirNameOAe = "Select * From Inventory Where Inventoryno = (" & Val(P_Invno) & ")"
        DirNameDetail = "Select * From Inventorydetail Where Inventoryno = (" & Val(P_Invno) & ")"
        DirNameSale = "Select inventorydetailtransitsale.*,Sale.* From inventorydetailtransitsale INNER JOIN Sale On inventorydetailtransitsale.transitinvno = Sale.Invno Where inventorydetailtransitsale.Inventoryno = (" & Val(P_Invno) & ")"

        DirNamePara = "Select inventorydetailtransittout.*,Transferout.* From inventorydetailtransittout INNER JOIN Transferout On inventorydetailtransittout.transitinvno = Transferout.Invno Where inventorydetailtransittout.Inventoryno = (" & Val(P_Invno) & ")"
        DirNamePart = "Select * From Party"
        DirNameDist = "Select * From district"
        DirNameProd = "Select * From Product"
        DirNameComp = "Select * From Company"

Getallsourcedata:
        ' The queries are joined with "::" and split back into elements 0 to 7 in this order:
        ' inventory, detail, sale, transfer-out, party, district, product, company. Table binding
        ' below depends on that order.
        ALLDAta = DirNameOAe & "::" & DirNameDetail & "::" & DirNameSale & "::" & DirNamePara & "::" & DirNamePart & "::" & DirNameDist & "::" & DirNameProd & "::" & DirNameComp

        STitem = Split(ALLDAta, "::")
        Upri = UBound(STitem)
        ReDim SourceObject(Upri)
        For I = LBound(STitem) To UBound(STitem)
            SourceObject(I) = New Recordset
            ' All recordsets share Open_con, which must stay open until the report has been shown
            ' or exported.
            SourceObject(I).Open(STitem(I), Open_con, CursorTypeEnum.adOpenDynamic)
        Next
        CrReport = Nothing

        getfilter = OpNPath & "\" & P_RptName

        CrReport = CrApplication.OpenReport(getfilter, 1)


        ' Sections are numbered from 1. Each object whose Kind equals PN adds its subreport name
        ' to a comma list, e.g. "A" and then "A,B".
        For I = 1 To CrReport.Sections.Count
            For Each CrRptSecObject In CrReport.Sections(I).ReportObjects
                CrFormulaFields = CrRptSecObject.Kind
                If CrRptSecObject.Kind = PN Then
                    CrSubRptName = CrRptSecObject.SubreportName
                    If SoubRptName = "" Then SoubRptName = CrSubRptName Else SoubRptName = SoubRptName & "," & CrSubRptName
                End If
            Next
        Next

        With CrReport
            For Psno = 1 To .Database.Tables.Count
                ' Report tables are numbered from 1 and the recordset array from 0, so table 1
                ' gets SourceObject(0), the Inventory query.
                .Database.Tables(Psno).SetDataSource(SourceObject(Psno - 1))
                .Database.Tables(Psno).Location = Open_con.Properties(7).Value
            Next
        End With
        ' When any subreport name was collected, each entry of SubrptName is opened and bound with
        ' the same positional table-to-query mapping as the main report.
        If SoubRptName.ToString.Trim <> "" Then
            Count = UBound(SubrptName)

            ReDim SUB_Rpt(Count)
            For x = LBound(SubrptName) To UBound(SubrptName)
                SUB_Rpt(x) = Nothing
                SUB_Rpt(x) = CrReport.OpenSubreport("" & SubrptName(x) & "")
                With SUB_Rpt
                    With SUB_Rpt(x)
                        For Psno = 1 To .Database.Tables.Count
                            .Database.Tables(Psno).SetDataSource(SourceObject(Psno - 1))
                            .Database.Tables(Psno).Location = Open_con.Properties(7).Value
                        Next
                    End With
                End With
            Next
        End If
        ' Discarding saved data makes the report use the recordsets just bound rather than data
        ' stored in the file.
        CrReport.DiscardSavedData()
        CrReport.PaperSize = P_Papersize

        If P_Papersize = 256 Then
            CrReport.SetUserPaperSize(PaperWCM(P_Height), PaperWCM(P_Width))
        End If
        ' Orientation 1 picks portrait and 2 picks landscape. Any other value, including the
        ' default 0, keeps the report's own orientation.
        If P_Orientation = 1 Then
            CrReport.PaperOrientation = Portrait
        End If
        If P_Orientation = 2 Then
            CrReport.PaperOrientation = Landscape
        End If
        ' A margin changes only when its argument is positive, so the default 0 keeps the margin
        ' stored in the report.
        If P_Top > 0 Then CrReport.TopMargin = PaperWCM(P_Top)
        If P_Bottom > 0 Then CrReport.BottomMargin = PaperWCM(P_Bottom)
        If P_Left > 0 Then CrReport.LeftMargin = PaperWCM(P_Left)
        If P_Right > 0 Then CrReport.RightMargin = PaperWCM(P_Right)

        If P_PrtSetup > 0 Then
            CrReport.PrinterSetup(PS.hwnd)
        End If
        ' Type 0 shows the modal preview form. Any other type is passed to Sk_ExportCrystalReport
        ' with a name such as "INVENTORY-1234" for invoice 1234, and a non-blank returned path is
        ' opened through ShellExecute.
        If P_Type = 0 Then
            FrmReport.Sk_CViewer.Zoom(1)
            FrmReport.ShowDialog()
        Else
            Pgst = "INVENTORY" & "-" & P_Invno
            PgstNo = Sk_ExportCrystalReport(CrReport, P_Type, Pgst)
            If PgstNo.ToString.Trim <> "" Then
                ShellExecute(PS.hwnd, "Open", PgstNo, vbNullString, vbNullString, 3)
            End If
        End If
        ' ShowDialog is modal, so cleanup begins only after the preview closes or the export
        ' returns.
        For x = LBound(SourceObject) To UBound(SourceObject)
            SourceObject(x).Close()
        Next
        Open_con.Close()
        Dim FileFndName
        FileFndName = "Sk_TempReport.rpt"
        ' If a temporary report file exists, it is copied over the report file in OpNPath and then
        ' deleted.
        If Sk_FileExists(FileFndName) Then
            FsNew = CreateObject("Scripting.FilesystemObject")
            Pa = OpNPath & "\Sk_TempReport.rpt"
            OpN = OpNPath & "\" & P_RptName
            FsNew.CopyFile(Pa, OpN)
            FsNew.DeleteFile(Pa)
        End If

        FrmReport = Nothing : Unload(Sk_FrmReport)
        Exit Function
GradeError:
        Resume Next
    End Function

End Module
