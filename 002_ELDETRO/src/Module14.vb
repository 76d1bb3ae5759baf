' Runs the company scheme screen (Form1003). It loads the form, reads a saved scheme back into the
' controls, clears the form, checks and saves the entry, and prints scheme circulars. A scheme is
' one header row behind Mytable1003 plus detail rows in companyschemedetail, both keyed by sno. On
' the form, the details sit in parallel list boxes, where index n in every list belongs to the
' same detail row. The routines share the module-level recordsets Mytable1003, Mytable1004,
' Mytable8, Mytable3 and mytemp, the Db connection and the Menu1003 mode code. Read and Load set
' the Command2 caption that Add and Check turn into Menu1003, and Load sets the Mytable3 index
' that Read's party lookup uses. Every routine runs under On Error Resume Next, so a failing
' conversion or lookup skips only that statement and the routine carries on.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Module Module14
    ''' <summary>
    ''' Looks up the scheme whose number is in Text1 and fills the form from it. An unknown number
    ''' leaves the form as it is and sets the Accept captions, so the number is saved as a new
    ''' scheme. A header that has no detail rows is also treated as new: the form is cleared and the
    ''' Accept captions are set.
    ''' </summary>
    Public Sub CompanySchemeRead(ByVal frm1003 As Form1003)
        On Error Resume Next
        Dim Pno1 As Integer
        Dim SQLStr As String = String.Empty
        ' Seek uses whatever index is current, so both indexes are set here: companyscheme1 finds
        ' headers by sno and product1 finds products by product number. Mytable3 keeps the index
        ' set elsewhere, party1 in CompanySchemeLoad.
        Mytable1003.Index = "companyscheme1"
        Mytable8.Index = "product1"
        Dim Pcode As Integer
        Dim Sno As Integer
        Dim Sno1 As Integer
        ' Text1 is converted implicitly to Integer. Non-numeric text raises an error that Resume
        ' Next skips, which leaves Sno1 at 0.
        Sno1 = frm1003.Text1.Text
        Sno = Val(Sno1)
        Mytable1003.Seek("=", Sno)
        If Mytable1003.NoMatch Then
            ' The Accept captions make CompanySchemeAdd and CompanySchemeCheck treat the next save
            ' as a new scheme (Menu1003 1001).
            frm1003.Command2.Text = "&Accept"
            frm1003.Command3.Text = "Accept &Print"
            Exit Sub
        End If
        ' pcode is a party number, looked up in Mytable3 to show its name. If no party matches,
        ' TxtCompany keeps its current text.
        Pcode = Mytable1003.Fields("pcode").Value
        frm1003.txtcompanyno.Text = CStr(Pcode)
        Mytable3.Seek("=", Pcode)
        If Not Mytable3.NoMatch Then
            If Not IsDBNull(Mytable3.Fields("pname").Value) Then
                frm1003.TxtCompany.Text = Mytable3.Fields("pname").Value
            Else
                frm1003.TxtCompany.Text = ""
            End If
        End If
        If Not IsDBNull(Mytable1003.Fields("date").Value) Then
            ' The stored value goes through ToString and CDate before formatting, so both a date
            ' value and date-like text display as dd/MM/yyyy.
            frm1003.Text2.Text = VB.Format(CDate(Mytable1003.Fields("date").Value.ToString), "dd/MM/yyyy")
        Else
            frm1003.Text2.Text = ""
        End If
        If Not IsDBNull(Mytable1003.Fields("noofitem").Value) Then
            frm1003.Text8.Text = Mytable1003.Fields("noofitem").Value
        Else
            frm1003.Text8.Text = ""
        End If
        ' A result of -1 shows the full multi-line remarks2 text. Any other result shows the
        ' single-line narration.
        If RkCheckRemarksMultiline() = -1 Then
            If IsDBNull(Mytable1003.Fields("remarks2").Value) Then
                frm1003.Text3.Text = ""
            Else
                frm1003.Text3.Text = Mytable1003.Fields("remarks2").Value
            End If
        Else
            If IsDBNull(Mytable1003.Fields("narration").Value) Then
                frm1003.Text3.Text = ""
            Else
                frm1003.Text3.Text = Mytable1003.Fields("narration").Value
            End If
        End If
        If IsDBNull(Mytable1003.Fields("header").Value) Then
            frm1003.Text13.Text = ""
        Else
            frm1003.Text13.Text = Mytable1003.Fields("header").Value
        End If
        If IsDBNull(Mytable1003.Fields("footer").Value) Then
            frm1003.Text14.Text = ""
        Else
            frm1003.Text14.Text = Mytable1003.Fields("footer").Value
        End If
        If IsDBNull(Mytable1003.Fields("calculationon").Value) Then
            frm1003.Combo3.Text = ""
        Else
            frm1003.Combo3.Text = Mytable1003.Fields("calculationon").Value
        End If
        If Not IsDBNull(Mytable1003.Fields("FrmDate").Value) Then
            frm1003.txtfdate.Text = VB.Format(Mytable1003.Fields("FrmDate").Value, "dd/MM/yyyy")
        Else
            frm1003.txtfdate.Text = ""
        End If
        If Not IsDBNull(Mytable1003.Fields("ToDate").Value) Then
            frm1003.txttdate.Text = VB.Format(Mytable1003.Fields("ToDate").Value, "dd/MM/yyyy")
        Else
            frm1003.txttdate.Text = ""
        End If
        ' Detail rows are fetched by sno. Each row adds one item to every one of the eleven lists
        ' below, using empty strings where a value is missing. This keeps index n on the same row
        ' in all lists, which CompanySchemeAdd relies on when it saves.
        SQLStr = "select companyschemedetail.* from companyschemedetail where sno = " & Sno.ToString.Trim
        mytemp = Db.OpenRecordset(SQLStr, RecordsetTypeEnum.dbOpenDynaset)
        If mytemp.RecordCount > 0 Then
            frm1003.Text1.Visible = True
            ' Having detail rows marks the scheme as existing. The Modify captions make the next
            ' save edit the header and replace all of its details.
            frm1003.Command2.Text = "&Modify"
            frm1003.Command3.Text = "Modify &Print"
            mytemp.MoveFirst()
            Do While Not mytemp.EOF
                Pno1 = mytemp.Fields("pno1").Value
                Mytable8.Seek("=", Pno1)
                If Not Mytable8.NoMatch Then
                    ' The product number is appended after two spaces; for example, product 57
                    ' named ABC shows as "ABC  57". CompanySchemeAdd recovers 57 from the text
                    ' after the last space.
                    frm1003.List1.Items.Add(Mytable8.Fields("pname").Value + "  " + Pno1.ToString.Trim)
                    ' The pack column joins pack1 and pack2; for example, 10 and 15 show as "10 x
                    ' 15".
                    frm1003.List6.Items.Add(Mytable8.Fields("pack1").Value.ToString.Trim & " x " & Mytable8.Fields("pack2").Value).ToString.Trim()
                Else
                    frm1003.List1.Items.Add("")
                    frm1003.List6.Items.Add("")
                End If
                ' The first and second free-product lists are filled with the same lookup. A
                ' number that matches no product gives a blank item, which Add reads back as
                ' product 0.
                Pno1 = mytemp.Fields("FirstPno1").Value
                Mytable8.Seek("=", Pno1)
                If Not Mytable8.NoMatch Then
                    frm1003.Lstproduct1free.Items.Add(Mytable8.Fields("pname").Value + "  " + Pno1.ToString.Trim)
                Else
                    frm1003.Lstproduct1free.Items.Add("")
                End If

                Pno1 = mytemp.Fields("SecondPno1").Value
                Mytable8.Seek("=", Pno1)
                If Not Mytable8.NoMatch Then
                    frm1003.Lstproduct2free.Items.Add(Mytable8.Fields("pname").Value + "  " + Pno1.ToString.Trim)
                Else
                    frm1003.Lstproduct2free.Items.Add("")
                End If
                ' Null or zero free quantities display blank so that only real quantities show.
                ' Add turns a blank back into 0 through Val.
                If IsDBNull(mytemp.Fields("FirstPno1Qty").Value) Then
                    frm1003.Lstqty1.Items.Add("")
                Else
                    If mytemp.Fields("FirstPno1Qty").Value = 0 Then
                        frm1003.Lstqty1.Items.Add("")
                    Else
                        frm1003.Lstqty1.Items.Add(mytemp.Fields("FirstPno1Qty").Value)
                    End If
                End If
                If IsDBNull(mytemp.Fields("SecondPno1Qty").Value) Then
                    frm1003.Lstqty2.Items.Add("")
                Else
                    If mytemp.Fields("SecondPno1Qty").Value = 0 Then
                        frm1003.Lstqty2.Items.Add("")
                    Else
                        frm1003.Lstqty2.Items.Add(mytemp.Fields("SecondPno1Qty").Value)
                    End If
                End If
                If Not IsDBNull(mytemp.Fields("groupname").Value) Then
                    frm1003.ListBox1.Items.Add(mytemp.Fields("groupname").Value)
                Else
                    frm1003.ListBox1.Items.Add("")
                End If
                ' Val of the text makes a null or non-numeric quantity display as 0.
                frm1003.List2.Items.Add(Val(mytemp.Fields("quantity").Value.ToString))
                If IsDBNull(mytemp.Fields("free").Value) Then
                    frm1003.List3.Items.Add("")
                Else
                    If mytemp.Fields("free").Value = 0 Then
                        frm1003.List3.Items.Add("")
                    Else
                        frm1003.List3.Items.Add(mytemp.Fields("free").Value)
                    End If
                End If
                If IsDBNull(mytemp.Fields("fromdate").Value) Then
                    frm1003.List4.Items.Add("")
                Else
                    ' A value that is not a date shows as the empty mask pattern instead of
                    ' raising a conversion error.
                    If IsDate(mytemp.Fields("fromdate").Value) Then
                        frm1003.List4.Items.Add(VB.Format(CDate(mytemp.Fields("fromdate").Value), "dd/MM/yyyy"))
                    Else
                        frm1003.List4.Items.Add("  /  /    ")
                    End If
                End If
                If IsDBNull(mytemp.Fields("todate").Value) Then
                    frm1003.List5.Items.Add("")
                Else
                    If IsDate(mytemp.Fields("todate").Value) Then
                        frm1003.List5.Items.Add(VB.Format(CDate(mytemp.Fields("todate").Value), "dd/MM/yyyy"))
                    Else
                        frm1003.List5.Items.Add("  /  /    ")
                    End If
                End If
                mytemp.MoveNext()
            Loop
        Else
            ' Besides the lists, CompanySchemeClear resets the date boxes and the two free-product
            ' check boxes.
            CompanySchemeClear(frm1003)
            frm1003.Command2.Text = "&Accept"
            frm1003.Command3.Text = "Accept &Print"
        End If
        Pno1 = 0
        Pcode = 0
        Sno1 = 0
        SQLStr = Nothing
        Sno = Nothing
    End Sub
    ''' <summary>
    ''' Empties every entry control and list on the scheme form and puts today's date in the scheme
    ''' date. It sets the numeric boxes to 0 and sets the two free-product check boxes from flags
    ''' stored in parameter2.
    ''' </summary>
    Public Sub CompanySchemeClear(ByVal frm As Form1003)
        On Error Resume Next
        ' Removing the mask before blanking and restoring it afterwards leaves an empty box that
        ' still accepts input in the ##/##/#### pattern.
        frm.Text2.Mask = ""
        frm.Text2.Text = ""
        frm.Text2.Mask = "##/##/####"
        frm.Text2.Text = VB.Format(Today, "dd/MM/yyyy")
        Form1003.txtfdate.Mask = ""
        Form1003.txtfdate.Text = ""
        Form1003.txtfdate.Mask = "##/##/####"
        Form1003.txttdate.Mask = ""
        Form1003.txttdate.Text = ""
        Form1003.txttdate.Mask = "##/##/####"
        frm.txtqty1.Text = ""
        frm.Txtqty2.Text = ""
        frm.Text3.Text = ""
        frm.Text4.Text = ""
        frm.Text5.Text = ""
        frm.Text6.Mask = ""
        frm.Text6.Text = ""
        frm.Text6.Mask = "##/##/####"
        frm.Text7.Mask = ""
        frm.Text7.Text = ""
        frm.Text7.Mask = "##/##/####"
        ' The counts are reset to 0, not blank. CompanySchemeCheck refuses a save while Text8, the
        ' item count, is still 0.
        frm.Text8.Text = 0
        frm.Text10.Text = 0
        frm.Text11.Text = 0
        frm.Text12.Text = 0
        frm.Text13.Text = ""
        frm.Text14.Text = ""
        frm.Text14.Text = ""
        frm.Combo3.Text = ""
        frm.TxtCompany.Text = ""
        frm.Txtgroup.Text = ""
        frm.TextPrd.Text = ""
        frm.Product1Free.Text = ""
        frm.Product2Free.Text = ""
        frm.List1.Items.Clear()
        frm.List2.Items.Clear()
        frm.List3.Items.Clear()
        frm.List4.Items.Clear()
        frm.List5.Items.Clear()
        frm.List6.Items.Clear()
        frm.List1.Items.Clear()
        frm.ListBox1.Items.Clear()
        frm.Lstproduct1free.Items.Clear()
        frm.Lstqty1.Items.Clear()
        frm.Lstproduct2free.Items.Clear()
        frm.Lstqty2.Items.Clear()

        Dim Cnt As Integer
        Dim TempSno1 As Recordset
        Dim TempSTR As String = String.Empty
        ' CompanySchemeAdd writes the parameter2 row SCHEMEPFREE1 with value 1 the first time a
        ' saved detail row uses a first free product. Once that row exists, CheckBox1 is forced on
        ' and locked, so this screen cannot switch the option off.
        TempSTR = "Select  FieldName1,FieldValue1 FROM parameter2 WHERE FieldName1='SCHEMEPFREE1' AND FieldValue1=1"
        TempSno1 = Db.OpenRecordset(TempSTR, RecordsetTypeEnum.dbOpenDynaset)
        Cnt = TempSno1.RecordCount
        If Cnt > 0 Then
            frm.CheckBox1.Checked = True
            frm.CheckBox1.Enabled = False
        Else
            frm.CheckBox1.Checked = False
            frm.CheckBox1.Enabled = True
        End If
        Dim Cnt1 As Integer
        Dim TempSno2 As Recordset
        Dim TempSTR1 As String = String.Empty
        ' SCHEMEPFREE2 does the same for the second free product and CheckBox2.
        TempSTR1 = "Select  FieldName1,FieldValue1 FROM parameter2 WHERE FieldName1='SCHEMEPFREE2' AND FieldValue1=1"
        TempSno2 = Db.OpenRecordset(TempSTR1, RecordsetTypeEnum.dbOpenDynaset)
        Cnt1 = TempSno2.RecordCount
        If Cnt1 > 0 Then
            frm.CheckBox2.Checked = True
            frm.CheckBox2.Enabled = False
        Else
            frm.CheckBox2.Checked = False
            frm.CheckBox2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the form as a scheme. It writes the header and, for an edit, deletes the scheme's old
    ''' detail rows; then it writes one detail row per list index. Only the Command2 caption decides
    ''' whether it inserts or edits. userLogProduct is replaced by a new list with one entry per
    ''' main product saved, and the caller receives it through ByRef.
    ''' </summary>
    Public Sub CompanySchemeAdd(ByVal Form1003 As Form1003, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim Counter As Integer
        Dim pcode As Integer
        Dim Pno1 As Integer
        Dim FirstPno1 As Integer
        Dim SecondPno1 As Integer
        Dim h As Integer
        Dim SQLSTR As String = String.Empty
        Dim L As Integer
        Dim pname1 As String = String.Empty
        Dim SnoStr As String = String.Empty
        Dim Sno1 As String = String.Empty
        Dim Sno As String = String.Empty
        Dim TempSno1 As Recordset
        Dim TempSTR As String = String.Empty
        Dim TempSTR1 As String = String.Empty
        Dim Cnt1 As Integer
        Dim Cnt2 As Integer

        Mytable1003.Index = "companyscheme1"
        ' The caption set by Read or Load decides the mode: &Accept inserts (1001), and any other
        ' caption edits (1002).
        If Form1003.Command2.Text = "&Accept" Then
            Menu1003 = 1001
        Else
            Menu1003 = 1002
        End If
        If Menu1003 = 1001 Then
            If Mytable1003.RecordCount > 0 Then Mytable1003.MoveLast()
            Mytable1003.AddNew()
            ' A new header takes its sno from Text1, which CompanySchemeLoad fills from
            ' SK_NewMultiIntSNo for a new entry.
            Sno = Val(Form1003.Text1.Text)
            Mytable1003.Fields("sno").Value = Sno
        ElseIf Menu1003 = 1002 Then
            Sno1 = Form1003.Text1.Text.Trim
            Sno = Val(Sno1)
            Mytable1003.Seek("=", Sno)
            ' In edit mode, a number with no header makes the routine return before anything is
            ' written, so no details are touched.
            If Mytable1003.NoMatch Then Exit Sub
            Mytable1003.Edit()
        ElseIf Menu1003 = 1003 Then
            Sno = Val(Sno1)
            Mytable1003.Seek("=", Sno)
            If Mytable1003.NoMatch Then
                MsgBox("Invalid scheme No.")
                Exit Sub
            End If
            SQLSTR = "select companyschemedetail.* from companyschemedetail where sno = " & Sno.Trim
            mytemp = Db.OpenRecordset(SQLSTR, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then
                mytemp.MoveLast()
                Do While Not mytemp.EOF
                    mytemp.Delete()
                    mytemp.MoveNext()
                Loop
            End If
            Mytable1003.Delete()
            Exit Sub
        End If
        pcode = Val(Form1003.txtcompanyno.Text)
        Mytable1003.Fields("pcode").Value = pcode
        ' Dates are stored as dd/MM/yyyy text built from the form. If CDate cannot parse a box,
        ' Resume Next skips that assignment and the field is left unchanged.
        Mytable1003.Fields("date").Value = VB.Format(CDate(Form1003.Text2.Text), "dd/MM/yyyy")
        Dim StringRemarks As String = String.Empty
        Dim StringRemarks2 As String = String.Empty
        Dim Remarks() As String
        ' When DateFormatDll reports the masked box as blank, FrmDate is stored as null rather
        ' than parsed.
        If DateFormatDll.Module1.IsMaskDateBlank(Form1003.txtfdate) Then
            Mytable1003.Fields("FrmDate").Value = System.DBNull.Value
        Else
            Mytable1003.Fields("FrmDate").Value = VB.Format(CDate(Form1003.txtfdate.Text), "dd/MM/yyyy")
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(Form1003.txttdate) Then
            Mytable1003.Fields("todate").Value = Nothing
        Else
            Mytable1003.Fields("todate").Value = CDate(Form1003.txttdate.Text)
        End If
        Mytable1003.Fields("noofitem").Value = Val(Form1003.Text8.Text)
        StringRemarks = String.Empty
        StringRemarks2 = String.Empty
        ' With multi-line remarks, remarks2 keeps the full text and narration gets a joined
        ' version of at most 80 characters. Splitting on vbCr leaves the second line starting with
        ' the vbLf of its CR LF pair, and Mid from position h drops it. For example, "AB" CR LF
        ' "CD" splits into "AB" and LF "CD", which join as "ABCD".
        If RkCheckRemarksMultiline() = 1 Then
            StringRemarks = Form1003.Text3.Text.Trim
            Remarks = Split(StringRemarks, vbCr)
            For Counter = 0 To UBound(Remarks)
                h += 1
                StringRemarks2 = StringRemarks2 & Mid(Remarks(Counter), h)
            Next
            StringRemarks = Left(StringRemarks2, 80)
            Mytable1003.Fields("narration").Value = StringRemarks
            Mytable1003.Fields("remarks2").Value = Form1003.Text3.Text
        Else
            Mytable1003.Fields("narration").Value = Form1003.Text3.Text
        End If
        Mytable1003.Fields("header").Value = Form1003.Text13.Text
        Mytable1003.Fields("footer").Value = Form1003.Text14.Text
        Mytable1003.Fields("calculationon").Value = Form1003.Combo3.Text
        ' Update commits the header before any detail row is deleted or written.
        Mytable1003.Update()
        ' Editing replaces the details. Every existing companyschemedetail row for this sno is
        ' deleted, and the loop below re-adds all rows from the lists.
        If Menu1003 = 1002 Then
            SnoStr = "select companyschemedetail.* from companyschemedetail where sno = " & Sno.Trim
            mytemp = Db.OpenRecordset(SnoStr, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then
                mytemp.MoveFirst()
                Do While Not mytemp.EOF
                    mytemp.Delete()
                    mytemp.MoveNext()
                Loop
            End If
        End If

        TempSTR = String.Empty
        TempSTR1 = String.Empty
        ' The log list is recreated here, which discards whatever the caller passed in.
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' Each pass selects index Counter-1 in all eleven lists so that their Text properties
        ' return the same detail row. This relies on the lists having equal lengths, which Read
        ' keeps by adding a blank item whenever a value is missing.
        For Counter = 1 To Val(Form1003.List1.Items.Count)
            Mytable1004.AddNew()
            Mytable1004.Fields("sno").Value = Sno
            Form1003.List1.SelectedIndex = Counter - 1
            Form1003.List2.SelectedIndex = Counter - 1
            Form1003.List3.SelectedIndex = Counter - 1
            Form1003.List4.SelectedIndex = Counter - 1
            Form1003.List5.SelectedIndex = Counter - 1
            Form1003.List6.SelectedIndex = Counter - 1
            Form1003.ListBox1.SelectedIndex = Counter - 1
            Form1003.Lstproduct1free.SelectedIndex = Counter - 1
            Form1003.Lstqty1.SelectedIndex = Counter - 1
            Form1003.Lstproduct2free.SelectedIndex = Counter - 1
            Form1003.Lstqty2.SelectedIndex = Counter - 1
            pname1 = Form1003.List1.Text
            ' The product number is the text after the last space. "ABC  57" gives L = 5 and Pno1
            ' = 57. A blank item gives L = 0, Substring(0) = "" and Val = 0.
            L = pname1.LastIndexOf(" ") + 1
            Pno1 = Val(pname1.Substring(L))
            ' Only the main product number is logged; the other arguments are fixed empty and zero
            ' values.
            userLogProduct.Add(New PmsUtl.UserLogModel(Pno1, "", 0, 0, "N", 0))
            Mytable1004.Fields("pno1").Value = Pno1
            pname1 = Form1003.Lstproduct1free.Text
            L = pname1.LastIndexOf(" ") + 1
            FirstPno1 = Val(pname1.Substring(L))
            Mytable1004.Fields("FirstPno1").Value = FirstPno1

            ' When a row uses a first free product, the SCHEMEPFREE1 flag is inserted if no such
            ' row exists yet. CompanySchemeClear reads this flag to lock CheckBox1 on.
            If FirstPno1 > 0 Then
                TempSTR = "Select  FieldName1,FieldValue1 FROM parameter2 WHERE FieldName1='SCHEMEPFREE1' AND FieldValue1=1"
                TempSno1 = Db.OpenRecordset(TempSTR, RecordsetTypeEnum.dbOpenDynaset)
                Cnt1 = TempSno1.RecordCount
                If Cnt1 = 0 Then
                    TempSTR = "insert into parameter2(FieldName1,FieldValue1) values('SCHEMEPFREE1',1)"
                    Db.Execute(TempSTR)
                End If
            End If

            ' TempSno1 is reused for both flag queries and is closed after each one.
            If Not TempSno1 Is Nothing Then
                TempSno1.Close()
            End If
            pname1 = Form1003.Lstproduct2free.Text
            L = pname1.LastIndexOf(" ") + 1
            SecondPno1 = Val(pname1.Substring(L))
            Mytable1004.Fields("SecondPno1").Value = SecondPno1
            If SecondPno1 > 0 Then
                TempSTR1 = "Select  FieldName1,FieldValue1 FROM parameter2 WHERE FieldName1='SCHEMEPFREE2' AND FieldValue1=1"
                TempSno1 = Db.OpenRecordset(TempSTR1, RecordsetTypeEnum.dbOpenDynaset)
                Cnt2 = TempSno1.RecordCount
                If Cnt2 = 0 Then
                    TempSTR1 = "insert into parameter2(FieldName1,FieldValue1) values('SCHEMEPFREE2',1)"
                    Db.Execute(TempSTR1)
                End If
            End If
            If Not TempSno1 Is Nothing Then
                TempSno1.Close()
            End If
            ' Val turns blank quantity items into 0, which matches how Read shows zeros as blank.
            Mytable1004.Fields("FirstPno1Qty").Value = Val(Form1003.Lstqty1.Text)
            Mytable1004.Fields("SecondPno1Qty").Value = Val(Form1003.Lstqty2.Text)
            Mytable1004.Fields("groupname").Value = Form1003.ListBox1.Text.Trim
            Mytable1004.Fields("quantity").Value = Val(Form1003.List2.Text)
            Mytable1004.Fields("free").Value = Val(Form1003.List3.Text)
            ' The from and to dates come back from the list text through CDate. The blank mask
            ' text "  /  /    " that Read shows for non-dates cannot be parsed, so Resume Next
            ' skips that assignment.
            Mytable1004.Fields("fromdate").Value = VB.Format(CDate(Form1003.List4.Text), "dd/MM/yyyy")
            Mytable1004.Fields("todate").Value = VB.Format(CDate(Form1003.List5.Text), "dd/MM/yyyy")
            Mytable1004.Update()
        Next
        ' Only new schemes (caption still &Accept) call the two transfer routines. Both receive
        ' the scheme's from and to dates, and the first also receives the entry date and the
        ' calculation basis.
        If Form1003.Command2.Text = "&Accept" Then
            SK_ModFunctions.Sk_DelAllTransferInout(CDate(Form1003.txtfdate.Text), CDate(Form1003.txttdate.Text), CDate(Form1003.Text2.Text), Form1003.Combo3.Text)
            PmsUtl.Sk_DelAllTransferout(CDate(Form1003.txtfdate.Text), CDate(Form1003.txttdate.Text))
        End If

        h = Nothing
        Counter = Nothing
        pcode = Nothing
        Pno1 = Nothing
        L = Nothing
        pname1 = Nothing
        Sno1 = Nothing
        Remarks = Nothing
        SnoStr = Nothing
        SQLSTR = Nothing
        Sno = Nothing
        StringRemarks = Nothing
        StringRemarks2 = Nothing
    End Sub

    ''' <summary>
    ''' Checks the form before saving and returns 1 if every check passes. Otherwise it returns 0
    ''' after showing a message and moving focus to the first failing field. The checks run in this
    ''' order: serial number not zero, date filled, company chosen, calculation basis chosen, item
    ''' count not zero. It has no declared return type, so the result is an Object holding 0 or 1,
    ''' and it sets Menu1003 from Command2 the same way CompanySchemeAdd does.
    ''' </summary>
    Public Function CompanySchemeCheck(ByVal Frm1003 As Form1003)
        On Error Resume Next
        If Frm1003.Command2.Text = "&Accept" Then
            Menu1003 = 1001
        Else
            Menu1003 = 1002
        End If
        ' Val gives 0 for blank or non-numeric text, so both fail this check.
        If Val(Frm1003.Text1.Text) = 0 Then
            MsgBox("Serial No. Cannot Blank")
            Frm1003.Text1.Focus()
            CompanySchemeCheck = 0
            Exit Function
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(Frm1003.Text2) Then
            MsgBox("Date Cannot be Blank")
            Frm1003.Text2.Focus()
            CompanySchemeCheck = 0
            Exit Function
        End If
        If Frm1003.TxtCompany.Text.Trim = "" Then
            MsgBox("Company Name Not Selected ")
            Frm1003.TxtCompany.Focus()
            CompanySchemeCheck = 0
            Exit Function
        End If
        If Frm1003.Combo3.Text.Trim = "" Then
            MsgBox("Calculation Type Not Selected ")
            Frm1003.Combo3.Focus()
            CompanySchemeCheck = 0
            Exit Function
        End If
        ' Text8 is compared with 0 numerically, and it reads 0 after CompanySchemeClear.
        If Frm1003.Text8.Text = 0 Then
            MsgBox("No Item  Selected ")
            Frm1003.TextPrd.Focus()
            CompanySchemeCheck = 0
            Exit Function
        End If
        CompanySchemeCheck = 1
    End Function

    ''' <summary>
    ''' Prepares the form for the mode in Menu1003 and sets the window title. For a new scheme it
    ''' fills in today's date and the next serial number. With frmShow = 1 it also rewinds the party
    ''' and product tables, fills the calculation-basis choices and shows the form. For an edit it
    ''' sets the Modify captions and focuses the number box so the user can enter the scheme to
    ''' load.
    ''' </summary>
    Public Sub CompanySchemeLoad(ByRef frm1003 As Form1003, Optional ByVal frmShow As Int16 = 0)
        On Error Resume Next
        ' These indexes stay set for later Seek calls, including the party lookup in
        ' CompanySchemeRead.
        Mytable8.Index = "product1"
        Mytable3.Index = "party1"
        If Menu1003 = 1001 Then
            frm1003.Text = "Scheme Entry"
        ElseIf Menu1003 = 1002 Then
            frm1003.Text = "Scheme Edit"
        ElseIf Menu1003 = 1003 Then
            frm1003.Text = "Scheme Delete"
        End If
        If Menu1003 = 1001 Then
            frm1003.Text1.Visible = True
            frm1003.Text2.Text = VB.Format(Today, "dd/MM/yyyy")
            ' SK_NewMultiIntSNo receives the column and table names, the shared connection, the
            ' date in Text2 and the date column. Text2 is filled first because its value is passed
            ' in.
            frm1003.Text1.Text = CStr(SK_NewMultiIntSNo("sno", "companyscheme", G_Con, frm1003.Text2.Text, "[date]"))
            If frmShow = 1 Then
                If Val(Mytable3.RecordCount) > 0 Then
                    Mytable3.MoveFirst()
                End If
                If Val(Mytable8.RecordCount) > 0 Then
                    Mytable8.MoveFirst()
                End If
                ' Seven rate bases are offered, with PurchaseRate preselected. The chosen text is
                ' stored as calculationon and is passed to Sk_DelAllTransferInout when a new
                ' scheme is saved.
                frm1003.Combo3.Items.Clear()
                frm1003.Combo3.Items.Add("PurchaseRate")
                frm1003.Combo3.Items.Add("NetRate")
                frm1003.Combo3.Items.Add("TradeRate")
                frm1003.Combo3.Items.Add("SaleRate")
                frm1003.Combo3.Items.Add("MSRRate")
                frm1003.Combo3.Items.Add("InstRate")
                frm1003.Combo3.Items.Add("MRP")
                frm1003.Combo3.Text = "PurchaseRate"
                frm1003.Show()
            End If
        ElseIf Menu1003 = 1002 Then
            frm1003.Text1.Visible = True
            frm1003.Command2.Text = "&Modify"
            frm1003.Command3.Text = "Modify &Print"
            frm1003.Text1.Focus()
        ElseIf Menu1003 = 1003 Then
        End If
    End Sub
    ''' <summary>
    ''' Writes scheme circulars for a range of numbers to print.txt under WAreaAppPath, one page per
    ''' scheme, then shows PrintDialog with the tag SCHEMECIRCULAR. Each page has the company
    ''' heading, a centred title, the wrapped header text, the party name and city, the scheme
    ''' number and date, a numbered detail table padded to a fixed height, the remarks and the
    ''' wrapped footer. File 1 is the output; file 3 is a scratch file reused for header and footer
    ''' wrapping.
    ''' </summary>
    Public Sub CompanySchemePrint(ByRef Form1003 As Object)
        On Error Resume Next
        Dim Bstr As String = String.Empty
        Dim Fstr As String, Remarks1 As Integer, length As Integer
        Dim Sno7 As Integer
        Dim i As Integer
        Dim SnoNo As Integer
        Dim CompanyHEader As String = String.Empty
        Dim Pno1 As Integer
        Dim a As Integer, B As Integer
        Dim TempComp1 As String = String.Empty
        Dim Pcode As Integer
        Dim tempqty As String = String.Empty
        Dim J As Integer
        Dim F As Integer, B1 As Integer
        Dim M As Integer
        Dim DetailSql As String = String.Empty
        Dim Length1 As Integer
        Dim time As Integer
        Dim fnd As Integer
        Mytable1003.Index = "companyscheme1"
        Mytable8.Index = "product1"
        Mytable3.Index = "party1"
        ' The mode sets the range. New and edit print only the number in Text1. Mode 1004 asks for
        ' a start and an end: a start of 0 cancels, and an end of 0 prints the start number alone.
        If Menu1003 = 1001 Then
            B1 = Val(Form1003.Text1.Text.Trim)
            SnoNo = B1
            Sno7 = B1
        ElseIf Menu1003 = 1002 Then
            F = Val(Form1003.Text1.Text)
            SnoNo = F
            Sno7 = F
        ElseIf Menu1003 = 1004 Then
            SnoNo = InputBox("Enter Start no.")
            If SnoNo = 0 Then
                Exit Sub
            End If
            Sno7 = InputBox("Enter End No.")
            If Sno7 = 0 Then
                Sno7 = SnoNo
            End If
        End If
        FileOpen(1, WAreaAppPath & "\print.txt", OpenMode.Output)
        F = Val(SnoNo)
        B1 = Val(Sno7)
        Do While F <= B1
            i = F
            Mytable1003.Seek("=", i)
            ' A missing number anywhere in the range stops the whole run with a message, before
            ' PrintDialog is reached.
            If Mytable1003.NoMatch Then
                MsgBox("Invalid scheme No.")
                Exit Sub
            End If
            CompanyHEader = AlignCentre("Scheme Circular", 40)
            CompanyHeadDosGeneral()
            ' The title is written between the control characters Chr(14) and Chr(18), which go
            ' straight into the output file.
            Print(1, Chr(14))
            PrintLine(1, CompanyHEader)
            Print(1, Chr(18))
            FileOpen(3, WAreaAppPath & "\temp", OpenMode.Output)
            ' Length1 is the header field's stored size. Each pass scans 71 positions from the
            ' current point for a carriage return. If one is found, the text up to it is taken and
            ' marked with a trailing ~ as a hard line end; otherwise a 70-character chunk is taken
            ' as a soft wrap. Each piece goes to the scratch file as one line.
            Length1 = Mytable1003.Fields("header").FieldSize
            time = 0
            ' Wrapping runs only when a carriage return appears after the first character.
            ' Otherwise the scratch file stays empty and only the rule lines print.
            If Mytable1003.Fields("header").Value.ToString.IndexOf(ControlChars.Cr) > 0 Then
                Do While time < Length1
                    If time = 0 Then
                        a = 1
                    Else
                        a = time
                    End If
                    For B = a To a + 70
                        fnd = 0
                        If Mid(Mytable1003.Fields("header").Value, B, 1) = vbCr Then
                            fnd = 1 : Exit For
                        End If
                    Next
                    If fnd > 0 Then
                        length = B - time
                        If time > 0 Then
                            Bstr = Mytable1003.Fields("header").GetChunk(time - 1, length) + "~"
                        Else
                            Bstr = Mytable1003.Fields("header").GetChunk(0, length) + "~"
                        End If
                        time = time + 1
                        time = time + length
                    Else
                        length = 70
                        Bstr = Mytable1003.Fields("header").GetChunk(time, length)
                        time = time + Bstr.Length
                    End If
                    PrintLine(3, Bstr)
                Loop
            End If
            FileClose(3)
            PrintLine(1, New String("-", 80))
            ' On read-back, lines without ~ are soft wraps and AlignJustify spreads them to 70
            ' columns. Lines with ~ are cut at the marker and printed unstretched, so the last
            ' line of each paragraph is not spread out.
            FileOpen(3, WAreaAppPath & "\temp", OpenMode.Input)
            Do While Not EOF(3)
                Fstr = LineInput(3)
                Remarks1 = InStr(Fstr, "~")
                If Remarks1 = 0 Then
                    Fstr = AlignJustify(Fstr, 70)
                Else
                    Fstr = Mid(Fstr, 1, Remarks1 - 1)
                End If
                If Fstr.ToString.Length > 0 Then
                    PrintLine(1, Tab(1), Fstr)
                End If
            Loop
            FileClose(3)
            PrintLine(1, New String("-", 80))
            Pcode = Mytable1003.Fields("pcode").Value
            Mytable3.Seek("=", Pcode)
            If Not Mytable3.NoMatch Then
                Print(1, Tab(1), "Name :" & Mytable3.Fields("pname").Value)
                ' The city is blank when the party's city is null.
                If Not IsDBNull(Mytable3.Fields("city").Value) Then
                    TempComp1 = Mytable3.Fields("city").Value
                Else
                    TempComp1 = ""
                End If
            End If
            ' Print adds no newline, so the name and the scheme number share a line, and the
            ' date's PrintLine ends it.
            Print(1, Tab(52), "S.Cir. No.:" & Mytable1003.Fields("sno").Value)
            PrintLine(1, " Date :" & VB.Format(CDate(Mytable1003.Fields("date").Value.ToString), "dd/MM/yyyy"))
            PrintLine(1, Tab(1), "City :" & TempComp1, Tab(86))
            PrintLine(1, New String("-", 80))
            PrintLine(1, Tab(1), Tab(1), "Sno.", Tab(8), "Particulars ", Tab(26), "Pack", Tab(36), "Mfg.", Tab(47), "Scheme", Tab(57), " From ", Tab(67), " Upto ")

            PrintLine(1, New String("-", 80))
            DetailSql = "select companyschemedetail.* from companyschemedetail where sno = " & i.ToString.Trim
            mytemp = Db.OpenRecordset(DetailSql, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then
                mytemp.MoveFirst()
                J = 1
                Do While Not mytemp.EOF
                    Pno1 = mytemp.Fields("pno1").Value
                    Mytable8.Seek("=", Pno1)
                    If Not Mytable8.NoMatch Then
                        Print(1, Tab(1), J)
                        Print(1, Tab(5), Mid(Mytable8.Fields("pname").Value.ToString.Trim(), 1, 20))
                        Print(1, Tab(26), Mytable8.Fields("pack1").Value.ToString.Trim() & " x " & Mytable8.Fields("pack2").Value.ToString.Trim())
                        ' The manufacturer column looks up the product's company as a party and
                        ' shows at most 10 characters of its name.
                        Mytable3.Seek("=", Mytable8.Fields("company").Value)
                        If Not Mytable3.NoMatch Then
                            Print(1, Tab(36), Mid(Mytable3.Fields("pname").Value.ToString.Trim(), 1, 10))
                        End If
                    End If
                    ' The scheme column shows quantity plus free; for example, quantity 10 and
                    ' free 2 print as 10+2.
                    tempqty = mytemp.Fields("quantity").Value.ToString.Trim() & "+" & mytemp.Fields("free").Value.ToString.Trim()
                    Print(1, Tab(47), tempqty)
                    Print(1, Tab(57), mytemp.Fields("fromdate").Value)
                    Print(1, Tab(68), mytemp.Fields("todate").Value)
                    mytemp.MoveNext() : J += 1
                Loop
            End If
            ' J ends one past the last row number, so the blank lines pad the table to a fixed
            ' height. With 3 rows J is 4 and 16 blank lines follow. With no rows J stays 0 and 20
            ' blank lines are written; 19 or more rows add none.
            For M = 1 To 20 - J
                PrintLine(1, "  ")
            Next
            ' The remarks line prints narration, the joined text of at most 80 characters written
            ' by CompanySchemeAdd, and is skipped when blank.
            If Mytable1003.Fields("narration").Value.ToString.Trim.Length() > 0 Then
                PrintLine(1, New String("-", 80))
                PrintLine(1, "Remarks :" & Mytable1003.Fields("narration").Value)
            End If
            FileOpen(3, WAreaAppPath & "\temp", OpenMode.Output)
            ' The footer wraps the same way as the header. An empty chunk advances the position by
            ' one so the loop still reaches Length1, and empty scratch lines are skipped on
            ' read-back.
            Length1 = Mytable1003.Fields("footer").FieldSize
            time = 0
            If Mytable1003.Fields("footer").Value.ToString.IndexOf(ControlChars.Cr) > 0 Then
                Do While time < Length1
                    If time = 0 Then
                        a = 1
                    Else
                        a = time
                    End If
                    For B = a To a + 70
                        fnd = 0
                        If Mid(Mytable1003.Fields("footer").Value, B, 1) = vbCr Then
                            fnd = 1 : Exit For
                        End If
                    Next
                    If fnd > 0 Then
                        length = B - time
                        If time > 0 Then
                            Bstr = Mytable1003.Fields("footer").GetChunk(time - 1, length) + "~"
                        Else
                            Bstr = Mytable1003.Fields("footer").GetChunk(0, length) + "~"
                        End If
                        time = time + 1
                        time = time + length
                    Else
                        length = 70
                        Bstr = Mytable1003.Fields("footer").GetChunk(time, length)
                        If Bstr = "" Then
                            time = time + 1
                        Else
                            time = time + Len(Bstr)
                        End If
                    End If
                    PrintLine(3, Bstr)
                Loop
            End If
            FileClose(3)
            PrintLine(1, New String("-", 80))
            FileOpen(3, WAreaAppPath & "\temp", OpenMode.Input)
            Do While Not EOF(3)
                Fstr = LineInput(3)
                If Fstr <> "" Then
                    Remarks1 = InStr(Fstr, "~")
                    If Remarks1 = 0 Then
                        Fstr = AlignJustify(Fstr, 70)
                    Else
                        Fstr = Mid(Fstr, 1, Remarks1 - 1)
                    End If
                    If Fstr.ToString.Length > 0 Then
                        PrintLine(1, Tab(1), Fstr)
                    End If
                End If
            Loop
            FileClose(3)
            PrintLine(1, New String("-", 80))
            F = F + 1
            ' Chr(12), the form feed, starts each scheme on a new page.
            PrintLine(1, Chr(12))
        Loop
        ' print.txt is closed before PrintDialog is shown, so the file is complete when the dialog
        ' runs.
        FileClose(1)
        PrintDialog.Tag = "SCHEMECIRCULAR"
        PrintDialog.ShowDialog()
        Bstr = Nothing
        Fstr = Nothing
        length = Nothing
        F = Nothing
        B1 = Nothing
        SnoNo = Nothing
        Sno7 = Nothing
        i = Nothing
        CompanyHEader = Nothing
        Pcode = Nothing
        Pno1 = Nothing
        TempComp1 = Nothing
        Length1 = Nothing
        time = Nothing
        a = Nothing
        B = Nothing
        fnd = Nothing
        Remarks1 = Nothing
        tempqty = Nothing
        M = Nothing
        DetailSql = Nothing
    End Sub
End Module
