' Stands in for the MFS100 fingerprint scanner SDK (namespace MANTRA), a device. No scanner is
' reached from here: IsConnected is False, every device call returns the NoDevice code, no
' capture or preview is ever raised, and GetDeviceInfo gives Nothing.
Namespace MANTRA

    Public Delegate Sub OnMFS100AttachedEventHandler()
    Public Delegate Sub OnMFS100DetachedEventHandler()
    Public Delegate Sub OnPreviewEventHandler(ByVal fingerprintData As FingerData)
    Public Delegate Sub OnCaptureCompletedEventHandler(ByVal status As Boolean, ByVal errorCode As Integer, ByVal errorMsg As String, ByVal fingerprintData As FingerData)

    Public Class MFS100
        ''' <summary>Returned by every call that needs the scanner.</summary>
        Public Const NoDevice As Integer = -1

        ' Declared for the program's AddHandler calls; with no device none of them is raised.
        Public Event OnMFS100Attached As OnMFS100AttachedEventHandler
        Public Event OnMFS100Detached As OnMFS100DetachedEventHandler
        Public Event OnPreview As OnPreviewEventHandler
        Public Event OnCaptureCompleted As OnCaptureCompletedEventHandler

        Private ReadOnly key As String

        Public Sub New(ByVal key As String)
            Me.key = key
        End Sub

        Public Function IsConnected() As Boolean
            Return False
        End Function

        Public Function Init() As Integer
            Return NoDevice
        End Function

        Public Function GetDeviceInfo() As DeviceInfo
            Return Nothing
        End Function

        Public Function GetCertification() As String
            Return ""
        End Function

        Public Function StartCapture(ByVal quality As Integer, ByVal timeout As Integer, ByVal preview As Boolean) As Integer
            Return NoDevice
        End Function

        Public Function MatchISO(ByVal probeTemplate As Byte(), ByVal galleryTemplate As Byte(), ByRef score As Integer) As Integer
            score = 0
            Return NoDevice
        End Function

        Public Function GetErrorMsg(ByVal errorCode As Integer) As String
            Select Case errorCode
                Case 0 : Return "Success"
                Case NoDevice : Return "Device not connected"
                Case Else : Return "Error " & errorCode
            End Select
        End Function
    End Class

    ''' <summary>One capture; the stand-in never makes one, the program only reads these.</summary>
    Public Class FingerData
        Public Property FingerImage As System.Drawing.Bitmap
        Public Property ISOTemplate As Byte()
        Public Property ANSITemplate As Byte()
        Public Property Quality As Integer
        Public Property Nfiq As Integer
        Public Property Bpp As Integer
        Public Property GrayScale As Integer
        Public Property InWidth As Double
        Public Property InHeight As Double
        Public Property InArea As Double
        Public Property Resolution As Integer
        Public Property WSQCompressRatio As Integer
        Public Property WSQInfo As String
    End Class

    Public Class DeviceInfo
        Public Property SerialNo As String
        Public Property Make As String
        Public Property Model As String
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

End Namespace
