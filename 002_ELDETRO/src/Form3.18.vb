' Validates and reacts to two numeric entry boxes on a sales form. Text44 and Text45 reject
' non-numeric or negative text on validation unless the form is closing. Pressing Enter in Text45
' can open the multi-discount frames, and typing a digit can load the multi-unit panel. Leaving
' Text45 rechecks general discounts, reloads item information and recomputes totals. A helper
' called on both enter and leave decides whether that leave work is skipped.
Imports AxMSFlexGridLib
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports zxing
Imports zxing.common
Imports ICSharpCode
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports CrystalDecisions.Shared
Imports PmsEssacNet4v2.clsUseTouchMeterBl
Imports DateFormatDll
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls, along with the text of lblUnitNo and lblPack, are passed to the multi-unit
    ''' panel loader in the Text45 KeyPress handler.
    ''' </summary>
    Public WithEvents _txtCommon_4 As System.Windows.Forms.TextBox
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit

    '06-08-2025
    ' to record multi unit sale detail
    Private Sub Text44_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text44.Validating
        On Error Resume Next

        '06-08-2025
        If isFormClosing Then
            e.Cancel = False
            Exit Sub
        End If

        ' Blank text is accepted. Any other non-numeric text, or a negative number, cancels the
        ' event and keeps focus in the box.
        If IsNumeric(Text44.Text) = False Then
            If Text44.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else

            If Val(Text44.Text) < 0 Then
                e.Cancel = True
            Else
                ' Valid input is given at least two and at most four decimals, so 12.5 becomes
                ' 12.50 and 3.14159 becomes 3.1416.
                Text44.Text = Format(Val(Text44.Text), "########0.00##")

            End If
        End If
    End Sub
    'UPGRADE_WARNING: Event Text45.Enter may fire when form is initialized.
	Private Sub Text45_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Enter
		On Error Resume Next
		
		' The Leave handler calls the same helper with the flags reversed, and its result there
		' decides whether the leave recalculation runs.
		pmsStopRepeatedExecutionDoubleType(Text45, True, False)
		
		Text45.SelectAll()
		
		Text45.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text45_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text45.KeyDown
        Dim KeyCode As Short = e.KeyCode
        On Error Resume Next
        ' Page Up (33) returns focus to TextPrd and Page Down (34) runs Command1's click handler,
        ' before Keyb handles the key.
        If KeyCode = 33 Then TextPrd.Focus()
        If KeyCode = 34 Then Command1_Click(Command1, New System.EventArgs())
        Call Keyb(e)
    End Sub
	Private Sub Text45_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text45.KeyPress
		On Error Resume Next
		' Both key filters run before the Enter test, so the character checked below is the
		' filtered one.
		e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
		e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
		If Asc(e.KeyChar) = 13 Then
			' Enter opens the discount frames only when mytable328's multidiscount field is
			' nonzero; otherwise Keyf handles it directly.
			If mytable328.Fields("multidiscount").Value <> 0 Then
                ' When the form does not stop on discount, discount boxes 4 to 7 are taken out of
                ' the tab order, guarded by _txtDiscCommon_4 still being a tab stop.
                If saleStopOnDiscount = False And _txtDiscCommon_4.TabStop = True Then
                    txtDiscCommon(4).TabStop = False
                    txtDiscCommon(5).TabStop = False
                    txtDiscCommon(6).TabStop = False
                    txtDiscCommon(7).TabStop = False
                End If
                ' Both screen modes place Frame1(3) at Text45's left edge, at y 48 when
                ' salespersonshow is 2 and at y 80 when it is 1 or -1. Any other value leaves the
                ' frame where it is.
                If PMSFullScreen = False Then
                    If mytable328.Fields("salespersonshow").Value = 2 Then
                        Frame1(3).Location = New Point(Text45.Location.X, 48)
                    ElseIf mytable328.Fields("salespersonshow").Value = -1 Or mytable328.Fields("salespersonshow").Value = 1 Then
                        Frame1(3).Location = New Point(Text45.Location.X, 80)
                    End If
                Else
                    If mytable328.Fields("salespersonshow").Value = 2 Then
                        Frame1(3).Location = New Point(Text45.Location.X, 48)
                    ElseIf mytable328.Fields("salespersonshow").Value = -1 Or mytable328.Fields("salespersonshow").Value = 1 Then
                        Frame1(3).Location = New Point(Text45.Location.X, 80)
                    End If
                End If
                Frame1(2).Visible = True
                Frame1(3).Visible = True
                Frame1(3).BringToFront()
                ' Stopping on discount moves focus into the discount boxes, to index 0 or 4
                ' depending on the menu check; otherwise Keyf handles the Enter as usual.
                If saleStopOnDiscount = True Then
                    If FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True Then
                        txtDiscCommon(0).Focus()
                    Else
                        txtDiscCommon(4).Focus()
                    End If
                Else
                    Call Keyf(e)
                End If
            Else

                Call Keyf(e)
            End If
        End If

        ' A digit opens the multi-unit panel for sector 5 or when useMultiUnit is 1. The item id
        ' passed is Text32's name if it is a tab stop, else Text1's.
        If IsNumeric(e.KeyChar) Then
            If sectorId = 5 Or useMultiUnit = 1 Then
                Dim obClsMultiUnit_UC As New pmsClsMultiUnit_UC
                Dim itid As String
                If Text32.TabStop Then
                    itid = Text32.Name
                Else
                    itid = Text1.Name
                End If
                With obClsMultiUnit_UC
                    .dmLoadMultiUnitPanelForRetail(Text45, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitSale, False, lblPack.Text, itid, Text19.Name, Text45.Name, "R", _txtCommon_4)
                End With
                Text45.BackColor = Color.White
            End If
        End If
	End Sub
    Private Sub Text45_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Leave
        On Error Resume Next


        Text45.BackColor = System.Drawing.Color.White
        ' When this returns True, the discount check, item reload and totals are all skipped.
        If pmsStopRepeatedExecutionDoubleType(Text45, False, True) Then Exit Sub
        Dim aValue As Boolean
        ' Tries rule type 1 against Text9's value, then type 2 against Text23's only if the first
        ' fails. Either success shows YES.
        aValue = asGeneralQtyAmountDiscount_180713(Me, Val(Text9.Text), 1)
        If aValue = False Then
            aValue = asGeneralQtyAmountDiscount_180713(Me, Val(Text23.Text), 2)
        End If
        If aValue = True Then
            lblGeneralDiscount.Text = "YES"
        Else
            lblGeneralDiscount.Text = "NO"
        End If


        ' These run whatever the discount result, so the totals reflect the new value.
        asLoadItemInformtion(Me)
        DistributionCalTotal(Me)

    End Sub
	Private Sub Text45_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text45.Validating
		On Error Resume Next
		
		'06-08-2025
		If isFormClosing Then
			e.Cancel = False
			Exit Sub
		End If

		If IsNumeric(Text45.Text) = False Then
			If Text45.Text.Trim.Length > 0 Then
				e.Cancel = True
			End If
		Else
			
			If Val(Text45.Text) < 0 Then
				e.Cancel = True
			End If
		End If
		
	End Sub
End Class
