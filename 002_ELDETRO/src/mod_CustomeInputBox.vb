''' <summary>
''' Holds optional text styling values and shows a shared custom input dialog configured from
''' parameters. The class keeps a font, color, alignment and auto-size flag set through its
''' constructor. The module's function fills the dialog's header, info labels and input panels only
''' for non-empty strings, so empty arguments leave those controls as the form has them. It widens
''' the form on request, shows it modally on top, then disposes it.
''' </summary>
Public Class TextStyleInputBox

    Friend Font As System.Drawing.Font = Nothing
    ''' <summary>
    ''' Assigning Nothing to the Color structure yields its default, Color.Empty.
    ''' </summary>
    Friend ForColor As System.Drawing.Color = Nothing
    Friend TextAlign As Drawing.ContentAlignment = Nothing
    Friend AutoSize As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A call with no arguments binds to the parameterless constructor, so only the field
    ''' initializers apply.
    ''' </summary>
    Public Sub New(Optional ByVal Font As System.Drawing.Font = Nothing, Optional ByVal ForColor As System.Drawing.Color = Nothing, Optional ByVal TextAlign As System.Drawing.ContentAlignment = Nothing, Optional ByVal AutoSize As Boolean = False)

        Me.Font = Font
        Me.ForColor = ForColor
        Me.TextAlign = TextAlign
        Me.AutoSize = AutoSize

    End Sub
End Class

Module ModCustomeInputBox

    Public Function ShowInputBox(Optional ByRef ButtonCation As String = "OK", Optional ByVal MsgHeaderText As String = "PMS Input Box", Optional ByVal MSGBottomText As String = "", Optional ByVal MSGinfo1 As String = "", Optional ByVal MSGinfo2 As String = "", Optional ByVal inputBoxHeader1 As String = "", Optional ByVal inputBoxHeader2 As String = "", Optional ByVal FocusOnButtonNo As Short = 1, Optional ByVal enmMsgBoxStylejk As enmMsgBoxStyle = enmMsgBoxStyle.MsgInfo, Optional ByVal IncreaseWidth As Integer = 0, Optional ByVal MSGTextStyle As TextStylejk = Nothing, Optional ByVal MSGBottomTextStyle As TextStylejk = Nothing) As Collections.Generic.Dictionary(Of String, Object)  '----------------------------------------------------Do not Trim in MSGStrings
        ' Any failing step is skipped, so errors while setting controls never reach the caller.
        On Error Resume Next


        With pmsFrmCustomInputBox
            If MsgHeaderText <> "" Then
                .lbMsgHeader.Text = MsgHeaderText
            End If


            If MSGinfo1 <> "" Then
                .lblInfo1.Visible = True
                .lblInfo1.Text = MSGinfo1
            End If

            If MSGinfo2 <> "" Then
                .lblInfo2.Visible = True
                .lblInfo2.Text = MSGinfo2
            End If

            If inputBoxHeader1 <> "" Then
                .pnlInput1.Visible = True
                .lblInputBoxHeader1.Text = inputBoxHeader1
                .txtInputBox1.Focus()
            End If

            If inputBoxHeader2 <> "" Then
                .pnlInput2.Visible = True
                .lblInputBoxHeader2.Text = inputBoxHeader2
                .txtInputBox2.Focus()
            End If

            Dim ButtonString() As String
            Dim MSGCount As Integer
            ' "OK" splits to one element (UBound 0), while "Yes,No" gives UBound 1.
            ButtonString = Split(ButtonCation, ",")
            Dim LoopIndex As Integer = 1
            MSGCount = UBound(ButtonString)

            ' The Short is converted to text, so 1 becomes "1".
            .lblFocus.Text = FocusOnButtonNo

            If IncreaseWidth > 0 Then
                .Width = .Width + IncreaseWidth
            End If

            .TopMost = True
            ' ShowDialog blocks until the form closes, which must happen before Dispose runs.
            .ShowDialog()
            .Dispose()


        End With
    End Function

#Region "Enum"



#End Region

End Module
