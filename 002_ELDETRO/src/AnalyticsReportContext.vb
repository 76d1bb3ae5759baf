''' <summary>
''' Holds a fixed record of one generated analytics report: the definition it was produced for, the
''' paths of its HTML and PDF outputs, and when it was generated. The constructor rejects a null
''' definition and turns null paths into empty strings, so the path properties never return Nothing.
''' </summary>
Friend NotInheritable Class AnalyticsReportContext

    Private ReadOnly _definition As AnalyticsReportDefinition
    Private ReadOnly _htmlPath As String
    Private ReadOnly _pdfPath As String
    Private ReadOnly _generatedOn As Date

    Public Sub New(definition As AnalyticsReportDefinition, htmlPath As String, pdfPath As String, generatedOn As Date)
        If definition Is Nothing Then Throw New ArgumentNullException(NameOf(definition))
        _definition = definition
        _htmlPath = If(htmlPath, String.Empty)
        _pdfPath = If(pdfPath, String.Empty)
        _generatedOn = generatedOn
    End Sub

    Public ReadOnly Property Definition As AnalyticsReportDefinition
        Get
            Return _definition
        End Get
    End Property

    Public ReadOnly Property HtmlPath As String
        Get
            Return _htmlPath
        End Get
    End Property

    Public ReadOnly Property PdfPath As String
        Get
            Return _pdfPath
        End Get
    End Property

    Public ReadOnly Property GeneratedOn As Date
        Get
            Return _generatedOn
        End Get
    End Property

End Class
