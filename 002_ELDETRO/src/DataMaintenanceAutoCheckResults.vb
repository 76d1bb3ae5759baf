#Region "Automatic Data Check Shared Classes"
'Description: Stores the visual result category used by the automatic check status screen.
Friend Enum DataMaintenanceAutoCheckResultKind
    Passed
    Attention
    Pending
End Enum
'Description: Stores one named check and the function that calculates its result.
Friend Class DataMaintenanceAutoCheckTask
    Friend ReadOnly Name As String
    Friend ReadOnly Execute As Func(Of DataMaintenanceAutoCheckResult)
    Friend Sub New(ByVal taskName As String, ByVal taskAction As Func(Of DataMaintenanceAutoCheckResult))
        Name = taskName
        Execute = taskAction
    End Sub
End Class
'Description: Stores the display value and details for one automatic check result.
Friend Class DataMaintenanceAutoCheckResult
    Friend ReadOnly Kind As DataMaintenanceAutoCheckResultKind
    Friend ReadOnly StatusText As String
    Friend ReadOnly Details As String
    Private Sub New(ByVal resultKind As DataMaintenanceAutoCheckResultKind,
                    ByVal resultStatus As String,
                    ByVal resultDetails As String)
        Kind = resultKind
        StatusText = resultStatus
        Details = resultDetails
    End Sub
    Friend Shared Function Passed(ByVal details As String) As DataMaintenanceAutoCheckResult
        Return New DataMaintenanceAutoCheckResult(DataMaintenanceAutoCheckResultKind.Passed, "Passed", details)
    End Function
    Friend Shared Function Attention(ByVal details As String) As DataMaintenanceAutoCheckResult
        Return New DataMaintenanceAutoCheckResult(DataMaintenanceAutoCheckResultKind.Attention, "Attention", details)
    End Function
    Friend Shared Function Pending(ByVal details As String) As DataMaintenanceAutoCheckResult
        Return New DataMaintenanceAutoCheckResult(DataMaintenanceAutoCheckResultKind.Pending, "Pending", details)
    End Function
End Class
#End Region
