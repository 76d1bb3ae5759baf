' Drives the product-entry line of a voucher form: choosing a product fills its code, HSN/SAC,
' rate, tax plan and category from the ProductServe table, and then quantity, rate, discount and
' tax plan produce the amount, tax, discount and the onamount value. Editing quantity or rate
' recomputes the amount first and then calls rkProductCalculation, which reads that amount, so the
' order of those steps matters. The product-name and tax-plan boxes share one pattern: Enter or
' double-click opens a picker when the text is blank or fails SK_Strvalidate, and Validating keeps
' focus in the box while it fails. Every handler starts with On Error Resume Next, so a failing
' step is skipped and the rest still run.
Imports ELDETRO.Sk_ModSelection
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports ELDETRO.DateFormatDll.Module1
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.VisualBasic.Compatibility
Partial Class dorlelioFrmRevChargeVhrObj
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the discount value that rkProductCalculation works out from txtAmount and txtdiscount,
    ''' kept to two decimals.
    ''' </summary>
    Public WithEvents txtDiscAmt As System.Windows.Forms.TextBox
    Public WithEvents txtdiscount As System.Windows.Forms.TextBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtAmount As System.Windows.Forms.TextBox
    Public WithEvents txttaxamt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds a tax plan name that is checked against the taxplan table; its text is passed to
    ''' TaxCal by rkProductCalculation.
    ''' </summary>
    Public WithEvents txttaxplan As System.Windows.Forms.TextBox
    Public WithEvents txtqty As System.Windows.Forms.TextBox
    Public WithEvents txtRate As System.Windows.Forms.TextBox
    Public WithEvents txthsnNo As System.Windows.Forms.TextBox
    Public WithEvents txtProductCode As System.Windows.Forms.TextBox
    Public WithEvents txtProductName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The product grid; the handlers treat Rows &gt; 1 as meaning it has at least one row after
    ''' row 0, and use this to choose where focus goes.
    ''' </summary>
    Public WithEvents RkFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents txtprodcat As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the onamount value that rkProductCalculation passes to TaxCal, read back after the
    ''' call.
    ''' </summary>
    Friend WithEvents Txtonamount As System.Windows.Forms.TextBox
    Public WithEvents Button2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Each mouse move over the discount box shows a balloon tooltip for it. The pixel-to-twips
    ''' values are worked out here but the tooltip does not use them.
    ''' </summary>
    Private Sub txtdiscount_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtdiscount.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Please Enter The Dis%"
        ShowToolTip(txtdiscount.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Focus shows up as a lime background, which the matching Leave handler sets back to white.
    ''' </summary>
    Private Sub txthsnNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txthsnNo.Enter
        On Error Resume Next
        txthsnNo.SelectAll()
        txthsnNo.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Passes every key to the shared Keyb helper; the KeyCode and Shift locals are not read after
    ''' this.
    ''' </summary>
    Private Sub txthsnNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txthsnNo.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)

    End Sub

    ''' <summary>
    ''' KeyAscii is read before KeyF runs and is written back afterwards, so the key is suppressed
    ''' only when that first code was 0.
    ''' </summary>
    Private Sub txthsnNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txthsnNo.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub txthsnNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txthsnNo.Leave
        On Error Resume Next
        txthsnNo.BackColor = Color.White
    End Sub

    Private Sub txthsnNo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txthsnNo.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Please Enter The HSN/SAC"
        ShowToolTip(txthsnNo.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' On leave the background is set through ColorTranslator, not set back to white as in the
    ''' numeric boxes.
    ''' </summary>
    Private Sub txtProductName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProductName.Leave
        On Error Resume Next
        txtProductName.BackColor = ColorTranslator.FromHtml("255,255,192")
    End Sub

    ''' <summary>
    ''' Keeps the dependent fields in step with the product name on every change. A blank name
    ''' clears the code, HSN, rate and tax plan and lets Command6 take a tab stop. Otherwise the
    ''' product is looked up by its code.
    ''' </summary>
    Private Sub txtProductName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.TextChanged
        On Error Resume Next
        If txtProductName.Text.Trim = "" Then
            Command6.TabStop = True
        Else
            Command6.TabStop = False
        End If
        ' Only these four boxes are cleared; txtprodcat keeps its last value when the name is
        ' emptied.
        If LTrim(RTrim(txtProductName.Text)) = "" Then
            txtProductCode.Text = ""
            txthsnNo.Text = ""
            txtRate.Text = ""
            txttaxplan.Text = ""
        End If
        Dim sql As String = String.Empty
        If LTrim(RTrim(txtProductName.Text)) <> "" Then
            Dim a As Integer
            Dim b As Short
            Dim rec As Microsoft.Office.Interop.Access.Dao.Recordset
            ' Runs before the query because the query reads txtProductCode, which is the box
            ' passed in the code slot next to the ITEMNO column.
            SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
            sql = ""
            ' Val gives 0 for an empty or non-numeric code, so an unmatched name produces a query
            ' for ITEMNO=0.
            a = Val(txtProductCode.Text)
            b = 0
            sql = "select * from ProductServe where ITEMNO=" & a & ""
            rec = Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' A count above zero is enough to read fields from the current record. On a dynaset
            ' the count may only reflect the records visited so far, but here it only needs to be
            ' non-zero.
            b = rec.RecordCount
            If b > 0 Then
                txthsnNo.Text = rec.Fields("prodpack").Value
                ' The rate is shown with two decimals, for example 12.5 becomes "12.50". Setting
                ' txtRate here fires txtRate_TextChanged, which recomputes the amount and tax.
                txtRate.Text = Format(rec.Fields("RATE").Value, "########0.00")
                ' Setting the tax plan here does not recalculate by itself; txtRate_TextChanged
                ' above already ran with the plan that was in the box before this line.
                txttaxplan.Text = rec.Fields("TAXPLAN").Value
                txtprodcat.Text = rec.Fields("gstProdCategory").Value
            End If
            ' If the recordset was never opened, this Close fails and Resume Next skips it.
            rec.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the multi-column product picker. Its five headings and five widths line up with the
    ''' five columns in the SELECT. Validation is then run again so txtProductCode matches the
    ''' chosen name.
    ''' </summary>
    Private Sub txtProductName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.DoubleClick
        On Error Resume Next
        Dim sbcolwidth As String = String.Empty
        Dim sbcol As String = String.Empty
        Dim sbcolformat As String = String.Empty
        Dim Mtitle As String = String.Empty

        sbcol = "NO,PRODUCT NAME,HSNCODE,TAXPLAN,RATE"
        sbcolwidth = "1000,3000,2000,1400,1000"
        sbcolformat = "1,1,1,1,1"
        ' The same query string is passed twice to the picker, in the second and seventh argument
        ' slots; rows are sorted by name and the rate is formatted to two decimals in SQL.
        Mtitle = "SELECT ProductServe.ITEMNO AS ITEMNO, ProductServe.ITEMNAME AS ITEMNAME,ProductServe.PRODPACK,ProductServe.TAXPLAN AS TAXPLAN,Format(ProductServe.RATE,'########0.00') as Rate FROM ProductServe Order By ProductServe.ITEMNAME"
        Sk_MultiColSelectionWindow(txtProductName, Mtitle, G_Con, txtqty, sbcol, sbcolwidth, Mtitle, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
    End Sub

    Private Sub txtProductName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.Enter
        On Error Resume Next
        txtProductName.SelectAll()
        txtProductName.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Escape leaves the product box, going to Command1 when the grid has entries and to Button2
    ''' when it does not. F9 or Ctrl+A jump into the grid instead.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If RkFlexGrid.Rows > 1 Then
                Command1.Focus()
            Else
                Button2.Focus()
            End If
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            If RkFlexGrid.Rows > 1 Then
                RkFlexGrid.BringToFront()
                RkFlexGrid.Focus()
                ' Selects row 1, column 0 and paints that cell lime so the starting point in the
                ' grid is visible.
                RkFlexGrid.Row = 1
                RkFlexGrid.Col = 0
                RkFlexGrid.CellBackColor = System.Drawing.Color.Lime
            End If
        End If
        ' Control is a Boolean and the comparison is evaluated first, so this is true only for
        ' Ctrl+A.
        If eventArgs.Control And eventArgs.KeyCode = Keys.A Then
            If RkFlexGrid.Rows > 1 Then
                RkFlexGrid.BringToFront()
                RkFlexGrid.Focus()
                RkFlexGrid.Row = 1
                RkFlexGrid.Col = 0
                RkFlexGrid.CellBackColor = System.Drawing.Color.Lime
            End If
        End If


    End Sub

    ''' <summary>
    ''' Upper-cases typed letters and handles Enter: a blank or failing name opens the picker, while
    ''' a valid name goes to KeyF.
    ''' </summary>
    Private Sub txtProductName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProductName.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim sbcolwidth As String = String.Empty
        Dim sbcol As String = String.Empty
        Dim sbcolformat As String = String.Empty
        Dim Mtitle As String = String.Empty
        ' Lower-case a to z (97 to 122) becomes upper case; for example 'a' (97) becomes 'A' (65).
        ' Other keys pass through unchanged.
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Convert.ToInt16(Asc(UCase(Chr(KeyAscii))))
        End If
        If KeyAscii = 13 Then
            ' Or does not short-circuit, so SK_Strvalidate runs even when the box is blank.
            If LTrim(RTrim(txtProductName.Text)) = "" Or SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "") = False Then
                sbcol = "NO,PRODUCT NAME,HSNCODE,TAXPLAN,RATE"
                sbcolwidth = "1000,3000,2000,1400,1000"
                sbcolformat = "1,1,1,1,1"
                Mtitle = "SELECT ProductServe.ITEMNO AS ITEMNO, ProductServe.ITEMNAME AS ITEMNAME,ProductServe.PRODPACK,ProductServe.TAXPLAN AS TAXPLAN,Format(ProductServe.RATE,'########0.00') as Rate FROM ProductServe Order By ProductServe.ITEMNAME"
                Sk_MultiColSelectionWindow(txtProductName, Mtitle, G_Con, txtqty, sbcol, sbcolwidth, Mtitle, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        ' Writes back the upper-cased character; a KeyAscii of 0 marks the key as handled so it is
        ' dropped.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtProductName_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtProductName.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        ' Chr(13) splits the balloon text into two lines.
        vaToolTipText = "1. Press CTRL+F9 Cursor Move To Grid." & Chr(13) & "2.Press Enter Or Double Click To Select Product."
        ShowToolTip(txtProductName.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Setting Cancel keeps focus in the product box while SK_Strvalidate returns False. Unlike the
    ''' tax-plan box, a blank name is not exempt here.
    ''' </summary>
    Private Sub txtProductName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtProductName.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Amount is rate times quantity, for example 12.5 × 4 = 50, shown as "50.00". It is set before
    ''' rkProductCalculation because the discount there reads txtAmount.
    ''' </summary>
    Private Sub txtqty_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtqty.TextChanged
        On Error Resume Next
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
        rkProductCalculation()
    End Sub

    Private Sub txtqty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtqty.Enter
        On Error Resume Next
        txtqty.SelectAll()
        txtqty.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' PageDown here calls the Command2 click handler directly, as if the button had been pressed.
    ''' </summary>
    Private Sub txtqty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtqty.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2_Click(eventSender, System.EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' KeyValidate may replace the key code; if it returns 0, the key is marked as handled and
    ''' never reaches the box.
    ''' </summary>
    Private Sub txtqty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtqty.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the amount on leave without calling rkProductCalculation, so the tax and discount
    ''' stay as they were after the last text change.
    ''' </summary>
    Private Sub txtqty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtqty.Leave
        On Error Resume Next
        txtqty.BackColor = Color.White
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
    End Sub

    Private Sub txtqty_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtqty.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Please Enter The Qty"
        ShowToolTip(txtqty.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Same computation as txtqty_TextChanged, so editing either operand keeps the amount, tax and
    ''' discount current.
    ''' </summary>
    Private Sub txtRate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRate.TextChanged
        On Error Resume Next
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
        rkProductCalculation()
    End Sub

    Private Sub txtRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRate.Enter
        On Error Resume Next
        txtRate.SelectAll()
        txtRate.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Also triggers Command2 on PageDown, matching the quantity box.
    ''' </summary>
    Private Sub txtRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRate.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2_Click(eventSender, System.EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Filters keys through KeyValidate, as the quantity box does.
    ''' </summary>
    Private Sub txtRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRate.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRate.Leave
        On Error Resume Next
        txtRate.BackColor = Color.White
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
    End Sub

    ''' <summary>
    ''' Recomputes tax, discount and onamount from the current boxes. Val turns blank or non-numeric
    ''' text into 0, so missing inputs count as zero. This relies on txtAmount already being up to
    ''' date for the discount.
    ''' </summary>
    Public Sub rkProductCalculation()
        On Error Resume Next
        Dim onamount As Double = 0
        ' Rate, quantity, discount percent and the trimmed tax plan go to TaxCal. onamount starts
        ' at 0 and its value after the call is what gets shown.
        txttaxamt.Text = TaxCal(Val(txtRate.Text), 0, Val(txtqty.Text), 0, Val(txtdiscount.Text), Trim(txttaxplan.Text), 0, 0, 0, 0, 0, 0, onamount)
        txttaxamt.Text = Format(Val(txttaxamt.Text), "###0.00")
        ' The discount is a percentage of the amount; for example 50 × 10 / 100 = 5, shown as
        ' "5.00". The format "###0.00" keeps two decimals.
        txtDiscAmt.Text = Val(txtAmount.Text) * Val(txtdiscount.Text) / 100
        txtDiscAmt.Text = Format(Val(txtDiscAmt.Text), "###0.00")
        Txtonamount.Text = onamount
    End Sub

    Private Sub txtRate_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtRate.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Please Enter The Rate"
        ShowToolTip(txtRate.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' The tax amount box can take focus and text, but rkProductCalculation overwrites it on the
    ''' next recalculation.
    ''' </summary>
    Private Sub txttaxamt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxamt.Enter
        On Error Resume Next
        txttaxamt.SelectAll()
        txttaxamt.BackColor = Color.Lime
    End Sub

    Private Sub txttaxamt_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttaxamt.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Keys go to KeyF without any upper-casing or KeyValidate step.
    ''' </summary>
    Private Sub txttaxamt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttaxamt.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the tax box only resets its colour and does not recalculate.
    ''' </summary>
    Private Sub txttaxamt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxamt.Leave
        On Error Resume Next
        txttaxamt.BackColor = Color.White

    End Sub

    Private Sub txttaxamt_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txttaxamt.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Please Enter The Tax Amount"
        ShowToolTip(txttaxamt.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Lists distinct tax plan names to pick from, then validates the choice. The "applicablefor"
    ''' column is passed in the slot next to Text1, the same position txtProductCode takes for
    ''' ITEMNO.
    ''' </summary>
    Private Sub txtTaxPlan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.DoubleClick
        On Error Resume Next
        Dim Mtitle As String = String.Empty
        Mtitle = "Select distinct taxname As B From taxplan Order By taxname"
        Sk_Selectionwindow(txttaxplan, Mtitle, "TAX NAME LIST", G_Con, Command2, 0)
        SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
    End Sub

    Private Sub txttaxplan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.Enter
        On Error Resume Next
        txttaxplan.SelectAll()
        txttaxplan.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Only forwards the key to Keyb; picker handling is in the KeyPress handler below.
    ''' </summary>
    Private Sub txtTaxPlan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttaxplan.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Mirrors the product-name KeyPress handler: letters are upper-cased, and Enter on a blank or
    ''' failing plan opens the tax-name picker, otherwise it goes to KeyF.
    ''' </summary>
    Private Sub txtTaxPlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttaxplan.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Mtitle As String = String.Empty
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Convert.ToInt16(Asc(UCase(Chr(KeyAscii))))
        End If
        If KeyAscii = 13 Then
            ' As in the product box, both sides of Or are evaluated, so validation runs even for
            ' blank text.
            If LTrim(RTrim(txttaxplan.Text)) = "" Or SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") = False Then
                Mtitle = "Select distinct taxname As B From taxplan Order By taxname"
                Sk_Selectionwindow(txttaxplan, Mtitle, "TAX NAME LIST", G_Con, Command2, 0)
                SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the tax plan recalculates, because a new plan can change the tax even when the rate
    ''' and quantity did not change.
    ''' </summary>
    Private Sub txttaxplan_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.Leave
        On Error Resume Next
        rkProductCalculation()
        txttaxplan.BackColor = ColorTranslator.FromHtml("255,255,192")
    End Sub

    Private Sub txttaxplan_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txttaxplan.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim vaToolTipText As Object
        vaToolTipText = "Press Enter Or Double Click To Select Taxplan Name."
        ShowToolTip(txttaxplan.Handle.ToInt32, CType(vaToolTipText, String), "Voucher RCM", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' A blank tax plan passes validation; only non-blank text must satisfy SK_Strvalidate,
    ''' otherwise focus stays in the box.
    ''' </summary>
    Private Sub txtTaxPlan_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txttaxplan.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If LTrim(RTrim(txttaxplan.Text)) <> "" Then
            If SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") = False Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub


End Class
