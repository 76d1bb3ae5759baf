Option Strict Off
Option Explicit On
Partial Module Sk_ModSelection
    ''' <summary>
    ''' Product pick list of the older entry screens (protocol, replace in/out): the name goes into
    ''' P_Nbox, the product number into P_Cbox, then the focus moves to P_Sbox.
    ''' </summary>
    Public Function Sk_ProdSelectionWindow(ByVal P_Nbox As Object, ByVal P_Cbox As Object, ByVal P_Con As Object, ByVal P_Sbox As Object, Optional ByVal P_Mode As Object = 0, Optional ByVal P_Reserved As Object = 0) As Object
        Return Sk_ProdSelectionWindowUnv_Optional(Nothing, P_Nbox, P_Cbox, P_Con, P_Sbox, P_Mode)
    End Function
End Module
