Partial Public Class FrmMultiUtility
    ''' <summary>
    ''' Data Maintenance runs the data operations of the more-utilities menu in their menu order:
    ''' temporary tables are cleaned, null values and special characters are removed from the
    ''' masters, and bill series and invoice numbers are separated again (Sk_FrmChangeInvoice runs
    ''' it after numbers are changed).
    ''' </summary>
    Private Sub lbldatamtns_Click(sender As Object, e As EventArgs) Handles lbldatamtns.Click
        On Error Resume Next
        CleanTemporaryTablesToolStripMenuItem_Click(CleanTemporaryTablesToolStripMenuItem, e)
        RemoveNullValuesToolStripMenuItem_Click(RemoveNullValuesToolStripMenuItem, e)
        RemoveSpecialCharectersToolStripMenuItem_Click(RemoveSpecialCharectersToolStripMenuItem, e)
        MakeSeriesAndInvNoSeparateToolStripMenuItem_Click(MakeSeriesAndInvNoSeparateToolStripMenuItem, e)
    End Sub
End Class
