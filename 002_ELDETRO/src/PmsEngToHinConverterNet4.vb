Option Strict Off
Option Explicit On

Imports System.Windows.Forms

' Hindi text for product notes and print names. The English-to-Hindi conversion page named by the
' caller is an online service that is not part of this program; the window lets the Hindi text be
' typed or pasted (for example with a Hindi keyboard layout) and hands it back through getHindiText.
Namespace Global.PmsEngToHinConverterNet4

    Public Class main

        Private _hindiText As String = String.Empty

        ''' <summary>The text accepted in the last ShowRegistrationFormDialog; "" when cancelled.</summary>
        Public ReadOnly Property getHindiText As String
            Get
                Return _hindiText
            End Get
        End Property

        ''' <summary>
        ''' Opens the Hindi text window. converterUrl is the online converter's page, shown so the
        ''' user can open it in a browser when it is reachable.
        ''' </summary>
        Public Sub ShowRegistrationFormDialog(ByVal converterUrl As String)
            _hindiText = String.Empty
            Using dlg As New Form()
                dlg.Text = "Hindi Text"
                dlg.StartPosition = FormStartPosition.CenterScreen
                dlg.MinimizeBox = False : dlg.MaximizeBox = False
                dlg.ClientSize = New Drawing.Size(420, 200)
                Dim link As New LinkLabel With {.Text = converterUrl, .Left = 12, .Top = 10, .Width = 396}
                AddHandler link.LinkClicked, Sub()
                                                 Try
                                                     Process.Start(New ProcessStartInfo(converterUrl) With {.UseShellExecute = True})
                                                 Catch ex As Exception
                                                     MessageBox.Show(dlg, "The converter page cannot be opened: " & ex.Message, "Hindi Text")
                                                 End Try
                                             End Sub
                Dim txt As New TextBox With {.Left = 12, .Top = 35, .Width = 396, .Height = 120, .Multiline = True,
                                             .Font = New Drawing.Font("Mangal", 11.0!)}
                Dim ok As New Button With {.Text = "&OK", .Left = 248, .Top = 165, .Width = 75, .DialogResult = DialogResult.OK}
                Dim cancel As New Button With {.Text = "&Cancel", .Left = 333, .Top = 165, .Width = 75, .DialogResult = DialogResult.Cancel}
                dlg.Controls.AddRange(New Control() {link, txt, ok, cancel})
                dlg.CancelButton = cancel
                If dlg.ShowDialog() = DialogResult.OK Then _hindiText = txt.Text.Trim()
            End Using
        End Sub

    End Class

End Namespace
