Partial Friend Class pmsFrmRevChargeVhrObjJK
    ''' <summary>Adds the product in the entry fields to the grid; Page Down in Rate or Qty does the same.</summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        rkAddProductinGrid()
    End Sub
End Class
