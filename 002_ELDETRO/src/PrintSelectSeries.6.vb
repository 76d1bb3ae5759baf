' Handlers for a form that collects an invoice type, a date range, an optional time window, and
' salesman, headquarters, series, party and company filters, then passes them to
' RG_ShowInvoiceDetails. Text3 and Text4 write the start and end dates into pms.cdt1 and pms.cdt2
' and check them against the yearfrom and yearto fields of Rsd_cm; a blank box falls back to those
' bounds. The two RG_Fill routines do not read the date boxes, only pms.cdt1 and pms.cdt2, so the
' date handlers must have run first. Each handler uses On Error Resume Next, so a statement that
' raises is skipped and execution goes on with the next line.
Imports System.Globalization
Imports DateFormatDll
Imports PmsUtl
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim iserial As Integer = 0
        Dim sqlstr As String = String.Empty
        Dim inc As String
        Dim frmMain_Renamed As String
        Dim grid As Integer
        inc = ""
        frmMain_Renamed = ""
        grid = 0
    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        ' If Format raises for the typed text, this statement is skipped and the previous tooltip
        ' stays.
        ToolTip1.SetToolTip(Text3, Format(Text3.Text, "long date"))
    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(Text4, Format(Text4.Text, "long date"))
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Pressing Enter (code 13) queues a Tab keystroke, which moves focus to the next control
        ' in tab order.
        If KeyAscii = 13 Then SendKeys.Send("{Tab}")
        ' KeyChar is written back unchanged, so the key is not suppressed.
        eventArgs.KeyChar = Chr(KeyAscii)
Ex:
    End Sub
    ''' <summary>
    ''' A typed start date goes into pms.cdt1 only if it lies inside the financial year held in
    ''' Rsd_cm. An out-of-range date beeps ten times, keeps focus here and leaves pms.cdt1
    ''' unchanged.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Dim ldt As Date
        Dim i As Integer
        If IsMaskDateBlank(Text3) = False Then
            ' The parse is strict and culture-independent: "05/04/2023" gives 5 April 2023. If the
            ' text does not match, the error is skipped and ldt stays at its default of
            ' 01/01/0001, so the range test below treats it as out of range.
            ldt = Date.ParseExact(Text3.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture)
            If ldt < Rsd_cm.Fields("yearfrom").Value Or ldt > Rsd_cm.Fields("yearto").Value Then
                For i = 1 To 10
                    Beep()
                Next
                Text3.Select()
                Text3.Focus()
            Else
                pms.cdt1 = ldt
            End If
        Else
            ' A blank box means the range starts at the beginning of the financial year.
            pms.cdt1 = CDate(Rsd_cm.Fields("yearfrom").Value)
        End If
Ex:
    End Sub
    Private Sub txt_company_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_company.Enter
        On Error Resume Next
        TextSelect(txt_company)
Ex:
    End Sub
    ''' <summary>
    ''' Builds the filter values for the company or salesman report and calls RG_ShowInvoiceDetails,
    ''' but only for the "Sale" and "Transfer Out" types; any other type produces no call.
    ''' </summary>
    Private Sub RG_FillCompanyInvoices()
        On Error Resume Next
        ' Blank party or company boxes force their hidden id boxes to "0", so the Val calls below
        ' pass 0 rather than an old id.
        If txt_party.Text = "" Then Text1.Text = "0"
        If txt_company.Text = "" Then Txtcomp.Text = "0"
        Dim cSid As Object = "0"
        Dim Hqid As Object = "0"
        Dim series As Object = ""
        ' This test reads the control's own ToString, not its Text, when checking for
        ' "System.Data.DataRowView". Either that match or empty text gives a salesman id of 0.
        ' Otherwise the numeric id comes from cmb_salesmanno, which cmb_salesman_KeyPress fills.
        If cmb_salesman.Text.ToString = "" Or IsDBNull(cmb_salesman.Text) Or IsNothing(cmb_salesman.Text) Or cmb_salesman.ToString = "System.Data.DataRowView" Then
            cSid = "0"
        Else
            cSid = Val(cmb_salesmanno.Text)
        End If
        If cmb_hqtr.Text.ToString = "" Or IsDBNull(cmb_hqtr.Text) Or IsNothing(cmb_hqtr.Text) Or cmb_hqtr.ToString = "System.Data.DataRowView" Then
            Hqid = "0"
        Else
            Hqid = Val(cmb_hqtrno.Text)
        End If
        ' An empty series is passed as "", not as 0 like the numeric ids.
        If cmb_series.Text.ToString = "" Or IsDBNull(cmb_series.Text) Or IsNothing(cmb_series.Text) Or cmb_series.ToString = "System.Data.DataRowView" Then
            series = ""
        Else
            series = cmb_series.Text
        End If
        Dim cdt3 As Date
        Dim cdt4 As Date
        Dim Normal As Boolean = False
        If IsDate(txtTime.Text) Then cdt3 = CDate(txtTime.Text)
        ' In a single-line If, both colon-separated statements belong to the Then, so Normal
        ' becomes True only when txtTime2 holds a valid date. Whether txtTime is valid does not
        ' affect it. For example, "10:00" and "18:00" send flag 1 with both times. A valid
        ' txtTime2 with a blank txtTime still sends flag 1, with cdt3 at its default value.
        If IsDate(txtTime2.Text) Then cdt4 = CDate(txtTime2.Text) : Normal = True
        If cmb_PrintType.Text = "Sale" Then
            If Normal Then
                RG_ShowInvoiceDetails("Sale", CInt(cSid), series, CInt(Hqid), pms.cdt1, pms.cdt2, 1, cdt3, cdt4, Val(Text1.Text), Val(Txtcomp.Text))
            Else
                ' Without an end time, flag 0 is sent and both time arguments are Date.MinValue.
                RG_ShowInvoiceDetails("Sale", CInt(cSid), series, CInt(Hqid), pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), Val(Txtcomp.Text))
            End If
        Else
            If cmb_PrintType.Text = "Transfer Out" Then
                If Normal Then
                    RG_ShowInvoiceDetails("Transfer Out", cSid, series, CInt(Hqid), pms.cdt1, pms.cdt2, 1, cdt3, cdt4, Val(Text1.Text), Val(Txtcomp.Text))
                Else
                    RG_ShowInvoiceDetails("Transfer Out", cSid, series, CInt(Hqid), pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), Val(Txtcomp.Text))
                End If
            End If
        End If
Ex:
    End Sub
    Private Sub txt_party_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_party.Enter
        On Error Resume Next
        TextSelect(txt_party)
Ex:
    End Sub
    ''' <summary>
    ''' Party-only variant: the salesman, series, headquarters and company arguments are fixed at 0
    ''' or "", and only the party id from Text1 filters the result. A party id that CInt cannot
    ''' convert raises, so the call is skipped.
    ''' </summary>
    Private Sub RG_FillPartyInvoices()
        On Error Resume Next
        Dim cdt3 As Date
        Dim cdt4 As Date
        Dim Normal As Boolean = False
        If IsDate(txtTime.Text) Then cdt3 = CDate(txtTime.Text)
        If IsDate(txtTime2.Text) Then cdt4 = CDate(txtTime2.Text) : Normal = True
        ' Forcing Text1 to "0" when no party is entered lets CInt below succeed with 0.
        If txt_party.Text = "" Then Text1.Text = "0"
        If txt_company.Text = "" Then Txtcomp.Text = "0"
        ' Only Sale, Transfer Out and Packing Slip / Challan pass the time window; every other
        ' type always sends flag 0 with Date.MinValue times.
        If cmb_PrintType.Text = "Sale" Then
            If Normal Then
                RG_ShowInvoiceDetails("Sale", 0, "", 0, pms.cdt1, pms.cdt2, 1, cdt3, cdt4, CInt(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Sale", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
            End If
        Else
            If cmb_PrintType.Text = "Transfer Out" Then
                If Normal Then
                    RG_ShowInvoiceDetails("Transfer Out", 0, "", 0, pms.cdt1, pms.cdt2, 1, cdt3, cdt4, CInt(Text1.Text), 0)
                Else
                    RG_ShowInvoiceDetails("Transfer Out", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                End If
            Else
                If cmb_PrintType.Text = "Order In" Then
                    RG_ShowInvoiceDetails("Order In", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                Else
                    If cmb_PrintType.Text = "Company Order" Then
                        ' The display name is mapped to a shorter code here. The same happens for
                        ' Challan, PChallan, RIn and ROut below; the other types pass their
                        ' display text unchanged.
                        RG_ShowInvoiceDetails("CompOrder", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                    Else
                        If cmb_PrintType.Text = "Credit Note" Then
                            RG_ShowInvoiceDetails("Credit Note", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                        Else
                            If cmb_PrintType.Text = "Return To Supplier" Then
                                RG_ShowInvoiceDetails("Return To Supplier", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                            Else
                                If cmb_PrintType.Text = "Quotation" Then
                                    RG_ShowInvoiceDetails("Quotation", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                Else
                                    If cmb_PrintType.Text = "Sample" Then
                                        RG_ShowInvoiceDetails("Sample", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                    Else
                                        If cmb_PrintType.Text = "Purchase" Then
                                            RG_ShowInvoiceDetails("Purchase", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                        Else
                                            If cmb_PrintType.Text = "Transfer In" Then
                                                RG_ShowInvoiceDetails("Transfer In", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                            Else
                                                If cmb_PrintType.Text = "Packing Slip / Challan" Then
                                                    If Normal Then
                                                        RG_ShowInvoiceDetails("Challan", 0, "", 0, pms.cdt1, pms.cdt2, 1, cdt3, cdt4, CInt(Text1.Text), 0)
                                                    Else
                                                        RG_ShowInvoiceDetails("Challan", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                                    End If
                                                Else
                                                    If cmb_PrintType.Text = "Purchase Challan" Then
                                                        RG_ShowInvoiceDetails("PChallan", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                                    Else
                                                        If cmb_PrintType.Text = "Replacement In" Then
                                                            RG_ShowInvoiceDetails("RIn", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                                        Else
                                                            ' A type matching none of these strings reaches the
                                                            ' end without calling RG_ShowInvoiceDetails.
                                                            If cmb_PrintType.Text = "Replacement Out" Then
                                                                RG_ShowInvoiceDetails("ROut", 0, "", 0, pms.cdt1, pms.cdt2, 0, Date.MinValue, Date.MinValue, CInt(Text1.Text), 0)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
Ex:
    End Sub

    Private Sub txtTime_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTime.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter advances focus with a Tab keystroke, the same as in the other time and date boxes.
        If KeyAscii = 13 Then SendKeys.Send("{Tab}")
        eventArgs.KeyChar = Chr(KeyAscii)
Ex:
    End Sub

    ''' <summary>
    ''' On Enter, checks the end date against the start date and the financial year before storing
    ''' both dates and tabbing on. Any failure shows a message and keeps focus here.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim d_date1, d_date2 As Date
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            If IsMaskDateBlank(Text4) = False Then
                ' Both dates go through Format to dd/MM/yyyy and back through CDate, so they are
                ' re-parsed under the current culture rather than with ParseExact as in
                ' Text3_Leave.
                d_date2 = CDate(Format(CDate(Text4.Text), "dd/MM/yyyy"))
                d_date1 = CDate(Format(CDate(Text3.Text), "dd/MM/yyyy"))
                ' For example, a start of 10/05/2023 and an end of 01/05/2023 show the "End Date
                ' is Less Than Start Date" message.
                If d_date2 < d_date1 Then
                    MsgBox("           !! Error !!          " & Chr(13) & "End Date is Less Than Start Date")
                    Text4.Focus()
                    Exit Sub
                End If
                If d_date2 < Rsd_cm.Fields("yearfrom").Value Or d_date2 > Rsd_cm.Fields("yearto").Value Then
                    For i As Integer = 1 To 10
                        Beep()
                    Next
                    MsgBox("Range Out From " & Chr(13) & "Current Fin. Year")
                    Text4.Focus()
                    Exit Sub
                Else
                    ' Both shared dates are set here from the current box texts, so pms.cdt1 is
                    ' refreshed even if Text3_Leave rejected a value earlier.
                    pms.cdt1 = CDate(Text3.Text)
                    pms.cdt2 = CDate(Text4.Text)
                    SendKeys.Send("{Tab}")
                End If
            Else
                ' A blank end date means the range runs to the end of the financial year.
                pms.cdt2 = CDate(Rsd_cm.Fields("yearto").Value)
                SendKeys.Send("{Tab}")
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
Ex:
    End Sub

    ''' <summary>
    ''' Validates the end date when focus leaves: first the text is rewritten by
    ''' Sk_MaskDateConversion, then it is tested.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        On Error Resume Next
        Dim returncode As Object
        Dim K, K1 As Object
        Text4.Text = Sk_MaskDateConversion(Text4.Text)
        ' Text that is not a date cancels the focus change unless the mask is blank, so an empty
        ' end date is accepted.
        If IsDate(Text4.Text) = False Then
            K1 = IsMaskDateBlank(Text4)
            K = K1
            If K = False Then
                eventArgs.Cancel = True
                Text4.Focus()
            End If
        Else
            returncode = pms.DateCheck(Text4)
            K = returncode
            ' A return code of 1 from pms.DateCheck cancels validation. The text is still
            ' reformatted by pms.DateFormat on the next line either way.
            If K = 1 Then eventArgs.Cancel = True
            Text4.Text = pms.DateFormat(Text4)
        End If
Ex:
    End Sub

    ''' <summary>
    ''' Same range rule as Text3_Leave, but for pms.cdt2. An out-of-range date beeps, refocuses and
    ''' leaves pms.cdt2 unchanged; a blank box falls back to yearto.
    ''' </summary>
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Dim ldt As Date
        Dim i As Short
        If IsMaskDateBlank(Text4) = False Then
            ldt = CDate(Format(CDate(Text4.Text), "dd/MM/yyyy"))
            If ldt < Rsd_cm.Fields("yearfrom").Value Or ldt > Rsd_cm.Fields("yearto").Value Then
                For i = 1 To 10
                    Beep()
                Next
                Text4.Focus()
            Else
                pms.cdt2 = ldt
            End If
        Else
            pms.cdt2 = CDate(Rsd_cm.Fields("yearto").Value)
        End If
Ex:
    End Sub

    Private Sub txtTime2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTime2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter advances focus with a Tab keystroke.
        If KeyAscii = 13 Then SendKeys.Send("{Tab}")
        eventArgs.KeyChar = Chr(KeyAscii)
Ex:
    End Sub

    ''' <summary>
    ''' On Enter, accepts the typed invoice type only if it appears in the list allowed for the
    ''' selected output mode. Otherwise it opens a selection window over that list.
    ''' </summary>
    Private Sub cmb_PrintType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmb_PrintType.KeyPress
        On Error Resume Next
        Dim Keyascii As Short = Asc(eventArgs.KeyChar)
        Dim savefield As String = String.Empty
        If Keyascii = 13 Then
            If Printbtn.Checked = True Then
                ' The allowed types are kept as one comma-separated string per output radio
                ' button. If no radio button is checked, the list stays empty and any typed text
                ' opens the selection window.
                savefield = "Sale,Packing Slip/Challan,Order In,Sample,Money,Purchase,Purchase Challan,Company Order,Credit Note,Transfer In,Transfer Out,Replacement In,Replacement Out,Stock Shortage,Stock Surplus,Godown Breakage/Expiry,Godown Transfer,Quotation,Stock Hold,Stock Release,Return to Supplier,Voucher,Journal,Multi Type Voucher"
            ElseIf rbSMS.Checked = True Then
                savefield = "Sale,Money,Credit Note,Transfer Out,Quotation,Voucher"
            ElseIf rbMail.Checked = True Then
                savefield = "Sale,Money"
            ElseIf rbCSVFile.Checked = True Then
                savefield = "Sale,Purchase,Credit Note,Debit Note,Money Receipt,Payment Voucher,Journal,Account Ledger,Default Account"
            ElseIf rbCsv.Checked = True Then
                savefield = "Godown Transfer,Purchase Order,Sale"
            ElseIf rbEWay.Checked = True Then
                savefield = "Sale,Credit Note,Debit Note"
            End If
            ' The match is a case-insensitive substring test on the whole list, so partial text
            ' passes. For example, "sal" is contained in "SALE", so KeyF runs instead of the
            ' selection window.
            If cmb_PrintType.Text.Trim = "" Or Not savefield.ToUpper.Contains(cmb_PrintType.Text.Trim.ToUpper) Then
                Sk_SelectionwindowTx(cmb_PrintType, savefield, "LIST OF INV.TYPE", Text3)
                Exit Sub
            Else
                Call KeyF(eventArgs)
            End If
        End If
Ex:
    End Sub
    ''' <summary>
    ''' On Enter with text present, opens a multi-column lookup over PARTY rows with accounttype 30
    ''' and StaffPerson 2 or 0, sorted by name. Empty text passes the key on to KeyF instead.
    ''' </summary>
    Private Sub cmb_salesman_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmb_salesman.KeyPress
        On Error Resume Next
        Dim Sname As String = String.Empty
        Dim Swidth As String = String.Empty
        Dim Spos As String = String.Empty
        Dim Sfields As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            If cmb_salesman.Text.Trim.Length > 0 Then
                Sname = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                Swidth = "1000,3000,1200,1200,1200,1200"
                Spos = "1,1,1,1,1"
                Sfields = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 30 And (StaffPerson=2 Or StaffPerson=0) order By PNAME"
                ' The id box is reset to "0" before the lookup, so a name that does not resolve
                ' leaves 0 rather than the previous salesman's code.
                cmb_salesmanno.Text = "0"
                Sk_MultiColSelectionWindow(cmb_salesman, Sfields, pms.G_Con, cmb_hqtr, Sname, Swidth, Spos, 1, 0, Nothing, "LIST OF PARTY", 0, 1, Sfields, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Passes cmb_salesmanno with the pcode and pname columns of the party table.
                ' RG_FillCompanyInvoices reads cmb_salesmanno through Val as the salesman id.
                SK_Strvalidate(cmb_salesman, cmb_salesmanno, "pcode", "pname", "party", pms.G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
Ex:
    End Sub

End Class
