Option Strict Off
Option Explicit On
Partial Class Form3

    ''' <summary>What DistributionCheck returned for the Accept &amp; Print button (2 stops the save).</summary>
    Private In_Distributioncheck As Integer

    ''' <summary>
    ''' The document field (a parameter2 FieldName1 of the "Distribution" rows) whose caption the
    ''' clicked Label80 (0 to 3) edits: LRNO, LRDATE, TRANSPORT or CASES; "" for any other.
    ''' </summary>
    Private Function GetDistributionFieldNameFromLegacyLabel() As String
        Select Case MasCtrlName
            Case "Label80-0" : Return "LRNO"
            Case "Label80-1" : Return "LRDATE"
            Case "Label80-2" : Return "TRANSPORT"
            Case "Label80-3" : Return "CASES"
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' The caption box of a document field on the document details form (pmsFrmDistributionObj),
    ''' or Nothing for an unknown field or while that form is not made.
    ''' </summary>
    Private Function GetDistributionDocumentControl(ByVal fieldName As String) As Control
        If pmsFrmDistributionObjectControls Is Nothing Then Return Nothing
        Select Case fieldName
            Case "LRNO" : Return pmsFrmDistributionObjectControls.txtLabel(1)
            Case "LRDATE" : Return pmsFrmDistributionObjectControls.txtLabel(7)
            Case "TRANSPORT" : Return pmsFrmDistributionObjectControls.txtLabel(11)
            Case "CASES" : Return pmsFrmDistributionObjectControls.txtLabel(12)
        End Select
        Return Nothing
    End Function

    ''' <summary>The caption shown for a document field, "" when it has no caption box.</summary>
    Private Function GetDistributionDocumentValue(ByVal fieldName As String) As String
        Dim ctl As Control = GetDistributionDocumentControl(fieldName)
        If ctl Is Nothing Then Return String.Empty
        Return ctl.Text
    End Function

    ''' <summary>Sets the caption of a document field; an unknown field is ignored.</summary>
    Public Sub SetDistributionDocumentValue(ByVal fieldName As String, ByVal value As Object)
        Dim ctl As Control = GetDistributionDocumentControl(fieldName)
        If ctl IsNot Nothing Then ctl.Text = Convert.ToString(value)
    End Sub

    ''' <summary>The name used in the "Update the ..." question for a document field.</summary>
    Private Function GetDistributionFieldPrompt(ByVal fieldName As String) As String
        Select Case fieldName
            Case "LRNO" : Return "LrNo."
            Case "LRDATE" : Return "LrDate."
            Case "TRANSPORT" : Return "Transport."
            Case "CASES" : Return "No Of Cases."
        End Select
        Return fieldName
    End Function
End Class
