' Builds the selection step for an expenses report: it settles a date range, lists every party
' debited in vouchers, journals or multi-journals within it, and shows them in SK_FrmCusparty
' through Sk_LoadCusparty. After that form returns, the chosen codes and option flags are read
' from its grids and check box, the form is closed, and the values go to either the Dr or the Cr
' report routine. The date range lives in the shared pms.cdt1 and pms.cdt2.
Imports ADODB
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Partial Module Module2


    Public Sub as_ExpencesReport_Main_220911(ByVal myform)
        ' With On Error Resume Next, a failing step is passed over and the next line runs.
        On Error Resume Next

        Dim cdt1, cdt2
        With myform
            .Label3.Text = ""
            ' Without the shared report date, the range dialog always runs. A result of 5 ends the
            ' procedure before any query is built.
            If pms.UseReportDateUniv = False Then
                Dim holdkeyno As Integer = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                If holdkeyno = 5 Then Exit Sub
            Else
                ' With the shared date, the dialog runs only when either stored date is not a date
                ' or is the bare midnight string. Its result is not checked.
                If IsDate(pms.cdt1) = False Or pms.cdt1 = "12:00:00 AM" Or IsDate(pms.cdt2) = False Or pms.cdt2 = "12:00:00 AM" Then
                    Dim holdkeyno As Integer = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                End If
            End If
            cdt1 = Format(pms.cdt1, "MM/dd/yyyy")
            cdt2 = Format(pms.cdt2, "MM/dd/yyyy")

            Dim str As String = String.Empty
            Dim str1 As String = String.Empty
            Dim str2 As String = String.Empty
            Dim str3 As String = String.Empty
            Dim str4 As String = String.Empty
            Dim str5 As String = String.Empty
            Dim str6 As String = String.Empty
            Dim str7 As String = String.Empty
            Dim str8 As String = String.Empty
            Dim str9 As String = String.Empty
            Dim str10 As String = String.Empty
            Dim str11 As String = String.Empty
            Dim str12 As String = String.Empty
            Dim str13 As String = String.Empty
            Dim str14 As String = String.Empty
            Dim str15 As String = String.Empty
            ' The date bounds are written as #MM/dd/yyyy# literals, and BETWEEN includes both
            ' ends. Only Dr detail lines qualify.
            str = "SELECT DISTINCT party.pname, party.pcode FROM ((voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) INNER JOIN party ON voucherdetail.pcode = party.pcode) WHERE (voucherdetail.acctype = 'Dr') AND (voucher.mdate BETWEEN #" + Format(pms.cdt1, "MM/dd/yyyy") + "# AND #" + Format(pms.cdt2, "MM/dd/yyyy") + "#)"
            str1 = "SELECT DISTINCT party.pname, party.pcode FROM ((journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) INNER JOIN party ON journaldetail.pcode = party.pcode) WHERE (journaldetail.acctype = 'Dr') AND (journal.mdate BETWEEN #" + Format(pms.cdt1, "MM/dd/yyyy") + "# AND #" + Format(pms.cdt2, "MM/dd/yyyy") + "#)"
            str2 = "SELECT DISTINCT party.pname, party.pcode FROM ((Mjournal INNER JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) INNER JOIN party ON Mjournaldetail.pcode = party.pcode) WHERE (Mjournaldetail.acctype = 'Dr') AND (Mjournal.mdate BETWEEN #" + Format(pms.cdt1, "MM/dd/yyyy") + "# AND #" + Format(pms.cdt2, "MM/dd/yyyy") + "#)"
            ' UNION drops parties that appear in more than one of the three sources, so each
            ' name/code pair is listed once, sorted by name.
            str3 = "select pname,pcode from (" + str + " union " + str1 + " union " + str2 + ") order by pname"
            str4 = str3
            str5 = "ACCOUNT NAME,CODE"
            str6 = "3600"
            str7 = "0"
            str8 = "|SL|INCLUDE VOUCHER,INCLUDE JOURNAL,INCLUDE MULTI VOUCHER"
            str9 = ""
            str10 = "3600"
            str11 = "0"
            str12 = "SHOW DR & CR BOTH"
            str13 = ""
            str14 = "3600"
            str15 = "0"
            ' This shows the selection form. Its grids and check box are read afterwards, so the
            ' form is closed only once they have been read.
            Sk_LoadCusparty(str4, 0, str5, str6, str7, 1, pms.G_Con, 0, "", "Group by Account Name", str8, 1, str9, str10, str11, 1, Nothing, str12, 1, str13, str14, str15, 1, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            Dim as_tmp As String = String.Empty
            Dim as_tmp1 As String = String.Empty
            Dim as_tmp2 As Boolean = False
            Dim as_tmp3 As Boolean = False
            ' Column 3 of the chosen rows is joined with commas. An empty result means nothing was
            ' picked, so the form closes and no report runs.
            as_tmp = MR_GetItemFromGridCustomeDelimetion_060318(SK_FrmCusparty.MSHFlexGrid1, 3, ",")
            If as_tmp = "" Then
                SK_FrmCusparty.Close()
                Exit Sub
            End If

            ' Rows 1 to 3 of MSHFlexGrid2 each add their own number when their cell is 1. For
            ' example, rows 1 and 3 set give "1,3".
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then
                If as_tmp1 = "" Then
                    as_tmp1 = "1"
                Else
                    as_tmp1 = as_tmp1 + "," + "1"
                End If
            End If
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then
                If as_tmp1 = "" Then
                    as_tmp1 = "2"
                Else
                    as_tmp1 = as_tmp1 + "," + "2"
                End If
            End If
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(3, 1) = 1 Then
                If as_tmp1 = "" Then
                    as_tmp1 = "3"
                Else
                    as_tmp1 = as_tmp1 + "," + "3"
                End If
            End If
            If SK_FrmCusparty.Check1.Checked = True Then
                as_tmp2 = True
            End If

            ' A 1 in row 1 of MSHFlexGrid3 sends the selection to the Cr routine. Otherwise it
            ' goes to the Dr routine.
            If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then
                as_tmp3 = True

            End If
            ' The form is closed after every value has been copied out of its controls.
            SK_FrmCusparty.Close()

            If as_tmp3 = False Then
                as_ExpencesReport_DR_220911((myform), as_tmp, as_tmp1, as_tmp2)
            Else
                as_ExpencesReport_CR_081011((myform), as_tmp, as_tmp1, as_tmp2)
            End If
        End With
    End Sub
End Module
