''' <summary>
''' Resolves a help request to a topic, and a topic to an HTML page. Context resolution tries keys
''' from most to least specific: "control:form/control", then "path:form/segments", then
''' "form:form". The first key found in the case-insensitive table wins; for example, form
''' "PmsMdiMain" with control "txtCode" tries "control:pmsmdimain/txtcode", misses, then matches
''' "form:pmsmdimain" and yields PmsEntrySectionHelp. Each name is the control's Name, else its Tag
''' text, else a label's text, else its type name, trimmed and lowercased. A legacy integer is
''' accepted only if it is a defined enum value other than None, and on failure both resolvers leave
''' the topic None.
''' </summary>
Module GlobalHelpTopicRegistry
    Private ReadOnly segmentAliasMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly formModuleMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Private ReadOnly topicPageMap As New Dictionary(Of GlobalHelpTopic, String) From {
        {GlobalHelpTopic.PmsEntrySectionHelp, "PmsEntrySectionHelp.html"}
    }

    Private ReadOnly contextTopicMap As New Dictionary(Of String, GlobalHelpTopic)(StringComparer.OrdinalIgnoreCase) From {
        {"form:pmsmdimainnew", GlobalHelpTopic.PmsEntrySectionHelp},
        {"form:pmsmdimain", GlobalHelpTopic.PmsEntrySectionHelp}
    }

    Public Function TryGetTopicPage(topic As GlobalHelpTopic, ByRef topicPage As String) As Boolean
        Return topicPageMap.TryGetValue(topic, topicPage)
    End Function

    Public Function TryResolveTopicFromLegacyTopicId(legacyTopicId As Integer, ByRef topic As GlobalHelpTopic) As Boolean
        If [Enum].IsDefined(GetType(GlobalHelpTopic), legacyTopicId) Then
            topic = CType(legacyTopicId, GlobalHelpTopic)
            Return topic <> GlobalHelpTopic.None
        End If

        topic = GlobalHelpTopic.None
        Return False
    End Function

    Public Function TryResolveTopicFromContext(activeForm As Form, focusedControl As Control, controlPath As IList(Of String), ByRef topic As GlobalHelpTopic) As Boolean
        Dim candidateKeys As New List(Of String)

        Dim formName As String = GetContextName(activeForm)
        Dim controlName As String = GetContextName(focusedControl)

        If Not String.IsNullOrWhiteSpace(formName) AndAlso Not String.IsNullOrWhiteSpace(controlName) Then
            candidateKeys.Add("control:" & formName & "/" & controlName)
        End If

        If controlPath IsNot Nothing AndAlso controlPath.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(formName) Then
            candidateKeys.Add("path:" & formName & "/" & String.Join("/", controlPath).ToLowerInvariant())
        End If

        If Not String.IsNullOrWhiteSpace(formName) Then
            candidateKeys.Add("form:" & formName)
        End If

        For Each key As String In candidateKeys
            If contextTopicMap.TryGetValue(key, topic) Then
                Return True
            End If
        Next

        topic = GlobalHelpTopic.None
        Return False
    End Function

    Public Function ResolveSegmentAlias(rawSegment As String) As String
        If String.IsNullOrWhiteSpace(rawSegment) Then Return String.Empty

        Dim mappedValue As String = Nothing
        If segmentAliasMap.TryGetValue(rawSegment.Trim(), mappedValue) Then Return mappedValue

        Return rawSegment.Trim()
    End Function

    Public Function TryResolveFormModuleSegment(activeForm As Form, ByRef moduleSegment As String) As Boolean
        moduleSegment = String.Empty
        If activeForm Is Nothing Then Return False

        Dim formName As String = GetContextName(activeForm)
        If String.IsNullOrWhiteSpace(formName) Then Return False

        Return formModuleMap.TryGetValue(formName, moduleSegment)
    End Function

    Private Function GetContextName(controlValue As Control) As String
        If controlValue Is Nothing Then Return String.Empty

        If Not String.IsNullOrWhiteSpace(controlValue.Name) Then
            Return controlValue.Name.Trim().ToLowerInvariant()
        End If

        If controlValue.Tag IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(controlValue.Tag.ToString()) Then
            Return controlValue.Tag.ToString().Trim().ToLowerInvariant()
        End If

        If TypeOf controlValue Is Label OrElse TypeOf controlValue Is LinkLabel Then
            If Not String.IsNullOrWhiteSpace(controlValue.Text) Then
                Return controlValue.Text.Trim().ToLowerInvariant()
            End If
        End If

        Return controlValue.GetType().Name.ToLowerInvariant()
    End Function
End Module
