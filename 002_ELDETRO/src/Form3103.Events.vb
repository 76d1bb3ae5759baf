Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3103
    ' The handlers below follow the same controls on the sibling screen Form3105 (stock shortage).

    Private Sub Form3103_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ProdListObj As Object
        Dim tmpData() As DataRow
        On Error Resume Next
        Text21.Mask = If(UseDateInDMY = False, "##/####", "##/##/####")
        Command3.CausesValidation = False
        Me.Width = MDIForm1.Width
        Me.Height = MDIForm1.Height
        Me.Top = MDIForm1.Top
        Me.Left = MDIForm1.Left
        P_PrdCount = 0
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        ProdListObj = asBrowsProduct("SURPLUS", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, False, "", "SURPLUS", "", 0, Nothing, "")
        Text5.TabStop = False
        MSHFlexGrid1.Visible = False : MSHFlexGrid2.Visible = False
        tmpData = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        If tmpData.Length > 0 Then useMultiUnit = Val(tmpData(0).Item("FieldValue1").ToString)
        ProdListObj = Nothing
        Call asResizeForm(Me, False, 0, 0)
    End Sub
    Private Sub Form3103_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Form3103_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If eventArgs.Control = False And KeyCode = System.Windows.Forms.Keys.F1 Then GlobalHelpLauncher.ShowCurrentHelp(Me)
        If eventArgs.Alt = True And (KeyCode = System.Windows.Forms.Keys.R Or KeyCode = System.Windows.Forms.Keys.F3) Then
            Call Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub
    Private Sub Form3103_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next
        If eventArgs.Shift = True And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            Frame7.Visible = True
            Check1.Focus() : Frame2.Enabled = False : Frame5.Enabled = False
        End If
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
    End Sub
    Private Sub Form3103_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Stock Surplus", "mnusetsur_Click", "MDI")
        End If
    End Sub
    ' A right click on these buttons opens the form's favourites menu, as on Form3105's Command7.
    Private Sub CommandButton_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown, Command4.MouseDown, Command7.MouseDown
        On Error Resume Next
        Me.Form3103_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button, 0, eventArgs.X, eventArgs.Y, 0))
    End Sub
    Private Sub Form3103_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Call SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "surplus", Db, Me.Handle.ToInt32.ToString)
        If drildownvar = True Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                DispStack = DispStack - 1
                Dim drildownfrm As Form
                drildownfrm = DispRecord(DispStack, 1)
                drildownfrm.BringToFront() : drildownfrm.WindowState = System.Windows.Forms.FormWindowState.Maximized : chkvar = True
            End If
        End If
    End Sub

    ' Accept & Print: saves as Accept does, then prints the voucher through the print dialog.
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim invNo As String
        Dim _logs As New List(Of UserLogModel)
        If SurplusCheck(Me) = 2 Then Exit Sub
        If MsgBox("Are You Sure", vbYesNo + vbQuestion, "Entry for Another Invoice") <> vbYes Then Exit Sub
        invNo = Text5.Text
        If Command2.Text = "&Accept" Then pmsessgballSurplus.JK_AcceptAll(Text5.Text, "surplus", Me.Handle.ToInt32)
        upstackmodify = (Command2.Text = "&Modify")
        SurplusAdd(pmsFrmOtherInfoSurplus, Me, _logs)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Surplus Entry", "Stock Surplus Edit"), invNo, "SURPLUS", Val(Text12.Text), "", "", "", "", _logs,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), MenuId.Stock_Surplus)
        dorlelioShowPrintDialog("SURPLUS", "", "SURPLUS", invNo, "00", "", "", False)
        pmsFrmOtherInfoSurplus.Close()
        pmsFrmOtherInfoSurplus = New JK_FrmSaleOtherInfo
        If Menu3103 = 202 Then
            Text5.Text = invNo
            Text5_TextChanged(Text5, New System.EventArgs)
            Text5.Focus()
        Else
            Call SurplusLoad(Me)
        End If
        AutoExport.dmCreateSurplusXml(invNo)
    End Sub
    Private Sub CommandButton_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress, Command4.KeyPress
        On Error Resume Next
        ' Esc goes back to the voucher number, as on Command2.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            If Combo5.Visible = True Then
                Combo5.Focus()
            Else
                Text5.Focus()
            End If
        End If
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim dblTransNo As Integer
        Dim usrLog As New List(Of UserLogModel)()
        Dim msgstr1 As String = Command5.Text.Trim
        If MsgBox(Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
            If Command2.Text <> "&Accept" Then
                pmsessgballSurplus.JK_DeleteAll(Text5.Text, "surplus", Me.Handle.ToInt32.ToString)
            End If
            dblTransNo = Text5.Text
            Call SurplusDelete(Me, usrLog)
            Call WriteUserlog_Thread("Stock Surplus Delete", dblTransNo, "SURPLUS", Val(Text12.Text), "", "", "", "", usrLog, 3, MenuId.Stock_Surplus)
            Dim objMUnit As New pmsClsMultiUnit_UC()
            objMUnit.dmDeleteMultiUnit(dtMUnitSurplus, Text5.Text, MenuId.Stock_Surplus, 1, False)
            Call SurplusLoad(Me)
        End If
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Dim FrmMaster1OBJ As New PmsConversionNet4.Main
        Dim FrmMaster2OBJ As New PmsConversionNet4.pmsgodownmaster
        FrmMaster1OBJ.G_conJK = G_Con
        FrmMaster1OBJ.Mytable328JK = Mytable328
        SK_G_Mod_Globalfunction.SK_MasterForm(Command6, FrmMaster2OBJ, 1)
        FrmMaster1OBJ = Nothing : FrmMaster2OBJ = Nothing
    End Sub
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ProductCre = 1
        globalPrdCtr = TextPrd
        Call MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        On Error Resume Next
        Call SurplusListProdAddUp(Me)
    End Sub
    Private Sub List1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Enter
        On Error Resume Next
        If List1.SelectedIndex > 0 Then
            List1.SelectedIndex = 0
            List2.SelectedIndex = 0 : List3.SelectedIndex = 0 : List4.SelectedIndex = 0
            List8.SelectedIndex = 0 : List5.SelectedIndex = 0 : List6.SelectedIndex = 0
            List7.SelectedIndex = 0 : List12.SelectedIndex = 0 : List17.SelectedIndex = 0 : List21.SelectedIndex = 0
            Label59.Text = VB6.GetItemString(List1, 0)
        End If
    End Sub
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        Dim lst As Integer
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Down Or KeyCode = System.Windows.Forms.Keys.Up Then
            ' The linked lists move to the row List1 is about to reach.
            lst = List1.SelectedIndex + If(KeyCode = System.Windows.Forms.Keys.Down, 1, -1)
            List3.SelectedIndex = lst : List7.SelectedIndex = lst : List4.SelectedIndex = lst
            List8.SelectedIndex = lst : List2.SelectedIndex = lst : List5.SelectedIndex = lst
            List12.SelectedIndex = lst : List17.SelectedIndex = lst : List6.SelectedIndex = lst
            List21.SelectedIndex = lst
            lstproductPos.SelectedIndex = lst
            Label59.Text = VB6.GetItemString(List1, lst)
        End If
        If (KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control = True) Or (KeyCode = System.Windows.Forms.Keys.F9 And eventArgs.Shift = False) Then
            TextPrd.Focus()
        End If
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call SurplusListProdAddUp(Me)
        ElseIf Asc(eventArgs.KeyChar) = 27 Then
            If List1.Items.Count > 0 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 And eventArgs.shift = 0 Then
            TextPrd.Focus() : MSHFlexGrid2.Visible = False
        End If
    End Sub
End Class
