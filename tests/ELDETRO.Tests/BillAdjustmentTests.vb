Imports System.Windows.Forms
Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Account > Money Receipt: the receipt's bill adjustments are kept in Adjustvalue through DAO (SK_ModAdjustBillDAO).
Public Class BillAdjustmentTests
    <Fact>
    Public Sub ReceiptAdjustmentsAreSavedAndReadBackAsTheLabelHoldsThem()
        Dim file = CompanyFile.Create()
        Dim db As DAO.Database = New DAO.DBEngine().Workspaces(0).OpenDatabase(file, False, False, "")
        Dim label As New Label With {.Text = "B1,B2::100,50::15,15::Distribution,Distribution"}

        SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO("R1", label, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)
        SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO("R1", label, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)

        Assert.Equal("B1,B2::100,50::15,15::Distribution,Distribution",
                     CStr(SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO("R1", SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)))
        Dim rows = db.OpenRecordset("Select * From Adjustvalue Where Fromno = 'R1'")
        rows.MoveLast()
        Assert.Equal(2, rows.RecordCount)
        db.Close()
    End Sub

    <Fact>
    Public Sub DeletingTheReceiptRemovesOnlyItsOwnAdjustments()
        Dim file = CompanyFile.Create()
        Dim db As DAO.Database = New DAO.DBEngine().Workspaces(0).OpenDatabase(file, False, False, "")
        SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO("R1", New Label With {.Text = "B1::100::15::Distribution"}, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)
        SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO("R2", New Label With {.Text = "B2::40::15::Distribution"}, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)

        SK_ModAdjustBillDAO.Sk_DeleteBillAdjDetailDAO("R1", SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)

        Assert.Equal("", CStr(SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO("R1", SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)))
        Assert.Equal("B2::40::15::Distribution", CStr(SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO("R2", SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db)))
        db.Close()
    End Sub

    <Fact>
    Public Sub AutomaticAdjustmentPaysTheOldestOpenBillsFirstAndSkipsCancelledOnes()
        Dim db As DAO.Database = New DAO.DBEngine().Workspaces(0).OpenDatabase(CompanyFile.Create(), False, False, "")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('10', #04/05/2026#, 5, 80, 20)")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('9', #04/05/2026#, 5, 30, 0)")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('4', #04/01/2026#, 5, 100, 100)")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid, cancel) Values ('3', #03/01/2026#, 5, 70, 0, 'Y')")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('2', #03/01/2026#, 6, 70, 0)")
        db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('12', #04/09/2026#, 5, 40, 0)")
        Dim label As New Label

        SK_ModAdjustBillDAO.Sk_AdjustBillDAO("R1", 5, #4/30/2026#, 75, label, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, db, True)

        Assert.Equal("9,10::30.00,45.00::15,15::Distribution,Distribution", label.Text)
        db.Close()
    End Sub
End Class
