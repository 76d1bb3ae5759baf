''' <summary>
''' Describes one analytics report: its key and names, the host form type it belongs to, an optional
''' grid validator, and the name of a member on that form that holds the menu item for the source
''' report. Hosts are matched by runtime type in SupportsHost. OpenSourceReport runs that check
''' before it reads the member from the same type, so the two must agree. The optional picker name
''' and analyzer command fall back to the display name and the key.
''' </summary>
Friend NotInheritable Class AnalyticsReportDefinition

    Private ReadOnly _key As String
    Private ReadOnly _displayName As String
    Private ReadOnly _category As String
    Private ReadOnly _expectedHostType As Type
    Private ReadOnly _validator As AnalyticsGridValidator
    Private ReadOnly _sourceControlName As String
    Private ReadOnly _validationMessage As String
    Private ReadOnly _emailEnabled As Boolean
    Private ReadOnly _automationEnabled As Boolean
    Private ReadOnly _pickerName As String
    Private ReadOnly _analyzerCommand As String
    Private ReadOnly _usesMsrAnalyzer As Boolean

    Public Sub New(key As String,
                   displayName As String,
                   category As String,
                   expectedHostType As Type,
                   validator As AnalyticsGridValidator,
                   sourceControlName As String,
                   validationMessage As String,
                   emailEnabled As Boolean,
                   automationEnabled As Boolean,
                   Optional pickerName As String = Nothing,
                   Optional analyzerCommand As String = Nothing,
                   Optional usesMsrAnalyzer As Boolean = False)

        _key = key
        _displayName = displayName
        _category = category
        _expectedHostType = expectedHostType
        _validator = validator
        _sourceControlName = sourceControlName
        _validationMessage = validationMessage
        _emailEnabled = emailEnabled
        _automationEnabled = automationEnabled
        ' A blank or whitespace picker name falls back to the display name, and ToString returns
        ' this value, so a report built without a picker name is listed under its display name.
        _pickerName = If(String.IsNullOrWhiteSpace(pickerName), displayName, pickerName)
        ' The analyzer command uses the same fallback: a definition with key "X" and no command
        ' gets "X" as its command.
        _analyzerCommand = If(String.IsNullOrWhiteSpace(analyzerCommand), key, analyzerCommand)
        _usesMsrAnalyzer = usesMsrAnalyzer
    End Sub

    Public ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _displayName
        End Get
    End Property

    Public ReadOnly Property Category As String
        Get
            Return _category
        End Get
    End Property

    Public ReadOnly Property PickerName As String
        Get
            Return _pickerName
        End Get
    End Property

    Public ReadOnly Property ExpectedHostType As Type
        Get
            Return _expectedHostType
        End Get
    End Property

    Public ReadOnly Property SourceControlName As String
        Get
            Return _sourceControlName
        End Get
    End Property

    Public ReadOnly Property ValidationMessage As String
        Get
            Return _validationMessage
        End Get
    End Property

    Public ReadOnly Property EmailEnabled As Boolean
        Get
            Return _emailEnabled
        End Get
    End Property

    Public ReadOnly Property AutomationEnabled As Boolean
        Get
            Return _automationEnabled
        End Get
    End Property

    Public ReadOnly Property AnalyzerCommand As String
        Get
            Return _analyzerCommand
        End Get
    End Property

    Public ReadOnly Property UsesMsrAnalyzer As Boolean
        Get
            Return _usesMsrAnalyzer
        End Get
    End Property

    Public ReadOnly Property HasValidator As Boolean
        Get
            Return _validator IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a host is given, an expected type is configured, and the host is of
    ''' that type or derives from it. A definition with no expected type matches no host at all.
    ''' </summary>
    Public Function SupportsHost(reportHost As Object) As Boolean
        Return reportHost IsNot Nothing AndAlso
               _expectedHostType IsNot Nothing AndAlso
               _expectedHostType.IsInstanceOfType(reportHost)
    End Function

    Public Function Validate(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        ' A missing validator counts as failure rather than as passing; otherwise the validator's
        ' own result is returned.
        Return _validator IsNot Nothing AndAlso _validator.Invoke(reportGrid)
    End Function

    Public Function HasValidSourceControl() As Boolean
        ' This only checks that the name resolves to an instance property or field, public or not,
        ' on the expected type. It neither reads the value nor checks that it is a menu item;
        ' OpenSourceReport does both when it runs.
        If _expectedHostType Is Nothing OrElse String.IsNullOrWhiteSpace(_sourceControlName) Then Return False
        Dim bindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Return _expectedHostType.GetProperty(_sourceControlName, bindingFlags) IsNot Nothing OrElse
               _expectedHostType.GetField(_sourceControlName, bindingFlags) IsNot Nothing
    End Function

    Public Sub OpenSourceReport(reportForm As Object)
        If Not SupportsHost(reportForm) Then
            Throw New InvalidOperationException("The report host does not match " & _displayName & ".")
        End If

        ' These are the same flags HasValidSourceControl uses, so any member that check finds is
        ' also found here.
        Dim bindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim sourceControlValue As Object = Nothing
        ' A property is tried first and then a field of the same name. If neither exists, a
        ' MissingMemberException names the type and the member.
        Dim sourceProperty = _expectedHostType.GetProperty(_sourceControlName, bindingFlags)
        If sourceProperty IsNot Nothing Then
            ' SupportsHost has already confirmed that reportForm is an instance of the expected
            ' type, so reading the member from it cannot fail on a type mismatch.
            sourceControlValue = sourceProperty.GetValue(reportForm, Nothing)
        Else
            Dim sourceField = _expectedHostType.GetField(_sourceControlName, bindingFlags)
            If sourceField Is Nothing Then
                Throw New MissingMemberException(_expectedHostType.Name, _sourceControlName)
            End If
            sourceControlValue = sourceField.GetValue(reportForm)
        End If

        ' The value must be a ToolStripItem. A null value or a control of any other type fails the
        ' cast and raises InvalidOperationException.
        Dim sourceMenuItem = TryCast(sourceControlValue, ToolStripItem)
        If sourceMenuItem Is Nothing Then
            Throw New InvalidOperationException("The configured source control is not a menu item for " & _displayName & ".")
        End If

        ' Raises the item's Click as if the user had chosen it, so the host form's own handler
        ' opens the source report.
        sourceMenuItem.PerformClick()
    End Sub

    Public Overrides Function ToString() As String
        Return _pickerName
    End Function

End Class
