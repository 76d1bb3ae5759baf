Option Strict Off
Option Explicit On

Partial Module pms
    ' Text put in front of each line the mail/SMS setting routines write to their error log.
    Public StrGateErr As String = String.Empty
End Module
