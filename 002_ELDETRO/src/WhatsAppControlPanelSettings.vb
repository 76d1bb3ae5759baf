''' <summary>
''' Holds the WhatsApp sharing configuration as a tree of plain settings objects: a default section
''' with send mode, message template, footer and per-field toggles, plus invoice and report sections
''' choosing which kinds of content to send. CreateDefault builds a fully populated tree.
''' EnsureDefaults repairs a partly filled tree in place, as after deserialization, filling only
''' null sections and null or blank values. Version starts at 1 and LastUpdatedUtc starts empty
''' until a save stamps it.
''' </summary>
Public Class WhatsAppControlPanelSettings
    Public Property Version As Integer = 1
    Public Property LastUpdatedUtc As String = ""

    Public Property DefaultSection As DefaultSectionSettings
    Public Property InvoiceSection As InvoiceSectionSettings
    Public Property ReportSection As ReportSectionSettings

    ''' <summary>
    ''' Each call builds new section objects, so callers can change the result without touching
    ''' another instance; the body template's lines are joined with CRLF.
    ''' </summary>
    Public Shared Function CreateDefault() As WhatsAppControlPanelSettings
        Dim data As New WhatsAppControlPanelSettings()
        data.DefaultSection = New DefaultSectionSettings() With {
            .EnableWhatsAppShare = True,
            .SendMode = "Web",
            .AutoSendEnabled = True,
            .BodyTemplate = "Dear Customer," & vbCrLf & vbCrLf & "Please find the attached document for your reference." & vbCrLf & "Kindly review it and contact us if any clarification is required.",
            .FooterText = "Thank you",
            .MessageFields = MessageFieldSettings.AllOff()
        }
        data.InvoiceSection = InvoiceSectionSettings.CreateDefault()
        data.ReportSection = ReportSectionSettings.CreateDefault()
        Return data
    End Function

    ''' <summary>
    ''' Repairs in place and returns the same instance, so it can be chained straight after
    ''' deserialization. A null BodyTemplate becomes empty rather than the default text, while a
    ''' null FooterText gets the default footer. The Boolean switches are not repaired and keep
    ''' whatever was loaded.
    ''' </summary>
    Public Function EnsureDefaults() As WhatsAppControlPanelSettings
        ' A whole default tree is built here only to take its DefaultSection.
        If DefaultSection Is Nothing Then DefaultSection = CreateDefault().DefaultSection
        ' A blank mode such as "  " becomes "Web", but FooterText below is replaced only when
        ' Nothing, so an empty footer is kept.
        If String.IsNullOrWhiteSpace(DefaultSection.SendMode) Then DefaultSection.SendMode = "Web"
        If DefaultSection.BodyTemplate Is Nothing Then DefaultSection.BodyTemplate = ""
        If DefaultSection.FooterText Is Nothing Then DefaultSection.FooterText = "Thank you"
        If DefaultSection.MessageFields Is Nothing Then DefaultSection.MessageFields = MessageFieldSettings.AllOff()

        ' Sections are replaced whole; flags inside an existing section are not checked.
        If InvoiceSection Is Nothing Then InvoiceSection = InvoiceSectionSettings.CreateDefault()
        If ReportSection Is Nothing Then ReportSection = ReportSectionSettings.CreateDefault()

        Return Me
    End Function
End Class

''' <summary>
''' SendMode is a free string; "Web" is the only value this code assigns.
''' </summary>
Public Class DefaultSectionSettings
    Public Property EnableWhatsAppShare As Boolean
    Public Property SendMode As String
    Public Property AutoSendEnabled As Boolean
    Public Property BodyTemplate As String
    Public Property FooterText As String
    Public Property MessageFields As MessageFieldSettings
End Class

Public Class InvoiceSectionSettings
    Public Property SendTextMessage As Boolean
    Public Property SendPdf As Boolean
    Public Property SendLink As Boolean

    Public Shared Function CreateDefault() As InvoiceSectionSettings
        Return New InvoiceSectionSettings() With {
            .SendTextMessage = True,
            .SendPdf = True,
            .SendLink = False
        }
    End Function
End Class

Public Class ReportSectionSettings
    Public Property SendTextMessage As Boolean
    Public Property SendPdf As Boolean
    Public Property SendExcel As Boolean
    Public Property SendDocx As Boolean
    Public Property SendCsv As Boolean
    Public Property SendLink As Boolean

    Public Shared Function CreateDefault() As ReportSectionSettings
        Return New ReportSectionSettings() With {
            .SendTextMessage = True,
            .SendPdf = True,
            .SendExcel = False,
            .SendDocx = False,
            .SendCsv = False,
            .SendLink = False
        }
    End Function
End Class

Public Class MessageFieldSettings
    Public Property PartyName As Boolean
    Public Property InvoiceNo As Boolean
    Public Property InvoiceDate As Boolean
    Public Property BillAmount As Boolean
    Public Property PartyLedgerBalance As Boolean
    Public Property CompanyName As Boolean
    Public Property SenderUserName As Boolean

    ''' <summary>
    ''' Returns a new instance with all seven flags explicitly False.
    ''' </summary>
    Public Shared Function AllOff() As MessageFieldSettings
        Return New MessageFieldSettings() With {
            .PartyName = False,
            .InvoiceNo = False,
            .InvoiceDate = False,
            .BillAmount = False,
            .PartyLedgerBalance = False,
            .CompanyName = False,
            .SenderUserName = False
        }
    End Function
End Class
