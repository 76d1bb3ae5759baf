''' <summary>
''' Rented properties billed monthly by frmPropertyBillGeneration: serial, name, size, owner and
''' renter account codes, the account billed (BILLTO), and the block and flat type codes the billing filters on.
''' </summary>
Partial Class frmPropertyMaster
    Private dtProperty As DataTable

    Private Sub frmPropertyMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtProperty = pmsLoadGridMaster(dgMaster, "Select sno, propertyname, propertysize, onwercode, rentercode, BILLTO, blockno, flattype From PropertyMaster Order By sno",
                                       "Sno,Property Name,Size,Owner Code,Renter Code,Bill To,Block No,Flat Type")
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        dgMaster.EndEdit()
        pmsSaveGridMaster(dtProperty, "PropertyMaster")
        MsgBox("Property Master Saved.", MsgBoxStyle.Information, "Property Master")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
