' Fills the shared default instance of AS_frmCustomeMsgBox with a message, an icon and up to ten
' comma-separated button captions, shows it, and returns the number the form leaves in its lblOpr
' label. The main function runs the layout helpers in a fixed order: first button sizes and
' second-row tops, then the count of non-blank captions, then form size and button positions
' chosen by that count. The layout routines all read and write that one form instance, so each
' step depends on values the one before it set. Every routine runs under On Error Resume Next, so
' a failing statement is skipped and the next one still runs.
Option Strict Off
Option Explicit On

Module AS_mdlCustomMsgBox
    ''' <summary>
    ''' Only MsgFree shows the form modeless with Show; any other value sets TopMost and blocks in
    ''' ShowDialog until the box is dismissed.
    ''' </summary>
    Public Enum enmMsgBoxType
        MsgFree = 0 '' Message box which can be kept without taking user action
        MsgOnTop = 1 '' Message box always on top and will take action from user
    End Enum
    ''' <summary>
    ''' MsgDefault and MsgInformation both use image list index 3, MsgQuestion uses 4, MsgErrorType
    ''' 1 and MsgExclamation 2; index 0 is never chosen here.
    ''' </summary>
    Public Enum enmMsgBoxImage
        MsgDefault = 0
        MsgQuestion = 1
        MsgExclamation = 2
        MsgErrorType = 3
        MsgInformation = 4
    End Enum
    ''' <summary>
    ''' ButtonCation is split on commas, one entry per button position, so "Yes,No,Cancel" fills
    ''' Command1 to Command3. The result is CShort of lblOpr.Text once the form returns, and it
    ''' stays 0 if that conversion fails.
    ''' </summary>
    Public Function AS_ShowCustomeMsgBox_150711(ByRef MessageText As String, _
    Optional ByRef ButtonCation As String = "OK", Optional ByRef MsgBoxImgPath As AS_mdlCustomMsgBox.enmMsgBoxImage = enmMsgBoxImage.MsgDefault, _
    Optional ByRef asMsgBoxType As AS_mdlCustomMsgBox.enmMsgBoxType = enmMsgBoxType.MsgOnTop, _
    Optional ByRef BottomText As String = "", Optional ByRef DefaultButtonNo As Short = 1, _
    Optional ByRef FormText As String = "") As Short
    '' DefaultButtonNo is A/c to index of ButtonCation earlier it was 0 now programmer have to call 1 for f1
    '** 1 parameter is required for function
    '** 2nd parameter is optional and default parameter will be "OK", programmer will give " as parameter for ""

        On Error Resume Next
        Dim Msg As AS_frmCustomeMsgBox
        ' A form's type name used as a value refers to its default instance, so Msg and the later
        ' direct references to AS_frmCustomeMsgBox point to the same form, and setting Msg to
        ' Nothing does not discard the controls filled here.
        Msg = AS_frmCustomeMsgBox
        Dim StrArr() As String
        Dim ArrCnt As Integer
        Dim ArrCnt1 As Integer
        Dim ArrLbound As Integer
        Dim ArrUBound As Integer
        Dim I As Integer
        Dim J As Integer
        Dim TxtHeight As Integer
        Msg.Text1.Text = MessageText

        If MsgBoxImgPath = enmMsgBoxImage.MsgDefault Then
            Msg.Picture1.Image = Msg.imgList.Images.Item(3)
        Else
            If MsgBoxImgPath = enmMsgBoxImage.MsgInformation Then
                Msg.Picture1.Image = Msg.imgList.Images.Item(3)
            ElseIf MsgBoxImgPath = enmMsgBoxImage.MsgQuestion Then
                Msg.Picture1.Image = Msg.imgList.Images.Item(4)
            ElseIf MsgBoxImgPath = enmMsgBoxImage.MsgErrorType Then
                Msg.Picture1.Image = Msg.imgList.Images.Item(1)
            ElseIf MsgBoxImgPath = enmMsgBoxImage.MsgExclamation Then
                Msg.Picture1.Image = Msg.imgList.Images.Item(2)
            End If
        End If
        ' With an empty FormText the caption is not touched and keeps whatever text the form
        ' already has.
        If Not FormText = "" Then
            Msg.Text = My.Application.Info.Title & " (" & FormText & ")"
        End If

        ' These heights are only a starting size, because AS_AdjustForm_160711 sets Height again
        ' for every count from 1 to 10.
        If BottomText <> "" Then
            Msg.Height = 308
            Msg.Text2.Text = BottomText
        Else
            Msg.Height = 229
            Msg.Text2.Text = ""
        End If
        ' Captions are not trimmed, so "Yes, No" gives " No" as the second caption. Entries past
        ' the tenth are ignored. Buttons past the last entry are neither shown nor hidden here and
        ' keep their current state.
        StrArr = Split(ButtonCation, ",")
        J = 1
        ArrCnt = UBound(StrArr)
        ArrLbound = LBound(StrArr)
        ArrUBound = UBound(StrArr)
        For I = ArrLbound To ArrUBound
            ' An empty entry, as in "Yes,,No", hides the button at that position. A caption of
            ' only spaces is still shown here, but the count helper trims and skips it.
            If StrArr(I) <> "" Then
                If I = 0 Then
                    Msg.Command1.Text = StrArr(I)
                    Msg.Command1.Visible = True
                ElseIf I = 1 Then
                    Msg.Command2.Text = StrArr(I)
                    Msg.Command2.Visible = True
                ElseIf I = 2 Then
                    Msg.Command3.Text = StrArr(I)
                    Msg.Command3.Visible = True
                ElseIf I = 3 Then
                    Msg.Command4.Text = StrArr(I)
                    Msg.Command4.Visible = True
                ElseIf I = 4 Then
                    Msg.Command5.Text = StrArr(I)
                    Msg.Command5.Visible = True
                ElseIf I = 5 Then
                    Msg.Command6.Text = StrArr(I)
                    Msg.Command6.Visible = True
                ElseIf I = 6 Then
                    Msg.Command7.Text = StrArr(I)
                    Msg.Command7.Visible = True
                ElseIf I = 7 Then
                    Msg.Command8.Text = StrArr(I)
                    Msg.Command8.Visible = True
                ElseIf I = 8 Then
                    Msg.Command9.Text = StrArr(I)
                    Msg.Command9.Visible = True
                ElseIf I = 9 Then
                    Msg.Command10.Text = StrArr(I)
                    Msg.Command10.Visible = True
                End If
            Else
                If I = 0 Then
                    Msg.Command1.Visible = False
                ElseIf I = 1 Then
                    Msg.Command2.Visible = False
                ElseIf I = 2 Then
                    Msg.Command3.Visible = False
                ElseIf I = 3 Then
                    Msg.Command4.Visible = False
                ElseIf I = 4 Then
                    Msg.Command5.Visible = False
                ElseIf I = 5 Then
                    Msg.Command6.Visible = False
                ElseIf I = 6 Then
                    Msg.Command7.Visible = False
                ElseIf I = 7 Then
                    Msg.Command8.Visible = False
                ElseIf I = 8 Then
                    Msg.Command9.Visible = False
                ElseIf I = 9 Then
                    Msg.Command10.Visible = False
                End If
            End If
        Next


        ' This must run before AS_AdjustForm_160711, which reads Command1 and Command6 tops and
        ' heights set here. The extra parentheses pass a copy, so ButtonCation cannot be changed
        ' through the ByRef parameter.
        Call AS_HeightAndPositionOfBtn_180711((ButtonCation))
        ' TxtHeight holds the number of non-blank captions, not a height. It is the count the
        ' form-sizing branches are chosen on.
        TxtHeight = AS_CountActiveButton_160711(ButtonCation)
        Call AS_AdjustForm_160711(TxtHeight, BottomText)

        ' The default button number is handed to the form as label text.
        Msg.lblFocus.Text = DefaultButtonNo
        Msg = Nothing

        If asMsgBoxType = enmMsgBoxType.MsgFree Then
            AS_frmCustomeMsgBox.Show()
        Else
            AS_frmCustomeMsgBox.TopMost = True
            AS_frmCustomeMsgBox.ShowDialog()
        End If
        ' The result is read before Close so the label value is taken while the form still exists.
        AS_ShowCustomeMsgBox_150711 = CShort(AS_frmCustomeMsgBox.lblOpr.Text)
        AS_frmCustomeMsgBox.Close()

        ArrCnt = 0
        Erase StrArr
        I = 0
        J = 0
        ArrCnt1 = 0
        TxtHeight = 0
    End Function
    ''' <summary>
    ''' Counts the comma-separated entries that are not blank after Trim. "Yes,,No" gives 2 and an
    ''' empty string gives 0.
    ''' </summary>
    Public Function AS_CountActiveButton_160711(ByRef ButtonText As String) As Short
        On Error Resume Next
        Dim StrArr() As String
        Dim ArrCnt As Integer
        Dim Arr_ As Integer
        StrArr = Split(ButtonText, ",")
        ArrCnt = 0
        For Arr_ = LBound(StrArr) To UBound(StrArr)
            If Not StrArr(Arr_).Trim = "" Then
                ArrCnt += 1
            End If
        Next
        AS_CountActiveButton_160711 = ArrCnt

        Erase StrArr
        ArrCnt = 0
        Arr_ = 0
    End Function

    ''' <summary>
    ''' Counts up to 3 size the form to the measured message width and set the button lefts
    ''' directly. A count of 4 derives the width from the button positions. Counts 5 to 10 use a
    ''' fixed width of 500 and rearrange the second row. A count of 0 falls into the first branch
    ''' but moves no button, and counts above 10 change nothing.
    ''' </summary>
    Public Sub AS_AdjustForm_160711(ByRef BtnCount As Short, ByRef btmText As String)
        On Error Resume Next
        With AS_frmCustomeMsgBox
            If BtnCount <= 3 Then
                ' Text1 is made exactly as wide as its measured text, and the form gets a fixed
                ' 108 pixels more.
                .Text1.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Text1.Text, .Text1.Font).Width)
                .Text1.Height = Convert.ToInt32(.CreateGraphics.MeasureString(.Text1.Text, .Font).Height)
                .Width = .Text1.Width + 108

                If Not btmText = "" Then
                    .Text2.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Text2.Text, .Font).Width)
                    ' The bottom text sits 10 pixels under the first button row, and the form ends
                    ' 27 pixels below the top of that text plus its height.
                    .Text2.Top = .Command1.Top + .Command1.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command1.Top + .Command1.Height + 40
                End If

                If BtnCount = 1 Then
                    .Command1.Left = 100
                ElseIf BtnCount = 2 Then
                    .Command1.Left = 130
                    ' Buttons are chained left to right with 10-pixel gaps. With Command1 at 130
                    ' and 30 wide, Command2 starts at 170.
                    .Command2.Left = .Command1.Left + .Command1.Width + 10
                ElseIf BtnCount = 3 Then
                    .Command1.Left = 54
                    .Command2.Left = .Command1.Left + .Command1.Width + 10
                    .Command3.Left = .Command2.Left + .Command2.Width + 10
                End If
            ElseIf BtnCount = 4 Then
                ' Command4.Left is not set in this branch, so the width assumes Command4 sits
                ' where the form already placed it. With Command1.Left 54, Command3 at 200 and 60
                ' wide, and Command4 60 wide, the width is 200+60+40+60+54 = 414.
                .Width = .Command3.Left + .Command3.Width + 40 + .Command4.Width + .Command1.Left
                If Not btmText = "" Then
                    .Text2.Width = 336
                    .Text2.Top = .Command1.Top + .Command1.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command1.Top + .Command1.Height + 40
                End If
            ElseIf BtnCount = 5 Then
                .Width = 500
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command1.Top + .Command1.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            ElseIf BtnCount = 6 Then
                .Width = 500
                ' Six buttons put Command6 alone on the second row, under Command3.
                .Command6.Left = .Command3.Left
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command6.Top + .Command6.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            ElseIf BtnCount = 7 Then
                .Width = 500
                ' Seven buttons shift the two second-row buttons 54 pixels left of Command3 and
                ' Command4. With Command3 at 200, Command6 lands at 146.
                .Command6.Left = .Command3.Left - 54
                .Command7.Left = .Command4.Left - 54
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command6.Top + .Command6.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            ElseIf BtnCount = 8 Then
                .Width = 500
                ' Eight buttons put the second row directly under Command2 to Command4.
                .Command6.Left = .Command2.Left
                .Command7.Left = .Command3.Left
                .Command8.Left = .Command4.Left
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command6.Top + .Command6.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            ElseIf BtnCount = 9 Then
                .Width = 500
                ' Nine buttons align the second row 33 pixels left of Command2 to Command5.
                .Command6.Left = .Command2.Left - 33
                .Command7.Left = .Command3.Left - 33
                .Command8.Left = .Command4.Left - 33
                .Command9.Left = .Command5.Left - 33
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command6.Top + .Command6.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            ElseIf BtnCount = 10 Then
                ' Ten buttons keep the lefts already on the form and only fix the width and
                ' height.
                .Width = 500
                If Not btmText = "" Then
                    .Text2.Width = 416
                    .Text2.Top = .Command6.Top + .Command6.Height + 10
                    .Height = .Text2.Height + .Text2.Top + 27
                Else
                    .Height = .Command6.Top + .Command6.Height + 40
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the tallest rounded MeasureString height among all comma entries, blank ones
    ''' included, using the form's font. The result is 0 if nothing is measured.
    ''' </summary>
    Public Function AS_GetMaximumHeightOfBtn(ByRef xCap As String) As Integer
        On Error Resume Next
        With AS_frmCustomeMsgBox
            Dim StrArr() As String
            Dim I As Integer
            Dim MaxI As Integer
            StrArr = Split(xCap, ",")
            MaxI = 0
            For I = LBound(StrArr) To UBound(StrArr)
                If MaxI < Convert.ToInt32(.CreateGraphics.MeasureString(StrArr(I), .Font).Height) Then
                    MaxI = Convert.ToInt32(.CreateGraphics.MeasureString(StrArr(I), .Font).Height)
                End If
            Next 'I
            AS_GetMaximumHeightOfBtn = MaxI
        End With
    End Function

    ''' <summary>
    ''' Gives all ten buttons, hidden ones included, the same height: the tallest caption plus 10.
    ''' Each button's width is its measured caption. With a tallest caption of 15 every button is 25
    ''' high, and if Command1.Top is 100, Command6.Top becomes 135.
    ''' </summary>
    Public Sub AS_HeightAndPositionOfBtn_180711(ByRef zCap As String)
        On Error Resume Next
        Dim zHeight As Double
        With AS_frmCustomeMsgBox
            zHeight = AS_GetMaximumHeightOfBtn(zCap)
            .Command1.Height = zHeight + 10
            .Command2.Height = zHeight + 10
            .Command3.Height = zHeight + 10
            .Command4.Height = zHeight + 10
            .Command5.Height = zHeight + 10
            .Command6.Height = zHeight + 10
            .Command7.Height = zHeight + 10
            .Command8.Height = zHeight + 10
            .Command9.Height = zHeight + 10
            .Command10.Height = zHeight + 10

            .Command1.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command1.Text, .Font).Width)
            .Command2.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command2.Text, .Font).Width)
            .Command3.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command3.Text, .Font).Width)
            .Command4.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command4.Text, .Font).Width)
            .Command5.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command5.Text, .Font).Width)
            .Command6.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command6.Text, .Font).Width)
            .Command7.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command7.Text, .Font).Width)
            .Command8.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command8.Text, .Font).Width)
            .Command9.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command9.Text, .Font).Width)
            .Command10.Width = Convert.ToInt32(.CreateGraphics.MeasureString(.Command10.Text, .Font).Width)

            ' Command6 to Command10 form a second row, each 10 pixels below the button in the same
            ' column of the first row.
            .Command6.Top = .Command1.Top + .Command1.Height + 10
            .Command7.Top = .Command2.Top + .Command2.Height + 10
            .Command8.Top = .Command3.Top + .Command3.Height + 10
            .Command9.Top = .Command4.Top + .Command4.Height + 10
            .Command10.Top = .Command5.Top + .Command5.Height + 10
        End With
        zHeight = 0
    End Sub
End Module
