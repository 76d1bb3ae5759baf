Option Strict Off
Option Explicit On

Partial Module Sk_ModSelection

    ''' <summary>
    ''' A batch holding the character(s) of the AppBatchChar parameter is taken only when the user
    ''' confirms it. Returns False when the batch is refused.
    ''' </summary>
    Public Function asCheckAppBatchChar(ByVal P_ProductName As Object, ByVal P_BatchNo As Object, ByVal P_InvType As Object) As Boolean
        On Error Resume Next
        Dim ch As String = Convert.ToString(KbModCommonForAll.GetParameterDataTable("AppBatchChar", False, 0)).Trim
        Dim bt As String = Convert.ToString(P_BatchNo).Trim
        If ch = "" Or bt = "" Then Return True
        If InStr(1, bt, ch, CompareMethod.Text) = 0 Then Return True
        Return MsgBox("Batch " & bt & " of " & Convert.ToString(P_ProductName).Trim & " contains '" & ch & "'." & vbCr & "Take it in " & Convert.ToString(P_InvType) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes
    End Function

End Module
