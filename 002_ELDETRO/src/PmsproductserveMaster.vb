Option Strict Off
Option Explicit On
''' <summary>
''' Product serve master window. The program only holds a reference to it
''' (P_ModVoucher.pmsFrmProductServeMaster) and uses none of its members, so it is a plain window.
''' </summary>
Friend Class PmsproductserveMaster
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        Me.Text = "Product Serve Master"
    End Sub
End Class
