Imports System.Windows.Forms

' From inside the modal loop: acts once on each showing of a modal form that matches; any other modal box
' is closed with Cancel (so an unexpected question fails the test instead of hanging it).
Friend NotInheritable Class WhenShown
    Implements IDisposable
    Private ReadOnly ticker As New Timer With {.Interval = 50}
    Private ReadOnly acted As New HashSet(Of Form)

    Friend Sub New(match As Func(Of Form, Boolean), act As Action(Of Form))
        AddHandler ticker.Tick, Sub()
                                    acted.RemoveWhere(Function(f) Not f.Visible)
                                    For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If Not shown.Visible OrElse Not shown.Modal OrElse acted.Contains(shown) Then Continue For
                                        acted.Add(shown)
                                        If match(shown) Then act(shown) Else shown.DialogResult = DialogResult.Cancel
                                    Next
                                End Sub
        ticker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class
