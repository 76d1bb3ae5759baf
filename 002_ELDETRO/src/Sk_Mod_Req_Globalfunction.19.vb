' Looks up purchase excise for a stock batch, falling back to an MRP-based figure, and gets a
' godown quantity for a product batch. It also counts or checks a table's columns, reads the
' machine name, and shortens a party name in a form caption using a stored length setting. It
' fills and shows a modal multi-selection grid from a comma-separated list. Finally, it turns
' quantities between a "whole-part" text form and a decimal using the product's pack2 value, with
' SK_NetQty and SK_ConvQStripTab working in opposite directions. Most routines read through the
' shared pms.Db or pmsFillDataTable and use On Error, so a failed lookup yields a default value
' rather than an exception.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Sk_Mod_Req_Globalfunction
    Public Function asGetPurchaseExcise(ByRef ProductCode As Integer, ByRef BatchNo As String, _
                                 ByRef TaxName As String, ByRef MRP As Double) As Double
        On Error Resume Next
        Dim tblExcise As DataTable
        Dim strSql As String = String.Empty
        Dim asExcise As Double = 0
        strSql = "SELECT IIF(Fexcise IS NULL, 0, Fexcise) AS Fex, IIF(Excise IS NULL, 0, Excise) AS Ex " & _
                    "FROM Stock WHERE pno1 = " & ProductCode & " AND batchno = '" & Replace(BatchNo, "'", "''") & "'"
        tblExcise = pmsFillDataTable(strSql, "")
        If tblExcise IsNot Nothing AndAlso tblExcise.Rows.Count > 0 Then
            Dim fexcise As Double = Convert.ToDouble(tblExcise.Rows(0)("Fex"))
            Dim excise As Double = Convert.ToDouble(tblExcise.Rows(0)("Ex"))
            ' A positive Fexcise wins; otherwise Excise is used as it stands. For example, Fex = 0
            ' and Ex = 12.5 give 12.5.
            If fexcise > 0 Then
                asExcise = fexcise
            Else
                asExcise = excise
            End If
        End If
        ' A zero from a missing stock row, or from both columns being zero, falls back to
        ' MrpOnExciseSale with the caller's tax name and MRP.
        If asExcise = 0 Then
            asExcise = MrpOnExciseSale(TaxName, MRP)
        End If
        Return asExcise
    End Function
    Public Function asGetColumnCountForTable(ByVal tblName As String, ByRef asCon As Microsoft.Office.Interop.Access.Dao.Database) As Short
        On Error Resume Next
        Dim asRS As Recordset
        asGetColumnCountForTable = 0
        ' Opening the table by name is only done to read its field count; if the open fails, the
        ' function keeps its initial 0.
        asRS = asCon.OpenRecordset(tblName)
        If Not asRS Is Nothing Then
            asGetColumnCountForTable = asRS.Fields.Count
            asRS.Close()
        End If
    End Function
    Public Function asCheckTableByFldName(ByVal asTableName As String, ByVal asFldName As String, ByVal asCon As ADODB.Connection) As Boolean
        Dim asTable = New Object
        Dim asCol As Short
        Dim AsItr As Short
        Dim asColName As Object

        asTable.ActiveConnection = asCon.ConnectionString
        asCol = asTable.Tables(asTableName).Columns.Count - 1
        ' Column names are compared upper-cased, so the match ignores case. The first match
        ' returns True, and no match leaves the Boolean default False. There is no On Error here,
        ' so failures reach the caller.
        For AsItr = 0 To asCol
            asColName = UCase(asTable.Tables(asTableName).Columns(AsItr).Name)
            If asColName = UCase(asFldName) Then
                asCheckTableByFldName = True
                Exit For
            End If
        Next
        asTable = Nothing
    End Function
    Public Sub asGetComputerName()
        On Error Resume Next
        Dim pcName As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetwork
        ' Errors are skipped, so if the WSH network object cannot be created, pms.ComputerName
        ' keeps its earlier value.
        pms.ComputerName = pcName.ComputerName
    End Sub
    Public Sub dmChangeFrmCaption(ByRef frm As Form, ByVal frmCaption As String, ByVal NosCaption As String, ByVal Nos As Object, ByVal Party As String)
        On Error Resume Next
        Dim SpacesInBetween
        Dim rsLen As Recordset
        Dim maxLen As Short
        Dim moText As String = String.Empty
        moText = Party
        ' The length limit applies only when the PartyNameLength row has FieldValue1 = 1; without
        ' such a row, maxLen stays 0.
        rsLen = pms.Db.OpenRecordset("select FiledValue2 from parameter2 where FieldName1='PartyNameLength' and FieldValue1=1", RecordsetTypeEnum.dbOpenDynaset)
        If rsLen.RecordCount > 0 Then
            rsLen.MoveFirst()
            maxLen = rsLen.Fields("FiledValue2").Value
        End If
        ' A limit of 0 leaves the party name whole. With a limit of 10, "ABCDEFGHIJKLMN" becomes
        ' "ABCDEFGHIJ...".
        If Val(maxLen) > 0 Then
            If Not Len(Party) <= maxLen Then
                moText = Mid(Party, 1, maxLen) + "..."
            Else
                moText = Party
            End If
        End If
        frm.Text = frmCaption + " " + NosCaption + ":" & Nos & "  " & SpacesInBetween & " :: " & moText
    End Sub
    Public Function jk_SelectionwindowTx_multi(ByRef P_Nbox As Control, ByRef P_STx As Object, ByRef P_Title As Object, ByRef P_Sbox As Control)

        On Error GoTo ErrFill
        Dim K As Object
        Dim P1 As Object, I As Object, j As Object, P2 As Object
        Dim y, X, xx, yy
        Dim FrmRight, FrmBottom
        Dim rct As New RECT
        ' TmpFrm and SK_FrmMultiSelection refer to the same default form instance, so settings
        ' made through either name affect the dialog shown below.
        Dim TmpFrm As SK_FrmMultiSelection = SK_FrmMultiSelection
        SK_FrmMultiSelection.Text1.Text = ""
        SK_FrmMultiSelection.Text2.Text = ""
        SK_FrmMultiSelection.Label1.Text = LTrim(RTrim(P_Nbox.Text))
        ' The dialog's top-left corner is placed at the control's screen rectangle, using its
        ' top-left corner.
        GetWindowRect(P_Nbox.Handle.ToInt32, rct)
        yy = rct.Top
        xx = rct.Left_Renamed
        y = rct.bottom
        X = rct.Right_Renamed
        FrmRight = SK_FrmMultiSelection.Width + xx ' We use Values for a form, so no need to...
        FrmBottom = SK_FrmMultiSelection.Height + yy 'multiply by any factor depending upon
        'screen resolution (This is given in MSDN)
        If FrmRight > VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then xx = X - SK_FrmMultiSelection.Width
        If FrmBottom > VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Then yy = y - SK_FrmMultiSelection.Height
        SK_FrmMultiSelection.Top = yy
        SK_FrmMultiSelection.Left = xx
        With TmpFrm.MSHFlexGrid1

            .Rows = 1
            .Cols = 3
            .FixedRows = 1
            .FixedCols = 1
            I = LTrim(RTrim(P_STx))
            j = Len(Trim(I))
            While Not (j = 0)
                For P1 = 1 To j
                    K = Mid(I, P1, 1)
                    If (K) = (",") Then
                        P2 = Left(I, P1 - 1)
                        I = Right(I, (j - P1))
                        Exit For
                    End If
                Next
                If Not LTrim(RTrim(P2)) = "" Then
                    P1 = .Rows
                    .Rows = P1 + 1
                    ' Column 1 starts as "0" for every row and is set to width 1 below, so only
                    ' column 2 shows the item text.
                    .set_TextMatrix(P1, 1, "0")
                    .set_TextMatrix(P1, 2, (LTrim(RTrim(P2))))
                    P2 = ""
                Else
                    P1 = .Rows
                    .Rows = P1 + 1
                    .set_TextMatrix(P1, 1, "0")
                    .set_TextMatrix(P1, 2, (LTrim(RTrim(I))))
                    I = ""
                    P2 = ""
                End If
                I = (LTrim(RTrim(I)))
                j = Len(Trim(I))
            End While
            ' flexFillRepeat applies the picture and fixed back colour to every selected cell of
            ' column 0 and writes 0 into all of column 1. The mode is then set back to
            ' single-cell.
            .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
            .Row = 1
            .Col = 0
            .RowSel = .Rows - 1
            .ColSel = 0
            .CellPicture = TmpFrm.Image1.Image
            .CellPictureAlignment = 4
            .CellBackColor = .BackColorFixed
            .Row = 1
            .Col = 1
            .RowSel = .Rows - 1
            .ColSel = 1
            .Text = 0
            .Row = 1
            .Col = 1
            .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
            .set_ColWidth(0, 300)
            .set_ColAlignmentFixed(0, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(0, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColWidth(1, 1)
            .set_ColWidth(2, 3450)
            .set_ColAlignmentFixed(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterBottom)
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_TextMatrix(0, 2, P_Title)
            ' With an empty list, only the header row exists, so one blank row is added to keep a
            ' data row under the title.
            If .Rows > 1 Then
                .FixedRows = 1
                .FixedCols = 1
                .Row = 1
                .Col = 2
                .BringToFront()
                .Focus()
            Else
                .Rows = .Rows + 1
                .FixedRows = 1
            End If
            If Not LTrim(RTrim(SK_FrmMultiSelection.Label1.Text)) = "" Then
                SK_Resetgridtext(SK_FrmMultiSelection.MSHFlexGrid1, SK_FrmMultiSelection.Label1.Text, 0, 0)
            End If
            ' The "MORE RECORDS" label counts rows beyond 13. For example, 20 rows show "7 MORE
            ' RECORDS".
            If .Rows > 13 Then
                TmpFrm.Label2.Visible = True
                TmpFrm.Label3.Visible = True
                P1 = .Rows - 13
                TmpFrm.Label3.Text = P1 & " MORE RECORDS"
            End If
        End With
        ' After the modal dialog closes, the control takes the dialog's Text1. When Text2 is zero
        ' or not numeric, focus moves to P_Sbox.
        TmpFrm.ShowDialog()
        P_Nbox.Text = TmpFrm.Text1.Text
        If Val(TmpFrm.Text2.Text) = 0 Then
            P_Sbox.Focus()
        End If
        TmpFrm.Close()
        TmpFrm = Nothing
        Exit Function
' The error message is shown and execution resumes at the next statement, so the function carries
' on after a failure.
ErrFill:
        MsgBox(Err.Description)
        Resume Next
    End Function
    Public Function RkCheckRemarksMultiline() As Int16
        On Error Resume Next
        Dim tmpdr As DataRow()
        RkCheckRemarksMultiline = 0
        tmpdr = GetParameter2DataTable("FieldName1='RemarksMultiLine'", False, 0, False)
        If tmpdr.Length > 0 Then
            ' The parameter's FieldValue1 text is converted to Int16. A missing RemarksMultiLine
            ' row returns 0.
            RkCheckRemarksMultiline = tmpdr(0).Item("FieldValue1").ToString
        End If
    End Function
    'Function is used to check the Qty in Strip Format..
    Public Function SK_NetQty(ByVal P_Pno, ByVal P_QtyStriptab)

        On Error GoTo ErrHandler

        Dim v_Ucase
        Dim P_Tablet, P_Strip
        Dim Itr1, SLen
        Dim SalesStkQty
        Dim V_NetQty
        Dim P_Mrpcn_String
        Dim P_Mrpcn As New ADODB.Connection
        Dim P_pack1, P_pack2
        Dim P_Mrprs As New ADODB.Recordset
        Dim Flg_Qty

        P_Mrpcn.Open(P_Mrpcn_String)
        ' Pack1 and Pack2 are read for the product; only Pack2 is used in the calculation below.
        P_Mrprs.Open("Select pack1,pack2 From Product Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "'", P_Mrpcn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If (P_Mrprs.Fields("Pack1")) <> "" Then
            P_pack1 = P_Mrprs.Fields("Pack1")
        End If

        If (P_Mrprs.Fields("Pack2")) <> "" Then
            P_pack2 = P_Mrprs.Fields("Pack2")
        End If

        P_Mrprs.Close()
        P_Mrpcn.Close()


        SLen = Len(Trim(P_QtyStriptab))
        ' The input is split at the first "-": the text before it is the whole part, and the text
        ' after it is counted in units of Pack2.
        For Itr1 = 1 To SLen
            v_Ucase = Mid(P_QtyStriptab, Itr1, 1)
            If v_Ucase = "-" Then
                Flg_Qty = True
                P_Tablet = Left(P_QtyStriptab, (Itr1 - 1))
                P_Strip = Right(P_QtyStriptab, (SLen - Itr1))
                Exit For
            End If
        Next
        ' "3-5" with Pack2 10 gives 3 + 5/10 = 3.5, formatted as "3.50". Input without "-" is
        ' returned unchanged, and any error returns the empty default.
        If Flg_Qty = True Then
            V_NetQty = P_Tablet
            SalesStkQty = (Val(P_Strip) / Val(P_pack2))
            SK_NetQty = Val(V_NetQty) + Val(SalesStkQty)
            SK_NetQty = Format(Val(SK_NetQty), "########0.00##")
        Else
            SK_NetQty = P_QtyStriptab
        End If
        Exit Function
ErrHandler:
        Exit Function
    End Function
    Public Function SK_ConvQStripTab(ByVal P_Pno, ByVal P_Qty)
        On Error GoTo ErrHandler
        Dim P_Tablet, P_Strip
        Dim Itr1, SLen
        Dim V_Qty
        Dim v_Ucase
        Dim Flg_Qty
        Dim P_Mrpcn_String
        Dim P_Mrpcn As New ADODB.Connection
        Dim P_pack1, P_pack2, P_NetQty
        Dim P_Mrprs As New ADODB.Recordset
        Dim V_QtyFix

        P_Mrpcn.Open(P_Mrpcn_String)
        P_Mrprs.Open("Select pack1,pack2 From Product Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "'", P_Mrpcn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If (P_Mrprs.Fields("Pack1")) <> "" Then
            P_pack1 = P_Mrprs.Fields("Pack1")
        End If

        If (P_Mrprs.Fields("Pack2")) <> "" Then
            P_pack2 = P_Mrprs.Fields("Pack2")
        End If

        P_Mrprs.Close()
        P_Mrpcn.Close()

        SLen = Len(Trim(P_Qty))
        ' The input is split at the first "."; the fraction keeps its leading "." so that Val
        ' reads it as a decimal.
        For Itr1 = 1 To SLen
            v_Ucase = Mid(P_Qty, Itr1, 1)
            If v_Ucase = "." Then
                Flg_Qty = True
                P_Tablet = Left(P_Qty, (Itr1 - 1))
                P_Strip = Right(P_Qty, (SLen - Itr1))
                P_Strip = "." & P_Strip
                Exit For
            End If
        Next
        ' The fraction times Pack2 is rounded half-up to a whole count. "3.5" with Pack2 10 gives
        ' 5, which is below 5.5, so the result is "3-5". "3.25" gives 2.5, which is at least 2.5,
        ' so the count rounds to 3. Input without "." is returned unchanged.
        If Flg_Qty = True Then
            V_Qty = P_Tablet
            V_QtyFix = (Val(P_Strip) * Val(P_pack2))
            V_QtyFix = Val(V_QtyFix)
            P_NetQty = Fix(Val(V_QtyFix))
            P_NetQty = P_NetQty + 0.5
            If V_QtyFix >= P_NetQty Then
                V_QtyFix = P_NetQty + 0.5
            ElseIf V_QtyFix < P_NetQty Then
                V_QtyFix = P_NetQty - 0.5
            End If
            SK_ConvQStripTab = (V_Qty & "-" & V_QtyFix)
        Else
            SK_ConvQStripTab = P_Qty
        End If
        Exit Function
ErrHandler:  ' User defined error handler.
        Exit Function
    End Function
    Private Function asReturnGodownQuantity(ByVal asProductCode As Integer, ByVal asBatchName As String, ByVal asGodownName As String) As Double
        On Error Resume Next
        Dim tmpRs As Recordset
        Dim asSql As String = String.Empty

        asSql = ""
        asReturnGodownQuantity = 0

        ' The quantity is matched on product, batch and godown together, with quotes doubled in
        ' both text values.
        asSql = "select quantity from stockgodown where pno1=" & asProductCode & "" & _
                " and batchno='" & Replace(asBatchName, "'", "''") & "' and godownname='" & Replace(asGodownName, "'", "''") & "'"
        tmpRs = pms.Db.OpenRecordset(asSql, RecordsetTypeEnum.dbOpenDynaset)

        Dim recCount As Int16 = tmpRs.RecordCount
        ' Any non-zero RecordCount shows that a row exists, and only the first row's quantity is
        ' returned. No match, or a failed query, leaves 0.
        If recCount > 0 Then
            asReturnGodownQuantity = tmpRs.Fields("quantity").Value
        End If

        tmpRs.Close()

    End Function
End Module
