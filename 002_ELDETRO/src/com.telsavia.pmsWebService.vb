Option Strict Off
Option Explicit On

Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

' Client of the program's support web service (cloud drive, service checks, mail, SMS activation).
' The service runs on a web server; its address is the setting pmsWebServiceUrl, this machine by
' default. When nothing answers there, each call raises the connection error to its caller.
Namespace com.telsavia

    <WebServiceBinding(Name:="pmsWebServiceSoap", [Namespace]:="http://tempuri.org/")>
    Public Class pmsWebService
        Inherits SoapHttpClientProtocol

        Private Const Ns As String = "http://tempuri.org/"

        Public Sub New()
            Dim configured As String = ConfigurationManager.AppSettings("pmsWebServiceUrl")
            Url = If(String.IsNullOrWhiteSpace(configured), "http://localhost/pmsWebService.asmx", configured)
        End Sub

        <SoapDocumentMethod(Ns & "asWSCheckServices", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function asWSCheckServices(ByVal serviceNo As Integer, ByVal registrationNo As String, ByVal onDate As String, ByVal checkExpiry As Boolean) As String
            Return CStr(Invoke("asWSCheckServices", New Object() {serviceNo, registrationNo, onDate, checkExpiry})(0))
        End Function

        <SoapDocumentMethod(Ns & "asUploadPartialFileOnPMSCLOUD", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function asUploadPartialFileOnPMSCLOUD(ByVal fileName As String, ByVal buffer As Byte(), ByVal offset As Long, ByVal registrationNo As String) As String
            Return CStr(Invoke("asUploadPartialFileOnPMSCLOUD", New Object() {fileName, buffer, offset, registrationNo})(0))
        End Function

        <SoapDocumentMethod(Ns & "JK_ReadCloudInfoData", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_ReadCloudInfoData(ByVal licenceNo As String) As DataTable
            Return CType(Invoke("JK_ReadCloudInfoData", New Object() {licenceNo})(0), DataTable)
        End Function

        <SoapDocumentMethod(Ns & "JK_WriteCloudInfoData", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_WriteCloudInfoData(ByVal licenceNo As String, ByVal data As DataTable) As String
            Return CStr(Invoke("JK_WriteCloudInfoData", New Object() {licenceNo, data})(0))
        End Function

        <SoapDocumentMethod(Ns & "pmsGetSizeInformationForCloud", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function pmsGetSizeInformationForCloud(ByVal registrationNo As String) As Object()
            Return CType(Invoke("pmsGetSizeInformationForCloud", New Object() {registrationNo})(0), Object())
        End Function

        <SoapDocumentMethod(Ns & "JK_WSPasswordProtectionUpdate", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_WSPasswordProtectionUpdate(ByVal licenceNo As String, ByVal protect As Integer, ByVal otp As String) As String
            Return CStr(Invoke("JK_WSPasswordProtectionUpdate", New Object() {licenceNo, protect, otp})(0))
        End Function

        <SoapDocumentMethod(Ns & "SendMail", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SendMail(ByVal toAddress As String, ByVal subject As String, ByVal body As String) As String
            Return CStr(Invoke("SendMail", New Object() {toAddress, subject, body})(0))
        End Function

        <SoapDocumentMethod(Ns & "JK_SendCustomMail", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function JK_SendCustomMail(ByVal subject As String, ByVal body As String, ByVal flag1 As Boolean, ByVal flag2 As Boolean,
                                          ByVal flag3 As Boolean, ByVal flag4 As Boolean, ByVal flag5 As Boolean) As String
            Return CStr(Invoke("JK_SendCustomMail", New Object() {subject, body, flag1, flag2, flag3, flag4, flag5})(0))
        End Function

        <SoapDocumentMethod(Ns & "ValidateSmsActivationService", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ValidateSmsActivationService(ByVal registrationNo As String, ByVal onDate As String, ByVal checkExpiry As Boolean) As String
            Return CStr(Invoke("ValidateSmsActivationService", New Object() {registrationNo, onDate, checkExpiry})(0))
        End Function

        <SoapDocumentMethod(Ns & "pmsUpdateDownlm", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function pmsUpdateDownlm(ByVal key As String, ByVal value As String) As String
            Return CStr(Invoke("pmsUpdateDownlm", New Object() {key, value})(0))
        End Function

        <SoapDocumentMethod(Ns & "asReturnListOfFileToRestore", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function asReturnListOfFileToRestore(ByVal registrationNo As String, ByVal filter As String) As String
            Return CStr(Invoke("asReturnListOfFileToRestore", New Object() {registrationNo, filter})(0))
        End Function

        <SoapDocumentMethod(Ns & "jkRemoveFileOnPMSCloud", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function jkRemoveFileOnPMSCloud(ByVal fileRef As String, ByVal fileName As String) As String
            Return CStr(Invoke("jkRemoveFileOnPMSCloud", New Object() {fileRef, fileName})(0))
        End Function

        <SoapDocumentMethod(Ns & "asGetClientsSMSDetails", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function asGetClientsSMSDetails(ByVal registrationNo As String, ByVal kind As Integer, ByVal page As Integer, ByVal smsOrEmail As Integer,
                                               ByVal fromDate As Date, ByVal toDate As Date) As DataTable
            Return CType(Invoke("asGetClientsSMSDetails", New Object() {registrationNo, kind, page, smsOrEmail, fromDate, toDate})(0), DataTable)
        End Function

        <SoapDocumentMethod(Ns & "GetNoReplyCredentials", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetNoReplyCredentials() As String
            Return CStr(Invoke("GetNoReplyCredentials", New Object() {})(0))
        End Function

    End Class

End Namespace
