Module asConvrtQuotationToOthers

    ''' <summary>
    ''' Shared numbering helper used only by the transfer-out conversion. Main is called on it again
    ''' for every quotation before a new transfer-out number is drawn and accepted.
    ''' </summary>
    Dim pmsessgballTransferoutMenu As New pmsEssGbNetAll

    ''' <summary>
    ''' Runs two dialogs in turn. The first lists parties that have unconverted quotations in the
    ''' date range, and also carries the SALE/TOUT choice. The second lists those parties' open
    ''' quotations beside a bill-series grid and an invoice-date box. The sale path builds one
    ''' invoice per party from all of that party's ticked quotations. The transfer-out path builds
    ''' one document per ticked quotation.
    ''' </summary>
    Public Sub asConvetQoutationToOther()
        ' Errors do not stop the routine: a failing query, conversion or grid read is skipped and
        ' the next statement runs with whatever values the variables already hold.
        On Error Resume Next
        Dim R_InvNo As String = String.Empty
        Dim R_ae As String = String.Empty
        Dim R_aa As String = String.Empty
        Dim R_AQ As String = String.Empty
        Dim R_Ab As String = String.Empty
        Dim Fls As New custom
        Dim Ats As String = String.Empty
        Dim At0 As String = String.Empty
        Dim At1 As String = String.Empty
        Dim At2 As String = String.Empty
        ' The default range starts one day before the financial year and ends one day after it.
        ' The checks below pull any date outside the year back to its edge, so an untouched range
        ' ends up exactly as yearfrom to yearto.
        cdt1 = CDate(Mytable1000.Fields("yearfrom").Value.ToString).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields("yearto").Value.ToString).AddDays(1)

        ' cdt1 and cdt2 are read only after this date-range dialog returns; whatever they then
        ' hold is clamped to the financial year below.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")

        ' The lower bound is raised to yearfrom only when that field holds a value. A range that
        ' already starts inside the year is left as the user set it.
        If cdt1 < CDate(Mytable1000.Fields("yearfrom").Value) Then
            If Not IsDBNull(Mytable1000.Fields("yearfrom").Value) Then
                cdt1 = CDate(Mytable1000.Fields("yearfrom").Value)
            End If
        End If

        ' The upper bound is handled the same way: it is lowered to yearto so the queries below
        ' never look past the financial year.
        If cdt2 > CDate(Mytable1000.Fields("yearto").Value) Then
            If Not IsDBNull(Mytable1000.Fields("yearto").Value) Then
                cdt2 = CDate(Mytable1000.Fields("yearto").Value)
            End If
        End If

        ' At2 gives the column captions and At1 the column widths, position by position. Each list
        ' has five entries, one for each column selected in Ats.
        At2 = "CODE,PARTY NAME,ADDRESS,CITY,STATE"
        At1 = "1000,2000,1500,1200,1200"
        At0 = "0"
        ' Lists each party that has at least one quotation in the range whose convertedinvno is
        ' null or empty. DISTINCT keeps a party with several such quotations to one row. Dates go
        ' in as #MM/dd/yyyy# Access literals, and BETWEEN includes both ends.
        Ats = "SELECT DISTINCT party.pcode,party.pname,party.address1,party.city,party.state FROM quotation inner join party on quotation.pcode=party.pcode " _
            & " where quotation.invdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# and iif(quotation.convertedinvno is null,'',quotation.convertedinvno) ='' order by party.pname"
        ' When this returns, SK_FrmCusparty still holds the user's choices. In MSHFlexGrid1, a
        ' column 1 value of 1 marks a ticked row and column 2 holds that row's party code.
        ' MSHFlexGrid3 row 1 decides between the sale and transfer-out paths further down.
        Sk_LoadCusparty(Ats, 0, At2, At1, At0, 1, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "|SL|SALE,TOUT", 1, Nothing, "1000", "1", 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        Dim R_i As Integer
        Dim R_j As Integer
        Dim R_k As Integer
        Dim R_FilterPcode As Integer = 0
        Dim R_FilterPcodeString As String = String.Empty
        ' Holds one row per ticked party, with partycode filled now. Later, invno is filled with a
        ' quoted, comma-separated list of that party's chosen quotation numbers. The sale path
        ' receives this table and makes one invoice from each row.
        Dim R_Pcodeinvno As New DataTable
        Dim R_row As DataRow
        R_Pcodeinvno.Columns.Add("partycode", GetType(String))
        R_Pcodeinvno.Columns.Add("invno", GetType(String))
        R_Pcodeinvno.TableName = "PcodeInvoice"
        Dim R_prodcode As String
        ' Row 0 is the grid header, so data rows run from 1 to Rows-1. For example, a grid with 4
        ' rows is scanned over rows 1 to 3.
        R_i = SK_FrmCusparty.MSHFlexGrid1.Rows
        If R_i > 0 Then
            If R_i > 1 Then
                R_i = SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            Else
                R_i = SK_FrmCusparty.MSHFlexGrid1.Rows
            End If
            For R_j = 1 To R_i
                ' The tick column holds text; VB converts it for the numeric comparison, so a cell
                ' reading "1" counts as ticked.
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 1) = 1 Then
                    R_prodcode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 2)
                    ' Party codes are joined without quotes because the IN clause compares them as
                    ' numbers. For example, ticks on parties 12, 15 and 20 give "12,15,20".
                    R_FilterPcode = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 2))
                    If R_FilterPcodeString.Length = 0 Then
                        R_FilterPcodeString = R_FilterPcode
                    Else
                        R_FilterPcodeString = R_FilterPcodeString & "," & R_FilterPcode
                    End If
                    ' Every ticked party gets its own row here, even if none of its quotations is
                    ' chosen later. Such rows keep a null invno and the sale path skips them.
                    R_row = R_Pcodeinvno.NewRow
                    R_row.Item("partycode") = R_prodcode
                    R_Pcodeinvno.Rows.Add(R_row)
                End If
            Next
        End If

        If R_FilterPcodeString = 0 Then
            MsgBox("Sorry! Can not proceed conversion without Party selection!", vbInformation, "Invalid Selection")
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            Exit Sub
        End If

        Dim R_Select As Integer
        R_Select = 1
        ' In the first dialog, a tick on MSHFlexGrid3 row 1 picks the sale path (1); anything else
        ' picks the transfer-out path (2). The assignment just above is only a default.
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            R_Select = 1
        Else
            R_Select = 2
        End If
        ' cbCheckReject is read as the user's confirmation. When it is unchecked, the selection
        ' form and Fls are unloaded and nothing is converted.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            SK_ModExtraReport_2.Unload(Fls)
            MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
            Exit Sub
        End If
        ' The form is unloaded before Sk_LoadCusparty reuses SK_FrmCusparty for the quotation
        ' list.
        SK_ModExtraReport_2.Unload(SK_FrmCusparty)


        ' PCODE gets width 0, so it is hidden but still filled. With column 1 used for the tick,
        ' it lands in grid column 8, which the loop below reads as each quotation's party.
        At2 = "INVNO,INVDATE,GROSS,TAX,DISC,ITEMS,PCODE"
        At1 = "1000,1100,1200,1200,1200,800,0"
        At0 = "1,1,7,7,7,7,7"

        ' Selects the still-unconverted quotations of the ticked parties within the same range,
        ' newest date first. Within a day they are ordered by the numeric value of invno, so Q9
        ' comes before Q10. Amounts are pre-formatted as text for display only.
        R_AQ = "select invno, format(invdate,'dd/MM/yy') as dt,format(gross,'#######0.00#') as gs, format(prodwisetax,'#######0.00') as tx, format(prodwisediscount,'######0.00') as disc,noitem ,pcode " _
            & "From quotation  Where pcode in (" & R_FilterPcodeString & ") and invdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "#  " _
            & "AND iif(quotation.convertedinvno is null,'',quotation.convertedinvno) =''  order by invdate desc, val(invno) asc"

        ' The bill series offered depend on the path: SALE series for sales, TOUT series for
        ' transfer outs.
        If R_Select = 1 Then
            R_ae = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='SALE' ORDER BY SERIESNAME"
        Else
            R_ae = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='TOUT' ORDER BY SERIESNAME"
        End If

        R_Ab = "SERIES NAME"
        R_aa = "1800"
        R_InvNo = "1"

        ' A static cursor is used so that RecordCount gives the real number of series; it is only
        ' needed to decide whether any series exists.
        Dim R_rs As New ADODB.Recordset
        R_rs.Open(R_ae, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim R_Boolean As Boolean
        ' R_Boolean records whether this document type has any bill series. It decides both
        ' whether the series grid is shown and whether choosing a series is compulsory later.
        If R_rs.RecordCount > 0 Then
            R_Boolean = True
        Else
            R_Boolean = False
        End If
        ' Text1 is prefilled with today's date. If the user leaves it alone, the converted invoice
        ' gets today's date.
        SK_FrmCusparty.Text1.Text = Format(Now, "dd/MM/yyyy")

        If R_Boolean Then
            ' With series available, the series query, its caption, width and R_InvNo are passed
            ' so that the dialog also shows a series grid. Without series, those slots are passed
            ' as Nothing.
            Call Sk_LoadCusparty(R_AQ, 0, At2, At1, At0, 1, G_Con, 1, "Converted Invoice Date:", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, R_ae, 0, R_Ab, R_aa, R_InvNo, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Else
            Call Sk_LoadCusparty(R_AQ, 0, At2, At1, At0, 1, G_Con, 1, "Converted Invoice Date:", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        End If
        ' The series recordset was needed only for its count, so it is closed once the dialog has
        ' been shown.
        If R_rs IsNot Nothing Then
            If R_rs.State = 1 Then R_rs.Close()
        End If
        R_AQ = String.Empty
        R_ae = String.Empty
        ' Collects the ticked quotations. R_AQ gets a plain comma list such as "Q5,Q7,Q9" for the
        ' transfer-out path. Each party's row in R_Pcodeinvno gets the same numbers quoted, for
        ' example "'Q5','Q7'", ready for an IN clause.
        For R_i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 1) = 1 Then
                If R_AQ.Length = 0 Then
                    R_AQ = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 2)
                Else
                    R_AQ = R_AQ & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 2)
                End If
                ' The hidden party code is converted to a number and used to find that party's
                ' row. For example, a cell reading "12" becomes the filter partycode='12'.
                Dim R_Partycode As Double = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 8)
                Dim Rows() = R_Pcodeinvno.Select("partycode='" & R_Partycode & "'")
                If Rows IsNot Nothing AndAlso Rows.Length > 0 Then
                    ' The first quotation for a party starts the list; later ones are added after
                    ' a comma. asSqlText doubles any apostrophe inside a number so the quoted
                    ' value stays valid SQL.
                    If Rows(0).Item("invno") Is Nothing OrElse Rows(0).Item("invno") = "" Then
                        Rows(0).Item("invno") = "'" & asSqlText(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 2)) & "'"
                    Else
                        Rows(0).Item("invno") = Rows(0).Item("invno") & ",'" & asSqlText(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 2)) & "'"
                    End If
                End If
            End If
        Next
        ' Returns silently when no party row was recorded.
        If R_Pcodeinvno.Rows.Count = 0 Then
            Exit Sub
        End If
        ' The user must tick at least one quotation; otherwise the form is unloaded and the
        ' routine stops.
        If R_AQ = "" Then
            MsgBox("Sorry! Can not proceed conversion without Quotation No!", vbInformation, "Invalid Selection")
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            Exit Sub
        End If

        ' In this second dialog, MSHFlexGrid3 holds the series list. The first ticked row's name
        ' in column 2 is taken, and any further ticks are ignored.
        For R_i = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(R_i, 1) = 1 Then
                R_ae = SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(R_i, 2)
                Exit For
            End If
        Next
        ' A series is demanded only when one exists for this document type; with none, R_ae stays
        ' empty and the conversion proceeds without a series.
        If R_Boolean Then
            If R_ae = "" Then
                MsgBox("Sorry! Can not proceed conversion without Bill Series!", vbInformation, "Invalid Selection")
                SK_ModExtraReport_2.Unload(SK_FrmCusparty)
                Exit Sub
            End If
        End If
        ' The invoice date comes from Text1. An empty box, or text that IsDate rejects, falls back
        ' to the current date and time.
        Dim R_dt1 As Date
        If SK_FrmCusparty.Text1.Text = "" Then
            R_dt1 = Now
        Else
            If IsDate(SK_FrmCusparty.Text1.Text) = False Then
                R_dt1 = Now
            Else
                R_dt1 = CDate(SK_FrmCusparty.Text1.Text)
            End If
        End If
        ' A second confirmation check. Here too, an unchecked cbCheckReject aborts the run before
        ' anything is written.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            SK_ModExtraReport_2.Unload(Fls)
            MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
            Exit Sub
        End If
        SK_ModExtraReport_2.Unload(SK_FrmCusparty)
        ' The sale path gets the per-party table and merges each party's quotations into one
        ' invoice. The transfer-out path gets only the comma list and makes one document per
        ' quotation.
        If R_Select = 1 Then
            asQuotationToSaleMultipleToSingle(R_AQ, R_ae, R_dt1, , , , R_Pcodeinvno)
        Else
            asQuotationToTOUTMultipleToMultiple(R_AQ, R_ae, R_dt1)
        End If

        R_InvNo = Nothing
        R_ae = Nothing
        R_aa = Nothing
        R_AQ = Nothing
        R_Ab = Nothing
        Fls = Nothing
        Ats = Nothing
        At0 = Nothing
        At1 = Nothing
        At2 = Nothing
        R_i = 0
        R_Select = 0
        R_j = 0
        R_Boolean = Nothing
        R_dt1 = Nothing
        R_rs = Nothing
    End Sub

    ''' <summary>
    ''' Converts a single quotation into a sale in three dialogs. The first chooses the party and
    ''' optionally a starting invoice number with its series, and repeats until the number passes
    ''' validation. The second chooses one remaining quotation line and a godown, and repeats until
    ''' godown stock covers the remaining quantity when godown checks are on. The converted date
    ''' follows. The chosen quotation number, series, date, number, godown and remaining quantity go
    ''' to asQuotationToSaleMultipleToMultiple.
    ''' </summary>
    Public Sub rkConvetQoutationToOther()
        On Error Resume Next
        Dim R_InvNo As String = String.Empty
        Dim R_aa As String = String.Empty
        Dim R_ae As String = String.Empty
        Dim R_AQ As String = String.Empty
        Dim R_Ab As String = String.Empty
        Dim Fls As New custom
        Dim Ats As String = String.Empty
        Dim At0 As String = String.Empty
        Dim At1 As String = String.Empty
        Dim At2 As String = String.Empty
        ' Same default and clamping of cdt1/cdt2 to the financial year as in
        ' asConvetQoutationToOther.
        cdt1 = CDate(Mytable1000.Fields("yearfrom").Value.ToString).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields("yearto").Value.ToString).AddDays(1)

        Get_Dialog(0, 0, 0, 0, "report.date-range", "")

        If cdt1 < CDate(Mytable1000.Fields("yearfrom").Value) Then
            If Not IsDBNull(Mytable1000.Fields("yearfrom").Value) Then
                cdt1 = CDate(Mytable1000.Fields("yearfrom").Value)
            End If
        End If

        If cdt2 > CDate(Mytable1000.Fields("yearto").Value) Then
            If Not IsDBNull(Mytable1000.Fields("yearto").Value) Then
                cdt2 = CDate(Mytable1000.Fields("yearto").Value)
            End If
        End If

        ' Twelve captions and twelve widths match the twelve columns of the party query below.
        At2 = "P.CODE,REF BY,PARTY NAME,ADDRESS1,CITY,HEADQTR,MSR NAME,STATE,PHONE1,CONTACT PERSON,FD LIC NO,FD LIC DATE"
        At1 = "1000,2000,3000,2000,1500,2000,2000,2000,1500,2500,1500,1500"
        At0 = "1,1,1,1,1,1,1,1,1,1,1,1"
        ' Lists the parties with unconverted quotations in range, adding district name and a
        ' second copy of party (SMPARTY) joined on MSRNO for the msrname column. LEFT JOINs keep
        ' parties that have no district or MSRNO match.
        Ats = "SELECT DISTINCT Party.Pcode As Pcode,Party.prefby As prefby , Party.Pname As Party,Party.Address1 As Ad1 , Party.city As City,District.Districtname As Dist, smparty.pname as msrname,PARTY.STATE,PARTY.PHONE1,Party.contactperson As Cperson,Party.FoodLicenceNo,Party.FoodLicenseExpDate FROM ((quotation inner join party on quotation.pcode=party.pcode)  LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO" _
            & " where quotation.invdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# and iif(quotation.convertedinvno is null,'',quotation.convertedinvno) ='' order by party.pname"

        ' Only SALE series are offered because this routine always produces a sale.
        R_ae = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='SALE' ORDER BY SERIESNAME"

        R_Ab = "SERIES NAME"
        R_aa = "1800"
        R_InvNo = "1"
        Dim R_i As Integer
        Dim R_j As Integer
        Dim R_Select As Integer
        Dim R_FilterPcode As Integer = 0
        Dim R_SaleSeries As New ADODB.Recordset
        R_SaleSeries.Open(R_ae, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim R_Boolean As Boolean
        ' R_Boolean is true when at least one SALE series exists. It decides whether the series
        ' grid is shown and whether the series checks below apply.
        If R_SaleSeries.RecordCount > 0 Then
            R_Boolean = True
        Else
            R_Boolean = False
        End If
        If R_SaleSeries IsNot Nothing Then
            If R_SaleSeries.State = 1 Then R_SaleSeries.Close()
        End If
        Dim R_InvType1 As String
        Dim R_InvNo1 As String
        Dim R_Chk As Boolean
        ' This While True acts as a retry block. Each pass shows the party dialog again. A failed
        ' check sets R_Chk, and Continue While shows the dialog again; otherwise Exit While leaves
        ' after a single pass.
        While True
            If R_Boolean Then
                Call Sk_LoadCusparty(Ats, 0, At2, At1, At0, 2, G_Con, 1, "Starting Inv No.", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "|SL|SALE", 1, Nothing, "1000", "1", 2, G_Con, R_ae, 0, R_Ab, R_aa, R_InvNo, 2, G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            Else
                Call Sk_LoadCusparty(Ats, 0, At2, At1, At0, 2, G_Con, 1, "Starting Inv No.", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "|SL|SALE", 1, Nothing, "1000", "1", 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If

            ' Reset on every pass so that a value from a rejected attempt is not carried into the
            ' next one.
            R_InvType1 = String.Empty
            R_InvNo1 = String.Empty
            R_Chk = False
            ' The checks run only when a starting number was typed. A blank box leaves R_InvNo1
            ' empty, and a number is then generated during conversion.
            If SK_FrmCusparty.Text1.Text.Trim <> "" Then
                ' Rejects a number that an existing sale already uses. Apostrophes are doubled so
                ' the typed text cannot break the literal.
                Dim dr = Db.OpenRecordset("select invno from sale where invno = '" & Replace(SK_FrmCusparty.Text1.Text, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If dr.RecordCount > 0 Then
                    MsgBox("Please enter other invoice no." & vbCr & "Already invoice created of Inv.No.(" & SK_FrmCusparty.Text1.Text & ").", vbInformation)
                    R_Chk = True
                End If
                ' In this dialog, MSHFlexGrid4 holds the series list, and the first ticked row
                ' gives the series name.
                For R_i = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
                    If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(R_i, 1) = 1 Then
                        R_InvType1 = SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(R_i, 2)
                        Exit For
                    End If
                Next
                If R_Boolean Then
                    If R_InvType1.Trim = "" Then
                        MsgBox("Please Select The Bill Series Name !", vbInformation, "Invalid Selection")
                        R_Chk = True
                    Else
                        ' A typed number equal to the bare series name has no numeric part. For
                        ' example, series "A" with the text "A" is refused.
                        If R_InvType1.Trim = SK_FrmCusparty.Text1.Text.Trim Then
                            MsgBox("Please Enter Bill Series Name With Number !", vbInformation, "Invalid Selection")
                            R_Chk = True
                        End If
                    End If
                End If
                If R_Boolean Then
                    ' PmsUtl.KeyValidateSale checks the typed number against the series, and any
                    ' result above zero is treated as an invalid number.
                    If PmsUtl.KeyValidateSale(R_InvType1.Trim, SK_FrmCusparty.Text1.Text) > 0 Then
                        MsgBox("Please enter correct invoice no.,Invalid Invoice no entered." & vbCr & vbCr & "               " & SK_FrmCusparty.Text1.Text, vbInformation)
                        R_Chk = True
                    End If
                End If
                ' Any failed check shows the dialog again, so the user can correct the number or
                ' the series.
                If R_Chk Then Continue While
                Dim R_Result1 As New DialogResult
                ' Answering Yes empties the invnoList table on the ADOStrcnn3 connection. The
                ' typed number is kept as the starting number whichever button is pressed.
                R_Result1 = MessageBox.Show("Are you sure to generate invoice no from " & SK_FrmCusparty.Text1.Text & " ?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If R_Result1 = Windows.Forms.DialogResult.Yes Then
                    Dim Con3 As New ADODB.Connection
                    Con3.Open(ADOStrcnn3)
                    Con3.Execute("delete from invnoList")
                End If
                R_InvNo1 = SK_FrmCusparty.Text1.Text.Trim
            End If
            Exit While
        End While

        Dim R_prodcode As String
        R_i = 0
        ' Unlike the multi-party routine, only the first ticked party is used (Exit For).
        R_i = SK_FrmCusparty.MSHFlexGrid1.Rows
        If R_i > 0 Then
            If R_i > 1 Then
                R_i = SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            Else
                R_i = SK_FrmCusparty.MSHFlexGrid1.Rows
            End If
            For R_j = 1 To R_i
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 1) = 1 Then
                    R_prodcode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 2)
                    R_FilterPcode = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_j, 2))
                    Exit For
                End If
            Next
        End If

        ' R_FilterPcode is 0 when no party was ticked, or when the ticked code has no leading
        ' number for Val to read.
        If R_FilterPcode = 0 Then
            MsgBox("Sorry! Can not proceed conversion without Party selection!", vbInformation, "Invalid Selection")
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            Exit Sub
        End If

        ' The series is read again from MSHFlexGrid4, since the form still holds the last accepted
        ' pass.
        For R_j = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(R_j, 1) = 1 Then
                R_InvType1 = SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(R_j, 2)
                Exit For
            End If
        Next
        If R_Boolean Then
            If R_InvType1 = "" Then
                MsgBox("Sorry! Can not proceed conversion without Bill Series!", vbInformation, "Invalid Selection")
                SK_ModExtraReport_2.Unload(SK_FrmCusparty)
                Exit Sub
            End If
        End If
        R_Select = 1
        ' A tick on MSHFlexGrid3 row 1 gives R_Select 1. Only that value leads to a conversion at
        ' the end; 2 ends without converting.
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            R_Select = 1
        Else
            R_Select = 2
        End If
        ' An unchecked cbCheckReject is again treated as the user backing out.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            SK_ModExtraReport_2.Unload(Fls)
            MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
            Exit Sub
        End If
        SK_ModExtraReport_2.Unload(SK_FrmCusparty)

        Dim modquan As String = String.Empty
        Dim rQty As String = String.Empty
        Dim repQty As String = String.Empty

        ' The remaining quantity is the quoted quantity minus what has been released, with a null
        ' ReleaseQty counted as 0. For example, quantity 10 with ReleaseQty 4 gives Qty 6.
        modquan = " (QuotationDetail.quantity-Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty))) As Qty "
        rQty = "(QuotationDetail.quantity-Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty))) As rQty1"
        ' A line is listed only while quantity plus free quantity is above what has been released.
        ' For example, quantity 10 and free 2 with 12 released drops the line, while 5 released
        ' keeps it.
        repQty = " And QuotationDetail.quantity+QuotationDetail.freequantity > Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty)) "

        ' Selects the open lines of the chosen party's unconverted quotations in range, joined to
        ' the product, to the salesperson (as party), and to any linked order. A null
        ' Quotation.Orderno becomes 0 for the order join, and the saleable product is joined
        ' through saleableno. With the tick in grid column 1, each query column n sits in grid
        ' column n+1: invno in 2, product name in 5, remaining qty in 6, Pno1 in 11, batchno in 19
        ' and godownname in 27.
        R_AQ = "SELECT Quotation.invno,format(Quotation.invdate,'dd/MM/yy'),QuotationDetail.quantity  As qQty,product.pname, " & modquan _
            & ",QuotationDetail.ReleaseQty as IssuedQty,  orderin.refno as manualorderno,format(OrderIn.Validdate,'dd/MM/yy'),OrderIndetail.quantity, product.Pno1 As Pno1,Product.Saletax , Product.Groupname,Product.Company,format(QuotationDetail.rate,'########.00#######'), QuotationDetail.freequantity, party.pname as SalesManName, party.pcode as SMCode, " _
            & " QuotationDetail.batchno," & rQty & ",orderin.sno,format(orderin.date,'dd/MM/yy') as odate,OrderIndetail.quantity,product.saleableno,P.pname, QuotationDetail.packing,QuotationDetail.godownname" _
            & " FROM (((((Quotation INNER JOIN QuotationDetail ON Quotation.INVNO = QuotationDetail.INVNO) " _
            & " INNER JOIN product ON QuotationDetail.pno1 = product.pno1) " _
            & " LEFT JOIN party ON Quotation.salespersonno = party.pcode) " _
            & " LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno)) = Orderin.Sno) " _
            & " LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno) " _
            & " LEFT JOIN product as P ON product.saleableno = P.pno1 " _
            & " Where Quotation.Pcode= " & R_FilterPcode.ToString & " And Quotation.[invdate] between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "#  AND iif(quotation.convertedinvno is null,'',quotation.convertedinvno) ='' " & repQty & " Order By Quotation.invno asc"

        ' The 26 captions and 26 widths follow the query's column order. Width 1 keeps a column
        ' effectively hidden while its value stays readable from the grid.
        At2 = "QRO NO,QRO DATE,QRO QTY,PRODUCT NAME,REM QTY,ISSUE QTY,MRONO,MRODATE,MRO QTY,PNO1,S.TAX,,,RATE,FREE,SALESMAN,SMCODE,BATCHNO,REM QTY,SRO NO,SRO DATE,SRO QTY,SALEABLENO,PHYSICALPRODUCTNAME,PACK,GODOWN"
        At1 = "1000,1300,1150,3000,1100,1300,1250,1250,1150,1,1,1,1,1,1,1,1,1,1,1200,1300,1200,1,1,1,1500"
        At0 = "1,1,3,1,3,3,1,1,7,1,1,3,1,1,1,1,1,1,1,1,1,3,1,1"

        ' The godown list is passed in the series slots of Sk_LoadCusparty. GodownNo has width 1,
        ' so only the name is visible.
        R_ae = "Select  Godown.GodownName,Godown.GodownNo " & _
            " FROM Godown ORDER BY Godown.GodownName"
        R_aa = "2500,1"
        R_Ab = "GODOWN NAME, GODOWNNO"
        R_InvNo = "1,1"

        Dim Retrn_Params() As String
        Dim Retrn_Col() As String
        Dim Retrn_Head() As String
        Dim Retrn_Width() As String
        Dim R_SrChno As String
        Dim R_InvNo11 As String
        Dim R_SrCh As Double
        Dim R_StockG As Double
        Dim R_Pno As Integer
        Dim R_SrInvNo As String
        Dim R_SrpName As String

        ' Shows the line dialog again until the user picks a line and a godown and, when godown
        ' checks apply, the godown holds enough stock.
        While True
            ' Today's date is set again before each showing, so a retry starts from the current
            ' date.
            SK_FrmCusparty.Text1.Text = Format(Now, "dd/MM/yyyy")
            ' All four return arrays get five slots, but only element 0 of each is filled before
            ' they are handed to the dialog.
            ReDim Retrn_Params(4)
            ReDim Retrn_Col(4)
            ReDim Retrn_Head(4)
            ReDim Retrn_Width(4)

            Retrn_Params(0) = "6"
            Retrn_Col(0) = "20"
            Retrn_Head(0) = "NG"
            Retrn_Width(0) = "OD"
            Call Sk_LoadCusparty(R_AQ, 0, At2, At1, At0, 2, G_Con, 1, "Converted Invoice Date:", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, R_ae, 0, R_Ab, R_aa, R_InvNo, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Retrn_Params, Retrn_Col, Retrn_Head, Retrn_Width, "Select The Range", "")
            R_SrChno = String.Empty
            R_InvNo11 = String.Empty
            R_SrInvNo = String.Empty
            R_SrpName = String.Empty

            ' Only the first ticked line is taken. It supplies the quotation number (col 2), line
            ' godown (col 27), product number (col 11), batch (col 19), remaining quantity (col 6)
            ' and product name (col 5).
            For R_i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 1) = 1 Then
                    R_InvNo11 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 2)
                    R_SrChno = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 27).Trim
                    R_Pno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 11))
                    R_SrInvNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 19).Trim
                    R_SrCh = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 6))
                    R_SrpName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(R_i, 5).Trim
                    Exit For

                End If
            Next
            ' When the quotation line has no godown, the first godown ticked in MSHFlexGrid3 is
            ' used instead.
            If R_SrChno.Trim = "" Then
                For R_i = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
                    If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(R_i, 1) = 1 Then
                        R_SrChno = SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(R_i, 2).Trim
                        Exit For
                    End If
                Next
            End If
            ' Without a ticked line there is nothing to convert, so the form is unloaded and the
            ' routine ends.
            If R_InvNo11 = "" Then
                MsgBox("Sorry! Can not proceed conversion without Quotation No!", vbInformation, "Invalid Selection")
                SK_ModExtraReport_2.Unload(SK_FrmCusparty)
                Exit Sub
            End If
            If R_InvNo11.Trim <> "" Then

                ' Still no godown: an unchecked cbCheckReject means abort; otherwise the user is
                ' asked for a godown and the dialog is shown again.
                If R_SrChno.Trim = "" Then

                    If Not SK_FrmCusparty.cbCheckReject.Checked Then
                        SK_ModExtraReport_2.Unload(SK_FrmCusparty)
                        SK_ModExtraReport_2.Unload(Fls)
                        MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
                        Exit Sub
                    Else
                        MsgBox("Please Select The Godown Name !", vbInformation, "Invalid Selection")
                        Continue While
                    End If

                End If
            End If

            ' The stock check runs only when the GodNegative parameter is False and the godown
            ' parameter is True. In every other case the loop ends at once.
            If GetParameterDataTable("GodNegative", False, 0) = False And GetParameterDataTable("godown", False, 0) = True Then

                If R_SrChno.Trim <> "" Then
                    If Not SK_FrmCusparty.cbCheckReject.Checked Then
                        SK_ModExtraReport_2.Unload(SK_FrmCusparty)
                        SK_ModExtraReport_2.Unload(Fls)
                        MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
                        Exit Sub

                    End If
                    ' Compares the stock for this product, batch and godown with the line's
                    ' remaining quantity. For example, stock 3 against remaining 5 shows the
                    ' message and falls through to End While, so the dialog appears again. Stock 5
                    ' against remaining 5 exits the loop.
                    R_StockG = StockPno1BatchGodown(Val(R_Pno), R_SrInvNo.Trim, R_SrChno.Trim)
                    If R_StockG < R_SrCh Then
                        MsgBox("Stock  in Godown " & R_SrChno & vbCr & "Stock = " & R_StockG & vbCr & "Cannot Import Product: " & R_SrpName & " in Sale From Quotation Due To Less Availability Of Stock.", vbInformation)
                    Else
                        Exit While
                    End If
                Else
                    Exit While

                End If
            Else
                Exit While
            End If
        End While

        ' Same fallback as before: a blank or non-date Text1 gives the current date and time.
        Dim R_dt1 As Date
        If SK_FrmCusparty.Text1.Text = "" Then
            R_dt1 = Now
        Else
            If IsDate(SK_FrmCusparty.Text1.Text) = False Then
                R_dt1 = Now
            Else
                R_dt1 = CDate(SK_FrmCusparty.Text1.Text)
            End If
        End If

        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            SK_ModExtraReport_2.Unload(Fls)
            MsgBox("User has aborted the operation!", vbInformation, "Aborted by User")
            Exit Sub
        End If
        SK_ModExtraReport_2.Unload(SK_FrmCusparty)
        ' Only the sale choice converts. The remaining quantity and chosen godown are passed along
        ' with the typed starting number, and they take effect when pmsIxvalinEnt is on.
        If R_Select = 1 Then

            asQuotationToSaleMultipleToMultiple(R_InvNo11, R_InvType1, R_dt1, R_InvNo1, R_SrChno.Trim, Val(R_SrCh))
        End If


        R_InvNo = Nothing
        R_aa = Nothing
        R_Ab = Nothing
        R_ae = Nothing
        R_AQ = Nothing
        Fls = Nothing
        Ats = Nothing
        At0 = Nothing
        At1 = Nothing
        At2 = Nothing
        R_j = 0
        R_Select = 0
        R_FilterPcode = 0
        R_Boolean = Nothing
        R_InvType1 = Nothing
        R_InvNo1 = Nothing
        R_Chk = Nothing
        R_i = 0
        modquan = Nothing
        repQty = Nothing
        rQty = Nothing
        Retrn_Params = Nothing
        Retrn_Col = Nothing
        Retrn_Head = Nothing
        Retrn_Width = Nothing
        R_SrChno = Nothing
        R_InvNo11 = Nothing
        R_InvType1 = Nothing
        R_SrCh = Nothing
        R_StockG = Nothing
        R_Pno = Nothing
        R_SrInvNo = Nothing
        R_SrpName = Nothing
    End Sub

    ''' <summary>
    ''' Creates one sale per quotation number in the comma list InvNo. For each one it takes an
    ''' invoice number, copies every detail line into Mytable6 and takes stock off, then writes the
    ''' header to Mytable5. It then records the number against the series, prepares the temporary
    ''' invoice, stamps the quotation as converted and, only if that stamp succeeds, reduces godown
    ''' stock. Last come the multi-unit data, the user log and the tax details.
    ''' </summary>
    Private Function asQuotationToSaleMultipleToMultiple(ByRef InvNo As String, ByRef BillSeries As String, ByRef dateOfInvoice As Date, Optional ByVal MInvNo As String = "", Optional ByVal Godownnm As String = "", Optional ByVal prodqty As Double = 0) As Integer
        On Error Resume Next

        Dim OB_SQL As String = String.Empty
        Dim R_Bookno As String = String.Empty
        Dim R_Fromxxx As Integer
        Dim R_fromcnt As Integer
        Dim R_issno As String = String.Empty
        Dim R_ivno As String = String.Empty
        Dim R_OriginalUnSavedLogList As New List(Of PmsUtl.UserLogModel)
        Dim R_sql As String = String.Empty
        R_sql = ""
        ' Each comma-separated entry is one quotation. For example, "Q5,Q7" runs the loop twice
        ' with indices 0 and 1.
        Dim Inno() As String = Split(InvNo, ",")
        Mytable3.Index = "party2"
        Dim R_str As String = String.Empty
        R_str = ""
        Dim R_i As Integer
        Dim R_dt As String = String.Empty
        R_dt = ""
        Dim R_slno As Integer
        Dim rstdaodb As Microsoft.Office.Interop.Access.Dao.Recordset

        ' js collects one godown deduction per line, as {godown, pno1, batch, quantity, mrp}. They
        ' are applied only after the quotation has been marked converted.
        Dim js As New List(Of Object())

        ' The progress bar is moved only when more than one quotation is being converted.
        JK_ShowProgressbar("PMS", "Conversion From Quotation to Sale Started", Nothing, 0, 0, "", False)
        Dim R_TotalCount As Integer
        Dim R_I_Progress As Integer
#Region "Assign InvNo and Save In Log for Sale"
        For R_i = 0 To UBound(Inno)
            R_TotalCount = UBound(Inno) + 1
            R_I_Progress = R_i + 1
            If R_TotalCount <> 1 Then
                JK_ReSetProgressbar("PMS", "Converting record is " & R_I_Progress & " Of " & R_TotalCount, R_TotalCount, R_I_Progress, "", -1)
            End If
            ' With pmsIxvalinEnt on, a starting number typed by the user is used as the invoice
            ' number. Only an empty entry makes the library generate one. Otherwise a number is
            ' always generated for the chosen series and date.
            If pmsIxvalinEnt = True Then
                R_ivno = MInvNo
                If R_ivno.Trim = "" Then
                    Dim SaleEss As New pmsEssGbNet
                    R_ivno = SaleEss.pmsGenerateInvoiceNoString(G_Con.ConnectionString, ADOStrcnn3, BillSeries, dateOfInvoice, "123456")
                End If
            Else
                Dim SaleEss As New pmsEssGbNet
                R_ivno = SaleEss.pmsGenerateInvoiceNoString(G_Con.ConnectionString, ADOStrcnn3, BillSeries, dateOfInvoice, "123456")
            End If

            If R_str = "" Then
                R_str = R_ivno
            Else
                R_str = R_str & ", " & R_ivno
            End If
            ' R_slno is reset for each quotation and later set from the new invoice number.
            R_slno = 0
            ' Reads all detail lines of the current quotation; asSqlText doubles any apostrophe in
            ' its number.
            R_sql = "select * from quotationdetail where invno ='" & asSqlText(Inno(R_i)) & "'"
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' js and the log list are reset for each quotation, so deductions and logged lines
            ' never leak into the next invoice.
            js.Clear()
            R_OriginalUnSavedLogList = New List(Of PmsUtl.UserLogModel)
            ' tfo gathers the tax details for every line of this invoice. It is saved under the
            ' new number after the header is written, then closed and replaced before the next
            ' quotation.
            Dim tfo As New pmsFrmTaxDetails

            While Not rstdaodb.EOF
                ' The original lines are logged with flag "N" and passed to WriteUserlog_Thread
                ' once the header is saved.
                R_OriginalUnSavedLogList.Add(New PmsUtl.UserLogModel(rstdaodb.Fields("pno1").Value, rstdaodb.Fields("batchno").Value, rstdaodb.Fields("rate").Value, rstdaodb.Fields("discount").Value, "N", rstdaodb.Fields("ProductPos").Value))

                ' Each quotation line becomes a new detail row in Mytable6 carrying the new
                ' invoice number. Most fields are copied unchanged, and packno is reset to 0.
                Mytable6.AddNew()
                R_issno = rstdaodb.Fields("invno").Value
                Mytable6.Fields("invno").Value = R_ivno
                Mytable6.Fields("pno1").Value = rstdaodb.Fields("pno1").Value

                Mytable6.Fields("pno2").Value = rstdaodb.Fields("pno2").Value
                Mytable6.Fields("amount").Value = rstdaodb.Fields("amount").Value
                Dim R_fq, R_Rq As Double
                R_fq = Val(rstdaodb.Fields("freequantity").Value)
                R_Rq = Val(rstdaodb.Fields("repqty").Value)
                Mytable6.Fields("freequantity").Value = R_fq
                Mytable6.Fields("tax").Value = rstdaodb.Fields("tax").Value
                Mytable6.Fields("discount").Value = rstdaodb.Fields("discount").Value
                Mytable6.Fields("discountper").Value = rstdaodb.Fields("discountper").Value
                Mytable6.Fields("rate").Value = rstdaodb.Fields("rate").Value
                Mytable6.Fields("scheme").Value = rstdaodb.Fields("scheme").Value
                Mytable6.Fields("orgrate").Value = rstdaodb.Fields("orgrate").Value
                Mytable6.Fields("batchno").Value = rstdaodb.Fields("batchno").Value
                Mytable6.Fields("expdate").Value = rstdaodb.Fields("expdate").Value
                Mytable6.Fields("mrp").Value = rstdaodb.Fields("mrp").Value
                Mytable6.Fields("repqty").Value = R_Rq
                Mytable6.Fields("taxper").Value = rstdaodb.Fields("taxper").Value
                Mytable6.Fields("batchtoprint").Value = rstdaodb.Fields("batchtoprint").Value
                Mytable6.Fields("packing").Value = rstdaodb.Fields("packing").Value
                ' With pmsIxvalinEnt on, every line gets prodqty and the chosen godown. Otherwise
                ' the quotation's quantity and godown are copied.
                Dim R_qty As Double
                If pmsIxvalinEnt = True Then
                    R_qty = Val(prodqty)
                    Mytable6.Fields("quantity").Value = R_qty
                    Mytable6.Fields("godownname").Value = Godownnm.Trim
                Else
                    R_qty = Val(rstdaodb.Fields("quantity").Value)
                    Mytable6.Fields("quantity").Value = R_qty
                    Mytable6.Fields("godownname").Value = rstdaodb.Fields("godownname").Value
                End If
                Mytable6.Fields("discount1").Value = rstdaodb.Fields("discount1").Value
                Mytable6.Fields("discount2").Value = rstdaodb.Fields("discount2").Value
                Mytable6.Fields("discount3").Value = rstdaodb.Fields("discount3").Value
                Mytable6.Fields("discount4").Value = rstdaodb.Fields("discount4").Value
                Mytable6.Fields("discount1Amt").Value = rstdaodb.Fields("discount1Amt").Value
                Mytable6.Fields("discount2Amt").Value = rstdaodb.Fields("discount2Amt").Value
                Mytable6.Fields("discount3Amt").Value = rstdaodb.Fields("discount3Amt").Value
                Mytable6.Fields("discount4Amt").Value = rstdaodb.Fields("discount4Amt").Value
                Mytable6.Fields("Dis1Conv").Value = rstdaodb.Fields("Dis1Conv").Value
                Mytable6.Fields("Dis2Conv").Value = rstdaodb.Fields("Dis2Conv").Value
                Mytable6.Fields("Dis3Conv").Value = rstdaodb.Fields("Dis3Conv").Value
                Mytable6.Fields("Dis4Conv").Value = rstdaodb.Fields("Dis4Conv").Value
                Mytable6.Fields("NetRate").Value = rstdaodb.Fields("NetRate").Value
                Mytable6.Fields("NetAmount").Value = rstdaodb.Fields("NetAmount").Value
                Mytable6.Fields("discountrs").Value = rstdaodb.Fields("discountrs").Value
                Mytable6.Fields("disqty").Value = rstdaodb.Fields("disqty").Value
                Mytable6.Fields("orgmrp").Value = rstdaodb.Fields("orgmrp").Value
                Mytable6.Fields("packno").Value = 0
                Mytable6.Fields("ProductPos").Value = rstdaodb.Fields("ProductPos").Value

                Dim tx As String = String.Empty

                ' TaxCal_NET builds the tax string tx from the quotation line's own rate, mrp,
                ' quantity, free quantity, discount and tax percentage. R_qty, which may differ
                ' when pmsIxvalinEnt is on, is not used here.
                TaxCal_NET(rstdaodb.Fields("rate").Value, rstdaodb.Fields("mrp").Value, rstdaodb.Fields("quantity").Value, rstdaodb.Fields("freequantity").Value, rstdaodb.Fields("discountper").Value, rstdaodb.Fields("taxper").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, tx, True)
                mdlTaxDetails.pmsSetTaxDetails(tfo, "SALE", R_ivno, "", rstdaodb.Fields("PRODUCTNAME").Value, Val(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value, Val(rstdaodb.Fields("ProductPos").Value), tx)
                R_fromcnt = 1 + R_fromcnt
                ' The detail row is saved before stock is reduced, so a failure while updating
                ' stock still leaves the line written.
                Mytable6.Update(1)

                Dim R_totfreqty As Double
                ' With pmsIxvalinEnt on, R_qty is the remaining quantity passed in from the form,
                ' not the quotation line's quantity. That changes what is written to the line and
                ' what is taken off stock.
                R_totfreqty = R_qty + R_fq + R_Rq
                ' Stock for the product and batch is reduced by billed, free and replacement
                ' quantity together. For example, R_qty 10, free 2 and repqty 1 take 13 off.
                R_sql = "Update stock set quantity=quantity-" & R_totfreqty & " where pno1=" & rstdaodb.Fields("pno1").Value & " and batchno='" & asSqlText(rstdaodb.Fields("batchno").Value) & "'"
                Db.Execute(R_sql)

                ' Only lines whose quotation carries a godown name are queued for the godown stock
                ' reduction.
                If Not IsDBNull(rstdaodb.Fields("godownname").Value) Then
                    If rstdaodb.Fields("godownname").Value.ToString.Trim <> "" Then
                        js.Add(New Object() {rstdaodb.Fields("godownname").Value.ToString.Trim, CInt(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value.ToString.Trim, R_totfreqty, Val(rstdaodb.Fields("mrp").Value)})
                    End If
                End If
                ' Clears any XXX row keyed "SALE" followed by the new invoice number; this runs
                ' once per line and again after the header.
                R_sql = "DELETE * FROM XXX WHERE SNO = 'SALE" & asSqlText(R_ivno) & "'"
                G_Con.Execute(R_sql)
                rstdaodb.MoveNext()
            End While
            ' Reads the quotation header so its totals, transport, address and cash-discount
            ' fields can be copied into the sale header.
            R_sql = "SELECT * from quotation where invno='" & asSqlText(Inno(R_i)) & "'"
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset, Microsoft.Office.Interop.Access.Dao.RecordsetOptionEnum.dbSeeChanges)
            If Not rstdaodb.NoMatch Then
                Mytable5.AddNew()
                R_Fromxxx = 1
                R_slno = 0
                ' The serial number csno is the part of the invoice number after the series
                ' prefix. For example, series "A" and invoice "A125" give Mid from position 2,
                ' that is "125", so csno 125. Without a series, Val("125") gives 125.
                If BillSeries <> "" Then
                    R_slno = Val(Mid$(R_ivno, BillSeries.Length + 1, R_ivno.Length))
                Else
                    R_slno = Val(R_ivno)
                End If
                Mytable5.Fields("invno").Value = R_ivno
                Mytable5.Fields("invdate").Value = dateOfInvoice
                Mytable5.Fields("invtime").Value = Format(Now, "hh:mm tt")
                Mytable5.Fields("pcode").Value = rstdaodb.Fields("pcode").Value
                Mytable5.Fields("amount").Value = rstdaodb.Fields("amount").Value
                Mytable5.Fields("noitem").Value = rstdaodb.Fields("noitem").Value
                Mytable5.Fields("total").Value = rstdaodb.Fields("total").Value
                Mytable5.Fields("challanno").Value = ""
                Mytable5.Fields("prodwisetax").Value = rstdaodb.Fields("prodwisetax").Value
                Mytable5.Fields("prodwisediscount").Value = rstdaodb.Fields("prodwisediscount").Value
                Mytable5.Fields("gross").Value = rstdaodb.Fields("gross").Value
                Mytable5.Fields("roundedoff").Value = rstdaodb.Fields("roundedoff").Value
                Mytable5.Fields("transport").Value = rstdaodb.Fields("transport").Value
                Mytable5.Fields("bank").Value = rstdaodb.Fields("bank").Value
                Mytable5.Fields("rdpermit").Value = rstdaodb.Fields("rdpermit").Value
                Mytable5.Fields("privatemark").Value = ""
                Mytable5.Fields("challandate").Value = DBNull.Value
                Mytable5.Fields("lrno").Value = rstdaodb.Fields("lrno").Value
                Mytable5.Fields("lrdate").Value = rstdaodb.Fields("lrdate").Value
                Mytable5.Fields("nofcases").Value = rstdaodb.Fields("nofcases").Value
                Mytable5.Fields("remarks").Value = rstdaodb.Fields("remarks").Value
                Mytable5.Fields("PACKNO").Value = 0
                Mytable5.Fields("address1").Value = rstdaodb.Fields("address1").Value
                Mytable5.Fields("address2").Value = rstdaodb.Fields("address2").Value
                Mytable5.Fields("frieght").Value = rstdaodb.Fields("frieght").Value
                Mytable5.Fields("cashdiscounton").Value = rstdaodb.Fields("cashdiscounton").Value
                Mytable5.Fields("cashdiscount").Value = rstdaodb.Fields("cashdiscount").Value
                Mytable5.Fields("cashdiscountper").Value = rstdaodb.Fields("cashdiscountper").Value
                ' R_Bookno is assigned only after this header is saved, so the bookno written here
                ' is the value returned for the previous quotation, and empty for the first one.
                Mytable5.Fields("bookno").Value = R_Bookno
                Mytable5.Fields("billingon").Value = "SaleRate"
                Mytable5.Fields("statecode").Value = rstdaodb.Fields("statecode").Value
                ' With pmsIxvalinEnt on, the sale is always type 2 and no cash receipt is booked.
                ' Otherwise the quotation's type is copied, and type 1 is treated as cash: paid is
                ' set to gross and a money entry is created.
                If pmsIxvalinEnt = True Then
                    Mytable5.Fields("InvoiceType").Value = 2
                Else
                    Mytable5.Fields("InvoiceType").Value = rstdaodb.Fields("InvoiceType").Value

                    If rstdaodb.Fields("InvoiceType").Value = 1 Then
                        Mytable5.Fields("paid").Value = rstdaodb.Fields("gross").Value
                        ' The receipt is booked for the quotation's gross, party and salesperson,
                        ' dated on the invoice date. InvType keeps its default of "Distribution",
                        ' so the money entry is marked as coming from a sale.
                        asMakeMoneyForQuotationConversion(rstdaodb.Fields("gross").Value, rstdaodb.Fields("pcode").Value, dateOfInvoice, R_ivno.ToString, rstdaodb.Fields("invno").Value, rstdaodb.Fields("salespersonno").Value)
                    End If
                End If

                Mytable5.Fields("SeriesName").Value = BillSeries
                Mytable5.Fields("csno").Value = R_slno
                Mytable5.Fields("salespersonno").Value = rstdaodb.Fields("salespersonno").Value
                ' quotationno keeps the link back from the sale to the quotation it came from.
                Mytable5.Fields("quotationno").Value = rstdaodb.Fields("invno").Value
                Mytable5.Update(1)
                R_dt = R_ivno
                ' SK_SaveInvMaxNoForSale records the number just used for this SALE series and
                ' date. Its return value is kept in R_Bookno.
                R_Bookno = SK_SaveInvMaxNoForSale("SALE", BillSeries, R_ivno, G_Con, Format(dateOfInvoice, "dd/MM/yyyy"))
                asPrepairTempInvoice("SALE", R_dt, BillSeries, Format(dateOfInvoice, "dd/MM/yyyy"), "ADD")
                ' Stamping convertedtype and convertedinvno removes the quotation from every
                ' listing above, since they all filter on an empty convertedinvno.
                R_sql = "update quotation set convertedtype='SALE',convertedinvno='" & asSqlText(R_dt) & "' where invno  ='" & asSqlText(Inno(R_i)) & "'"
                ' Err is cleared just before the update so that Err.Number reflects only this
                ' statement, which decides whether godown stock is touched.
                Err.Clear()
                Db.Execute(R_sql)
                If Err.Number = 0 Then
                    ' Each queued line takes its total quantity off the matching product, batch
                    ' and godown row in stockgodown.
                    For Each a In js
                        R_sql = "Update stockgodown set quantity=quantity-" & CDbl(a(3)) & " where pno1=" & CInt(a(1)) & " and batchno='" & asSqlText(a(2)) & "' and godownname='" & asSqlText(a(0)) & "'"
                        Db.Execute(R_sql)
                    Next
                End If
                ' Clears the XXX entry for this invoice again, this time comparing the key in
                ' upper case.
                R_sql = "DELETE * FROM XXX WHERE UCASE(SNO)='SALE" & asSqlText(R_ivno) & "'"
                G_Con.Execute(R_sql)


                ' Under the multi-unit sector, the quotation's multi-unit rows are loaded and
                ' accepted against the new invoice number.
                If sectorId = sectors.MultiUnit Then
                    Dim opclass As New pmsClsMultiUnit_UC
                    Dim ALLStockDT As DataTable
                    opclass.dmFillMultiUnitDatatableFromExistingBill(ALLStockDT, Inno(R_i), "31001", "OutDetailVariety")
                    opclass.dmAcceptMultiUnit(ALLStockDT, R_ivno, 0, 1101, 1, True)
                End If

                ' Writes the conversion to the user log with the quotation's gross, tax, discount
                ' and freight, plus the logged original lines.
                PmsUtl.WriteUserlog_Thread("QUOTATION TO SALE CONVERSION", R_ivno, "SALE", rstdaodb.Fields("gross").Value, rstdaodb.Fields("prodwisetax").Value, rstdaodb.Fields("prodwisediscount").Value, rstdaodb.Fields("frieght").Value, "", R_OriginalUnSavedLogList, 1, 1101)
            End If
            ' The tax details gathered in tfo are saved under the new invoice number, then the
            ' form is closed and replaced with a fresh one.
            mdlTaxDetails.pmsSaveModifyTaxDetails(tfo, "Accept", "SALE", R_ivno, 0)
            tfo.Close()
            tfo = Nothing
            tfo = New pmsFrmTaxDetails
        Next
#End Region
        JK_CloseProgressbar()
        ' The closing message lists every invoice number created, for example "S101, S102".
        If R_str <> "" Then
            MsgBox("Quotation has been converted to Sale successfully on following Invoice No:!" + Chr(13) + R_str, vbInformation, "Quotation to Sale")
        End If
        OB_SQL = Nothing
        R_Bookno = Nothing
        R_Fromxxx = Nothing
        R_fromcnt = Nothing
        R_issno = Nothing
        R_ivno = Nothing
        R_sql = Nothing
        Inno = Nothing
        R_str = Nothing
        R_i = Nothing
        R_dt = Nothing
        R_slno = Nothing
        rstdaodb = Nothing
    End Function

    ''' <summary>
    ''' Creates one sale per row of tbl, taking all quotations listed in that row's invno (for
    ''' example "'Q5','Q7'") into a single invoice. The detail handling matches
    ''' asQuotationToSaleMultipleToMultiple, while the header comes from a grouped query that sums
    ''' the quotations' amounts.
    ''' </summary>
    Private Function asQuotationToSaleMultipleToSingle(ByRef InvNo As String, ByRef BillSeries As String, ByRef dateOfInvoice As Date, Optional ByVal MInvNo As String = "", Optional ByVal Godownnm As String = "", Optional ByVal prodqty As Double = 0, Optional ByVal tbl As DataTable = Nothing) As Integer
        On Error Resume Next

        Dim OB_SQL As String = String.Empty
        Dim R_Bookno As String = String.Empty
        Dim R_Fromxxx As Integer
        Dim R_fromcnt As Integer
        Dim R_issno As String = String.Empty
        Dim R_ivno As String = String.Empty
        Dim R_OriginalUnSavedLogList As New List(Of PmsUtl.UserLogModel)
        Dim R_sql As String = String.Empty
        R_sql = ""
        Dim Inno() As String = Split(InvNo, ",")
        Mytable3.Index = "party2"
        Dim R_str As String = String.Empty
        R_str = ""
        Dim R_i As Integer
        Dim R_dt As String = String.Empty
        R_dt = ""
        Dim R_slno As Integer
        Dim rstdaodb As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim js As New List(Of Object())

        JK_ShowProgressbar("PMS", "Conversion From Quotation to Sale Started", Nothing, 0, 0, "", False)
        Dim R_TotalCount As Integer
        Dim R_I_Progress As Integer
#Region "Assign InvNo and Save In Log for Sale"
        ' Rows whose invno is null belong to parties with no ticked quotation and produce no
        ' invoice.
        For R_i = 0 To tbl.Rows.Count - 1
            If IsDBNull(tbl.Rows(R_i).Item("invno")) Then Continue For
            ' Whether the bar moves depends on the count of quotation numbers in InvNo, while the
            ' text and scale count the rows of tbl.
            R_TotalCount = UBound(Inno) + 1
            R_I_Progress = R_i + 1
            If R_TotalCount <> 1 Then
                JK_ReSetProgressbar("PMS", "Converting record is " & R_I_Progress & " Of " & tbl.Rows.Count, tbl.Rows.Count, R_I_Progress, "", -1)
            End If
            ' Same number rule as in the other sale routine: with pmsIxvalinEnt on, MInvNo is used
            ' unless blank; otherwise a number is generated for the series and date.
            If pmsIxvalinEnt = True Then
                R_ivno = MInvNo
                If R_ivno.Trim = "" Then
                    Dim SaleEss As New pmsEssGbNet
                    R_ivno = SaleEss.pmsGenerateInvoiceNoString(G_Con.ConnectionString, ADOStrcnn3, BillSeries, dateOfInvoice, "123456")
                End If
            Else
                Dim SaleEss As New pmsEssGbNet
                R_ivno = SaleEss.pmsGenerateInvoiceNoString(G_Con.ConnectionString, ADOStrcnn3, BillSeries, dateOfInvoice, "123456")
            End If

            If R_str = "" Then
                R_str = R_ivno
            Else
                R_str = R_str & ", " & R_ivno
            End If
            R_slno = 0
            ' The row's quoted list goes straight into IN (...), so the lines of all of that
            ' party's chosen quotations end up under one invoice number.
            R_sql = "select * from quotationdetail where invno in (" & tbl.Rows(R_i).Item("invno") & ") "
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            js.Clear()
            R_OriginalUnSavedLogList = New List(Of PmsUtl.UserLogModel)
            Dim tfo As New pmsFrmTaxDetails

            While Not rstdaodb.EOF
                R_OriginalUnSavedLogList.Add(New PmsUtl.UserLogModel(rstdaodb.Fields("pno1").Value, rstdaodb.Fields("batchno").Value, rstdaodb.Fields("rate").Value, rstdaodb.Fields("discount").Value, "N", rstdaodb.Fields("ProductPos").Value))

                Mytable6.AddNew()
                R_issno = rstdaodb.Fields("invno").Value
                Mytable6.Fields("invno").Value = R_ivno
                Mytable6.Fields("pno1").Value = rstdaodb.Fields("pno1").Value

                Mytable6.Fields("pno2").Value = rstdaodb.Fields("pno2").Value
                Mytable6.Fields("amount").Value = rstdaodb.Fields("amount").Value
                Dim R_fq, R_Rq As Double
                R_fq = Val(rstdaodb.Fields("freequantity").Value)
                R_Rq = Val(rstdaodb.Fields("repqty").Value)
                Mytable6.Fields("freequantity").Value = R_fq
                Mytable6.Fields("tax").Value = rstdaodb.Fields("tax").Value
                Mytable6.Fields("discount").Value = rstdaodb.Fields("discount").Value
                Mytable6.Fields("discountper").Value = rstdaodb.Fields("discountper").Value
                Mytable6.Fields("rate").Value = rstdaodb.Fields("rate").Value
                Mytable6.Fields("scheme").Value = rstdaodb.Fields("scheme").Value
                Mytable6.Fields("orgrate").Value = rstdaodb.Fields("orgrate").Value
                Mytable6.Fields("batchno").Value = rstdaodb.Fields("batchno").Value
                Mytable6.Fields("expdate").Value = rstdaodb.Fields("expdate").Value
                Mytable6.Fields("mrp").Value = rstdaodb.Fields("mrp").Value
                Mytable6.Fields("repqty").Value = R_Rq
                Mytable6.Fields("taxper").Value = rstdaodb.Fields("taxper").Value
                Mytable6.Fields("batchtoprint").Value = rstdaodb.Fields("batchtoprint").Value
                Mytable6.Fields("packing").Value = rstdaodb.Fields("packing").Value
                ' With pmsIxvalinEnt on, every line gets prodqty and Godownnm. Otherwise the
                ' quotation's quantity and godown are copied.
                Dim R_qty As Double
                If pmsIxvalinEnt = True Then
                    R_qty = Val(prodqty)
                    Mytable6.Fields("quantity").Value = R_qty
                    Mytable6.Fields("godownname").Value = Godownnm.Trim
                Else
                    R_qty = Val(rstdaodb.Fields("quantity").Value)
                    Mytable6.Fields("quantity").Value = R_qty
                    Mytable6.Fields("godownname").Value = rstdaodb.Fields("godownname").Value
                End If
                Mytable6.Fields("discount1").Value = rstdaodb.Fields("discount1").Value
                Mytable6.Fields("discount2").Value = rstdaodb.Fields("discount2").Value
                Mytable6.Fields("discount3").Value = rstdaodb.Fields("discount3").Value
                Mytable6.Fields("discount4").Value = rstdaodb.Fields("discount4").Value
                Mytable6.Fields("discount1Amt").Value = rstdaodb.Fields("discount1Amt").Value
                Mytable6.Fields("discount2Amt").Value = rstdaodb.Fields("discount2Amt").Value
                Mytable6.Fields("discount3Amt").Value = rstdaodb.Fields("discount3Amt").Value
                Mytable6.Fields("discount4Amt").Value = rstdaodb.Fields("discount4Amt").Value
                Mytable6.Fields("Dis1Conv").Value = rstdaodb.Fields("Dis1Conv").Value
                Mytable6.Fields("Dis2Conv").Value = rstdaodb.Fields("Dis2Conv").Value
                Mytable6.Fields("Dis3Conv").Value = rstdaodb.Fields("Dis3Conv").Value
                Mytable6.Fields("Dis4Conv").Value = rstdaodb.Fields("Dis4Conv").Value
                Mytable6.Fields("NetRate").Value = rstdaodb.Fields("NetRate").Value
                Mytable6.Fields("NetAmount").Value = rstdaodb.Fields("NetAmount").Value
                Mytable6.Fields("discountrs").Value = rstdaodb.Fields("discountrs").Value
                Mytable6.Fields("disqty").Value = rstdaodb.Fields("disqty").Value
                Mytable6.Fields("orgmrp").Value = rstdaodb.Fields("orgmrp").Value
                Mytable6.Fields("packno").Value = 0
                Mytable6.Fields("ProductPos").Value = rstdaodb.Fields("ProductPos").Value

                Dim tx As String = String.Empty

                TaxCal_NET(rstdaodb.Fields("rate").Value, rstdaodb.Fields("mrp").Value, rstdaodb.Fields("quantity").Value, rstdaodb.Fields("freequantity").Value, rstdaodb.Fields("discountper").Value, rstdaodb.Fields("taxper").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, tx, True)
                mdlTaxDetails.pmsSetTaxDetails(tfo, "SALE", R_ivno, "", rstdaodb.Fields("PRODUCTNAME").Value, Val(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value, Val(rstdaodb.Fields("ProductPos").Value), tx)
                R_fromcnt = 1 + R_fromcnt
                Mytable6.Update(1)

                Dim R_totfreqty As Double
                ' Stock is reduced by R_qty plus free and replacement quantity, as in the
                ' single-quotation sale.
                R_totfreqty = R_qty + R_fq + R_Rq
                R_sql = "Update stock set quantity=quantity-" & R_totfreqty & " where pno1=" & rstdaodb.Fields("pno1").Value & " and batchno='" & asSqlText(rstdaodb.Fields("batchno").Value) & "'"
                Db.Execute(R_sql)

                If Not IsDBNull(rstdaodb.Fields("godownname").Value) Then
                    If rstdaodb.Fields("godownname").Value.ToString.Trim <> "" Then
                        js.Add(New Object() {rstdaodb.Fields("godownname").Value.ToString.Trim, CInt(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value.ToString.Trim, R_totfreqty, Val(rstdaodb.Fields("mrp").Value)})
                    End If
                End If
                R_sql = "DELETE * FROM XXX WHERE SNO = 'SALE" & asSqlText(R_ivno) & "'"
                G_Con.Execute(R_sql)
                rstdaodb.MoveNext()
            End While
            ' Sums the money fields over the party's quotations and groups by the fields copied
            ' unchanged. For example, two quotations with equal header fields and gross 100 and
            ' 250 give one row with gross1 350. If the quotations differ in any grouped field the
            ' query returns several rows, and only the first is read.
            R_sql = "Select pcode,sum(amount) As `amount1`,sum(noitem) As noitem1,SUM(total) As total1,Sum(prodwisetax) As prodwisetax1, sum(prodwisediscount) As prodwisediscount1," _
                & "Sum(gross) As gross1,sum(roundedoff) As roundedoff1,transport,bank,rdpermit, lrno,lrdate,nofcases,address1,address2,frieght,cashdiscounton," _
                & "Sum(cashdiscount) As cashdiscount1 ,sum(cashdiscountper) as cashdiscountper1, InvoiceType, salespersonno " _
                & "from quotation where invno in (" & tbl.Rows(R_i).Item("invno") & ") group by pcode,transport," _
                & " bank,rdpermit,lrno,lrdate,nofcases,address1,address2,frieght,salespersonno,cashdiscounton,InvoiceType"
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset, Microsoft.Office.Interop.Access.Dao.RecordsetOptionEnum.dbSeeChanges)
            If Not rstdaodb.NoMatch Then
                Mytable5.AddNew()
                R_Fromxxx = 1
                R_slno = 0
                If BillSeries <> "" Then
                    R_slno = Val(Mid$(R_ivno, BillSeries.Length + 1, R_ivno.Length))
                Else
                    R_slno = Val(R_ivno)
                End If
                Mytable5.Fields("invno").Value = R_ivno
                Mytable5.Fields("invdate").Value = dateOfInvoice
                Mytable5.Fields("invtime").Value = Format(Now, "hh:mm tt")
                Mytable5.Fields("pcode").Value = rstdaodb.Fields("pcode").Value
                ' Header amounts come from the aliased sums (amount1, gross1 and so on), not from
                ' any single quotation.
                Mytable5.Fields("amount").Value = rstdaodb.Fields("amount1").Value
                Mytable5.Fields("noitem").Value = rstdaodb.Fields("noitem1").Value
                Mytable5.Fields("total").Value = rstdaodb.Fields("total1").Value
                Mytable5.Fields("challanno").Value = ""
                Mytable5.Fields("prodwisetax").Value = rstdaodb.Fields("prodwisetax1").Value
                Mytable5.Fields("prodwisediscount").Value = rstdaodb.Fields("prodwisediscount1").Value
                Mytable5.Fields("gross").Value = rstdaodb.Fields("gross1").Value
                Mytable5.Fields("roundedoff").Value = rstdaodb.Fields("roundedoff1").Value
                Mytable5.Fields("transport").Value = rstdaodb.Fields("transport").Value
                Mytable5.Fields("bank").Value = rstdaodb.Fields("bank").Value
                Mytable5.Fields("rdpermit").Value = rstdaodb.Fields("rdpermit").Value
                Mytable5.Fields("privatemark").Value = ""
                Mytable5.Fields("challandate").Value = DBNull.Value
                Mytable5.Fields("lrno").Value = rstdaodb.Fields("lrno").Value
                Mytable5.Fields("lrdate").Value = rstdaodb.Fields("lrdate").Value
                Mytable5.Fields("nofcases").Value = rstdaodb.Fields("nofcases").Value
                Mytable5.Fields("PACKNO").Value = 0
                Mytable5.Fields("address1").Value = rstdaodb.Fields("address1").Value
                Mytable5.Fields("address2").Value = rstdaodb.Fields("address2").Value
                Mytable5.Fields("frieght").Value = rstdaodb.Fields("frieght").Value
                Mytable5.Fields("cashdiscounton").Value = rstdaodb.Fields("cashdiscounton").Value
                Mytable5.Fields("cashdiscount").Value = rstdaodb.Fields("cashdiscount1").Value
                Mytable5.Fields("cashdiscountper").Value = rstdaodb.Fields("cashdiscountper1").Value
                Mytable5.Fields("bookno").Value = R_Bookno
                Mytable5.Fields("billingon").Value = "SaleRate"
                Mytable5.Fields("statecode").Value = rstdaodb.Fields("statecode").Value
                If pmsIxvalinEnt = True Then
                    Mytable5.Fields("InvoiceType").Value = 2
                Else
                    Mytable5.Fields("InvoiceType").Value = rstdaodb.Fields("InvoiceType").Value

                    If rstdaodb.Fields("InvoiceType").Value = 1 Then
                        Mytable5.Fields("paid").Value = rstdaodb.Fields("gross1").Value
                        ' For a type 1 group, the receipt uses the summed gross1 of all the merged
                        ' quotations.
                        asMakeMoneyForQuotationConversion(rstdaodb.Fields("gross1").Value, rstdaodb.Fields("pcode").Value, dateOfInvoice, R_ivno.ToString, rstdaodb.Fields("invno").Value, rstdaodb.Fields("salespersonno").Value)
                    End If
                End If

                Mytable5.Fields("SeriesName").Value = BillSeries
                Mytable5.Fields("csno").Value = R_slno
                Mytable5.Fields("salespersonno").Value = rstdaodb.Fields("salespersonno").Value
                ' No quotationno is written, because one sale covers several quotations; each
                ' quotation's convertedinvno carries the link instead.
                Mytable5.Update(1)
                R_dt = R_ivno
                R_Bookno = SK_SaveInvMaxNoForSale("SALE", BillSeries, R_ivno, G_Con, Format(dateOfInvoice, "dd/MM/yyyy"))
                asPrepairTempInvoice("SALE", R_dt, BillSeries, Format(dateOfInvoice, "dd/MM/yyyy"), "ADD")
                ' Every quotation in the row's list is stamped with the same sale number in one
                ' update.
                R_sql = "update quotation set convertedtype='SALE',convertedinvno='" & asSqlText(R_dt) & "' where invno  in (" & tbl.Rows(R_i).Item("invno") & ")"
                Err.Clear()
                Db.Execute(R_sql)
                If Err.Number = 0 Then
                    ' Godown stock is reduced only when the stamping update raised no error.
                    For Each a In js
                        R_sql = "Update stockgodown set quantity=quantity-" & CDbl(a(3)) & " where pno1=" & CInt(a(1)) & " and batchno='" & asSqlText(a(2)) & "' and godownname='" & asSqlText(a(0)) & "'"
                        Db.Execute(R_sql)
                    Next
                End If

                R_sql = "DELETE * FROM XXX WHERE UCASE(SNO)='SALE" & asSqlText(R_ivno) & "'"
                G_Con.Execute(R_sql)
                If sectorId = sectors.MultiUnit Then
                    Dim opclass As New pmsClsMultiUnit_UC
                    Dim ALLStockDT As DataTable
                    opclass.dmFillMultiUnitDatatableFromExistingBill(ALLStockDT, Inno(R_i), "31001", "OutDetailVariety")
                    opclass.dmAcceptMultiUnit(ALLStockDT, R_ivno, 0, 1101, 1, True)
                End If

                ' The user log takes the summed totals, so one entry describes the whole merged
                ' invoice.
                PmsUtl.WriteUserlog_Thread("QUOTATION TO SALE CONVERSION", R_ivno, "SALE", rstdaodb.Fields("gross1").Value, rstdaodb.Fields("prodwisetax1").Value, rstdaodb.Fields("prodwisediscount1").Value, rstdaodb.Fields("frieght").Value, "", R_OriginalUnSavedLogList, 1, 1101)
            End If
            mdlTaxDetails.pmsSaveModifyTaxDetails(tfo, "Accept", "SALE", R_ivno, 0)
            tfo.Close()
            tfo = Nothing
            tfo = New pmsFrmTaxDetails
        Next
#End Region
        JK_CloseProgressbar()
        If R_str <> "" Then
            MsgBox("Quotation has been converted to Sale successfully on following Invoice No:!" + Chr(13) + R_str, vbInformation, "Quotation to Sale")
        End If
        OB_SQL = Nothing
        R_Bookno = Nothing
        R_Fromxxx = Nothing
        R_fromcnt = Nothing
        R_issno = Nothing
        R_ivno = Nothing
        R_sql = Nothing
        Inno = Nothing
        R_str = Nothing
        R_i = Nothing
        R_dt = Nothing
        R_slno = Nothing
        rstdaodb = Nothing
    End Function

    ''' <summary>
    ''' Creates one transfer-out document per quotation in the comma list InvNo. Each number comes
    ''' from pmsessgballTransferoutMenu. Lines are written to Mytable1102 and the header to
    ''' Mytable1101, and stock and godown stock are reduced. The quotation is stamped with
    ''' convertedtype 'TOUT'.
    ''' </summary>
    Private Function asQuotationToTOUTMultipleToMultiple(ByRef InvNo As String, ByRef BillSeries As String, ByRef dateOfInvoice As Date) As Integer
        On Error Resume Next

        Dim OB_SQL As String = String.Empty
        Dim R_Bookno As String = String.Empty
        Dim R_Fromxxx As Integer
        Dim R_fromcnt As Integer
        Dim R_issno As String = String.Empty
        Dim R_ivno As String = String.Empty
        Dim R_sql As String = String.Empty
        R_sql = ""
        Dim Inno() As String = Split(InvNo, ",")
        Mytable3.Index = "party2"
        Dim R_str As String = String.Empty
        R_str = ""
        Dim R_i As Integer
        Dim R_OriginalUnSavedLogList As New List(Of PmsUtl.UserLogModel)
        Dim R_dt As String = String.Empty
        R_dt = ""
        Dim R_slno As Integer
        Dim rstdaodb As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Mfg_Qty As Double
        Dim js As New List(Of Object())

        JK_ShowProgressbar("PMS", "Conversion From Quotation to Transfer Out Started", Nothing, 0, 0, "", False)
        Dim R_TotalCount As Integer
        Dim R_I_Progress As Integer
#Region "Assign InvNo and Save In Log for Sale"
        For R_i = 0 To UBound(Inno)
            R_TotalCount = UBound(Inno) + 1
            R_I_Progress = R_i + 1
            If R_TotalCount <> 1 Then
                JK_ReSetProgressbar("PMS", "Converting record is " & R_I_Progress & " Of " & R_TotalCount, R_TotalCount, R_I_Progress, "", -1)
            End If
            ' The numbering helper is initialised again with the connection strings and login
            ' details before each number is drawn.
            pmsessgballTransferoutMenu.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            Dim R_TextBox As New TextBox
            ' With no series, numbering runs on invno across all transfer-outs. With a series, it
            ' runs on csno within that series, and the series flag is passed as True.
            If Trim(BillSeries) = "" Then
                pmsessgballTransferoutMenu.JK_NewMultiSeriesNo_All(R_TextBox, "", Format(dateOfInvoice, "dd/MM/yyyy"), "", "transferout", "invno", "invdate", False, 0, MDIForm1.Handle.ToInt32, 1)
            Else
                pmsessgballTransferoutMenu.JK_NewMultiSeriesNo_All(R_TextBox, BillSeries, Format(dateOfInvoice, "dd/MM/yyyy"), "", "transferout", "csno", "invdate", True, 0, MDIForm1.Handle.ToInt32, 1)
            End If

            ' The new number is read from the TextBox the helper filled in, and JK_AcceptAll is
            ' then called on it for the transferout table.
            R_ivno = R_TextBox.Text
            pmsessgballTransferoutMenu.JK_AcceptAll(R_ivno, "transferout", MDIForm1.Handle.ToInt32)
            If R_str = "" Then
                R_str = R_ivno
            Else
                R_str = R_str & ", " & R_ivno
            End If
            R_slno = 0
            R_sql = "select * from quotationdetail where invno ='" & asSqlText(Inno(R_i)) & "'"
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            js.Clear()
            R_OriginalUnSavedLogList = New List(Of PmsUtl.UserLogModel)
            Dim tfo As New pmsFrmTaxDetails
            While Not rstdaodb.EOF
                R_OriginalUnSavedLogList.Add(New PmsUtl.UserLogModel(rstdaodb.Fields("pno1").Value, rstdaodb.Fields("batchno").Value, rstdaodb.Fields("rate").Value, rstdaodb.Fields("discount").Value, "N", rstdaodb.Fields("ProductPos").Value))
                ' Each quotation line becomes a transfer-out detail row, copying the quoted
                ' quantity and godown as they are.
                Mytable1102.AddNew()
                R_issno = rstdaodb.Fields("invno").Value
                Mytable1102.Fields("invno").Value = R_ivno
                Mytable1102.Fields("pno1").Value = rstdaodb.Fields("pno1").Value
                Mytable1102.Fields("pno2").Value = rstdaodb.Fields("pno2").Value
                Mytable1102.Fields("quantity").Value = rstdaodb.Fields("quantity").Value
                Mytable1102.Fields("amount").Value = rstdaodb.Fields("amount").Value
                Mytable1102.Fields("freequantity").Value = rstdaodb.Fields("freequantity").Value
                Mytable1102.Fields("tax").Value = rstdaodb.Fields("tax").Value
                Mytable1102.Fields("discount").Value = rstdaodb.Fields("discount").Value
                Mytable1102.Fields("discountper").Value = rstdaodb.Fields("discountper").Value
                Mytable1102.Fields("rate").Value = rstdaodb.Fields("rate").Value
                Mytable1102.Fields("scheme").Value = rstdaodb.Fields("scheme").Value
                Mytable1102.Fields("orgrate").Value = rstdaodb.Fields("orgrate").Value
                Mytable1102.Fields("batchno").Value = rstdaodb.Fields("batchno").Value
                Mytable1102.Fields("expdate").Value = rstdaodb.Fields("expdate").Value
                Mytable1102.Fields("mrp").Value = rstdaodb.Fields("mrp").Value
                Mytable1102.Fields("repqty").Value = rstdaodb.Fields("repqty").Value
                Mytable1102.Fields("taxper").Value = rstdaodb.Fields("taxper").Value
                Mytable1102.Fields("batchtoprint").Value = rstdaodb.Fields("batchtoprint").Value
                Mytable1102.Fields("packing").Value = rstdaodb.Fields("packing").Value

                Mytable1102.Fields("godownname").Value = rstdaodb.Fields("godownname").Value
                Mytable1102.Fields("NetRate").Value = rstdaodb.Fields("NetRate").Value
                Mytable1102.Fields("NetAmount").Value = rstdaodb.Fields("NetAmount").Value
                Mytable1102.Fields("discountrs").Value = rstdaodb.Fields("discountrs").Value
                Mytable1102.Fields("disqty").Value = rstdaodb.Fields("disqty").Value
                Mytable1102.Fields("orgmrp").Value = rstdaodb.Fields("orgmrp").Value
                Mytable1102.Fields("packno").Value = 0
                Mytable1102.Fields("discount1").Value = rstdaodb.Fields("discount1").Value
                Mytable1102.Fields("discount2").Value = rstdaodb.Fields("discount2").Value
                Mytable1102.Fields("discount3").Value = rstdaodb.Fields("discount3").Value
                Mytable1102.Fields("discount4").Value = rstdaodb.Fields("discount4").Value
                Mytable1102.Fields("discount1Amt").Value = rstdaodb.Fields("discount1Amt").Value
                Mytable1102.Fields("discount2Amt").Value = rstdaodb.Fields("discount2Amt").Value
                Mytable1102.Fields("discount3Amt").Value = rstdaodb.Fields("discount3Amt").Value
                Mytable1102.Fields("discount4Amt").Value = rstdaodb.Fields("discount4Amt").Value

                Mytable1102.Fields("Dis1Conv").Value = rstdaodb.Fields("Dis1Conv").Value
                Mytable1102.Fields("Dis2Conv").Value = rstdaodb.Fields("Dis2Conv").Value
                Mytable1102.Fields("Dis3Conv").Value = rstdaodb.Fields("Dis3Conv").Value
                Mytable1102.Fields("Dis4Conv").Value = rstdaodb.Fields("Dis4Conv").Value
                Mytable1102.Fields("ProductPos").Value = rstdaodb.Fields("ProductPos").Value
                Dim tfotx As String = String.Empty

                TaxCal_NET(rstdaodb.Fields("rate").Value, rstdaodb.Fields("mrp").Value, rstdaodb.Fields("quantity").Value, rstdaodb.Fields("freequantity").Value, rstdaodb.Fields("discountper").Value, rstdaodb.Fields("taxper").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, tfotx, True)
                mdlTaxDetails.pmsSetTaxDetails(tfo, "TOUT", R_ivno, "", rstdaodb.Fields("PRODUCTNAME").Value, Val(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value, Val(rstdaodb.Fields("ProductPos").Value), tfotx)

                R_fromcnt = 1 + R_fromcnt
                Mytable1102.Update(1)
                ' The full quoted quantity plus free and replacement quantity leaves stock. For
                ' example, 10 + 2 + 1 takes 13 off.
                Mfg_Qty = Val(rstdaodb.Fields("quantity").Value) + Val(rstdaodb.Fields("freequantity").Value) + Val(rstdaodb.Fields("repqty").Value)
                R_sql = "Update stock set quantity=quantity-" & Mfg_Qty & " where pno1=" & rstdaodb.Fields("pno1").Value & " and batchno='" & asSqlText(rstdaodb.Fields("batchno").Value) & "'"
                Db.Execute(R_sql)

                If Not IsDBNull(rstdaodb.Fields("godownname").Value) Then
                    If rstdaodb.Fields("godownname").Value.ToString.Trim <> "" Then
                        js.Add(New Object() {rstdaodb.Fields("godownname").Value.ToString.Trim, CInt(rstdaodb.Fields("pno1").Value), rstdaodb.Fields("batchno").Value.ToString.Trim, Mfg_Qty, Val(rstdaodb.Fields("mrp").Value)})
                    End If
                End If
                rstdaodb.MoveNext()
            End While
            R_sql = "SELECT * from quotation where invno='" & asSqlText(Inno(R_i)) & "'"
            rstdaodb = Db.OpenRecordset(R_sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset, Microsoft.Office.Interop.Access.Dao.RecordsetOptionEnum.dbSeeChanges)
            ' The header copies the quotation's fields and sets postinginaccount and
            ' postinginreport to 1.
            If Not rstdaodb.NoMatch Then
                Mytable1101.AddNew()
                R_Fromxxx = 1
                R_slno = 0
                If BillSeries <> "" Then
                    R_slno = Val(Mid$(R_ivno, BillSeries.Length + 1, R_ivno.Length))
                Else
                    R_slno = Val(R_ivno)
                End If
                Mytable1101.Fields("invno").Value = R_ivno
                Mytable1101.Fields("invdate").Value = dateOfInvoice
                Mytable1101.Fields("invtime").Value = Format(Now, "hh:mm tt")
                Mytable1101.Fields("pcode").Value = rstdaodb.Fields("pcode").Value
                Mytable1101.Fields("amount").Value = rstdaodb.Fields("amount").Value
                Mytable1101.Fields("noitem").Value = rstdaodb.Fields("noitem").Value
                Mytable1101.Fields("total").Value = rstdaodb.Fields("total").Value
                Mytable1101.Fields("challanno").Value = ""
                Mytable1101.Fields("prodwisetax").Value = rstdaodb.Fields("prodwisetax").Value
                Mytable1101.Fields("prodwisediscount").Value = rstdaodb.Fields("prodwisediscount").Value
                Mytable1101.Fields("gross").Value = rstdaodb.Fields("gross").Value
                Mytable1101.Fields("roundedoff").Value = rstdaodb.Fields("roundedoff").Value
                Mytable1101.Fields("transport").Value = rstdaodb.Fields("transport").Value
                Mytable1101.Fields("bank").Value = rstdaodb.Fields("bank").Value
                Mytable1101.Fields("rdpermit").Value = rstdaodb.Fields("rdpermit").Value
                Mytable1101.Fields("privatemark").Value = ""
                Mytable1101.Fields("challandate").Value = DBNull.Value
                Mytable1101.Fields("lrno").Value = rstdaodb.Fields("lrno").Value
                Mytable1101.Fields("lrdate").Value = rstdaodb.Fields("lrdate").Value
                Mytable1101.Fields("nofcases").Value = rstdaodb.Fields("nofcases").Value
                Mytable1101.Fields("remarks").Value = rstdaodb.Fields("remarks").Value
                Mytable1101.Fields("postinginaccount").Value = 1
                Mytable1101.Fields("postinginreport").Value = 1
                Mytable1101.Fields("address1").Value = rstdaodb.Fields("address1").Value
                Mytable1101.Fields("address2").Value = rstdaodb.Fields("address2").Value
                Mytable1101.Fields("frieght").Value = rstdaodb.Fields("frieght").Value
                Mytable1101.Fields("cashdiscounton").Value = rstdaodb.Fields("cashdiscounton").Value
                Mytable1101.Fields("cashdiscount").Value = rstdaodb.Fields("cashdiscount").Value
                Mytable1101.Fields("cashdiscountper").Value = rstdaodb.Fields("cashdiscountper").Value
                Mytable1101.Fields("billingon").Value = "SaleRate"
                Mytable1101.Fields("InvoiceType").Value = rstdaodb.Fields("InvoiceType").Value

                If rstdaodb.Fields("InvoiceType").Value = 1 Then
                    Mytable1101.Fields("paid").Value = rstdaodb.Fields("gross").Value
                    ' Passing "Transferout" gives the money entry fromwhere 2 and a narration
                    ' saying TOUT.
                    asMakeMoneyForQuotationConversion(rstdaodb.Fields("gross").Value, rstdaodb.Fields("pcode").Value, dateOfInvoice, R_ivno, rstdaodb.Fields("invno").Value, rstdaodb.Fields("salespersonno").Value, "Transferout")
                End If
                Mytable1101.Fields("SeriesName").Value = BillSeries
                Mytable1101.Fields("csno").Value = R_slno
                Mytable1101.Fields("salespersonno").Value = rstdaodb.Fields("salespersonno").Value
                Mytable1101.Fields("quotationno").Value = rstdaodb.Fields("invno").Value
                Mytable1101.Update(1)
                R_dt = R_ivno
                R_Bookno = SK_SaveInvMaxNoForSale("TOUT", BillSeries, R_ivno, G_Con, Format(dateOfInvoice, "dd/MM/yyyy"))
                asPrepairTempInvoice("TOUT", R_dt, BillSeries, Format(dateOfInvoice, "dd/MM/yyyy"), "ADD")
                ' Stamping the quotation as TOUT removes it from later listings; godown stock is
                ' reduced only if this update raises no error.
                R_sql = "update quotation set convertedtype='TOUT',convertedinvno='" & asSqlText(R_dt) & "' where invno  ='" & asSqlText(Inno(R_i)) & "'"
                Err.Clear()
                Db.Execute(R_sql)
                If Err.Number = 0 Then
                    For Each a In js
                        R_sql = "Update stockgodown set quantity=quantity-" & CDbl(a(3)) & " where pno1=" & CInt(a(1)) & " and batchno='" & asSqlText(a(2)) & "' and godownname='" & asSqlText(a(0)) & "'"
                        Db.Execute(R_sql)
                    Next
                End If
                ' The XXX key used for transfer outs is "TRANSFEROUT" followed by the new number,
                ' compared in upper case.
                R_sql = "DELETE * FROM XXX WHERE UCASE(SNO)='TRANSFEROUT" & asSqlText(R_ivno) & "'"
                G_Con.Execute(R_sql)

                If sectorId = sectors.MultiUnit Then
                    Dim opclass As New pmsClsMultiUnit_UC
                    Dim ALLStockDT As DataTable
                    opclass.dmFillMultiUnitDatatableFromExistingBill(ALLStockDT, Inno(R_i), "31001", "OutDetailVariety")
                    ' Multi-unit rows are accepted with code 3301 here, where the sale routines
                    ' pass 1101.
                    opclass.dmAcceptMultiUnit(ALLStockDT, R_ivno, 0, 3301, 1, True)
                End If
            End If

            mdlTaxDetails.pmsSaveModifyTaxDetails(tfo, "Accept", "TOUT", R_ivno, 0)
            tfo.Close()
            tfo = Nothing
            tfo = New pmsFrmTaxDetails
        Next

#End Region
        JK_CloseProgressbar()
        If R_str <> "" Then
            MsgBox("Quotation has been converted to Transfer out successfully on following Invoice No:!" + Chr(13) + R_str, vbInformation, "Quotation to Transfer Out")
        End If
        ' The user log is written once after the loop. It uses the last quotation's header values
        ' and line list and the last transfer-out number.
        PmsUtl.WriteUserlog_Thread("QUOTATION TO TRANSFER OUT CONVERSION", R_ivno, "TRANSFER OUT", rstdaodb.Fields("gross").Value, rstdaodb.Fields("prodwisetax").Value, rstdaodb.Fields("prodwisediscount").Value, rstdaodb.Fields("frieght").Value, "", R_OriginalUnSavedLogList, 1, 1101)

        OB_SQL = Nothing
        R_Bookno = Nothing
        R_Fromxxx = Nothing
        R_fromcnt = Nothing
        R_issno = Nothing
        R_ivno = Nothing
        R_sql = Nothing
        Inno = Nothing
        R_str = Nothing
        R_i = Nothing
        R_dt = Nothing
        R_slno = Nothing
        rstdaodb = Nothing
    End Function

    ''' <summary>
    ''' Books a cash receipt for a converted cash invoice. It draws a new money number, which is
    ''' drawn again while asCheckMNOINXXXforSaleForQuotation returns False. It then adds the money
    ''' header, a credit line for the party (only when the party is found) and a debit line for
    ''' account 1. A link row in Mytable321 ties the money number to the invoice, and
    ''' SK_CheckMultiStrSno_No is run last.
    ''' </summary>
    Public Sub asMakeMoneyForQuotationConversion(ByRef asAmount As Double, ByRef asPartyCode As Integer, ByRef invDate As Date, ByRef asInvNo As String, ByRef asQtNo As String, ByRef asSalesPersonNo As Integer, Optional ByRef InvType As String = "Distribution")
        On Error Resume Next
        Dim srno As Integer
        Dim pDtTrFlg As Double
        Dim pCrTrFlg As Double
        Dim rsspno As Object
        Dim Atser As String = String.Empty
        Dim mno1 As Integer
        Dim seqno1 As String = String.Empty
        ' Mytable3 and mytable9 are set to the indexes that the Seek calls below rely on.
        Mytable3.Index = "party1"
        mytable9.Index = "money1"
Retry1:

        Dim R_SaleEss As New pmsEssGbNetAll
        R_SaleEss.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        Dim R_TextBox As New TextBox
        ' The money number is generated for the current date, while the receipt itself is dated
        ' invDate.
        R_SaleEss.JK_NewMultiSeriesNo_All(R_TextBox, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, MDIForm1.Handle.ToInt32, 1)
        seqno1 = R_TextBox.Text
        R_SaleEss.JK_AcceptAll(R_TextBox.Text, "[money]", MDIForm1.Handle.ToInt32)
        ' The number text is converted to Integer for mno and for csno.
        mno1 = seqno1
        Atser = My.Computer.Name.ToString

        ' A False result sends control back to Retry1, so a new number is drawn and accepted
        ' before the check runs again.
        If Not asCheckMNOINXXXforSaleForQuotation(Atser) Then
            GoTo Retry1
        End If

        ' The money header is built first but saved only after both line rows are added. noofitem
        ' 2 matches the credit and debit lines written below.
        mytable9.AddNew()
        mytable9.Fields("mno").Value = mno1
        mytable9.Fields("csno").Value = Val(mno1)
        mytable9.Fields("numberd").Value = rsspno
        mytable9.Fields("mop").Value = "C"
        mytable9.Fields("mdate").Value = invDate
        mytable9.Fields("noofitem").Value = 2
        ' For example, a sale conversion of quotation Q5 gives "CONVERTED FROM SALE FOR
        ' QUOTATIONNO: Q5".
        mytable9.Fields("narration").Value = "CONVERTED FROM " & IIf(InvType = "Distribution", "SALE", "TOUT") & " FOR QUOTATIONNO: " & asQtNo
        mytable9.Fields("salespersonno").Value = asSalesPersonNo
        ' fromwhere is 1 for receipts from a sale conversion and 2 for any other InvType, such as
        ' "Transferout".
        If InvType = "Distribution" Then
            mytable9.Fields("fromwhere").Value = 1
        Else
            mytable9.Fields("fromwhere").Value = 2
        End If


        'IN PARTY
        Mytable3.Seek("=", asPartyCode)
        ' The credit line is written, and the party balance edited, only when the party code
        ' exists in the party table.
        If Not ((Mytable3.NoMatch)) Then

            Mytable10.AddNew()
            Mytable10.Fields("mno").Value = mno1
            Mytable10.Fields("acctype").Value = "Cr"
            Mytable10.Fields("pcode").Value = asPartyCode
            ' The party's line is marked fully paid with the same amount it is credited.
            Mytable10.Fields("cramount").Value = asAmount
            Mytable10.Fields("mdate").Value = invDate
            Mytable10.Fields("paid").Value = asAmount
            Mytable10.Update(1)
            Mytable3.Edit()
            Mytable3.Fields("credit").Value = Val(Mytable3.Fields("credit").Value.ToString) + pCrTrFlg
            Mytable3.Update(1)

        End If


        'OUT PARTY -CASH
        Mytable10.AddNew()
        Mytable10.Fields("mno").Value = mno1
        Mytable10.Fields("acctype").Value = "Dr"
        Mytable10.Fields("pcode").Value = 1
        Mytable10.Fields("dramount").Value = asAmount
        Mytable10.Fields("mdate").Value = invDate
        Mytable10.Update(1)

        ' The index is set again before seeking account 1, so the Seek works on party codes.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", 1)
        If Not ((Mytable3.NoMatch)) Then
            Mytable3.Edit()
            Mytable3.Fields("debit").Value = Val(Mytable3.Fields("debit").Value.ToString) + pDtTrFlg
            Mytable3.Update(1)
        End If
        ' The money header is saved only now, after both line rows.
        mytable9.Update(1)
        srno = 1
        ' The link row records that the money number (fromno) settles the invoice (tono) for this
        ' amount, with totype set to the InvType passed in.
        Mytable321.AddNew()
        Mytable321.Fields("orderby").Value = srno
        Mytable321.Fields("type").Value = pmsDivisions2.pmsDivision._money
        Mytable321.Fields("fromno").Value = mno1
        Mytable321.Fields("tono").Value = asInvNo
        Mytable321.Fields("amount").Value = asAmount
        Mytable321.Fields("totype").Value = InvType
        Mytable321.Update(1)

        SK_CheckMultiStrSno_No(mno1, mno1, "mno", "", "[money]", G_Con)

        srno = 0
        pDtTrFlg = 0
        pCrTrFlg = 0
        rsspno = Nothing
        Atser = Nothing
        mno1 = 0
        seqno1 = Nothing
    End Sub

    ''' <summary>
    ''' Builds the next invoice number as the series prefix followed by the highest csno plus one,
    ''' looking in sale or TRANSFEROUT depending on asInvType. A blank series takes the maximum
    ''' across the whole table.
    ''' </summary>
    Private Function asCreateInvoiceNoForQuotationToSale(ByRef asBillSeries As String, Optional ByRef asInvType As String = "SALE") As String
        'Routine To Create Invoice Number for Sale
        On Error Resume Next

        Dim asReturnStr As String = String.Empty
        Dim sSQL As String = String.Empty
        Dim rs As ADODB.Recordset = New ADODB.Recordset

        If asInvType = "SALE" Then

            If asBillSeries.Trim <> "" Then

                sSQL = "select max(csno) as tot from sale where seriesname='" & Replace(asBillSeries, "'", "''") & "'"
            Else
                sSQL = "select max(csno) as tot from sale"
            End If
        Else

            If asBillSeries.Trim <> "" Then

                sSQL = "select max(csno) as tot from TRANSFEROUT where seriesname='" & Replace(asBillSeries, "'", "''") & "'"

            Else
                sSQL = "select max(csno) as tot from TRANSFEROUT"
            End If
        End If

        rs.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' "1" is the starting value, used when the query returns no row.
        asReturnStr = 1
        If rs.RecordCount > 0 Then
            ' A null maximum, as in an empty series, counts as 0. For example, series "A" with max
            ' 41 gives "A42", and with no rows gives "A1".
            asReturnStr = Trim$(asBillSeries & IIf(IsDBNull(rs.Fields("tot").Value), 0, rs.Fields("tot").Value) + 1)
        End If


        If rs IsNot Nothing Then
            If rs.State = 1 Then rs.Close()
        End If

        asCreateInvoiceNoForQuotationToSale = asReturnStr
        asReturnStr = Nothing
        sSQL = Nothing
        rs = Nothing
    End Function

    ''' <summary>
    ''' Looks up the XXX row keyed by the money prefix and Ats2. It returns False when that row
    ''' exists and its CL value differs from comp, and True otherwise, including when no row is
    ''' found.
    ''' </summary>
    Private Function asCheckMNOINXXXforSaleForQuotation(ByRef P_Cl As Object) As Boolean
        On Error Resume Next
        Dim Ats1 As String = String.Empty
        Dim Ats2 As String = String.Empty
        Dim x_SNo As String = String.Empty
        Dim XXXSno2 As String = String.Empty
        XXXSno2 = "[money]" & Ats2.Trim
        x_SNo = "select * from xxx where sno='" & XXXSno2 & "'"
        Dim rss As New ADODB.Recordset
        rss.Open(x_SNo, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim wsh As New IWshRuntimeLibrary.WshNetwork
        Dim Atser3 As String = String.Empty
        Dim comp As String = String.Empty
        Atser3 = ComputerName
        asCheckMNOINXXXforSaleForQuotation = True
        ' A null CL or an empty one is read as "", and the result is then decided by comparing it
        ' with comp.
        If rss.RecordCount > 0 Then
            If Not IsDBNull(rss.Fields("CL").Value) Then
                If rss.Fields("CL").Value.ToString <> "" Then
                    Atser3 = rss.Fields("cl").Value
                Else
                    Atser3 = ""
                End If
            Else
                Atser3 = ""
            End If

            If Atser3 <> comp Then
                Ats1 = comp
                asCheckMNOINXXXforSaleForQuotation = False
            End If

        End If

        If rss IsNot Nothing Then
            If rss.State = 1 Then rss.Close()
        End If

        Ats1 = Nothing
        Ats2 = Nothing
        x_SNo = Nothing
        XXXSno2 = Nothing
        rss = Nothing
        wsh = Nothing
        Atser3 = Nothing
        comp = Nothing
    End Function

    ''' <summary>
    ''' Doubles every apostrophe so the value can sit inside a quoted SQL literal; appending ""
    ''' turns Nothing or a null field into an empty string. For example, "A'1" becomes "A''1".
    ''' </summary>
    Private Function asSqlText(ByVal value As Object) As String
        Return Replace(value & "", "'", "''")
    End Function

End Module
