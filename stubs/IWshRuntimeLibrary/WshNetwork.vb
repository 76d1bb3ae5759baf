' Stands in for WshNetwork of the Windows Script Host object model (IWshRuntimeLibrary): the name
' of this computer.
Namespace IWshRuntimeLibrary

    Public Class WshNetwork
        Public ReadOnly Property ComputerName As String
            Get
                Return Environment.MachineName
            End Get
        End Property
    End Class

    ''' <summary>The class that New WshNetworkClass makes.</summary>
    Public Class WshNetworkClass
        Inherits WshNetwork
    End Class

End Namespace
