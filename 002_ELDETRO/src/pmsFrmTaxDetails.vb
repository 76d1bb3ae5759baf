Option Strict Off
Option Explicit On

''' <summary>
''' Tax details of the invoice being entered: mdlTaxDetails keeps one row per product line in
''' dsTax ("tblTaxDetails") and the product positions not yet added in
''' ArrProductPosjk.unAddedProduct; the dialog lists the rows for the party in lblPartyName.
''' </summary>
Public Class pmsFrmTaxDetails

    ''' <summary>Product positions whose tax rows still have to be added.</summary>
    Public Class ProductPositions
        Public ReadOnly unAddedProduct As New List(Of Integer)
    End Class

    Public dsTax As New DataSet
    Public ArrProductPosjk As New ProductPositions

    Private Sub pmsFrmTaxDetails_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        dgTax.ReadOnly = True
        dgTax.AllowUserToAddRows = False
        dgTax.DataSource = If(dsTax.Tables.Count > 0, dsTax.Tables(0), Nothing)
    End Sub

    Private Sub pmsFrmTaxDetails_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Hide()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Me.Hide()
    End Sub
End Class
