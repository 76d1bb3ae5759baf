' Maintains invoice print settings stored in the distributionparameter and distributionpara tables
' through two groups of controls. One group, keyed by TextReCordName and TextInvoiceType, can
' delete a record and unlink it from BillSeries. The other group, keyed by TxtRecordName and
' CmbInvoceType, loads a saved row through an F2 picker and writes rows back with BtnAccept. The
' picker returns the chosen row as one "::"-joined string whose positions follow the query's
' column order, and BtnAccept_Click writes the same columns with the same integer codes, so the
' two methods must change together. The delete and save paths create and open the shared G_con1
' connection when it is missing or closed. BtnAccept's caption chooses between INSERT ("&Accept")
' and UPDATE ("&Modify").
Imports pmsCommonNet4v2.UmCommonMod
Imports pmsClosing

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the current record after a Yes/No prompt. The handler opens G_con1 first because
    ''' both helper methods run their commands on that connection rather than opening their own. Any
    ''' failing statement jumps to L1, and Resume Next carries on with the statement after it, so
    ''' the form is reset even when a delete fails.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        On Error GoTo L1
        ' G_con1 is shared with BtnAccept_Click, so whichever handler runs first creates the
        ' connection from ADOStrcnn; later calls only reopen it if it is closed.
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If

        Dim Myresponce As MsgBoxResult

        ' Chr(13) splits the prompt over two lines; only vbYes proceeds, and No leaves the form
        ' untouched.
        Myresponce = MsgBox("Delete  ???" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Myresponce = vbYes Then
            ' BillSeries rows are detached first, matching the untrimmed text exactly; the
            ' parameter rows are then removed with trimmed matching on both sides.
            mkm_deleteBillSeries(TextReCordName.Text)
            Sk_DeleteDistribuionPara()
            RK_DosClear()
            default_checkbox.CheckState = CheckState.Unchecked
            billseriese_combo.Text = ""
            ButtonAccept.Text = "&Accept"
        End If
        Exit Sub
L1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Blanks PrintRecordName on every BillSeries row that points at the record, so the series stay
    ''' but no longer refer to it. G_con1 must already be open. Errors are swallowed by On Error
    ''' Resume Next, so a failed update leaves no sign.
    ''' </summary>
    Sub mkm_deleteBillSeries(ByRef RecordName As String)
        On Error Resume Next
        Dim cmd As New OleDb.OleDbCommand
        Dim querystring As String = String.Empty

        ' Single quotes are doubled for the SQL literal, so a name such as AB'C is sent as
        ' 'AB''C'. The comparison is exact, with no trimming.
        querystring = "update BillSeries set PrintRecordName='' Where PrintRecordName= '" & Replace(RecordName, "'", "''") & "'"

        cmd = New OleDb.OleDbCommand(querystring, G_con1)
        cmd.ExecuteNonQuery()
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Removes the record from distributionparameter and then from distributionpara, reading the
    ''' name straight from TextReCordName. The two deletes are separate commands outside any
    ''' transaction, so Resume Next lets the second run even if the first fails.
    ''' </summary>
    Sub Sk_DeleteDistribuionPara()
        On Error GoTo L1
        Dim cmd As New OleDb.OleDbCommand
        Dim cmd2 As New OleDb.OleDbCommand
        Dim querystring As String = String.Empty
        Dim querystring2 As String = String.Empty
        ' Both sides are trimmed, so a stored " A " and typed "A " both match as "A".
        querystring = "Delete * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & Replace(TextReCordName.Text.Trim, "'", "''") & "'"

        cmd = New OleDb.OleDbCommand(querystring, G_con1)
        cmd.ExecuteNonQuery()
        cmd.Dispose()

        ' Same filter as the first delete, applied to the second table.
        querystring2 = "Delete * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & Replace(TextReCordName.Text.Trim(), "'", "''") & "'"

        cmd2 = New OleDb.OleDbCommand(querystring2, G_con1)
        cmd2.ExecuteNonQuery()
        cmd2.Dispose()
        Exit Sub
L1:
        Resume Next
    End Sub


    ''' <summary>
    ''' Refills billseriese_combo with the series for one bill type. The query reads through
    ''' pmsFillDataTable and ADOStrcnn, not through G_con1, so it needs no open shared connection.
    ''' </summary>
    Sub mkm_bindBillSeries(ByRef billType As String)
        On Error GoTo Err1
        Dim querystring As String = String.Empty
        Dim dt_kbm As New DataTable

        billseriese_combo.Items.Clear()

        ' The UNION adds one blank entry whenever BillSeries has any row and also drops duplicate
        ' names. Because a space sorts before letters, series "B" and "A" yield the items " ",
        ' "A", "B", letting the user pick no series. An empty BillSeries table yields an empty
        ' list.
        querystring = "select distinct ' ' as SeriesName from BillSeries union Select SeriesName From BillSeries Where BillType= '" & Replace(billType, "'", "''") & "' order by SeriesName asc"
        dt_kbm = pmsFillDataTable(querystring, ADOStrcnn)

        ' The combo was cleared before the query, so on error it is left empty or partly filled.
        For Each ROW As DataRow In dt_kbm.Rows
            billseriese_combo.Items.Add(ROW("SeriesName").ToString)
        Next
        Exit Sub
Err1:
        Resume Next
    End Sub


    ''' <summary>
    ''' Shows or hides the bill-series frame according to the bill code found for the typed invoice
    ''' type. An empty code hides Frame4 and clears the series text and default checkbox. Any other
    ''' code reloads the series list for that type and shows the frame.
    ''' </summary>
    Private Sub TextInvoiceType_LostFocus(sender As Object, e As EventArgs) Handles TextInvoiceType.LostFocus
        On Error GoTo ERROR_PRO

        Dim Mservercode As String = String.Empty
        Dim Mjavasvrcode As String = String.Empty
        Dim Mservercode1 As String = String.Empty

        Mservercode = mkm_getDosPrint(Trim(TextInvoiceType.Text))
        ' Only this lookup's result is kept in Mjavasvrcode for the empty test below.
        Mservercode1 = RK_getBillcode(TextInvoiceType.Text)


        Mjavasvrcode = mkm_getBillType(Trim(TextInvoiceType.Text))
        Mjavasvrcode = Mservercode1

        ' The list is cleared on both paths, so a type with no bill code leaves it empty.
        billseriese_combo.Items.Clear()
        If Mjavasvrcode = "" Then
            Frame4.Visible = False
            billseriese_combo.Text = ""


            default_checkbox.CheckState = CheckState.Unchecked

        Else
            ' The untrimmed text is passed, so surrounding spaces become part of the BillType
            ' filter.
            mkm_bindBillSeries(TextInvoiceType.Text)

            Frame4.Visible = True

        End If
        Exit Sub
ERROR_PRO:
        Resume Next
    End Sub


    Private Sub billseriese_combo_LostFocus(sender As Object, e As EventArgs) Handles billseriese_combo.LostFocus
        billseriese_combo.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' The lime-on-focus and white-on-leave pair marks the active field; the size text boxes below
    ''' repeat the same pattern.
    ''' </summary>
    Private Sub billseriese_combo_GotFocus(sender As Object, e As EventArgs) Handles billseriese_combo.GotFocus
        billseriese_combo.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Key handling is delegated to DateFormatDll's KeyF; any error it raises is ignored here and
    ''' in the three handlers below.
    ''' </summary>
    Private Sub billseriese_combo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles billseriese_combo.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkboxPage2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkboxPage2.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub TextPage2Position_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextPage2Position.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkUnit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUnit.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' Leaving the record name reloads everything for it in a fixed order: the DOS fields are
    ''' cleared, both parameter tables are read, and then the bill series is fetched.
    ''' </summary>
    Private Sub TextReCordName_Leave(sender As Object, e As EventArgs) Handles TextReCordName.Leave

        RK_DosReadClear()
        RK_DistributionparameterRead()
        RK_DistributionparaRead()
        mkm_getBillSeries()
    End Sub
    ''' <summary>
    ''' One handler serves seven Next buttons. SelectTab throws ArgumentOutOfRangeException past the
    ''' last tab, and Resume Next swallows it, so on the last page nothing happens.
    ''' </summary>
    Private Sub BtnNext1_Click(sender As Object, e As EventArgs) Handles BtnNext1.Click, BtnN2.Click, BtnN3.Click, BtnN4.Click, BtnN6.Click, BtnN7.Click, BtnN5.Click
        On Error Resume Next
        TabControl2.SelectTab(TabControl2.SelectedIndex + 1)

    End Sub

    ''' <summary>
    ''' The Previous buttons share this handler; on the first tab index -1 throws, the error is
    ''' swallowed, and the selection stays put.
    ''' </summary>
    Private Sub BtnP1_Click(sender As Object, e As EventArgs) Handles BtnP1.Click, BtnP2.Click, BtnP3.Click, BtnP4.Click, BtnP5.Click, BtnP6.Click
        On Error Resume Next
        TabControl2.SelectTab(TabControl2.SelectedIndex - 1)

    End Sub

    ''' <summary>
    ''' Enter (code 13) on the multi-MRP box moves straight to ButtonAccept.
    ''' </summary>
    Private Sub ChkboxMultiMRP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkboxMultiMRP.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            ButtonAccept.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Escape steps focus backward: from the invoice type back to the record name, and, in the next
    ''' two handlers, from the accept and close buttons back to the invoice type.
    ''' </summary>
    Private Sub TextInvoiceType_KeyDown(sender As Object, e As KeyEventArgs) Handles TextInvoiceType.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TextReCordName.Focus()

        End If
    End Sub
    Private Sub ButtonAccept_KeyDown(sender As Object, e As KeyEventArgs) Handles ButtonAccept.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TextInvoiceType.Focus()

        End If
    End Sub
    Private Sub Button3Close_KeyDown(sender As Object, e As KeyEventArgs) Handles Button3Close.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TextInvoiceType.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Selecting all on entry lets new typing replace the old name instead of appending to it.
    ''' </summary>
    Private Sub TextReCordName_Enter(sender As Object, e As EventArgs) Handles TextReCordName.Enter
        TextReCordName.SelectAll()
    End Sub

    ''' <summary>
    ''' Runs on every activation, including returning from another window, so focus lands on the
    ''' invoice type each time.
    ''' </summary>
    Private Sub PmsFrmDistributionPara_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        On Error Resume Next
        TextInvoiceType.Focus()
    End Sub
    ''' <summary>
    ''' Forces the record name to upper case while typing and sends Enter on to the report file box.
    ''' </summary>
    Private Sub TxtRecordName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRecordName.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are a to z; for example 'b' (98) becomes 'B'. Digits and other
        ' characters pass unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
        End If
        If Asc(e.KeyChar) = 13 Then
            TxtRptFileName.Focus()
        End If

    End Sub
    ''' <summary>
    ''' F2 opens a picker of saved window-print rows for the chosen invoice type and loads the
    ''' selected one into the form. The bill code is the filter, so an invoice type is required
    ''' first.
    ''' </summary>
    Private Sub TxtRecordName_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtRecordName.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.F2 Then
            ' Only blank or space-only text is refused here; the code lookup below is trusted for
            ' anything else.
            If CmbInvoceType.Text.Trim = "" Then
                MsgBox("Please Select Invoce Type")
                CmbInvoceType.Focus()
                Exit Sub
            End If
            Dim queryString As String = String.Empty
            Dim colheadstring As String = String.Empty
            Dim ColSizeString As String = String.Empty
            Dim Colstylestring As String = String.Empty
            Dim dtf2 As New DataTable
            Dim mServerCode As String = String.Empty
            Dim mServerCode1 As String = String.Empty

            ' The same CR13 choice is made in BtnAccept_Click, so a saved RemarksStyle matches the
            ' filter used here.
            If RdbCR13Rpt.Checked = True Then
                mServerCode1 = RkGetNewBillcodeForCR13(CmbInvoceType.Text)

            Else

                mServerCode1 = JK_getBillcode(CmbInvoceType.Text)

            End If

            colheadstring = "INVOICE TYPE,RECORD NAME,FILE NAME,REMARKS STYLE"
            ColSizeString = "150,200,200,150"
            Colstylestring = "16,16,16,16"
            ' The invoice type is echoed as column 0, so returned fields run: 1 recordname, 2
            ' HeadLine10 (report file), 3 to 10 the option codes, 11 to 16 line10 to line15
            ' (height, width, top, bottom, left, right), and 17 RemarksStyle. Val of an empty or
            ' non-numeric code gives 0.
            queryString = "SELECT '" & Replace(CmbInvoceType.Text, "'", "''") & "'" & " AS INVTYPE ,distributionparameter.recordname,distributionparameter.HeadLine10,distributionparameter.InWordsPosition,distributionparameter.Hlinestyle,distributionparameter.productorder,distributionparameter.printcreditadj,distributionparameter.customfooter,distributionparameter.productheader,distributionparameter.pheadertype,distributionparameter.bottomlinestyle, distributionparameter.line10,distributionparameter.line11,distributionparameter.line12,distributionparameter.line13,distributionparameter.Line14,distributionparameter.line15,distributionparameter.RemarksStyle" & " FROM distributionparameter WHERE distributionparameter.RemarksStyle=" & Val(mServerCode1).ToString
            dtf2.Dispose()
            dtf2 = Nothing
            dtf2 = New DataTable

            dtf2 = pmsFillDataTable(queryString, ADOStrcnn)

            Dim pForm As New pmsDialog
            Dim retstr As String = String.Empty

            ' The index list "0,...,17" asks for all 18 columns back, which are then split on "::"
            ' below.
            retstr = pForm.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmDISTRIBUTIONPARAlist"), "PRINT SETTING LIST", dtf2, colheadstring, ColSizeString, Colstylestring, 1, "0,1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17", pmsObjectClientLocation(TxtRecordName), True, 600, 300, -1, 0, 2)


            dtf2.Dispose()
            dtf2 = Nothing
            ' An empty return means no row was chosen, and the form is left as it was.
            If retstr = "" Then
                Exit Sub
            End If
            Dim retstrArr() As String
            ' Indexes below follow the column order of the query above, not the order of the
            ' controls.
            retstrArr = Split(retstr, "::")

            ' The picked record and report file are set before the window-read helpers run.
            TxtRecordName.Text = retstrArr(1)
            TxtRptFileName.Text = retstrArr(2)
            RK_WindowReadClear()
            Rk_ReadWindowPrintingParameter()
            ' Switching the caption makes the next BtnAccept_Click issue an UPDATE instead of an
            ' INSERT.
            BtnAccept.Text = "&Modify"
            Dim mNoOfPrints As String = String.Empty
            Dim mInWordsPosition As Integer = 0
            Dim MHline10 As Integer = 0
            Dim txtcomma As String
            Dim InWordsPosition As String
            Dim customfooter As String
            Dim productheader As String

            Dim pheadertype As String
            Dim bottomlinestyle As String


            txtcomma = String.Empty

            mNoOfPrints = retstrArr(3)

            ' InWordsPosition holds the party-balance flag written as 2 or 0; any other value
            ' leaves the checkbox as it was, and the radio pairs below follow the same pattern.
            If Val(mNoOfPrints) = 2 Then

                ChkPrintPartyCurrentBalance.Checked = True
            ElseIf Val(mNoOfPrints) = 0 Then

                ChkPrintPartyCurrentBalance.Checked = False
            End If


            ' The string field converts implicitly to Integer; Hlinestyle 0 selects company-wise
            ' and 1 selects product-group-wise.
            mInWordsPosition = retstrArr(4)
            If mInWordsPosition = 0 Then

                RdCompanyWise.Checked = True
            ElseIf mInWordsPosition = 1 Then
                RdProductGroupWise.Checked = True
            End If

            MHline10 = retstrArr(5)
            If MHline10 = 0 Then
                RdOrderByProductEntry.Checked = True
            ElseIf MHline10 = 1 Then
                RdOrderByProductName.Checked = True
            End If

            InWordsPosition = retstrArr(6)
            ' CBool accepts the -1 or 0 that the save writes, and also "True" or "False", so any
            ' non-zero value checks the box.
            If CBool(InWordsPosition) Then
                ChkPrintAdjustmentDetails.Checked = True
            Else

                ChkPrintAdjustmentDetails.Checked = False
            End If


            txtcomma = retstrArr(7)

            If CBool(txtcomma) Then

                ChkPrePrintedInvoce.Checked = True
            Else
                ChkPrePrintedInvoce.Checked = False
            End If


            productheader = retstrArr(8)

            If CBool(productheader) Then

                ChkProductDetailsHeader.Checked = True
            Else
                ChkProductDetailsHeader.Checked = False
            End If

            pheadertype = retstrArr(9)
            If Val(pheadertype) = 1 Then
                RdPortrait.Checked = True
            ElseIf Val(pheadertype) = 2 Then

                RdLandscape.Checked = True
            End If

            bottomlinestyle = retstrArr(10)
            ' 256 marks a custom paper size and margins, matching the custheaderstyle value that
            ' the save writes.
            If Val(bottomlinestyle) = 256 Then

                ChkCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(bottomlinestyle) = 0 Then
                ChkCustomPaperSizeAndPageMargin.Checked = False
            End If

            ' The save stores Val("") as 0, so a zero is shown as blank; an empty margin therefore
            ' round-trips as empty.
            If retstrArr(11) = "0" Then
                TxtHeight.Text = ""
            Else
                TxtHeight.Text = retstrArr(11)
            End If
            If retstrArr(12) = "0" Then
                TxtWidth.Text = ""
            Else
                TxtWidth.Text = retstrArr(12)
            End If
            If retstrArr(13) = "0" Then
                TxtTop.Text = ""
            Else
                TxtTop.Text = retstrArr(13)
            End If
            If retstrArr(14) = "0" Then
                TxtBottom.Text = ""
            Else
                TxtBottom.Text = retstrArr(14)
            End If
            If retstrArr(15) = "0" Then
                TxtLeft.Text = ""
            Else
                TxtLeft.Text = retstrArr(15)
            End If
            If retstrArr(16) = "0" Then
                TxtRight.Text = ""
            Else
                TxtRight.Text = retstrArr(16)
            End If
            TxtRptFileName.Focus()
            Frame6.Visible = True
            Dim RepFolderPath As String = String.Empty
            Dim FullFilePath As String = String.Empty
            Dim FileName As String = String.Empty
            ' The preview runs only while showImage is False and then sets the flag, so later
            ' lookups skip it until the flag is cleared. It receives the record name and the last
            ' field of the list.
            If showImage = False Then
                FileName = ""
                FullFilePath = ""
                FileName = retstrArr(1)
                FullFilePath = retstrArr(17)
                mkmShowWindowPreviewOnForm(FileName, FullFilePath)
                showImage = True

            End If

        End If
    End Sub
    Private Sub TxtRecordName_Leave(sender As Object, e As EventArgs) Handles TxtRecordName.Leave
        On Error Resume Next
        TxtRecordName.BackColor = Color.White
    End Sub


    Private Sub TxtRecordName_Enter(sender As Object, e As EventArgs) Handles TxtRecordName.Enter
        On Error Resume Next
        TxtRecordName.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' Validates the report file and keys, asks for confirmation, encodes each option as an
    ''' integer, and then inserts or updates one distributionparameter row. The caption decides
    ''' which statement is built. Under On Error Resume Next, a failure in any step lets the
    ''' following steps still run.
    ''' </summary>
    Private Sub BtnAccept_Click(sender As Object, e As EventArgs) Handles BtnAccept.Click
        On Error Resume Next
        Dim cmd As OleDb.OleDbCommand
        Dim queryString As String = String.Empty

        Dim Prompt As String
        Dim Buttons As Integer
        Dim MAction As Integer
        Dim Title As String
        Dim mSrvCode As String = String.Empty
        Dim mSrvCode1 As String = String.Empty

        Dim BillValueString As String = String.Empty
        Dim mInWordsPosition As Integer
        Dim MHline10 As Integer
        Dim mMultiMRP As Integer
        Dim mDosBillPrint As Integer
        Dim mPrintHLine As Integer
        Dim mDateFormat As Integer
        Dim mPrintAdjustmentDetails As Integer
        Dim mPrePrintedInvoce As Integer
        Dim MBottomLInestyle As Integer
        Dim mProductDetailsHeader As Integer = Nothing
        Dim custfooterstyle As Integer
        Dim remarkStr As String = Nothing
        Dim remGstrnStr As String = Nothing

        Dim custfooter As String = Nothing

        mSrvCode = TxtRptFileName.Text.Trim

        ' The file name must contain ".RPT" somewhere in any letter case, must not contain "..",
        ' and must be longer than four characters, so "A.RPT" passes and ".rpt" fails on length.
        If TxtRptFileName.Text.ToUpper.Contains(".RPT") = False Then

            MsgBox("Invaid Rpt File Name")
            TxtRptFileName.Focus()
            Exit Sub
        End If
        If TxtRptFileName.Text.ToUpper.Contains("..") = True Then

            MsgBox("Invaid Rpt File Name")
            TxtRptFileName.Focus()

            Exit Sub
        End If
        If TxtRptFileName.Text.Length <= 4 Then

            MsgBox("Invaid Rpt File Name")
            TxtRptFileName.Focus()

            Exit Sub
        End If
        ' These two checks compare the untrimmed text with "", so only a truly empty field is
        ' refused.
        If CmbInvoceType.Text = "" Then
            MsgBox("Please Select Invoce Type.")
            CmbInvoceType.Focus()

            Exit Sub
        End If
        If TxtRecordName.Text = "" Then
            MsgBox("Please Enter Record Name")
            TxtRecordName.Focus()
            Exit Sub
        End If

        ' Same lazy connection setup as ButtonDelete_Click; the transaction below needs it open.
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
101:
        Buttons = vbYesNo + vbQuestion + vbDefaultButton1
        Prompt = BtnAccept.Text.Trim
        ' Mid from position 2 drops the caption's "&", so "&Modify" gives the prompt "    Modify
        ' !!! " followed by "Are You Sure ?" on a new line; vbDefaultButton1 makes Yes the
        ' default.
        Title = Space(4) & Mid(Prompt, 2, Prompt.Length) & " !!! " & Chr(13) & "Are You Sure ?"

        If MsgBox(Title, Buttons) = MsgBoxResult.No Then
            Exit Sub
        End If
        cmd = New OleDb.OleDbCommand
        queryString = String.Empty

        mInWordsPosition = 0
        MHline10 = 0
        mMultiMRP = 0
        mDosBillPrint = 0
        mPrintHLine = 0
        mDateFormat = 0
        mPrintAdjustmentDetails = 0
        mPrePrintedInvoce = 0
        Dim mPrintDOVCP As Integer = Nothing
        Dim custheaderstyle As Integer = Nothing
        Dim mFormatname As String

        Dim RemarksStyle As String = String.Empty


        ' Each control becomes the code that the F2 lookup decodes: party balance 2 or 0 goes to
        ' InWordsPosition, company-wise 0 or group-wise 1 goes to Hlinestyle, and the remaining
        ' codes follow in the same way.
        If ChkPrintPartyCurrentBalance.Checked = True Then
            MHline10 = 2
        ElseIf ChkPrintPartyCurrentBalance.Checked = False Then
            MHline10 = 0
        End If

        If RdCompanyWise.Checked = True Then
            mInWordsPosition = 0
        ElseIf RdCompanyWise.Checked = False Then
            mInWordsPosition = 1
        End If

        ' Product order goes to productorder, with 0 for entry order and 1 for name order.
        If RdOrderByProductEntry.Checked = True Then
            MBottomLInestyle = 0
        ElseIf RdOrderByProductEntry.Checked = False Then
            MBottomLInestyle = 1
        End If

        If ChkPrePrintedInvoce.Checked = True Then
            mPrePrintedInvoce = 1
        ElseIf ChkPrePrintedInvoce.Checked = False Then

            mPrePrintedInvoce = 0
        End If


        If RdPortrait.Checked = True Then
            mPrintDOVCP = 1
        ElseIf RdPortrait.Checked = False Then

            mPrintDOVCP = 2
        End If


        If ChkCustomPaperSizeAndPageMargin.Checked = True Then
            custheaderstyle = 256
        ElseIf ChkCustomPaperSizeAndPageMargin.Checked = False Then

            custheaderstyle = 0
        End If


        ' The two checkbox flags use -1 for checked, which CBool reads back as True.
        If ChkPrintAdjustmentDetails.Checked = True Then

            mPrintAdjustmentDetails = -1
        ElseIf ChkPrintAdjustmentDetails.Checked = False Then

            mPrintAdjustmentDetails = 0

        End If

        If ChkProductDetailsHeader.Checked = True Then

            mProductDetailsHeader = -1
        ElseIf ChkProductDetailsHeader.Checked = False Then

            mProductDetailsHeader = 0

        End If


        Dim mServerCode As String = String.Empty
        Dim mServerCode1 As String = String.Empty
        Dim myTrans As OleDb.OleDbTransaction
        Dim myInt As Integer = 0
        ' The bill code becomes RemarksStyle, the column the F2 picker filters on, so a row saved
        ' under one source is only listed under the same source.
        If RdbCR13Rpt.Checked = True Then
            mServerCode1 = RkGetNewBillcodeForCR13(CmbInvoceType.Text)

        Else

            mServerCode1 = JK_getBillcode(CmbInvoceType.Text)

        End If

        ' The INSERT stores the trimmed record name as the key. The UPDATE matches that trimmed
        ' name exactly and rewrites every column, RemarksStyle included. Empty size boxes are
        ' written as Val("") = 0.
        If BtnAccept.Text = "&Accept" Then

            'insert into table distributionparameter
            queryString = "Insert into distributionparameter(RemarksStyle,recordname,HeadLine10,InWordsPosition,Hlinestyle,productorder,printcreditadj,customfooter,productheader,pheadertype,bottomlinestyle,line10,line11,line12,line13,Line14,line15) values(" & Val(mServerCode1) & ",'" & Replace(TxtRecordName.Text.Trim, "'", "''") & "' " & "," & "'" & _
                Replace(TxtRptFileName.Text.Trim, "'", "''") & "'" & ", " & MHline10.ToString & ", " & mInWordsPosition.ToString & ", " & MBottomLInestyle.ToString & ", " & mPrintAdjustmentDetails.ToString & ", " & mPrePrintedInvoce.ToString & ", " & mProductDetailsHeader.ToString & ", " & mPrintDOVCP.ToString & ", " & custheaderstyle.ToString & ", " & Val(TxtHeight.Text) & ", " & Val(TxtWidth.Text) & ", " & Val(TxtTop.Text) & ", " & Val(TxtBottom.Text) & ", " & Val(TxtLeft.Text) & ", " & Val(TxtRight.Text) & ")"
        Else
            'update into table distributionparameter

            queryString = "UPDATE distributionparameter" & " Set " & " RemarksStyle=" & Val(mServerCode1) & ",HeadLine10='" & Replace(TxtRptFileName.Text.Trim, "'", "''") & "'" & ", InWordsPosition=" & _
                   MHline10.ToString & ",Hlinestyle=" & mInWordsPosition.ToString & ",productorder=" & MBottomLInestyle.ToString & ",printcreditadj=" & mPrintAdjustmentDetails.ToString & ",customfooter=" & _
                    mPrePrintedInvoce.ToString & ",productheader=" & mProductDetailsHeader.ToString & ",pheadertype=" & mPrintDOVCP.ToString & ",bottomlinestyle=" & custheaderstyle.ToString & _
                   ", line10=" & Val(TxtHeight.Text) & ",line11=" & Val(TxtWidth.Text) & ",line12=" & Val(TxtTop.Text) & ",line13=" & Val(TxtBottom.Text) & ",Line14=" & Val(TxtLeft.Text) & ",line15=" & Val(TxtRight.Text) & " where recordname='" & Replace(TxtRecordName.Text.Trim, "'", "''") & "' "
        End If
        ' The single statement runs inside a ReadUncommitted transaction on G_con1 and is
        ' committed straight away.
        myTrans = G_con1.BeginTransaction(IsolationLevel.ReadUncommitted)
        myInt = 0
        cmd = New OleDb.OleDbCommand(queryString, G_con1)
        cmd.Transaction = myTrans
        myInt = cmd.ExecuteNonQuery
        myTrans.Commit()
        cmd.Dispose()
        myTrans.Dispose()

        ' After an insert, the form returns to blank defaults (company-wise, entry order,
        ' portrait) ready for a new row. After a modify, the values stay and the caption remains
        ' "&Modify".
        If BtnAccept.Text = "&Accept" Then
            CmbInvoceType.Text = ""
            TxtRecordName.Text = ""
            TxtRptFileName.Text = ""

            ChkPrintPartyCurrentBalance.Checked = False
            RdCompanyWise.Checked = True
            RdProductGroupWise.Checked = False
            RdOrderByProductEntry.Checked = True
            RdOrderByProductName.Checked = False

            ChkPrintAdjustmentDetails.Checked = False
            ChkPrePrintedInvoce.Checked = False
            ChkProductDetailsHeader.Checked = False
            RdPortrait.Checked = True
            RdLandscape.Checked = False
            ChkCustomPaperSizeAndPageMargin.Checked = False
            TxtHeight.Text = ""
            TxtWidth.Text = ""
            TxtTop.Text = ""
            TxtBottom.Text = ""
            TxtLeft.Text = ""
            TxtRight.Text = ""

            CmbInvoceType.Focus()
        Else
            TxtRecordName.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Filters a key press for the numeric size boxes: digits, ".", backspace (8) and Enter (13)
    ''' pass, and anything else is replaced by Chr(0). InStr returns 0 when the character is absent.
    ''' Repeated dots are allowed, so "1.2.3" can be typed, and Val later reads it as 1.2.
    ''' </summary>
    Sub KeyValidateRk(ByRef Intkeyvalue As KeyPressEventArgs)
        Dim Myvalidate As String
        On Error Resume Next
        Myvalidate = "0123456789." & Chr(8) & Chr(13)
        If InStr(Myvalidate, Intkeyvalue.KeyChar) = 0 Then
            Intkeyvalue.KeyChar = Chr(0)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' KeyF runs before the numeric filter, so the filter sees whatever character KeyF leaves; the
    ''' other size boxes use the same order.
    ''' </summary>
    Private Sub TxtHeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHeight.KeyPress
        Call DateFormatDll.Module1.KeyF(e)
        KeyValidateRk(e)
    End Sub

    Private Sub TxtHeight_LostFocus(sender As Object, e As EventArgs) Handles TxtHeight.LostFocus
        TxtHeight.BackColor = Color.White
    End Sub

    Private Sub TxtHeight_GotFocus(sender As Object, e As EventArgs) Handles TxtHeight.GotFocus
        TxtHeight.BackColor = Color.Lime
    End Sub

    Private Sub TxtWidth_GotFocus(sender As Object, e As EventArgs) Handles TxtWidth.GotFocus
        TxtWidth.BackColor = Color.Lime
    End Sub

    Private Sub TxtWidth_LostFocus(sender As Object, e As EventArgs) Handles TxtWidth.LostFocus
        TxtWidth.BackColor = Color.White
    End Sub

    Private Sub TxtWidth_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWidth.KeyPress

        Call DateFormatDll.Module1.KeyF(e)
        KeyValidateRk(e)
    End Sub

    Private Sub TxtTop_GotFocus(sender As Object, e As EventArgs) Handles TxtTop.GotFocus
        TxtTop.BackColor = Color.Lime
    End Sub

    Private Sub TxtTop_LostFocus(sender As Object, e As EventArgs) Handles TxtTop.LostFocus
        TxtTop.BackColor = Color.White
    End Sub

    Private Sub TxtTop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTop.KeyPress
        Call DateFormatDll.Module1.KeyF(e)
        KeyValidateRk(e)
    End Sub

    Private Sub TxtBottom_LostFocus(sender As Object, e As EventArgs) Handles TxtBottom.LostFocus
        TxtBottom.BackColor = Color.White
    End Sub

    Private Sub TxtBottom_GotFocus(sender As Object, e As EventArgs) Handles TxtBottom.GotFocus
        TxtBottom.BackColor = Color.Lime
    End Sub

    Private Sub TxtLeft_GotFocus(sender As Object, e As EventArgs) Handles TxtLeft.GotFocus
        TxtLeft.BackColor = Color.Lime
    End Sub

    Private Sub TxtBottom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBottom.KeyPress
        Call DateFormatDll.Module1.KeyF(e)
        KeyValidateRk(e)
    End Sub

    Private Sub TxtLeft_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLeft.KeyPress
        Call DateFormatDll.Module1.KeyF(e)
        KeyValidateRk(e)
    End Sub

    Private Sub TxtLeft_LostFocus(sender As Object, e As EventArgs) Handles TxtLeft.LostFocus
        TxtLeft.BackColor = Color.White
    End Sub

    Private Sub TxtRight_GotFocus(sender As Object, e As EventArgs) Handles TxtRight.GotFocus
        TxtRight.BackColor = Color.Lime
    End Sub

    Private Sub TxtRight_LostFocus(sender As Object, e As EventArgs) Handles TxtRight.LostFocus
        TxtRight.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The right-margin box skips KeyF: Enter jumps to BtnAccept, and the filter still lets code 13
    ''' through.
    ''' </summary>
    Private Sub TxtRight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRight.KeyPress
        If Asc(e.KeyChar) = 13 Then
            BtnAccept.Focus()
        End If
        KeyValidateRk(e)
    End Sub

    ''' <summary>
    ''' Each size box routes KeyDown through DateFormatDll's Keyb; the handlers below do the same.
    ''' </summary>
    Private Sub TxtRight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRight.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtLeft_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLeft.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtBottom_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBottom.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtTop_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTop.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtWidth_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWidth.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtHeight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtHeight.KeyDown
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
End Class
