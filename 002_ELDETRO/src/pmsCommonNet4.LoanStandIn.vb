' Stands in for the maker's loan and club module (loan allotment, interest raise, club interest,
' closer, penalty and their registers), which is not in the repository: no tables or logic of it
' exist here, so each entry only tells the user that the module is not part of this build.
Namespace Global.pmsCommonNet4

    Partial Public Class xmlUtility

        Public Sub pmsLoanClub(ByVal conStr As String, ByVal frm As Object)
            LoanModuleMissing()
        End Sub

        Public Sub pmsOpenCreateLoanAllotment(ByVal conStr As String, ByVal frm As Object)
            LoanModuleMissing()
        End Sub

        Public Sub pmsOpenLoanInterestRaiser(ByVal conStr As String, ByVal frm As Object)
            LoanModuleMissing()
        End Sub

        Public Sub pmsOpenLoanCloser(ByVal conStr As String, ByVal frm As Object)
            LoanModuleMissing()
        End Sub

        Public Sub pmsOpenLoanPanaltity(ByVal conStr As String, ByVal frm As Object)
            LoanModuleMissing()
        End Sub

        Friend Shared Sub LoanModuleMissing()
            MsgBox("The Loan / Club module is not part of this build.", MsgBoxStyle.Information)
        End Sub

    End Class

End Namespace

Module pmsLoanRegisterStandIn

    Sub pmsLoanAllotmentRegisterPreview()
        Global.pmsCommonNet4.xmlUtility.LoanModuleMissing()
    End Sub

    Sub pmsLoanInterestGenerateRegisterPreview()
        Global.pmsCommonNet4.xmlUtility.LoanModuleMissing()
    End Sub

    Sub pmsClubInterestPrincipalRegisterPreview()
        Global.pmsCommonNet4.xmlUtility.LoanModuleMissing()
    End Sub

    Sub pmsLoanCloseRegisterPreview()
        Global.pmsCommonNet4.xmlUtility.LoanModuleMissing()
    End Sub

    Sub pmsLoanProfitReportPreview()
        Global.pmsCommonNet4.xmlUtility.LoanModuleMissing()
    End Sub

End Module
