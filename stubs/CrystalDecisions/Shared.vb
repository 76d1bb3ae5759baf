' Stands in for the shared enums of the Crystal Reports .NET engine (CrystalDecisions.Shared).
Namespace CrystalDecisions.Shared

    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Enum ExportFormatType
        NoFormat = 0
        Excel = 4
        PortableDocFormat = 5
    End Enum

End Namespace
