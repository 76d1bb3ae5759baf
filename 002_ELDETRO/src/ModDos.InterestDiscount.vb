' Stand-in for the lost InterestDiscountPrint4444 (ModDos.2, the interest-discount block of the printed bill,
' switched on by distributionparameter.interestdiscountbillprint). Nothing in the repository says what the
' block lists, so it prints no lines and returns 0, the count the caller reads.
Partial Module ModDos
    Public Function InterestDiscountPrint4444(ByVal Pcode As Object, ByVal InvNo As Object, ByVal InvDate As Object, ByVal Gross As Object) As Integer
        Return 0
    End Function
End Module
