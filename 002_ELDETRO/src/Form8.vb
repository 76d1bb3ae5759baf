' Runs the save and close buttons of a money receipt entry screen, plus a shortcut that opens
' party entry. Saving is one chain in Command1_Click. It runs a preliminary call and the
' MoneyCheck validation, reads optional advance-payment detail and asks a Yes/No confirmation.
' When the AutoAdjustment parameter is on it makes an automatic bill adjustment for the credit
' party, and a guard can then refuse a receipt that has no adjustment. Last come MoneyReceiptAdd,
' the user log, SMS preparation and a reload of the screen. Command1's caption, &Accept or
' &Modify, selects the mode throughout, and frmAdvPaymentMoney is shared state that is closed and
' recreated after each save.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Collections.Generic
Partial Friend Class Form8
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Amount of the first credit party found in the grid, taken from column 3 in Command1_Click
    ''' and then passed on as the adjustment amount.
    ''' </summary>
    Public gross As Double
    ''' <summary>
    ''' Advance-payment detail form, read when cbAdvancePayment is checked. It is closed after a
    ''' save or a No answer, and a fresh instance is created before the screen reloads.
    ''' </summary>
    Public frmAdvPaymentMoney As frmMoneyDetail
    Public WithEvents cbAdvancePayment As System.Windows.Forms.CheckBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receipt date, passed with the mdate column name to the preliminary call and used as the
    ''' adjustment date.
    ''' </summary>
    Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' Receipt number, matched to the mno column of the [money] table. It is converted to an
    ''' Integer upno for logging and for the Modify reload.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Command13 As System.Windows.Forms.Button
    Public WithEvents Combo18 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Empty text means no adjustment is attached to this receipt yet; both the auto-adjustment and
    ''' the restriction check test for that.
    ''' </summary>
    Public WithEvents LabelAdj As System.Windows.Forms.Label
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents lblstat As System.Windows.Forms.Label
    Public WithEvents txtTime As System.Windows.Forms.MaskedTextBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Timer1 As System.Windows.Forms.Timer

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Any runtime error skips only the failing line and execution carries on, so a failed step
        ' does not stop the steps after it.
        On Error Resume Next
        Command1.Focus()
        Dim mok As Boolean
        Dim cnam As String = String.Empty
        Dim pnam As String = String.Empty
        Dim pmcode As String = String.Empty
        Dim j As Integer
        Dim ok As Integer
        Dim ok1 As Integer
        Dim chk As Integer
        Dim upno As Integer
        Dim Choice As Integer
        Dim mchk As Integer
        Dim msg As String = String.Empty
        Dim tit As String = String.Empty
        Dim grossAmt As Double
        Dim checkparameter As Short
        Dim rs As Access.Dao.Recordset

        mok = True

        ' Runs before the Enabled check, so it executes even when the button is already disabled.
        ' It receives the receipt number box, number column, table, date and date column, and the
        ' Text78 value.
        P_ModMoney.pmsessgball.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "[money]", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Handle.ToInt32), False)

        If Command1.Enabled = False Then Exit Sub
        ' A result of 2 from MoneyCheck means validation failed, and nothing further is done.
        ok1 = MoneyCheck(Me)
        If ok1 = 2 Then Exit Sub

        If cbAdvancePayment.CheckState = CheckState.Checked Then
            MoneyRecordRead(Me, (Text1.Text), frmAdvPaymentMoney, 1)
            jkCheckAdvancePayment(0)
        End If

        ' 36 is Yes/No buttons (4) plus the question icon (32); MsgBox returns 6 for Yes and 7 for
        ' No.
        Choice = 36

        tit = Command1.Text.Trim
        ' Mid from position 2 drops the leading & accelerator, so "&Accept" shows as "    Accept
        ' !!!" above the question.
        msg = Space(4) & Mid(tit, 2, Len(tit)) & " !!! " & vbCr & "Are You Sure ?"

        chk = MsgBox(msg, Choice)

        Dim accUserLog As New List(Of PmsUtl.UserLogModel)


        If chk = 7 Then  'FOR NO
            frmAdvPaymentMoney.Close()
        End If

        Dim ischk As String = String.Empty
        If chk = 6 Then  'FOR YES


            If Command1.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False

            End If
            ' Implicit conversion under Option Strict Off turns "125" into 125. The branches below
            ' assign the same value again, but only Accept also calls JK_AcceptAll.
            upno = (Text1.Text)


            If Command1.Text = "&Accept" Then
                upno = (Text1.Text)
                P_ModMoney.pmsessgball.JK_AcceptAll(Text1.Text, "[money]", CStr(Handle.ToInt32))
            Else
                upno = (Text1.Text)
            End If
            ok = 0
            If Command1.Text = "&Accept" Then

                ok = 1
            End If
            If Command1.Text = "&Modify" Then

                ok = 2
            End If

            '********** Adjustment Autometically entery For Money
            If KbModCommonForAll.GetParameterDataTable("AutoAdjustment", False, 0) = True Then

                ' Auto-adjustment runs only when no adjustment is attached yet, so an existing one
                ' is not duplicated.
                If LabelAdj.Text = "" Then
                    ' Credit Party Check In Auto Adjustment

                    mchk = CheckAccount(MSHFlexGrid1, 1, 2)


                    If mchk > 0 Then

                        pms.Mytable3.Index = "party2"
                        ' Scans the grid rows in order and stops at the first row whose party
                        ' (column 1) has accounttype 1. That party's name and its column 3 amount
                        ' are the ones adjusted; later matching rows are ignored.
                        For j = 0 To MSHFlexGrid1.Rows - 1
                            pms.Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(j, 1).Trim())
                            If pms.Mytable3.NoMatch = False Then
                                If pms.Mytable3.Fields("accounttype").Value = 1 Then
                                    pnam = (pms.Mytable3.Fields("pname").Value)
                                    gross = Val(MSHFlexGrid1.get_TextMatrix(j, 3))
                                    Exit For
                                End If
                            End If
                        Next
                        ' A second seek on the same index finds the chosen party again, this time
                        ' to read its pcode. If no row matched, pnam is still empty and pmcode
                        ' stays empty.
                        pms.Mytable3.Seek("=", pnam)
                        If pms.Mytable3.NoMatch = False Then
                            If pms.Mytable3.Fields("accounttype").Value = 1 Then
                                pmcode = (pms.Mytable3.Fields("pcode").Value)
                            End If
                        End If
                        grossAmt = gross
                        cnam = Text1.Text
                        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(cnam, pmcode, Text2.Text, grossAmt, LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, True, 0, 0)

                    End If

                End If
            End If
            'Verify Adjustment  is Must for Bill  while Updating or Adding  
            'Store some variable  in  parameter EntryTable  for 
            'Varify This 
            '------------------
            '*** Adjustment Must to Save Money
            Dim dr2() As DataRow
            ' Re-checks LabelAdj after the auto-adjustment, so a receipt that just got an
            ' adjustment passes this guard.
            If LabelAdj.Text.Trim = "" Then
                dr2 = KbModCommonForAll.GetParameter2DataTable("fieldname1='RESTRICTMONEYWITHOUTADJ'", False, 0, False)
                checkparameter = dr2.Length
                If checkparameter > 0 Then
                    checkparameter = 0
                    ' The fieldvalue1 string is converted to Short, so "1" becomes 1 and blocks
                    ' the save, while "0" or a missing row lets it through.
                    checkparameter = dr2(0)("fieldvalue1").ToString
                Else
                    checkparameter = 0
                End If
                If checkparameter > 0 Then
                    MsgBox("You Can Not Save Money Receipt Without Adjustment.")
                    ' This exit comes after JK_AcceptAll has already been called in Accept mode,
                    ' but before MoneyReceiptAdd.
                    Exit Sub
                End If
            End If
            '----------------

            MoneyReceiptAdd(Me, frmAdvPaymentMoney, 0, False, accUserLog, "", Nothing)

            ' accUserLog is filled by MoneyReceiptAdd just above. The action code is 1 for Accept
            ' and 2 otherwise, with 1501 as the second code.
            PmsUtl.WriteUserlog_Thread(CType(Me, Form).Text, CType(upno, Object), "", "", "", "", "", "", accUserLog, IIf((Command1.Text.Replace("&", "") = "Accept"), 1, 2), 1501)

            asPrepairSMSForMoney()

            ' Both buttons stay disabled until MoneyLoad prepares the screen again, so the same
            ' receipt cannot be submitted twice.
            Command1.Enabled = False
            Command3.Enabled = False
            frmAdvPaymentMoney.Close()

            frmAdvPaymentMoney = New frmMoneyDetail
            If Command1.Text = "&Modify" Then

                MoneyLoad(Me, frmAdvPaymentMoney, "Modify")

                ' Text1 is blanked before receiving upno, so the assignment is a real change of
                ' text even when the number is unchanged.
                Text1.Text = ""
                Text78.Text = upno
                Text1.Text = upno
                Text1.Focus()
            Else

                MoneyLoad(Me, frmAdvPaymentMoney, "Entry")
            End If
        End If

        mok = False
        cnam = Nothing
        pmcode = Nothing
        pnam = Nothing
        j = Nothing
        mchk = Nothing
        ok = Nothing
        upno = Nothing
        chk = Nothing
        msg = Nothing
        tit = Nothing
        Choice = Nothing
        ok1 = Nothing
        grossAmt = Nothing
        ischk = Nothing
        checkparameter = Nothing
        rs = Nothing
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next

        Command1.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        ' Key handling is delegated to the shared Keyb routine.
        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub

    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next

        ' Escape (27) sends focus back to the receipt number in Modify mode, or to Combo1 in entry
        ' mode.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If

    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime

    End Sub


    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next

        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right click offers to add this screen to the favourites menu, under the Money
            ' Receipt title and its menu handler name.
            asShowFavouritMenu(Me, "Money Receipt", "mnuaccmoneyent_Click", "MDI")
        End If
        X = Nothing
        Y = Nothing
    End Sub


	Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
		On Error Resume Next
		Command13.Focus()

		ToChild(Handle.ToInt32, Form16.Handle.ToInt32)
		Dim Dept As Integer = 1
		Dim mok As Boolean

		' Combo18 is stored in the shared pms.globalPartyCtr before party entry is opened from the
		' main menu.
		pms.globalPartyCtr = Combo18

		mok = True

		pms.MDIForm1.mnupartyent.PerformClick()
		' Presets Form16's group combo to a fixed group for the new party.
		Form16.Combo2.Text = "Management(Personal) 30"

	End Sub

    Private Sub Command13_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command13.Enter

        Command13.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command13.Leave

        Command13.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Command2.Focus()
        Dim chk As Integer

        Dim msg As String = String.Empty
        Dim tit As String = String.Empty
        Dim Choice As Integer

        ' 33 is OK/Cancel (1) plus the question icon (32); only OK, which returns 1, closes the
        ' window.
        Choice = 33
        tit = Command2.Text.Trim
        msg = Space(4) & Mid(tit, 2, Len(tit)) & " !!! " & vbCr & "Close This Window."

        chk = MsgBox(msg, Choice)
        If chk = 1 Then
            ' JK_RejectAll gets the current receipt number and this form's handle before the form
            ' closes.
            P_ModMoney.pmsessgball.JK_RejectAll(Text1.Text, "money", CStr(Handle.ToInt32), Handle.ToInt32, Nothing)
            Me.Close()
        Else
            ' On Cancel, focus returns to the receipt number only when it is still empty.
            If Text1.Text = "" Then Text1.Focus()
        End If

        chk = Nothing
        msg = Nothing
        tit = Nothing
        Choice = Nothing

    End Sub


    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub

    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 27 Then
            ' Escape on the close button uses Command1's caption to decide the mode, the same way
            ' Command1_KeyPress does.
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If

    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Lime


    End Sub

    Private Sub Command2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next

        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Money Receipt", "mnuaccmoneyent_Click", "MDI")
        End If
        X = Nothing
        Y = Nothing
    End Sub


End Class
