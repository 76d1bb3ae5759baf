Option Strict Off
Option Explicit On
Partial Module Sk_ModGlobalForDAO
    ''' <summary>
    ''' Rights check of the browse keys for the DAO record boxes: the same Operator rights as
    ''' Sk_RightsKeyValidate (P_Db is the company file that G_Con also holds). Returns KeyCode, or 0
    ''' when the key is not allowed; P_LastModify tells whether only the last entry may be modified.
    ''' </summary>
    Function Sk_RightsKeyValidate_DAO(ByRef P_Frm As Object, ByRef KeyCode As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByRef P_LastModify As Boolean = False) As Object
        Return Sk_RightsKeyValidate(P_Frm, KeyCode, P_LastModify)
    End Function
End Module
