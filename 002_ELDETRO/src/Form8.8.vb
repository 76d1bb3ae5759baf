' Handles focus, highlighting and closing for a form that holds a flex grid, text boxes and a
' combo box. The grid and some text boxes turn their current cell or box lime while it has focus.
' The fields keep per-form amounts and message details, and the Closing handler sets them all back
' to their defaults. Closing also passes values from Text1 and Text78 with the window handle to
' pmsessgball.JK_RejectAll. FormClosing may hand control back to a form held in DispRecord.
Imports System.ComponentModel
Partial Friend Class Form8
    Inherits System.Windows.Forms.Form

    Dim drvalue As Double
    Dim crvalue As Double
    Dim L As Integer
    Dim DrpCm As Boolean
    Dim Tb As String
    Dim focusFlagCRD As Boolean
    Dim smsInvNo, smsInvDate, smsInvTime, smsCashCredit As String
    Dim smsPartyName As String
    Dim smsPartyCode As Object
    Dim smsNOItem As Short
    Dim smsGross As Double
    Dim smsAmount As Double
    Dim smsTaxAmt As Double
    Dim smsDiscAmount As Double
    Dim smsInvoiceType As String
    Dim smsPaidAmt As Double
    Dim smsBalanceAmt As Double
    Dim smsPPhone1, smsPPhone2, smsPPhone3, smsPAdd1, smsPAdd2, smsPAdd3, smsPCity, smsPState, smsPBSTNo, smsPCSTNo, smsPContactPerson, smsPFax, smsPEmail, smsPDLNo, smsPPinCode, smsEntryName, smsPartyCurBal As String
    Dim smspayModtype, smsPayModeNo, smsCHDDDate, smsPayBank, smsPayableat, smsClrDate As String

    Private Sub MSHFlexGrid1_Leave(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.Leave
        'On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Toggles rather than sets, so a cell that is entered while already lime turns white again.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(eventSender As Object, eventArgs As EventArgs) Handles MSHFlexGrid1.EnterCell
        'On Error Resume Next
        If CBool(MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Lime)) Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        Else
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
        If MSHFlexGrid1.Col = 0 Then
        End If
    End Sub
    ''' <summary>
    ''' Shows both scroll bars and raises the grid above overlapping controls before marking its
    ''' current cell lime.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        'On Error Resume Next
        MSHFlexGrid1.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        MSHFlexGrid1.BringToFront()
        MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Focusing Command2 before clicking it means Command2's click code runs with focus on that
    ''' button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        Command2.Focus()
        Command2.PerformClick()
    End Sub

    Private Sub Form8_FormClosing(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'On Error Resume Next
        pmsessgball.JK_RejectAll(Text1.Text, "money", CStr(Me.Handle.ToInt32), Me.Handle.ToInt32, Nothing)

        ' Only applies when drildownvar is set. A pending stack change is uploaded and its result
        ' stored in checkUpLoadStack. Otherwise the display stack is popped.
        If drildownvar = True Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    ' For example, DispStack 3 becomes 2, and the Form stored at DispRecord(2, 1)
                    ' is brought to the front maximized. That entry must hold a Form, or the calls
                    ' on formobj fail.
                    DispStack = DispStack - 1
                    Dim formobj As Form
                    formobj = CType(DispRecord(DispStack, 1), Form)
                    formobj.BringToFront()
                    formobj.WindowState = FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If

        lblMoneySno = Nothing
        GC.Collect()
    End Sub
    Private Sub Form8_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Assigning Nothing resets each field to its type's default: 0 for numbers, False for
        ' booleans and Nothing for strings and objects. This also covers the outer gross, C_ctrl
        ' and P_Cl.
        drvalue = Nothing
        crvalue = Nothing
        L = Nothing
        gross = Nothing
        DrpCm = Nothing
        Tb = Nothing
        C_ctrl = Nothing
        P_Cl = Nothing
        focusFlagCRD = Nothing
        smsInvNo = Nothing
        smsInvDate = Nothing
        smsInvTime = Nothing
        smsCashCredit = Nothing
        smsPartyName = Nothing
        smsPartyCode = Nothing
        smsNOItem = Nothing
        smsGross = Nothing
        smsAmount = Nothing
        smsTaxAmt = Nothing
        smsDiscAmount = Nothing
        smsInvoiceType = Nothing
        smsPaidAmt = Nothing
        smsBalanceAmt = Nothing
        smsPPhone1 = Nothing
        smsPPhone2 = Nothing
        smsPPhone3 = Nothing
        smsPAdd1 = Nothing
        smsPAdd2 = Nothing
        smsPAdd3 = Nothing
        smsPCity = Nothing
        smsPState = Nothing
        smsPBSTNo = Nothing
        smsPCSTNo = Nothing
        smsPContactPerson = Nothing
        smsPFax = Nothing
        smsPEmail = Nothing
        smsPDLNo = Nothing
        smsPPinCode = Nothing
        smsEntryName = Nothing
        smsPartyCurBal = Nothing
        smspayModtype = Nothing
        smsPayModeNo = Nothing
        smsCHDDDate = Nothing
        smsPayBank = Nothing
        smsPayableat = Nothing
        smsClrDate = Nothing
        pmsessgball.JK_RejectAll(Text1.Text, "money", CStr(Me.Handle.ToInt32), Me.Handle.ToInt32, Nothing)
        ' Text78 is passed with "Money" and the fixed value 1, where Text1 is passed with "money"
        ' and the handle.
        pmsessgball.JK_RejectAll(Text78.Text, "Money", CStr(Me.Handle.ToInt32), 1, Nothing)

        GC.Collect()
    End Sub
    Private Sub Combo1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Combo1.PreviewKeyDown
        'If Shift-Tab pressed, move out of control
        If e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.Tab Then
            ' Marking Shift+Tab as an input key keeps the combo's normal backward navigation from
            ' running, so focus goes to Text2 instead.
            e.IsInputKey = True
            Text2.Focus()
        End If
    End Sub

    Private Sub Text12_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.GotFocus
        'On Error Resume Next
        Me.Text12.SelectAll()
        Me.Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.GotFocus
        'On Error Resume Next
        Me.Text2.SelectAll()
        Me.Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text20_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.GotFocus
        'On Error Resume Next
        Me.Text20.SelectAll()
    End Sub
    Private Sub Text15_Validating(sender As Object, e As CancelEventArgs) Handles Text15.Validating
        ' An empty Text15 does not cancel validation. Focus then simply moves on as usual, and
        ' only a filled box jumps to Command1.
        If Text15.Text <> "" Then
            Command1.Focus()
        End If
    End Sub
End Class
