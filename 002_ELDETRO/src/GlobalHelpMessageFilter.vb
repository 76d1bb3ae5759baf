''' <summary>
''' Captures application-wide help requests so that F1 or WM_HELP triggers the context-aware knowledge base viewer on any focused control or form.
''' </summary>
Public Class GlobalHelpMessageFilter
    Implements IMessageFilter

    ''' <summary>
    ''' These are the standard Win32 message IDs for key-down, system key-down and help. They let
    ''' the filter recognise F1 presses and WM_HELP before any control sees them.
    ''' </summary>
    Private Const WmKeyDown As Integer = &H100
    Private Const WmSysKeyDown As Integer = &H104
    Private Const WmHelp As Integer = &H53

    ''' <summary>
    ''' Returning True consumes the message so the target control never receives it. Returning False
    ''' passes every other message through unchanged.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = WmHelp Then
            Dim targetControl As Control = Nothing

            Try
                ' The child-handle lookup runs first so that a handle owned by a child window
                ' resolves to its control, and the exact-handle lookup is the fallback. Exceptions
                ' are swallowed, so a failed lookup still opens help with Nothing and is logged as
                ' "unknown".
                targetControl = Control.FromChildHandle(m.HWnd)
            Catch
            End Try

            If targetControl Is Nothing Then
                Try
                    targetControl = Control.FromHandle(m.HWnd)
                Catch
                End Try
            End If

            GlobalErrorHandler.LogMessage("WM_HELP captured for " & If(targetControl Is Nothing, "unknown", targetControl.GetType().FullName),
                               "PreFilterMessage", "GlobalHelpMessageFilter.vb")
            GlobalHelpLauncher.ShowCurrentHelp(targetControl)
            Return True
        End If

        ' Both plain and system key-down messages are checked. Any held modifier rejects the
        ' press, so Ctrl+F1 or Shift+F1 pass through and only a bare F1 opens help.
        If m.Msg <> WmKeyDown AndAlso m.Msg <> WmSysKeyDown Then Return False
        If m.WParam.ToInt32() <> CInt(Keys.F1) Then Return False
        If Control.ModifierKeys <> Keys.None Then Return False

        Dim focusedControl As Control = Nothing

        Try
            focusedControl = Control.FromChildHandle(m.HWnd)
        Catch
        End Try

        If focusedControl Is Nothing Then
            Try
                focusedControl = Control.FromHandle(m.HWnd)
            Catch
            End Try
        End If

        GlobalErrorHandler.LogMessage("F1 key message captured for " & If(focusedControl Is Nothing, "unknown", focusedControl.GetType().FullName),
                           "PreFilterMessage", "GlobalHelpMessageFilter.vb")
        GlobalHelpLauncher.ShowCurrentHelp(focusedControl)
        Return True
    End Function
End Class
