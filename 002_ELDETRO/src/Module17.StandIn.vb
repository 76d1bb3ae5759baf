' Stand-in for the lost data conversions from other programs' files (Utility > Service > Import GP /
' Obdalio / Alvitor). Their source tables appear nowhere in the repository (OpenTableRanchi_Galnovel is
' the one conversion that is here), so each tells the user it is not part of this build.
Partial Module Module17
    Public Sub OpenTableGP()
        ConversionNotInBuild()
    End Sub

    Public Sub OpenTableAlvitor()
        ConversionNotInBuild()
    End Sub

    Public Sub OpenTableObdalio()
        ConversionNotInBuild()
    End Sub

    Private Sub ConversionNotInBuild()
        MsgBox("This data conversion is not part of this build.", MsgBoxStyle.Information, "PMS")
    End Sub
End Module
