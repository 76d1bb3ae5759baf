Option Strict Off
Option Explicit On

''' <summary>
''' The pick-list of pmsDialog.asShowDialog_Manual (rows given as text rather than a table);
''' it works as asFrmDialog.
''' </summary>
Public Class asFrmDialog_manual
    Inherits asFrmDialog
End Class
