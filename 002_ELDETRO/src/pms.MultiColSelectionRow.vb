Option Strict Off
Option Explicit On

Partial Module pms
    ' Every field of the row last picked in SK_FrmMulticolSelection (set by its PickRow).
    Public Sk_MultiColSelectionRow() As String = New String() {}

    ''' <summary>
    ''' Field P_Field (1 = first column) of the row picked by the selection window that returned
    ''' P_Picked; "" when nothing was picked.
    ''' </summary>
    Public Function Sk_MultiListSelectionReturn(ByVal P_Picked As Object, ByVal P_Field As Integer) As String
        If Sk_ModSelection.SelText(P_Picked) = "" OrElse P_Field < 1 OrElse P_Field > Sk_MultiColSelectionRow.Length Then Return ""
        Return Sk_MultiColSelectionRow(P_Field - 1)
    End Function
End Module
