' Checks whether the books are ready for closing and logs the form's exit. ClosingAnalys sets four
' checkboxes from queries on the shared connection G_Con. The stock box is ticked only when no
' stock row has a negative quantity. The party and company boxes are ticked when the sale or
' purchase totals give a non-null difference, and the account-wise box is ticked only when neither
' of those is. The cancel handler adds a closing marker to the shared log text, writes it to a
' time-stamped file and closes the form.
Partial Public Class pmsClosingPage3
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkCurrentstock As System.Windows.Forms.CheckBox
    Friend WithEvents chkbwoparty As System.Windows.Forms.CheckBox
    Friend WithEvents chkbwocompany As System.Windows.Forms.CheckBox
    Friend WithEvents chkacwiseclosing As System.Windows.Forms.CheckBox

    Private Sub ClosingAnalys()
        Dim RsStockCount As New ADODB.Recordset
        '------------------- current stock ---------------------------
        rjstr = "select p.pname, s.*  from stock as s left join product as p on s.pno1=p.pno1 where quantity < 0"
        RsStockCount.Open(rjstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If RsStockCount.RecordCount > 0 Then
            chkCurrentstock.Checked = False
        Else
            chkCurrentstock.Checked = True
        End If
        Dim RsSaleDiff As New ADODB.Recordset

        ' The two project types differ only in the invoice-type column name; for any other value,
        ' rjstr still holds the stock query.
        If chkasProjectType = "PMSW" Then
            rjstr = "select sum(gross) as GrossAmt, sum(paid) as PaidAmt, (sum(gross) - sum(paid)) as Diff from sale where invtype=1 "
        End If
        If chkasProjectType = "PMSR" Then
            rjstr = "select sum(gross) as GrossAmt, sum(paid) as PaidAmt, (sum(gross) - sum(paid)) as Diff from sale where invoicetype=1 "
        End If
        RsSaleDiff.Open(rjstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If RsSaleDiff.RecordCount > 0 Then
            ' An aggregate query returns one row even when no rows match, with null sums, so the
            ' null test decides the flag rather than RecordCount.
            If Not IsDBNull(RsSaleDiff("Diff").Value) Then
                chkbwoparty.Checked = True
            Else
                chkbwoparty.Checked = False
            End If
        Else
            chkbwoparty.Checked = False
        End If
        RsSaleDiff.Close()
        ' New updation
        RsSaleDiff = New ADODB.Recordset
        rjstr = "select sum(gross) as GrossAmt, sum(paid) as PaidAmt, (sum(gross) - sum(paid)) as Diff from purchase where InvoiceType=1"
        RsSaleDiff.Open(rjstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If RsSaleDiff.RecordCount > 0 Then
            If Not IsDBNull(RsSaleDiff("Diff").Value) Then
                chkbwocompany.Checked = True
            Else
                chkbwocompany.Checked = False
            End If
        Else
            chkbwocompany.Checked = False
        End If
        RsSaleDiff.Close()
        If chkbwoparty.Checked = True Or chkbwocompany.Checked = True Then
            chkacwiseclosing.Checked = False
        Else
            chkacwiseclosing.Checked = True
        End If
    End Sub


    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This lets the form still close if writing the log file raises an error.
        On Error Resume Next
        dmFileContent = dmFileContent + vbCrLf + "------------------------------------------------------------------------Close"
        ' Passing False overwrites any file with the same time-stamped name instead of appending
        ' to it.
        My.Computer.FileSystem.WriteAllText(pmsFileName + Newmdb + "_CLOSINGLOG_" + Format(Now(), "ddMMyyyyhhss") + ".txt", dmFileContent, False)
        Me.Close()

    End Sub

End Class
