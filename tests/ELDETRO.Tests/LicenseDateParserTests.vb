Imports ELDETRO

' pmsValidationOfLicense reads the licence's valid-until date through LicenseDateParser; blank or bad text counts as expired.
Public Class LicenseDateParserTests
    <Fact>
    Public Sub ADateValidBothWaysIsReadDayFirst()
        Dim parsed As Date
        Assert.True(TryParseLicenseDateValue("03/04/2027", parsed))
        Assert.Equal(New Date(2027, 4, 3), parsed)
    End Sub

    <Fact>
    Public Sub BlankOrUnreadableTextIsNoDate()
        Dim parsed As Date
        Assert.False(TryParseLicenseDateValue("   ", parsed))
        Assert.False(TryParseLicenseDateValue("not a date", parsed))
    End Sub
End Class
