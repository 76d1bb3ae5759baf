Imports System.Windows.Forms

' A key as the control receives it from the keyboard: its own OnKeyDown / OnKeyPress, which raise the events the
' program's handlers are attached to.
Friend Module KeyInput
    Friend Sub Press(target As Control, key As Keys)
        target.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New KeyEventArgs(key)})
    End Sub

    Friend Sub Enter(target As Control)
        target.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New KeyPressEventArgs(ChrW(13))})
    End Sub
End Module
