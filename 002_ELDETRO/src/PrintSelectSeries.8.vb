' Lets the user filter invoices by party, company, salesman, headquarter, bill series, dates and
' times, tick invoices in a grid, and then print them or export them as SMS/mail, XML, CSV, e-way
' bill or e-invoice output. Command1_Click wraps each output action between
' BeginExportFileTracking and CompleteExportFileTracking. These two share exportFileSnapshot (file
' path to last write time) and lastExportInvoiceNumbers, and both depend on CurrentOutputFolder.
' That folder must resolve the same before and after the action, because new files are found by
' comparing the two scans. Party and company lookups fill hidden code boxes (Text1, Txtcomp),
' which RG_FilterSalesManInvoice later reads through Val.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADODB
Imports Newtonsoft
Imports DateFormatDll
Imports ELDETRO.clsCryptograph
Imports ELDETRO.GeneralModule.typgeneralFunctions

Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Converts the masked entry to a date string first. A non-date is accepted only when the mask
    ''' is blank; otherwise validation is cancelled and focus stays. A real date is range-checked by
    ''' DateCheck, where a result of 1 cancels, and is still rewritten as dd/MM/yyyy even when
    ''' cancelled. On Error Resume Next means a failing step is skipped rather than raised.
    ''' </summary>
    Private Sub Text3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim a, b As Object
        Me.Text3.Text = PmsUtl.Sk_MaskDateConversion(Me.Text3.Text)

        If Not IsDate(Text3.Text) Then
            a = IsMaskDateBlank(Text3)
            If a = False Then
                e.Cancel = True
                Text3.Focus()
            End If
        Else
            b = DateCheck(Text3)
            If b = 1 Then e.Cancel = True
            Text3.Text = Format(CDate(Text3.Text), "dd/MM/yyyy")
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the entered date lies before the yearfrom field or after the yearto field of
    ''' the current Rsd_cm record, after warning and refocusing the control. Returns 0 when the date
    ''' is inside the range, bounds included.
    ''' </summary>
    Function RG_DateCheck(ByRef target As Control) As Object
        On Error Resume Next
        Dim Datestring As String = String.Empty
        Datestring = (target.Text)
        If CDate(Datestring) < Rsd_cm.Fields("yearfrom").Value Or CDate(Datestring) > Rsd_cm.Fields("yearto").Value Then
            RG_DateCheck = 1
            MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
            target.Focus()
        Else
            RG_DateCheck = 0
        End If
    End Function

    ''' <summary>
    ''' Opens the party picker and then resolves the chosen party into Text1. With isdblClick at 0,
    ''' the picker is skipped only when the box is blank and the validation call does not return
    ''' False; in that case focus simply moves on through KeyF. Because VB Or evaluates both sides,
    ''' the validation call runs even when text is present.
    ''' </summary>
    Sub RG_FilterPartyInvoice(Optional ByVal isdblClick As Integer = 0)
        On Error Resume Next
        Dim TSTR1 As String = String.Empty
        Dim TSTR2 As String = String.Empty
        Dim TSTR3 As String = String.Empty
        Dim ttr4 As String = String.Empty
        TSTR1 = "PCODE, PARTYNAME, ADDRESS1, ADDRESS2, CITY, State"
        TSTR2 = "1000, 3000, 1200, 1200, 1200, 1200"
        TSTR3 = "1, 1, 1, 1, 1"

        ' Purchase, Transfer In and Company Order list parties with accounttype 2; every other
        ' print type lists accounttype 1.
        If cmb_PrintType.Text = "Purchase" Or cmb_PrintType.Text = "Transfer In" Or cmb_PrintType.Text = "Company Order" Then
            ttr4 = "Select PCODE, PNAME, ADDRESS1, ADDRESS2, CITY, State FROM PARTY where accounttype = 2 order By PNAME"
        Else
            ttr4 = "Select PCODE, PNAME, ADDRESS1, ADDRESS2, CITY, State FROM PARTY where accounttype = 1 order By PNAME"
        End If
        ' The picker moves focus to the first visible control among salesman, headquarter and
        ' series, falling back to the OK button.
        Dim v As Object
        If cmb_salesman.Visible = True Then
            v = cmb_salesman
        ElseIf cmb_hqtr.Visible = True Then
            v = cmb_hqtr
        ElseIf cmb_series.Visible = True Then
            v = cmb_series
        Else
            v = Me.BtnOk
        End If
        If isdblClick = 0 Then
            If txt_party.Text.Trim <> "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(txt_party, Text1, "pcode", "pname", "party", pms.G_Con, "") = False Then

            Else
                KeyF(Nothing)
                Exit Sub
            End If
        End If

        ' Either group of print types opens the same party list built above.
        If cmb_PrintType.Text = "Sale" Or cmb_PrintType.Text = "Transfer Out" Or cmb_PrintType.Text = "Company Order" Or cmb_PrintType.Text = "Order In" Or cmb_PrintType.Text = "Credit Note" Or cmb_PrintType.Text = "Return To Supplier" Then
            Sk_ModSelection.Sk_MultiColSelectionWindow(txt_party, ttr4, pms.G_Con, v, TSTR1, TSTR2, TSTR3, 1, 0, Nothing, "LIST OF PARTY", 0, 1, ttr4, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Else
            Sk_ModSelection.Sk_MultiColSelectionWindow(txt_party, ttr4, pms.G_Con, v, TSTR1, TSTR2, TSTR3, 1, 0, Nothing, "LIST OF PARTY", 0, 1, ttr4, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' Re-validates after the picker closes, so Text1 matches whatever party ended up in
        ' txt_party. An empty party also clears the code.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(txt_party, Text1, "pcode", "pname", "party", pms.G_Con, "")
        If txt_party.Text = "" Then Text1.Text = ""
    End Sub
    Private Sub txt_party_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_party.KeyPress
        On Error Resume Next
        ' Enter (character code 13) triggers the party lookup.
        If Asc(e.KeyChar) = 13 Then RG_FilterPartyInvoice()
    End Sub
    ''' <summary>
    ''' Turns the filter controls into arguments for RG_ShowInvoiceDetails, using "0" or "" to mean
    ''' no filter. A time window is used only when txtTime2 parses: the colon puts today = True
    ''' inside the single-line If. txtTime alone never enables it.
    ''' </summary>
    Sub RG_FilterSalesManInvoice()
        On Error Resume Next

        Dim frm, fth As Object
        Dim lblsm, lblhq As Object
        Dim ptime1, ptime2 As Date
        Dim today As Boolean = False
        If IsDate(txtTime.Text) = True Then ptime1 = CDate(txtTime.Text)
        If IsDate(txtTime2.Text) = True Then ptime2 = CDate(txtTime2.Text) : today = True
        ' Blank party or company boxes force their hidden code boxes to "0", so Val later yields
        ' 0.
        If txt_party.Text = "" Then Text1.Text = "0"
        If txt_company.Text = "" Then Txtcomp.Text = "0"

        frm = "0" : fth = "0" : lblsm = ""
        ' A blank combo, or one whose text is the row-view type name, is treated as no salesman
        ' filter.
        If cmb_salesman.Text = "" Or IsDBNull(cmb_salesman.Text) Or IsNothing(cmb_salesman.Text) Or cmb_salesman.ToString = "System.Data.DataRowView" Then
            frm = "0"
        Else
            frm = cmb_salesman.Text
        End If

        If cmb_hqtr.Text = "" Or IsDBNull(cmb_hqtr.Text) Or IsNothing(cmb_hqtr.Text) Or cmb_hqtr.ToString = "System.Data.DataRowView" Then
            fth = "0"
        Else
            ' The headquarter filter passes the numeric code from cmb_hqtrno, not the displayed
            ' name.
            fth = Val(cmb_hqtrno.Text)
        End If

        If cmb_series.Text = "" Or IsDBNull(cmb_series.Text) Or IsNothing(cmb_series.Text) Or cmb_series.ToString = "System.Data.DataRowView" Then
            lblsm = ""
        Else
            lblsm = cmb_series.Text
        End If




        ' Only Sale and Transfer Out can pass the time window (flag 1 plus both times). Only Sale
        ' passes the bill series. Company Order is sent as "CompOrder", and Sample ignores the
        ' salesman. Print types not listed here, such as Purchase, load nothing.
        If cmb_PrintType.Text = "Sale" Then
            If today Then
                RG_ShowInvoiceDetails("Sale", frm, lblsm, fth, cdt1, cdt2, 1, ptime1, ptime2, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Sale", frm, lblsm, fth, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
            End If

        ElseIf cmb_PrintType.Text = "Transfer Out" Then
            If today Then
                RG_ShowInvoiceDetails("Transfer Out", frm, "", fth, cdt1, cdt2, 1, ptime1, ptime2, Val(Text1.Text), 0)
            Else
                RG_ShowInvoiceDetails("Transfer Out", frm, "", fth, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
            End If
        ElseIf cmb_PrintType.Text = "Money" Then
            RG_ShowInvoiceDetails("Money", frm, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Order In" Then
            RG_ShowInvoiceDetails("Order In", frm, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Company Order" Then
            RG_ShowInvoiceDetails("CompOrder", frm, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Credit Note" Then
            RG_ShowInvoiceDetails("Credit Note", frm, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Return To Supplier" Then
            RG_ShowInvoiceDetails("Return To Supplier", frm, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        ElseIf cmb_PrintType.Text = "Sample" Then
            RG_ShowInvoiceDetails("Sample", 0, "", 0, cdt1, cdt2, 0, Date.MinValue, Date.MinValue, Val(Text1.Text), 0)
        End If

    End Sub
    ''' <summary>
    ''' Fills a DataTable from the query on Olecnn. With errors resumed, a failing query returns an
    ''' empty or partly filled table instead of raising.
    ''' </summary>
    Function RG_RetTable(ByVal P_S As String) As DataTable
        On Error Resume Next
        Dim da As New OleDbDataAdapter(P_S, Olecnn)
        Dim rstd As New DataTable
        da.Fill(rstd)
        Return rstd
    End Function
    ''' <summary>
    ''' A blank series is allowed. Non-blank text must validate against BillSeries, which also fills
    ''' cmb_seriesno; otherwise focus is held with a message.
    ''' </summary>
    Private Sub cmb_series_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmb_series.Validating
        On Error Resume Next
        Dim tempSeriesValue As Boolean = cmb_series.Text.Trim.Length > 0
        If tempSeriesValue And Sk_Mod_Req_Globalfunction.SK_Strvalidate(cmb_series, cmb_seriesno, "SerialNo", "SeriesName", "BillSeries", pms.G_Con, "") = False Then
            MessageBox.Show("Invalid Bill Series")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' On Enter with text, opens the company list (accounttype 2 parties), then resolves the code
    ''' into Txtcomp; focus is handed to cmb_hqtr. On Enter with a blank box, only KeyF runs.
    ''' </summary>
    Private Sub txt_company_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_company.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If txt_company.Text.Trim.Length > 0 Then
                Dim TSTR1 As String = String.Empty
                Dim TSTR2 As String = String.Empty
                Dim TSTR3 As String = String.Empty
                Dim ttr4 As String = String.Empty
                TSTR1 = "PCODE,COMPANYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                TSTR2 = "1000,3000,1200,1200,1200,1200"
                TSTR3 = "1,1,1,1,1"
                ttr4 = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 2 order By PNAME"
                Sk_ModSelection.Sk_MultiColSelectionWindow(txt_company, ttr4, pms.G_Con, cmb_hqtr, TSTR1, TSTR2, TSTR3, 1, 0, Nothing, "LIST OF PARTY", 0, 1, ttr4, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(txt_company, Txtcomp, "pcode", "pname", "party", pms.G_Con, "")
            Else
                KeyF(e)
            End If
        End If
    End Sub
    Private Sub cmb_hqtr_LostFocus(sender As System.Object, e As System.EventArgs) Handles cmb_hqtr.LostFocus
        On Error Resume Next
        ' Leaving the headquarter combo sends focus to the grid owning DataGridViewRow1 and clears
        ' any highlight colour.
        Me.DataGridViewRow1.DataGridView.Select()
        Me.DataGridViewRow1.DataGridView.Focus()
        cmb_hqtr.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Keyboard handling for the invoice grid. Escape jumps to Command1 and F3 toggles select-all.
    ''' Ctrl+F3 also toggles, because the plain F3 test ignores modifiers, and then clears the first
    ''' cell of every row. Space flips Column1 of the current row.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Command1.Focus()
        End If
        If e.KeyValue = Keys.F3 Then
            If chkSelectAll.Checked = True Then
                chkSelectAll.Checked = False
            Else
                chkSelectAll.Checked = True
            End If
        End If
        If (e.Control = True) And (e.KeyValue = Keys.F3) Then
            Dim i
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(i).Cells(0).Value = False
            Next
        End If
        If e.KeyCode = Keys.Space Then
            If DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells("Column1").Value = False Then
                DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells("Column1").Value = True
            Else
                DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells("Column1").Value = False
            End If
        End If
        ' Navigation or Delete clears Label14.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Delete Then
            Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears the status and e-way warning and snapshots the output folder before any action runs.
    ''' Print takes priority over every other option. SMS and Mail share SMSFunction. XML and the
    ''' CSV-file option both call XmlFunction(False), and Godown CSV and CSV share CSVFunction.
    ''' </summary>
    Private Sub Command1_Click(sender As System.Object, e As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        tssMsg.Text = ""
        ClearEWayValidationWarning()
        BeginExportFileTracking()
        If Printbtn.Checked = True Then
            Call printFunction()
        Else
            If rbSMS.Checked = True Or rbMail.Checked = True Then
                UseSMS = True
                Call SMSFunction()
            ElseIf rbXmlFile.Checked = True Then
                Dim UseLedger As Boolean = False
                UseLedger = False
                Call XmlFunction(UseLedger)

            ElseIf rbGodownCsv.Checked = True Then
                Dim UseLedger As Boolean = False
                Call CSVFunction()
            ElseIf rbEWay.Checked = True Then
                Dim UseLedger As Boolean = False
                Call EWayBillFunction()
            ElseIf rbEInv.Checked = True Then
                Dim UseLedger As Boolean = False
                Call EInvFunction()
            Else
                If rbCSVFile.Checked = True Then
                    Dim UseLedger As Boolean
                    UseLedger = False
                    Call XmlFunction(UseLedger)
                ElseIf rbCsv.Checked = True Then
                    Dim UseLedger As Boolean = False
                    Call CSVFunction()
                End If
            End If
        End If
        ' Refresh runs before completion, so the file list and WhatsApp controls that completion
        ' shows are not hidden again.
        RefreshOutputFolderDisplay()
        CompleteExportFileTracking()
    End Sub

#Region "Multi output folder tracking"

    ''' <summary>
    ''' Maps the chosen export mode to a folder under the application's OPERATION directory. Both
    ''' XML and CSV-file modes use TALLYXML. CSV modes depend on the trimmed, upper-cased print
    ''' type: for example " Sale " becomes "SALE", giving OPERATION\SALECSV. Any other combination
    ''' returns an empty string, which disables tracking and hides the folder panel.
    ''' </summary>
    Private Function CurrentOutputFolder() As String
        If rbCSVFile.Checked OrElse rbXmlFile.Checked Then
            Return IO.Path.Combine(Application.StartupPath, "OPERATION", "TALLYXML")
        End If

        If rbCsv.Checked OrElse rbGodownCsv.Checked Then
            Select Case cmb_PrintType.Text.Trim.ToUpperInvariant
                Case "SALE"
                    Return IO.Path.Combine(Application.StartupPath, "OPERATION", "SALECSV")
                Case "PURCHASE ORDER"
                    Return IO.Path.Combine(Application.StartupPath, "OPERATION", "PURCHASEORDERCSV")
                Case "GODOWN TRANSFER"
                    Return IO.Path.Combine(Application.StartupPath, "OPERATION", "GODOWNCSV")
            End Select
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Puts the panel back into its pre-export state. It shows the folder path when one exists and
    ''' hides the file picker, open button and WhatsApp fields until CompleteExportFileTracking
    ''' finds new files.
    ''' </summary>
    Private Sub RefreshOutputFolderDisplay()
        Dim folder As String = CurrentOutputFolder()
        Dim hasFolder As Boolean = folder <> String.Empty
        pnlOutputFolder.Visible = hasFolder
        txtOutputFolder.Text = folder
        txtOutputFolder.Visible = hasFolder
        cmbRecentExportFile.Visible = False
        btnOpenExportFile.Visible = False
        btnWhatsAppExport.Visible = False
        lblWhatsAppExportNo.Visible = False
        lblWhatsAppCountryCode.Visible = False
        txtWhatsAppExportNo.Visible = False
        lblOutputFolder.Text = "Files will be saved to:"
        lblOutputFolder.ForeColor = Color.FromArgb(45, 45, 45)
        ToolTip1.SetToolTip(txtOutputFolder, If(hasFolder, folder, String.Empty))
        ToolTip1.SetToolTip(btnOpenOutputFolder, If(hasFolder, "Open " & folder, String.Empty))
    End Sub

    ''' <summary>
    ''' Lists top-level *.xml files for XML and CSV-file modes and *.csv otherwise. A missing folder
    ''' gives an empty list rather than an error.
    ''' </summary>
    Private Function ExportFilesInFolder(outputFolder As String) As List(Of String)
        Dim files As New List(Of String)
        If Not IO.Directory.Exists(outputFolder) Then Return files

        Dim pattern As String = If(rbCSVFile.Checked OrElse rbXmlFile.Checked, "*.xml", "*.csv")
        files.AddRange(IO.Directory.GetFiles(outputFolder, pattern, IO.SearchOption.TopDirectoryOnly))
        Return files
    End Function

    ''' <summary>
    ''' Records the invoice numbers (third cell) of ticked rows; a Nothing check cell counts as
    ''' unticked. It then stores each export file's UTC write time.
    ''' </summary>
    Private Sub BeginExportFileTracking()
        exportFileSnapshot.Clear()
        lastExportInvoiceNumbers.Clear()

        For Each row As DataGridViewRow In DataGridView1.Rows
            If Convert.ToBoolean(If(row.Cells(0).Value, False)) AndAlso row.Cells.Count > 2 Then
                Dim invoiceNo As String = Convert.ToString(row.Cells(2).Value).Trim
                If invoiceNo <> String.Empty Then lastExportInvoiceNumbers.Add(invoiceNo)
            End If
        Next

        Dim outputFolder As String = CurrentOutputFolder()
        If outputFolder = String.Empty Then Return

        Try
            For Each file As String In ExportFilesInFolder(outputFolder)
                exportFileSnapshot(file) = IO.File.GetLastWriteTimeUtc(file)
            Next
        Catch
            exportFileSnapshot.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' A file is new when it is absent from the snapshot or its write time changed, so overwritten
    ''' files count as well. For example, if a.csv was written at 10:00 before the export and again
    ''' at 10:05, it is listed. A scan error keeps whatever was collected before it.
    ''' </summary>
    Private Sub CompleteExportFileTracking()
        Dim outputFolder As String = CurrentOutputFolder()
        If outputFolder = String.Empty Then Return

        Dim newFiles As New List(Of String)
        Dim creationTime As DateTime

        Try
            For Each file As String In ExportFilesInFolder(outputFolder)
                Dim writeTime As DateTime = IO.File.GetLastWriteTimeUtc(file)
                If Not exportFileSnapshot.ContainsKey(file) OrElse exportFileSnapshot(file) <> writeTime Then
                    newFiles.Add(file)
                End If
            Next
        Catch
        End Try

        ' Sorting compares right to left, so newest files come first. Index 0, selected below, is
        ' the most recent, and its full path becomes the tooltip.
        newFiles.Sort(Function(leftPath, rightPath) IO.File.GetLastWriteTimeUtc(rightPath).CompareTo(IO.File.GetLastWriteTimeUtc(leftPath)))
        cmbRecentExportFile.Items.Clear()
        ' With nothing new, the picker stays hidden (as left by the refresh) and the label turns
        ' red.
        If newFiles.Count = 0 Then
            lblOutputFolder.Text = "No new export file was created."
            lblOutputFolder.ForeColor = Color.Firebrick
            Return
        End If

        For Each file As String In newFiles
            cmbRecentExportFile.Items.Add(IO.Path.GetFileName(file))
        Next
        cmbRecentExportFile.SelectedIndex = 0
        txtOutputFolder.Visible = False
        cmbRecentExportFile.Visible = True
        btnOpenExportFile.Visible = True
        btnWhatsAppExport.Visible = True
        lblWhatsAppExportNo.Visible = True
        lblWhatsAppCountryCode.Visible = True
        txtWhatsAppExportNo.Visible = True
        ' Pre-fills the WhatsApp number and shows it on a light yellow background when a
        ' suggestion exists.
        txtWhatsAppExportNo.Text = SuggestedWhatsAppMobile()
        txtWhatsAppExportNo.BackColor = If(txtWhatsAppExportNo.Text = String.Empty, Color.White, Color.LightYellow)
        ToolTip1.SetToolTip(btnWhatsAppExport, "Copy all latest export files and open WhatsApp")

        creationTime = Now
        ' With two files at 3:15:42 PM the label reads "✓ 2 files created  • 03:15:42 PM"; one
        ' file uses the singular wording.
        lblOutputFolder.Text = "✓ " & newFiles.Count.ToString() & If(newFiles.Count = 1, " file created", " files created") & "  • " & Format(creationTime, "hh:mm:ss tt")
        lblOutputFolder.ForeColor = Color.DarkGreen
        ToolTip1.SetToolTip(lblOutputFolder, newFiles.Count.ToString() & If(newFiles.Count = 1, " file created successfully", " files created successfully") & vbCrLf & Format(creationTime, "dd MMMM yyyy, hh:mm:ss tt"))
        ToolTip1.SetToolTip(cmbRecentExportFile, newFiles(0))
    End Sub

    ''' <summary>
    ''' Returns a path only while the picker is showing. It rebuilds the path from the current
    ''' folder, so changing the export mode afterwards points to a different folder.
    ''' </summary>
    Private Function SelectedExportFile() As String
        If cmbRecentExportFile.Visible AndAlso cmbRecentExportFile.SelectedItem IsNot Nothing Then
            Return IO.Path.Combine(CurrentOutputFolder(), cmbRecentExportFile.SelectedItem.ToString())
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Creates the folder if it is missing so Explorer can open it. When a listed file still
    ''' exists, /select opens Explorer with that file highlighted; otherwise the folder itself
    ''' opens. Any failure is reported in a message box instead of being raised.
    ''' </summary>
    Private Sub OpenCurrentOutputFolder()
        Dim folder As String = CurrentOutputFolder()
        If folder = String.Empty Then Return

        Try
            If Not IO.Directory.Exists(folder) Then
                IO.Directory.CreateDirectory(folder)
            End If

            Dim selectedFile As String = SelectedExportFile()
            If selectedFile <> String.Empty AndAlso IO.File.Exists(selectedFile) Then
                Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("explorer.exe", "/select," & Chr(34) & selectedFile & Chr(34)))
            Else
                Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("explorer.exe", Chr(34) & folder & Chr(34)))
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to open the output folder." & vbCrLf & ex.Message, "Multi Tasking Utility", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

End Class
