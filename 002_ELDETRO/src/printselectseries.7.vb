' Lets the user choose a print type, bill series, salesman, headquarter and date or time range,
' and passes those choices to RG_ShowInvoiceDetails to list matching documents. Pressing Enter in
' the series or headquarter combo checks the typed text against the BillSeries or district table
' through SK_Strvalidate, which fills the hidden number combo. When the text needs a pick, a
' selection window opens instead. Load opens the connection, sets default dates and output format,
' and shows or hides panels from parameter and count queries. The two filter methods read the
' combos and time boxes the same way but cover different print types.
Option Strict Off
Option Explicit On
Imports System.Security.AccessControl
Imports pmsCommonNet4v2
Imports PmsGstValidationDll
Imports System.Data.SqlClient
Imports DateFormatDll
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only on Enter (character code 13); all other keys fall through and do nothing here.
    ''' </summary>
    Private Sub cmb_series_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmb_series.KeyPress
        On Error Resume Next
        Dim sql As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim strHlpPrm1 As String = String.Empty

        strHlpPrm1 = cmb_PrintType.Text
        If Asc(eventArgs.KeyChar) = 13 Then
            Dim blnBlank As Boolean
            Dim blnValidate As Boolean
            With cmb_series
                ' Despite its name, blnBlank is True when the trimmed text has at least one
                ' character.
                blnBlank = CBool(.Text.Trim.Length > 0)
                ' SK_Strvalidate matches the typed name against SeriesName in BillSeries and is
                ' expected to put the SerialNo into cmb_seriesno.
                blnValidate = CBool(SK_Strvalidate(cmb_series, cmb_seriesno, "SerialNo", "SeriesName", "BillSeries", G_Con, ""))
            End With
            ' The list opens only for non-empty text that failed validation; empty or already
            ' valid text goes to KeyF instead.
            If blnBlank And Not blnValidate Then
                Dim searchword As String = String.Empty

                ' The print type is compared in upper case and mapped to the BillType code stored
                ' in BillSeries, e.g. "Credit Note" gives CDT, "Transfer Out" gives TOUT and
                ' "Return To Supplier" gives DBT, while Sale, Sample and Quotation keep their own
                ' names; any other type leaves searchword empty.
                If cmb_PrintType.Text.ToUpper = "SALE" Then
                    searchword = "SALE"
                    strHlpPrm1 = cmb_PrintType.Text
                Else
                    If cmb_PrintType.Text.ToUpper = "SAMPLE" Then
                        searchword = "SAMPLE"
                        strHlpPrm1 = cmb_PrintType.Text
                    Else
                        If cmb_PrintType.Text.ToUpper = "CREDIT NOTE" Then
                            searchword = "CDT"
                            strHlpPrm1 = cmb_PrintType.Text
                        Else
                            If cmb_PrintType.Text.ToUpper = "TRANSFER OUT" Then
                                searchword = "TOUT"
                                strHlpPrm1 = cmb_PrintType.Text
                            Else
                                If cmb_PrintType.Text.ToUpper = "QUOTATION" Then
                                    searchword = "QUOTATION"
                                    strHlpPrm1 = cmb_PrintType.Text
                                Else
                                    If cmb_PrintType.Text.ToUpper = "RETURN TO SUPPLIER" Then
                                        searchword = "DBT"
                                        strHlpPrm1 = cmb_PrintType.Text
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If

                ' The filter value comes only from the fixed codes chosen above, never from the
                ' typed text.
                sql = "select * from  BillSeries WHERE BillType='" & searchword & "'"

                Sk_Selectionwindow(cmb_series, sql, "BillSeries", G_Con, txtFileformate, 0)
            Else
                Call KeyF(eventArgs)
            End If

        End If
    End Sub
    'Additional code for filtersales  Invoice print
    'Function for the bill series filter
    Sub RG_FilterSeriesinvoice()
        On Error Resume Next
        ' Empty party or company boxes are forced to "0" so that Val(Text1.Text) below passes 0
        ' rather than a missing party.
        If txt_party.Text = "" Then Text1.Text = "0"
        If txt_company.Text = "" Then Txtcomp.Text = "0"

        Dim llngSalesManNo As Object = "0"
        Dim llnghqtrno As Object = "0"
        Dim lstrSeriesno As Object = ""

        'Check if cmb_salesman has it's value
        If cmb_salesman.Text.ToString = "" Or IsDBNull(cmb_salesman.Text) Or IsNothing(cmb_salesman.Text) Or cmb_salesman.ToString = "System.Data.DataRowView" Then
            ' The salesman number falls back to 0 when the combo is empty or its ToString reads as
            ' a DataRowView; otherwise Val reads the leading digits of cmb_salesmanno, so "12abc"
            ' gives 12.
            llngSalesManNo = "0"
        Else
            llngSalesManNo = Val(cmb_salesmanno.Text)
        End If

        'Check if cmb_hqtr has it's value
        If cmb_hqtr.Text.ToString = "" Or IsDBNull(cmb_hqtr.Text) Or IsNothing(cmb_hqtr.Text) Or cmb_hqtr.ToString = "System.Data.DataRowView" Then
            llnghqtrno = "0"
        Else
            ' Val returns 0 for text with no leading digits, which matches the fallback value.
            llnghqtrno = Val(cmb_hqtrno.Text)
        End If
        If cmb_series.Text.ToString = "" Or IsDBNull(cmb_series.Text) Or IsNothing(cmb_series.Text) Or cmb_series.ToString = "System.Data.DataRowView" Then
            lstrSeriesno = ""
        Else
            ' The series text is trimmed here, while RG_HqtrInvoiceFilter passes it untrimmed.
            lstrSeriesno = cmb_series.Text.Trim()
        End If
        '
        Dim lngStartDate As Date
        Dim lngEndDate As Date
        Dim lblnChk As Boolean
        ' Each time box is read only if it parses as a date. The range flag depends on the end
        ' time alone, so a valid end with an invalid start still sends flag 1 with the default
        ' Date as start.
        If IsDate(txtTime.Text) Then
            lngStartDate = txtTime.Text
        End If
        If IsDate(txtTime2.Text) Then
            lngEndDate = txtTime2.Text
            lblnChk = True
        End If
        ' Comparisons here are exact and case sensitive, unlike the upper-cased ones in the key
        ' handler. Only Sale and Transfer Out pass the time range, with flag 1 and both times, or
        ' flag 0 and Nothing. Transfer Out sends 0 for headquarter, and the remaining types send 0
        ' for salesman and headquarter. An unlisted type does nothing.
        If cmb_PrintType.Text = "Sale" Then
            If lblnChk Then
                RG_ShowInvoiceDetails("Sale", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 1, lngStartDate, lngEndDate, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Sale", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
            End If
        ElseIf cmb_PrintType.Text = "Transfer Out" Then
            If lblnChk Then
                RG_ShowInvoiceDetails("Transfer Out", llngSalesManNo, lstrSeriesno, 0, cdt1, cdt2, 1, lngStartDate, lngEndDate, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Transfer Out", llngSalesManNo, lstrSeriesno, 0, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
            End If

        ElseIf cmb_PrintType.Text = "Return To Supplier" Then
            RG_ShowInvoiceDetails("Return To Supplier", 0, lstrSeriesno, 0, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Credit Note" Then
            RG_ShowInvoiceDetails("Credit Note", 0, lstrSeriesno, 0, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Sample" Then
            RG_ShowInvoiceDetails("Sample", 0, lstrSeriesno, 0, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Quotation" Then
            RG_ShowInvoiceDetails("Quotation", 0, lstrSeriesno, 0, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        End If

    End Sub
    Private Sub cmb_hqtr_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_hqtr.Enter
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' On Enter, the headquarter text is checked against the district table, and the district
    ''' number goes into cmb_hqtrno.
    ''' </summary>
    Private Sub cmb_hqtr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmb_hqtr.KeyPress
        Dim KeyAscii As Object

        Dim strCaptionHead As String = String.Empty
        Dim strColsHead As String = String.Empty
        Dim strColWidths As String = String.Empty
        Dim strString As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then
            Dim blnBlank As Boolean
            Dim blnValidate As Boolean
            With cmb_hqtr
                blnBlank = CBool(.Text.Trim <> "")
                blnValidate = CBool(SK_Strvalidate(cmb_hqtr, cmb_hqtrno, "districtno", "districtname", "district", G_Con, ""))
            End With
            ' Because this is Or, any non-empty text opens the list even when it already
            ' validated, and empty text opens it when validation fails.
            If blnBlank Or Not blnValidate Then
                strCaptionHead = "HQTRNO,HQTRNAME"
                strColWidths = "1000,3000"
                strColsHead = "1,1"

                strString = "SELECT districtno,districtname FROM district  order By districtname"
                ' Lists every district as number and name, ordered by name, with captions HQTRNO
                ' and HQTRNAME at widths 1000 and 3000.
                Sk_MultiColSelectionWindow(cmb_hqtr, strString, G_Con, cmb_series, strCaptionHead, strColWidths, strColsHead, 1, 0, Nothing, "LIST OF Hqtr", 0, 1, strString, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Validation runs again after the pick so that cmb_hqtrno matches the chosen name.
                SK_Strvalidate(cmb_hqtr, cmb_hqtrno, "districtno", "districtname", "district", G_Con, "")
                ' If the pick is cancelled and the text is empty, the number is set to "0", which
                ' the filter methods treat as no headquarter.
                If cmb_hqtr.Text = "" Then
                    cmb_hqtrno.Text = "0"
                End If
            Else
                Call KeyF(KeyAscii)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same preparation of party, salesman, headquarter, series and times as
    ''' RG_FilterSeriesinvoice, but for a wider set of print types. Here the headquarter number goes
    ''' with every type, including Transfer Out.
    ''' </summary>
    Public Sub RG_HqtrInvoiceFilter()
        On Error Resume Next


        '
        'Check is text1 field has got its value
        If txt_party.Text = "" Then Text1.Text = "0"
        If txt_company.Text = "" Then Txtcomp.Text = "0"

        Dim llngSalesManNo As Object = "0"
        Dim llnghqtrno As Object = "0"
        Dim lstrSeriesno As Object = ""

        'Check if cmb_salesman has it's value
        If cmb_salesman.Text.ToString = "" Or IsDBNull(cmb_salesman.Text) Or IsNothing(cmb_salesman.Text) Or cmb_salesman.ToString = "System.Data.DataRowView" Then
            llngSalesManNo = "0"
        Else
            llngSalesManNo = Val(cmb_salesmanno.Text)
        End If

        'Check if cmb_hqtr has it's value
        If cmb_hqtr.Text.ToString = "" Or IsDBNull(cmb_hqtr.Text) Or IsNothing(cmb_hqtr.Text) Or cmb_hqtr.ToString = "System.Data.DataRowView" Then
            llnghqtrno = "0"
        Else
            llnghqtrno = Val(cmb_hqtrno.Text)
        End If
        If cmb_series.Text.ToString = "" Or IsDBNull(cmb_series.Text) Or IsNothing(cmb_series.Text) Or cmb_series.ToString = "System.Data.DataRowView" Then
            lstrSeriesno = ""
        Else
            ' Series text is passed without trimming in this method.
            lstrSeriesno = cmb_series.Text
        End If
        '
        Dim lngStartDate As Date
        Dim lngEndDate As Date
        Dim lblnChk As Boolean
        If IsDate(txtTime.Text) Then
            lngStartDate = txtTime.Text
        End If
        If IsDate(txtTime2.Text) Then
            lngEndDate = txtTime2.Text
            lblnChk = True
        End If
        ' Only Sale, Transfer Out and Packing Slip / Challan send a time range. Several types are
        ' sent under short codes: Challan, CompOrder, RIn and ROut. Challan, Order In, Company
        ' Order and both Replacement types send an empty series. Return To Supplier, Credit Note
        ' and Quotation are not handled here.
        If cmb_PrintType.Text = "Sale" Then
            If lblnChk Then
                RG_ShowInvoiceDetails("Sale", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 1, lngStartDate, lngEndDate, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Sale", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
            End If
        ElseIf cmb_PrintType.Text = "Transfer Out" Then
            If lblnChk Then
                RG_ShowInvoiceDetails("Transfer Out", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 1, lngStartDate, lngEndDate, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Transfer Out", llngSalesManNo, lstrSeriesno, llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
            End If

        ElseIf cmb_PrintType.Text = "Packing Slip / Challan" Then
            If lblnChk Then
                RG_ShowInvoiceDetails("Challan", llngSalesManNo, "", llnghqtrno, cdt1, cdt2, 1, lngStartDate, lngEndDate, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Challan", llngSalesManNo, "", llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
            End If

        ElseIf cmb_PrintType.Text = "Order In" Then
            RG_ShowInvoiceDetails("Order In", llngSalesManNo, "", llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Company Order" Then
            RG_ShowInvoiceDetails("CompOrder", llngSalesManNo, "", llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Sample" Then
            RG_ShowInvoiceDetails("Sample", 0, lstrSeriesno, llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Replacement In" Then
            RG_ShowInvoiceDetails("RIn", 0, "", llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)

        ElseIf cmb_PrintType.Text = "Replacement Out" Then
            RG_ShowInvoiceDetails("ROut", 0, "", llnghqtrno, cdt1, cdt2, 0, Nothing, Nothing, Val(Text1.Text), 0)
        End If
        '
    End Sub

    ''' <summary>
    ''' Asks for confirmation before closing, using the button caption without its first character.
    ''' For example, a caption of "&amp;Close" gives "    Close !!!" followed by a line with "Close
    ''' This Window.".
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim Msg_box As MsgBoxResult
        Dim K As String = String.Empty
        Dim W As String = String.Empty
        Dim f As MsgBoxStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question

        W = Command2.Text.Trim
        K = Space(4) & Mid(W, 2, W.Length) & " !!! " & vbCr & "Close This Window."

        Msg_box = MsgBox(K, f)
        If Msg_box = MsgBoxResult.Ok Then
            ' AutoValidate is switched off so that a failing Validating handler on the focused
            ' control cannot block the close.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        Msg_box = 0
        K = Nothing
        W = Nothing
        f = MsgBoxStyle.OkOnly
    End Sub

    ''' <summary>
    ''' Shift is KeyData divided by &amp;H10000, which turns the modifier bits into 1 for Shift, 2
    ''' for Control and 4 for Alt, so 0 means no modifier.
    ''' </summary>
    Private Sub PrintSelectSeries_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.F12 And Shift = 0 Then
            ' F12 refuses to continue when exactly one of the two dates in Text3 and Text4 is
            ' valid, and it focuses the invalid box. Otherwise it converts both dates and closes
            ' the form.
            If Not IsDate(LTrim(RTrim(Text3.Text))) And IsDate(LTrim(RTrim(Text4.Text))) Then
                MsgBox("Invalid Start Date")
                Text3.Focus()
                Exit Sub
            End If
            If IsDate(LTrim(RTrim(Text3.Text))) And Not IsDate(LTrim(RTrim(Text4.Text))) Then
                MsgBox("Invalid End Date")
                Text4.Focus()
                Exit Sub
            End If
            Dim End_Date As Object
            Dim Start_Date As Object = CDate(Text3.Text)
            End_Date = CDate(Text4.Text)
            Me.Close()
        End If
        ' Shift = 4 means Alt alone. Alt+R, or Alt with key code 114 (Keys.F3), runs the same
        ' close prompt as Command2.
        If Shift = 4 And (KeyCode = System.Windows.Forms.Keys.R Or KeyCode = 114) Then
            Command2_Click(Command2, New System.EventArgs())
        Else
        End If
    End Sub

    Private Sub PrintSelectSeries_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        On Error Resume Next
        ' Olecnn gets its own connection using G_Con's connection string and stays open for the
        ' form's lifetime.
        Olecnn.ConnectionString = G_Con.ConnectionString
        Olecnn.Open()

        Me.txtFileformate.Text = "PDF"
        ' Both date boxes start at today's date in day/month/year form, so F12 sees two valid
        ' dates by default.
        Text3.Text = Format(Today, "dd/MM/yyyy")
        Text4.Text = Format(Today, "dd/MM/yyyy")
        Dim bln As Object
        Dim row As DataRow()
        ' Only parameter rows whose SENDMAILSTYLE value is above zero are returned, and only the
        ' first row's fieldvalue1 is read.
        row = GetParameter2DataTable("FieldName1='SENDMAILSTYLE' and FIELDVALUE1>0", False, 0, False)
        If row.Length > 0 Then
            bln = row(0)("fieldvalue1")
        End If

        ' With no matching row, bln stays Nothing, and the late-bound comparison with 1 is False,
        ' so Command3 is hidden. Only a value of exactly 1 shows it.
        If bln = 1 Then
            Command3.Visible = True
        Else
            Command3.Visible = False

        End If

        ' Panel visibility is set before the company recordset opens and before focus moves to
        ' Printbtn.
        asCheckParam()
        '

        Rsd_cm.Open("select * from company", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.EnableHeadersVisualStyles = False
        ' Column 5 is right-aligned only when the grid already has more than five columns, which
        ' avoids an index-out-of-range error on an unbound grid.
        If DataGridView1.Columns.Count > 5 Then
            DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            DataGridView1.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomRight
        End If
        Printbtn.Focus()
        Printbtn.Select()
        ' The WhatsApp resource image is scaled to 16 by 16 to fit the button.
        btnWhatsAppExport.Image = New Bitmap(My.Resources.Whatsapp, New Size(16, 16))

        ' GstApiUser is loaded on every open and cleared in FormClosing.
        GstApiUser = fnLodeGstApiUser()



    End Sub
    Private Sub PrintSelectSeries_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next
        ' Shared objects are released when the form closes: dtSetting is disposed, and the GST
        ' validation, API user and error references are set to Nothing.
        If dtSetting IsNot Nothing Then
            dtSetting.Dispose()
            dtSetting = Nothing
        End If
        clsGstValidationDll = Nothing
        GstApiUser = Nothing
        objErrt = Nothing
    End Sub
    ''' <summary>
    ''' Runs three queries. The first parameter row's salespersonshow shows the salesman panel when
    ''' it is 1 or -1, VB's True. A district count above zero shows the headquarter panel, and a
    ''' bill series count above zero shows the bill series panel. An empty result hides the matching
    ''' panel.
    ''' </summary>
    Private Sub asCheckParam()

        On Error Resume Next
        Dim strSql As String = String.Empty
        Dim dt As New DataTable
        strSql = "Select * from parameter"
        dt = pmsFillDataTable(strSql, G_Con.ConnectionString)
        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("salespersonshow") = 1 Or dt.Rows(0)("salespersonshow") = -1 Then
                pnlSalesMan.Visible = True
            Else
                pnlSalesMan.Visible = False
            End If
        Else
            pnlSalesMan.Visible = False
        End If

        ' The table is cleared and disposed before each new query result is assigned.
        dt.Clear()
        dt.Dispose()
        dt = New DataTable
        strSql = "Select count(*) as tot from district"
        dt = pmsFillDataTable(strSql, G_Con.ConnectionString)
        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("tot") > 0 Then
                pnlHeadQtr.Visible = True
            Else
                pnlHeadQtr.Visible = False
            End If
        Else
            pnlHeadQtr.Visible = False
        End If
        dt.Clear()
        dt.Dispose()
        dt = New DataTable
        strSql = "Select count(*) as tot from billseries"
        dt = pmsFillDataTable(strSql, G_Con.ConnectionString)
        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("tot") > 0 Then
                pnlBillSeries.Visible = True
            Else
                pnlBillSeries.Visible = False
            End If
        Else
            pnlBillSeries.Visible = False
        End If
        dt.Clear()
        dt.Dispose()
    End Sub

    Private Sub List1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMicrosoft.Vbe.Interop.Forms.MdcListEvents_KeyPressEvent)

        On Error Resume Next
        ' Enter in the list sends a Tab keystroke, which moves focus to the next control.
        If eventArgs.keyAscii.Value = 13 Then
            SendKeys.Send("{tab}")

        End If

    End Sub
    ''' <summary>
    ''' Each date or time box selects its whole text on focus, so typing replaces the old value
    ''' instead of adding to it.
    ''' </summary>
    Private Sub Text4_GotFocus(sender As Object, e As EventArgs) Handles Text4.GotFocus
        On Error Resume Next
        Text4.SelectAll()
    End Sub
    Private Sub Text3_GotFocus(sender As Object, e As EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        Text3.SelectAll()
    End Sub
    Private Sub txtTime_GotFocus(sender As Object, e As EventArgs) Handles txtTime.GotFocus
        On Error Resume Next
        txtTime.SelectAll()
    End Sub
    Private Sub txtTime2_GotFocus(sender As Object, e As EventArgs) Handles txtTime2.GotFocus
        On Error Resume Next
        txtTime2.SelectAll()
    End Sub
End Class
