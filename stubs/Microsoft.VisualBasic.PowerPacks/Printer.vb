' Stands in for Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer, the VB6
' Printer object of Visual Basic Power Packs. The program declares one module-level Printer and
' calls none of its members, so the type has none.
Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    Public Class Printer
    End Class

End Namespace
