Imports System.Windows.Forms

' Under Xvfb no one clicks: while a test holds this, every modal message box or dialog the program shows is
' recorded (its caption and text) and closed with the given answer.
Friend NotInheritable Class ModalAnswers
    Implements IDisposable
    Private ReadOnly ticker As New Timer With {.Interval = 50}
    Friend ReadOnly Seen As New List(Of String)

    Friend Sub New(Optional answer As DialogResult = DialogResult.OK)
        AddHandler ticker.Tick, Sub()
                                    For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If Not shown.Modal Then Continue For
                                        Dim text = shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                        Seen.Add(shown.Text & ": " & If(text Is Nothing, shown.GetType().Name, CStr(text.GetValue(shown))))
                                        shown.DialogResult = answer
                                    Next
                                End Sub
        ticker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class
