Option Strict Off
Option Explicit On

Partial Module Sk_ModGlobalForDAO
    ''' <summary>Whether the party of the next multi-window sale is a new (1) or an existing (0) one.</summary>
    Public AutoPartyNewOrExisting As Integer

    ''' <summary>Sets AutoPartyNewOrExisting; a sale window that closes puts it back to 0.</summary>
    Public Sub asSetAutoPartyNewOrExisting(ByVal Value As Integer)
        AutoPartyNewOrExisting = Value
    End Sub
End Module
