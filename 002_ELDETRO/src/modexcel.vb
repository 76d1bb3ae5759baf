''' <summary>
''' Builds and writes a standard header block for Excel report worksheets, working through
''' late-bound COM objects. GetStandardExcelHeaderInfo splits a raw report title into company, title
''' and period text, and GetExcelCompanyHeader assembles a two-line company header from fields read
''' through GetExcelCompanyField. WriteStandardExcelReportHeader combines both: it inserts two rows
''' above the sheet and formats rows 1 to 3. Every piece of text passes through
''' CleanExcelHeaderText, so titles and existing cell values are compared in the same normalised
''' form. Most public routines use On Error Resume Next, so a failed step is skipped and the routine
''' carries on with the values it already has.
''' </summary>
Module modexcel
    ''' <summary>
    ''' Returns a three-element array: index 0 is the company name, 1 is the title with any period
    ''' removed, and 2 is the period text. Example: "Sales Register From : 12 May. 26 To : 12 May.
    ''' 26 As On : 12/05/2026" gives title "Sales Register" and period "As On : 12/05/2026   From :
    ''' 12 May. 26 To : 12 May. 26".
    ''' </summary>
    Public Function GetStandardExcelHeaderInfo(ByVal RawTitle As Object, Optional ByVal CompanyTitle As Object = Nothing) As Object()
        Dim HeaderInfo(2) As Object

        Dim CleanTitle As String = CleanExcelHeaderText(RawTitle)
        Dim DateRange As String = String.Empty
        Dim CompanyName As String = CleanExcelHeaderText(CompanyTitle)

        If CleanTitle.Length > 0 Then
            '------header in raw title 1) From : 12 May. 26 To : 12 may. 26 , Date is usual not compulsory
            '------header in raw title 2) From : 12 may. 26 To : 12 may. 26 As On : 12/05/2026 optional date and as on optinal

            Dim DateRangeMatch As System.Text.RegularExpressions.Match = _
                System.Text.RegularExpressions.Regex.Match( _
                    CleanTitle, _
                    "(?i)\bFrom\s*:?\s*([0-9]{1,2}/[0-9]{1,2}/[0-9]{2,4}|[0-9]{1,2}[,\s]+[A-Za-z]{3,9}\.?\s*[0-9]{2,4}|[A-Za-z]{3,9}\s+[0-9]{1,2},\s*[0-9]{2,4})\s*(?:To|To:)\s*([0-9]{1,2}/[0-9]{1,2}/[0-9]{2,4}|[0-9]{1,2}[,\s]+[A-Za-z]{3,9}\.?\s*[0-9]{2,4}|[A-Za-z]{3,9}\s+[0-9]{1,2},\s*[0-9]{2,4})")

            ' Cleaning has already turned "To :" into "To:", which the To: alternative accepts.
            ' Each date may be digits in d/m/y form, a day then a month name then a year, or a
            ' month name then a day, comma and year. The matched span is removed using the escaped
            ' captured text, so characters in the dates are not read as regex syntax.
            If DateRangeMatch.Success Then
                DateRange = "From : " & CleanExcelHeaderText(DateRangeMatch.Groups(1).Value) & " To : " & CleanExcelHeaderText(DateRangeMatch.Groups(2).Value)
                CleanTitle = System.Text.RegularExpressions.Regex.Replace( _
                                CleanTitle, _
                                "(?i)\bFrom\s*:?\s*" & _
                                System.Text.RegularExpressions.Regex.Escape(DateRangeMatch.Groups(1).Value) & _
                                "\s*(?:To|To:)\s*" & _
                                System.Text.RegularExpressions.Regex.Escape(DateRangeMatch.Groups(2).Value), "").Trim()
            End If

            ' This search runs after the From/To text is gone, so it also finds an As On date
            ' written before the range. Only numeric d/m/y dates are recognised here.
            Dim AsOnMatch As System.Text.RegularExpressions.Match = _
                System.Text.RegularExpressions.Regex.Match( _
                    CleanTitle, _
                    "(?i)\bAs\s+On\s*:?\s*([0-9]{1,2}/[0-9]{1,2}/[0-9]{2,4})")

            If AsOnMatch.Success Then
                Dim AsOnText As String = "As On : " & CleanExcelHeaderText(AsOnMatch.Groups(1).Value)

                ' When both are present, As On comes first and is separated from the range by
                ' three spaces.
                If DateRange.Length > 0 Then
                    DateRange = AsOnText & "   " & DateRange
                Else
                    DateRange = AsOnText
                End If

                CleanTitle = System.Text.RegularExpressions.Regex.Replace( _
                                CleanTitle, _
                                "(?i)\bAs\s+On\s*:?\s*" & _
                                System.Text.RegularExpressions.Regex.Escape(AsOnMatch.Groups(1).Value), "").Trim()
            End If
        End If

        ' Commas become spaces and spacing is normalised again, so "Sales, Register" becomes
        ' "Sales Register"; this also closes gaps left by the removed dates.
        CleanTitle = CleanExcelHeaderText(CleanTitle.Replace(",", " "))

        If CompanyName.Length = 0 Then
            CompanyName = My.Application.Info.Title
        End If

        ' An empty title falls back to "Report", so element 1 is never empty.
        If CleanTitle.Length = 0 Then
            CleanTitle = "Report"
        End If

        HeaderInfo(0) = CompanyName
        HeaderInfo(1) = CleanTitle
        HeaderInfo(2) = DateRange

        Return HeaderInfo
    End Function

    ''' <summary>
    ''' Normalises text for display and comparison. Nothing becomes an empty string, "&amp;&amp;"
    ''' becomes "&amp;", whitespace runs collapse to one space, spaces before commas and colons are
    ''' dropped, and one space is put after them. Example: " Total :Amount  ,x " gives "Total:
    ''' Amount, x"; "10:30" likewise becomes "10: 30".
    ''' </summary>
    Private Function CleanExcelHeaderText(ByVal Value As Object) As String

        If IsNothing(Value) Then
            Return String.Empty
        End If

        Dim Text As String = CStr(Value).Replace("&&", "&").Trim()
        Text = System.Text.RegularExpressions.Regex.Replace(Text, "\s+", " ")
        Text = System.Text.RegularExpressions.Regex.Replace(Text, "\s+([,:])", "$1")
        Text = System.Text.RegularExpressions.Regex.Replace(Text, "([,:])(?=\S)", "$1 ")

        Return Text.Trim()
    End Function

    ''' <summary>
    ''' Takes the caption of the form's MDI parent, otherwise of its ParentForm, reading both
    ''' late-bound. If either is missing, the error is skipped and the name stays empty, which then
    ''' falls back to the application title.
    ''' </summary>
    Public Function GetExcelCompanyTitle(Optional ByVal myform As Object = Nothing) As String
        On Error Resume Next

        Dim CompanyName As String = String.Empty

        If Not IsNothing(myform) Then
            If Not IsNothing(myform.MdiParent) Then
                CompanyName = CStr(myform.MdiParent.Text)
            End If

            If CompanyName.Length = 0 Then
                CompanyName = CStr(myform.ParentForm.Text)
            End If
        End If

        CompanyName = CleanExcelHeaderText(CompanyName)

        If CompanyName.Length = 0 Then
            CompanyName = My.Application.Info.Title
        End If

        Return CompanyName
    End Function

    ''' <summary>
    ''' Reads one column of the current row of pms.Mytable1000 through its Fields collection. An
    ''' unknown field name raises an error that On Error Resume Next skips, leaving Value as
    ''' Nothing. So missing fields, Nothing and DBNull all come back as an empty string.
    ''' </summary>
    Private Function GetExcelCompanyField(ByVal FieldName As String) As String
        On Error Resume Next

        If pms.Mytable1000 Is Nothing Then
            Return String.Empty
        End If

        Dim Value As Object = pms.Mytable1000.Fields(FieldName).Value

        If IsNothing(Value) OrElse IsDBNull(Value) Then
            Return String.Empty
        End If

        Return CleanExcelHeaderText(Value)
    End Function

    ''' <summary>
    ''' Returns up to two lines joined by vbCrLf. The first is the first non-empty of name,
    ''' companyinfo and shortname; the second joins the address, location, contact and tax parts
    ''' with ", ". If no name is found, the details line becomes the first line, which the sheet
    ''' writer then shows in bold in row 1.
    ''' </summary>
    Public Function GetExcelCompanyHeader() As String
        On Error Resume Next

        Dim HeaderParts As New System.Collections.Generic.List(Of String)
        Dim CompanyName As String = GetExcelCompanyField("name")

        If CompanyName.Length = 0 Then
            CompanyName = GetExcelCompanyField("companyinfo")
        End If

        If CompanyName.Length = 0 Then
            CompanyName = GetExcelCompanyField("shortname")
        End If

        If CompanyName.Length > 0 Then
            HeaderParts.Add(CompanyName)
        End If

        Dim AddressParts As New System.Collections.Generic.List(Of String)
        Dim AddressRows As New System.Collections.Generic.List(Of String)
        Dim FieldName As String
        Dim FieldValue As String

        ' Repeated values are dropped, so an address2 equal to address1 appears once; the location
        ' and phone loops follow the same rule.
        For Each FieldName In {"address1", "address2"}
            FieldValue = GetExcelCompanyField(FieldName)
            If FieldValue.Length > 0 AndAlso Not AddressRows.Contains(FieldValue) Then
                AddressRows.Add(FieldValue)
            End If
        Next

        If AddressRows.Count > 0 Then
            AddressParts.Add(String.Join(", ", AddressRows.ToArray()))
        End If

        Dim LocationRows As New System.Collections.Generic.List(Of String)
        ' Example: city "C", state "S" and pincode "P" give the part "C / S / P".
        For Each FieldName In {"city", "state", "pincode"}
            FieldValue = GetExcelCompanyField(FieldName)
            If FieldValue.Length > 0 AndAlso Not LocationRows.Contains(FieldValue) Then
                LocationRows.Add(FieldValue)
            End If
        Next

        If LocationRows.Count > 0 Then
            AddressParts.Add(String.Join(" / ", LocationRows.ToArray()))
        End If

        Dim PhoneRows As New System.Collections.Generic.List(Of String)

        For Each FieldName In {"phone1", "phone2"}
            FieldValue = GetExcelCompanyField(FieldName)
            If FieldValue.Length > 0 AndAlso Not PhoneRows.Contains(FieldValue) Then
                PhoneRows.Add(FieldValue)
            End If
        Next

        Dim EmailValue As String = GetExcelCompanyField("email")
        If EmailValue.Length = 0 Then
            EmailValue = GetExcelCompanyField("emailid")
        End If

        Dim ContactText As String = String.Empty

        If PhoneRows.Count > 0 Then
            ContactText = "Phone: " & String.Join(", ", PhoneRows.ToArray())
        End If

        ' Phones and email share one part, for example "Phone: 1, 2 / Email: e"; when the email
        ' field is empty, emailid is used instead.
        If EmailValue.Length > 0 Then
            If ContactText.Length > 0 Then
                ContactText &= " / "
            End If
            ContactText &= "Email: " & EmailValue
        End If

        If ContactText.Length > 0 Then
            AddressParts.Add(ContactText)
        End If

        ' The bstno field is labelled GST No. Both tax numbers are joined with " | " into a single
        ' part of the details line.
        Dim StatutoryParts As New System.Collections.Generic.List(Of String)
        Dim GstNo As String = GetExcelCompanyField("bstno")
        Dim PanNo As String = GetExcelCompanyField("pancard")

        If GstNo.Length > 0 Then
            StatutoryParts.Add("GST No: " & GstNo)
        End If

        If PanNo.Length > 0 Then
            StatutoryParts.Add("PAN No: " & PanNo)
        End If

        If StatutoryParts.Count > 0 Then
            AddressParts.Add(String.Join(" | ", StatutoryParts.ToArray()))
        End If

        If AddressParts.Count > 0 Then
            HeaderParts.Add(String.Join(", ", AddressParts.ToArray()))
        End If
        Return String.Join(vbCrLf, HeaderParts.ToArray())
    End Function

    ''' <summary>
    ''' Strips the company header from the front of a title, comparing the cleaned texts
    ''' case-insensitively. Cleaning turns the header's vbCrLf into one space, so the title must
    ''' start with both header lines joined by a single space. Leftover spaces, dashes, colons,
    ''' pipes and commas at either end are then trimmed.
    ''' </summary>
    Private Function RemoveExcelCompanyHeaderPrefix(ByVal TitleText As String, ByVal CompanyHeader As String) As String
        Dim CleanTitle As String = CleanExcelHeaderText(TitleText)
        Dim CleanCompanyHeader As String = CleanExcelHeaderText(CompanyHeader)

        If CleanTitle.Length = 0 OrElse CleanCompanyHeader.Length = 0 Then
            Return CleanTitle
        End If

        If Not CleanTitle.StartsWith(CleanCompanyHeader, StringComparison.OrdinalIgnoreCase) Then
            Return CleanTitle
        End If

        Return CleanTitle.Substring(CleanCompanyHeader.Length).Trim(New Char() {" "c, "-"c, ":"c, "|"c, ","c})
    End Function

    ''' <summary>
    ''' Inserts two rows above the sheet's content and writes the company header into rows 1 and 2.
    ''' The report title with its period goes into row 3, and each row is merged across TotalCols
    ''' columns and centred. Row 3 is where the sheet's previous first row lands after the insert,
    ''' so the title overwrites that row's first cell.
    ''' </summary>
    Public Sub WriteStandardExcelReportHeader(ByVal WS As Object, ByVal TotalColumns As Object, ByVal RawTitle As Object, Optional ByVal CompanyTitle As Object = Nothing)
        On Error Resume Next
        GlobalErrorHandler.Ts("Excel report header standardization start", Nothing)

        ' Val turns text or Nothing into a number. A zero or negative count becomes 1, so each
        ' merged range spans at least column A.
        Dim TotalCols As Integer = CInt(Val(TotalColumns))
        If TotalCols <= 0 Then
            TotalCols = 1
        End If

        Dim HeaderInfo() As Object = GetStandardExcelHeaderInfo(RawTitle, CompanyTitle)
        Dim FuncTitle As String = CStr(HeaderInfo(1))

        If CStr(HeaderInfo(2)).Length > 0 Then
            FuncTitle &= " (" & CStr(HeaderInfo(2)) & ")"
        End If

        Dim CompanyHeader As String = GetExcelCompanyHeader()
        FuncTitle = RemoveExcelCompanyHeaderPrefix(FuncTitle, CompanyHeader)
        Dim ExistingCompanyHeader As String = CleanExcelHeaderText(WS.cells(3, 1).Value2)
        Dim ExistingReportTitle As String = CleanExcelHeaderText(WS.cells(4, 1).Value2)

        ' After an earlier run, row 3 holds the cleaned title and row 4 holds the old row 2. A
        ' match here stops the rows from being inserted a second time.
        If ExistingCompanyHeader = CleanExcelHeaderText(FuncTitle) AndAlso ExistingReportTitle.Length > 0 Then
            GlobalErrorHandler.Te("Excel report header already prepared", Nothing)
            Exit Sub
        End If

        WS.Rows("1:2").Insert()

        Dim CommentRange As Object
        ' An empty header splits into one empty element, leaving row 1 blank.
        Dim AddressLines() As String = CompanyHeader.Split(New String() {vbCrLf}, StringSplitOptions.None)
        For RowNo As Integer = 1 To 2
            If RowNo <= AddressLines.Length Then
                WS.cells(RowNo, 1) = AddressLines(RowNo - 1)
            End If

            CommentRange = WS.Range(WS.cells(RowNo, 1), WS.cells(RowNo, TotalCols))
            CommentRange.Merge()
            ' -4108 is the Excel constant for centred alignment.
            CommentRange.HorizontalAlignment = -4108
            CommentRange.VerticalAlignment = -4108
            CommentRange.WrapText = True
            CommentRange.Font.Size = IIf(RowNo = 1, 12, 10)
            CommentRange.Font.Bold = (RowNo = 1)
            CommentRange.Interior.ColorIndex = 2
            CommentRange.Font.ColorIndex = 1

            If RowNo = 1 Then
                WS.Rows(RowNo).RowHeight = 24
            Else
                ' Row 2 height assumes about 110 characters per wrapped line and 18 points per
                ' line, with a 36-point minimum. For example, 250 characters gives 3 lines and 54
                ' points, while 100 characters gives 36. With a one-line header this index raises
                ' an error that is skipped, the text stays empty, and the row gets 36.
                Dim AddressText As String = CStr(AddressLines(RowNo - 1))
                Dim AddressLength As Integer = Len(AddressText)
                Dim EstimatedLineCount As Integer = Math.Max(1, CInt(Math.Ceiling(AddressLength / 110.0)))
                WS.Rows(RowNo).RowHeight = Math.Max(36, EstimatedLineCount * 18)
            End If
        Next

        WS.cells(3, 1) = FuncTitle
        CommentRange = WS.Range(WS.cells(3, 1), WS.cells(3, TotalCols))
        CommentRange.Merge()
        CommentRange.HorizontalAlignment = -4108
        CommentRange.VerticalAlignment = -4108
        CommentRange.WrapText = True
        CommentRange.Font.Bold = True
        CommentRange.Font.Size = 11
        CommentRange.Interior.ColorIndex = 2
        CommentRange.Font.ColorIndex = 1
        WS.Rows(3).RowHeight = 24
        GlobalErrorHandler.Tp("Excel report header written", Nothing)
        ' The hidden comment keeps the company, title and period from GetStandardExcelHeaderInfo.
        ' Its company comes from CompanyTitle or the application title, not from the database
        ' header written above.
        WS.cells(3, 1).AddComment("Company: " & CStr(HeaderInfo(0)) & vbCrLf & "Report: " & CStr(HeaderInfo(1)) & IIf(CStr(HeaderInfo(2)).Length > 0, vbCrLf & "Period: " & CStr(HeaderInfo(2)), ""))
        WS.cells(3, 1).Comment.Visible = False
        GlobalErrorHandler.Te("Excel report header standardization end", Nothing)
    End Sub

    ''' <summary>
    ''' Produces the same "title (period)" text as row 3 of the sheet, but without removing a
    ''' company header prefix.
    ''' </summary>
    Public Function GetStandardExcelDisplayTitle(ByVal RawTitle As Object, Optional ByVal CompanyTitle As Object = Nothing) As String
        On Error Resume Next
        Dim HeaderInfo() As Object
        Dim DateText As String
        Dim TitleText As String

        HeaderInfo = GetStandardExcelHeaderInfo(RawTitle, CompanyTitle)
        TitleText = CStr(HeaderInfo(1))
        DateText = CStr(HeaderInfo(2))

        If Len(CleanExcelHeaderText(TitleText)) = 0 Then
            TitleText = CleanExcelHeaderText(RawTitle)
        End If

        If Len(DateText) > 0 Then
            TitleText = TitleText & " (" & DateText & ")"
        End If

        Return TitleText
    End Function

End Module
