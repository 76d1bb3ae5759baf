' Declares module-wide fields: a private error-log object, a public shared pmsEssGbNetAll
' instance, and a thread bound to getAllProductInDatatable.
Imports ELDETRO.GeneralFunction
Imports pmsCommonNet4v2
Imports ELDETRO.StudentVarible
Imports System.Data.Sql
Imports System.Threading
Imports System.Net.NetworkInformation
Imports ELDETRO.IpVaraible
Imports ELDETRO.GoldNameSpace
Imports ELDETRO.LedgerProfile

Partial Module Module20
    Dim objErr As New clsPmsErrorLog
    Public pmsessgballProduct As New pmsEssGbNetAll
    ''' <summary>
    ''' The thread is only created here; a Thread object can be started just once, so each rerun
    ''' needs a new Thread.
    ''' </summary>
    Dim getProductLoad As New System.Threading.Thread(AddressOf getAllProductInDatatable)
End Module
