Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Friend Class Form305

    ''' <summary>
    ''' Fills the head-quarter list with "districtname   districtno" (the text selectHQtr and the
    ''' save read back), in name order; it is rebuilt only when the district count changed, or
    ''' always when Refill is set.
    ''' </summary>
    Private Sub Binddistrictname(ByVal frm As Form305, ByVal Refill As Boolean)
        On Error Resume Next
        Dim dt As DataTable = pmsFillDataTable("Select districtname, districtno from district order by districtname Asc", G_Con.ConnectionString)
        If Not Refill AndAlso frm.Combo7.Items.Count = dt.Rows.Count Then Exit Sub
        frm.Combo7.Items.Clear()
        For Each r As DataRow In dt.Rows
            frm.Combo7.Items.Add(r("districtname").ToString.Trim + "   " + r("districtno").ToString.Trim)
        Next
    End Sub

    ''' <summary>
    ''' 1 when the product in hand (Text80) was already given to the chosen party (Combo2, code
    ''' after the last space) on a sample of the same date (Text6), else 0.
    ''' </summary>
    Private Function dmLockSameProductSelectionForSameDate(ByVal frm As Form305) As Integer
        On Error Resume Next
        Dim partyText As String = frm.Combo2.Text.Trim
        If partyText = "" Or Val(frm.Text80.Text) = 0 Or Not IsDate(frm.Text6.Text) Then Return 0
        Dim cmd As New OleDbCommand("select count(*) from sample inner join sampledetail on sample.invno = sampledetail.invno where sample.pcode = ? and sample.invdate = ? and sampledetail.pno1 = ?", G_OleCon)
        cmd.Parameters.AddWithValue("pcode", Val(partyText.Substring(partyText.LastIndexOf(" ") + 1)))
        cmd.Parameters.AddWithValue("invdate", CDate(frm.Text6.Text).Date)
        cmd.Parameters.AddWithValue("pno1", Val(frm.Text80.Text))
        Return If(Val(cmd.ExecuteScalar()) > 0, 1, 0)
    End Function
End Class
