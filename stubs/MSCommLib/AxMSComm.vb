' Stands in for AxMSCommLib.AxMSComm, the ActiveX wrapper of the MSComm serial communications
' control. It drives a System.IO.Ports.SerialPort: CommPort picks the port, Settings the line
' ("9600,n,8,1"), PortOpen opens and closes it and Output writes to it.
Imports System.IO.Ports

Namespace AxMSCommLib

    Public Class AxMSComm
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly port As New SerialPort()
        Private portNumber As Short = 1
        Private lineSettings As String = "9600,n,8,1"

        ''' <summary>Saved ActiveX property state; kept but not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub New()
            ' Like the ActiveX control, it is not seen at run time.
            Visible = False
            ' Text goes out one byte per character, as the ActiveX control sent ANSI text.
            port.Encoding = System.Text.Encoding.GetEncoding(28591)
        End Sub

        ''' <summary>The port number: 1 is COM1 on Windows and /dev/ttyS0 elsewhere.</summary>
        Public Property CommPort As Short
            Get
                Return portNumber
            End Get
            Set(ByVal value As Short)
                If port.IsOpen Then Throw New InvalidOperationException("Port already open")
                If value < 1 Then Throw New ArgumentOutOfRangeException(NameOf(CommPort))
                portNumber = value
            End Set
        End Property

        ''' <summary>Baud rate, parity, data bits and stop bits, e.g. "9600,n,8,1".</summary>
        Public Property Settings As String
            Get
                Return lineSettings
            End Get
            Set(ByVal value As String)
                Dim parts As String() = value.Split(","c)
                If parts.Length <> 4 Then Throw New ArgumentException("Invalid property value", NameOf(Settings))
                Dim parity As Parity
                Select Case parts(1).Trim().ToLowerInvariant()
                    Case "n" : parity = Parity.None
                    Case "e" : parity = Parity.Even
                    Case "o" : parity = Parity.Odd
                    Case "m" : parity = Parity.Mark
                    Case "s" : parity = Parity.Space
                    Case Else : Throw New ArgumentException("Invalid property value", NameOf(Settings))
                End Select
                Dim stopBits As StopBits
                Select Case parts(3).Trim()
                    Case "1" : stopBits = StopBits.One
                    Case "1.5" : stopBits = StopBits.OnePointFive
                    Case "2" : stopBits = StopBits.Two
                    Case Else : Throw New ArgumentException("Invalid property value", NameOf(Settings))
                End Select
                port.BaudRate = CInt(parts(0))
                port.Parity = parity
                port.DataBits = CInt(parts(2))
                port.StopBits = stopBits
                lineSettings = value
            End Set
        End Property

        Public Property PortOpen As Boolean
            Get
                Return port.IsOpen
            End Get
            Set(ByVal value As Boolean)
                If value = port.IsOpen Then Exit Property
                If value Then
                    port.PortName = If(Environment.OSVersion.Platform = PlatformID.Win32NT, "COM" & portNumber, "/dev/ttyS" & (portNumber - 1))
                    port.Open()
                Else
                    port.Close()
                End If
            End Set
        End Property

        ''' <summary>Writes text or a byte array to the open port.</summary>
        Public WriteOnly Property Output As Object
            Set(ByVal value As Object)
                If Not port.IsOpen Then Throw New InvalidOperationException("Port is closed")
                If TypeOf value Is Byte() Then
                    Dim bytes As Byte() = DirectCast(value, Byte())
                    port.Write(bytes, 0, bytes.Length)
                Else
                    port.Write(CStr(value))
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then port.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
