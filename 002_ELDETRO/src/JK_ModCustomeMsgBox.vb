''' <summary>
''' Shows the shared JK_FrmCustomeMsgBox form as a modal message box and returns the user's choice
''' as a Short. TextStylejk bundles optional font, colour, alignment and AutoSize overrides, and a
''' field left at its default means "keep the form's current setting". ShowCustomeMsgBoxJK works in
''' a fixed order: it sets the style colours and icon, applies any overrides, lays out up to four
''' buttons from a comma-separated caption list, and may start auto-accept. It then blocks in
''' ShowDialog, stops auto-accept, and parses the result from lblOpr before closing the form.
''' </summary>
Public Class TextStylejk
    Friend Font As System.Drawing.Font = Nothing
    ''' <summary>
    ''' Nothing gives Color.Empty, whose Name is "0". The caller checks for that name to mean "no
    ''' colour given".
    ''' </summary>
    Friend ForColor As System.Drawing.Color = Nothing
    ''' <summary>
    ''' Nothing gives 0, which is below every ContentAlignment member (TopLeft is 1), so the "&gt;
    ''' 0" test treats it as unset.
    ''' </summary>
    Friend TextAlign As System.Drawing.ContentAlignment = Nothing
    Friend AutoSize As Boolean = False

    Sub New()
    End Sub
    Sub New(Optional ByVal Font As System.Drawing.Font = Nothing, Optional ByVal ForColor As System.Drawing.Color = Nothing, Optional ByVal TextAlign As System.Drawing.ContentAlignment = Nothing, Optional ByVal AutoSize As Boolean = False)
        Me.Font = Font
        Me.ForColor = ForColor
        Me.TextAlign = TextAlign
        Me.AutoSize = AutoSize
    End Sub
End Class

Module JK_ModCustomeMsgBox

    ''' <summary>
    ''' ButtonCation lists captions split on commas, for example "Yes,No,Cancel". The return value
    ''' is whatever number the form leaves in lblOpr.
    ''' </summary>
    Public Function ShowCustomeMsgBoxJK(ByVal MSGText As String, Optional ByRef ButtonCation As String = "OK", Optional ByVal MsgHeaderText As String = "PMS Information", Optional ByVal MSGBottomText As String = "", Optional ByVal FocusOnButtonNo As Short = 1, Optional ByVal enmMsgBoxStylejk As enmMsgBoxStyle = enmMsgBoxStyle.MsgInfo, Optional ByVal IncreaseWidth As Integer = 0, Optional ByVal MSGTextStyle As TextStylejk = Nothing, Optional ByVal MSGBottomTextStyle As TextStylejk = Nothing, Optional ByVal CustomBackColorHtml As String = "", Optional ByVal AutoAccept As Boolean = False, Optional ByVal AutoAcceptAfterSeconds As Integer = 3) As Short
        On Error Resume Next
        Dim K As Integer, i As Integer, Button() As String, X As Integer, IncreaseCustomWidthTotalPer As Integer
        Dim CntActShowButton As Integer

        With JK_FrmCustomeMsgBox
            .lbMsgText.Text = MSGText

            ' A value outside these five leaves the form's previous colour, icon and title
            ' unchanged.
            If enmMsgBoxStylejk = enmMsgBoxStyle.MsgInfo Then
                .BackColor = Color.FromArgb(18, 62, 122)
                .Label4.Image = .imgList.Images(2)
                .Label1.Text = "Info..."
            ElseIf enmMsgBoxStylejk = enmMsgBoxStyle.MsgWarning Then
                .BackColor = Color.FromArgb(214, 127, 0)
                .Label4.Image = .imgList.Images(5)
                .Label1.Text = "Warning..."
            ElseIf enmMsgBoxStylejk = enmMsgBoxStyle.MsgSuccess Then
                .BackColor = Color.FromArgb(106, 188, 110)
                .Label4.Image = .imgList.Images(4)
                .Label1.Text = "Success..."
            ElseIf enmMsgBoxStylejk = enmMsgBoxStyle.MsgDanger Then
                .BackColor = Color.FromArgb(245, 99, 88)
                .Label4.Image = .imgList.Images(6)
                .Label1.Text = "Danger..."
            ElseIf enmMsgBoxStylejk = enmMsgBoxStyle.MsgTry Then
                .BackColor = Color.FromArgb(76, 175, 80)
                .Label4.Image = .imgList.Images(3)
                .Label1.Text = "Info..."
            End If
            ' This is applied after the style colours, so a non-blank HTML colour such as
            ' "#336699" always wins.
            If CustomBackColorHtml.Trim = "" = False Then .BackColor = System.Drawing.ColorTranslator.FromHtml(CustomBackColorHtml)
            If IsNothing(MSGTextStyle) = False Then
                If IsNothing(MSGTextStyle.Font) = False Then .lbMsgText.Font = MSGTextStyle.Font
                If MSGTextStyle.ForColor.Name = "0" = False Then .lbMsgText.ForeColor = MSGTextStyle.ForColor
                If CInt(MSGTextStyle.TextAlign) > 0 Then .lbMsgText.TextAlign = MSGTextStyle.TextAlign
                ' AutoSize is only ever switched on here. A False override never clears AutoSize
                ' set earlier on the label.
                If MSGTextStyle.AutoSize Then .lbMsgText.AutoSize = MSGTextStyle.AutoSize
            End If
            If IsNothing(MSGBottomTextStyle) = False Then
                If IsNothing(MSGBottomTextStyle.Font) = False Then .lbMsgBottomText.Font = MSGBottomTextStyle.Font
                If MSGBottomTextStyle.ForColor.Name = "0" = False Then .lbMsgBottomText.ForeColor = MSGBottomTextStyle.ForColor
                If CInt(MSGBottomTextStyle.TextAlign) > 0 Then .lbMsgBottomText.TextAlign = MSGBottomTextStyle.TextAlign
                If MSGBottomTextStyle.AutoSize Then .lbMsgBottomText.AutoSize = MSGBottomTextStyle.AutoSize
            End If

            If MsgHeaderText = "" = False Then .lbMsgHeader.Text = MsgHeaderText
            ' The bottom panel is shown only when there is bottom text; otherwise it is hidden and
            ' its label cleared.
            If MSGBottomText = "" = False Then .lbMsgBottomText.Text = MSGBottomText : .Panel4.Visible = True Else : .lbMsgBottomText.Text = "" : .Panel4.Visible = False

            ' "Yes,No" gives Button(0)="Yes" and Button(1)="No" with UBound 1, while an empty
            ' caption string gives one empty element.
            Button = Split(ButtonCation, ",") : X = 1 : K = UBound(Button) : CntActShowButton = 0
            For i = LBound(Button) To UBound(Button)
                ' Captions map in reverse, with the first going to Button4 and the fourth to
                ' Button1. An empty caption hides its panel but keeps its position, so ",No" shows
                ' only Button3. Captions after the fourth get no button but are still counted.
                If Button(i) = "" = False Then
                    CntActShowButton = CntActShowButton + 1
                    If i = 0 Then .Button4.Text = Button(i) : .btPnl4.Visible = True
                    If i = 1 Then .Button3.Text = Button(i) : .btPnl3.Visible = True
                    If i = 2 Then .Button2.Text = Button(i) : .btPnl2.Visible = True
                    If i = 3 Then .Button1.Text = Button(i) : .btPnl1.Visible = True
                Else
                    If i = 0 Then .btPnl4.Visible = False
                    If i = 1 Then .btPnl3.Visible = False
                    If i = 2 Then .btPnl2.Visible = False
                    If i = 3 Then .btPnl1.Visible = False
                End If
            Next

            ' The focus button number is handed to the form as text in lblFocus.
            .lblFocus.Text = CInt(FocusOnButtonNo)
            ' Widens the form and moves Panel10 right by half the extra width; for example, 100
            ' moves it to x 50.
            If IncreaseWidth > 0 Then .Width = .Width + IncreaseWidth : .Panel10.Location = New System.Drawing.Point(CInt(IncreaseWidth / 2), 0)

            .TopMost = True
            If AutoAccept Then
                If AutoAcceptAfterSeconds > 0 Then
                    ' The timer starts only when auto-accept is requested with a positive delay.
                    ' It receives the focus button and the count of non-empty captions.
                    .StartAutoAccept(AutoAcceptAfterSeconds, FocusOnButtonNo, CntActShowButton)
                End If
            End If
            .ShowDialog()
            ' ShowDialog blocks until the form closes, so any running auto-accept timer is stopped
            ' before the result is read.
            .StopAutoAccept()
            ShowCustomeMsgBoxJK = CShort(.lblOpr.Text) : .Close()
        End With

        K = 0 : Erase Button : i = 0 : X = 0 : IncreaseCustomWidthTotalPer = 0 : CntActShowButton = 0
    End Function

    ''' <summary>
    ''' Each value picks a background colour, an icon index and a title in ShowCustomeMsgBoxJK;
    ''' MsgTry reuses the "Info..." title with its own colour and icon.
    ''' </summary>
    Public Enum enmMsgBoxStyle As Integer
        MsgInfo = 0
        MsgWarning = 1
        MsgSuccess = 2
        MsgDanger = 3
        MsgTry = 4
    End Enum

    Public Enum enmCustomMsgBoxResult As Short
        NoSelection = 0
        FirstButton = 1
        SecondButton = 2
        ThirdButton = 3
        FourthButton = 4
    End Enum

End Module
