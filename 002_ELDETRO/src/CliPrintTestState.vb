''' <summary>
''' Holds shared state for a headless sale-print test run: a flag for whether that mode is active,
''' plus output and log paths. ResetHeadlessSalePrintState turns the flag off and empties both
''' paths.
''' </summary>
Public Module CliPrintTestState
    ' ============================================================
    ' Headless / CLI Automation Testing Globals
    ' ============================================================
    Public IsHeadlessSalePrintTest As Boolean = False
    Public HeadlessSalePrintOutputPath As String = String.Empty
    Public HeadlessSalePrintLogPath As String = String.Empty

    Public Sub ResetHeadlessSalePrintState()
        IsHeadlessSalePrintTest = False
        HeadlessSalePrintOutputPath = String.Empty
        HeadlessSalePrintLogPath = String.Empty
    End Sub
End Module
