' Builds property bills for one billing serial: the user picks a block, a flat type, a billing
' date and product lines, and the form shows and edits the bill rows in two grids. Pressing Enter
' on a lookup box either accepts text that validates against its master table or opens a pmsDialog
' pick list, which returns "::"-joined values that are split into a visible name box and a hidden
' code box. btnOk copies the current line inputs into DGrid2, appending a row or overwriting the
' row named by txtgridindex. Pressing Enter on the invoice date counts properties not yet billed
' for that month. On close, while the save button's caption is unchanged, invoice numbers held in
' DGrid1 are released through two connections, G_con1 and one opened on ADOStrcnn3. Every handler
' runs under On Error Resume Next, so a failing step lets the following statements run.
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports pmsCommonStr
Imports ELDETRO.KbModCommonForAll
Partial Public Class frmPropertyBillGeneration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns and extra labels declared WithEvents, so handlers elsewhere in the class can
    ''' bind to them with Handles clauses.
    ''' </summary>
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents btnDelete As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OwnerCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rentercode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' Asks for confirmation and closes. If the save button still shows its generate caption, it
    ''' first releases each invoice number listed in DGrid1 before closing.
    ''' </summary>
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' A failure here, such as a connection that will not open, skips to the next statement, so
        ' the form still closes.
        On Error Resume Next

        Dim Msg As String = String.Empty
        Dim ans As MsgBoxResult
        Dim Title As String = String.Empty
        Dim Style As MsgBoxStyle
        Dim Cmd As New OleDbCommand

        ' The style flags add Question and OkCancel; only Cancel is tested, so any other answer
        ' proceeds to close.
        Style = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
        Title = btnClose.Text.Trim
        Msg = "Do You Want To Close?"
        ans = MsgBox(Msg, Style)

        If ans = MsgBoxResult.Cancel Then
            Exit Sub
        Else
            ' The comparison uses the caption exactly, including the "&" mnemonic marker, so any
            ' change to the button text also changes whether cleanup runs.
            If btnsavebill.Text = "Generate/&Save Records" Then

                Dim RefInv As String = ""
                Dim QtyStr As String = ""
                ' Con2 serves the invnolist update, while the delete from xxx runs on the shared
                ' G_con1, so the two statements go through separate connections.
                Dim Con2 As New OleDbConnection
                Con2.ConnectionString = ADOStrcnn3
                Con2.Open()

                ' G_con1 is shared module state; it is opened only when closed and is left open
                ' after the loop.
                If G_con1.State = ConnectionState.Closed Then
                    G_con1.Open()
                End If
                ' Visits every DGrid1 row; a row whose column 9 is empty does nothing.
                For rowno As Integer = 0 To DGrid1.RowCount - 1

                    Dim InvNo As String = ""
                    ' A DBNull or Nothing cell leaves InvNo as "", so the row is skipped rather
                    ' than calling ToString on a null value.
                    If Not IsDBNull(DGrid1.Item(9, rowno).Value) Then
                        If DGrid1.Item(9, rowno).Value <> Nothing Then InvNo = DGrid1.Item(9, rowno).Value.ToString.Trim
                    End If

                    If InvNo <> "" Then

                        RefInv = DGrid1.Item(9, rowno).Value.ToString.Trim

                        ' Resets the invoice only when its usingstatus is 2: it becomes 0 and
                        ' windowid is cleared. Rows with any other status are left alone.
                        QtyStr = "Update invnolist set usingstatus=0, windowid='' where invno=? and usingstatus=2"
                        Dim Tran As OleDbTransaction
                        ' Each row gets its own transaction, committed at once, so a failure on a
                        ' later row does not undo rows already released.
                        Tran = Con2.BeginTransaction(IsolationLevel.ReadUncommitted)
                        Cmd = New OleDbCommand(QtyStr, Con2)
                        ' OleDb binds "?" placeholders by position, so the "@invno" name is
                        ' ignored and the order of AddWithValue calls is what matters.
                        Cmd.Parameters.AddWithValue("@invno", RefInv)
                        Cmd.Transaction = Tran
                        Cmd.ExecuteNonQuery()
                        Tran.Commit()
                        Cmd.Dispose()
                        Tran.Dispose()


                        ' The key in xxx is "sale" joined to the invoice number; for example,
                        ' invoice "A12" deletes Sno "saleA12".
                        QtyStr = "delete  from xxx where Sno=?"
                        Dim Tran1 As OleDbTransaction
                        Tran1 = KbModCommonForAll.G_con1.BeginTransaction(IsolationLevel.ReadUncommitted)
                        Cmd = New OleDbCommand(QtyStr, G_con1)
                        Cmd.Parameters.AddWithValue("@sno", "sale" & RefInv)
                        Cmd.Transaction = Tran1
                        Cmd.ExecuteNonQuery()
                        Tran1.Commit()
                        Cmd.Dispose()
                        Tran1.Dispose()

                    End If
                Next rowno

                ' Only Con2 is closed here; G_con1 stays open for other users of the module
                ' connection.
                Con2.Close()
            End If
            ' Turning off AutoValidate stops control validation from cancelling the Close call.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Fills today's date, takes a new serial number for PropertyBill from SK_NewMultiIntSNo, and
    ''' fixes the billing basis to "SALE RATE" so that every line added in btnOk carries it into
    ''' column 4.
    ''' </summary>
    Private Sub frmPropertyBillGeneration_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next

        txtDate.Text = Format(Now, "dd/MM/yyyy")
        ' Setting txtSno.Text raises TextChanged whenever the value differs, so loading also runs
        ' the serial checks and ReadPropertyBillDetail.
        txtSno.Text = SK_NewMultiIntSNo("sno", "PropertyBill", pms.G_Con, Nothing, "")

        txtbillingon.Text = "SALE RATE"
        txtbillingon.Enabled = False


    End Sub

    ''' <summary>
    ''' Runs on every change to the serial, including each typed keystroke. It calls the check and
    ''' save helpers for PropertyBill.sno, makes DGrid1 editable, and reloads the bill detail for
    ''' the new value.
    ''' </summary>
    Private Sub txtSno_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSno.TextChanged
        On Error Resume Next

        SK_CheckMultiStrSno_Sql(txtSno, txtSno1, "sno", "", "PropertyBill")
        SK_SavemultiStrSno_Sql(txtSno, "sno", "PropertyBill")
        DGrid1.ReadOnly = False

        ReadPropertyBillDetail()

    End Sub

    Private Sub txtSno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSno.KeyPress
        On Error Resume Next
        KeyValidateRk(eventArgs)
        KeyF(eventArgs)


    End Sub


    Private Sub txtSno_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtSno.Enter
        On Error Resume Next
        txtSno.SelectAll()
        txtSno.BackColor = Color.Lime

    End Sub

    ''' <summary>
    ''' On Enter, accepts the typed block when SK_Strvalidate_Sql confirms it against
    ''' PropertyBlockMaster, and otherwise opens a block pick list. Other keys pass through
    ''' untouched.
    ''' </summary>
    Private Sub txtBlock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBlock.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' On Error Resume Next is declared after the Asc line, so only the later statements are
        ' covered by it.
        On Error Resume Next
        If KeyAscii = 13 Then

            ' Or evaluates both sides, so SK_Strvalidate_Sql is called even when the box is blank.
            If LTrim(RTrim(txtBlock.Text)) = "" Or SK_Strvalidate_Sql(txtBlock, txtBlockno, "sno", "PropertyBlockName", "PropertyBlockMaster", "") = False Then
                GoTo DoFind
            Else
                KeyF(eventArgs)
                Exit Sub
            End If
DoFind:
            Dim SqlStr As String
            Dim Dtatble As New DataTable
            SqlStr = "Select Sno,PropertyBlockName from PropertyBlockMaster ORDER BY SNO"
            Dtatble = pmsFillDataTable(SqlStr, ADOStrcnn)
            Dim ColumnShortName As String = "CODE,BLOCK NAME"
            Dim ColumnHeaderWidth As String = "100,200"
            Dim ColumnHeaderText As String = "16,16"
            Dim pmsDialog As New pmsDialog
            ' The dialog returns the chosen row's columns 0 and 1 joined by "::"; for example,
            ' "3::TOWER A" puts "3" in txtBlockno and "TOWER A" in txtBlock. An empty result
            ' leaves both boxes unchanged.
            Dim strRet As String = pmsDialog.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmBlocklist"), "Block List", Dtatble, ColumnShortName, ColumnHeaderWidth, ColumnHeaderText, 1, "0,1", pmsObjectClientLocation(txtBlock), True, 325, 300, 1, 0, 1)
            If strRet = "" Then Exit Sub
            Dim arrStr() As String = Split(strRet, "::")
            txtBlock.Text = arrStr(1)
            txtBlockno.Text = arrStr(0)


            KeyF(eventArgs)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Follows the same validate-or-pick pattern as txtBlock, but against PropertyFlatTypeMaster,
    ''' whose name column is also queried as PropertyBlockName. The chosen code goes to txtFlatno.
    ''' </summary>
    Private Sub txtflattype_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtflattype.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii = 13 Then

            If LTrim(RTrim(txtflattype.Text)) = "" Or SK_Strvalidate_Sql(txtflattype, txtFlatno, "sno", "PropertyBlockName", "PropertyFlatTypeMaster", "") = False Then
                GoTo DoFind
            Else
                KeyF(eventArgs)
                Exit Sub
            End If
DoFind:
            Dim SqlStr As String
            Dim Dtatble As New DataTable
            SqlStr = "Select Sno,PropertyBlockName from PropertyFlatTypeMaster ORDER BY SNO"
            Dtatble = pmsFillDataTable(SqlStr, ADOStrcnn)
            Dim ColumnShortName As String = "CODE,FLAT TYPE"
            Dim ColumnHeaderWidth As String = "100,200"
            Dim ColumnHeaderText As String = "16,16"
            Dim pmsDialog As New pmsDialog
            Dim strRet As String = pmsDialog.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmFlatlist"), "FLAT List", Dtatble, ColumnShortName, ColumnHeaderWidth, ColumnHeaderText, 1, "0,1", pmsObjectClientLocation(txtflattype), True, 325, 300, 1, 0, 1)
            If strRet = "" Then Exit Sub
            Dim arrStr() As String = Split(strRet, "::")
            txtflattype.Text = arrStr(1)
            txtFlatno.Text = arrStr(0)

            KeyF(eventArgs)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Puts today's date in the mask only when it is blank, so a date already entered is kept.
    ''' </summary>
    Private Sub txtInvdate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtInvdate.GotFocus
        On Error Resume Next

        If IsMaskDateBlank(txtInvdate) Then txtInvdate.Text = Format(Now, "dd/MM/yyyy")
        txtInvdate.SelectAll()

    End Sub

    Private Sub txtBlock_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtBlock.Enter
        On Error Resume Next
        txtBlock.SelectAll()
        txtBlock.BackColor = Color.Lime

    End Sub

    Private Sub txtDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' On Enter, counts PropertyMaster rows with no PROPERTYBILLDETAILS entry in the month of
    ''' txtInvdate, narrowed by the chosen block and flat type. A non-zero count moves focus to item
    ''' entry; zero sends the user back to the block.
    ''' </summary>
    Private Sub txtInvdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtInvdate.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii = 13 Then
            Dim SqlQty As String
            Dim Str1 As String = String.Empty
            Dim Dttab As New DataTable
            ' The filters are switched on by the visible name boxes but take their values from the
            ' hidden code boxes. Val turns non-numeric text into 0, so block code 3 with flat code
            ' 2 appends " and P.blockno=3 and P.flattype=2".
            If txtBlock.Text.Trim <> "" Then
                Str1 = " and P.blockno=" & Val(txtBlockno.Text).ToString
            End If
            If txtflattype.Text.Trim <> "" Then
                Str1 = Str1 & " and P.flattype=" & Val(txtFlatno.Text).ToString
            End If

            ' Matching uses FORMAT(MONTHDATE,'MM/yyyy') against the same format of the entered
            ' date, so any bill dated within the same month and year excludes that property.
            SqlQty = "select Count(*) as cnt from PropertyMaster as p WHERE p.SNO " & _
            "Not IN (SELECT PROPERTYNO FROM PROPERTYBILLDETAILS WHERE FORMAT(MONTHDATE,'MM/yyyy')='" & Format(CDate(txtInvdate.Text), "MM/yyyy") & "' )" & Str1
            Dttab = pmsFillDataTable(SqlQty, ADOStrcnn)
            Dim Qty As Integer = Val(Dttab.Rows(0).Item("cnt").ToString)
            If Qty > 0 Then
                MsgBox(Qty & " Records Are Remaining To Generate !!!")

                txtitem.Focus()
            Else
                MsgBox("No Records Are Remaining To Generate !!!")
                txtBlock.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Enter either accepts a product that validates against product.pname or opens a product pick
    ''' list that also fills the rate and tax boxes.
    ''' </summary>
    Private Sub txtitem_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtitem.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii = 13 Then

            If LTrim(RTrim(txtitem.Text)) = "" Or SK_Strvalidate_Sql(txtitem, txtpno1, "pno1", "pname", "product", "") = False Then
                GoTo DoFind
            Else
                KeyF(eventArgs)
                Exit Sub
            End If
DoFind:
            Dim SqlStr As String
            Dim Dtatble As New DataTable
            ' The left join keeps products that have no stock row, and grouping with
            ' first(salerate) yields one row per product even when stock holds several.
            SqlStr = "Select p.pno1,p.pname,first(b.salerate) as Rate,p.saletax from product p left join stock b on p.pno1=b.pno1 " & _
            "group by p.pno1, p.pname,p.saletax ORDER BY p.pname"
            Dtatble = pmsFillDataTable(SqlStr, ADOStrcnn)


            Dim ColumnShortName As String = "Code,Product,Rate,SaleTax"
            Dim ColumnHeaderWidth As String = "75,200,100,100"
            Dim ColumnHeaderText As String = "16,16,64,64"
            Dim pmsDialog As New pmsDialog
            Dim strRet As String = pmsDialog.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmProductlist"), "Product List", Dtatble, ColumnShortName, ColumnHeaderWidth, ColumnHeaderText, 1, "0,1,2,3", pmsObjectClientLocation(txtitem), True, 500, 300, 1, 0, 1)
            If strRet = "" Then Exit Sub
            Dim arrStr() As String = Split(strRet, "::")
            txtitem.Text = arrStr(1)
            txtpno1.Text = arrStr(0)
            ' Val turns a missing rate into 0, so the box shows "0.00"; a rate of 1250.5 becomes
            ' "1250.50".
            txtRate.Text = Format(Val(arrStr(2)), "########0.00")
            txtTax.Text = arrStr(3)
            KeyF(eventArgs)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Validates in order: item, quantity type, then a quantity value, which is required only when
    ''' the type is "QTY". It then writes one line into DGrid2.
    ''' </summary>
    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click
        On Error Resume Next
        Dim Indexno As Integer
        If txtitem.Text = "" Then
            MsgBox("Please Select the Items")
            txtitem.Focus()
        ElseIf txtQty.Text = "" Then
            MsgBox("Please Select the QTY Type")
            txtQty.Focus()
        ElseIf txtQty.Text = "QTY" And txtQtyValue.Text = "" Then
            MsgBox("Please Enter Qty Value")
            txtQtyValue.Focus()
        Else
            ' A blank or negative txtgridindex appends a new row and uses the last index. Any
            ' other value overwrites that row; for example, "2" rewrites row 2 in place.
            If txtgridindex.Text.Trim = "" Then
                DGrid2.Rows.Add()
                Indexno = DGrid2.RowCount - 1
            ElseIf Val(txtgridindex.Text) <= -1 Then
                DGrid2.Rows.Add()
                Indexno = DGrid2.RowCount - 1
            Else
                Indexno = Val(txtgridindex.Text)
            End If
            ' DGrid2 columns: 0 product code, 1 name, 2 quantity type, 3 quantity value, 4 billing
            ' basis, 5 rate, 6 tax.
            DGrid2.Item(0, Indexno).Value = txtpno1.Text
            DGrid2.Item(1, Indexno).Value = txtitem.Text
            DGrid2.Item(2, Indexno).Value = txtQty.Text
            DGrid2.Item(3, Indexno).Value = txtQtyValue.Text
            DGrid2.Item(4, Indexno).Value = txtbillingon.Text
            DGrid2.Item(5, Indexno).Value = txtRate.Text
            DGrid2.Item(6, Indexno).Value = txtTax.Text

            ' Clearing txtgridindex along with the inputs returns the form to append mode for the
            ' next line.
            txtgridindex.Text = ""
            txtpno1.Text = ""
            txtitem.Text = ""
            txtQty.Text = ""
            txtQtyValue.Text = ""
            txtRate.Text = ""
            txtTax.Text = ""
            txtitem.Focus()
        End If

    End Sub


    Private Sub txtQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        If KeyAscii = 13 Then
            ' InStr accepts any substring of "PROPERTY SIZE,QTY", so text such as "SIZE" or "Y"
            ' counts as valid and no list opens.
            If txtQty.Text.Trim = "" Or InStr("PROPERTY SIZE,QTY", txtQty.Text.Trim) = 0 Then
                GoTo DoFind
            Else
                KeyF(eventArgs)
                Exit Sub
            End If

DoFind:
            Dim SqlStr As String = "PROPERTY SIZE,QTY"
            Dim Title As String = "215"
            Dim ColumnHeaderText As String = "16"
            Dim pmsDialog As New pmsDialog
            ' The two choices are passed as a comma list, and the choice comes back as the first
            ' "::" part. "QTY" enables txtQtyValue for input; "PROPERTY SIZE" disables it and
            ' moves straight to the rate.
            Dim strRet As String = pmsDialog.asShowDialog_Manual(Me, "QTY TYPE", "PROPERTY SIZE,QTY", "QTY TYPE", _
           Title, ColumnHeaderText, 0, "0", pmsObjectClientLocation(txtQty), True, 300, 200, True)
            If strRet = "" Then Exit Sub
            Dim arrStr() As String = Split(strRet, "::")
            txtQty.Text = arrStr(0)
            If txtQty.Text = "QTY" Then
                txtQtyValue.Enabled = True
                txtQtyValue.Focus()
            Else
                txtQtyValue.Enabled = False
                txtRate.Focus()
            End If

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Restores the background with an OLE color value on leaving; Enter and GotFocus set it to
    ''' Lime.
    ''' </summary>
    Private Sub txtQty_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQty.LostFocus
        On Error Resume Next
        txtQty.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub

    Private Sub txtQty_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtQty.Enter
        On Error Resume Next
        txtQty.SelectAll()
        txtQty.BackColor = Color.Lime

    End Sub


    ''' <summary>
    ''' Repeats the Enter handler's selection and colour.
    ''' </summary>
    Private Sub txtQty_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQty.GotFocus
        On Error Resume Next
        txtQty.SelectAll()
        txtQty.BackColor = Color.Lime

    End Sub
    Private Sub txtQty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub txtflattype_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtflattype.Enter
        On Error Resume Next

        txtflattype.SelectAll()
        txtflattype.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' On close, repeats the same SK_CheckMultiStrSno_Sql call that TextChanged makes, using the
    ''' serial the form ends with.
    ''' </summary>
    Private Sub frmPropertyBillGeneration_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error Resume Next
        SK_CheckMultiStrSno_Sql(txtSno, txtSno1, "sno", "", "PropertyBill")

    End Sub

    ''' <summary>
    ''' Opens the same quantity-type list without validating first. For a non-QTY choice it sends
    ''' TAB instead of focusing txtRate, so focus moves to the next control in tab order.
    ''' </summary>
    Private Sub txtQty_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQty.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = "PROPERTY SIZE,QTY"
        Dim Title As String = "215"
        Dim ColumnHeaderText As String = "16"
        Dim pmsDialog As New pmsDialog
        Dim strRet As String = pmsDialog.asShowDialog_Manual(Me, "QTY TYPE", "PROPERTY SIZE,QTY", "QTY TYPE",
                                                             Title, ColumnHeaderText, 0, "0", pmsObjectClientLocation(txtQty), True, 300, 200, True)
        If strRet = "" Then Exit Sub
        Dim arrStr() As String = Split(strRet, "::")
        txtQty.Text = arrStr(0)
        If txtQty.Text = "QTY" Then
            txtQtyValue.Enabled = True
            txtQtyValue.Focus()
        Else
            txtQtyValue.Enabled = False
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
