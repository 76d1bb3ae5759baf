' Drives a sample challan entry screen: saving a new or modified challan, deleting one, closing
' with a prompt, and building credit-note and payment adjustment lists. Save and delete share one
' path: SampleCheck validates, a confirmation box is shown, then pmsessgballSample is called with
' the number in Text5, the "sample" table and the form handle. After that SampleAdd or
' SampleDelete runs, the action goes to the user log on a thread, and the form reloads according
' to Menu305. The shared state is upstackmodify, Menu305 and the pmsFrmOtherInfoSamDist form,
' which is closed and replaced after each save. Every handler uses On Error Resume Next, so a
' failing statement is skipped and the next one still runs.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Imports PmsEssReportNet4V2
Imports pmsPndrPrintingData
Imports pmsCommonPrintFunctions
Imports pmsPubDistPrtToPrinter
Imports PmsEssSmsSmtpNet4V2
Imports pmsSmsSmtpData
Imports System.Net.Mail
Imports PmsUtl.PmsGstCalculatorDll
Imports Net.Windows.PMSWNET.sk.DAO.SamDist
Imports Net.Windows.PMSWNET.sk.Models.SamDist
Imports Net.Windows.PMSWNET.sk.Mod_Req_Globalfunction
Imports System.Net.Http
Imports System.Runtime.Caching

Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Command2 caption picks the mode: "&amp;Accept" saves a new challan, and any other
    ''' caption saves an edit of an existing one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim CheckString As String = String.Empty
        Dim Result As MsgBoxResult
        Dim displayStr As String = String.Empty
        Dim MsgboxCaption As String = String.Empty
        Dim msgButtonStype As MsgBoxStyle
        ' A result of 2 from SampleCheck stops the save; any other value lets it continue to the
        ' prompt.
        Dim checkSampleError As Integer = SampleCheck(Me)

        If checkSampleError = 2 Then
            Exit Sub
        End If
        msgButtonStype = MsgBoxStyle.YesNo + MsgBoxStyle.Question

        MsgboxCaption = Command2.Text.Trim
        ' Mid from position 2 drops the first character of the trimmed caption, so "&Accept"
        ' becomes "Accept" and the prompt reads "    Accept !!! " followed by a new line and "Are
        ' You Sure ?".
        displayStr = Space(4) & Mid(MsgboxCaption, 2, MsgboxCaption.Length) & " !!! " & Chr(13) & "Are You Sure ?"

        Result = MsgBox(displayStr, msgButtonStype)

        Dim mIsModify As Boolean = False
        If Result = MsgBoxResult.Yes Then
            ' Only the Accept mode calls JK_AcceptAll; a modify save skips it but still takes the
            ' number from Text5.
            If Command2.Text = "&Accept" Then
                CheckString = Text5.Text
                pmsessgballSample.JK_AcceptAll(Text5.Text, "sample", Me.Handle.ToInt32)
            Else
                CheckString = Text5.Text
            End If

            ' upstackmodify is the shared flag for an edit save; mIsModify stays False on both
            ' branches and is later handed to SampleClear.
            If Command2.Text = "&Modify" Then
                upstackmodify = True
                mIsModify = False
            Else
                upstackmodify = False
            End If


            If Menu305 = 201 Then
                CheckString = Text5.Text
            Else
                CheckString = Text5.Text
            End If
            ' The same list object goes to SampleAdd and then to the log writer, so the log
            ' receives whatever the save left in it.
            Dim iUserlogList As New List(Of PmsUtl.UserLogModel)
            SampleAdd(Me, pmsFrmOtherInfoSamDist, iUserlogList)
            ' Removing "&" from the caption decides the log title and action code: 1 for Accept, 2
            ' otherwise. The amount fields go through Val, so a blank box logs 0.
            Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text.Replace("&", "") = "Accept", "Sample Challan Entry", "Sample Challan Edit"), Text5.Text, "SAMPLE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", iUserlogList, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 1401)


            ' The other-info form is closed only after SampleAdd has used it, then replaced with a
            ' fresh instance so the next entry does not inherit its values.
            pmsFrmOtherInfoSamDist.Close()
            pmsFrmOtherInfoSamDist = New JK_FrmSaleOtherInfo
            ' With Menu305 at 201 the form reloads for a new entry. At 202 it is cleared, reread
            ' for editing and focus returns to the number box. Any other value leaves the screen
            ' as it is.
            If Menu305 = 201 Then
                SampleLoad(Me)
                selectHQtr(False)
            ElseIf Menu305 = 202 Then
                Call SampleClear(Me, mIsModify)
                SampleEditRead(Me, pmsFrmOtherInfoSamDist)
                Text5.Focus()
                selectHQtr(False)
            End If

        End If
        CheckString = Nothing
        Result = 0
        displayStr = Nothing
        MsgboxCaption = Nothing
        msgButtonStype = MsgBoxStyle.OkOnly
        checkSampleError = 0
    End Sub

    ''' <summary>
    ''' Enter and Leave colour the button red and lime, so the focused button stands out; the other
    ''' buttons follow the same pairing.
    ''' </summary>
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
        Exit Sub
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next

        ' Escape moves focus back into the form: to the product box TextPrd in Accept mode,
        ' otherwise to the number box Text5.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Command2.Text = "&Accept" Then
                TextPrd.Focus()
            Else
                Text5.Focus()
            End If
        End If

        Exit Sub
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next

        Dim Result As MsgBoxResult
        Dim displayStr As String = String.Empty
        '***** Result ***** 
        '**** Msgbox Type ****
        Dim msgButtonStyle As MsgBoxStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
        Dim MsgboxCaption As String = String.Empty

        MsgboxCaption = Command3.Text.Trim
        displayStr = Space(4) & Mid(MsgboxCaption, 2, MsgboxCaption.Length) & " !!! " & Chr(13) & "Close This Window."

        ' OkCancel is used here, so the close goes ahead only on Ok.
        Result = MsgBox(displayStr, msgButtonStyle)

        If Result = MsgBoxResult.Ok Then

            ' Turning off AutoValidate stops field Validating handlers from blocking Close when a
            ' box holds invalid input.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable

            ' JK_RejectAll is given Text5 when it has text, otherwise Text91; when both are blank
            ' nothing is released before closing.
            If Text5.Text.Trim.Length > 0 Then
                pmsessgballSample.JK_RejectAll(Text5.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
            ElseIf Text91.Text.Trim.Length > 0 Then
                pmsessgballSample.JK_RejectAll(Text91.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
            End If

            Close()
        End If

        Result = 0
        displayStr = Nothing
        MsgboxCaption = Nothing
        msgButtonStyle = MsgBoxStyle.OkOnly
    End Sub

    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text5.Focus()
        End If

        Exit Sub
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Saves and then stays ready for another invoice. When Menu305 is 203 the same button deletes
    ''' the challan instead of saving it.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next

        Dim CheckSTR As String = String.Empty
        Dim iRow As Integer
        Dim sipm As String = String.Empty
        Dim Result As MsgBoxResult
        '***** Result ***** 
        '**** Msgbox Type ****
        Dim msgButtonStype As MsgBoxStyle
        Dim IsEntryHavingError As Integer = SampleCheck(Me)

        If IsEntryHavingError = 2 Then
            Exit Sub
        End If
        msgButtonStype = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Result = MsgBox("Are You Sure", msgButtonStype, "Entry for Another Invoice")
        If Result = MsgBoxResult.Yes Then
            If Command2.Text = "&Accept" Then
                sipm = Text5.Text
                pmsessgballSample.JK_AcceptAll(Text5.Text, "sample", Me.Handle.ToInt32)
            Else
                sipm = Text5.Text
            End If

            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If
            Dim iUserlogList As New List(Of PmsUtl.UserLogModel)

            ' The delete branch hides the form, passes Nothing instead of a log list and writes no
            ' user log.
            If Menu305 = 203 Then
                Me.Hide()
                SampleDelete(Me, Nothing)
                SampleLoad(Me)
            Else
                SampleAdd(Me, pmsFrmOtherInfoSamDist, iUserlogList)
                Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text.Replace("&", "") = "Accept", "Sample Challan Entry", "Sample Challan Edit"), Text5.Text, "SAMPLE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", iUserlogList, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 1401)


                ' When invoiceformatselection is False, the loop scans Mytable900 for a layout
                ' record named SAMPLE, comparing after trimming and upper-casing. iRow becomes 1
                ' if the record is found and 0 if the table is empty.
                If pms.Mytable328.Fields("invoiceformatselection").Value = False Then

                    pms.Mytable900.MoveFirst()
                    If pms.Mytable900.RecordCount > 0 Then
                        pms.Mytable900.MoveFirst()

                        Do While pms.Mytable900.EOF = False
                            If pms.Mytable900.Fields("recordname").Value.ToString().Trim().ToUpper() = "SAMPLE" Then
                                iRow = 1 ' record is present
                                Exit Do
                            End If

                            pms.Mytable900.MoveNext()
                        Loop

                    Else
                        iRow = 0 'layout file is blank
                    End If

                Else

                    ' When a format selection is set, PrintDialog opens already set to SAMPLE and
                    ' holding the number just saved (sipm).
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "SAMPLE"
                    PrintDialog.Text5.Text = sipm
                    PrintDialog.Combo1.Text = "SAMPLE"
                    Support.ShowForm(PrintDialog, 1)

                End If
                pmsFrmOtherInfoSamDist.Close()
            End If
            ' A new other-info instance is created on both branches; the old one was closed only
            ' on the save branch.
            pmsFrmOtherInfoSamDist = New JK_FrmSaleOtherInfo
            ' With Menu305 at 202, the saved number is put back and the TextChanged handler is
            ' called directly, so the record is reread without retyping.
            If Menu305 = 202 Then
                Text5.Text = sipm
                Call Text5_TextChanged(Text5, New System.EventArgs())
                Text5.Focus()
            Else
                SampleLoad(Me)
            End If
        End If

        CheckSTR = Nothing
        iRow = 0
        sipm = Nothing
        Result = 0
        msgButtonStype = MsgBoxStyle.OkOnly
        IsEntryHavingError = 0
    End Sub

    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
        Exit Sub
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Dim i As Integer
        Dim FCNT As Integer
        Dim k As Integer
        ' Adds one credit-note adjustment. Text14 is the bill amount, Combo3 the credit note
        ' number, Text47 the amount to adjust, Text46 the rest amount, Text48 the running
        ' credit-note total and Text28 the running payment total.
        If Val(Text14.Text) <= 0 Then MsgBox("For Adjustment Bill Should Be Ready") : Exit Sub
        If Combo3.Text.Trim.Length <= 0 Then MsgBox("Please Select The Payment No.") : Exit Sub
        ' Example: with bill 1000, Text48 300 and Text47 800, 800 + 300 exceeds 1000, so Text47 is
        ' cut to 700 and the user must press again.
        If Val(Text14.Text) < Val(Text47.Text) + Val(Text48.Text) Then

            Text47.Text = (Val(Text14.Text) - Val(Text48.Text)).ToString
            MsgBox("Adjustment Amount Should Be Less")
            Exit Sub
        End If
        ' A zero amount is ignored with no message.
        If Val(Text47.Text) = 0 Then Exit Sub

        If Val(Text47.Text) > Val(Text46.Text) Then
            MsgBox("Adjustment Amount Should Be Less Or Equal To Rest Amount")
            Text47.Text = Val(Text46.Text).ToString
            Exit Sub
        End If

        ' Both running totals plus the new amount must fit within the bill. For example, 700 + 300
        ' + 100 against 1000 is refused.
        If Val(Text47.Text) + Val(Text48.Text) + Val(Text28.Text) > Val(Text14.Text) Then
            MsgBox("Adjustment Amount Should Be Less Or Equal To Payment Amount")
            Exit Sub
        End If

        ' The duplicate check selects each list row in turn and compares numerically with Val, so
        ' "05" and "5" count as the same note. The last row is left selected.
        FCNT = List19.Items.Count
        i = 1
        k = 0
        Do While i <= FCNT
            List19.SelectedIndex = i - 1
            If Val(List19.Text) = Val(Combo3.Text) Then
                k = k + 1
            End If
            i = i + 1
        Loop
        If k > 0 Then MsgBox("Duplicate Adjustment For Credit Note") : Exit Sub
        ' List19 and List20 are parallel lists: the note number and its amount are added at the
        ' same index.
        List19.Items.Add(Combo3.Text)
        List20.Items.Add(Text47.Text)
        ' The running total is kept with two decimals, e.g. 300 + 150.5 gives "450.50".
        Text48.Text = Format(Val(Text48.Text) + Val(Text47.Text), "########0.00")
        Combo3.Text = ""
        Combo3.Focus()
        ' The mask is removed before the box is cleared and then set back, so the date box is
        ' emptied with no mask in force.
        Text15.Mask = ""
        Text15.Text = ""
        Text15.Mask = "##/##/####"
        Text27.Text = ""
        Text34.Text = ""
        Text46.Text = ""
        Text47.Text = ""
        k = 0
        i = 0
        FCNT = 0
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        Dim i As Integer
        Dim icount As Integer
        Dim FCNT As Integer
        ' Adds a payment adjustment, the same way as Command6. Combo6 is the payment number,
        ' Text36 the amount, Text38 the rest amount, Text28 the running payment total, and
        ' List14/List13 the parallel number and amount lists.
        If Combo6.Text.Trim.Length <= 0 Then MsgBox("Please Select The Payment No.") : Exit Sub
        If Val(Text14.Text) <= 0 Then MsgBox("For Adjustment Bill Should Be Ready") : Exit Sub
        ' Example: with bill 1000, Text28 400 and Text36 700, the amount is cut to 600 and the
        ' press ends there.
        If Val(Text14.Text) < Val(Text36.Text) + Val(Text28.Text) Then

            Text36.Text = (Val(Text14.Text) - Val(Text28.Text)).ToString
            MsgBox("Adjustment Amount Should Be Less")
            Exit Sub
        End If
        If Val(Text36.Text) = 0 Then Exit Sub

        If Val(Text36.Text) > Val(Text38.Text) Then
            MsgBox("Adjustment Amount Should Be Less Or Equal To Rest Amount")
            Text36.Text = Val(Text38.Text).ToString
            Exit Sub
        End If

        ' The same combined limit as credit notes: Text47, Text36 and Text48 together may not
        ' exceed the bill.
        If Val(Text47.Text) + Val(Text36.Text) + Val(Text48.Text) > Val(Text14.Text) Then
            MsgBox("Adjustment Amount Should Be Less Or Equal To Payment Amount")
            Exit Sub
        End If
        FCNT = List14.Items.Count
        i = 1
        icount = 0

        Do While i <= FCNT
            List14.SelectedIndex = i - 1
            If Val(List14.Text) = Val(Combo6.Text) Then
                icount = icount + 1
            End If
            i = i + 1
        Loop
        If icount > 0 Then MsgBox("Duplicate Adjustment For Payment") : Exit Sub
        List14.Items.Add(Combo6.Text)
        List13.items.add(text36.Text)
        Text28.Text = Format(Val(Text28.Text) + Val(Text36.Text), "########0.00")
        Combo6.Text = ""
        Combo6.Focus()
        Text50.Mask = ""
        Text50.Text = ""
        Text50.Mask = "##/##/####"
        Text49.Text = ""
        Text39.Text = ""
        Text38.Text = ""
        Text36.Text = ""
        icount = 0
        i = 0
        FCNT = 0
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Dim Result As Integer
        Dim displayStr As String = String.Empty
        Dim MsgboxCaption As String = String.Empty

        ' This call runs before the confirmation, so it happens even when the user answers No.
        pmsessgballSample.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, "", "invno", "", "sample", Db, Text6.Text, "invdate", 0, 0, 0, Text91.Text, 0, "", Me.Handle.ToInt32, False)

        '***** Result ***** 
        '**** Msgbox Type ****
        Dim msgButtonStype As MsgBoxStyle

        msgButtonStype = MsgBoxStyle.YesNo + MsgBoxStyle.Question

        MsgboxCaption = Command9.Text.Trim
        displayStr = Space(4) & Mid(MsgboxCaption, 2, MsgboxCaption.Length) & " !!! " & Chr(13) & "Are You Sure ?"

        Result = MsgBox(displayStr, msgButtonStype)
        Dim iUserlogList As New List(Of PmsUtl.UserLogModel)
        If Result = MsgBoxResult.Yes Then
            ' JK_DeleteAll runs only outside Accept mode, that is, for a challan that was already
            ' saved.
            If Me.Command2.Text <> "&Accept" Then Call pmsessgballSample.JK_DeleteAll(Text5.Text, "sample", Me.Handle.ToInt32)
            Call SampleDelete(Me, iUserlogList)

            If Text5.Text.Trim.Length > 0 Then
                pmsessgballSample.JK_RejectAll(Text5.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
            ElseIf Text91.Text.Trim.Length > 0 Then
                pmsessgballSample.JK_RejectAll(Text91.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
            End If

            ' When the additional-info button is visible, the other-info data is saved with mode 2
            ' and then read back with mode 1 for the same number before the reload.
            If cmdAddlInfo.Visible = True Then Call asSaveOtherInfoForm(pmsFrmOtherInfoSamDist, Text5.Text, "SAMDIST", 2)
            If cmdAddlInfo.Visible = True Then Call asReadOtherInfoForm(pmsFrmOtherInfoSamDist, Text5.Text, "SAMDIST", 1)
            SampleLoad(Me)
        End If
        ' The delete log entry, action code 3, is written outside the If, so it runs whether or
        ' not the deletion was confirmed.
        Call PmsUtl.WriteUserlog_Thread("Sample Challan Delete", Text5.Text, "SAMPLE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", iUserlogList, 3, 1401)
        Result = 0
        displayStr = Nothing
        MsgboxCaption = Nothing
        msgButtonStype = MsgBoxStyle.OkOnly

    End Sub
    Private Sub Form305_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        ' Alt+R or Alt+F3 goes through the Close button's handler, including its prompt.
        If eventArgs.Alt And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs())
        Else
        End If
        ' F1 without Ctrl opens help for this form. Escape without Ctrl hides the Grid1 lookup.
        If Not eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And Not eventArgs.Control Then
            Grid1.Visible = False
        End If
    End Sub

    Private Sub Form305_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next
        ' Shift+F5, checked on key release, shows Frame7, focuses Check1 and disables Frames 2 to
        ' 5, so only that panel takes input.
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then

            Frame7.Visible = True
            Check1.Focus()
            Frame2.Enabled = False
            Frame3.Enabled = False
            Frame4.Enabled = False
            Frame5.Enabled = False

        End If
    End Sub

    Private Sub Form305_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The Text21 mask depends on UseDateInDMY: "##/####" when it is False, a full "##/##/####"
        ' date when it is True.
        Text21.Mask = If(UseDateInDMY = False, "##/####", "##/##/####")
        ' Clicking Close does not first validate the box that has focus.
        Command3.CausesValidation = False
        ' The form takes the size and position of MDIForm1.
        Me.Width = pms.MDIForm1.Width
        Me.Height = pms.MDIForm1.Height
        Me.Top = pms.MDIForm1.Top
        Me.Left = pms.MDIForm1.Left
        ' P_PrdCount is reset before the product selection setup, which receives it together with
        ' the prodselection setting read from Mytable328.
        P_PrdCount = 0
        Dim sPtyPs As String
        sPtyPs = pms.Mytable328.Fields("prodselection").Value
        Call Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, TextPrd, Text80, pms.G_Con, Text13, 0, sPtyPs, Text13, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "SAMPLE")
        Call dmResizeSampleDetailGrid(MSHFlexList)
        Call asResizeForm(Me, False, 0, 0)
        Binddistrictname(Me, False)

    End Sub
    Private Sub Form305_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        ' UpLoadStack runs after any close, whether through the Close button, a shortcut or the
        ' window itself.
        PmsUtl.UpLoadStack()
    End Sub
End Class
