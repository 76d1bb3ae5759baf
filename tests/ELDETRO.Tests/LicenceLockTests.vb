Imports System.Reflection
Imports ELDETRO

' Start (MDIFormNew.pmsValidationOfLicense): an unregistered site runs a demo from the date in company.rdlog
' (as login writes it); past its 90 days sale, transfer and pack entry are locked, and the sale screen cannot save.
Public Class LicenceLockTests
    <Fact>
    Public Sub SaleEntryIsLockedOnlyAfterTheNinetiethDemoDay()
        Dim validate = GetType(MDIFormNew).GetMethod("pmsValidationOfLicense", BindingFlags.NonPublic Or BindingFlags.Instance)
        CompanyFile.Open(CompanyFile.Create())
        asMdlXML.RegistrationNo = ""
        pms.G_Con.Execute("Insert Into company (name) Values ('Main Branch')")
        Dim mdi As New MDIFormNew
        Dim locks As New List(Of Short)
        For Each daysAgo In {90, 91}
            Dim seed = New PmsGuidSourceNet4.Encrypt().encryption(Format(Now.AddDays(-daysAgo), "ddMMyyyy hhMMss00"))
            pms.G_Con.Execute("Update company Set rdlog = '" & seed & "'")
            pmsLockSALEEntry_Reg = 0
            validate.Invoke(mdi, Nothing)
            locks.Add(pmsLockSALEEntry_Reg)
        Next
        Assert.Equal({0S, 1S}, locks)
        Assert.True(pmsLicenseExpired)
        Assert.Equal(1S, pmsLockTOUTEntry_Reg)
        ' The sale screen then refuses to save: Accept, Accept & Print and Q Print are off.
        Dim sale As New Form3
        asLockSale_Reg(sale)
        Assert.False(sale.Command2.Enabled Or sale.Command4.Enabled Or sale.Command18.Enabled)
    End Sub
End Class
