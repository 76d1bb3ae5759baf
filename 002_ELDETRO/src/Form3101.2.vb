' Runs the add-row, accept/modify and close buttons of a stock breakage entry form. Command1_Click
' checks the entry boxes. When the negativebilling parameter is False it also checks stock for the
' product and batch. It then applies the duplicate-product parameter and appends the entry, and
' sometimes a companion row named by Label44, to the DataTable behind grdItemList. Command2_Click
' asks for confirmation, builds a user-log list from the grid rows and hands the form to
' Module3101 to save and reload. Command3_Click calls the reject routine and closes the form.
' Every handler runs under On Error Resume Next, so a failing statement is skipped and execution
' carries on with whatever values the variables hold.
Option Strict Off
Option Explicit On

Imports GARLATO.Utility
Imports SalePurchase
Imports SectorModule
Imports PmsDataVB6CodeConversion
Partial Public Class Form3101
    Inherits System.Windows.Forms.Form

#Region "Object Declaration"
    Public ToolTip1 As ToolTip
    Public WithEvents Text6 As MaskedTextBox
    Public WithEvents Text5 As TextBox
    Public WithEvents Command3 As Button
    Public WithEvents TextPrd As TextBox
    Public WithEvents Text21 As MaskedTextBox
    Public WithEvents Text51 As TextBox
    Public WithEvents Text14 As TextBox
    Public WithEvents Text12 As TextBox
    Public WithEvents Text20 As TextBox
    Public WithEvents Command1 As Button
    Public WithEvents Text9 As TextBox
    Public WithEvents Text8 As TextBox
    Public WithEvents Text43 As TextBox
    Public WithEvents Text19 As TextBox
    Public WithEvents Text13 As TextBox
    Public WithEvents Text23 As TextBox
    Public WithEvents Label46 As Label
    Public WithEvents Label44 As Label

    ''' <summary>
    ''' Created together with the form; the calculations, checks, saving and loading that these
    ''' handlers call all go through this instance.
    ''' </summary>
    Private Module3101 As New Module3101

    ''' <summary>
    ''' Passed to pmsClsMultiUnit_UC, which keys its rows by product number, batch and row position
    ''' (Ppos), so those three values must match when rows are added and when their quantity info is
    ''' read back.
    ''' </summary>
    Public dtMUnitBreakage As DataTable
    ''' <summary>
    ''' A value of 1 turns on the multi-unit path in Command1_Click even when pms.sectorId is not 5.
    ''' </summary>
    Public useMultiUnit As Integer
#End Region
    ''' <summary>
    ''' Validates the entry boxes, optionally checks stock, then adds the entry to the item list and
    ''' clears the boxes for the next product.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim stritem As String = String.Empty
        Dim batchno, pno1, pos As Integer
        Dim rowItem As String = String.Empty
        Dim motocheck, i, itemcount As Integer
        Dim sQuytyinBreakage As Double
        Dim rs3 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim invno As Integer
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim breskqty As Double
        Dim batchn As String = String.Empty 'batchn used in if neg. billing true
        Dim prdct As String = String.Empty
        Dim PNO As Integer
        Dim stockqty As Double
        pms.Mytable70.Index = "taxplan1"

        ' The checks run in order: product, then quantity, then batch. Quantity fails only when
        ' regular plus free sums to zero, so 0 regular with 5 free passes. Each failure focuses
        ' the box concerned and leaves with nothing added.
        If TextPrd.Text = "" Then
            MsgBox("Product Column Can not be Blank")
            TextPrd.Focus()
            Exit Sub
        End If
        If Val(Text23.Text) + Val(Text19.Text) = 0 Then
            MsgBox("Quantity Column Can not be Zero")
            Text23.Focus()
            Exit Sub
        End If
        If Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Text13.Focus()
            Exit Sub
        End If

        ' Both rate checks only show a message and carry on, so a row with no rate is still added.
        ' Len and Val used as conditions are true when non-zero.
        If Len(Text23.Text) Then
            If Not Len(Text8.Text) > 0 Then
                MsgBox("Rate  Zero")
            End If
        End If
        If Val(Text23.Text) Then
            If Val(Text8.Text) <= 0 Then
                MsgBox("Rate Zero")
            End If
        End If
        Module3101.BreakageCalTotal(Me)
        ' Stock is checked only when the negativebilling parameter is False; when it is True any
        ' quantity can be added.
        If KbModCommonForAll.GetParameterDataTable("negativebilling", False, 0) = False Then
            prdct = Val(TextPrd.AccessibleDescription)
            batchn = Text13.Text.Trim

            ' Regular and free quantities count together against stock, e.g. 10 + 2 gives 12.
            breskqty = Val(Text23.Text) + Val(Text19.Text)
            Dim sbstk As New System.Text.StringBuilder
            ' Single quotes in the batch are doubled so the batch can sit inside the SQL string
            ' literal; the product number is inserted as a bare number.
            sbstk.Append("select stock.* from stock where (pno1=" + prdct.Trim + " and batchno='" + batchn.Replace("'", "''") + "')")
            rs = pms.Db.OpenRecordset(sbstk.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            invno = Val(Text5.Text)
            Dim sbbdtl As New System.Text.StringBuilder
            ' Totals quantity plus free quantity already saved in breakagedetail for this product,
            ' batch and invoice number (Text5).
            sbbdtl.Append("select sum(quantity+freequantity) as qas1 from breakagedetail where ((pno1=" + LTrim(Str(prdct)) + " and batchno='" + batchn.Replace("'", "''") + "') and invno=" + LTrim(Str(invno)) + ")")
            rs3 = pms.Db.OpenRecordset(sbbdtl.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rs3.Fields("qas1").Value) Then
                sQuytyinBreakage = rs3.Fields("qas1").Value
            Else
                sQuytyinBreakage = 0
            End If
            sQuytyinBreakage = 0
            ' The Format round trip rounds available stock to two decimals, so a stock quantity of
            ' 7.456 is compared as 7.46.
            stockqty = Val(rs.Fields("quantity").Value.ToString) + sQuytyinBreakage
            stockqty = Format(stockqty, "########0.00")
            ' When more is asked for than is in stock, the quantity box is reset to the stock
            ' figure. A whole figure such as 8 is shown as 8, while 7.46 is shown as 7.5 by the
            ' one-decimal format.
            If stockqty < breskqty Then
                MsgBox("Negative Billing !!!!!")
                If Int(stockqty) = stockqty Then
                    Text23.Text = stockqty
                Else
                    Text23.Text = Format(stockqty, "########0.0")
                End If
                Text23.Focus()
                Exit Sub
            End If

            ' Each grid row is selected in turn. When the product number parsed from the text
            ' after the last space of stritem and the row's batch text both match the entry, the
            ' row's columns 5 and 6 are added to motocheck.
            itemcount = grdItemList.Rows.Count
            i = 0 : motocheck = 0
            While (i < itemcount)
                grdItemList.Rows(i).Selected = True
                rowItem = grdItemList.Rows(i).Cells(0).ToString()
                pos = stritem.LastIndexOf(" ") + 1
                pno1 = stritem.Substring(pos)
                batchno = grdItemList.Rows(i).Cells(2).ToString()
                If prdct = pno1 And batchn = batchno Then motocheck = motocheck + Val(grdItemList.Rows(i).Cells(5).ToString()) + Val(grdItemList.Rows(i).Cells(6).ToString())
                i = i + 1
            End While
            ' Stock must also cover what the list already holds: with stock 12, 5 already listed
            ' and 10 requested, 15 exceeds 12 and the quantity box is set to 7.
            If stockqty < (breskqty + motocheck) Then
                MsgBox("Negative Billing")
                Text23.Text = stockqty - motocheck
                Text23.Focus()
                Exit Sub
            End If
            sbbdtl = Nothing
            sbstk = Nothing
        End If
        Dim allowdupliproduct As Integer = 0
        ' Only parameter rows with FIELDVALUE1 greater than 0 are fetched, so a missing parameter
        ' leaves allowdupliproduct at 0 and no duplicate check runs. A value of 1 asks the user
        ' and 2 refuses the duplicate.
        Dim tmpDuplicate() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='ALLOWDUPBREAKEPROD' AND FIELDVALUE1>0", False, 0, False)
        If tmpDuplicate.Length > 0 Then
            allowdupliproduct = tmpDuplicate(0)("fieldvalue1").ToString
        End If
        Dim addItem As String = String.Empty
        Dim sb As New System.Text.StringBuilder
        Dim DtItemst As New DataTable
        ' The list's current rows come back as a DataTable; the new rows are appended to it and
        ' the grid is rebound to it further down.
        DtItemst = Module3101.ReturnDataTableForItemList(Me)
        If allowdupliproduct <> 0 Then
            addItem = TextPrd.Text
            For PNO = 0 To DtItemst.Rows.Count - 1
                Dim gritem As String = String.Empty

                gritem = DtItemst.Rows(PNO).Item("Description")
                ' Matching compares the full description text. Answering Yes leaves the loop, so
                ' only the first duplicate triggers a question.
                If addItem = gritem Then
                    If allowdupliproduct = 1 Then
                        sb.Clear()
                        sb.Append("Product Name: " + addItem + " has already added!" + vbCr + "Do you want to allow Duplicate Product?")
                        Dim msg As MsgBoxResult = MsgBox(sb.ToString, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Duplicate Product Found")
                        If msg = MsgBoxResult.No Then
                            TextPrd.Focus()
                            Exit Sub
                        Else
                            Exit For
                        End If
                    ElseIf allowdupliproduct = 2 Then
                        sb.Clear()
                        sb.Append("Product Name: " + addItem + " has already added!" + vbCr + "Can not allow to add Duplicate Product.")
                        MsgBox(sb.ToString, MsgBoxStyle.Question, "Duplicate Product Found")
                        TextPrd.Focus()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' Text20 counts the rows added and Text12 keeps a running total of the Text9 amounts, both
        ' kept as formatted text.
        Text20.Text = (Val(Text20.Text) + 1).ToString
        Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")
        Dim newRow As DataRow = DtItemst.NewRow
        newRow.Item("Description") = TextPrd.Text
        newRow.Item("Case Qty") = Text51.Text
        ' The batch column's name comes from pms.batchName(), so it is looked up rather than
        ' fixed.
        newRow.Item(pms.batchName()) = LTrim(RTrim(Text13.Text))
        newRow.Item("Exp. Date") = Text21.Text
        newRow.Item("Mrp") = Format(Val(Text43.Text), "########0.00")
        newRow.Item("Qty") = Val(Text23.Text).ToString
        newRow.Item("Free") = Val(Text19.Text).ToString
        newRow.Item("Rate") = Format(Val(Text8.Text), "########0.00")
        newRow.Item("Amt") = Format(Val(Text9.Text), "########0.00")
        newRow.Item("Godown") = Combo2.Text
        newRow.Item("Batch Print") = Text1.Text
        newRow.Item("Pno1") = Val(TextPrd.AccessibleDescription)
        Dim PProwpos As Integer = 0
        ' With no position given, Ppos is the row count before the add, which is the zero-based
        ' index of the new row (3 existing rows give 3). PProwpos also keys the multi-unit data
        ' and the companion row.
        If Me.txtProdPos.Text = "" Then
            newRow.Item("Ppos") = DtItemst.Rows.Count
            PProwpos = DtItemst.Rows.Count
        Else
            newRow.Item("Ppos") = Val(Me.txtProdPos.Text)
            PProwpos = Val(Me.txtProdPos.Text)
        End If
        'multiunit work
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim clsMultiUnit As New pmsClsMultiUnit_UC

            clsMultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitBreakage, Val(TextPrd.AccessibleDescription), (Text13.Text.Trim), PProwpos, lblbreakage.Text, "Q")
            Dim qtyinfo As String = String.Empty
            qtyinfo = clsMultiUnit.getTabStripQtyInfo(dtMUnitBreakage, Val(TextPrd.AccessibleDescription), Text13.Text, PProwpos, "Q")
            newRow.Item("Qty") = Val(Text23.Text) & qtyinfo
            qtyinfo = clsMultiUnit.getTabStripQtyInfo(dtMUnitBreakage, Val(TextPrd.AccessibleDescription), Text13.Text, PProwpos, "F")
            newRow.Item("Free") = Val(Text19.Text) & qtyinfo
        End If

        DtItemst.Rows.Add(newRow)
        ' Label44 names a companion product whose number is the text after the last space, so "ABC
        ' TAB 1234" gives 1234. The extra row takes batch and expiry from the stock recordset
        ' opened for that product with quantity above 0, free quantity from Label46 and the same
        ' Ppos, and the row counter goes up a second time.
        If Len(Label44.Text) > 0 Then
            stritem = Label44.Text
            If stritem = "" Then Exit Sub
            Dim len1 As Integer = Len(stritem)
            pos = stritem.LastIndexOf(" ") + 1
            prdct = stritem.Substring(pos)
            Dim sblbl As New System.Text.StringBuilder
            sblbl.Append("select stock.* from stock where (pno1=" + prdct.ToString.Trim + " and quantity>0)")
            rs = pms.Db.OpenRecordset(sblbl.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            newRow = Nothing
            newRow = DtItemst.NewRow
            newRow.Item("Description") = stritem
            newRow.Item("Case Qty") = ""
            If IsDBNull(rs.Fields("batchno").Value) Then
                newRow.Item(pms.batchName()) = ""
            Else
                newRow.Item(pms.batchName()) = rs.Fields("batchno").Value
            End If
            If IsDBNull(rs.Fields("expdate").Value) Then
                newRow.Item("Exp. Date") = ""
            Else
                ' The expiry format follows pms.UseDateInDMY, matching the mask that the expiry
                ' box uses.
                newRow.Item("Exp. Date") = Format(rs.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            End If
            newRow.Item("Mrp") = ""
            newRow.Item("Qty") = ""
            newRow.Item("Free") = Val(Label46.Text).ToString
            newRow.Item("Rate") = ""
            newRow.Item("Amt") = ""
            newRow.Item("Godown") = ""
            newRow.Item("Batch Print") = ""
            newRow.Item("Pno1") = LTrim(Str(prdct))
            newRow.Item("Ppos") = PProwpos
            DtItemst.Rows.Add(newRow)
            Text20.Text = Val(Text20.Text) + 1
        End If
        ' Binding the DataSource rebuilds the columns, so widths and alignment are set afterwards.
        ' Each width comes from an entry box plus 2, and the first column stays frozen while
        ' scrolling.
        grdItemList.DataSource = DtItemst
        grdItemList.BringToFront()
        grdItemList.Columns(0).Width = TextPrd.Width + 2
        grdItemList.Columns(1).Width = Text51.Width + 2
        grdItemList.Columns(2).Width = Text13.Width + 2
        grdItemList.Columns(3).Width = Text21.Width + 2
        grdItemList.Columns(4).Width = Text43.Width + 2
        grdItemList.Columns(5).Width = Text19.Width + 2
        grdItemList.Columns(6).Width = Text8.Width + 2
        grdItemList.Columns(7).Width = Text9.Width + 2
        grdItemList.Columns(8).Width = Combo2.Width + 2
        grdItemList.Columns(9).Width = Text1.Width + 2
        grdItemList.Columns(0).Frozen = True
        grdItemList.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdItemList.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdItemList.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdItemList.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdItemList.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Text13.Text = ""
        Text23.Text = ""
        Combo2.Text = ""
        Text8.Text = ""
        Text9.Text = ""
        Text19.Text = ""
        ' The mask is removed before the text is cleared and then set again, in day/month/year or
        ' month/year form according to pms.UseDateInDMY.
        Text21.Mask = ""
        Text21.Text = ""
        Text21.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
        Text43.Text = ""
        Text51.Text = ""
        TextPrd.Text = ""
        TextPrd.Focus()
        allowdupliproduct = 0
        addItem = Nothing
        PNO = Nothing
        sb = Nothing
        stritem = Nothing
        batchno = Nothing
        pno1 = Nothing
        pos = Nothing
        rowItem = Nothing
        motocheck = Nothing
        i = Nothing
        itemcount = Nothing
        sQuytyinBreakage = Nothing
        ' A recordset stays Nothing when the stock check was skipped and no companion row was
        ' added, so each one is closed only if it exists.
        If rs3 IsNot Nothing Then
            rs3.Close()
        End If
        rs3 = Nothing
        invno = Nothing
        If rs IsNot Nothing Then
            rs.Close()
        End If
        rs = Nothing
        breskqty = Nothing
        batchn = Nothing
        prdct = Nothing
        stockqty = Nothing
    End Sub
    ''' <summary>
    ''' The buttons turn red while they have focus and lime when focus leaves.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Forwards the click to Form3101_MouseDown, converting the button value and the X and Y
    ''' coordinates with the VB6 compatibility scale helpers.
    ''' </summary>
    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        Form3101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserX(eventArgs.X, 500, 6.74922E+09, 817), Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserHeight(eventArgs.Y, 246280, 430), 0))
    End Sub
    ''' <summary>
    ''' Saves the breakage entry after confirmation, writes the user log and then reloads the form.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim invno, inpkey As Integer
        Dim message As String = String.Empty, title As String = String.Empty, style As MsgBoxStyle, response As Integer
        Dim listUL As New List(Of PmsUtl.UserLogModel)
        response = CInt(Module3101.BreakageCheck(Me))
        ' A BreakageCheck result of 2 aborts before any prompt is shown.
        If response = 2 Then Exit Sub
        style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        title = Command2.Text.Trim
        ' Mid from the second character drops the leading accelerator ampersand, so "&Accept"
        ' becomes "    Accept !!! " followed by the question.
        message = Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Are You Sure ?"
        inpkey = MsgBox(message, style)
        ' A MsgBox result of 6 is Yes; answering No skips saving but still resets the other-info
        ' form below.
        If inpkey = 6 Then
            If Command2.Text = "&Accept" Then
                invno = CInt(Text5.Text)
                Module3101.pmsessgballBreakage.JK_AcceptAll(Text5.Text, "[breakage]", Handle.ToInt32)
            Else
                invno = CInt(Text5.Text)
            End If
            ' pms.upstackmodify tells later code whether this save is a modification.
            If Command2.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If
            listUL = New List(Of PmsUtl.UserLogModel)
            For Each grdrow As DataGridViewRow In Me.grdItemList.Rows
                ' Each grid row becomes a log entry built from cells 11, 2, 7 and 12. The log
                ' action is 1 for Accept and 2 otherwise.
                listUL.Add(New PmsUtl.UserLogModel(Val(grdrow.Cells(11).Value.ToString), grdrow.Cells(2).Value.ToString, Val(grdrow.Cells(7).Value.ToString), 0, "N", Val(grdrow.Cells(12).Value.ToString)))
            Next
            invno = CInt(Text5.Text)
            Call PmsUtl.WriteUserlog_Thread("Stock Breakage/Expiry", invno, "STOCKBREAKAGE", Val(Text14.Text), "", "", "", "", listUL, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 3801)
            Module3101.BreakageAdd(pmsFrmOtherInfoBreakage, Me)
            ' In menu 202 after a modify, the same invoice is reloaded through Text5_TextChanged;
            ' in every other case BreakageLoad refreshes the form.
            If pms.Menu3101 = 202 And (Command2.Text = "&Modify") Then
                Text5.Text = invno
                Text5_TextChanged(Text5, New System.EventArgs())
                Text5.Focus()
            Else
                Module3101.BreakageLoad(Me)
            End If
        End If
        ' The other-info form is closed and replaced with a new instance whether or not the user
        ' confirmed.
        pmsFrmOtherInfoBreakage.Close()
        pmsFrmOtherInfoBreakage = New JK_FrmSaleOtherInfo

        invno = Nothing
        inpkey = Nothing
        message = Nothing
        title = Nothing
        style = Nothing
        response = Nothing
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        ' Escape (27) moves focus back to Text5 when it is visible, otherwise to Text6.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Text5.Visible = True Then
                Text5.Focus()
            Else
                Text6.Focus()
            End If
        End If
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next
        Form3101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserX(eventArgs.X, 500, 6.74922E+09, 817), Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserHeight(eventArgs.Y, 246280, 430), 0))
    End Sub
    Private Sub Command2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.MouseHover
        On Error Resume Next
        Dim toolTipTxt As String = String.Empty

        toolTipTxt = "Press Alt+A/M To Accept/Modify."

        ' Shows the shortcut hint both as a balloon through mdlToolTip and through the standard
        ' ToolTip component.
        mdlToolTip.ShowToolTip(Command2.Handle.ToInt32, toolTipTxt, "Breakage Entry", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTip1.SetToolTip(eventSender, toolTipTxt)

        toolTipTxt = Nothing
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim inpkey As MsgBoxResult
        Dim message As String = String.Empty, title As String = String.Empty
        Dim informatio As MsgBoxStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
        title = Command3.Text.Trim
        message = Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window."
        inpkey = MsgBox(message, informatio)
        ' OK returns 1. The reject call gets the invoice number and the window handle, and
        ' AutoValidate is disabled so field validation cannot block the close. Cancel leaves the
        ' form open.
        If inpkey = 1 Then
            Module3101.pmsessgballBreakage.JK_RejectAll(Text5.Text, "[breakage]", Me.Handle.ToInt32.ToString, 1, Nothing)
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        inpkey = Nothing
        message = Nothing
        title = Nothing
        informatio = Nothing
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        ' Escape (27) sends focus to Text5 or Text6, the same way as on the accept button.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Text5.Visible = True Then
                Text5.Focus()
            Else
                Text6.Focus()
            End If
        End If
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        Form3101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserX(eventArgs.X, 500, 6.74922E+09, 817), Microsoft.VisualBasic.Compatibility.VB6.Support.ToPixelsUserHeight(eventArgs.Y, 246280, 430), 0))
    End Sub

End Class
