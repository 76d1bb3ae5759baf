' Looks up product unit, prices and the current offer from the DAO database, and builds customer
' name, mobile and address from form controls, the SMS phone fields and the cached party table.
' Company values are read by field name from pms.Mytable1000, and small helpers escape strings for
' JSON and read one string value back out. The database lookups open recordsets one after another
' and close each before opening the next; their error paths jump to a shared exit label that
' closes whichever recordset is still open. The customer lookups try on-form text first and then
' fall back to the party row whose pcode matches TextParty.AccessibleDescription. The grid event
' handlers at the end tell dmAdjustLiftingGrid which grid gained or lost focus, and the invoice
' grid double-click opens, imports or reopens an invoice.
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears all four ByRef outputs first, so callers get empty strings for a bad code, a missing
    ''' row or an error. The unit comes from the product joined to the unit table. Prices come from
    ''' the newest stock entry with quantity above zero, and any price still empty is then filled
    ''' from the product table. Any error jumps to L0, which closes the open recordset.
    ''' </summary>
    Private Sub asGetMfpProductFactValues(ByVal productCode As Integer, ByRef productUnit As String, ByRef productMrp As String, ByRef productPrice As String, ByRef productSaleRate As String)
        On Error GoTo L0

        productUnit = ""
        productMrp = ""
        productPrice = ""
        productSaleRate = ""
        ' A zero or negative code returns with every output empty, and no query runs.
        If productCode <= 0 Then Exit Sub

        Dim rsFact As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing

        rsFact = pms.Db.OpenRecordset("select top 1 product.unit, [unit].unitname from product left join [unit] on product.unit=[unit].unitno where product.pno1=" & productCode.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsFact.EOF = False Then
            If IsDBNull(rsFact.Fields("unitname").Value) = False Then
                productUnit = Convert.ToString(rsFact.Fields("unitname").Value).Trim
            End If
            ' When unitname is null or blank, for example because no unit row matched the join,
            ' the raw unit column is used instead.
            If productUnit = "" And IsDBNull(rsFact.Fields("unit").Value) = False Then
                productUnit = Convert.ToString(rsFact.Fields("unit").Value).Trim
            End If
        End If
        rsFact.Close()
        rsFact = Nothing

        ' The latest in-stock batch, by entdate descending, takes precedence over the product
        ' table's rates.
        rsFact = pms.Db.OpenRecordset("select top 1 mrp,traderate,salerate from stock where pno1=" & productCode.ToString & " and quantity>0 order by entdate desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsFact.EOF = False Then
            productMrp = asFormatMfpProductNumber(rsFact.Fields("mrp").Value)
            productPrice = asFormatMfpProductNumber(rsFact.Fields("traderate").Value)
            productSaleRate = asFormatMfpProductNumber(rsFact.Fields("salerate").Value)
        End If
        rsFact.Close()
        rsFact = Nothing

        ' Each value falls back on its own. For example, if the batch has mrp 50 but salerate 0,
        ' the formatter turns 0 into "", so only salerate is taken from the product table.
        If productMrp = "" Or productPrice = "" Or productSaleRate = "" Then
            rsFact = pms.Db.OpenRecordset("select top 1 mrp,traderate,salerate from product where pno1=" & productCode.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsFact.EOF = False Then
                If productMrp = "" Then productMrp = asFormatMfpProductNumber(rsFact.Fields("mrp").Value)
                If productPrice = "" Then productPrice = asFormatMfpProductNumber(rsFact.Fields("traderate").Value)
                If productSaleRate = "" Then productSaleRate = asFormatMfpProductNumber(rsFact.Fields("salerate").Value)
            End If
        End If

L0:

        ' Reached both by normal flow and by the error jump. Resume Next keeps a failing Close
        ' from raising again.
        On Error Resume Next
        If rsFact Is Nothing = False Then rsFact.Close()
    End Sub

    ''' <summary>
    ''' Returns "" for null, blank, non-numeric, zero or negative values. Val reads the leading
    ''' number, so "abc" gives 0 and then "". Whole numbers print without decimals (120 gives
    ''' "120"), and other values keep up to two decimals (12.5 gives "12.5").
    ''' </summary>
    Private Function asFormatMfpProductNumber(ByVal value As Object) As String
        On Error Resume Next

        If IsDBNull(value) = True Then Return ""

        Dim raw As String
        raw = Convert.ToString(value).Trim
        If raw = "" Then Return ""

        Dim numericValue As Double
        numericValue = Val(raw)
        If numericValue <= 0 Then Return ""

        If numericValue = Math.Truncate(numericValue) Then
            Return Format(numericValue, "########0")
        End If

        Return Format(numericValue, "########0.##")
    End Function

    ''' <summary>
    ''' First takes a non-empty scheme from the newest in-stock stock row. If there is none, it
    ''' queries the scheme table for the date in Text6, or today when Text6 isn't a date. Errors go
    ''' to L1, which empties the result and resumes at L0, so the recordset is closed and "" is
    ''' returned.
    ''' </summary>
    Private Function asGetMfpCurrentOfferAndScheme(ByVal productCode As Integer) As String
        On Error GoTo L1

        If productCode <= 0 Then Return ""

        Dim rsOffer As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim currentOffer As String = ""
        rsOffer = pms.Db.OpenRecordset("select top 1 scheme from stock where pno1=" & productCode.ToString & " and quantity>0 and scheme is not null and scheme<>'' order by entdate desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsOffer.EOF = False Then
            If IsDBNull(rsOffer.Fields("scheme").Value) = False Then currentOffer = Convert.ToString(rsOffer.Fields("scheme").Value).Trim
        End If

        If currentOffer = "" Then
            ' The first recordset is closed before the variable is reused, so only one recordset
            ' is left for L0 to close.
            If Not rsOffer Is Nothing Then rsOffer.Close()
            rsOffer = Nothing

            Dim checkingDate As DateTime = Date.Today
            If IsDate(Text6.Text) Then checkingDate = CDate(Text6.Text)

            ' The date is written month-first between # delimiters, the form Access SQL reads date
            ' literals in.
            Dim checkingDateStr As String = Format(checkingDate, "MM-dd-yyyy")
            ' The where clause tests the date against the from and to columns in four
            ' alternatives. When several rows match, orderby descending picks one.
            rsOffer = pms.Db.OpenRecordset("select top 1 scheme1,scheme2 from scheme where ((#" & checkingDateStr & "# between from and to) or (#" & checkingDateStr & "# <= to and from=null) or (#" & checkingDateStr & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & productCode.ToString & " order by orderby desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsOffer.EOF = False Then
                Dim schemeOne As String = ""
                Dim schemeTwo As String = ""

                If IsDBNull(rsOffer.Fields("scheme1").Value) = False Then schemeOne = Convert.ToString(rsOffer.Fields("scheme1").Value).Trim
                If IsDBNull(rsOffer.Fields("scheme2").Value) = False Then schemeTwo = Convert.ToString(rsOffer.Fields("scheme2").Value).Trim

                ' Two positive numeric parts are joined with "+", so "10" and "1" give "10+1".
                ' Otherwise the parts are joined by a space and trimmed, so "Flat" and "" give
                ' "Flat".
                If Val(schemeOne) > 0 And Val(schemeTwo) > 0 Then
                    currentOffer = schemeOne & "+" & schemeTwo
                Else
                    currentOffer = (schemeOne & " " & schemeTwo).Trim
                End If
            End If
        End If

L0:

        On Error Resume Next
        If rsOffer Is Nothing = False Then rsOffer.Close()
        Return currentOffer

' Error handler: the result is reset before resuming at the shared exit.
L1:
        currentOffer = ""
        Resume L0
    End Function

    ''' <summary>
    ''' Tries sources in order: the mobile text box, then smsPPhone1 to smsPPhone3, then the party
    ''' row's phone1 to phone3. The first value with at least ten digits is returned as written, not
    ''' cleaned, so "98-765-43210" comes back with its dashes.
    ''' </summary>
    Private Function asGetMfpCustomerMobile() As String
        Dim customerMobile As String = ""

        If txtMobileNo Is Nothing = False Then
            customerMobile = Convert.ToString(txtMobileNo.Text).Trim
            If asIsValidMobile(customerMobile) = True Then Return customerMobile
        End If

        For Each phoneValue As String In New String() {smsPPhone1, smsPPhone2, smsPPhone3}
            ' If() turns a Nothing phone field into "" before Trim runs.
            customerMobile = If(phoneValue, "").Trim
            If asIsValidMobile(customerMobile) = True Then Return customerMobile
        Next

        Dim phoneOne As String = asGetMfpPartyField("phone1")
        Dim phoneTwo As String = asGetMfpPartyField("phone2")
        Dim phoneThree As String = asGetMfpPartyField("phone3")

        If asIsValidMobile(phoneOne) = True Then Return phoneOne
        If asIsValidMobile(phoneTwo) = True Then Return phoneTwo
        If asIsValidMobile(phoneThree) = True Then Return phoneThree

        Return ""
    End Function

    Private Function asGetMfpCustomerName() As String
        ' Text typed in TextParty wins over the party table's pname.
        Dim customerName As String = asGetMfpControlText(TextParty)
        If customerName <> "" Then Return customerName

        Dim partyName As String = asGetMfpPartyField("pname")
        If partyName <> "" Then Return partyName

        Return ""
    End Function

    ''' <summary>
    ''' Text3 wins when it isn't blank. Otherwise the non-blank party address parts are joined with
    ''' ", ", so address1 "A" and city "B" with the rest blank give "A, B".
    ''' </summary>
    Private Function asGetMfpCustomerAddress() As String
        Dim customerAddress As String = asGetMfpControlText(Text3)
        If customerAddress <> "" Then Return customerAddress

        Dim addressParts As New List(Of String)
        Dim addressLine1 As String = asGetMfpPartyField("address1")
        Dim addressLine2 As String = asGetMfpPartyField("address2")
        Dim addressLine3 As String = asGetMfpPartyField("address3")
        Dim addressCity As String = asGetMfpPartyField("city")
        Dim addressPinCode As String = asGetMfpPartyField("pincode")

        If addressLine1.Trim <> "" Then addressParts.Add(addressLine1.Trim)
        If addressLine2.Trim <> "" Then addressParts.Add(addressLine2.Trim)
        If addressLine3.Trim <> "" Then addressParts.Add(addressLine3.Trim)
        If addressCity.Trim <> "" Then addressParts.Add(addressCity.Trim)
        If addressPinCode.Trim <> "" Then addressParts.Add(addressPinCode.Trim)

        Return String.Join(", ", addressParts.ToArray)
    End Function

    ''' <summary>
    ''' Returns "" when the table, the control, the pcode column, a matching row, the requested
    ''' column or a non-null value is missing. Only the first matching row is read.
    ''' </summary>
    Private Function asGetMfpPartyField(ByVal fieldName As String) As String
        If String.IsNullOrWhiteSpace(fieldName) Then Return ""
        If PartyTableAll Is Nothing Then Return ""
        If TextParty Is Nothing Then Return ""
        If PartyTableAll.Columns.Contains("pcode") = False Then Return ""

        ' Val makes the filter numeric, so an empty or non-numeric AccessibleDescription becomes
        ' "pcode=0".
        Dim partyRows As DataRow() = PartyTableAll.Select("pcode=" & Val(TextParty.AccessibleDescription).ToString)
        If partyRows.Length = 0 Then Return ""
        If partyRows(0).Table.Columns.Contains(fieldName) = False Then Return ""
        If IsDBNull(partyRows(0)(fieldName)) = True Then Return ""

        Return Convert.ToString(partyRows(0)(fieldName)).Trim
    End Function

    ''' <summary>
    ''' Tries the names in order and returns the first non-empty value. Blank names are skipped, and
    ''' "" comes back when none yields a value.
    ''' </summary>
    Private Function asGetCompanyField(ParamArray fieldNames As String()) As String
        If fieldNames Is Nothing Then Return ""

        For Each fieldName As String In fieldNames
            If String.IsNullOrWhiteSpace(fieldName) Then Continue For

            Dim value As String = asTryGetCompanyField(fieldName)
            If value <> "" Then Return value
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Matches field names case-insensitively against pms.Mytable1000's fields and reads the
    ''' current value of the first match. A null value gives "".
    ''' </summary>
    Private Function asTryGetCompanyField(ByVal fieldName As String) As String
        On Error Resume Next

        If String.IsNullOrWhiteSpace(fieldName) Then Return ""
        If pms.Mytable1000 Is Nothing Then Return ""

        For index As Integer = 0 To pms.Mytable1000.Fields.Count - 1
            If String.Compare(pms.Mytable1000.Fields(index).Name, fieldName, True) = 0 Then
                If IsDBNull(pms.Mytable1000.Fields(index).Value) = True Then Return ""
                Return Convert.ToString(pms.Mytable1000.Fields(index).Value).Trim
            End If
        Next

        Return ""
    End Function

    Private Function asGetMfpControlText(ByVal control As Control) As String
        If control Is Nothing Then Return ""
        Return Convert.ToString(control.Text).Trim
    End Function

    ''' <summary>
    ''' Keeps only digit characters, so spaces, dashes and a leading "+" are dropped.
    ''' </summary>
    Private Function asCleanMobile(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""

        Dim builder As New System.Text.StringBuilder
        For Each ch As Char In value
            If Char.IsDigit(ch) Then builder.Append(ch)
        Next

        Return builder.ToString
    End Function

    ''' <summary>
    ''' There is only a lower bound of ten digits, so numbers that include a country code also pass.
    ''' </summary>
    Private Function asIsValidMobile(ByVal value As String) As Boolean
        Dim cleanedValue As String = asCleanMobile(value)
        Return cleanedValue.Length >= 10
    End Function

    ''' <summary>
    ''' Backslashes are escaped first so the backslashes added for quotes aren't doubled. CRLF is
    ''' replaced before lone CR or LF, so one line break becomes one \n. Only backslash, double
    ''' quote and line breaks are escaped.
    ''' </summary>
    Private Function asJsonString(ByVal value As String) As String
        If value Is Nothing Then value = ""
        Return """" & value.Replace("\", "\\").Replace("""", "\""").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n") & """"
    End Function

    ''' <summary>
    ''' Finds the first "name": "value" pair, ignoring case. The value ends at the next double
    ''' quote, and only \/ is turned back into /. For example, {"status":"ok"} with name "status"
    ''' gives "ok".
    ''' </summary>
    Private Function asReadJsonString(ByVal json As String, ByVal name As String) As String
        If String.IsNullOrEmpty(json) OrElse String.IsNullOrWhiteSpace(name) Then Return ""

        Dim pattern As String = """" & name & """\s*:\s*""([^""]*)"""
        Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(json, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If match.Success = False Then Return ""
        Return match.Groups(1).Value.Replace("\/", "/")
    End Function

    ''' <summary>
    ''' Hides the similar-products panel and sets ShowCustomerInfo(2) back to 0.
    ''' </summary>
    Private Sub Label41_Click(sender As System.Object, e As System.EventArgs) Handles Label41.Click
        On Error Resume Next


        pnlSimilarPrd.Visible = False
        ShowCustomerInfo(2) = 0

    End Sub

    ''' <summary>
    ''' The buttons offered depend on UseMultiWindow. The checks below treat the result as the
    ''' position of the pressed button in the caption list: CLOSE is 3 in single-window mode and 4
    ''' in multi-window mode, and 2 is ADD ALL ITEMS in both.
    ''' </summary>
    Private Sub dgTopInv_DoubleClick(sender As Object, e As EventArgs) Handles dgTopInv.DoubleClick
        On Error Resume Next

        ' A blank invoice number in the first column means there is nothing to act on.
        If dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value.ToString.Trim = "" Then Exit Sub

        Dim msg As String
        Dim result As Short
        If UseMultiWindow = False Then
            msg = "What Do you want To Do With INV NO: " & dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value & " ? " & vbCrLf & "1. Click OPEN to view/Edit." & vbCrLf & "2. Click ADD ALL ITEMS to import all products." & vbCrLf & "3. Click CLOSE to cancel operation."
            result = AS_ShowCustomeMsgBox_150711(msg, "OPEN,ADD ALL ITEMS,CLOSE", AS_mdlCustomMsgBox.enmMsgBoxImage.MsgInformation, AS_mdlCustomMsgBox.enmMsgBoxType.MsgOnTop, "", 1, "")
        Else
            msg = "What do you want to do with INV NO: " & dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value & " ? " & vbCrLf & "1. CLICK OPEN to view/Edit." & vbCrLf & "2. Click ADD ALL ITEMS to view in new window." & vbCrLf & "3. Click OPEN IN NEW to view in new window." & vbCrLf & "4. Click CLOSE to cancel operation"
            result = AS_ShowCustomeMsgBox_150711(msg, "OPEN,ADD ALL ITEMS,OPEN IN NEW,CLOSE", AS_mdlCustomMsgBox.enmMsgBoxImage.MsgInformation, AS_mdlCustomMsgBox.enmMsgBoxType.MsgOnTop, "", 1, "")
        End If
        If UseMultiWindow = False Then
            If result = 3 Then Exit Sub
        Else
            If result = 4 Then Exit Sub
        End If

        If result = 1 Then

            ' Opening replaces the current invoice, so the user must confirm when ListGrid already
            ' has rows.
            If ListGrid.Rows > 0 Then

                msg = "Item found in current invoice, It will remove unsaved items from invoice. " & vbCr & "Continue ?"
                If MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Sale Invoice") = MsgBoxResult.No Then Exit Sub

            End If

            Text5.Text = dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value
            TextPrd.Focus()

        End If

        Dim formObject As Object
        If UseMultiWindow = True Then

            ' OPEN IN NEW creates another Form3 as an MDI child. It applies the sale-entry menu
            ' rights and runs DistributionLoad_Init before the invoice number is written into the
            ' new form's Text5.
            If result = 3 Then
                If UseMultiWindow = True Then
                    formObject = New Form3
                    formObject.MdiParent = MDIForm1
                Else

                    msg = "Item found in current invoice, It will remove unsaved items from invoice. " & vbCr & "Continue ?"
                    If MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Sale Invoice") = MsgBoxResult.No Then Exit Sub

                    formObject = Me
                End If
                PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnusaleent, formObject, 0, 0)
                formObject.AccessibleDescription = "1"
                DistributionLoad_Init((formObject), 1, pmsFrmDistributionObjectControls)

                formObject.Text5.Text = dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value
                formObject.TextPrd.Focus()
            End If

        End If

        ' Imports the chosen invoice's items into this form, not into a new window.
        If result = 2 Then

            asLoadInvoiceFromInvAndTemplatesForSale(Me, dgTopInv(0, dgTopInv.CurrentCell.RowIndex).Value, Me.frmSaleF5, pmsFrmTaxDetail_SALE)
            TextPrd.Focus()
        End If

    End Sub

    ''' <summary>
    ''' dmAdjustLiftingGrid gets a grid number (1 for dgTopInv, 2 for dgMFP, 3 for dgSimilarPrd) and
    ''' 1 on gaining focus or 2 on leaving. Leave and LostFocus both send 2, so it can run twice for
    ''' one focus change.
    ''' </summary>
    Private Sub dgTopInv_GotFocus(sender As Object, e As EventArgs) Handles dgTopInv.GotFocus
        On Error Resume Next
        dmAdjustLiftingGrid(1, 1)
    End Sub

    Private Sub dgTopInv_Leave(sender As Object, e As EventArgs) Handles dgTopInv.Leave
        On Error Resume Next
        dmAdjustLiftingGrid(1, 2)
    End Sub

    Private Sub dgTopInv_LostFocus(sender As Object, e As EventArgs) Handles dgTopInv.LostFocus
        On Error Resume Next
        dmAdjustLiftingGrid(1, 2)
    End Sub

    Private Sub dgMFP_Leave(sender As Object, e As EventArgs) Handles dgMFP.Leave
        On Error Resume Next
        ' While a product add is pending, the grid keeps its layout and current cell. Otherwise
        ' the current cell is cleared after adjusting.
        If mfpAddProductPending = True Then Exit Sub
        dmAdjustLiftingGrid(2, 2)
        dgMFP.CurrentCell = Nothing
    End Sub

    Private Sub dgMFP_LostFocus(sender As Object, e As EventArgs) Handles dgMFP.LostFocus
        On Error Resume Next
        If mfpAddProductPending = True Then Exit Sub
        dmAdjustLiftingGrid(2, 2)
        dgMFP.CurrentCell = Nothing
    End Sub

    Private Sub dgMFP_GotFocus(sender As Object, e As EventArgs) Handles dgMFP.GotFocus
        On Error Resume Next
        dmAdjustLiftingGrid(2, 1)
    End Sub

    Private Sub dgSimilarPrd_GotFocus(sender As Object, e As EventArgs) Handles dgSimilarPrd.GotFocus
        On Error Resume Next
        dmAdjustLiftingGrid(3, 1)
    End Sub

    Private Sub dgSimilarPrd_Leave(sender As Object, e As EventArgs) Handles dgSimilarPrd.Leave
        On Error Resume Next
        dmAdjustLiftingGrid(3, 2)
        dgSimilarPrd.CurrentCell = Nothing
    End Sub

    Private Sub dgSimilarPrd_LostFocus(sender As Object, e As EventArgs) Handles dgSimilarPrd.LostFocus
        On Error Resume Next
        dmAdjustLiftingGrid(3, 2)
        dgSimilarPrd.CurrentCell = Nothing
    End Sub

End Class
