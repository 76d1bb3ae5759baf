Option Strict Off
Option Explicit On

Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

' Client of the licence look-up web service (licence number to registered mobile and e-mail). Its
' address is the setting pmsServiceUrl, this machine by default. When nothing answers there, each
' call raises the connection error; nothing is verified locally.
Namespace com.services

    <WebServiceBinding(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>
    Public Class Service
        Inherits SoapHttpClientProtocol

        Private Const Ns As String = "http://tempuri.org/"

        Public Sub New()
            Dim configured As String = ConfigurationManager.AppSettings("pmsServiceUrl")
            Url = If(String.IsNullOrWhiteSpace(configured), "http://localhost/Service.asmx", configured)
        End Sub

        ''' <summary>The licence's registered mobile and e-mail come back in mobile and email.</summary>
        <SoapDocumentMethod(Ns & "VerifyLICno", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function VerifyLICno(ByVal licenceNo As String, ByRef mobile As String, ByRef email As String) As String
            Dim results As Object() = Invoke("VerifyLICno", New Object() {licenceNo, mobile, email})
            mobile = CStr(results(1))
            email = CStr(results(2))
            Return CStr(results(0))
        End Function

        <SoapDocumentMethod(Ns & "VerifyLICnoAndPwd", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function VerifyLICnoAndPwd(ByVal licenceNo As String, ByVal password As String) As String
            Return CStr(Invoke("VerifyLICnoAndPwd", New Object() {licenceNo, password})(0))
        End Function

    End Class

End Namespace
