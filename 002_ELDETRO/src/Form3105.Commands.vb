Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3105

    ''' <summary>
    ''' Ok: the entered product line is added to the parallel line lists (List1 to List21 and
    ''' lstproductPos), as in the surplus screen, and the entry boxes are emptied for the next line.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        If TextPrd.Text = "" Then
            MsgBox("Product Box CannNot be Blank")
            TextPrd.Focus()
            Exit Sub
        ElseIf Val(Text23.Text) + Val(Text19.Text) = 0 Then
            MsgBox("Quantity Box CannNot be Zero")
            Text23.Focus()
            Exit Sub
        ElseIf Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Text13.Focus()
            Exit Sub
        ElseIf Text8.Text = "" Then
            MsgBox("Rate Box CannNot be Zero")
            Text8.Focus()
            Exit Sub
        End If
        If GetParameterDataTable("godown", False, 0) = True Then
            If Combo2.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Godown")
                Combo2.Focus()
                Exit Sub
            End If
        End If

        Call Module3105.ShortageCalTotal(Me)
        Text20.Text = (Val(Text20.Text) + 1).ToString
        Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")

        List1.Items.Add(CObj(TextPrd.Text))
        VB6.SetItemData(List1, List1.Items.Count - 1, CInt(TextPrd.AccessibleDescription))
        List3.Items.Add(CObj(Text13.Text.Trim))
        List8.Items.Add(CObj(Combo2.Text))
        List5.Items.Add(CObj(pms.DecimalUpto24(Text8)))
        List6.Items.Add(CObj(Format(Val(Text9.Text), "########0.00")))
        List7.Items.Add(CObj(Text21.Text))
        List12.Items.Add(CObj(Text1.Text))
        List17.Items.Add(CObj(Format(Val(Text43.Text), "########0.00")))
        List21.Items.Add(CObj(Text51.Text))

        ' A blank position puts the line at the bottom.
        Dim counterProd As Integer
        If txtproductpos.Text = "" Then
            counterProd = List1.Items.Count
        Else
            counterProd = CInt(Val(txtproductpos.Text))
        End If
        lstproductPos.Items.Add(CObj(counterProd))
        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            objMultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitShortage, Val(TextPrd.AccessibleDescription), Text13.Text, counterProd, lblPack.Text, "Q")
            List4.Items.Add(CObj(Val(Text23.Text) & objMultiUnit.getTabStripQtyInfo(dtMUnitShortage, TextPrd.AccessibleDescription, Text13.Text, counterProd, "Q")))
            List2.Items.Add(CObj(Val(Text19.Text) & objMultiUnit.getTabStripQtyInfo(dtMUnitShortage, TextPrd.AccessibleDescription, Text13.Text, counterProd, "F")))
        Else
            List4.Items.Add(CObj(CStr(Val(Text23.Text))))
            List2.Items.Add(CObj(CStr(Val(Text19.Text))))
        End If

        Text13.Text = ""
        Text23.Text = ""
        Combo2.Text = ""
        Text8.Text = ""
        Text9.Text = ""
        Text19.Text = ""
        Text21.Mask = ""
        Text21.Text = ""
        Text21.Mask = If(UseDateInDMY = True, "##/##/####", "##/####")
        Text43.Text = ""
        Text51.Text = ""
        TextPrd.Text = ""
        txtproductpos.Text = ""
        TextPrd.Focus()
    End Sub

    ''' <summary>
    ''' Accept / Modify, as on the surplus screen: after confirmation a new number is claimed
    ''' (JK_AcceptAll), ShortageAdd saves the voucher and its stock, the user log is written and the
    ''' screen is made ready for the next voucher (an edited one is shown again). Accept & Print
    ''' (Command4) does the same, then prints the voucher, as on the surplus screen.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click, Command4.Click
        On Error Resume Next
        Dim strCommand As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(strCommand, 2, strCommand.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim varCalling As String = Text5.Text
        Dim _logs As New List(Of UserLogModel)
        If Command2.Text = "&Accept" Then pmsessgballShortage.JK_AcceptAll(Text5.Text, "shortage", Me.Handle.ToInt32)
        upstackmodify = (Command2.Text = "&Modify")
        ShortageAdd(pmsFrmOtherInfoShortage, Me, _logs)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Shortage Entry", "Stock Shortage Edit"), varCalling, "SHORTAGE", Val(Text12.Text), "", "", "", "", _logs,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), 3601)
        If eventSender Is Command4 Then dorlelioShowPrintDialog("SHORTAGE", "", "SHORTAGE", varCalling, "00", "", "", False)
        If Menu3105 = 202 Then
            Text5.Text = varCalling
            Text5_TextChanged(Text5, New System.EventArgs)
        Else
            ShortageClear(Me)
            Call ShortageLoad(Me)
        End If
        pmsFrmOtherInfoShortage.Close()
        pmsFrmOtherInfoShortage = New JK_FrmSaleOtherInfo
    End Sub

    ''' <summary>
    ''' Close: after confirmation the pending number is released (FormClosing rejects it) and the
    ''' window closes.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim title As String = Command3.Text.Trim
        If MsgBox(Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Esc on the footer buttons goes back to the voucher number, as on the surplus screen.
    ''' </summary>
    Private Sub CommandButton_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress, Command3.KeyPress, Command4.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            If Combo5.Visible = True Then
                Combo5.Focus()
            Else
                Text5.Focus()
            End If
        End If
    End Sub
    Private Sub Command4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command4.MouseDown
        On Error Resume Next
        Me.Form3105_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button, 0, eventArgs.X, eventArgs.Y, 0))
    End Sub

End Class
