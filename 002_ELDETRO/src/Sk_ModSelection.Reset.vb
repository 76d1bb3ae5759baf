Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib

' The search-as-you-type of the list grids: the typed text (in a label, or the entry box of a
' pick list) finds the first row whose cell starts with it.
Partial Module Sk_ModSelection

    ''' <summary>
    ''' The search of a multi-column list grid with its header row: the same search as
    ''' SK_ResetgridtextMultiColWnd_ListGrid_WithHeader (text in P_Lbl, sort column P_Col, P_Lbl2
    ''' naming the column sorted by its trailing number).
    ''' </summary>
    Public Function SK_ResetgridtextMultiColWnd_ListGrid(ByRef Tgt As AxMSHFlexGrid, ByRef P_Lbl As System.Windows.Forms.Label, ByRef P_Col As Object, ByRef P_Lbl2 As System.Windows.Forms.Label) As Object
        Return SK_ResetgridtextMultiColWnd_ListGrid_WithHeader(Tgt, P_Lbl, P_Col, P_Lbl2)
    End Function

    ''' <summary>
    ''' The search of the product selection window, whose grid also has a header row.
    ''' </summary>
    Public Function SK_ResetgridtextProdSelWnd(ByRef Tgt As AxMSHFlexGrid, ByRef P_Lbl As System.Windows.Forms.Label, ByRef P_Col As Object, ByRef P_Lbl2 As System.Windows.Forms.Label) As Object
        Return SK_ResetgridtextMultiColWnd_ListGrid_WithHeader(Tgt, P_Lbl, P_Col, P_Lbl2)
    End Function

    ''' <summary>
    ''' The search of a one-column pick list (names) by the text typed in its entry box: the
    ''' first name that starts with the text is selected; no text goes back to the first name.
    ''' </summary>
    Public Function SK_ResetMlisttext(ByRef Tgt As AxMSHFlexGrid, ByVal tx As Object) As Object
        Tgt.Col = 0
        Return SK_Resetgridtext(Tgt, tx)
    End Function

End Module
