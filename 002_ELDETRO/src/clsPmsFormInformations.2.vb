' Builds a purchase and transfer-in history for the product number typed in the calling form's
' text70 and shows it in a modal pmsFrmFormInformations grid. It queries the open database pms.Db
' first. If that returns nothing, it walks the company databases listed by pms.CompanyListReturn
' from the highest index down and uses the first existing .accdb file that has matching rows. Each
' record becomes a DataTable row with a scheme string, either stored or derived. A final row holds
' the billed and free totals. Because frm is typed Object, its text70 member is resolved at run
' time.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office

Partial Public Class clsPmsFormInformations

    Public Sub pmsLoad_Replacein_out_Product_CTRL_E(ByVal frm As Object, ByVal Title As String)
        Dim Pno As Long
        Dim StrSql As String
        Dim RSf As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim rowSno As Integer
        Dim RESULT As Integer
        Dim Dt1 As DataTable
        Dim TBal, IBal As Double
        Dim FrmInform As ELDETRO.pmsFrmFormInformations
        Dim PartyLedger As Integer
        Dim DRROW As DataRow


        ' A blank product box stops here with a message, before any query runs.
        If frm.text70.text.Trim = "" Then
            MsgBox("First Select The Product")
            Exit Sub
        End If
        'Product Details
        Pno = Val(frm.text70.text)
        StrSql = String.Empty
        ' Merges purchase lines (TP 'PUR') and transfer-in lines (TP 'TIN'), both tagged 'CURRENT'
        ' in TP1, with the newest sdate first.
        StrSql = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise," _
             & "b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1  from purchasedetail b inner join purchase a on b.sno = a.sno " _
             & " where b.pno1=" & LTrim(RTrim(Str(Pno))) & _
              " union " _
             & " SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise," _
             & " b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1  from transferindetail b inner join transferin a on b.sno = a.sno " _
             & " where b.pno1=" & Pno & " ORDER BY a.sdate desc, b.sno desc"
        RSf = pms.Db.OpenRecordset(StrSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        rowSno = 1
        RESULT = 0
        ' RecordCount is only tested against zero, so it does not matter that a dynaset count may
        ' not be final yet.
        If RSf.RecordCount > 0 Then
            RSf.MoveFirst()
        Else
            RESULT = 0
            ' The value returned for Nothing is the starting index, so later entries are searched
            ' before earlier ones.
            For PartyLedger = pms.CompanyListReturn(Nothing) To 1 Step -1
                Dim D_Path As String = String.Empty
                D_Path = pms.CompanyListReturn(PartyLedger)
                D_Path = WArea & D_Path
                ' A listed company with no database file under WArea is skipped.
                If File.Exists(D_Path & ".accdb") Then
                    Dim DbOld As Microsoft.Office.Interop.Access.Dao.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(D_Path & ".accdb", Options:=False, [ReadOnly]:=False, Connect:=";pwd=" & pms.D_pwd)
                    Dim StrDbo As String = String.Empty
                    StrDbo = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme," _
                        & " b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1  from purchasedetail b" _
                        & " inner join purchase a on b.sno = a.sno " _
                        & " where b.pno1=" & Pno & " union " _
                        & " SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise," _
                        & " b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1  from transferindetail b" _
                        & " inner join transferin a" _
                        & " on b.sno = a.sno  where b.pno1=" & Pno & " ORDER BY a.sdate desc, b.sno desc"
                    ' The previous recordset is closed before RSf is reassigned, and these rows
                    ' carry 'OLD' in TP1.
                    RSf.Close()
                    RSf = DbOld.OpenRecordset(StrDbo, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' The first database that returns rows ends the search, and RESULT=1 records
                    ' that data was found.
                    If RSf.RecordCount > 0 Then
                        RESULT = 1
                        Exit For
                    End If
                End If
            Next
            ' If no database has rows, the method returns quietly and no dialog is shown.
            If RESULT = 0 Then
                Exit Sub
            End If
        End If

        ' The DR(n) assignments and the grid widths below depend on the position of each of these
        ' 13 columns.
        Dt1 = New DataTable
        Dt1.Columns.Add(New DataColumn("S No", GetType(String)))
        Dt1.Columns.Add(New DataColumn("S. Date", GetType(String)))
        Dt1.Columns.Add(New DataColumn("Inv No", GetType(String)))
        Dt1.Columns.Add(New DataColumn("Inv Date", GetType(String)))
        Dt1.Columns.Add(New DataColumn("Batch No", GetType(String)))
        Dt1.Columns.Add(New DataColumn("Quantity", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("Free", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("MRP", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("Scheme", GetType(String)))
        Dt1.Columns.Add(New DataColumn("P. Rate", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("Dis%", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("P. Net", GetType(Double)))
        Dt1.Columns.Add(New DataColumn("STATUS", GetType(String)))

        TBal = 0
        IBal = 0
        Do While Not RSf.EOF
            Dim DR As DataRow = Dt1.NewRow
            ' The row is added to the table before it is filled; the values set next still land in
            ' it because it is the same object.
            Dt1.Rows.Add(DR)
            ' Combines type and sno into one key, for example "PUR-15".
            DR(0) = RSf.Fields("tp").Value & "-" & RSf.Fields("sno").Value
            DR(1) = Format(RSf.Fields("sdate").Value, "dd/MM/yyyy")
            DR(2) = RSf.Fields("invno").Value
            DR(3) = Format(RSf.Fields("invdate").Value, "dd/MM/yyyy")
            DR(4) = RSf.Fields("batchno").Value
            DR(5) = RSf.Fields("qtybilled").Value
            TBal = TBal + RSf.Fields("qtybilled").Value
            DR(6) = RSf.Fields("qtyfree").Value
            IBal = IBal + RSf.Fields("qtyfree").Value
            DR(7) = Format(RSf.Fields("mrp").Value, "########0.00")
            Dim MSTR As String = String.Empty
            ' A stored scheme text takes precedence over a derived one.
            If Len(LTrim(RTrim(RSf.Fields("scheme").Value))) > 0 Then
                MSTR = LTrim(RTrim(RSf.Fields("scheme").Value))
            Else
                ' With free goods and no stored scheme, the billed:free ratio is reduced. For
                ' billed 10 and free 2, 10 Mod 2 = 0 gives 5 and 1, and no further division is
                ' possible, so the scheme is "5+1".
                If Val(RSf.Fields("qtyfree").Value) > 0 Then
                    Dim SMain, SFin As Object
                    SMain = Int(Val(RSf.Fields("qtybilled").Value))
                    SFin = Int(Val(RSf.Fields("qtyfree").Value))
                    Dim MCal As Object
                    If (SMain < SFin) Then
                        MCal = SMain
                    Else
                        MCal = SFin
                    End If
                    ' When free divides billed exactly, the scheme becomes N+1 at once.
                    If SMain Mod SFin = 0 Then
                        SMain = SMain / SFin
                        SFin = 1
                    End If
                    Dim OFin, OMain As Object
                    OFin = SMain
                    OMain = SFin

                    ' Trial division by every rCnt up to the smaller original quantity. Both
                    ' values are divided while both are divisible by rCnt, otherwise rCnt moves
                    ' on. For billed 6 and free 4, dividing by 2 gives "3+2".
                    Dim rCnt As Integer = 2
                    Do While rCnt <= MCal
                        If (OFin Mod rCnt = 0) And (OMain Mod rCnt = 0) Then
                            OFin = OFin / rCnt
                            OMain = OMain / rCnt
                        Else
                            rCnt = rCnt + 1
                        End If
                    Loop
                    MSTR = LTrim(RTrim(Str(OFin))) & "+" & LTrim(RTrim(Str(OMain)))
                Else
                    MSTR = ""
                End If
            End If
            DR(8) = MSTR
            ' The rate including excise is used when it is set; otherwise it is rebuilt as
            ' purchaserate plus excise.
            If RSf.Fields("PRateWExcise").Value > 0 Then
                DR(9) = Format(RSf.Fields("PrateWExcise").Value, "########0.00")
            Else
                DR(9) = Format(RSf.Fields("purchaserate").Value + RSf.Fields("excise").Value, "########0.00")
            End If
            ' The discount shows between one and three decimals, unlike the fixed two decimals of
            ' the rates.
            DR(10) = Format(RSf.Fields("discountper").Value, "########0.0##")
            DR(11) = Format(RSf.Fields("netrate").Value, "########0.00")
            ' Shows whether the row came from the current database or from an older company
            ' database.
            DR(12) = RSf.Fields("TP1").Value

            rowSno = rowSno + 1
            RSf.MoveNext()
        Loop
        FrmInform = New pmsFrmFormInformations
        ' The count is read before the totals row is appended, so it counts only data rows.
        FrmInform.tssMsg.Text = "Total Records: " & Dt1.Rows.Count.ToString
        DRROW = Dt1.NewRow
        Dt1.Rows.Add(DRROW)
        rowSno = rowSno + 1
        ' The label goes under Batch No, so the totals line up under Quantity and Free with one
        ' decimal.
        DRROW(4) = "Total"
        DRROW(5) = Format(TBal, "########0.0")
        DRROW(6) = Format(IBal, "########0.0")
        FrmInform.Text = Title
        ' The binding is cleared before the table is attached.
        FrmInform.DG.DataSource = Nothing
        FrmInform.DG.Rows.Clear()
        FrmInform.DG.DataSource = Dt1
        ' Widths and alignments are set by index and must follow the column order defined in Dt1.
        FrmInform.DG.Columns(0).Width = 75
        FrmInform.DG.Columns(1).Width = 75
        FrmInform.DG.Columns(2).Width = 75
        FrmInform.DG.Columns(3).Width = 75
        FrmInform.DG.Columns(4).Width = 90
        FrmInform.DG.Columns(5).Width = 75
        FrmInform.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(6).Width = 60
        FrmInform.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(7).Width = 75
        FrmInform.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(8).Width = 75
        FrmInform.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(9).Width = 75
        FrmInform.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(10).Width = 60
        FrmInform.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(11).Width = 70
        FrmInform.DG.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FrmInform.DG.Columns(12).Width = 70
        ' Shown modally, so the calling form waits until this grid is closed.
        FrmInform.ShowDialog()
    End Sub

End Class
