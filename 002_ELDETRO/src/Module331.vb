' Manages committee records: each is a header row in the commttno-keyed table behind Mytable331
' plus detail rows in commttdetail, and all of it is edited through a form passed in by the
' caller. The shared mode Menu331 decides what CommittAdd does: 101 adds a header with a new
' number, 102 edits the header found by number, and 103 deletes it. CommittEditRead picks 102 when
' the typed number exists and 101 when it does not. It loads the header, the names it points to
' and the detail rows into the form's grid. CommittAdd writes them back, replacing every detail
' row.
Imports Microsoft.Office.Interop.Access.Dao

Module Module331
    Public Sub CommittLoad(ByVal Form331 As Object)
        ' With errors resumed, any statement that fails is skipped and the routine carries on with
        ' the fields it has already set.
        On Error Resume Next
        If Menu331 = 101 Then
            Form331.Text101.Focus()
            ' The next number is the last record's commttno plus one: if the last record holds 57,
            ' Text1 shows 58, and an empty table starts at 1.
            If Mytable331.RecordCount > 0 Then
                Mytable331.MoveLast()
                Form331.Text1.Text = Mytable331.Fields("commttno").Value + 1
            Else
                Form331.Text1.Text = "1"
            End If
            Form331.Command1.Text = "&Accept"
        ElseIf Menu331 = 102 Or Menu331 = 103 Then
            Form331.Text1.Visible = True
            If Mytable331.RecordCount > 0 Then
                Mytable331.MoveLast()
                Form331.Text1.Text = Mytable331.Fields("commttno").Value + 1
            Else
                Form331.Text1.Text = "1"
            End If
        End If
        Form331.Show()
        Form331.Text101.Focus()
        ' The mask is removed before the text is emptied, then put back, so neither assignment is
        ' checked against a mask that the text does not fit.
        Form331.Text101.Mask = ""
        Form331.Text101.Text = ""
        Form331.Text101.Mask = "##/##/####"
        ' The dd/MM/yyyy date fills the ##/##/#### mask exactly, for example 05/03/2024.
        Form331.Text101.Text = Format(Today, "dd/MM/yyyy")
        Form331.Text11.Text = "Distribution"
        ' CommittClear resets the date box again along with the other inputs and empties the grid,
        ' leaving the form ready for a new entry.
        CommittClear(Form331)
    End Sub
    Sub CommittAdd(ByVal Form331 As Object)
        On Error Resume Next
        Dim Commttamt As Double
        Dim Outstdgamt As Double, Paidamt As Double, Invamt As Double
        Dim Invdate As Date
        Dim Invno As String = String.Empty
        Dim Invtype As String = String.Empty
        Dim Dno, N As Integer
        Dim Ddate As String = String.Empty
        Dim Dstrq As String = String.Empty
        Dim SQL As String = String.Empty
        ' Seek matches against the current index, so commtt1 must be selected before the number
        ' lookups below.
        Mytable331.Index = "commtt1"
        Dim T As Integer
        Dim R As Integer = 1
        If Menu331 = 101 Then
            ' Val reads the leading digits of Text1, so "12a" gives 12 and an empty box gives 0.
            T = Val(Form331.Text1.Text)
            If Mytable331.RecordCount > 0 Then Mytable331.MoveLast()
            Mytable331.AddNew()
            Mytable331.Fields("commttno").Value = T
        ElseIf Menu331 = 102 Then
            T = Val(Form331.Text1.Text)
            ' In modify mode the header must already exist; Edit opens its buffer so the field
            ' assignments below change it in place.
            Mytable331.Seek("=", T)
            If Mytable331.NoMatch = False Then Mytable331.Edit() Else
        ElseIf Menu331 = 103 Then
            T = Val(Form331.Text1.Text)
            Mytable331.Seek("=", T)
            If Mytable331.NoMatch = False Then
                Mytable331.Delete()
                Mytable331.Update()

                ' Deleting a header also removes all detail rows with the same commttno.
                SQL = "delete * from commttdetail where commttno=" + T.ToString.Trim
                Db.Execute(SQL)
            Else
                MsgBox("Invalid Entry")
            End If
        End If
        If Form331.Text101.Text = "" Then
            Mytable331.Fields("commttdate").Value = System.DBNull.Value
        Else
            ' The masked date is parsed with CDate and stored back as dd/MM/yyyy text.
            Mytable331.Fields("commttdate").Value = Format(CDate(Form331.Text101.Text), "dd/MM/yyyy")
        End If
        Dno = Val(Form331.Text41.Text)
        Mytable331.Fields("headqtr").Value = Dno
        Dstrq = Form331.Text9.ToString.Trim
        Mytable331.Fields("noofitem").Value = Val(Form331.Text7.Text)
        ' The amount is stored with two decimals, so 1234.5 is written as 1234.50.
        Mytable331.Fields("amount").Value = Format(Val(Form331.Text8.Text), "########0.00")
        'Store remark in char(80)
        Dim rkremark As String = String.Empty
        Dim temprk As String = String.Empty
        Dim strSplit() As String
        ' When multiline remarks are on, remarks keeps at most 80 characters of plain text and
        ' remarks2 keeps the full rich text that CommittEditRead shows again.
        If RkCheckRemarksMultiline() = 1 Then
            rkremark = Form331.Text2.Text.ToString.Trim
            strSplit = Split(rkremark, vbCr)
            For R = 0 To UBound(strSplit)
                N = N + 1
                temprk += Mid(strSplit(R), N)
            Next
            rkremark = Left(temprk, 80)
            Mytable331.Fields("remarks").Value = rkremark
            Mytable331.Fields("remarks2").Value = Form331.Text2.Rtf
        Else
            Mytable331.Fields("remarks").Value = Form331.Text2.Text
        End If
        ' Update commits the AddNew or Edit buffer; the header row is saved before any detail row
        ' is written.
        Mytable331.Update()
        'Delete the detail rows at the time of modification
        SQL = "delete * from commttdetail where commttno=" + T.ToString.Trim
        Db.Execute(SQL)

        ' Grid rows are read from 0, with no header row, matching how CommittEditRead fills the
        ' grid; each grid row becomes one commttdetail row.
        For R = 0 To Form331.MSHFlexGrid1.Rows - 1
            Invtype = Form331.MSHFlexGrid1.get_TextMatrix(R, 0)
            Invno = Form331.MSHFlexGrid1.get_TextMatrix(R, 1)
            Invdate = Form331.MSHFlexGrid1.get_TextMatrix(R, 2)
            ' CDbl on a cell that is not numeric raises an error, which is skipped, so the
            ' variable keeps its value from the previous row.
            Invamt = CDbl(Form331.MSHFlexGrid1.get_TextMatrix(R, 3))
            Paidamt = CDbl(Form331.MSHFlexGrid1.get_TextMatrix(R, 4))
            Outstdgamt = CDbl(Form331.MSHFlexGrid1.get_TextMatrix(R, 5))
            Commttamt = CDbl(Form331.MSHFlexGrid1.get_TextMatrix(R, 6))
            'Commt tt done date
            Ddate = Form331.MSHFlexGrid1.get_TextMatrix(R, 7)
            Mytable332.AddNew()
            Mytable332.Fields("commttno").Value = T
            If Form331.Text101.Text = "" Then
                Mytable332.Fields("commttdate").Value = System.DBNull.Value
            Else
                ' Every detail row repeats the header date from Text101.
                Mytable332.Fields("commttdate").Value = Format(CDate(Form331.Text101.Text), "dd/MM/yyyy")
            End If
            Mytable332.Fields("invtype").Value = Invtype
            Mytable332.Fields("invno").Value = Invno
            If Not IsDBNull(Invdate) Then Mytable332.Fields("invdate").Value = Invdate Else Mytable332.Fields("invdate").Value = Nothing
            Mytable332.Fields("invamt").Value = Val(Invamt)
            Mytable332.Fields("paidamt").Value = Val(Paidamt)
            Mytable332.Fields("outamt").Value = Val(Outstdgamt)
            Mytable332.Fields("commttamt").Value = Val(Commttamt)
            'Commt tt done date
            If Not IsDBNull(Ddate) Then Mytable332.Fields("commttdonedate").Value = CDate(Ddate) Else Mytable332.Fields("commttdonedate").Value = Nothing
            Mytable332.Update()
        Next
        ' The locals are reset by hand at the end; nothing after this line reads them.
        Ddate = Nothing : Commttamt = Nothing : Outstdgamt = Nothing : Paidamt = Nothing : Invamt = Nothing : Invdate = Nothing : Invno = Nothing
        Invtype = Nothing : N = Nothing : Dstrq = Nothing : Dno = Nothing : SQL = Nothing
        T = Nothing : R = Nothing : rkremark = Nothing : temprk = Nothing : strSplit = Nothing
    End Sub
    Public Sub CommittEditRead(ByVal Form331 As Form331)
        On Error Resume Next
        Dim Ddate As Date
        Dim Commttamt As Double
        Dim Outstdgamt As Double, Paidamt As Double, Invamt As Double
        Dim Invdate As Date
        Dim Invno As String = String.Empty
        Dim Invtype As String = String.Empty
        ' Three indexes are chosen before seeking: commtt1 for committee numbers, msr1 for the
        ' msrno lookup and district1 for the headqtr lookup.
        Mytable331.Index = "commtt1"
        Mytable32.Index = "msr1"
        Mytable52.Index = "district1"
        'Initialize Grid
        Form331.MSHFlexGrid1.Cols = 8
        Form331.MSHFlexGrid1.set_ColWidth(0, 1500) 'InvoiceType
        Form331.MSHFlexGrid1.set_ColWidth(1, 1100) 'Invs No
        Form331.MSHFlexGrid1.set_ColWidth(2, 1400) 'Invs date
        Form331.MSHFlexGrid1.set_ColWidth(3, 1350) 'Invs Amt
        Form331.MSHFlexGrid1.set_ColWidth(4, 1350) 'Paid Amt
        Form331.MSHFlexGrid1.set_ColWidth(5, 1350) 'Outstanding Amt
        Form331.MSHFlexGrid1.set_ColWidth(6, 1350) 'Commt Amt
        Form331.MSHFlexGrid1.set_ColWidth(7, 1500) 'Commt tt done date
        ' Alignment 1 sets left alignment and 7 sets right alignment, so the amount and number
        ' columns line up on the right.
        Form331.MSHFlexGrid1.set_ColAlignment(0, 1)
        Form331.MSHFlexGrid1.set_ColAlignment(1, 7)
        Form331.MSHFlexGrid1.set_ColAlignment(2, 1)
        Form331.MSHFlexGrid1.set_ColAlignment(3, 7)
        Form331.MSHFlexGrid1.set_ColAlignment(4, 7)
        Form331.MSHFlexGrid1.set_ColAlignment(5, 7)
        Form331.MSHFlexGrid1.set_ColAlignment(6, 7)
        Form331.MSHFlexGrid1.set_ColAlignment(7, 1)
        Dim J As Integer
        Dim Rs As Recordset
        Dim hqno As Integer
        Dim MSRNo As Integer
        'Read Header Part
        Dim COMMTNO As Integer
        COMMTNO = Val(Form331.Text1.Text)
        Mytable331.Seek("=", COMMTNO)
        If Mytable331.NoMatch = False Then
            ' Finding the number switches the shared mode to modify, so the next CommittAdd edits
            ' this header and rewrites its details instead of adding a new one.
            Menu331 = 102
            Form331.Command1.Text = "&Modify"
            Form331.BtnAcceptPrint.Text = "Modify &Print"
            If Not IsDBNull(Mytable331.Fields("commttdate").Value) Then Form331.Text101.Text = Mytable331.Fields("commttdate").Value Else Form331.Text101.Text = ""
            'MSR details
            MSRNo = Mytable331.Fields("msrno").Value
            Mytable32.Seek("=", MSRNo)
            If Mytable32.NoMatch = False Then
                If Not IsDBNull(Mytable32.Fields("msrname").Value) Then Form331.Text9.Text = Mytable32.Fields("msrname").Value Else Form331.Text9.Text = ""
                Form331.Text10.Text = Mytable32.Fields("msrno").Value.ToString.Trim
            End If
            ' The stored headqtr selects the district name for Text40, and Text41 gets the
            ' district number back, which is the value CommittAdd saves as headqtr.
            hqno = Mytable331.Fields("headqtr").Value
            Mytable52.Seek("=", hqno)
            If Mytable52.NoMatch = False Then
                If Not IsDBNull(Mytable52.Fields("districtname").Value) Then Form331.Text40.Text = Mytable52.Fields("districtname").Value Else Form331.Text40.Text = ""
                Form331.Text41.Text = Mytable52.Fields("districtno").Value.ToString.Trim
            End If
            Form331.Text7.Text = Mytable331.Fields("noofitem").Value
            ' Val over the field's text turns the stored amount into a number before it is shown
            ' with two decimals.
            Form331.Text8.Text = Format(Val(Mytable331.Fields("amount").Value.ToString), "########0.00")
            'Check multiline remarks then read accordingly
            If RkCheckRemarksMultiline() = 1 Then
                If Not IsDBNull(Mytable331.Fields("remarks2").Value) Then
                    Form331.Text2.Text = Mytable331.Fields("remarks2").Value
                Else
                    Form331.Text2.Text = ""
                End If
            Else
                If Not IsDBNull(Mytable331.Fields("remarks").Value) Then
                    Form331.Text2.Text = Mytable331.Fields("remarks").Value
                Else
                    Form331.Text2.Text = ""
                End If
            End If
            '********************************************************First Grid read
            Rs = Nothing : Dim Str As String = String.Empty
            ' A dynaset over the detail table returns every row for this number, each of which
            ' fills one grid row.
            Str = "select commttdetail.* from commttdetail where commttno = " & Val(COMMTNO)
            Rs = Db.OpenRecordset(Str, RecordsetTypeEnum.dbOpenDynaset)
            Str = Nothing
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
                J = 0
                While Rs.EOF = False
                    ' The grid grows by one row before row J is written, so J always names the row
                    ' just added; this relies on the grid starting at zero rows, as CommittClear
                    ' leaves it.
                    Form331.MSHFlexGrid1.Rows = Form331.MSHFlexGrid1.Rows + 1
                    If Not IsDBNull(Rs.Fields("invtype").Value) Then Invtype = Rs.Fields("invtype").Value Else Invtype = ""
                    Invno = Rs.Fields("invno").Value
                    If Not IsDBNull(Rs.Fields("invdate").Value) Then Invdate = Rs.Fields("invdate").Value Else Invdate = CDate("")
                    Invamt = Rs.Fields("invamt").Value
                    Paidamt = Rs.Fields("paidamt").Value
                    Outstdgamt = Rs.Fields("outamt").Value
                    Commttamt = Rs.Fields("commttamt").Value
                    If Not IsDBNull(Rs.Fields("commttdonedate").Value) Then Ddate = Rs.Fields("commttdonedate").Value Else Ddate = CDate("")
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 0, Invtype)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 1, Invno)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 2, Invdate)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 3, Invamt)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 4, Paidamt)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 5, Outstdgamt)
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 6, Commttamt)
                    'Commt tt done date
                    Form331.MSHFlexGrid1.set_TextMatrix(J, 7, Ddate)
                    J = J + 1
                    Rs.MoveNext()
                End While
            End If
            ' The alignments are set again after the rows are filled.
            Form331.MSHFlexGrid1.set_ColAlignment(0, 1)
            Form331.MSHFlexGrid1.set_ColAlignment(1, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(2, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(3, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(4, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(5, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(6, 7)
            Form331.MSHFlexGrid1.set_ColAlignment(7, 1)
            ' The current cell is moved back to the top-left cell after loading.
            Form331.MSHFlexGrid1.Row = 0
            Form331.MSHFlexGrid1.Col = 0
        Else
            ' An unknown number puts the form into add mode, so saving creates a header under the
            ' number typed in.
            Menu331 = 101
            Form331.Command1.Text = "&Accept"
            Form331.BtnAcceptPrint.Text = "Accept &Print"
        End If
        Ddate = Nothing : Commttamt = Nothing : Outstdgamt = Nothing : Paidamt = Nothing : Invamt = Nothing : Invdate = Nothing : Invno = Nothing
        Invtype = Nothing : J = Nothing : Rs = Nothing : hqno = Nothing : MSRNo = Nothing : COMMTNO = Nothing
    End Sub
    Public Sub CommittClear(ByVal Form331 As Object)
        On Error Resume Next
        ' The masked date box is cleared and given today's date with the same remove-then-reapply
        ' sequence as in CommittLoad.
        Form331.Text101.mask = "" : Form331.Text101.Text = "" : Form331.Text101.Text = Format(Today, "dd/MM/yyyy") : Form331.Text101.mask = "##/##/####"
        Form331.Text9.Text = ""
        Form331.Text40.Text = ""
        Form331.Text12.Text = ""
        ' The second masked box is left empty under its date mask rather than set to a date.
        Form331.Text102.mask = "" : Form331.Text102.Text = "" : Form331.Text102.mask = "##/##/####"
        Form331.Text3.Text = ""
        Form331.Text4.Text = ""
        Form331.Text5.Text = ""
        Form331.Text7.Text = "0"
        Form331.Text8.Text = "0"
        ' Setting rows and columns to zero drops all grid contents, including anything left from
        ' an earlier record.
        Form331.MSHFlexGrid1.rows = 0 : Form331.MSHFlexGrid1.set_Cols(0)
        ' Text7 and Text8 end up empty, not "0", because these assignments come after the earlier
        ' ones.
        Form331.Text7.Text = "" : Form331.Text8.Text = "" : Form331.Text2.Text = ""
    End Sub

    Public Sub CommitDelete(ByVal Form331 As Object)
        On Error Resume Next
        Dim prno As Object
        Dim commtt As String = String.Empty
        Dim comm1 As String = String.Empty
        commtt = ""
        comm1 = ""
        ' A number that Val cannot read becomes 0, so the statements below match commttno 0.
        prno = Val(Form331.Text1.Text)

        ' The header and its details are removed by two separate statements keyed on the same
        ' number, header first, with no lookup first, so a number that does not exist deletes
        ' nothing.
        comm1 = "delete * from commtt where commttno=" & prno.ToString.Trim
        Db.Execute(comm1)
        commtt = "delete * from commttdetail where commttno=" & prno.ToString.Trim
        Db.Execute(commtt)
        prno = Nothing : commtt = Nothing : comm1 = Nothing

    End Sub

End Module
