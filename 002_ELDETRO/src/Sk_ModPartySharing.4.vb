' Saves the rows of a party-sharing grid into the partyshare header table and its partysharedetail
' lines, reusing one ADODB recordset on G_Con for every query. A grid row whose column 6 holds an
' Sno edits that existing detail line and header. Any other row is attached to the party's header
' for its month; the header is created when none matches, and the row's Sno is then written back
' into column 6. On both paths the header's noitem and totalper are kept in step with the detail
' percentages. After the loop, a monthly detail save runs when Text1 holds "M", and Check3 is
' cleared.
Imports VB = Microsoft.VisualBasic

Partial Module Sk_ModPartySharing

    ''' <summary>
    ''' The form is passed as Object, so every control access is late-bound: a misspelt member fails
    ''' only at run time, and the handler below then skips it. Grid columns used are 2 share
    ''' percentage, 3 date, 4 party code, 5 msrno and 6 Sno.
    ''' </summary>
    Public Sub Sk_AcceptMsrPartySharing(ByVal SK_FrmPartySharing As Object)

        ' Resume Next continues at the statement after any failing one, so a bad date or failed
        ' query leaves variables holding earlier values instead of stopping the save.
        On Error GoTo err_Renamed
        Dim NoItem, Mno, NoofRec, L As Integer
        Dim Ssdate As String = String.Empty
        Dim Total, Msrper As Double
        Dim J, Snos As Integer
        Dim Psdate As String = String.Empty
        Dim Strno As String = String.Empty
        Dim Strcode As String = String.Empty
        Dim Msrno As String = String.Empty
        Dim K As Integer
        Dim Uniquesrno As String = String.Empty
        Dim PcodeStr As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim xTable As String = String.Empty
        Dim Sqlstr As String = String.Empty
        Dim Pmsrno As String = String.Empty
        Dim xInsert As String = String.Empty


        Rs = New ADODB.Recordset
        ' Row 0 is skipped, so data rows run from 1 to Rows - 1; a grid with only that row saves
        ' nothing.
        K = SK_FrmPartySharing.MSHFlexGrid1.Rows - 1
        For J = 1 To K
            Msrno = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 5)
            Strcode = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 4)
            Psdate = Format(CDate(SK_FrmPartySharing.MaskEdBox2.Text), "MMM yy")
            ' The month filter comes from MaskEdBox2, not from the row's own date. Both sides are
            ' formatted to month and two-digit year, so any day in that month matches. Opening a
            ' DELETE through the recordset runs it as an action query.
            Sqlstr = "Delete * From partysharedetail where msrno = (" & Val(Msrno) & ") And Partycode = (" & Val(Msrno) & ") And Format(Sdate,'MMM YY') = '" & Psdate & "'"
            Rs.Open(Sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            ' A positive Sno in column 6 marks a row already saved. Val turns a blank cell into 0,
            ' which sends it down the insert path.
            If Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 6)) > 0 Then
                L = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 6)
                Msrno = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 5)
                Strcode = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 4)
                Strno = "Select * From partysharedetail where Sno = (" & Val(L) & ") And msrno = (" & Val(Msrno) & ") And Partycode = (" & Val(Msrno) & ")"
                Rs.Open(Strno, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                NoofRec = Rs.RecordCount

                If NoofRec > 0 Then
                    ' The previous percentage is kept so the header total can be corrected by the
                    ' difference below.
                    Msrper = Rs.Fields("msrper").Value
                    Rs.Fields("msrper").Value = Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 2))

                    ' A blank date cell leaves the stored Sdate unchanged.
                    If LTrim(RTrim(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3))) <> "" Then
                        Rs.Fields("Sdate").Value = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3)
                    End If
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Rs IsNot Nothing Then
                    Rs.Close()
                End If

                xTable = "Select * From partyshare where Sno = (" & Val(L) & ")"
                Rs.Open(xTable, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                NoofRec = Rs.RecordCount
                If NoofRec > 0 Then
                    Total = Rs.Fields("totalper").Value
                    ' Replaces the old share with the new one. For example, totalper 100, old
                    ' msrper 30 and new column 2 value 40 give 100 - 30 + 40 = 110.
                    Total = Val(Total) - Val(Msrper)
                    Total = Total + Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 2))
                    Rs.Fields("totalper").Value = Val(Total)
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Rs IsNot Nothing Then
                    Rs.Close()
                End If
            Else
                Strcode = SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 4)
                ' An empty date gives an empty month string, so the lookup compares against ''.
                If SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3) <> "" Then
                    Ssdate = Format(CDate(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3)), "MMM yy")
                Else
                    Ssdate = ""
                End If

                PcodeStr = "Select * From partyshare Where pcode = (" & Val(Strcode) & ") And Format(Sdate,'MMM YY') = '" & Ssdate & "'"
                Rs.Open(PcodeStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                NoofRec = Rs.RecordCount
                If NoofRec > 0 Then
                    Snos = Rs.Fields("Sno").Value
                Else
                    Snos = 0
                End If
                If Rs IsNot Nothing Then
                    Rs.Close()
                End If
                Pmsrno = ""
                ' When no header exists for this party and month, a new Sno is taken from
                ' SK_NewMultiIntSNo. The key text "partyshare" plus that number is remembered for
                ' the cleanup step further down.
                If Val(Snos) = 0 Then
                    Snos = SK_NewMultiIntSNo("Sno", "partyshare", G_Con, Nothing, "")
                    Pmsrno = "partyshare" & Val(Snos)
                End If

                Uniquesrno = "Select * From partyshare Where Sno = (" & Val(Snos) & ")"
                Rs.Open(Uniquesrno, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                NoItem = Rs.RecordCount
                ' A new header starts with one item and this row's percentage. An existing one
                ' gains one item and adds the percentage, so 2 items at 70 plus a row of 20 become
                ' 3 at 90.
                If NoItem = 0 Then
                    Rs.AddNew()
                    Rs.Fields("Sno").Value = Val(Snos)
                    If SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3) <> "" Then
                        Rs.Fields("Sdate").Value = CDate(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3))
                    Else
                        Rs.Fields("Sdate").Value = System.DBNull.Value
                    End If
                    Rs.Fields("pcode").Value = Val(Strcode)

                    Rs.Fields("noitem").Value = 1
                    Rs.Fields("totalper").Value = Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 2))
                    Rs.Update()
                Else
                    Mno = Rs.Fields("noitem").Value
                    Total = Rs.Fields("totalper").Value
                    Mno = Val(Mno) + 1
                    Total = Val(Total) + Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 2))
                    Rs.Fields("noitem").Value = Val(Mno)
                    Rs.Fields("totalper").Value = Val(Total)
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Rs IsNot Nothing Then
                    Rs.Close()
                End If

                xInsert = "Select * From partysharedetail Where Sno = (" & Val(Snos) & ")"
                ' This query only positions the recordset on the table so AddNew can append a
                ' detail line under the header's Sno.
                Rs.Open(xInsert, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Rs.AddNew()
                Rs.Fields("Sno").Value = Val(Snos)

                If LTrim(RTrim(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3))) <> "" Then
                    Rs.Fields("Sdate").Value = CDate(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 3))
                Else
                    Rs.Fields("Sdate").Value = System.DBNull.Value
                End If

                Rs.Fields("msrper").Value = Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 2))
                Rs.Fields("partycode").Value = Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 4))
                Rs.Fields("msrno").Value = Val(SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 5))
                Rs.Update()

                If Rs IsNot Nothing Then
                    Rs.Close()
                End If

                ' Runs only when a fresh Sno was generated in this pass, deleting rows in XXX
                ' keyed by the remembered text.
                If LTrim(RTrim(Pmsrno)) <> "" Then
                    Rs.Open("Delete * From XXX Where Sno = '" & Pmsrno & "'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                ' Storing the Sno turns the row into an existing one, so saving again takes the
                ' update path instead of adding a second line.
                SK_FrmPartySharing.MSHFlexGrid1.TextMatrix(J, 6) = Val(Snos)
            End If
        Next J


        ' The grid's Tag and the MaskEdBox2 date are handed on with zero for the remaining
        ' arguments.
        If SK_FrmPartySharing.Text1.Text = "M" Then
            Sk_SaveMonthlyMgtdetail(SK_FrmPartySharing.MSHFlexGrid1.Tag, (SK_FrmPartySharing.MaskEdBox2.Text), 0, 0, 0, 0)

        End If
        SK_FrmPartySharing.Check3.CheckState = Windows.Forms.CheckState.Unchecked

        Exit Sub
err_Renamed:
        Resume Next
    End Sub

End Module
