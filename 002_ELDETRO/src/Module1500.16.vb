Option Strict Off
Option Explicit On
Partial Module Module1500
    ''' <summary>
    ''' Opens the purchase challan screen for a new challan ("Modify" in entType for an edit):
    ''' PurchaseChaClear empties it, P_CompAddCha fills the supplier and cash/credit lists and today's
    ''' date goes into the challan dates. The callers' last argument (always False) is not used.
    ''' </summary>
    Public Sub PurchaseChaLoad(ByVal myform As Object, Optional ByVal entType As String = "", Optional ByVal unused As Boolean = False)
        On Error Resume Next
        If myform Is Nothing Then myform = Form21
        Dim frm As Form21 = CType(myform, Form21)
        Call PurchaseChaClear(frm)
        Call P_CompAddCha(frm)
        frm.Text = IIf(entType.Trim = "Modify", "Purchase Challan Edit", "Purchase Challan Entry")
        frm.Command2.Text = IIf(entType.Trim = "Modify", "&Modify", "&Accept")
        frm.Text6.Text = Format(Today, "dd/MM/yyyy")
        frm.Text29.Text = frm.Text6.Text
        frm.Show()
        frm.BringToFront()
        frm.Text6.Focus()
    End Sub
End Module
