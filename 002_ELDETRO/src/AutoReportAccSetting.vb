''' <summary>
''' The weekly automatic report: the sale bill copy by product, date-wise, for the seven days
''' before today, built into the given report window.
''' </summary>
Friend Class AutoReportAccSetting
    Public Sub generate(ByVal frm As Form11New, ByVal constring As String)
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim d1 As Date = Date.Today.AddDays(-7)
        Dim d2 As Date = Date.Today.AddDays(-1)
        DispRecord(DispStack, 0) = "SALE REPORT BILL COPY [DATEWISE]"
        obj.SaleReportBillCopyByProductDatewise_Main_Fast(frm, constring, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
    End Sub
End Class
