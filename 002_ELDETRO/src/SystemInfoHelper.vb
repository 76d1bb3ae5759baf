' Reports facts about the current user and machine: environment values, the first processor ID
' returned by a WMI query, and a formatted battery line built from the Windows Forms power status.
' No state is kept, so each call queries afresh.
Imports System.Management

Public Class SystemInfoHelper
    Public Shared ReadOnly Property CurrentUser As String
        Get
            Return Environment.UserName
        End Get
    End Property
    Public Shared ReadOnly Property ComputerName As String
        Get
            Return Environment.MachineName
        End Get
    End Property
    Public Shared ReadOnly Property OSVersion As String
        Get
            Return Environment.OSVersion.ToString()
        End Get
    End Property
    Public Shared ReadOnly Property Is64BitOS As Boolean
        Get
            Return Environment.Is64BitOperatingSystem
        End Get
    End Property

    Public Shared Function GetCpuId() As String
        Try
            ' Returns the ProcessorId of the first processor row. "Unavailable" means the query
            ' threw, and "Unknown" means it returned no rows.
            Dim searcher As New ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
            For Each obj As Object In searcher.Get()
                Return obj("ProcessorId").ToString()
            Next
        Catch ex As Exception
            Return "Unavailable"
        End Try
        Return "Unknown"
    End Function

    Public Shared Function GetBatteryStatus() As String
        Dim power As Object = SystemInformation.PowerStatus
        ' BatteryLifePercent is a fraction from 0 to 1, so 0.5 prints as 50%. Charging shows True
        ' whenever the power line is online, whatever the battery's own state.
        Return String.Format("Battery: {0}% - Charging: {1}", power.BatteryLifePercent * 100, power.PowerLineStatus = PowerLineStatus.Online)
    End Function
End Class
