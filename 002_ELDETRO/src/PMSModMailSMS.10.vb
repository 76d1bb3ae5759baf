' Loads mail settings and record-name lists from the database into form controls, builds a
' one-line summary from a day report, shifts character codes in strings, and adds rows to a
' phone-number grid. The settings and list routines read through ADO with static cursors and write
' directly into controls on PmsFrmMailSms or JK_FormEmailSetting, so those forms must exist when
' the routines run. The four database routines share one error-handling pattern. Lock or update
' failures are logged and retried after a two-second pause, and other errors are logged and
' skipped. pmsEncrypt and pmsDecrypt undo each other because both shift by the text's length, and
' the shift never changes that length.
Option Strict Off
Option Explicit On

Imports PMSWNET.LogWrite
Imports PMSWNET.clsEncryption
Imports ADODB

Partial Module PMSModMailSMS

    ''' <summary>
    ''' Looks up the report mail template for the transaction typed in invoicetypeComboBox3 and
    ''' copies it into the JK_FormEmailSetting controls, or resets those controls to defaults when
    ''' no template matches.
    ''' </summary>
    Public Sub JK_getmailsettingForReport()
        On Error GoTo Err
        Dim strSql As String = String.Empty
        Dim attachmentType As Integer = 2
        Dim adoConnection As New ADODB.Connection
        ' Opens a separate connection built from G_Con's connection string and closes it at the
        ' end, so G_Con itself is left untouched.
        adoConnection.ConnectionString = G_Con.ConnectionString
        adoConnection.Open()
        Dim adoRecordset As New ADODB.Recordset
        With JK_FormEmailSetting
            ' Doubling each single quote keeps a transaction name such as O'Neil from ending the
            ' SQL string early; p_type=3 limits the match to this report kind of template.
            strSql = "select * from mailtextsetting where [transaction]='" + Trim(.invoicetypeComboBox3.Text).Replace("'", "''") + "' and p_type=3"
            ' Cursor type 3 is a static cursor, which makes RecordCount return the real number of
            ' matching rows instead of -1.
            adoRecordset.Open(strSql, adoConnection, 3, -1)
            If adoRecordset.RecordCount > 0 Then
                ' Writes the stored transaction name back into the combo, so the displayed text
                ' takes the database's spelling and casing.
                .invoicetypeComboBox3.Text = CStr(IIf(IsDBNull(adoRecordset.Fields("transaction").Value) = True, "", adoRecordset.Fields("transaction").Value))
                .subjectRichTextBox3.Text = CStr(IIf(IsDBNull(adoRecordset.Fields("subject").Value) = True, "", adoRecordset.Fields("subject").Value))
                .matterRichTextBox3.Text = CStr(IIf(IsDBNull(adoRecordset.Fields("mailtext").Value) = True, "", adoRecordset.Fields("mailtext").Value))
                .footerRichTextBox3.Text = CStr(IIf(IsDBNull(adoRecordset.Fields("footer").Value) = True, "", adoRecordset.Fields("footer").Value))
                .footerCheck3.Checked = CBool(IIf(IsDBNull(adoRecordset.Fields("sendfooter").Value) = True, "", adoRecordset.Fields("sendfooter").Value))
                ' A null attachment counts as 2 and selects Radxls; any other value selects
                ' Radpdf, so an attachment of 1 checks the pdf option.
                attachmentType = CInt(IIf(IsDBNull(adoRecordset.Fields("attachment").Value) = True, "2", adoRecordset.Fields("attachment").Value))
                If attachmentType = 2 Then
                    .Radxls.Checked = True
                Else
                    .Radpdf.Checked = True
                End If
                .activeCheck3.Checked = CBool(IIf(IsDBNull(adoRecordset.Fields("active").Value) = True, "", adoRecordset.Fields("active").Value))
                ' A null or zero InstantMail leaves the box unchecked, and any nonzero value
                ' checks it.
                .che_InstantMail3.Checked = CBool(IIf(IsDBNull(adoRecordset.Fields("InstantMail").Value) = True, False, IIf(adoRecordset.Fields("InstantMail").Value = 0, False, True)))
            Else
                ' With no match, every control is reset so values from a previously loaded
                ' transaction do not stay on screen.
                .subjectRichTextBox3.Text = ""
                .matterRichTextBox3.Text = ""
                .footerRichTextBox3.Text = ""
                .footerCheck3.Checked = False
                .Radxls.Checked = True
                .activeCheck3.Checked = False
                .che_InstantMail3.Checked = False
            End If

        End With

        ' The recordset is closed before the connection it depends on.
        If Not adoRecordset Is Nothing Then adoRecordset.Close()
        If Not adoConnection Is Nothing Then adoConnection.Close()

        strSql = Nothing
        adoConnection = Nothing
        adoRecordset = Nothing

        Exit Sub
Err:

        Dim ex1 As Object
        Dim st As System.Diagnostics.StackFrame
        Dim File As String
        ' The trace is built from the caught exception with file information so that its text can
        ' be logged.
        ex1 = New System.Diagnostics.StackTrace(Err.GetException, True)
        ' Keeps only the last eight characters of the trace text as the location written to the
        ' log.
        File = Microsoft.VisualBasic.Right(ex1.ToString, 8)
        Dim procedureName As String = String.Empty
        ' Each pass overwrites procedureName, so only the method name of the last frame is kept.
        For Each st In ex1.GetFrames
            procedureName = st.GetMethod.Name + vbCrLf
        Next
        ' For lock or update conflicts, the error is logged, then Resume re-runs the failing
        ' statement after two seconds, and this repeats for as long as the same error comes back.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' WriteAllText with append set to False replaces the log file, so it only ever holds
            ' the most recent error.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False) ' Program file path and name"
        ' Any other error is logged and execution continues after the failing statement, which can
        ' leave the form only partly filled.
        Resume Next
    End Sub

    ''' <summary>
    ''' Converts the invoice type chosen on PmsFrmMailSms into a list of RemarksStyle codes and
    ''' loads the matching record names from distributionparameter into recordNameCombo.
    ''' </summary>
    Public Sub mkm_getRecordName()
        On Error GoTo Err
        Dim retData As Integer
        Dim RemarksStyle As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim strSql As String = String.Empty

        With PmsFrmMailSms
            ' Each test compares the trimmed, upper-cased combo text, so "  sale " matches "SALE"
            ' and yields "1101,1102"; empty text yields "999".
            If .invoicetypeComboBox.Text.Trim.ToUpper = "" Then RemarksStyle = "999"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "SALE" Then RemarksStyle = "1101,1102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "PURCHASE" Then RemarksStyle = "2101,2102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "TRANSFER OUT" Then RemarksStyle = "3301,3302"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "TRANSFER IN" Then RemarksStyle = "3201,3202"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "CREDIT NOTE" Then RemarksStyle = "3101,3102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "DEBIT NOTE" Then RemarksStyle = "31301,31302"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "MONEY RECEIPT" Then RemarksStyle = "1501,1502"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "VOUCHER" Then RemarksStyle = "5101,5102"

            Rs = New ADODB.Recordset
            ' The code list is put into the IN clause without quotes, so the codes are compared as
            ' numbers.
            strSql = "Select recordname From distributionparameter Where RemarksStyle IN (" & RemarksStyle & ")"
            Rs.Open(strSql, G_Con, 3, -1)
            retData = Rs.RecordCount
            ' The combo is emptied before filling, so calling this again does not duplicate
            ' entries.
            .recordNameCombo.Text = ""
            .recordNameCombo.Items.Clear()
            If retData > 0 Then
                While Not Rs.EOF
                    .recordNameCombo.Items.Add(Rs.Fields("recordname").Value)
                    Rs.MoveNext()
                End While
            End If

        End With
        retData = Nothing
        RemarksStyle = Nothing
        Rs = Nothing
        strSql = Nothing
        Exit Sub
' Same log-and-retry or log-and-skip handling as the settings loader.
Err:

        Dim ex1 As Object
        Dim st As System.Diagnostics.StackFrame
        Dim File As String
        ex1 = New System.Diagnostics.StackTrace(Err.GetException, True)
        File = Microsoft.VisualBasic.Right(ex1.ToString, 8)
        Dim procedureName As String = String.Empty
        For Each st In ex1.GetFrames
            procedureName = st.GetMethod.Name + vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False) ' Program file path and name"
        Resume Next
    End Sub

    ''' <summary>
    ''' Does the same as mkm_getRecordName but for JK_FormEmailSetting, and also maps QUOTATION,
    ''' PACK, SALE ORDER and SAMPLE to their own code pairs.
    ''' </summary>
    Public Sub JK_getRecordName()
        On Error GoTo Err
        Dim retData As Integer
        Dim RemarksStyle As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim strSql As String = String.Empty

        With JK_FormEmailSetting
            If .invoicetypeComboBox.Text.Trim.ToUpper = "" Then RemarksStyle = "999"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "SALE" Then RemarksStyle = "1101,1102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "PURCHASE" Then RemarksStyle = "2101,2102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "TRANSFER OUT" Then RemarksStyle = "3301,3302"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "TRANSFER IN" Then RemarksStyle = "3201,3202"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "CREDIT NOTE" Then RemarksStyle = "3101,3102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "DEBIT NOTE" Then RemarksStyle = "31301,31302"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "MONEY RECEIPT" Then RemarksStyle = "1501,1502"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "VOUCHER" Then RemarksStyle = "5101,5102"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "QUOTATION" Then RemarksStyle = "31001,31002"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "PACK" Then RemarksStyle = "1201,1202"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "SALE ORDER" Then RemarksStyle = "1301,1302"
            If .invoicetypeComboBox.Text.Trim.ToUpper = "SAMPLE" Then RemarksStyle = "1401,1402"

            Rs = New ADODB.Recordset
            strSql = "Select recordname From distributionparameter Where RemarksStyle IN (" & RemarksStyle & ")"
            Rs.Open(strSql, G_Con, 3, -1)
            retData = Rs.RecordCount
            ' Items are cleared before the loop, so each call shows only the names for the current
            ' type.
            .recordNameCombo.Items.Clear()
            .recordNameCombo.Text = ""
            If retData > 0 Then
                While Not Rs.EOF
                    .recordNameCombo.Items.Add(Rs.Fields("recordname").Value)
                    Rs.MoveNext()
                End While
            End If

        End With
        retData = Nothing
        RemarksStyle = Nothing
        Rs = Nothing
        strSql = Nothing
        Exit Sub
' Same log-and-retry or log-and-skip handling as the other database routines.
Err:

        Dim ex1 As Object
        Dim st As System.Diagnostics.StackFrame
        Dim File As String
        ex1 = New System.Diagnostics.StackTrace(Err.GetException, True)
        File = Microsoft.VisualBasic.Right(ex1.ToString, 8)
        Dim procedureName As String = String.Empty
        For Each st In ex1.GetFrames
            procedureName = st.GetMethod.Name + vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False) ' Program file path and name"
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the day report into Form11's grid for the company's year and returns the date range
    ''' followed by ten cells of the grid's second-to-last row, joined by commas.
    ''' </summary>
    Public Function RG_DMWReportEmailSMS(ByRef ShowDate As Boolean) As String
        Dim dayReport As Object
        On Error GoTo Err

        Dim dtr As Integer
        Dim cls As Integer

        Dim STRVchtype As String = String.Empty
        Dim remarkstyle As String = String.Empty

        Dim ToPrint As String
        Dim pageNo As Integer
        Dim collength As Integer

        Dim StrFromDate As String = String.Empty
        Dim StrToDate As String = String.Empty
        Dim strSql As String = String.Empty

        Dim ADOR As ADODB.Recordset

        ADOR = New ADODB.Recordset
        ' Only the first row of company is read for the year bounds and prefix.
        strSql = "SELECT yearfrom, yearto,prefix From company"
        ADOR.Open(strSql, G_Con, 3, -1)
        ' The bounds are widened by one day on each side, so a yearfrom serial of 45000 gives cdt1
        ' at 44999 and a yearto of 45364 gives cdt2 at 45365.
        cdt1 = DateTime.FromOADate(ADOR.Fields("yearfrom").Value - 1)
        cdt2 = ADOR.Fields("yearto").Value + 1
        ADOR.Close()

        ' When ShowDate is True, the range is formatted later from cdt1 and cdt2 as they stand
        ' after Get_Dialog, without undoing the one-day widening.
        If ShowDate = True Then
            Get_Dialog(0, 0, 0, 0, "report.date-range")
        End If

        ' The month-first strings go to SK_DayReport along with the date values themselves.
        StrFromDate = Format(cdt1, "MM/dd/yyyy")
        StrToDate = Format(cdt2, "MM/dd/yyyy")

        ' Form11 is cleared first so that the grid read below holds only this run's rows.
        Call Form11Clear()

        dtr = 3
        cls = 1

        Call dayReport.SK_DayReport(dtr, cls, Form11, ADOStrcnn, StrFromDate, StrToDate, cdt1, cdt2, LoginOperator, remarkstyle, STRVchtype, 1)

        ToPrint = ""
        ' pageNo holds the grid's row count, so pageNo - 2 is the second-to-last row; with 12
        ' rows, row index 10 is read.
        pageNo = Form11.MSHFlexGrid1.Rows
        collength = Form11.MSHFlexGrid1.Cols

        If ShowDate = False Then
            ' Adding and removing one day undoes the earlier widening, so serials 44999 and 45365
            ' print as the dates for 45000 and 45364.
            ToPrint = Format(DateTime.FromOADate(cdt1.ToOADate + 1), "dd/MM/yy") + " " + "-" + " " + Format(DateTime.FromOADate(cdt2.ToOADate - 1), "dd/MM/yy")
        Else
            ToPrint = Format(cdt1, "dd/MM/yy") + " " + "-" + " " + Format(cdt2, "dd/MM/yy")
        End If

        ' Columns 1 to 10 are appended and column 0 is skipped, giving "dd/MM/yy -
        ' dd/MM/yy,c1,...,c10".
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 1)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 2)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 3)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 4)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 5)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 6)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 7)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 8)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 9)
        ToPrint = ToPrint & "," & Form11.MSHFlexGrid1.TextMatrix(pageNo - 2, 10)

        RG_DMWReportEmailSMS = ToPrint
        StrFromDate = Nothing
        StrToDate = Nothing
        ' Form11 is released only after its grid has been read.
        Form11 = Nothing
        dayReport = Nothing
        dtr = Nothing
        cls = Nothing
        STRVchtype = Nothing
        remarkstyle = Nothing
        strSql = Nothing

        Exit Function
' If an error is skipped by Resume Next, the function can return an empty or partial string.
Err:

        Dim ex1 As Object
        Dim st As System.Diagnostics.StackFrame
        Dim File As String
        ex1 = New System.Diagnostics.StackTrace(Err.GetException, True)
        File = Microsoft.VisualBasic.Right(ex1.ToString, 8)
        Dim procedureName As String = String.Empty
        For Each st In ex1.GetFrames
            procedureName = st.GetMethod.Name + vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & File & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procedureName & vbCrLf, False) ' Program file path and name"
        Resume Next

    End Function

    ''' <summary>
    ''' Shifts every character code up by the length of the text, so "AB" (length 2) becomes "CD",
    ''' because 65 and 66 become 67 and 68.
    ''' </summary>
    Public Function pmsEncrypt(ByRef txtValue As String) As String
        Dim iLength As Integer = Len(txtValue)
        Dim iCount As Integer
        Dim sXlat As String = String.Empty
        Dim sSave As String = String.Empty
        For iCount = 1 To Len(txtValue)
            sXlat = Asc(Mid(txtValue, iCount, 1))
            ' sXlat briefly holds the character code as a string, and CDbl turns it back into a
            ' number before the shift.
            sXlat = Chr(CInt(CDbl(sXlat) + iLength))
            sSave = sSave & sXlat
        Next
        pmsEncrypt = sSave
        iLength = Nothing
        iCount = Nothing
        sXlat = Nothing
        sSave = Nothing
    End Function

    ''' <summary>
    ''' Reverses pmsEncrypt by subtracting the text's length from each code; this works because the
    ''' shift keeps the length the same, so "CD" returns to "AB".
    ''' </summary>
    Public Function pmsDecrypt(ByVal txtValue As String) As String
        Dim iLength As Integer = txtValue.Length
        Dim iCount As Integer
        Dim sXlat As String = String.Empty
        Dim sSave As String = String.Empty
        For iCount = 1 To Len(txtValue)
            sXlat = Asc(Mid(txtValue, iCount, 1))
            ' Subtracts the same length that was added, restoring the original code.
            sXlat = Chr(CInt(CDbl(sXlat) - iLength))
            sSave = sSave & sXlat
        Next
        pmsDecrypt = sSave
        iLength = Nothing
        iCount = Nothing
        sXlat = Nothing
        sSave = Nothing
    End Function

    ''' <summary>
    ''' Appends the name and number typed on PmsFrmMailSms as a new last row of dgSmsMgtPhNoSetting,
    ''' then clears the inputs for the next entry.
    ''' </summary>
    Public Sub rKAddNewRecordInGrid()
        ' Any failure here is skipped silently, and the remaining steps still run.
        On Error Resume Next
        Dim RowNo As Integer
        With PmsFrmMailSms
            ' The grid grows by one row first, so Rows - 1 is the index of the new empty row.
            .dgSmsMgtPhNoSetting.Rows = .dgSmsMgtPhNoSetting.Rows + 1
            RowNo = .dgSmsMgtPhNoSetting.Rows - 1
            .dgSmsMgtPhNoSetting.TextMatrix(RowNo, 0) = .Txtmgtperson.Text.Trim
            ' Val reads only the leading number, so "98ab" is stored as 98 and text without a
            ' leading digit is stored as 0.
            .dgSmsMgtPhNoSetting.TextMatrix(RowNo, 1) = Val(.txtmgtPersonNo.Text)
            ' Clearing both boxes and focusing the name box lets the next person be typed straight
            ' away.
            .Txtmgtperson.Text = ""
            .txtmgtPersonNo.Text = ""
            .Txtmgtperson.Focus()
        End With
        RowNo = Nothing
    End Sub


End Module
