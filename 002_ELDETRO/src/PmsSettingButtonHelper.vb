' Turns a standard button into a borderless 16×16 gear icon drawn by a Paint handler.
' ShouldShowSettingButton decides whether the button is visible, based on
' GlobalErrorHandler.IsErrorLogAAvailable.
Imports System.Drawing.Drawing2D

Public Module PmsSettingButtonHelper
    ''' <summary>
    ''' A Nothing button is ignored. The tooltip is set only when a ToolTip is supplied.
    ''' </summary>
    Public Sub ConfigureSettingButton(settingButton As Button, toolTip As ToolTip, toolTipText As String, backColor As Color)
        If settingButton Is Nothing Then
            Exit Sub
        End If

        settingButton.Text = ""
        settingButton.Width = 16
        settingButton.Height = 16
        settingButton.TabStop = False
        settingButton.FlatStyle = FlatStyle.Flat
        settingButton.FlatAppearance.BorderSize = 0
        settingButton.BackColor = backColor
        settingButton.Visible = ShouldShowSettingButton()
        settingButton.Cursor = Cursors.Hand

        If toolTip IsNot Nothing Then
            toolTip.SetToolTip(settingButton, toolTipText)
        End If

        AddHandler settingButton.Paint, AddressOf PaintSettingButton
    End Sub

    ''' <summary>
    ''' If the availability check throws, On Error Resume Next skips the Return, and the function
    ''' gives its default False, so the button stays hidden.
    ''' </summary>
    Public Function ShouldShowSettingButton() As Boolean
        On Error Resume Next
        Return GlobalErrorHandler.IsErrorLogAAvailable()
    End Function

    Private Sub PaintSettingButton(sender As Object, e As PaintEventArgs)
        ' Any drawing error is ignored, so painting never interrupts the form.
        On Error Resume Next
        Dim button As Button = TryCast(sender, Button)
        If button Is Nothing Then
            Exit Sub
        End If

        ' For the 16×16 button, the center is at (8, 8).
        Dim centerX As Integer = CInt(button.Width / 2)
        Dim centerY As Integer = CInt(button.Height / 2)

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        Using gearPen = New Pen(Color.Black, 1.4F)
            Dim toothIndex As Integer

            ' Eight spokes at 45° steps run from radius 3.5 to radius 6 around the center. Two
            ' circles of radius 4 and 2 then form the gear body and hub.
            For toothIndex = 0 To 7
                Dim tooth As Double = (2 * Math.PI * toothIndex) / 8
                Dim outerX As Single = CSng(centerX + Math.Cos(tooth) * 6)
                Dim outerY As Single = CSng(centerY + Math.Sin(tooth) * 6)
                Dim innerX As Single = CSng(centerX + Math.Cos(tooth) * 3.5)
                Dim innerY As Single = CSng(centerY + Math.Sin(tooth) * 3.5)

                e.Graphics.DrawLine(gearPen, innerX, innerY, outerX, outerY)
            Next

            e.Graphics.DrawEllipse(gearPen, centerX - 4, centerY - 4, 8, 8)
            e.Graphics.DrawEllipse(gearPen, centerX - 2, centerY - 2, 4, 4)
        End Using
    End Sub
End Module
