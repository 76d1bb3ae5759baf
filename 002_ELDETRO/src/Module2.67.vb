' Reads adjustment records and voucher or journal credit lines through ADODB queries on the shared
' G_Con connection, and turns them into delimited strings or flex-grid rows. Two private helpers
' look up adjustvalue rows for a source number and type. One follows each row to its purchase,
' transfer-in or opening-balance record and builds five parallel lists; the other lists only the
' adjusted amounts. A public routine appends a voucher's party credit lines to a grid and returns
' their total, and another joins one grid column with a chosen delimiter. Every routine uses On
' Error Resume Next, so a failure yields partial or empty output instead of an exception.
Imports ADODB
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Math
Imports System.ServiceProcess
Imports System.Security
Imports System.Management
Imports pmsGstValidationDll.pmsGstValidationDll

Partial Module Module2

    ''' <summary>
    ''' Returns five comma lists (numbers, invoice numbers, dates, invoice dates, amounts), each
    ''' followed by "|PMS|". For example, two purchase rows give "PUR-5,PUR-7|PMS|A1,A2|PMS|...".
    ''' The result is empty when no adjustvalue row matches.
    ''' </summary>
    Private Function AS_GetTableDetails_220911(ByVal fromno As String, ByVal tp As Integer) As String
        On Error Resume Next
        Dim S As String = String.Empty
        Dim tmpList As String = String.Empty
        ' Single quotes in fromno are doubled before it goes into the SQL text, while tp is
        ' appended as a number.
        S = "Select tono,totype from adjustvalue where fromno='" & Replace(fromno, "'", "''") & "' and type =" & tp
        Dim Rs As New ADODB.Recordset, RSData As New ADODB.Recordset
        Rs.Open(S, G_Con, 3, -1)
        Dim vno As String = String.Empty
        Dim vnoclause As String = String.Empty
        Dim tnno As String = String.Empty
        Dim adt As String = String.Empty
        Dim dd As String = String.Empty
        Dim xm As String = String.Empty
        If Rs.RecordCount > 0 Then
            Do While Not Rs.EOF
                S = ""
                ' A row with a null or empty tono jumps to spr, which only advances the outer
                ' cursor, so it adds nothing to any list.
                If IsDBNull(Rs.Fields("tono").Value) Then GoTo spr
                If Rs.Fields("tono").Value = "" Then GoTo spr
                ' totype is compared upper-cased, and only PURCHASE, TRANSFERIN and OPENING build
                ' a query. The prefixes PUR-, TIN- and OP- mark which table each number came from.
                If UCase(Rs.Fields("totype").Value) = "PURCHASE" Then
                    S = "select 'PUR-'+sno AS sno,invno as invno, format(sdate,'dd/MM/yy') as sdate,format(invdate,'dd/MM/yy') as invdate,invamt " &
                    "from purchase where sno='" & Replace(Rs.Fields("tono").Value, "'", "''") & "'"
                ElseIf UCase(Rs.Fields("totype").Value) = "TRANSFERIN" Then
                    S = "select 'TIN-'+sno as sno,invno as invno, format(sdate,'dd/MM/yy') as sdate, format(invdate,'dd/MM/yy') as invdate,invamt " &
                    "from transferin where sno='" & Replace(Rs.Fields("tono").Value, "'", "''") & "'"
                ElseIf UCase(Rs.Fields("totype").Value) = "OPENING" Then
                    ' Opening balances have no invoice number or date, so they add an empty
                    ' invoice-number entry and use cramount as the amount.
                    S = "select 'OP-'+no1 as sno,'' as invno, format([date],'dd/MM/yy') as sdate,'' as invdate,cramount as invamt " &
                    "from openingbalance where no1='" & Replace(Rs.Fields("tono").Value, "'", "''") & "'"
                End If
                RSData.Open(S, G_Con, 3, -1)
                If RSData.RecordCount > 0 Then
                    Do While Not RSData.EOF
                        If tnno = "" Then
                            tnno = IIf(IsDBNull(RSData.Fields("sno").Value), "", RSData.Fields("sno").Value)
                        Else
                            tnno = tnno & "," & IIf(IsDBNull(RSData.Fields("sno").Value), "", RSData.Fields("sno").Value)
                        End If
                        If vnoclause = "" Then
                            vnoclause = IIf(IsDBNull(RSData.Fields("invno").Value), "", RSData.Fields("invno").Value)
                        Else
                            vnoclause = vnoclause & "," & IIf(IsDBNull(RSData.Fields("invno").Value), "", RSData.Fields("invno").Value)
                        End If
                        ' The number, invoice-number and amount lists get one entry per row. The
                        ' two date lists skip null or empty values, so their positions can fall
                        ' out of step with the other lists.
                        If IsDBNull(RSData.Fields("sdate").Value) Then GoTo dt
                        If RSData.Fields("sdate").Value = "" Then GoTo dt
                        If dd = "" Then
                            dd = Format(RSData.Fields("sdate").Value, "dd/MM/yy")
                        Else
                            dd = dd & "," & Format(RSData.Fields("sdate").Value, "dd/MM/yy")
                        End If
dt:
                        If IsDBNull(RSData.Fields("invdate").Value) Then GoTo dt1
                        If RSData.Fields("invdate").Value = "" Then GoTo dt1
                        If xm = "" Then
                            xm = Format(RSData.Fields("invdate").Value, "dd/MM/yy")
                        Else
                            xm = xm & "," & Format(RSData.Fields("invdate").Value, "dd/MM/yy")
                        End If
dt1:
                        If adt = "" Then
                            ' A null amount is written as "0.00" to keep one amount entry per row.
                            adt = IIf(IsDBNull(RSData.Fields("invamt").Value), "0.00", Format(RSData.Fields("invamt").Value, "#0.00"))
                        Else
                            adt = adt & "," & IIf(IsDBNull(RSData.Fields("invamt").Value), "0.00", Format(RSData.Fields("invamt").Value, "#0.00"))
                        End If
                        RSData.MoveNext()
                    Loop
                End If
                ' RSData is closed after each adjustment row so the same object can be reopened
                ' for the next tono.
                RSData.Close()
spr:
                Rs.MoveNext()
            Loop
            ' The combined string is only built when the first query returned rows. Otherwise
            ' tmpList stays empty.
            tmpList = tnno & "|PMS|" & vnoclause & "|PMS|" & dd & "|PMS|" & xm & "|PMS|" & adt & "|PMS|"
        End If
        Return tmpList
    End Function

    ''' <summary>
    ''' Returns the amount of each matching adjustvalue row as "#0.00" joined by commas, in
    ''' recordset order. For example, 150 and 20.5 give "150.00,20.50", and no match gives an empty
    ''' string.
    ''' </summary>
    Private Function AS_GetAdjustedAmount_300911(ByVal fromno As String, ByVal tp As Integer) As String
        On Error Resume Next
        Dim S As String = String.Empty
        Dim tmpList As String = String.Empty
        S = "Select tono,totype,amount from adjustvalue where fromno='" & Replace(fromno, "'", "''") & "' and type=" & tp
        Dim Rs As New ADODB.Recordset
        Rs.Open(S, G_Con, 3, -1)
        Dim vno As String = String.Empty
        Dim vnoclause As String = String.Empty
        Dim tnno As String = String.Empty
        Dim adt As String = String.Empty
        Dim dd As String = String.Empty
        Dim xm As String = String.Empty
        If Rs.RecordCount > 0 Then
            Do While Not Rs.EOF
                If tmpList = "" Then
                    tmpList = Format(Rs.Fields("amount").Value, "#0.00")
                Else
                    tmpList = tmpList & "," & Format(Rs.Fields("amount").Value, "#0.00")
                End If
                Rs.MoveNext()
            Loop
        End If
        Rs.Close()
        Return tmpList
    End Function

    ''' <summary>
    ''' Tag picks the source: 4 voucher, 21 journal, 12 mjournal. Only detail lines with cramount
    ''' above zero are read. Each line adds a grid row with the party name in column 1 ("BLANK" when
    ''' null), Id in column 2 and the amount in column 4. The return value is the sum of the
    ''' amounts, so lines of 100 and 50.25 add two rows and return 150.25.
    ''' </summary>
    Public Function AS_AddCRAmount_081011(ByVal mno As String, ByVal Id As String, ByVal grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal Tag As Integer) As Double
        On Error Resume Next
        Dim tramount As Double = 0
        Dim S As String = String.Empty
        If Tag = 4 Then
            S = "SELECT  party.pname, voucherdetail.cramount " & _
                "FROM ((voucher LEFT OUTER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) LEFT OUTER JOIN party ON voucherdetail.pcode = party.pcode) " & _
                "WHERE (voucher.mno = '" & Replace(mno, "'", "''") & "') AND (voucherdetail.cramount > 0)"
        ElseIf Tag = 21 Then
            S = "SELECT  party.pname, journaldetail.cramount " & _
               "FROM ((journal LEFT OUTER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT OUTER JOIN party ON journaldetail.pcode = party.pcode) " & _
               "WHERE (journal.mno = '" & Replace(mno, "'", "''") & "') AND (journaldetail.cramount > 0)"
        ElseIf Tag = 12 Then
            S = "SELECT  party.pname, mjournaldetail.cramount " & _
               "FROM ((mjournal LEFT OUTER JOIN mjournaldetail ON mjournal.mno = mjournaldetail.mno) LEFT OUTER JOIN party ON mjournaldetail.pcode = party.pcode) " & _
               "WHERE (mjournal.mno = '" & Replace(mno, "'", "''") & "') AND (mjournaldetail.cramount > 0)"
        End If
        Dim rscn As New ADODB.Recordset
        rscn.Open(S, G_Con, 3, -1)
        If rscn.RecordCount > 0 Then
            Do While Not rscn.EOF
                With grid
                    ' The grid grows before writing, so .Rows - 1 addresses the row just added.
                    .Rows = .Rows + 1
                    .set_TextMatrix(.Rows - 1, 1, IIf(IsDBNull(rscn.Fields("pname").Value) = True, "BLANK", rscn.Fields("pname").Value))
                    .set_TextMatrix(.Rows - 1, 2, Id)
                    .set_TextMatrix(.Rows - 1, 4, Format(rscn.Fields("cramount").Value, "#0.00"))
                    tramount = tramount + rscn.Fields("cramount").Value
                End With
                rscn.MoveNext()
            Loop
        End If
        rscn.Close()
        Return tramount
    End Function

    ''' <summary>
    ''' Joins trimmed text from column col, starting at row 1 so the header row is skipped. If any
    ''' row has 1 in column 1, only those rows count. For example, flags 1, 0, 1 over values A, B, C
    ''' with ";" give "A;C".
    ''' </summary>
    Public Function MR_GetItemFromGridCustomeDelimetion_060318( _
    ByRef GridName As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, _
    ByRef col As Short, _
    ByRef Delimeter As String _
    ) As String
        On Error Resume Next
        Dim j As Object, flag As Object = False
        Dim tmp As String = String.Empty
        ' The first pass only checks whether any row is flagged, which decides which of the two
        ' loops below runs.
        For j = 1 To GridName.Rows - 1
            If Val(GridName.get_TextMatrix(j, 1)) = 1 Then
                flag = True
                Exit For
            End If
        Next
        ' With no flagged rows, every data row is joined. Because an empty tmp means "no delimiter
        ' yet", leading empty cells are dropped rather than leaving a leading delimiter.
        If flag = False Then
            For j = 1 To GridName.Rows - 1
                If tmp = "" Then
                    tmp = Trim(GridName.get_TextMatrix(j, col))
                Else
                    tmp = tmp & Delimeter & Trim(GridName.get_TextMatrix(j, col))
                End If
            Next
        Else
            For j = 1 To GridName.Rows - 1
                If Val(GridName.get_TextMatrix(j, 1)) = 1 Then
                    If tmp = "" Then
                        tmp = Trim(GridName.get_TextMatrix(j, col))
                    Else
                        tmp = tmp & Delimeter & Trim(GridName.get_TextMatrix(j, col))
                    End If
                End If
            Next

        End If
        Return tmp
    End Function

End Module
