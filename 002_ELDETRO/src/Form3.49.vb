' Sale-form helpers that keep small settings as text files under the OPERATION folder of the
' application directory, export loyalty data and hand it to a background dispatcher, look up or
' create parties, and validate the batch expiry field. Loyalty work runs in two steps.
' asMakeListOfPendingLoyalty snapshots the invoice, party, date, mode and connection strings into
' the saleLoyaltyPending fields. Then asInsertUpdateLoyaltyInTable or asDeleteLoyaltyInTable calls
' dmStartSaleLoyaltyHelper, which takes that snapshot, resets it and queues the request. The
' snapshot must be taken before dispatch, or the helper falls back to whatever the form controls
' hold at that moment.
#If (BG = "Y" Or SK = "Y") Then
Imports ADODB
Imports ADOX
Imports JKCHECKLISTBOX
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices


Partial Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns the setting file path and creates the OPERATION folder on first use, so that later
    ''' writes to the file have a folder to land in; On Error Resume Next means a failed create is
    ''' ignored and the path is still returned.
    ''' </summary>
    Private Function GetFlotingReportAutoSettingPath() As String
        On Error Resume Next
        Dim baseFolder As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "OPERATION")
        If Not System.IO.Directory.Exists(baseFolder) Then
            System.IO.Directory.CreateDirectory(baseFolder)
        End If
        Return System.IO.Path.Combine(baseFolder, "floting_report_auto.txt")
    End Function
    ''' <summary>
    ''' A missing file is seeded with "0", so the first read reports disabled; after trimming, any
    ''' content other than exactly "0" counts as enabled, including "1" and an empty file.
    ''' </summary>
    Private Function ReadFlotingReportAutoEnabled() As Boolean
        On Error Resume Next
        Dim settingPath As String = GetFlotingReportAutoSettingPath()
        If Not System.IO.File.Exists(settingPath) Then
            System.IO.File.WriteAllText(settingPath, "0")
        End If

        Dim value As String = System.IO.File.ReadAllText(settingPath).Trim()

        Return value <> "0"
    End Function
    ''' <summary>
    ''' Writes the same "1"/"0" values that ReadFlotingReportAutoEnabled compares against,
    ''' overwriting the whole file.
    ''' </summary>
    Private Sub WriteFlotingReportAutoEnabled(ByVal enabled As Boolean)
        On Error Resume Next
        System.IO.File.WriteAllText(GetFlotingReportAutoSettingPath(), If(enabled, "1", "0"))
    End Sub
    ''' <summary>
    ''' Wraps the value in double quotes and doubles any quote inside it, e.g. ab"c becomes "ab""c";
    ''' Nothing is treated as empty and yields a bare pair of quotes, which is also the result if
    ''' anything throws.
    ''' </summary>
    Private Function QuoteCommandArgument(ByVal value As String) As String
        Try
            If value Is Nothing Then value = ""
            Return """" & value.Replace("""", """""") & """"
        Catch ex As Exception
            LogFlotingReportException("QuoteCommandArgument", ex)
            Return """"""
        End Try
    End Function
    ''' <summary>
    ''' The empty Catch keeps a failure inside logging from raising a second exception out of a
    ''' caller's own error path; a Nothing exception is logged with a fixed placeholder text.
    ''' </summary>
    Private Sub LogFlotingReportException(ByVal functionName As String, ByVal ex As Exception)
        Try
            Dim details As String = If(ex Is Nothing, "Unknown exception.", ex.ToString())
            GlobalErrorHandler.LogMessage(details, functionName, "pmsdistribution.vb")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character code that KeyValidate returns for it, so
    ''' the handler can change or filter keystrokes in Text28.
    ''' </summary>
    Private Sub Text28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(e.KeyChar)))
    End Sub


    ''' <summary>
    ''' Resolves the party's district, then the state that district belongs to, and stores it in the
    ''' partyState field; when the party code is not in PartyTableAll it returns 0 early and leaves
    ''' partyState untouched.
    ''' </summary>
    Private Function getPartyStateCodeForDiscount(pcode As Integer) As Integer
        ' my first step is to find district of this pcode.
        On Error Resume Next
        ' Blocks the calling thread for FlotingReportDispatchDebounceMs before any lookup starts.
        System.Threading.Thread.Sleep(FlotingReportDispatchDebounceMs)
        Dim MQ As String = String.Empty, iState As Integer, tbl As New DataTable
        Dim tblParty As New DataTable, districtno As Integer
        tblParty = KbModCommonForAll.pmsReturnDataFromDatatable(KbModCommonForAll.PartyTableAll, "pcode=" & pcode.ToString, "")
        If tblParty.Rows.Count = 0 Then
            tblParty.Dispose()
            Return 0
        End If
        ' Val turns an empty or non-numeric district into 0; that district number matches no row,
        ' so partyState ends up 0.
        districtno = Val(tblParty.Rows(0).Item("partydistrict").ToString)
        tblParty.Dispose()
        ' The state-area-district chain is filtered on the district number, and only the first
        ' matching row's stateno is used.
        MQ = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano) " & _
             " where district.districtno=" & districtno.ToString
        Using adp As New OleDbDataAdapter(MQ, ADOStrcnn)
            adp.Fill(tbl)
        End Using

        iState = 0
        If tbl.Rows.Count > 0 Then
            iState = tbl.Rows(0).Item("stateno")
            partyState = iState
        Else
            partyState = 0
        End If
    End Function
    ''' <summary>
    ''' Detaches the click handlers of the three sale command buttons so clicks do nothing until
    ''' SaleBtnAddHandle runs.
    ''' </summary>
    Private Sub SaleBtnRemoveHandle()
        On Error Resume Next
        RemoveHandler Command2.Click, AddressOf Command2_Click
        RemoveHandler Command4.Click, AddressOf Command4_Click
        RemoveHandler Command18.Click, AddressOf Command18_Click
    End Sub
    ''' <summary>
    ''' Removing before adding means repeated calls leave exactly one handler per button instead of
    ''' stacking duplicates; RemoveHandler on a handler that is not attached does nothing.
    ''' </summary>
    Private Sub SaleBtnAddHandle()
        On Error Resume Next
        RemoveHandler Command2.Click, AddressOf Command2_Click
        RemoveHandler Command4.Click, AddressOf Command4_Click
        RemoveHandler Command18.Click, AddressOf Command18_Click

        AddHandler Command2.Click, AddressOf Command2_Click
        AddHandler Command4.Click, AddressOf Command4_Click
        AddHandler Command18.Click, AddressOf Command18_Click
    End Sub


    ''' <summary>
    ''' In full-screen mode the control is pinned to 488 by 143 on every resize; the nested Resize
    ''' raised by these assignments finds the same size and changes nothing.
    ''' </summary>
    Private Sub PmsSaleQuantityF2F3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PmsSaleQuantityF2F3.Resize
        If pms.PMSFullScreen Then
            PmsSaleQuantityF2F3.Width = 488
            PmsSaleQuantityF2F3.Height = 143
        End If
    End Sub

    ''' <summary>
    ''' Opens the patient information dialog through pmsClsMultiUnit_UC, giving it the patient
    ''' control plus the party and product text boxes.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' showPatientInfoDialog
        On Error Resume Next

        Dim obj As New pmsClsMultiUnit_UC()
        obj.showPatientInfoDialog(Me.PmsUCPatient1, Me.TextParty, Me.TextPrd)

    End Sub

    Private Sub PmsUCPatient1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PmsUCPatient1.Resize
        If pms.PMSFullScreen Then
            PmsUCPatient1.Width = 674
            PmsUCPatient1.Height = 77
        End If
    End Sub
    ''' <summary>
    ''' AccessibleName serves as a hover flag: "1" while the pointer is over Combo18, and cleared
    ''' again on MouseLeave.
    ''' </summary>
    Private Sub Combo18_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo18.MouseHover
        Me.Combo18.AccessibleName = "1"
    End Sub
    Private Sub Combo18_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo18.MouseLeave
        Me.Combo18.AccessibleName = ""
    End Sub
    Private Sub Combo9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo9.LostFocus
        On Error Resume Next
        If pms.sectorId = 5 Then

        End If
    End Sub

    ''' <summary>
    ''' Fills the pending snapshot that dmStartSaleLoyaltyHelper consumes. The party code comes from
    ''' txtPcode, falling back to TextParty.AccessibleDescription when that is 0, and an unparsable
    ''' Text6 date becomes today.
    ''' </summary>
    Public Sub asMakeListOfPendingLoyalty(tp As Integer)
        saleLoyaltyPendingMode = tp
        saleLoyaltyPendingInvoice = Text5.Text
        saleLoyaltyPendingConnection = pms.ADOStrcnn4
        saleLoyaltyPendingMainConnection = pms.ADOStrcnn
        saleLoyaltyPendingPartyCode = Val(txtPcode.Text)
        If saleLoyaltyPendingPartyCode = 0 Then
            saleLoyaltyPendingPartyCode = Val(TextParty.AccessibleDescription)
        End If
        Dim tmpDt As Date
        If Date.TryParse(Me.Text6.Text, tmpDt) Then
            saleLoyaltyPendingInvoiceDate = tmpDt.Date
        Else
            saleLoyaltyPendingInvoiceDate = Date.Today
        End If
    End Sub

    ''' <summary>
    ''' Writes the lines of invoice Text5 to &lt;invoice&gt;_LD.txt: a first line "invoice,party",
    ''' then one CRLF-separated line per grid row made of grid column 0, column 23, the product
    ''' group name, column 8 and column 11, joined by "|". A file left by an earlier run for the
    ''' same invoice is replaced, and nothing is written when the grid has no rows.
    ''' </summary>
    Public Sub asPrepairDataForLoyalty()
        Dim str As New System.Text.StringBuilder
        str.Append(Text5.Text & "," & TextParty.AccessibleDescription)
        Dim MV As String = ""
        Dim strPath As String = "", dft As String = ""
        Dim drProd As DataRow()
        Dim i, tpc As Integer
        ' Loads the Product table first when it is missing or empty, so the group lookup below has
        ' rows to search.
        If IsNothing(Product) Then
            JKProductThreadTsk()
        ElseIf Product.Rows.Count = 0 Then
            JKProductThreadTsk()
        End If
        For i = 0 To Me.ListGrid.Rows - 1
            tpc = tpc + 1
            str.Append(Chr(13) & Chr(10))
            dft = ""
            ' Val makes the filter numeric, so a blank or text product number in column 23 becomes
            ' pno1=0; when no product matches, the group field stays empty.
            drProd = Product.Select("pno1=" & Val(Me.ListGrid.TextMatrix(i, 23)).ToString)
            If drProd.Length > 0 Then
                dft = drProd(0).Item("groupname").ToString
            End If
            MV = Me.ListGrid.TextMatrix(i, 0) & "|" & _
                Me.ListGrid.TextMatrix(i, 23) & "|" & _
                dft & "|" & _
                Me.ListGrid.TextMatrix(i, 8) & "|" & _
                Me.ListGrid.TextMatrix(i, 11)
            str.Append(MV)
        Next
        If tpc > 0 Then
            strPath = Application.StartupPath & "\OPERATION\loyaltyDataStore"
            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If
            strPath = Application.StartupPath & "\OPERATION\loyaltyDataStore\" & Text5.Text & "_LD.txt"
            If File.Exists(strPath) Then File.Delete(strPath)
            My.Computer.FileSystem.WriteAllText(strPath, str.ToString, False)
        End If
    End Sub

    ''' <summary>
    ''' Exports the footer discount rows to a uniquely named file and queues it. The first line is
    ''' "invoice|-|pcode". Each footer row with a non-zero column 6 adds a line of its nine cells
    ''' joined by "|-|". For example, with three footer rows of which one has 0 in column 6, the
    ''' file holds the first line plus two data lines.
    ''' </summary>
    Public Sub asInsertUpdateLoyaltyInTable()
        'Sk_FrmFooter.dg.RowCount - 1 for Footer discount
        Dim fdf As String = "-"
        Try
            Dim str As New System.Text.StringBuilder
            Dim strTxt As String = ""
            strTxt = Me.Text5.Text & "|-|" & Me.txtPcode.Text
            str.Append(strTxt)
            str.Append(Chr(13) & Chr(10))
            Dim dkr As Integer = 0
            For i As Integer = 0 To Sk_FrmFooter.dg.RowCount - 1
                ' Rows whose column 6 evaluates to 0 are skipped; dkr counts the kept rows, and
                ' the file is created only when at least one was kept.
                If Val(Sk_FrmFooter.dg.Rows(i).Cells(6).Value.ToString) = 0 Then Continue For
                dkr += 1
                strTxt = ""
                strTxt = Sk_FrmFooter.dg.Rows(i).Cells(0).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(1).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(2).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(3).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(4).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(5).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(6).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(7).Value.ToString & "|-|" &
                         Sk_FrmFooter.dg.Rows(i).Cells(8).Value.ToString
                str.Append(strTxt)
                str.Append(Chr(13) & Chr(10))
            Next
            If (dkr > 0) Then
                Dim MydirPtah As String = Application.StartupPath & "\OPERATION\loyaltyDataStore"
                If Not Directory.Exists(MydirPtah) Then Directory.CreateDirectory(MydirPtah)
                ' A GUID in the name gives each export its own file, so queued requests do not
                ' overwrite one another's data.
                Dim loyaltyFileName As String = "SALELOYALTY_" & Guid.NewGuid().ToString("N") & "_LD.txt"
                MydirPtah = Application.StartupPath & "\OPERATION\loyaltyDataStore\" & loyaltyFileName
                My.Computer.FileSystem.WriteAllText(MydirPtah, str.ToString, False)
                fdf = loyaltyFileName
            End If
        Finally
            ' Runs in Finally so the queued request goes out even if building the file throws; fdf
            ' is then still "-", meaning no data file.
            dmStartSaleLoyaltyHelper(fdf)
        End Try
    End Sub

    ''' <summary>
    ''' Queues the pending loyalty request with "-" as the data file, i.e. with no footer data
    ''' attached.
    ''' </summary>
    Public Sub asDeleteLoyaltyInTable()
        dmStartSaleLoyaltyHelper("-")
    End Sub

    ''' <summary>
    ''' Makes sure the ALLOWEXEMPTEDPRODFORREGISTERPARTY parameter row exists, inserting it with
    ''' value 0 only when the lookup returns Nothing or no rows.
    ''' </summary>
    Private Sub EnsureSaleAllowExemptedProdForRegisterPartyPara()
        On Error Resume Next
        Dim drdParaProductExempted As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='ALLOWEXEMPTEDPRODFORREGISTERPARTY'", False, 0, False)
        If Not IsNothing(drdParaProductExempted) Then
            If drdParaProductExempted.Length > 0 Then
                Return
            End If
        End If
        pmsRunSQLQuery("INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('ALLOWEXEMPTEDPRODFORREGISTERPARTY',0)", G_con1, False)
    End Sub

    ''' <summary>
    ''' Only a stored "Yes", in any letter case, is remembered; a missing file, "No" or empty
    ''' content all give an empty string, which callers read as not yet answered.
    ''' </summary>
    Private Function GetSaleExemptedProductDecision() As String
        On Error Resume Next
        Dim path As String = GetSaleExemptedProductDecisionPath()
        If Not File.Exists(path) Then
            Return String.Empty
        End If
        Dim stored As String = File.ReadAllText(path).Trim()
        If String.Equals(stored, "Yes", StringComparison.OrdinalIgnoreCase) Then
            Return "Yes"
        End If
        ' If value is anything else (No or empty), return empty string (unanswered)
        Return String.Empty
    End Function

    ''' <summary>
    ''' A non-Yes answer deletes the file rather than storing it, so GetSaleExemptedProductDecision
    ''' returns empty and the question can be asked again.
    ''' </summary>
    Private Sub SaveSaleExemptedProductDecision(ByVal value As String)
        On Error Resume Next
        Dim path As String = GetSaleExemptedProductDecisionPath()
        Dim folder As String = System.IO.Path.GetDirectoryName(path)
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If

        If String.Equals(value, "Yes", StringComparison.OrdinalIgnoreCase) Then
            ' Store "Yes" for this session
            File.WriteAllText(path, "Yes")
        Else
            ' Don't create file for any non-Yes value, so next time user gets asked again
            If File.Exists(path) Then
                File.Delete(path)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike GetFlotingReportAutoSettingPath, this does not create the folder;
    ''' SaveSaleExemptedProductDecision creates it before writing.
    ''' </summary>
    Private Function GetSaleExemptedProductDecisionPath() As String
        On Error Resume Next
        Dim baseFolder As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "OPERATION")
        Return System.IO.Path.Combine(baseFolder, SaleAllowExemptedProdDecisionFile)
    End Function

    ' Custom dialog with "Don't show again" checkbox - supports any number of buttons
    ' Returns the name of the clicked button, dontShowAgain is set ByRef
    Private Function ShowCustomMessageWithDontShowAgain(ByVal message As String, ByVal title As String, ByRef dontShowAgain As Boolean, ByVal ParamArray buttons() As String) As String
        Try
            dontShowAgain = False
            ' Default selected button is the first one
            Dim defaultSelect As String = If(buttons Is Nothing OrElse buttons.Length = 0, "Yes", buttons(0))

            ' Default button names if none provided
            If buttons Is Nothing OrElse buttons.Length = 0 Then
                buttons = New String() {"Yes", "No"}
            End If

            Using dlg As New Form()
                dlg.Text = title
                dlg.StartPosition = FormStartPosition.CenterParent
                dlg.FormBorderStyle = FormBorderStyle.FixedDialog
                dlg.MinimizeBox = False
                dlg.MaximizeBox = False
                dlg.ShowInTaskbar = False
                dlg.TopMost = True
                dlg.Size = New Size(460, 170)

                Dim layout As New TableLayoutPanel
                layout.Dock = DockStyle.Fill
                layout.Padding = New Padding(10)
                layout.RowCount = 3
                layout.ColumnCount = 1

                Dim lbl As New Label
                lbl.Text = message
                lbl.AutoSize = False
                lbl.MaximumSize = New Size(420, 0)
                lbl.Dock = DockStyle.Fill

                Dim chk As New CheckBox
                chk.Text = "Don't show again for this session"
                chk.Dock = DockStyle.Fill

                ' Create a flow layout panel for buttons to support multiple buttons
                Dim buttonPanel As New FlowLayoutPanel
                buttonPanel.Dock = DockStyle.Fill
                ' Right-to-left flow puts the first button in the list at the right edge of the
                ' dialog.
                buttonPanel.FlowDirection = FlowDirection.RightToLeft
                buttonPanel.AutoSize = True
                buttonPanel.WrapContents = False

                ' Store the checkbox state of the clicked button in a closure variable
                Dim dontShowChecked As Boolean = False

                ' Add buttons dynamically
                For Each btnText As String In buttons
                    Dim btn As New Button
                    btn.Text = btnText
                    btn.AutoSize = True
                    btn.Margin = New Padding(4)
                    ' Use Click event with closure to capture button text
                    Dim buttonText As String = btnText
                    AddHandler btn.Click, Sub(sender, e)
                                              defaultSelect = buttonText
                                              dontShowChecked = chk.Checked
                                              dlg.Close()
                                          End Sub
                    buttonPanel.Controls.Add(btn)
                Next

                layout.Controls.Add(lbl, 0, 0)
                layout.Controls.Add(chk, 0, 1)
                layout.Controls.Add(buttonPanel, 0, 2)

                dlg.Controls.Add(layout)
                dlg.ShowDialog(Me)

                ' The checkbox state is copied only inside a button click, so closing the window
                ' any other way reports dontShowAgain as False even if the box was ticked.
                dontShowAgain = dontShowChecked

            End Using

            ' A clicked button whose text is blank would leave an empty result, so it falls back
            ' to the first button's text.
            If String.IsNullOrWhiteSpace(defaultSelect) AndAlso buttons.Length > 0 Then defaultSelect = buttons(0)

            Return defaultSelect
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.ToString(), "ShowCustomMessageWithDontShowAgain", "pmsdistribution.vb")
            dontShowAgain = False
            ' Any failure while building or showing the dialog is logged and answered with the
            ' first button, or "Yes" when none were given, with dontShowAgain False.
            Return If(buttons Is Nothing OrElse buttons.Length = 0, "Yes", buttons(0))
        End Try
    End Function


    ''' <summary>
    ''' Takes the pending snapshot and at once resets it to sentinels (-1, empty, 0, MinValue), so a
    ''' later dispatch cannot reuse stale values. Blank values fall back to the current form and pms
    ''' values, but the mode has no fallback, so -1 is sent when no snapshot was taken. A failed
    ''' queue is turned into an exception that is only logged and does not reach the caller.
    ''' </summary>
    Private Sub dmStartSaleLoyaltyHelper(loyaltyDataFile As String)
        Dim modeToRun As Integer = saleLoyaltyPendingMode
        Dim invoiceToUse As String = saleLoyaltyPendingInvoice
        Dim connectionToUse As String = saleLoyaltyPendingConnection
        Dim mainConnectionToUse As String = saleLoyaltyPendingMainConnection
        Dim partyCodeToUse As Integer = saleLoyaltyPendingPartyCode
        Dim invoiceDateToUse As Date = saleLoyaltyPendingInvoiceDate

        saleLoyaltyPendingMode = -1
        saleLoyaltyPendingInvoice = String.Empty
        saleLoyaltyPendingConnection = String.Empty
        saleLoyaltyPendingMainConnection = String.Empty
        saleLoyaltyPendingPartyCode = 0
        saleLoyaltyPendingInvoiceDate = Date.MinValue

        If String.IsNullOrWhiteSpace(invoiceToUse) Then invoiceToUse = Me.Text5.Text
        If String.IsNullOrWhiteSpace(connectionToUse) Then connectionToUse = pms.ADOStrcnn4
        If String.IsNullOrWhiteSpace(mainConnectionToUse) Then mainConnectionToUse = pms.ADOStrcnn
        If partyCodeToUse = 0 Then
            partyCodeToUse = Val(Me.txtPcode.Text)
            If partyCodeToUse = 0 Then partyCodeToUse = Val(Me.TextParty.AccessibleDescription)
        End If
        ' MinValue marks a date that was never captured; TryParse then writes Text6's date
        ' straight into invoiceDateToUse, and only when that also fails is today used.
        If invoiceDateToUse = Date.MinValue AndAlso Not Date.TryParse(Me.Text6.Text, invoiceDateToUse) Then
            invoiceDateToUse = Date.Today
        End If

        If String.IsNullOrWhiteSpace(loyaltyDataFile) Then loyaltyDataFile = "-"

        Try
            ' Queues the request with the application folder, the path of pmsCommonApp.exe beside
            ' it, both connection strings, the invoice, party, date, mode and the data file name,
            ' or "-" for none.
            Dim modulePath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "pmsCommonApp.exe")
            If Not SaleLoyaltyDispatcher.Queue(My.Application.Info.DirectoryPath, modulePath, connectionToUse, mainConnectionToUse, invoiceToUse, partyCodeToUse, invoiceDateToUse, modeToRun, loyaltyDataFile) Then
                Throw New InvalidOperationException("Unable to queue the Sale loyalty request.")
            End If
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "dmStartSaleLoyaltyHelper", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns {pcode, name, state code} for an existing or newly inserted party, {"NEW"} when the
    ''' user chooses to open the party entry form, and Nothing on Skip. The name match ignores case
    ''' and surrounding spaces, and takes the highest pcode when the name occurs more than once.
    ''' </summary>
    Private Function dmCreateNewParty(newParty As String, acType As Integer) As List(Of String)
        On Error Resume Next

        Dim stateCode As String = pms.Mytable1000.Fields("statecode").Value, pcode As Integer

        Dim mpath As String = "", m As String = String.Empty, n As Short

        Dim Mpcode As String = String.Empty
        Dim MQ As String = "", MS As String = ""
        Dim shortList As New List(Of String)


        MQ = "select top 1 pcode,pname from party where ucase(pname)='" & LTrim(RTrim(newParty.ToUpper())).Replace("'", "''") & "' order by pcode desc"
        Dim rsTemp As New ADODB.Recordset
        rsTemp = New ADODB.Recordset
        rsTemp.Open(MQ, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsTemp.RecordCount > 0 Then
            rsTemp.MoveFirst()
            Mpcode = ""
            Mpcode = CStr(rsTemp.Fields("pcode").Value)
            ' A matching row whose pcode is 0 counts as not found, so the user is offered creation
            ' instead.
            If Val(Mpcode) <> 0 Then
                shortList.Add(Mpcode)
                shortList.Add(newParty)
                shortList.Add(stateCode)
                Return shortList
            End If
        End If
        m = newParty & " Party A/C Not Found." & Chr(13) & Chr(13) & "Do you want to create it?."
        ' n is the 1-based position of the chosen button among Create It, Create It & Open A/C and
        ' Skip.
        n = ShowCustomeMsgBoxJK(m, "&Create It,&Create It && Open A/C,&Skip", "Party Not Found.", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo)
        If n = 3 Then
            dmCreateNewParty = Nothing
        ElseIf n = 1 Then

            Dim tmp1 As New TextBox

            pcode = 0
            pcode = SK_NewMultiIntSNo("pcode", "party", G_Con)

            tmp1.Text = pcode

            ' The new party gets the next number from SK_NewMultiIntSNo and the company record's
            ' state code and state; quotes in the name are doubled for the SQL literal.
            MS = "insert into party (pcode,pname,accounttype,statecode,partytype,state) values (" & _
                    pcode & ",'" & newParty.Replace("'", "''") & "'," & _
                    acType & ",'" & stateCode & "',2,'" & pms.Mytable1000.Fields("state").Value & "')"
            Dim cmd As New OleDbCommand(MS, G_OleCon)
            cmd.ExecuteNonQuery()
            SK_CheckMultiIntSno(tmp1, tmp1, "pcode", "pname", "party", G_Con)


            ' Adds the party to the in-memory PartyTableAll so later lookups find it without a
            ' reload; only code, name, account type and state code are filled.
            Dim nRow As DataRow
            nRow = PartyTableAll.NewRow
            nRow("Pcode") = pcode
            nRow("pname") = newParty
            nRow("accounttype") = acType
            nRow("statecode") = stateCode

            PartyTableAll.Rows.Add(nRow)
            Call pmsComputerPartyActivity(Val(pcode), "ADD")
            shortList.Add(pcode)
            shortList.Add(newParty)
            shortList.Add(stateCode)
            dmCreateNewParty = shortList
        ElseIf n = 2 Then


            ' Makes Form16 a child of this form, prefills the name, state code, state number and
            ' group, and opens party entry through the MDI menu handler; focus comes back to
            ' TextParty only if PartyCre is 0 after that call.
            pms.ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
            pms.PartyCre = 1
            Combo17.TabStop = False : Text5.TabStop = False : Text6.TabStop = False : txtTime.TabStop = False
            Form16.Text2.Text = newParty
            Form16.Text6.Text = stateCode

            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Form16.Text6, Form16.txtstateno, "StateCode", "statename", "StateMaster", pms.G_Con)
            Form16.Combo2.Text = "PARTY(Sundry Deb)"
            Form16.TxtgroupNo.Text = "1"

            pms.PartyCre = 5
            Me.TextParty.Clear()
            Form16.Text2.Focus()
            pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs)
            If pms.PartyCre = 0 Then
                Me.TextParty.Focus()
            End If
            shortList.Add("NEW")
            Form16.Activate()
            dmCreateNewParty = shortList

        End If

    End Function

    ''' <summary>
    ''' In day/month/year mode the text is checked as it stands; otherwise "01/" is put in front, so
    ''' a month/year entry becomes a full date. An invalid date passes only when IsMaskDateBlankExp
    ''' accepts the field as blank; otherwise validation is cancelled and focus stays here.
    ''' </summary>
    Private Sub txtExpPrint_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtExpPrint.Validating
        On Error Resume Next
        Dim returnValue As Boolean
        Dim tmpStr As String = String.Empty
        If pms.UseDateInDMY Then
            tmpStr = txtExpPrint.Text
        Else
            tmpStr = "01/" & txtExpPrint.Text
        End If
        If Not IsDate(tmpStr) Then
            returnValue = DateFormatDll.Module1.IsMaskDateBlankExp(txtExpPrint, pms.UseDateInDMY)
            If Not returnValue Then
                e.Cancel = True
                txtExpPrint.Focus()
            End If
        Else
            Sk_ValidMSKDateMMYY(txtExpPrint)
        End If
    End Sub

    Private Sub txtExpPrint_Leave(sender As Object, e As System.EventArgs) Handles txtExpPrint.Leave
        On Error Resume Next
        txtExpPrint.BackColor = Color.White
        Dim m As MsgBoxResult, tmpStr As String = String.Empty
        Sk_ValidMSKDateMMYY(txtExpPrint)
        If pms.UseDateInDMY Then
            tmpStr = txtExpPrint.Text
        Else
            tmpStr = "01/" & txtExpPrint.Text
        End If
        ' A date before now gives a plain warning. A date within nearexpirydays of today asks
        ' OK/Cancel, with Cancel as the default button when defaultmboxcancel is set, and Cancel
        ' returns focus and stops here.
        If IsDate(tmpStr) Then
            If CDate(tmpStr) < Date.Now Then
                txtExpPrint.Focus()
                MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(txtExpPrint.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
            ElseIf CDate(tmpStr) <= Date.Today.AddDays(Val(pms.Mytable328.Fields("nearexpirydays").Value.ToString)) Then
                If pms.Mytable328.Fields("defaultmboxcancel").Value = True Then
                    m = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(txtExpPrint.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                Else
                    m = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(txtExpPrint.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
                End If
                If m = MsgBoxResult.Cancel Then txtExpPrint.Focus() : Exit Sub
            End If
        End If
        ' When only the separator remains after trimming, Module7 decides whether to take the
        ' field out of the tab order.
        If txtExpPrint.Text.Trim = "/" Then
            If Module7.dmStopCursorMovementOnExpPrint() Then
                Me.txtExpPrint.TabStop = False
            End If
        End If
    End Sub

    Private Sub txtExpPrint_Enter(sender As Object, e As System.EventArgs) Handles txtExpPrint.Enter
        On Error Resume Next
        ' Selects all the text unless JK_IsNullDate reports an empty date, passing 2 in
        ' day/month/year mode and 0 otherwise; the field is also highlighted while it has focus.
        If Not JK_IsNullDate(txtExpPrint, If(pms.UseDateInDMY, 2, 0)) Then txtExpPrint.SelectAll()
        txtExpPrint.BackColor = Color.Lime
    End Sub

    Private Sub txtExpPrint_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtExpPrint.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' PageUp goes back to TextPrd. PageDown turns validation on and runs Command1_Click as though
    ''' the button were clicked. Alt+Ctrl+C calls dmStopCursorMovementOnExpPrint with True and may
    ''' drop the field from the tab order.
    ''' </summary>
    Private Sub txtExpPrint_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtExpPrint.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.PageUp Then
            Me.TextPrd.Focus()
        End If
        If e.KeyCode = Keys.PageDown Then
            txtExpPrint.CausesValidation = True
            Command1_Click(Command1, New System.EventArgs)
        End If
        DateFormatDll.Module1.Keyb(e)

        If e.Alt And e.Control And e.KeyCode = Keys.C Then
            If Module7.dmStopCursorMovementOnExpPrint(True) Then
                Me.txtExpPrint.TabStop = False
            End If
        End If
    End Sub


    Private Sub txtExpPrint_GotFocus(sender As Object, e As System.EventArgs) Handles txtExpPrint.GotFocus
        If Not JK_IsNullDate(txtExpPrint, If(pms.UseDateInDMY, 2, 0)) Then txtExpPrint.SelectAll()
    End Sub

    Private Sub txtCommon_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCommon.KeyUp
        On Error Resume Next
        ' Only element 4 of the txtCommon control array gets the date key handling from Keyb;
        ' key-ups on the other elements are ignored.
        Dim Index As Short = txtCommon.GetIndex(sender)
        Select Case Index
            Case 4
                DateFormatDll.Module1.Keyb(e)

        End Select
    End Sub



End Class
#End If
