Imports Microsoft.Office.Interop.Access.Dao

''' <summary>
''' Journal / contra entry (Form888): load, check, save, read, delete and the running balance,
''' after the pattern of P_ModVoucher. Grid columns: 0 Dr/Cr, 1 account name, 2 debit, 3 credit.
''' </summary>
Partial Module P_ModJournal

    Public pmsessgballJournal As New pmsEssGbNetAll

    ''' <summary>
    ''' Opens the journal form in the mode Menu888 names (8011 entry, 8012 modify, 8013 delete).
    ''' With MNO given, that journal is put in Text1 so the form reads it.
    ''' </summary>
    Public Sub JournalLoad(ByVal isMdi As Integer, Optional ByRef frmJrl As Form888 = Nothing, Optional ByVal MNO As String = "", Optional ByVal mnuItem As Object = Nothing)
        On Error Resume Next
        If frmJrl Is Nothing Then frmJrl = Form888
        ' The number helper takes the current login and connection on every load, as for money.
        pmsessgballJournal.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, SK_ModGlobalForDAO.asLoginDate, SK_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        ' A journal named by the caller (drill-down) opens for modification.
        If MNO <> "" Then Menu888 = 8012
        JournalClear(frmJrl)
        frmJrl.Show()
        Application.DoEvents()
        frmJrl.Text1.Visible = True
        If Menu888 = 8012 Then
            frmJrl.Text = "Journal Modify"
            frmJrl.Command1.Text = "&Modify"
            frmJrl.Command3.Text = "Modify &Print"
            frmJrl.Text1.Text = ""
            frmJrl.Text1.Focus()
        ElseIf Menu888 = 8013 Then
            frmJrl.Text = "Journal Delete"
            frmJrl.Command1.Text = "&Modify"
            frmJrl.Command3.Visible = False
            frmJrl.Command7.Enabled = True
            frmJrl.Text1.Text = ""
            frmJrl.Text1.Focus()
        Else
            Menu888 = 8011
            frmJrl.Text = "Journal Entry"
            frmJrl.Command1.Text = "&Accept"
            frmJrl.Command3.Visible = True
            frmJrl.Command3.Text = "Accept &Print"
            If DateFormatDll.Module1.IsMaskDateBlank(frmJrl.Text2) Then frmJrl.Text2.Text = Format(Now, "dd/MM/yyyy")
            ' The number is drawn into lblJournalSno; its TextChanged handler hands it to Text1.
            pmsessgballJournal.JK_NewMultiSeriesNo_All(frmJrl.lblJournalSno, "", CDate(frmJrl.Text2.Text), frmJrl.Text78.Text, "[journal]", "mno", "mdate", False, 0, frmJrl.Handle.ToInt32, 0)
            JournalSerial(frmJrl)
            frmJrl.Text2.Focus()
        End If
        frmJrl.Text58.Text = "Dr"
        If MNO <> "" Then
            frmJrl.Text1.Text = ""
            frmJrl.Text1.Text = MNO
        End If
    End Sub

    ''' <summary>
    ''' Empties the entry fields, lines, totals and adjustment lists; the date and the Text10 number
    ''' stay, as the entry number is redrawn into them.
    ''' </summary>
    Public Sub JournalClear(ByRef frmJrl As Object)
        On Error Resume Next
        frmJrl.MSHFlexGrid1.Clear()
        frmJrl.MSHFlexGrid1.Rows = 1
        frmJrl.Text3.Text = ""
        frmJrl.txtPcode.Text = ""
        frmJrl.Text4.Text = ""
        frmJrl.Text5.Text = ""
        frmJrl.Text6.Text = ""
        frmJrl.Text7.Text = ""
        frmJrl.Text8.Text = ""
        frmJrl.Text11.Text = ""
        frmJrl.Text12.Text = ""
        frmJrl.Text13.Text = ""
        frmJrl.Text14.Text = ""
        frmJrl.Text15.Text = ""
        frmJrl.Text60.Text = ""
        frmJrl.List1.Items.Clear()
        frmJrl.List2.Items.Clear()
        frmJrl.List19.Items.Clear()
        frmJrl.List20.Items.Clear()
        frmJrl.Command1.Enabled = False
        frmJrl.Command3.Enabled = False
    End Sub

    ''' <summary>
    ''' Proposes the next Text10 number (numberd): over all journals for prodid 2, over the date in
    ''' Text2 for prodid 3.
    ''' </summary>
    Public Sub JournalSerial(ByRef frmJrl As Object)
        On Error Resume Next
        Dim rs As Recordset
        Dim pw As Integer
        Dim cm As String
        If Mytable1000.Fields("prodid").Value = 2 Then
            rs = Db.OpenRecordset("select max(numberd) as pw from journal", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf Mytable1000.Fields("prodid").Value = 3 Then
            cm = Format(CDate(frmJrl.Text2.Text), "dd/MM/yyyy")
            rs = Db.OpenRecordset("select max(numberd) as pw from journal where (mdate=#" & Mid(cm, 4, 2) & "-" & Mid(cm, 1, 2) & "-" & Mid(cm, 7, 4) & "#)", RecordsetTypeEnum.dbOpenDynaset)
        Else
            Exit Sub
        End If
        pw = 0
        If rs.RecordCount > 0 Then pw = IIf(IsDBNull(rs.Fields("pw").Value), 0, rs.Fields("pw").Value)
        frmJrl.Text10.Text = pw + 1
    End Sub

    ''' <summary>
    ''' Totals the grid into Text6 (debit) and Text8 (credit); saving is enabled only when both
    ''' sides agree and are above zero.
    ''' </summary>
    Public Function SetBalanceJ(ByRef frmJrl As Object) As Object
        On Error Resume Next
        Dim mRow As Integer
        Dim TotalDr As Double = 0, TotalCr As Double = 0
        For mRow = 0 To frmJrl.MSHFlexGrid1.Rows - 1
            TotalDr = TotalDr + Val(frmJrl.MSHFlexGrid1.TextMatrix(mRow, 2))
            TotalCr = TotalCr + Val(frmJrl.MSHFlexGrid1.TextMatrix(mRow, 3))
        Next
        frmJrl.Text6.Text = Format(TotalDr, "#########0.00")
        frmJrl.Text8.Text = Format(TotalCr, "#########0.00")
        If Math.Round(TotalDr, 2) = Math.Round(TotalCr, 2) And TotalDr > 0 Then
            frmJrl.Command1.Enabled = True
            frmJrl.Command3.Enabled = True
        Else
            frmJrl.Command1.Enabled = False
            frmJrl.Command3.Enabled = False
        End If
        SetBalanceJ = TotalDr - TotalCr
    End Function

    ''' <summary>
    ''' Returns 2 when the journal must not be saved (or deleted under Menu888 8013): bad date,
    ''' number in use elsewhere, duplicate or missing number, or unequal Dr/Cr totals.
    ''' </summary>
    Public Function JournalCheck(ByRef frmJrl As Object) As Integer
        On Error Resume Next
        Dim Srno As String
        JournalCheck = 0
        mytable888.Index = "journal1"
        If DateCheck(frmJrl.Text2) = 1 Then
            JournalCheck = 2
            Exit Function
        ElseIf asCheckUsedInvoice("journal" & frmJrl.Text1.Text, frmJrl.Handle.ToInt32) Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            JournalCheck = 2
            Exit Function
        End If
        Srno = LTrim(RTrim(frmJrl.Text1.Text))
        mytable888.Seek("=", Srno)
        If frmJrl.Command1.Text = "&Accept" And Menu888 <> 8013 Then
            If Not mytable888.NoMatch Then
                MsgBox("Duplicate No. Not Allowed")
                frmJrl.Text1.Focus()
                JournalCheck = 2
                Exit Function
            End If
        ElseIf mytable888.NoMatch Then
            MsgBox("Entry No. Not Found")
            frmJrl.Text1.Focus()
            JournalCheck = 2
            Exit Function
        End If
        If Menu888 = 8013 Then Exit Function
        If Not IsDate(frmJrl.Text2.Text) Then
            MsgBox("Wrong Date Or Date Not Found")
            frmJrl.Text2.Focus()
            JournalCheck = 2
            Exit Function
        End If
        If Val(frmJrl.Text6.Text) <> Val(frmJrl.Text8.Text) Or Val(frmJrl.Text6.Text) = 0 Then
            MsgBox("Dr/Cr Amount Should Same & Amount Should > 0 ")
            frmJrl.Text58.Focus()
            JournalCheck = 2
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Takes the stored lines of journal mno back out of the party balances and deletes them.
    ''' </summary>
    Private Sub JournalDetailRemove(ByVal mno As String, Optional ByRef userLog As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim mrs As Recordset
        mrs = Db.OpenRecordset("select journaldetail.* from journaldetail where mno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If mrs.RecordCount > 0 Then
            mrs.MoveFirst()
            Do While Not mrs.EOF
                Mytable3.Index = "party1"
                Mytable3.Seek("=", Val(mrs.Fields("pcode").Value.ToString))
                If Mytable3.NoMatch = False Then
                    If Not userLog Is Nothing Then userLog.Add(New PmsUtl.UserLogModel(Val(mrs.Fields("pcode").Value), "", Val(mrs.Fields("dramount").Value.ToString) + Val(mrs.Fields("cramount").Value.ToString), 0, "D", 0))
                    Mytable3.Edit()
                    Mytable3.Fields("debit").Value = Val(Mytable3.Fields("debit").Value.ToString) - Val(mrs.Fields("dramount").Value.ToString)
                    Mytable3.Fields("credit").Value = Val(Mytable3.Fields("credit").Value.ToString) - Val(mrs.Fields("cramount").Value.ToString)
                    Mytable3.Update()
                End If
                mrs.Delete()
                mrs.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Saves the journal: a new row in Accept mode, else the stored lines are reversed and
    ''' rewritten. Each line posts its debit/credit to the account's running balance.
    ''' </summary>
    Public Sub JournalReceiptAdd(ByRef frmJrl As Object, Optional ByRef userLog As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim mno As String, mopno As String = String.Empty
        Dim k As Integer, pcode As Double, Dr As Double, Cr As Double
        mytable888.Index = "journal1"
        Mytable889.Index = "journaldetail1"
        mno = LTrim(RTrim(frmJrl.Text1.Text))
        If frmJrl.Command1.Text = "&Modify" Then
            mytable888.Seek("=", mno)
            If mytable888.NoMatch = True Then
                MsgBox("No. Not Found")
                Exit Sub
            End If
            mytable888.Edit()
            JournalDetailRemove(mno)
        Else
            mytable888.AddNew()
            mytable888.Fields("mno").Value = mno
            mytable888.Fields("csno").Value = Val(mno)
            mytable888.Fields("fromwhere").Value = 0
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(frmJrl.Text2) = True Then
            mytable888.Fields("mdate").Value = Nothing
        Else
            mytable888.Fields("mdate").Value = CDate(frmJrl.Text2.Text)
        End If
        mytable888.Fields("numberd").Value = Val(frmJrl.Text10.Text)
        Select Case UCase(LTrim(RTrim(frmJrl.Text60.Text)))
            Case "CASH" : mopno = "C"
            Case "CHEQUE" : mopno = "H"
            Case "D.DRAFT" : mopno = "D"
            Case "ECS" : mopno = "E"
            Case "CARD" : mopno = "R"
        End Select
        mytable888.Fields("mop").Value = mopno
        mytable888.Fields("mopno").Value = frmJrl.Text11.Text
        If DateFormatDll.Module1.IsMaskDateBlank(frmJrl.Text12) = True Then
            mytable888.Fields("mopdate").Value = Nothing
        Else
            mytable888.Fields("mopdate").Value = CDate(frmJrl.Text12.Text)
        End If
        mytable888.Fields("mopbank").Value = frmJrl.Text13.Text
        mytable888.Fields("moppay").Value = frmJrl.Text14.Text
        mytable888.Fields("narration").Value = frmJrl.Text15.Text
        mytable888.Fields("noofitem").Value = Val(frmJrl.Text7.Text)
        mytable888.Update()

        Mytable3.Index = "party2"
        For k = 0 To frmJrl.MSHFlexGrid1.Rows - 1
            If LTrim(RTrim(frmJrl.MSHFlexGrid1.TextMatrix(k, 1))) <> "" Then
                Mytable3.Index = "party2"
                Mytable3.Seek("=", LTrim(RTrim(frmJrl.MSHFlexGrid1.TextMatrix(k, 1))))
                If Mytable3.NoMatch = False Then
                    pcode = Mytable3.Fields("pcode").Value
                    Dr = Val(frmJrl.MSHFlexGrid1.TextMatrix(k, 2))
                    Cr = Val(frmJrl.MSHFlexGrid1.TextMatrix(k, 3))
                    Mytable3.Edit()
                    Mytable3.Fields("debit").Value = Val(Mytable3.Fields("debit").Value.ToString) + Dr
                    Mytable3.Fields("credit").Value = Val(Mytable3.Fields("credit").Value.ToString) + Cr
                    Mytable3.Update()
                    Mytable889.AddNew()
                    Mytable889.Fields("mno").Value = mno
                    If Not DateFormatDll.Module1.IsMaskDateBlank(frmJrl.Text2) Then Mytable889.Fields("mdate").Value = CDate(frmJrl.Text2.Text)
                    Mytable889.Fields("pcode").Value = pcode
                    Mytable889.Fields("dramount").Value = Dr
                    Mytable889.Fields("cramount").Value = Cr
                    Mytable889.Fields("acctype").Value = LTrim(RTrim(frmJrl.MSHFlexGrid1.TextMatrix(k, 0)))
                    Mytable889.Update()
                    If Not userLog Is Nothing Then userLog.Add(New PmsUtl.UserLogModel(pcode, "", Dr + Cr, 0, "N", 0))
                End If
            End If
        Next
        Mytable3.Index = "party1"
    End Sub

    ''' <summary>
    ''' Deletes journal Text1 with its lines, taking the lines out of the party balances.
    ''' </summary>
    Public Sub JournalRecorddelete(ByRef frmJrl As Object, Optional ByRef userLog As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim mno As String = LTrim(RTrim(frmJrl.Text1.Text))
        mytable888.Index = "journal1"
        mytable888.Seek("=", mno)
        If mytable888.NoMatch = True Then
            MsgBox("No. Not Found")
            Exit Sub
        End If
        JournalDetailRemove(mno, userLog)
        mytable888.Delete()
        Mytable3.Index = "party1"
    End Sub

    ''' <summary>
    ''' Shows journal Text1: header fields, then one grid line per stored detail row.
    ''' </summary>
    Public Sub JournalRecordRead(ByRef frmJrl As Object)
        On Error Resume Next
        Dim mno As String = LTrim(RTrim(frmJrl.Text1.Text))
        Dim mrs As Recordset
        Dim r As Integer
        mytable888.Index = "journal1"
        mytable888.Seek("=", mno)
        If mytable888.NoMatch = True Then Exit Sub
        If Not IsDBNull(mytable888.Fields("mdate").Value) Then frmJrl.Text2.Text = Format(mytable888.Fields("mdate").Value, "dd/MM/yyyy")
        frmJrl.Text10.Text = mytable888.Fields("numberd").Value.ToString
        Select Case mytable888.Fields("mop").Value.ToString
            Case "C" : frmJrl.Text60.Text = "Cash"
            Case "H" : frmJrl.Text60.Text = "Cheque"
            Case "D" : frmJrl.Text60.Text = "D.Draft"
            Case "E" : frmJrl.Text60.Text = "ECS"
            Case "R" : frmJrl.Text60.Text = "Card"
        End Select
        frmJrl.Text11.Text = mytable888.Fields("mopno").Value.ToString
        If Not IsDBNull(mytable888.Fields("mopdate").Value) Then frmJrl.Text12.Text = Format(mytable888.Fields("mopdate").Value, "dd/MM/yyyy")
        frmJrl.Text13.Text = mytable888.Fields("mopbank").Value.ToString
        frmJrl.Text14.Text = mytable888.Fields("moppay").Value.ToString
        frmJrl.Text15.Text = mytable888.Fields("narration").Value.ToString

        mrs = Db.OpenRecordset("select journaldetail.*, party.pname from journaldetail left join party on journaldetail.pcode = party.pcode where mno ='" & Replace(mno, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        frmJrl.MSHFlexGrid1.Rows = 1
        r = 0
        If mrs.RecordCount > 0 Then
            mrs.MoveFirst()
            Do While Not mrs.EOF
                If r > 0 Then frmJrl.MSHFlexGrid1.Rows = frmJrl.MSHFlexGrid1.Rows + 1
                r = frmJrl.MSHFlexGrid1.Rows - 1
                If Val(mrs.Fields("cramount").Value.ToString) > 0 Then
                    frmJrl.MSHFlexGrid1.TextMatrix(r, 0) = "Cr"
                Else
                    frmJrl.MSHFlexGrid1.TextMatrix(r, 0) = "Dr"
                End If
                frmJrl.MSHFlexGrid1.TextMatrix(r, 1) = mrs.Fields("pname").Value.ToString
                frmJrl.MSHFlexGrid1.TextMatrix(r, 2) = IIf(Val(mrs.Fields("dramount").Value.ToString) > 0, Format(Val(mrs.Fields("dramount").Value.ToString), "#########0.00"), "")
                frmJrl.MSHFlexGrid1.TextMatrix(r, 3) = IIf(Val(mrs.Fields("cramount").Value.ToString) > 0, Format(Val(mrs.Fields("cramount").Value.ToString), "#########0.00"), "")
                r = r + 1
                mrs.MoveNext()
            Loop
        End If
        frmJrl.Text7.Text = r
        SetBalanceJ(frmJrl)
    End Sub

    ''' <summary>
    ''' Puts the chosen company adjustment (List19 bill, List20 amount) back into Combo2/Text47
    ''' for editing and drops it from the lists.
    ''' </summary>
    Public Sub JournalSaleAdj(ByRef frmJrl As Object)
        On Error Resume Next
        Dim i As Integer = frmJrl.List19.SelectedIndex
        If i < 0 Then Exit Sub
        frmJrl.Combo2.Text = frmJrl.List19.Items(i).ToString
        frmJrl.Text47.Text = frmJrl.List20.Items(i).ToString
        frmJrl.List19.Items.RemoveAt(i)
        frmJrl.List20.Items.RemoveAt(i)
        frmJrl.Combo2.Focus()
    End Sub

    ''' <summary>
    ''' Puts the chosen party adjustment (List2 bill, List1 amount) back into Combo6/Text17 for
    ''' editing and drops it from the lists.
    ''' </summary>
    Public Sub JournalSaleAdjPayment(ByRef frmJrl As Object)
        On Error Resume Next
        Dim i As Integer = frmJrl.List2.SelectedIndex
        If i < 0 Then Exit Sub
        frmJrl.Combo6.Text = frmJrl.List2.Items(i).ToString
        frmJrl.Text17.Text = frmJrl.List1.Items(i).ToString
        frmJrl.List2.Items.RemoveAt(i)
        frmJrl.List1.Items.RemoveAt(i)
        frmJrl.Combo6.Focus()
    End Sub

    ''' <summary>
    ''' Account pick-list for the journal line (Text3, code into txtPcode). Columns come from the
    ''' PartyColumnSettingJOURNAL setting when present.
    ''' </summary>
    Public Sub dmLoadCompanyListForJOURNAL(ByRef frm As Object)
        On Error Resume Next
        Dim strMainQry As String
        Dim strCaption As String, strWidth As String, strvisible As String
        Dim gdr() As DataRow
        gdr = GetParameter2DataTable("fieldname1='PartyColumnSettingJOURNAL' ")
        If gdr.Length > 0 Then
            Dim strarr() As String = Split(gdr(0)("FieldValue3"), "|PMS|")
            strCaption = strarr(1)
            strWidth = strarr(2)
            strvisible = strarr(3)
            strMainQry = "Select " & strarr(0) & " From (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where status ='Continue' Order By Party.Pname"
        Else
            strCaption = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,PHONE1,GROUP UNDER"
            strWidth = "1000,3000,1500,2000,2000,2000,1500,1500,1500,2000"
            strvisible = "1,1,1,1,1,1,1,1,1,1"
            strMainQry = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1,Party.Address2 As Ad2,Party.state As State,Party.Pincode As Pin,Party.Phone1 As Ph1,groupaccount.groupname As Acc From (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where status ='Continue' Order By Party.Pname"
        End If
        Sk_MultiColSelectionWindow(frm.Text3, strMainQry, G_Con, frm.txtPcode, strCaption, strWidth, strvisible, 1, 0, Nothing, "ACCOUNT SELECTION WINDOW", 1, 0, "", 1, Nothing, "^d,^e,{f9},{f3},{f12},^w,%c", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        SK_Strvalidate(frm.Text3, frm.txtPcode, "pcode", "pname", "party", G_Con, "")
    End Sub

End Module
