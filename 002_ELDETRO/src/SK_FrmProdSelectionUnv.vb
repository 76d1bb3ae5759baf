Option Strict Off
Option Explicit On

''' <summary>
''' The entry screens' product pick list (filled by Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional);
''' it works as SK_FrmMulticolSelection.
''' </summary>
Class SK_FrmProdSelectionUnv
    Inherits SK_FrmMulticolSelection
End Class
