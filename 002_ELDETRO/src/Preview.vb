Option Strict Off
Option Explicit On
''' <summary>
''' Screen preview of a text print. The print routines write their output to the file named by
''' WAreaAppPath and PFile (print.txt unless set, or the renamed letter file) and then call
''' Preview.ShowDialog; the window shows that file as it will print. Esc closes it.
''' </summary>
Friend Class Preview
    Inherits System.Windows.Forms.Form

    Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox

    Public Sub New()
        MyBase.New()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.WordWrap = False
        Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.Controls.Add(Me.RichTextBox1)
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.KeyPreview = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preview"
    End Sub

    Private Sub Preview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim file As String = Module1.WAreaAppPath & If(pms.PFile.Trim = "", "\print.txt", pms.PFile)
        RichTextBox1.Text = ""
        If IO.File.Exists(file) Then
            RichTextBox1.Text = IO.File.ReadAllText(file, System.Text.Encoding.Default)
        End If
        Me.Text = "Preview - " & file
    End Sub

    Private Sub Preview_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
