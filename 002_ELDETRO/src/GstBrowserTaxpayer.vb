''' <summary>
''' Plain data holder for one taxpayer record: identity, registration, status, jurisdiction and
''' business details, plus a checksum flag, extra fields and a confidence score.
''' </summary>
Friend Class GstBrowserTaxpayer
    Public Property Gstin As String
    Public Property ChecksumValid As Boolean
    Public Property StateCode As String
    Public Property Pan As String
    Public Property EntityCode As String

    Public Property LegalName As String
    Public Property TradeName As String
    ''' <summary>
    ''' Dates are kept as strings, so this class parses and checks no format.
    ''' </summary>
    Public Property RegistrationDate As String
    Public Property ConstitutionOfBusiness As String
    Public Property TaxpayerType As String

    Public Property Status As String
    Public Property CancellationDate As String

    Public Property CentreJurisdiction As String
    Public Property StateJurisdiction As String
    Public Property PrincipalPlaceOfBusiness As String
    Public Property NatureOfBusinessActivities As String
    Public Property AnnualAggregateTurnover As String

    ''' <summary>
    ''' No initializer, so this stays Nothing until a caller assigns a dictionary.
    ''' </summary>
    Public Property AdditionalFields As Dictionary(Of String, String)

    ''' <summary>
    ''' No range is enforced here.
    ''' </summary>
    Public Property Confidence As Double
End Class
