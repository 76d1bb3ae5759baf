Option Explicit On
Option Infer On

Partial Module PmsMemoryIntegration
    ''' <summary>
    ''' While above zero, the report screens store nothing: their restores raise it around the
    ''' values they put back, so a restored choice is not saved again as a user choice.
    ''' </summary>
    Public PmsMemorySuppressCaptureDepth As Integer

    ''' <summary>
    ''' The memory id for the report now in front: the caption of the MDI window's active child
    ''' (a modal dialog does not change it), else of the active form. With no caption the shared
    ''' id "report.selection" is used.
    ''' </summary>
    Public Function PmsMemoryCurrentCaption() As String
        Try
            Dim caption As String = String.Empty
            For Each openForm As Form In Application.OpenForms
                If openForm.IsMdiContainer AndAlso openForm.ActiveMdiChild IsNot Nothing Then
                    caption = openForm.ActiveMdiChild.Text
                    Exit For
                End If
            Next
            If caption.Trim() = String.Empty AndAlso Form.ActiveForm IsNot Nothing Then caption = Form.ActiveForm.Text
            caption = Convert.ToString(caption).Replace(vbCr, " ").Replace(vbLf, " ").Trim()
            If caption = String.Empty Then Return "report.selection"
            Return "report." & caption
        Catch
            Return "report.selection"
        End Try
    End Function
End Module
