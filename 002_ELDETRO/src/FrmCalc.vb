Option Strict Off
Option Explicit On
''' <summary>
''' Calculator (Utility > Calculator, and F-key in the report windows). Digits, the point, + - * /,
''' % (percent of the first number), = or Enter, Backspace, Esc clears, and Ctrl+C copies the
''' display. The buttons do the same as the keys.
''' </summary>
Friend Class FrmCalc
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDisplay As System.Windows.Forms.TextBox
    Private Held As Double
    Private Pending As String = ""
    Private StartNew As Boolean = True

    Public Sub New()
        MyBase.New()
        Me.txtDisplay = New System.Windows.Forms.TextBox
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.TextAlign = HorizontalAlignment.Right
        Me.txtDisplay.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.txtDisplay.SetBounds(8, 8, 228, 30)
        Me.txtDisplay.Text = "0"
        Me.Controls.Add(Me.txtDisplay)
        Dim keys As String() = {"7", "8", "9", "/", "4", "5", "6", "*", "1", "2", "3", "-", "0", ".", "%", "+", "C", "<", "="}
        For i As Integer = 0 To keys.Length - 1
            Dim b As New System.Windows.Forms.Button
            b.Text = keys(i)
            b.Tag = keys(i)
            b.TabStop = False
            If i < 16 Then
                b.SetBounds(8 + (i Mod 4) * 58, 46 + (i \ 4) * 38, 54, 34)
            Else
                b.SetBounds(8 + (i - 16) * 58, 46 + 4 * 38, If(i = 18, 112, 54), 34)
            End If
            AddHandler b.Click, AddressOf Key_Click
            Me.Controls.Add(b)
        Next
        Me.ClientSize = New System.Drawing.Size(244, 240)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Calculator"
    End Sub

    Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
        Press(CStr(DirectCast(sender, Button).Tag))
    End Sub

    Private Sub FrmCalc_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim k As String = e.KeyChar
        If k = vbCr Then k = "="
        If k = vbBack Then k = "<"
        If AscW(e.KeyChar) = 27 Then k = "C"
        If "0123456789.+-*/%=C<c".Contains(k) Then
            Press(k.ToUpper)
            e.Handled = True
        End If
    End Sub

    Private Sub FrmCalc_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.C Then
            Clipboard.SetText(txtDisplay.Text)
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Escape AndAlso txtDisplay.Text = "0" AndAlso Pending = "" Then
            Me.Close()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' One key of the calculator; the work of the buttons and the keyboard.
    ''' </summary>
    Public Sub Press(ByVal k As String)
        Select Case k
            Case "0" To "9", "."
                If StartNew Then txtDisplay.Text = "0" : StartNew = False
                If k = "." AndAlso txtDisplay.Text.Contains(".") Then Exit Sub
                txtDisplay.Text = If(txtDisplay.Text = "0" AndAlso k <> ".", k, txtDisplay.Text & k)
            Case "<"
                If StartNew Then Exit Sub
                txtDisplay.Text = If(txtDisplay.Text.Length > 1, txtDisplay.Text.Substring(0, txtDisplay.Text.Length - 1), "0")
            Case "C"
                txtDisplay.Text = "0" : Held = 0 : Pending = "" : StartNew = True
            Case "%"
                txtDisplay.Text = Fmt(If(Pending = "", Val(txtDisplay.Text) / 100, Held * Val(txtDisplay.Text) / 100))
                StartNew = True
            Case "+", "-", "*", "/", "="
                If Not (StartNew AndAlso Pending <> "" AndAlso k <> "=") Then
                    Dim cur As Double = Val(txtDisplay.Text)
                    Select Case Pending
                        Case "+" : Held += cur
                        Case "-" : Held -= cur
                        Case "*" : Held *= cur
                        Case "/"
                            If cur = 0 Then
                                txtDisplay.Text = "Cannot divide by zero" : Held = 0 : Pending = "" : StartNew = True
                                Exit Sub
                            End If
                            Held /= cur
                        Case Else : Held = cur
                    End Select
                    txtDisplay.Text = Fmt(Held)
                End If
                Pending = If(k = "=", "", k)
                StartNew = True
        End Select
    End Sub

    Private Function Fmt(ByVal v As Double) As String
        Return Math.Round(v, 10).ToString("0.##########", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
