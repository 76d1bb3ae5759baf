' Handles the SMS Setting form's two ways of picking recipients: by account group or by a sale
' date range. The two radio buttons switch which input controls are shown, and clear the grid when
' it holds rows from the other mode. The date boxes are checked against the financial-year bounds
' (fDatejk/tDatejk and the yearfrom/yearto fields of Mytable1000) when focus leaves them and when
' Enter is pressed. The OK button loads counter-sale rows that have a phone number into
' DataGridView6, where only the tick column can be edited. The account-group box instead fills
' txtAcGroupNo and passes its text to JK_LoadPartySelection.
Imports ADODB
Imports DateFormatDll

Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to the selection and validation helpers alongside TxtAcGroup; its Text is what
    ''' JK_LoadPartySelection receives.
    ''' </summary>
    Public WithEvents txtAcGroupNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns False, with one message in laberr, when a date breaks the financial-year rules. tp
    ''' picks the checks: 1 checks the from date, 2 the to date, and 3 both. A box reading "/  /" is
    ''' the blank mask and skips its checks. The first failing check returns at once, so later rules
    ''' are not tested.
    ''' </summary>
    Public Function asCheckProperDate(ByVal fDate As String, ByVal tDate As String, ByVal tp As Integer, Optional ByRef laberr As String = "") As Boolean
        On Error Resume Next
        Dim bdate As Date = Nothing
        Dim edate As Date = Nothing
        ' fDatejk and tDatejk are the financial year's start and end, used as the outer bounds for
        ' both dates.
        bdate = fDatejk
        edate = tDatejk
        Dim dt() As String
        Dim bdtt As Date = Nothing
        dt = Split(fDate, "/")
        ' Uses implicit string-to-Date conversion. Under On Error Resume Next, a text that does
        ' not parse leaves bdtt at Date's default value, which lies before any year start and so
        ' fails the first check below.
        bdtt = fDate

        Dim tdt() As String
        Dim tDtt As Date = Nothing
        tdt = Split(tDate, "/")
        tDtt = tDate
        If tp = 1 Or tp = 3 Then
            If fDate.Trim <> "/  /" Then
                If bdtt < bdate Then
                    laberr = "From Date Is Less Than Start Of Fin Year."
                    asCheckProperDate = False
                    Exit Function
                End If
                If tDate.Trim <> "/  /" Then
                    ' The order check runs only when the to box is filled as well.
                    If bdtt > tDtt Then
                        laberr = "From Date Is Greater Than To Date."
                        asCheckProperDate = False
                        Exit Function
                    End If
                End If
                If bdtt > edate Then
                    laberr = "From Date Is greater Than End Of Fin Year."
                    asCheckProperDate = False
                    Exit Function
                End If
            End If
        End If
        If tp = 2 Or tp = 3 Then
            If tDate.Trim <> "/  /" Then
                If tDtt > edate Then
                    laberr = "To Date Is greater Than End Of Fin Year."
                    asCheckProperDate = False
                    Exit Function
                End If
                If tDate.Trim <> "/  /" Then
                    ' With a blank from date, bdtt stays at Date's default value, so this
                    ' comparison cannot fail.
                    If tDtt < bdtt Then
                        laberr = "To Date Is Less Than From Date."
                        asCheckProperDate = False
                        Exit Function
                    End If
                End If
                If tDtt < bdate Then
                    laberr = "To Date Is Less Than Start Of Fin Year."
                    asCheckProperDate = False
                    Exit Function
                End If
            End If
        End If
        ' Reached only when every check that tp selected has passed.
        asCheckProperDate = True
    End Function
    ''' <summary>
    ''' Runs the from-date rules when focus leaves the box. A partly typed date (under 10
    ''' characters, the length of dd/MM/yyyy) is first expanded by Sk_MaskDateConversion, so the
    ''' checks see a full date.
    ''' </summary>
    Private Sub TxtFromDate_Leave(sender As Object, e As EventArgs) Handles TxtFromDate.Leave
        On Error Resume Next
        Dim errMsg As String = String.Empty : Dim ch As Boolean
        If TxtFromDate.Text.Trim <> "/  /" Then
            If TxtFromDate.Text.Trim.Length < 10 Then
                TxtFromDate.Text = Sk_MaskDateConversion(TxtFromDate.Text)
            End If
        End If
        If IsMaskDateBlank(TxtFromDate) = False Then
            Dim laberr As String = String.Empty
            ch = asCheckProperDate(TxtFromDate.Text.Trim, TxtToDate.Text.Trim, 1, laberr)
            If ch = False Then
                errMsg = laberr
                MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                ' Focus goes back to the box with its text selected, so the user can retype the
                ' date at once.
                TxtFromDate.Focus()
                TxtFromDate.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to date-range mode: hides the group box and shows the date boxes and the OK button.
    ''' </summary>
    Private Sub RadCheck2_CheckedChanged(sender As Object, e As EventArgs) Handles RadCheck2.CheckedChanged
        On Error Resume Next
        If RadCheck2.Checked = True Then
            ' DataGridView6.Tag records which loader filled the grid (JK_ShowCounterSaleListForSMS
            ' sets "S"). The rows are cleared only when that Tag differs, case-insensitively, from
            ' this option's Tag, so selecting the matching mode again keeps them.
            If RadCheck2.Tag.ToString.ToUpper <> DataGridView6.Tag.ToString.ToUpper Then
                DataGridView6.DataSource.Clear()
            End If
            labSelectAcGroup.Text = "Select Date Range"
            TxtAcGroup.Visible = False
            labFromDate.Visible = True
            labToDate.Visible = True
            TxtFromDate.Visible = True
            TxtToDate.Visible = True
            btnok.Visible = True
            TxtFromDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Switches to account-group mode, the reverse of RadCheck2: hides the date inputs and shows
    ''' the group box.
    ''' </summary>
    Private Sub RadCheck1_CheckedChanged(sender As Object, e As EventArgs) Handles RadCheck1.CheckedChanged
        On Error Resume Next
        If RadCheck1.Checked = True Then
            ' Same Tag comparison as in RadCheck2, so rows loaded for this mode survive a
            ' reselect.
            If RadCheck1.Tag.ToString.ToUpper <> DataGridView6.Tag.ToString.ToUpper Then
                DataGridView6.DataSource.Clear()
            End If
            labFromDate.Visible = False
            labToDate.Visible = False
            TxtFromDate.Visible = False
            TxtToDate.Visible = False
            btnok.Visible = False
            labSelectAcGroup.Text = "Select Account Group"
            TxtAcGroup.Visible = True
            TxtAcGroup.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Escape on these controls hands focus back to the grid.
    ''' </summary>
    Private Sub RadCheck1_KeyDown(sender As Object, e As KeyEventArgs) Handles RadCheck1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            DataGridView6.Focus()
        End If
    End Sub

    Private Sub RadCheck1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadCheck1.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub RadCheck2_KeyDown(sender As Object, e As KeyEventArgs) Handles RadCheck2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            DataGridView6.Focus()
        End If
    End Sub

    Private Sub RadCheck2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadCheck2.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtToDate_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtToDate.KeyDown
        On Error Resume Next
        Call Keyb(e)
        If e.KeyCode = Keys.Escape Then
            DataGridView6.Focus()
        End If

    End Sub

    ''' <summary>
    ''' On Enter, fills blank date boxes with the financial-year bounds and then checks the to date.
    ''' bdt ends up as the from date (typed or defaulted) and edt as the year end.
    ''' </summary>
    Private Sub TxtToDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtToDate.KeyPress
        On Error Resume Next
        Dim ch As Boolean : Dim errMsg As String : Dim bdt As Date, edt As Date
        Call KeyF(e)
        If Asc(e.KeyChar) = 13 Then
            bdt = fDatejk
            edt = tDatejk
            If TxtFromDate.Text.Trim = "/  /" Then
                TxtFromDate.Text = Format(bdt, "dd/MM/yyyy")
            Else
                ' Implicit conversion of the box text to Date.
                bdt = TxtFromDate.Text.Trim
            End If
            If TxtToDate.Text.Trim = "/  /" Then
                TxtToDate.Text = Format(edt, "dd/MM/yyyy")
            End If
            If TxtToDate.Text.Trim <> "/  /" Then
                ' A full 10-character date is compared straight away. A shorter one is first
                ' expanded, then checked by asCheckProperDate with tp 2 (to-date rules only), and
                ' then goes through the same two comparisons.
                If TxtToDate.Text.Trim.Length = 10 Then
                    ' Comparing a Date with the box text converts the text to Date implicitly.
                    If bdt > TxtToDate.Text Then
                        errMsg = "To Date Is Less Than From Date."
                        MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtToDate.SelectAll()
                        TxtToDate.Focus()
                        Exit Sub
                    ElseIf edt < TxtToDate.Text Then
                        errMsg = "To Date Is Greater Than End Of Fin Year."
                        MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtToDate.SelectAll()
                        TxtToDate.Focus()
                    End If
                Else
                    TxtToDate.Text = Sk_MaskDateConversion(TxtToDate.Text)
                    If IsMaskDateBlank(TxtToDate) = False Then
                        Dim laberr As String = String.Empty
                        ch = asCheckProperDate(TxtFromDate.Text.Trim, TxtToDate.Text.Trim, 2, laberr)
                        If ch = False Then
                            errMsg = laberr
                            MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                            TxtToDate.Focus()
                            TxtToDate.SelectAll()
                            Exit Sub
                        End If
                    End If
                    If bdt > TxtToDate.Text Then
                        errMsg = "To Date Is Less Than From Date."
                        MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtToDate.SelectAll()
                        TxtToDate.Focus()
                        Exit Sub
                    ElseIf edt < TxtToDate.Text Then
                        errMsg = "To Date Is Greater Than End Of Fin Year."
                        MsgBox(errMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtToDate.SelectAll()
                        TxtToDate.Focus()
                    End If
                End If
            Else
                TxtToDate.Text = edt
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the to box, sets cdt1 to a start date. That is the from date when it lies inside
    ''' Mytable1000's year bounds; otherwise it beeps ten times and sends focus to the from box.
    ''' </summary>
    Private Sub TxtToDate_Leave(sender As Object, e As EventArgs) Handles TxtToDate.Leave
        On Error Resume Next
        Dim cdt As Date, x As Integer, dnewyear As Date
        If IsMaskDateBlank(TxtToDate) = False Then
            Call Sk_Fulldate(TxtToDate)
            If IsDate(TxtFromDate.Text) Then
                cdt = Format(CDate(TxtFromDate.Text), "dd/MM/yyyy")
            End If
            ' Val reads only the leading digits, so a dd/MM/yyyy text yields its day number. With
            ' a day of 15, Val gives 15, this branch runs and only the year-end bound is checked;
            ' a leading 0 or a non-digit checks both bounds instead.
            If Val(TxtToDate.Text) > 0 Then
                If cdt > Mytable1000.Fields("yearto").Value Then
                    For x = 1 To 10
                        Beep()
                    Next
                    TxtFromDate.Focus()
                Else
                    cdt1 = cdt
                End If
            Else
                If cdt < Mytable1000.Fields("yearfrom").Value Or cdt > Mytable1000.Fields("yearto").Value Then
                    For x = 1 To 10
                        Beep()
                    Next
                    TxtFromDate.Focus()
                Else
                    cdt1 = cdt
                End If
            End If
        Else
            ' With a blank to box, cdt1 falls back to the year start, or to GetStartDateFrom(0)
            ' when Val finds a nonzero number. yearfrom is used only when it is not DBNull;
            ' otherwise cdt1 keeps its previous value.
            If Val(TxtToDate.Text) = 0 Then
                If Not IsDBNull(Mytable1000.Fields("yearfrom").Value) Then
                    cdt1 = Mytable1000.Fields("yearfrom").Value
                End If
            Else
                dnewyear = GetStartDateFrom(0)
                If IsDate(dnewyear) Then
                    cdt1 = dnewyear
                Else
                    If Not IsDBNull(Mytable1000.Fields("yearfrom").Value) Then
                        cdt1 = Mytable1000.Fields("yearfrom").Value
                    End If
                End If
            End If
        End If
        cdt = Nothing : x = Nothing : dnewyear = Nothing
    End Sub


    Private Sub TxtFromDate_Enter(sender As Object, e As EventArgs) Handles TxtFromDate.Enter
        On Error Resume Next
        ' SelectAll runs on both Enter and GotFocus, so the text is selected however the box gains
        ' focus; sender is late-bound.
        sender.SelectAll()
    End Sub
    Private Sub TxtFromDate_GotFocus(sender As Object, e As EventArgs) Handles TxtFromDate.GotFocus
        On Error Resume Next
        sender.SelectAll()
    End Sub
    Private Sub TxtToDate_Enter(sender As Object, e As EventArgs) Handles TxtToDate.Enter
        On Error Resume Next
        sender.SelectAll()
    End Sub
    Private Sub TxtToDate_GotFocus(sender As Object, e As EventArgs) Handles TxtToDate.GotFocus
        On Error Resume Next
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' On Enter, opens a multi-selection list of group names at a fixed screen position. The list
    ''' is limited to group numbers 1, 2, 30 and 31 and sorted by name.
    ''' </summary>
    Private Sub TxtAcGroup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAcGroup.KeyPress
        On Error Resume Next
        Dim str4 As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            str4 = "Select groupname As B From [groupaccount] where groupaccno=1 or groupaccno=2 or groupaccno=30 or groupaccno=31 Order By groupname"
            Call Sk_MultiSelectionwindow(TxtAcGroup, str4, "ACCOUNT GROUP LIST", G_Con, txtAcGroupNo, New Point(661, 214))
            ' Runs after the selection window and before JK_LoadPartySelection, which reads
            ' txtAcGroupNo.Text. This way the load sees txtAcGroupNo as these two helpers left it.
            Call SK_MultiStrvalidate(TxtAcGroup, txtAcGroupNo, "groupaccno", "groupname", "[groupACCOUNT]", G_Con)
            Call JK_LoadPartySelection(txtAcGroupNo.Text)
        End If
        str4 = Nothing
    End Sub


    Private Sub TxtAcGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAcGroup.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Escape Then
            DataGridView6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as pressing Enter, except that the window is opened with no position given.
    ''' </summary>
    Private Sub TxtAcGroup_DoubleClick(sender As Object, e As EventArgs) Handles TxtAcGroup.DoubleClick
        On Error Resume Next
        Dim str4 As String = String.Empty
        str4 = "Select groupname As B From [groupaccount] where groupaccno=1 or groupaccno=2 or groupaccno=30 or groupaccno=31 Order By groupname"
        Call Sk_MultiSelectionwindow(TxtAcGroup, str4, "ACCOUNT GROUP LIST", G_Con, txtAcGroupNo, Nothing)
        Call SK_MultiStrvalidate(TxtAcGroup, txtAcGroupNo, "groupaccno", "groupname", "[groupACCOUNT]", G_Con)
        Call JK_LoadPartySelection(txtAcGroupNo.Text)
        str4 = Nothing
    End Sub

    ''' <summary>
    ''' Passes the two TextBox controls themselves, not their text; the loader reads .Text from
    ''' them.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        On Error Resume Next
        Call JK_ShowCounterSaleListForSMS(TxtFromDate, TxtToDate)
    End Sub

    ''' <summary>
    ''' Loads counter sales that have a usable phone number into DataGridView6 for SMS selection.
    ''' The parameters are untyped and late-bound, and are expected to be the two date TextBoxes.
    ''' </summary>
    Public Sub JK_ShowCounterSaleListForSMS(fDate, tDate)
        On Error Resume Next
        Dim str1 As Object, Str2, str3 As String
        Dim billlenth As Integer
        Dim rs As ADODB.Recordset
        Dim DS As Date, de As Date : Dim Mess As Object
        If Trim(fDate) <> "/  /" And Trim(tDate) <> "/  /" Then
            DS = Format(CDate(fDate.Text), "dd/MM/yyyy")
            de = Format(CDate(tDate.Text), "dd/MM/yyyy")
        Else
            ' With a blank box, the range is the financial year widened by one day at each end.
            ' FromOADate reads each value as an OLE Automation serial, so the -1 and +1 each move
            ' by one day.
            DS = Date.FromOADate(Mytable1000.Fields("yearfrom").Value - 1)
            de = Date.FromOADate(Mytable1000.Fields("yearto").Value + 1)
            If Mess = True Then
                Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                If DS < Mytable1000.Fields("yearfrom").Value Then
                    DS = Mytable1000.Fields("yearfrom").Value
                End If
                If de > Mytable1000.Fields("yearto").Value Then
                    de = Mytable1000.Fields("yearto").Value
                End If
            End If
        End If
        ' Only the first phone column is ticked, and all three boxes are locked, because the query
        ' below returns PHONE2 and PHONE3 as empty strings.
        ChecPhone2.CheckState = CheckState.Unchecked
        ChecPhone3.CheckState = CheckState.Unchecked
        ChecPhone1.CheckState = CheckState.Checked

        ChecPhone1.Enabled = False : ChecPhone2.Enabled = False : ChecPhone3.Enabled = False

        Dim discountArea As Integer
        rs = New ADODB.Recordset
        ' discountArea is the character position where the numeric part of an invoice number
        ' starts. When SALE bill series exist, it comes from the BillSeriesSize parameter;
        ' otherwise it is 1, meaning the whole number. The recordset is opened with cursor type 3
        ' (static) so that RecordCount is filled.
        str1 = "select * from billseries where billtype='SALE'"
        rs.Open(str1, G_Con, 3, -1)
        If rs.RecordCount > 0 Then
            discountArea = GetParameterDataTable("BillSeriesSize", False, 0)
        Else
            discountArea = 1
        End If
        rs.Close()

        ' Clears the inputs and tags the grid "S", so the mode radio buttons can tell these rows
        ' came from this loader.
        TxtAcGroup.Text = "" : TxtFromDate.Text = "" : TxtToDate.Text = ""
        chkdgv4.Checked = False
        DataGridView6.Tag = "S"
        Dim strr4 As String = String.Empty

        ' Access SQL run through OleDb. The phone is SALE.PHONE1, falling back to PARTY.PHONE1
        ' when it is null or empty, and rows with neither are dropped. Date literals are written
        ' MM/dd/yyyy inside # because Access reads them month first. Sorting by Val(Mid(invno,
        ' discountArea)) orders invoices numerically: with discountArea 3, "AB9" gives 9 and
        ' "AB12" gives 12, so AB9 comes first, not after AB12 as in text order. AMOUNT is gross
        ' minus paid, rounded to two places and turned back into a number by Val.
        strr4 = "SELECT 'false' as chk, party.pName, IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1) as PHONE1, '' as PHONE2, '' as PHONE3, sale.invno as INVNO, Format(sale.invdate,'dd/MM/yyyy') as INVDATE, Format(sale.invtime,'HH:MM AM/PM') as INVTIME, " & _
                " val(Format(VAL(sale.gross),'########0.00')) as GROSS, val(Format(VAL(sale.Paid),'########0.00')) as PAID, val(Format(VAL(sale.gross-sale.paid),'########0.00')) as AMOUNT, " & _
                " Format(sale.duedate,'dd/MM/yyyy') as DUEDATE, iif(sale.invoicetype=1,'CASH','CREDIT') as INVOICETYPE " & _
                " FROM (sale INNER JOIN party ON sale.pcode = party.pcode) " & _
                " where IIF(SALE.PHONE1 IS NULL OR SALE.PHONE1='',PARTY.PHONE1,SALE.PHONE1)  <> '' and sale.invdate between #" & Format(DS, "MM/dd/yyyy") & "# and #" & Format(de, "MM/dd/yyyy") & "# Order By invdate asc,val(mid(invno," & LTrim(Str(discountArea)) & ")) asc"
        Dim ds1 As DataTable = New DataTable()
        Dim adapter1 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(strr4, ADOStrcnn)
        adapter1.Fill(ds1)
        DataGridView6.DataSource = ds1

        ' Only the chk tick column stays editable; every data column is locked.
        For Each dg As DataGridViewColumn In DataGridView6.Columns
            If dg.DataPropertyName = "chk" Then
                dg.ReadOnly = False
            Else
                dg.ReadOnly = True
            End If
        Next
        ' Puts the cursor on the first row's tick cell and focuses the grid.
        DataGridView6.CurrentCell = DataGridView6(0, 0)
        DataGridView6.Focus()
        adapter1.Dispose()
        Exit Sub
TheErr:
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Class
