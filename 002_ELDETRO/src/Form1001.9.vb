' Handles keystrokes in the product-name box: keys open the product selection window, move focus,
' run validation and Command1, and show a product's purchase history. For Ctrl+E, purchase and
' transfer-in lines for the number in txtpno are read from the open DAO database `db`. If there
' are none, the company databases under WArea are searched instead. The rows go into a DataTable
' with a derived scheme and a totals row, shown in a modal grid. KeyDown, KeyPress and KeyUp all
' act on the same box, and the DrpCm flag is shared with other code.
#Region "ELDETRO.Form1001"
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Linq
Imports Microsoft.Office.Interop
Imports DateFormatDll
Partial Class Form1001
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
#Region "Controls Events..."


    ''' <summary>
    ''' Ctrl+A or F9 marks chkF9 and focuses the list. Down opens product selection, Enter and Esc
    ''' move focus, and Page Down validates the name and then runs Command1. Ctrl+E shows the
    ''' purchase history of the selected product.
    ''' </summary>
    Private Sub txtPrdName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrdName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Moves the modifier bits of KeyData down, so Shift alone gives 1, Control 2 and Alt 4,
        ' and combinations add up.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Any runtime error skips to the next statement, so a failed lookup or grid call lets the
        ' handler carry on instead of stopping it.
        On Error Resume Next
        Keyb(eventArgs)
        ' And binds tighter than Or, so this is (Ctrl and A) or F9: F9 fires with any modifiers.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = Keys.F9 Then
            chkF9.CheckState = System.Windows.Forms.CheckState.Checked
            ' The first data cell of MSHFlexList turns lime only when MSHFlexGrid1 has at least
            ' two rows.
            If MSHFlexGrid1.Rows >= 2 Then
                MSHFlexList.Row = 1
                MSHFlexList.Col = 0
                MSHFlexList.CellBackColor = System.Drawing.Color.FromArgb(CType(Color.Lime.R, Integer), CType(Color.Lime.G, Integer), CType(Color.Lime.B, Integer))
            End If
            MSHFlexList.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Down Then
            Dim TxtBySt As System.Windows.Forms.Control = Nothing
            ' The selection window gets the control that receives input next: the batch box when
            ' it is shown, otherwise Text4.
            If txtBatchno.Visible = True Then TxtBySt = txtBatchno Else TxtBySt = Text4
            Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, G_Con, TxtBySt, 0, GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "")
        End If
        Select Case KeyCode
            Case 13
                ' On Enter with no product number loaded, focus jumps to Text3. Otherwise nothing
                ' happens here.
                If txtpno.Text.Trim.Length = 0 Then Text3.Focus() Else
            Case 27
                ' When DrpCm is set, the first Esc only clears it. Otherwise focus goes to
                ' Command2 when the list has more than two rows, else to Command4.
                If DrpCm = True Then DrpCm = False Else If MSHFlexList.Rows > 2 Then Command2.Focus() Else Command4.Focus()
        End Select
        ' Key code 34 is Page Down. Shift with no other modifier is excluded, but Ctrl or Alt
        ' combinations still pass.
        If KeyCode = 34 And Shift <> 1 Then
            txtPrdName_Validating(txtPrdName, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Then
            If txtPrdName.Text.Trim = "" Then MsgBox("First Select The Product") : Exit Sub
            Dim Pno1 As Long = Val(txtpno.Text)
            Dim SQ1 As String = String.Empty
            ' Purchases and transfers-in are merged, newest entry date first, and each row is
            ' tagged PUR or TIN and marked CURRENT.
            SQ1 = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1  from purchasedetail b inner join purchase a on b.sno = a.sno  where b.pno1=" & LTrim(RTrim(Str(Pno1))) & " union  SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise, b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1  from transferindetail b inner join transferin a on b.sno = a.sno  where b.pno1=" & Pno1.ToString() & " ORDER BY a.sdate desc, b.sno desc"
            Dim CurrRS As Access.Dao.Recordset
            CurrRS = db.OpenRecordset(SQ1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim Cnt As Integer
            Cnt = 1
            Dim FoundRecord As Integer
            FoundRecord = 0
            ' MoveFirst is called only when rows exist. Calling it on an empty DAO recordset would
            ' raise an error.
            If CurrRS.RecordCount > 0 Then
                CurrRS.MoveFirst()
            Else
                FoundRecord = 0
                Dim Cnt1 As Integer
                Cnt1 = 0
                Dim Cnt2 As Integer
                Cnt2 = 0
                ' Passing Nothing returns how many companies are listed, and the loop below reads
                ' them by index from the last down to the first.
                Cnt2 = CompanyListReturn(Nothing)

                For Cnt1 = Cnt2 To 1 Step -1
                    Dim ModName As String
                    ModName = String.Empty

                    ModName = CStr(CompanyListReturn(Cnt1))
                    ModName = WArea & ModName

                    ' Company entries with no matching database file under WArea are skipped.
                    If (System.IO.File.Exists(ModName & ".accdb") = True) Then
                        Dim CrDbe As Access.Dao.Database
                        CrDbe = DAODBEngine_definst.Workspaces(0).OpenDatabase(ModName & ".accdb", False, False, ";pwd=" & D_pwd)
                        SQ1 = String.Empty
                        SQ1 = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme, b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1  from purchasedetail b inner join purchase a on b.sno = a.sno  where b.pno1=" & Pno1.ToString() & " union  SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise, b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1  from transferindetail b inner join transferin a on b.sno = a.sno  where b.pno1=" & Pno1.ToString() & " ORDER BY a.sdate desc, b.sno desc"
                        CurrRS.Close()
                        ' The same query runs against that company's database, with rows marked
                        ' OLD. The first database that returns rows ends the search.
                        CurrRS = CrDbe.OpenRecordset(SQ1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If CurrRS.RecordCount > 0 Then
                            FoundRecord = 1
                            Exit For
                        End If
                    End If
                Next

                ' When no database has history for the product, the handler returns without any
                ' message.
                If FoundRecord = 0 Then
                    Exit Sub
                End If
            End If
            Dim CurrDt As Data.DataTable
            CurrDt = New Data.DataTable()
            CurrDt.Columns.Add(New Data.DataColumn("S No", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("S. Date", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("Inv No", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("Inv Date", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("Batch No", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("Quantity", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("Free", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("MRP", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("Scheme", GetType(String)))
            CurrDt.Columns.Add(New Data.DataColumn("P. Rate", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("Dis%", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("P. Net", GetType(Double)))
            CurrDt.Columns.Add(New Data.DataColumn("STATUS", GetType(String)))
            Dim Qty As Double
            Qty = 0
            Dim frq As Double
            frq = 0
            ' Each source row becomes one grid row, while billed and free quantities are summed
            ' for the totals row.
            Do While CurrRS.EOF = False
                Dim CurrRow1 As Data.DataRow

                CurrRow1 = CurrDt.NewRow
                CurrDt.Rows.Add(CurrRow1)

                ' S No combines the source tag and serial, e.g. PUR-15 or TIN-15.
                CurrRow1(0) = CurrRS.Fields("tp").Value & "-" & CurrRS.Fields("sno").Value
                CurrRow1(1) = Format(CurrRS.Fields("sdate").Value, "dd/MM/yyyy")
                CurrRow1(2) = CurrRS.Fields("invno").Value
                CurrRow1(3) = Format(CurrRS.Fields("invdate").Value, "dd/MM/yyyy")
                CurrRow1(4) = CurrRS.Fields("batchno").Value
                CurrRow1(5) = CurrRS.Fields("qtybilled").Value
                Qty = Qty + CurrRS.Fields("qtybilled").Value
                CurrRow1(6) = CurrRS.Fields("qtyfree").Value
                frq = frq + CurrRS.Fields("qtyfree").Value
                CurrRow1(7) = Format(CurrRS.Fields("mrp").Value, "########0.00")


                Dim scheme As String
                scheme = String.Empty

                ' A stored scheme is used as is. Otherwise a billed+free ratio is derived from the
                ' whole-number quantities.
                If Len(LTrim(RTrim(CStr(CurrRS.Fields("scheme").Value)))) > 0 Then
                    scheme = LTrim(RTrim(CStr(CurrRS.Fields("scheme").Value)))
                Else
                    If Val(CurrRS.Fields("qtyfree").Value) > 0 Then
                        Dim x As Object
                        Dim y As Object
                        x = Int(Val(CurrRS.Fields("qtybilled").Value))
                        y = Int(Val(CurrRS.Fields("qtyfree").Value))
                        Dim minno As Object
                        If x < y Then minno = x Else minno = y
                        ' When billed divides exactly by free, the ratio becomes n+1. For example,
                        ' 10 billed with 2 free gives 5+1.
                        If x Mod y = 0 Then
                            x = x / y
                            y = 1
                        End If
                        Dim OrgNo1 As Object, Orgno As Object
                        OrgNo1 = x : Orgno = y
                        Dim i As Integer
                        i = 2
                        ' Repeatedly divides out common factors up to the smaller quantity. For
                        ' example, 12 billed and 8 free reduce to 6,4 and then 3,2, giving 3+2.
                        Do While i <= minno
                            If (OrgNo1 Mod i = 0 And Orgno Mod i = 0) Then
                                OrgNo1 = OrgNo1 / i : Orgno = Orgno / i
                            Else
                                i = i + 1
                            End If
                        Loop
                        scheme = LTrim(RTrim(Str(OrgNo1))) & "+" & LTrim(RTrim(Str(Orgno)))
                    Else
                        scheme = ""
                    End If
                End If

                CurrRow1(8) = scheme

                ' The rate including excise is shown when it is positive. Otherwise purchase rate
                ' and excise are added together.
                If CurrRS.Fields("PRateWExcise").Value > 0 Then
                    CurrRow1(9) = Format(CurrRS.Fields("PrateWExcise").Value, "########0.00")
                Else
                    CurrRow1(9) = Format(CurrRS.Fields("purchaserate").Value + CurrRS.Fields("excise").Value, "########0.00")
                End If

                CurrRow1(10) = Format(CurrRS.Fields("discountper").Value, "########0.0##")
                CurrRow1(11) = Format(CurrRS.Fields("netrate").Value, "########0.00")
                CurrRow1(12) = CurrRS.Fields("TP1").Value
                Cnt = Cnt + 1
                CurrRS.MoveNext()
            Loop
            Dim F As pmsFrmFormInformations
            F = New pmsFrmFormInformations
            ' The record count is taken before the totals row is added, so it counts only history
            ' lines.
            F.tssMsg.Text = "Total Records: " & CurrDt.Rows.Count.ToString()
            Dim CurrRowTot As Data.DataRow

            CurrRowTot = CurrDt.NewRow
            CurrDt.Rows.Add(CurrRowTot)
            Cnt = Cnt + 1
            ' The totals row fills only Batch No (as a label), Quantity and Free. Its other cells
            ' stay empty.
            CurrRowTot(4) = "Total"
            CurrRowTot(5) = Format(Qty, "########0.0")

            CurrRowTot(6) = Format(frq, "########0.0")


            F.Text = "Purchase Details Of Product: " & txtPrdName.Text
            F.DG.DataSource = Nothing
            F.DG.Rows.Clear()
            ' The grid is detached and cleared before binding, so no rows from an earlier binding
            ' remain.
            F.DG.DataSource = CurrDt

            F.DG.Columns(0).Width = 75
            F.DG.Columns(1).Width = 75
            F.DG.Columns(2).Width = 75
            F.DG.Columns(3).Width = 75
            F.DG.Columns(4).Width = 90
            F.DG.Columns(5).Width = 75
            ' Numeric columns 5 to 11 are right-aligned, while text columns keep the default
            ' alignment.
            F.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(6).Width = 60
            F.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(7).Width = 75
            F.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(8).Width = 75
            F.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(9).Width = 75
            F.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(10).Width = 60
            F.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(11).Width = 70
            F.DG.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            F.DG.Columns(12).Width = 70
            ' Shown modally, so the product box gets no input until the history window closes.
            F.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' KeyDown also reacts to Esc and Enter. This character handler runs after it for the same
    ''' keystroke unless the key press is suppressed.
    ''' </summary>
    Private Sub txtPrdName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrdName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Select Case KeyAscii
            Case 27
                Text14.Focus()
            Case 13
                ' Enter clears Check8 first, whatever happens next.
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked

                Dim Tx As System.Windows.Forms.Control
                If txtBatchno.Visible = True Then Tx = txtBatchno Else Tx = Text4

                ' An empty name opens the full product selection window. A typed name is passed to
                ' KeyF instead.
                If txtPrdName.Text = "" Then
                    Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, G_Con, Tx, 0, GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "")
                Else
                    KeyF(eventArgs)
                End If


        End Select
    End Sub

    ''' <summary>
    ''' F2 lets the user pick a product group and then opens product selection filtered to that
    ''' group.
    ''' </summary>
    Private Sub txtPrdName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrdName.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        Dim PGrpCd As String = String.Empty
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' An empty result means no group was chosen, and nothing further happens.
            PGrpCd = DM_GetProductNoLevelWise(Me)
            If PGrpCd <> "" Then
                chkFltr.CheckState = System.Windows.Forms.CheckState.Checked
                Dim Tx As System.Windows.Forms.Control
                ' Unlike the other handlers, the fallback focus target here is Text15 rather than
                ' Text4.
                If txtBatchno.Visible = True Then Tx = txtBatchno Else Tx = Text15
                ' The first call passes the group code and a count of 0. The second call repeats
                ' the selection without a group and with P_PrdCount.
                Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, G_Con, Tx, 0, GetParameterDataTable("prodselection", False, 0), Text4, 0, Nothing, "^d,{F11}", 0, PGrpCd, "", "")
                Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, G_Con, Tx, 0, GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "")
            End If
        End If
    End Sub

#End Region

End Class
#End Region
