Option Strict Off
Option Explicit On

Partial Module as_mdlInvoiceWiseTaxCalculation
    ''' <summary>
    ''' The name, without folder or extension, of the open company's VAT (tax computation) data
    ''' file in WArea: the pmswt file that pmsOpenCompany names in File2, e.g. pmswt1 for pms1.
    ''' </summary>
    Public Function asVatDbName() As String
        Dim f As String = If(pms.File2, "")
        Return f.Substring(f.LastIndexOfAny({"\"c, "/"c}) + 1)
    End Function
End Module
