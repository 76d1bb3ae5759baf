' Exposes one program-wide pmsEssGbNetAll instance, created when the module first initializes.
Imports System.Net.Http
Imports System.Drawing.Printing
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports ELDETRO.Const6001

Partial Module Module6001
    ''' <summary>
    ''' Public and writable, so reassigning it changes what all callers see.
    ''' </summary>
    Public pmsessgballOrderIn As pmsEssGbNetAll = New pmsEssGbNetAll
End Module
