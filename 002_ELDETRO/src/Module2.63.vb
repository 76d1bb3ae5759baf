' Builds an on-screen expense report for a chosen date range in a form's MSHFlexGrid, using
' voucher detail rows from the Access database. ExpenseReport gets the range into the shared
' cdt1/cdt2 through Get_Dialog and queries voucherdetail. For each row it looks up the party name
' in Mytable3 and the voucher header in mytable11, seeking on indexes it sets first. Debit and
' credit amounts are summed into a highlighted total row, and the run is recorded with
' PmsUtl.WriteUserlog.
Imports ADODB
Imports System.Windows.Forms.VisualStyles
Imports System.Web
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop.Access.Dao
Imports PmsGuidSourceNet4v2.PmsGuidSource
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports ICSharpCode.SharpZipLib.Zip

Partial Module Module2


    Sub ExpenseReport(ByVal myform)
        ' Any failing statement, such as a null field or a failed seek, is skipped and execution
        ' continues with the next line, so the report still fills as far as it can.
        On Error Resume Next
        Dim i, j, st, u As Integer
        ' Both Seek calls in the row loop need these indexes set beforehand: Mytable3 is searched
        ' by pcode and mytable11 by mno.
        Mytable3.Index = "party1"
        mytable11.Index = "voucher1"
        Dim a
        Dim b(10) As String
        Dim fromdt, todt As String
        Dim totaldramount As Double
        Dim totalcramount As Double
        If UseReportDateUniv = False Then
            i = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            ' A dialog result of 5 cancels the report before the form is shown.
            If i = 5 Then
                Exit Sub
            End If
        Else
            ' When the shared report dates are in use, the dialog appears only if either date is
            ' invalid or holds the bare midnight value, and its result is not checked.
            If IsDate(cdt1) = False Or cdt1 = "12:00:00 AM" Or (IsDate(cdt2) = False Or cdt2 = "12:00:00 AM") Then
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            End If
        End If

        fromdt = Format(cdt1, "MM/dd/yyyy")
        todt = Format(cdt2, "MM/dd/yyyy")
        myform.Label3.Font = New System.Drawing.Font(myform.Label3.Font.name.ToString(), CSng(myform.Label3.Font.size), System.Drawing.FontStyle.Bold)
        myform.Text = "| Expense Report |"
        myform.Label3.Text = "Expense Report " & Format(cdt1, "long date") & " To : " & Format(cdt2, "long date")
        myform.Show()
        If myform.MSHFlexGrid1.Visible = False Then
            myform.MSHFlexGrid1.Visible = True
        End If

        ' The literal takes characters 4-5, 1-2 and 7-10 of each date, so a dd/MM/yyyy value
        ' becomes the #MM-dd-yyyy# order that Access SQL expects. Rows are sorted by date, then
        ' numerically by mno.
        mytemp = Db.OpenRecordset("select voucherdetail.* from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [mdate],val(mno)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim RecordCount As Integer = 0
        If mytemp.RecordCount > 0 Then
            mytemp.MoveFirst()
            ' This walks the records to count them, because a DAO dynaset's RecordCount only
            ' reflects the rows visited so far. The cursor is rewound afterwards.
            Do While mytemp.EOF = False
                RecordCount = RecordCount + 1
                mytemp.MoveNext()
            Loop
        End If
        st = RecordCount + 4
        u = 7
        myform.MSHFlexGrid1.FixedRows = 1
        myform.MSHFlexGrid1.Rows = 2
        myform.MSHFlexGrid1.set_Cols(u)
        myform.MSHFlexGrid1.FixedCols = 0
        If mytemp.RecordCount > 0 Then
            mytemp.MoveFirst()
        End If
        b(1) = "Date"
        b(2) = "Particulars"
        b(3) = "M No"
        b(4) = "Debit"
        b(5) = "Credit"
        b(6) = "Narration"
        b(7) = "DD/CH Details"
        With myform
            ' b(1) to b(7) fill header columns 0 to 6.
            For i = 0 To u - 1
                .MSHFlexGrid1.set_TextMatrix(0, i, b(i + 1))
                .MSHFlexGrid1.set_ColWidth(i, 1500)
            Next
            .MSHFlexGrid1.set_ColWidth(1, 3000)
            .MSHFlexGrid1.set_ColWidth(5, 3000)
            .MSHFlexGrid1.set_ColWidth(6, 4000)
            ' In MSHFlexGrid, alignment 1 is left-centre and 7 is right-centre, so only the Debit
            ' and Credit columns are right-aligned.
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignment(3, 7)
            .MSHFlexGrid1.set_ColAlignment(4, 7)
            .MSHFlexGrid1.set_ColAlignment(5, 1)
            .MSHFlexGrid1.set_ColAlignment(6, 1)
        End With

        j = 1
        Do While mytemp.EOF = False
            myform.MSHFlexGrid1.set_TextMatrix(j, 0, Format(mytemp.Fields("mdate").Value, "dd/MM/yyyy"))
            Mytable3.Seek("=", mytemp.Fields("pcode").Value)
            If Mytable3.NoMatch = False Then
                myform.MSHFlexGrid1.set_TextMatrix(j, 1, Mytable3.Fields("pname").Value)
            End If
            myform.MSHFlexGrid1.set_TextMatrix(j, 2, "VHR-" & LTrim(RTrim(mytemp.Fields("mno").Value)))

            ' Rows whose acctype is neither "Dr" nor "Cr" leave both amount columns blank and add
            ' to neither total.
            If mytemp.Fields("acctype").Value = "Dr" Then
                myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(mytemp.Fields("dramount").Value, "########0.00"))
                ' The formatted string is converted back to Double, so each amount is rounded to
                ' two decimals before it is summed.
                totaldramount = totaldramount + Format(mytemp.Fields("dramount").Value, "##########0.00")
            ElseIf mytemp.Fields("acctype").Value = "Cr" Then
                myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(mytemp.Fields("cramount").Value, "########0.00"))
                totalcramount = totalcramount + Format(mytemp.Fields("cramount").Value, "##########0.00")
            End If
            mytable11.Seek("=", mytemp.Fields("mno").Value)
            If mytable11.NoMatch = False Then
                myform.MSHFlexGrid1.set_TextMatrix(j, 5, mytable11.Fields("narration").Value)

                ' Mode "C" shows no instrument details. Any other mode shows the number, date,
                ' payee and bank.
                If mytable11.Fields("mop").Value <> "C" Then
                    myform.MSHFlexGrid1.set_TextMatrix(j, 6, "No.:" & LTrim(RTrim(mytable11.Fields("mopno").Value)) & " Dt." & Format(mytable11.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(mytable11.Fields("moppay").Value)) & ", " & LTrim(RTrim(mytable11.Fields("mopbank").Value)))
                End If
            End If
            mytemp.MoveNext()
            j = j + 1
            ' Each record adds one row, so after the loop row j is an extra empty row. For
            ' example, 3 records fill rows 1 to 3, leaving row 4 blank.
            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Loop
        ' Only column 0 of the blank row is shaded. The totals go on the next row.
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        j = j + 1
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(j, 1, "Total : ")
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(totaldramount, "#########0.00"))

        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(totalcramount, "#########0.00"))

        ' The first 200 characters of the title label are logged together with the form caption.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), CStr(a), LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub
End Module
