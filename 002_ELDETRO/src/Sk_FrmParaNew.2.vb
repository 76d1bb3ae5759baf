' Adds option controls to a Windows Forms parameter form and wires up their keyboard and focus
' events. Every handler shown starts with On Error Resume Next. Each KeyDown handler passes its
' arguments to Keyb, and each KeyPress handler passes its arguments to KeyF, so key handling stays
' in those shared routines. Most checkboxes also pair an Enter handler, which writes a titled help
' message into Label5, with a Leave handler that blanks it. Label5 therefore acts as one shared
' help area for whichever control has focus. The pairing depends on WinForms raising Leave on the
' old control before Enter on the new one.
Imports DateFormatDll

Partial Friend Class Sk_FrmParaNew
#Region "DECLARATION"
    Inherits System.Windows.Forms.Form


#Region "S K CONTROLS"
    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class bind to whatever instance is assigned to
    ''' each field. Assigning a new control to the field moves those handlers onto it. Public lets
    ''' code that holds the form read or set these controls directly.
    ''' </summary>
    Public WithEvents ChkShowPrevAdjJournal As System.Windows.Forms.CheckBox
    Public WithEvents Label82 As System.Windows.Forms.Label
    Public WithEvents ChkShowMfgDatePur As System.Windows.Forms.CheckBox
    Public WithEvents ChkMfg As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These combo boxes and the checkboxes around them hold option values on the form itself.
    ''' </summary>
    Public WithEvents CmbCurrentbal As System.Windows.Forms.ComboBox
    Public WithEvents CmbSalesPerson As System.Windows.Forms.ComboBox
    Public WithEvents txtSearch As System.Windows.Forms.TextBox
    Public WithEvents BtnSearch As System.Windows.Forms.Button
    Public WithEvents lblCount As System.Windows.Forms.Label
    Public WithEvents Label118 As System.Windows.Forms.Label
    Public WithEvents ChkUseExpDateInDMY As System.Windows.Forms.CheckBox
    Public WithEvents Label119 As System.Windows.Forms.Label
    Public WithEvents CmbPmsAppSRateChange As System.Windows.Forms.ComboBox
    Public WithEvents Label120 As System.Windows.Forms.Label
    Public WithEvents Cmbdistlockpur As System.Windows.Forms.ComboBox
    Public WithEvents Label121 As System.Windows.Forms.Label
    Public WithEvents CmbMultiDiscConvCode As System.Windows.Forms.ComboBox
    Public WithEvents Chkgstcreditlessregparty As System.Windows.Forms.CheckBox
    Public WithEvents Chkgstcreditlessunregparty As System.Windows.Forms.CheckBox
    Public WithEvents Label122 As System.Windows.Forms.Label
    Public WithEvents CmbShowChargeWiseTax As System.Windows.Forms.ComboBox
    Public WithEvents ChkDisplayAlertForHsnSac As System.Windows.Forms.CheckBox
    Public WithEvents CHKHEADQTRREQUIRED As System.Windows.Forms.CheckBox
    Public WithEvents CmbCashBillingDisable As System.Windows.Forms.ComboBox
    Public WithEvents Label123 As System.Windows.Forms.Label

#End Region
#End Region

#Region "S K FUNCTIONS"


#Region "EXTRA_DISCOUNT"

    Private Sub chk3Disc_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub chk3Disc_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

#End Region
    ''' <summary>
    ''' Shows help while this checkbox has focus. The matching Leave handler below blanks it again.
    ''' </summary>
    Private Sub ChkAppBillSlipDeleteafterconv_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppBillSlipDeleteafterconv.Enter
        ' On Error Resume Next swallows any runtime error in the rest of the handler and continues
        ' with the next statement. A failure while setting Label5 therefore never reaches the
        ' user.
        On Error Resume Next
        ' vbCr separates the upper-case heading from the explanation. Assigning Text replaces,
        ' rather than appends to, whatever the previous control left in Label5.
        Label5.Text = "APP BILL SLIP DELETE AFTER CONV:->" & vbCr & "Check True The CheckBox To Delete Bill After Conversion in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkAppBillSlipDeleteafterconv_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppBillSlipDeleteafterconv.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 shifts the modifier bits of KeyData down to small numbers.
        ' For example, Shift+A has KeyData &H10041 and gives 1, Ctrl gives 2 and Alt gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The event arguments are passed on, not the local copies. Because KeyEventArgs is a
        ' reference type, any change Keyb makes to it applies to this same key event.
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppBillSlipDeleteafterconv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppBillSlipDeleteafterconv.KeyPress
        On Error Resume Next
        ' Asc turns the typed character into its character code. For example, pressing Enter
        ' arrives as Chr(13) and gives 13.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' KeyF receives the original KeyPressEventArgs, so any change it makes affects this
        ' keystroke on this checkbox.
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAppBillSlipDeleteafterconv_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppBillSlipDeleteafterconv.Leave
        On Error Resume Next
        ' Blanking the label on Leave stops this help text from lingering on controls that write
        ' none. WinForms raises this Leave before the next control's Enter, so that control's text
        ' is written after this clear and survives.
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' This checkbox has key handlers only. While it has focus, Label5 keeps whatever the previous
    ''' control's Leave handler left, which is blank after any of the paired checkboxes here.
    ''' </summary>
    Private Sub ChkAppBillSlipMultiWindow_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppBillSlipMultiWindow.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppBillSlipMultiWindow_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppBillSlipMultiWindow.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Like the multi-window checkbox above, this one only forwards keys. Focus moving onto it does
    ''' not change Label5.
    ''' </summary>
    Private Sub ChkAppDefBillSlip_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppDefBillSlip.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppDefBillSlip_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppDefBillSlip.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Help text for the automatic rate option in packing slip entry. It is written on Enter and
    ''' cleared on Leave like the others.
    ''' </summary>
    Private Sub ChkApprateshowautoonqty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkApprateshowautoonqty.Enter
        On Error Resume Next
        ' The text says VALUE=-1 because Visual Basic converts True to -1 when a Boolean becomes a
        ' number. A checked box therefore matches that value.
        Label5.Text = "SHOW AUTO RATE ON QTY:->" & vbCr & "IF VALUE=-1 THEN SHOW THE LAST TRANSACTION DETAIL OF PRODUCT IN PACKING SLIP ENTRY." ' ver 2.1
    End Sub
    Private Sub ChkApprateshowautoonqty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkApprateshowautoonqty.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkApprateshowautoonqty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkApprateshowautoonqty.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkApprateshowautoonqty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkApprateshowautoonqty.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the option that shows the bill slip in packing slip or challan entry.
    ''' </summary>
    Private Sub ChkAppShowBillSlipOption_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowBillSlipOption.Enter
        On Error Resume Next
        Label5.Text = "APP SHOW BILL SLIP OPTION:->" & vbCr & "Check True The CheckBox To Display BillSlip in PackingSlip/Challan Entry"
    End Sub
    Private Sub ChkAppShowBillSlipOption_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppShowBillSlipOption.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppShowBillSlipOption_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppShowBillSlipOption.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAppShowBillSlipOption_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowBillSlipOption.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the cash discount column option in packing slip or challan entry. The Leave
    ''' handler below resets Label5 to empty.
    ''' </summary>
    Private Sub ChkAppShowCashDiscount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowCashDiscount.Enter
        On Error Resume Next
        Label5.Text = "APP SHOW CASH DISCOUNT:->" & vbCr & "Check True The CheckBox To Display Cash Discount Column in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkAppShowCashDiscount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppShowCashDiscount.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppShowCashDiscount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppShowCashDiscount.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAppShowCashDiscount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowCashDiscount.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the rupee discount column option. It follows the same write-on-Enter,
    ''' clear-on-Leave pattern, so only one help message is visible at a time.
    ''' </summary>
    Private Sub ChkAppShowdiscountRs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowdiscountRs.Enter
        On Error Resume Next
        Label5.Text = "APP SHOW DISCOUNT RS:->" & vbCr & "Check True The CheckBox To Display Rs Dis Column in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkAppShowdiscountRs_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppShowdiscountRs.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAppShowdiscountRs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppShowdiscountRs.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAppShowdiscountRs_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowdiscountRs.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the money receipt bill adjustment option. This text has no upper-case
    ''' heading, but the vbCr split is the same.
    ''' </summary>
    Private Sub ChkAutoAdjustment_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoAdjustment.Enter
        On Error Resume Next
        Label5.Text = "Auto Adjustment Of Bills In Money Receipt :" & vbCr & "Check True The Checkbox For Auto Selection (Bill No) In Money Receipt Entry."
    End Sub
    Private Sub ChkAutoAdjustment_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAutoAdjustment.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAutoAdjustment_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAutoAdjustment.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAutoAdjustment_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoAdjustment.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the money receipt auto selection option. Tabbing from here to the next paired
    ''' checkbox first clears this text, then shows the next one.
    ''' </summary>
    Private Sub ChkAutoSelectionMR_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionMR.Enter
        On Error Resume Next
        Label5.Text = "Auto Selection Debit Account Side Type In Money Receipt : " & vbCr & "Check True The Checkbox For Auto Selection (Dr) In Money Receipt Entry."
    End Sub
    Private Sub ChkAutoSelectionMR_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAutoSelectionMR.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAutoSelectionMR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAutoSelectionMR.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Clears the money receipt help so the voucher text written by the next Enter does not follow
    ''' it.
    ''' </summary>
    Private Sub ChkAutoSelectionMR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionMR.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub

    ''' <summary>
    ''' Focus help for the voucher auto selection option, paired with the Leave handler below.
    ''' </summary>
    Private Sub ChkAutoSelectionVR_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionVR.Enter
        On Error Resume Next
        Label5.Text = "Auto Selection Credit Account Side Type In Voucher :" & vbCr & "Check True The Checkbox For Auto Selection (Dr) In Voucher Entry."
    End Sub
    Private Sub ChkAutoSelectionVR_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAutoSelectionVR.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    Private Sub ChkAutoSelectionVR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAutoSelectionVR.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub
    Private Sub ChkAutoSelectionVR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionVR.Leave
        On Error Resume Next
        Label5.Text = "" 'Ver 2.1
    End Sub


    Private Sub chkbookmultidiscount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkbookmultidiscount.Enter
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Keys are routed to Keyb as for the other checkboxes. Focus changes on this box leave Label5
    ''' as the previous control's Leave handler set it.
    ''' </summary>
    Private Sub chkbookmultidiscount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkbookmultidiscount.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyF gets this checkbox's original KeyPressEventArgs, so character handling matches every
    ''' other checkbox in this region.
    ''' </summary>
    Private Sub chkbookmultidiscount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkbookmultidiscount.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
    End Sub

#End Region

End Class
