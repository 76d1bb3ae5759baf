Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' GST applies from 1 July 2017: it is active for a company whose year ends on or after that day.
    ''' </summary>
    Public Sub pmsCheckGSTActive()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Rs.Open("select yearto from company", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        If Rs.RecordCount > 0 Then pmsGSTActive = (CDate(Rs.Fields("yearto").Value) >= DateSerial(2017, 7, 1))
        Rs.Close()
    End Sub
End Module
