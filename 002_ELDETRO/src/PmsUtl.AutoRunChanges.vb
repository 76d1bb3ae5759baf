' Stand-in for the lost pmsAutoRunChanges, which the main window runs once after login (MDIFormNew.10,
' MDIFormOld.22). Nothing in the repository says which changes it ran, so the start goes on without them.
Partial Module PmsUtl
    Public Sub pmsAutoRunChanges()
    End Sub
End Module
