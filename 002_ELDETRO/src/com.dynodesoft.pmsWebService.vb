Option Strict Off
Option Explicit On

Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

' Client of the cloud-drive web service. Its address is the setting pmsDriveWebServiceUrl, this
' machine by default. When nothing answers there, each call raises the connection error.
Namespace com.dynodesoft

    <WebServiceBinding(Name:="pmsWebServiceSoap", [Namespace]:="http://tempuri.org/")>
    Public Class pmsWebService
        Inherits SoapHttpClientProtocol

        Private Const Ns As String = "http://tempuri.org/"

        Public Sub New()
            Dim configured As String = ConfigurationManager.AppSettings("pmsDriveWebServiceUrl")
            Url = If(String.IsNullOrWhiteSpace(configured), "http://localhost/pmsDriveWebService.asmx", configured)
        End Sub

        <SoapDocumentMethod(Ns & "asWSCheckServices", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function asWSCheckServices(ByVal serviceNo As Integer, ByVal registrationNo As String, ByVal onDate As String, ByVal checkExpiry As Boolean) As String
            Return CStr(Invoke("asWSCheckServices", New Object() {serviceNo, registrationNo, onDate, checkExpiry})(0))
        End Function

        <SoapDocumentMethod(Ns & "JK_WSChangepmsdrivePwd", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_WSChangepmsdrivePwd(ByVal licenceNo As String, ByVal newPassword As String) As String
            Return CStr(Invoke("JK_WSChangepmsdrivePwd", New Object() {licenceNo, newPassword})(0))
        End Function

        <SoapDocumentMethod(Ns & "JK_WSCheckpmsdriveServices", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_WSCheckpmsdriveServices(ByVal registrationNo As String, ByVal onDate As String, ByVal checkExpiry As Boolean) As String
            Return CStr(Invoke("JK_WSCheckpmsdriveServices", New Object() {registrationNo, onDate, checkExpiry})(0))
        End Function

    End Class

End Namespace
