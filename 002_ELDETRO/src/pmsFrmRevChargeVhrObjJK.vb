' Drives the line-entry fields of a voucher form whose tooltips read "Voucher RCM". Each field is
' highlighted lime on entry and gets a balloon tooltip on hover. Choosing a product from the
' ProductServe table fills its code, HSN/SAC, rate, tax plan and GST category. Changing rate or
' quantity recomputes amount, tax, discount and the figure shown in Txtonamount. The text boxes
' themselves are the only shared state, so the calculations depend on the order in which fields
' are written, and txtAmount must be set before rkProductCalculation reads it.
Option Explicit On
#Region "IMPORTS"
Imports Newtonsoft.Json
Imports PmsGstValidationDll.clsGstValidation
Imports Ionic.Zip
Imports System.Threading.ThreadPool
Imports AxMSHierarchicalFlexGridLib
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
#End Region
Partial Friend Class pmsFrmRevChargeVhrObjJK
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the gstProdCategory column of the chosen product row in txtProductName_TextChanged.
    ''' </summary>
    Public WithEvents txtprodcat As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Takes focus when Escape is pressed in txtProductName and RkFlexGrid has no rows besides its
    ''' first.
    ''' </summary>
    Public WithEvents Button2 As System.Windows.Forms.Button

#Region "PmsTextBoxProperty Form Load"

    Private Sub txthsnNo_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txthsnNo.Enter
        On Error Resume Next
        txthsnNo.SelectAll()
        txthsnNo.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txthsnNo_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txthsnNo.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData carries the modifier flags above the key code: Shift is &H10000, Control &H20000
        ' and Alt &H40000. Integer division by &H10000 turns them into 1, 2 and 4, so Ctrl+Shift
        ' gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub

    Private Sub txthsnNo_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txthsnNo.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        ' The character written back is the one captured before KeyF ran, so the box receives that
        ' captured value. A 0 marks the key as handled so it never reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txthsnNo_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txthsnNo.Leave
        On Error Resume Next
        txthsnNo.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txthsnNo_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txthsnNo.MouseMove
        On Error Resume Next
        ' MouseButtons.Left is &H100000, Right &H200000 and Middle &H400000, so integer division
        ' by &H100000 gives 1, 2 or 4. VB6.PixelsToTwipsX and PixelsToTwipsY rescale the pointer
        ' position into twips.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim xTooltip As Object
        xTooltip = ("Please Enter The HSN/SAC")
        ' The handle is narrowed to Int32 for the tooltip helper; the -1, -1 arguments are passed
        ' the same way in every tooltip call here.
        Call mdlToolTip.ShowToolTip((txthsnNo.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtProductName_Leave(sender As Object, e As EventArgs) Handles txtProductName.Leave
        On Error Resume Next
        txtProductName.BackColor = System.Drawing.ColorTranslator.FromHtml("255,255,192")
    End Sub

    Private Sub txtProductName_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtProductName.TextChanged
        On Error Resume Next
        ' Command6 is a tab stop only while no product is entered, so tabbing can reach it just
        ' when the name box is blank.
        If txtProductName.Text.Trim = "" Then
            Command6.TabStop = True
        Else
            Command6.TabStop = False
        End If
        ' Clearing the name also clears the fields that a previous lookup filled, so stale HSN,
        ' rate or tax plan values are not left behind. Clearing txtRate fires its TextChanged,
        ' which recomputes amount and tax from the empty rate.
        If LTrim(RTrim(txtProductName.Text)) = "" Then
            txtProductCode.Text = ""
            txthsnNo.Text = ""
            txtRate.Text = ""
            txttaxplan.Text = ""
        End If
        Dim msql As String = String.Empty
        Dim Rs_StyleRec As Dao.Recordset
        If LTrim(RTrim(txtProductName.Text)) = "" Then
            GoTo EventExitSub
        End If
        ' SK_Strvalidate runs first so that txtProductCode is current before Val reads it. Val of
        ' an empty or non-numeric code gives 0, and the query then asks for ITEMNO=0.
        Call SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
        msql = ""
        Dim Lp_StyleCode As Integer = 0
        Dim Ip_RecExist As Short = 0
        Lp_StyleCode = Val(txtProductCode.Text)
        msql = "select * from ProductServe where ITEMNO=" & Lp_StyleCode & ""
        ' Only the first row of the dynaset is read; RecordCount above 0 just confirms that a row
        ' was found.
        Rs_StyleRec = Db.OpenRecordset(msql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        Ip_RecExist = Rs_StyleRec.RecordCount
        If Ip_RecExist > 0 Then
            txthsnNo.Text = Rs_StyleRec.Fields("prodpack").Value
            ' Setting txtRate here fires txtRate_TextChanged, so amount and tax are recomputed as
            ' soon as a product is picked. For example, a RATE of 12.5 is shown as "12.50".
            txtRate.Text = Format(Rs_StyleRec.Fields("RATE").Value, "########0.00")
            txttaxplan.Text = Rs_StyleRec.Fields("TAXPLAN").Value
            txtprodcat.Text = Rs_StyleRec.Fields("gstProdCategory").Value
        End If
        ' Because of On Error Resume Next, a failed field read, such as a Null value written to
        ' Text, is skipped and the remaining fields are still attempted.
        Call Rs_StyleRec.Close()
EventExitSub:
        Exit Sub
    End Sub

    Private Sub txtProductName_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtProductName.DoubleClick
        On Error Resume Next
        Dim SkSql As String = String.Empty
        Dim SkHead As String = String.Empty
        Dim SkWidth As String = String.Empty
        Dim SkFormat As String = String.Empty
        SkHead = ("NO,PRODUCT NAME,HSNCODE,TAXPLAN,RATE")
        SkWidth = ("1000,3000,2000,1400,1000")
        SkFormat = ("1,1,1,1,1")
        ' The grid lists every product sorted by name, with RATE preformatted in the query to two
        ' decimals. SkHead, SkWidth and SkFormat each give five comma-separated entries, one per
        ' selected column.
        SkSql = "SELECT ProductServe.ITEMNO AS ITEMNO, ProductServe.ITEMNAME AS ITEMNAME,ProductServe.PRODPACK,ProductServe.TAXPLAN AS TAXPLAN,Format(ProductServe.RATE,'########0.00') as Rate FROM ProductServe Order By ProductServe.ITEMNAME"
        Call Sk_MultiColSelectionWindow(txtProductName, SkSql, G_Con, txtqty, SkHead, SkWidth, SkSql, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Re-validating after the selection window closes resolves the picked name into
        ' txtProductCode.
        Call SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
    End Sub

    Private Sub txtProductName_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtProductName.Enter
        On Error Resume Next
        txtProductName.SelectAll()
        txtProductName.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtProductName_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' A Rows count above 1 means the grid holds at least one row besides its first. Escape
            ' then goes to Command1, otherwise it goes to Button2.
            If RkFlexGrid.Rows > 1 Then
                Command1.Focus()
            Else
                Button2.Focus()
            End If
        End If
        ' F9 and Ctrl+A both move into the grid at row 1, column 0, and mark that cell lime.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            If RkFlexGrid.Rows > 1 Then
                RkFlexGrid.BringToFront()
                RkFlexGrid.Focus()
                RkFlexGrid.Row = 1
                RkFlexGrid.Col = 0
                RkFlexGrid.CellBackColor = Color.Lime
            End If
        End If
        ' eventArgs.Control is a Boolean and the KeyCode comparison is a Boolean, so And requires
        ' both the Control modifier and the A key.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If RkFlexGrid.Rows > 1 Then
                RkFlexGrid.BringToFront()
                RkFlexGrid.Focus()
                RkFlexGrid.Row = 1
                RkFlexGrid.Col = 0
                RkFlexGrid.CellBackColor = Color.Lime
            End If
        End If
    End Sub

    Private Sub txtProductName_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProductName.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' ASCII 97 to 122 are the lowercase letters, so typed names are forced to uppercase; "b"
        ' (98) becomes "B" (66).
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        Dim SkSql As String = String.Empty
        Dim SkHead As String = String.Empty
        Dim SkWidth As String = String.Empty
        Dim SkFormat As String = String.Empty

        ' ASCII 13 is Enter. The picker opens when the box is blank or the typed name fails
        ' SK_Strvalidate. A name that resolves leaves Enter unchanged, because the Else branch is
        ' empty.
        If KeyAscii = 13 Then
            If LTrim(RTrim(txtProductName.Text)) = "" Or Not SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "") Then

                SkHead = ("NO,PRODUCT NAME,HSNCODE,TAXPLAN,RATE")
                SkWidth = ("1000,3000,2000,1400,1000")
                SkFormat = ("1,1,1,1,1")
                SkSql = "SELECT ProductServe.ITEMNO AS ITEMNO, ProductServe.ITEMNAME AS ITEMNAME,ProductServe.PRODPACK,ProductServe.TAXPLAN AS TAXPLAN,Format(ProductServe.RATE,'########0.00') as Rate FROM ProductServe Order By ProductServe.ITEMNAME"
                ' txtqty is passed alongside the product box, so quantity entry follows the
                ' product choice.
                Call Sk_MultiColSelectionWindow(txtProductName, SkSql, G_Con, txtqty, SkHead, SkWidth, SkSql, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "")
            Else
            End If
        End If
        ' The possibly uppercased code is written back so the box receives the capital letter.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtProductName_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtProductName.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' The tooltip text lists two instructions, split by Chr(13).
        On Error Resume Next
        Dim xTooltip As Object
        xTooltip = "1. Press CTRL+F9 Cursor Move To Grid." & Chr(13) & "2.Press Enter Or Double Click To Select Product."
        Call mdlToolTip.ShowToolTip((txtProductName.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtProductName_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtProductName.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Focus cannot leave the product box while SK_Strvalidate returns False for its text;
        ' unlike the tax plan box, a blank entry is still checked.
        If Not SK_Strvalidate(txtProductName, txtProductCode, "ITEMNO", "ITEMNAME", "ProductServe", G_Con, "") Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtqty_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtqty.TextChanged
        On Error Resume Next
        ' Amount is Val(rate) times Val(qty), so a blank or non-numeric entry counts as 0. For
        ' example, rate "12.50" and qty "4" give "50.00". It is set before rkProductCalculation
        ' because the discount there is read from txtAmount.
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
        Call rkProductCalculation()
    End Sub

    Private Sub txtqty_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtqty.Enter
        On Error Resume Next
        txtqty.SelectAll()
        txtqty.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtqty_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtqty.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        ' Key code 34 is Keys.PageDown, which runs Command2_Click from the quantity box without
        ' leaving it.
        If KeyCode = 34 Then
            Call Command2_Click(eventSender, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub txtqty_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtqty.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        ' Unlike the HSN and tax amount boxes, quantity and rate also pass the key through
        ' KeyValidate. When it yields 0, the key is swallowed.
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtqty_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtqty.Leave
        On Error Resume Next
        txtqty.BackColor = System.Drawing.Color.White
        ' Leaving recomputes the amount text only; tax and discount were already refreshed by
        ' TextChanged as the value was typed.
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
    End Sub

    Private Sub txtqty_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtqty.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim xTooltip As Object
        xTooltip = ("Please Enter The Qty")
        Call mdlToolTip.ShowToolTip((txtqty.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtRate_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtRate.TextChanged
        On Error Resume Next
        ' Same calculation as the quantity box, so editing either factor keeps the amount, tax and
        ' discount in step.
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
        Call rkProductCalculation()
    End Sub

    Private Sub txtRate_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtRate.Enter
        On Error Resume Next
        txtRate.SelectAll()
        txtRate.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtRate_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRate.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        ' PageDown (34) runs Command2_Click, as it does from the quantity box.
        If KeyCode = 34 Then
            Call Command2_Click(eventSender, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub txtRate_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRate.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtRate_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtRate.Leave
        On Error Resume Next
        txtRate.BackColor = System.Drawing.Color.White
        txtAmount.Text = Val(txtRate.Text) * Val(txtqty.Text)
        txtAmount.Text = Format(Val(txtAmount.Text), "########0.00")
    End Sub

    ''' <summary>
    ''' Recomputes the tax and discount boxes from the current rate, quantity, discount percent and
    ''' tax plan. Callers that change the amount must update txtAmount first.
    ''' </summary>
    Public Sub rkProductCalculation()
        On Error Resume Next
        ' onamount starts at 0 and is passed as TaxCal's last argument; whatever value it holds
        ' afterwards is what Txtonamount displays.
        Dim onamount As Double = 0
        ' The tax plan name is trimmed before TaxCal receives it, and the discount is passed as a
        ' Single. The result is then reformatted to two decimals, so 7.5 shows as "7.50".
        txttaxamt.Text = TaxCal(Val(txtRate.Text), 0, Val(txtqty.Text), 0, CSng(Val(txtdiscount.Text)), Trim(txttaxplan.Text), 0, 0, 0, 0, 0, 0, onamount)
        txttaxamt.Text = Format(Val(txttaxamt.Text), "###0.00")
        ' Discount amount is amount times discount percent over 100; for example, 50.00 at 10
        ' gives "5.00".
        txtDiscAmt.Text = Val(txtAmount.Text) * Val(txtdiscount.Text) / 100
        txtDiscAmt.Text = Format(Val(txtDiscAmt.Text), "###0.00")
        Txtonamount.Text = CStr(onamount)
    End Sub

    Private Sub txtRate_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtRate.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        Dim xTooltip As Object
        xTooltip = ("Please Enter The Rate")
        Call mdlToolTip.ShowToolTip((txtRate.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txttaxamt_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txttaxamt.Enter
        On Error Resume Next
        txttaxamt.SelectAll()
        txttaxamt.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txttaxamt_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttaxamt.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub

    Private Sub txttaxamt_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttaxamt.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txttaxamt_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txttaxamt.Leave
        On Error Resume Next
        txttaxamt.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txttaxamt_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txttaxamt.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim xTooltip As Object
        xTooltip = ("Please Enter The Tax Amount")
        Call mdlToolTip.ShowToolTip((txttaxamt.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtTaxPlan_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles txttaxplan.DoubleClick
        On Error Resume Next
        Dim mSql As String = String.Empty
        ' Distinct names are offered because the taxplan table can hold several rows per taxname.
        mSql = "Select distinct taxname As B From taxplan Order By taxname"
        Call Sk_Selectionwindow(txttaxplan, mSql, "TAX NAME LIST", G_Con, Command2, 0)
        ' Re-validation uses the same argument pattern as the product lookup, here pairing
        ' txttaxplan with Text1 over taxplan's taxname and applicablefor columns.
        Call SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
    End Sub

    Private Sub txttaxplan_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txttaxplan.Enter
        On Error Resume Next
        txttaxplan.SelectAll()
        txttaxplan.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtTaxPlan_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttaxplan.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtTaxPlan_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttaxplan.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Lowercase letters 97 to 122 are uppercased, as in the product box.
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        Dim MSql As String = String.Empty
        If KeyAscii = 13 Then
            ' Enter opens the tax plan list only when the box is blank or its text fails
            ' validation. A valid name instead sends the key to KeyF.
            If LTrim(RTrim(txttaxplan.Text)) = "" Or Not SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") Then
                MSql = "Select distinct taxname As B From taxplan Order By taxname"
                Call Sk_Selectionwindow(txttaxplan, MSql, "TAX NAME LIST", G_Con, Command2, 0)
                Call SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txttaxplan_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txttaxplan.Leave
        On Error Resume Next
        ' Leaving the tax plan box recalculates tax, so a plan picked from the list takes effect
        ' before the next field.
        Call rkProductCalculation()
        txttaxplan.BackColor = System.Drawing.ColorTranslator.FromHtml("255,255,192")
    End Sub

    Private Sub txttaxplan_MouseMove(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txttaxplan.MouseMove
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim xTooltip As Object
        xTooltip = ("Press Enter Or Double Click To Select Taxplan Name.")
        Call mdlToolTip.ShowToolTip((txttaxplan.Handle.ToInt32), xTooltip, ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtTaxPlan_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txttaxplan.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        ' A blank tax plan may be left without a check; only non-blank text must pass
        ' SK_Strvalidate before focus can move on.
        If LTrim(RTrim(txttaxplan.Text)) <> "" Then
            If Not SK_Strvalidate(txttaxplan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

#End Region

End Class
