' Suggests State and PIN values for the organisation form from an awaited location lookup, showing
' progress in an optional status label. Each field is only written if it is still blank and
' unchanged since the lookup began.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ELDETRO.Pc_Common151

Partial Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form

#Region "EVREBEX FIRST-RUN HELPERS"
    Private Async Sub BeginLocationSuggestion()
        ' Repeat calls exit here, so the lookup runs at most once per form.
        If _locationSuggestionStarted Then Exit Sub
        _locationSuggestionStarted = True

        ' Captured before the await so later checks can detect edits the user made while the
        ' lookup was pending.
        Dim stateName As String = Text7.Text
        Dim pinCode As String = Text8.Text

        If _autoFillStatusLabel IsNot Nothing Then
            _autoFillStatusLabel.Text = "Checking for optional State and PIN suggestions..."
        End If

        Dim suggestion As FirstRunLocationSuggestion = Await FirstRunSetupDefaults.TryGetIndianLocationAsync()

        ' The form may close during the await, and its controls must not be touched after that.
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Exit Sub

        If suggestion Is Nothing Then
            If _autoFillStatusLabel IsNot Nothing Then
                _autoFillStatusLabel.Text = "Location was not detected. Enter State and PIN manually; company creation is unaffected."
            End If
            Exit Sub
        End If

        If Text7.Text = stateName AndAlso String.IsNullOrWhiteSpace(Text7.Text) AndAlso Not String.IsNullOrWhiteSpace(suggestion.StateName) Then
            Dim suggestedState As String = suggestion.StateName
            Text7.Text = suggestedState

            ' The suggestion must match a StateMaster row, which also fills TxtScode; otherwise
            ' both boxes are cleared.
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "") Then
                Text7.Text = String.Empty
                TxtScode.Text = String.Empty
            End If
        End If

        If Text8.Text = pinCode AndAlso String.IsNullOrWhiteSpace(Text8.Text) Then
            Text8.Text = suggestion.PinCode
        End If

        If _autoFillStatusLabel IsNot Nothing Then
            _autoFillStatusLabel.Text = "State and PIN were suggested from your internet location. Please verify them."
        End If
    End Sub
#End Region
End Class
