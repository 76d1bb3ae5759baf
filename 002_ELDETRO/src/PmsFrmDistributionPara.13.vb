' Edits the distributionparameter records that hold print settings, using three panels that each
' look up a record by name: the main panel keyed by TxtRecordName, a report panel and a barcode
' panel. Each panel has its own read routine. It trims the name, finds the matching row, and
' copies fixed columns into the panel's controls. A match switches that panel's accept button to
' "&Modify" and enables its delete button. The delete handler and an invoice-type change reset the
' main panel to defaults, and the key handlers pass keystrokes to Keyb and KeyF and steer Enter
' through the option controls in a fixed order.
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Closes the form only when the user answers Yes. AutoValidate is disabled first so that the
    ''' Validating handlers of the focused control do not run during Close and cannot cancel it.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Dim COk As MsgBoxResult
        On Error Resume Next
        COk = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If COk = MsgBoxResult.Yes Then
            AutoValidate = AutoValidate.Disable
            Me.Close()
        End If
        COk = Nothing
    End Sub


    ''' <summary>
    ''' Deletes the main panel's record named in TxtRecordName after a Yes confirmation, then puts
    ''' every main-panel control back to its default and returns the panel to add mode.
    ''' </summary>
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Dim COk As String = String.Empty
        Dim CDel As String = String.Empty
        Dim com1 As New OleDb.OleDbCommand
        Dim yr As Integer = 0


        ' G_con1 is shared beyond this form. It is built on first use from pms.ADOStrcnn, and this
        ' handler opens it before the prompt and does not close it, so it stays open even when the
        ' user answers No.
        If G_con1 Is Nothing Then
            G_con1 = New OleDbConnection
            G_con1.ConnectionString = pms.ADOStrcnn
        End If

        If G_con1.State = ConnectionState.Closed Then G_con1.Open()


        ' OleDb binds parameters by position, so the single ? takes the one parameter added below
        ' and its "@recordname" name is not used for matching.
        CDel = "Delete * from distributionparameter where recordname= ?"

        COk = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        ' COk is a String, so the MsgBoxResult is stored as its number, and the comparison with 6
        ' (the value of MsgBoxResult.Yes) succeeds only for a Yes answer.
        If COk = 6 Then
            com1 = New OleDbCommand(CDel, G_con1)
            ' The name is trimmed here but the column is not, unlike the read routines, which trim
            ' both sides before comparing.
            com1.Parameters.AddWithValue("@recordname", TxtRecordName.Text.Trim)
            com1.ExecuteNonQuery()
            com1.Dispose()
            TxtRecordName.Text = ""
            TxtRptFileName.Text = ""
            ' These defaults match the reset done when the invoice type changes, so both paths
            ' leave the panel in the same state.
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
            ' The "&Accept" caption marks the panel as holding no loaded record; the read routine
            ' switches it to "&Modify" when a record is found.
            BtnAccept.Text = "&Accept"
            TxtRecordName.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Like most controls on the panel, this text box forwards KeyPress to KeyF and KeyDown to
    ''' Keyb.
    ''' </summary>
    Private Sub TxtRptFileName_KeyPress(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyPressEventArgs) Handles TxtRptFileName.KeyPress
        KeyF(E)
    End Sub

    Private Sub TxtRptFileName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRptFileName.KeyDown
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Fills the main panel from the first row whose trimmed recordname equals the trimmed
    ''' TxtRecordName. Single quotes are doubled so that the name stays inside the SQL literal. The
    ''' &lt;&gt;'' clause stops a blank name from matching rows that have a blank recordname.
    ''' </summary>
    Private Sub Rk_ReadWindowPrintingParameter()
        Dim sqlstring As String = String.Empty
        Dim dtr As DataTable

        sqlstring = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & TxtRecordName.Text.Trim.Replace("'", "''") & "' And Ltrim(Rtrim(recordname)) <>''"
        dtr = New DataTable
        dtr = pmsFillDataTable(sqlstring, pms.ADOStrcnn)

        If dtr.Rows.Count > 0 Then
            ' HeadLine10 holds the report file name, and line10 to line15 hold height, width, top,
            ' bottom, left and right, in that order.
            TxtRptFileName.Text = dtr.Rows(0).Item("HeadLine10").ToString
            ' Val reads the leading number and gives 0 for empty or non-numeric text, so only
            ' positive values are shown. For example, "12.5" shows 12.5, while "0", "-3" or an
            ' empty value leaves the box blank.
            If Val(dtr.Rows(0).Item("line10").ToString) > 0.0 Then
                TxtHeight.Text = Val(dtr.Rows(0).Item("line10").ToString)
            Else
                TxtHeight.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line11").ToString) > 0.0 Then
                TxtWidth.Text = Val(dtr.Rows(0).Item("line11").ToString)
            Else
                TxtWidth.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line12").ToString) > 0.0 Then
                TxtTop.Text = Val(dtr.Rows(0).Item("line12").ToString)
            Else
                TxtTop.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line13").ToString) > 0.0 Then
                TxtBottom.Text = Val(dtr.Rows(0).Item("line13").ToString)
            Else
                TxtBottom.Text = ""
            End If
            If Val(dtr.Rows(0).Item("Line14").ToString) > 0.0 Then
                TxtLeft.Text = Val(dtr.Rows(0).Item("Line14").ToString)
            Else
                TxtLeft.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line15").ToString) > 0.0 Then
                TxtRight.Text = Val(dtr.Rows(0).Item("line15").ToString)
            Else
                TxtRight.Text = ""
            End If

            ' In InWordsPosition, 2 checks the balance box and 0 clears it. Any other value leaves
            ' the box as it was.
            Dim pbalance As Object = dtr.Rows(0).Item("InWordsPosition").ToString
            If Val(pbalance) = 2 Then
                ChkPrintPartyCurrentBalance.Checked = True
            ElseIf Val(pbalance) = 0 Then
                ChkPrintPartyCurrentBalance.Checked = False
            End If

            ' In Hlinestyle, 0 selects company-wise and 1 selects product-group-wise. The text is
            ' compared with a number under loose conversion, and other numbers leave both options
            ' unchanged.
            Dim rtcompany As Object = dtr.Rows(0).Item("Hlinestyle").ToString
            If rtcompany = 0 Then
                RdCompanyWise.Checked = True
            ElseIf rtcompany = 1 Then
                RdProductGroupWise.Checked = True
            End If
            Dim rtproduct As Object = dtr.Rows(0).Item("productorder").ToString
            If rtproduct = 0 Then
                RdOrderByProductEntry.Checked = True
            ElseIf rtproduct = 1 Then
                RdOrderByProductName.Checked = True
            End If

            ' The column text is compared with True, so a Boolean column's "True" or "False"
            ' converts back, and a numeric string such as "1" also counts as True.
            Dim rtadjdetail As Object = dtr.Rows(0).Item("printcreditadj").ToString
            If rtadjdetail = True Then
                ChkPrintAdjustmentDetails.Checked = True
            Else
                ChkPrintAdjustmentDetails.Checked = False
            End If

            ' Setting this checkbox fires ChkPrePrintedInvoce_CheckedChanged when the value
            ' changes. Turning it off at this point blanks the size and margin boxes filled above.
            ' The header, orientation and custom-paper values are set below, after that handler
            ' has run, so they keep the values read here.
            Dim rtprintpre As Object = dtr.Rows(0).Item("customfooter").ToString
            If rtprintpre = True Then
                ChkPrePrintedInvoce.Checked = True
            Else
                ChkPrePrintedInvoce.Checked = False
            End If

            Dim rtpheader As Object = dtr.Rows(0).Item("productheader").ToString
            If rtpheader = True Then
                ChkProductDetailsHeader.Checked = True
            Else
                ChkProductDetailsHeader.Checked = False
            End If

            ' In pheadertype, 1 selects portrait and 2 selects landscape. Other values keep the
            ' current orientation.
            Dim pheadertype As Object = dtr.Rows(0).Item("pheadertype").ToString
            If Val(pheadertype) = 1 Then
                RdPortrait.Checked = True
            ElseIf Val(pheadertype) = 2 Then
                RdLandscape.Checked = True
            End If

            ' A bottomlinestyle of 256 checks the custom paper size option and 0 clears it. Any
            ' other value leaves the option untouched.
            Dim rtcustompaper As Object = dtr.Rows(0).Item("bottomlinestyle").ToString
            If Val(rtcustompaper) = 256 Then
                ChkCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(rtcustompaper) = 0 Then
                ChkCustomPaperSizeAndPageMargin.Checked = False
            End If
            ' When no row matches, only the delete button changes, so whatever the fields held
            ' before stays on screen.
            BtnAccept.Text = "&Modify"
            BtnDelete.Enabled = True
        Else
            BtnDelete.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Does the same lookup and column mapping as the main panel, driven by TxtWinRptRecordName. It
    ''' reads only the file name, the sizes and margins, the custom footer flag, the orientation and
    ''' the custom-paper flag into the report-panel controls.
    ''' </summary>
    Private Sub rKReadWindowPrintControlPanelForReport()
        Dim sqlstring As String = String.Empty
        Dim dtr As DataTable

        sqlstring = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & TxtWinRptRecordName.Text.Trim.Replace("'", "''") & "' And Ltrim(Rtrim(recordname)) <>''"
        dtr = New DataTable
        dtr = pmsFillDataTable(sqlstring, pms.ADOStrcnn)

        If dtr.Rows.Count > 0 Then
            TxtWinRptFileName.Text = dtr.Rows(0).Item("HeadLine10").ToString
            If Val(dtr.Rows(0).Item("line10").ToString) > 0.0 Then
                TxtWinRptHeight.Text = Val(dtr.Rows(0).Item("line10").ToString)
            Else
                TxtWinRptHeight.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line11").ToString) > 0.0 Then
                TxtWinRptWidth.Text = Val(dtr.Rows(0).Item("line11").ToString)
            Else
                TxtWinRptWidth.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line12").ToString) > 0.0 Then
                TxtWinRptTop.Text = Val(dtr.Rows(0).Item("line12").ToString)
            Else
                TxtWinRptTop.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line13").ToString) > 0.0 Then
                TxtWinRptBottom.Text = Val(dtr.Rows(0).Item("line13").ToString)
            Else
                TxtWinRptBottom.Text = ""
            End If
            If Val(dtr.Rows(0).Item("Line14").ToString) > 0.0 Then
                TxtWinRptLeft.Text = Val(dtr.Rows(0).Item("Line14").ToString)
            Else
                TxtWinRptLeft.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line15").ToString) > 0.0 Then
                TxtWinRptRight.Text = Val(dtr.Rows(0).Item("line15").ToString)
            Else
                TxtWinRptRight.Text = ""
            End If

            Dim rtprintpre As Object = dtr.Rows(0).Item("customfooter").ToString
            ' The bare If converts the text to Boolean the same way as the "= True" test in the
            ' other two routines.
            If rtprintpre Then
                ChkWinRptCustomFooter.Checked = True
            Else
                ChkWinRptCustomFooter.Checked = False
            End If

            Dim pheadertype As Object = dtr.Rows(0).Item("pheadertype").ToString

            If Val(pheadertype) = 1 Then
                RdbWinRptPortrait.Checked = True
            ElseIf Val(pheadertype) = 2 Then
                RdbWinRptLandScape.Checked = True
            End If

            Dim rtcustompaper As Object = dtr.Rows(0).Item("bottomlinestyle").ToString
            If Val(rtcustompaper) = 256 Then
                ChkWinRptCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(rtcustompaper) = 0 Then
                ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
            End If
            ' A found record puts the report panel into modify mode. No match only disables its
            ' delete button.
            BtnWinRptAccept.Text = "&Modify"
            BtnWinRptDelete.Enabled = True
        Else
            BtnWinRptDelete.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Does the same lookup again for the barcode panel, keyed by TxtWinRptBarCodeRecordName, with
    ''' the same columns and value rules as the report panel.
    ''' </summary>
    Private Sub rKReadWindowPrintControlPanelForBarCode()
        Dim sqlstring As String = String.Empty
        Dim dtr As DataTable

        sqlstring = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & TxtWinRptBarCodeRecordName.Text.Trim.Replace("'", "''") & "' And Ltrim(Rtrim(recordname)) <>''"
        dtr = New DataTable
        dtr = pmsFillDataTable(sqlstring, pms.ADOStrcnn)

        If dtr.Rows.Count > 0 Then
            TxtWinRptBarCodeFileName.Text = dtr.Rows(0).Item("HeadLine10").ToString
            If Val(dtr.Rows(0).Item("line10").ToString) > 0.0 Then
                TxtWinRptBarCodeHeight.Text = Val(dtr.Rows(0).Item("line10").ToString)
            Else
                TxtWinRptBarCodeHeight.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line11").ToString) > 0.0 Then
                TxtWinRptBarCodeWidth.Text = Val(dtr.Rows(0).Item("line11").ToString)
            Else
                TxtWinRptBarCodeWidth.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line12").ToString) > 0.0 Then
                TxtWinRptBarCodeTop.Text = Val(dtr.Rows(0).Item("line12").ToString)
            Else
                TxtWinRptBarCodeTop.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line13").ToString) > 0.0 Then
                TxtWinRptBarCodeBottom.Text = Val(dtr.Rows(0).Item("line13").ToString)
            Else
                TxtWinRptBarCodeBottom.Text = ""
            End If
            If Val(dtr.Rows(0).Item("Line14").ToString) > 0.0 Then
                TxtWinRptBarCodeLeft.Text = Val(dtr.Rows(0).Item("Line14").ToString)
            Else
                TxtWinRptBarCodeLeft.Text = ""
            End If
            If Val(dtr.Rows(0).Item("line15").ToString) > 0.0 Then
                TxtWinRptBarCodeRight.Text = Val(dtr.Rows(0).Item("line15").ToString)
            Else
                TxtWinRptBarCodeRight.Text = ""
            End If

            ' "True" or a non-zero number in customfooter checks the barcode custom footer box;
            ' "False" or "0" clears it.
            Dim rtprintpre As Object = dtr.Rows(0).Item("customfooter").ToString
            If rtprintpre = True Then
                ChkWinRptBarCodeCustomFooter.Checked = True
            Else
                ChkWinRptBarCodeCustomFooter.Checked = False
            End If

            Dim pheadertype As Object = dtr.Rows(0).Item("pheadertype").ToString

            If Val(pheadertype) = 1 Then
                RdbWinRptBarCodePortrait.Checked = True
            ElseIf Val(pheadertype) = 2 Then
                RdbWinRptBarCodeLandScape.Checked = True
            End If

            Dim rtcustompaper As Object = dtr.Rows(0).Item("bottomlinestyle").ToString
            If Val(rtcustompaper) = 256 Then
                ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(rtcustompaper) = 0 Then
                ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
            End If
            ' A found record puts the barcode panel into modify mode and enables its delete
            ' button.
            BtnWinRptBarCodeAccept.Text = "&Modify"
            BtnWinRptBarCodeDelete.Enabled = True
        Else
            BtnWinRptBarCodeDelete.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' The box turns lime while it has focus and goes back to white when focus leaves.
    ''' </summary>
    Private Sub TxtRptFileName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRptFileName.GotFocus
        TxtRptFileName.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Checking the pre-printed option shows GroupBox1 and moves focus to its first option.
    ''' Unchecking it hides the group, clears the header option, the custom paper option, the sizes
    ''' and the margins, and restores portrait, so the hidden options hold no values. It runs only
    ''' when the checked state actually changes.
    ''' </summary>
    Private Sub ChkPrePrintedInvoce_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPrePrintedInvoce.CheckedChanged
        If ChkPrePrintedInvoce.Checked = True Then
            GroupBox1.Visible = True
            ChkProductDetailsHeader.Focus()
        Else
            GroupBox1.Visible = False
            ChkProductDetailsHeader.Checked = False
            ChkCustomPaperSizeAndPageMargin.Checked = False
            TxtHeight.Text = ""
            TxtWidth.Text = ""
            TxtTop.Text = ""
            TxtBottom.Text = ""
            TxtLeft.Text = ""
            TxtRight.Text = ""
            RdPortrait.Checked = True
            RdLandscape.Checked = False
        End If
    End Sub
    Private Sub TxtRptFileName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRptFileName.LostFocus
        TxtRptFileName.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' Insert calls RK_WindowClear. Escape moves to Close when no name is typed and to Accept
    ''' otherwise. Keyb runs last for every key.
    ''' </summary>
    Private Sub TxtRecordName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecordName.KeyDown
        If e.KeyCode = Keys.Insert Then
            RK_WindowClear()
        End If
        If e.KeyCode = Keys.Escape Then
            If TxtRecordName.Text = "" Then
                BtnClose.Focus()
            Else
                BtnAccept.Focus()
            End If
        End If
        Keyb(e)
    End Sub

    Private Sub ChkPrintPartyCurrentBalance_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPrintPartyCurrentBalance.KeyPress
        ' Keys.Enter is 13, the carriage-return character that Enter produces in KeyPress. Enter
        ' moves to whichever grouping option is selected, and any other key also moves focus to
        ' RdCompanyWise.
        If Asc(e.KeyChar) = Keys.Enter And RdCompanyWise.Checked = True Then
            RdCompanyWise.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter And RdProductGroupWise.Checked = True Then
            RdProductGroupWise.Focus()
        Else
            RdCompanyWise.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keyb runs first, and then Space sets the box checked during KeyDown.
    ''' </summary>
    Private Sub ChkPrintPartyCurrentBalance_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPrintPartyCurrentBalance.KeyDown
        Keyb(e)
        If e.KeyCode = Keys.Space Then
            ChkPrintPartyCurrentBalance.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the selected ordering option, and any other key moves focus to
    ''' RdOrderByProductEntry. RdProductGroupWise repeats this logic.
    ''' </summary>
    Private Sub RdCompanyWise_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdCompanyWise.KeyPress
        If Asc(e.KeyChar) = Keys.Enter And RdOrderByProductEntry.Checked = True Then
            RdOrderByProductEntry.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter And RdOrderByProductName.Checked = True Then
            RdOrderByProductName.Focus()
        Else
            RdOrderByProductEntry.Focus()
        End If
    End Sub

    Private Sub RdCompanyWise_KeyDown(sender As Object, e As KeyEventArgs) Handles RdCompanyWise.KeyDown
        Keyb(e)
    End Sub

    Private Sub RdProductGroupWise_KeyDown(sender As Object, e As KeyEventArgs) Handles RdProductGroupWise.KeyDown
        Keyb(e)
    End Sub

    Private Sub RdProductGroupWise_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdProductGroupWise.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Enter And RdOrderByProductEntry.Checked = True Then
            RdOrderByProductEntry.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter And RdOrderByProductName.Checked = True Then
            RdOrderByProductName.Focus()
        Else
            RdOrderByProductEntry.Focus()
        End If
    End Sub

    Private Sub RdOrderByProductEntry_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdOrderByProductEntry.KeyPress
        KeyF(e)
    End Sub

    Private Sub RdOrderByProductEntry_KeyDown(sender As Object, e As KeyEventArgs) Handles RdOrderByProductEntry.KeyDown
        Keyb(e)
    End Sub

    Private Sub RdOrderByProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles RdOrderByProductName.KeyDown
        Keyb(e)
    End Sub

    Private Sub RdOrderByProductName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdOrderByProductName.KeyPress
        KeyF(e)
    End Sub

    Private Sub ChkPrintAdjustmentDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPrintAdjustmentDetails.KeyDown
        Keyb(e)
    End Sub

    Private Sub ChkPrintAdjustmentDetails_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPrintAdjustmentDetails.KeyPress
        KeyF(e)
    End Sub

    Private Sub ChkPrePrintedInvoce_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPrePrintedInvoce.KeyDown
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Enter goes into the option group only when it is visible, that is, when pre-printed is
    ''' checked. Otherwise Enter jumps to Accept. Other keys leave focus in place.
    ''' </summary>
    Private Sub ChkPrePrintedInvoce_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPrePrintedInvoce.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Enter And ChkPrePrintedInvoce.Checked = True Then
            ChkProductDetailsHeader.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter And ChkPrePrintedInvoce.Checked = False Then
            BtnAccept.Focus()
        End If
    End Sub

    Private Sub RdPortrait_KeyDown(sender As Object, e As KeyEventArgs) Handles RdPortrait.KeyDown
        Keyb(e)
    End Sub

    Private Sub RdPortrait_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdPortrait.KeyPress
        KeyF(e)
    End Sub

    Private Sub RdLandscape_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdLandscape.KeyPress
        KeyF(e)
    End Sub

    Private Sub RdLandscape_KeyDown(sender As Object, e As KeyEventArgs) Handles RdLandscape.KeyDown
        Keyb(e)
    End Sub

    Private Sub ChkCustomPaperSizeAndPageMargin_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkCustomPaperSizeAndPageMargin.KeyDown
        Keyb(e)
    End Sub

    Private Sub ChkCustomPaperSizeAndPageMargin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkCustomPaperSizeAndPageMargin.KeyPress
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Any change to the invoice type text, whether typed or picked, clears the main panel to its
    ''' defaults and returns it to add mode. JK_getBillcode is then called with the new text.
    ''' </summary>
    Private Sub TxtInvoceType_TextChanged(sender As System.Object, e As System.EventArgs) Handles CmbInvoceType.TextChanged
        On Error Resume Next
        Dim BillCode As String = String.Empty
        TxtRecordName.Text = ""
        TxtRptFileName.Text = ""
        ChkPrintPartyCurrentBalance.Checked = False
        RdCompanyWise.Checked = True
        RdProductGroupWise.Checked = False
        RdOrderByProductEntry.Checked = True
        RdOrderByProductName.Checked = False
        ChkPrintAdjustmentDetails.Checked = False
        ' Setting this checkbox to false can fire ChkPrePrintedInvoce_CheckedChanged, which also
        ' hides GroupBox1 and clears the product header option.
        ChkPrePrintedInvoce.Checked = False
        RdPortrait.Checked = True
        RdLandscape.Checked = False
        ChkCustomPaperSizeAndPageMargin.Checked = False
        TxtHeight.Text = ""
        TxtWidth.Text = ""
        TxtTop.Text = ""
        TxtBottom.Text = ""
        TxtLeft.Text = ""
        TxtRight.Text = ""
        BtnAccept.Text = "&Accept"

        BillCode = JK_getBillcode(CmbInvoceType.Text)
    End Sub

    Private Sub TxtInvoceType_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CmbInvoceType.KeyPress
        On Error Resume Next
        Dim str As String = String.Empty
        ' Codes 97 to 122 are the letters a to z, so lowercase typing is turned into uppercase as
        ' each key is pressed.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar.ToString.ToUpper))
        End If

        ' Enter on an empty box passes a comma-separated list of document types to
        ' Sk_SelectionwindowTx, together with a caption and TxtRecordName. Enter with text already
        ' in the box goes to KeyF.
        If Asc(e.KeyChar) = 13 Then
            If CmbInvoceType.Text.Trim = "" Then
                ' With RdbCR13Rpt checked, the list carries six more types after DEBITNOTE, ending
                ' with INVENTORY.
                If RdbCR13Rpt.Checked = True Then
                    str = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE," &
                                         "TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE," &
                                         "VOUCHER,JOURNAL,MJOURNAL,BILLCOLLECTION,COMMISSION,CLAIM,DEBITNOTE,PRESCRIPTION,SCHEMECIRCULAR,EMI,COMMITMENT,LRDISPATCH,INVENTORY"
                Else
                    str = "SALE,PACKINGSLIP,SALEORDER,SAMPLE,MONEYRECEIPT,PURCHASE,CHALLAN,ORDERFORM,CREDITNOTE," &
                                         "TRANSFERIN,TRANSFEROUT,REPLACEIN,REPLACEOUT,SHORTAGE,SURPLUS,BREAKAGE,GODOWNTRANSFER,QUOTATION,HOLD,RELEASE," &
                                         "VOUCHER,JOURNAL,MJOURNAL,BILLCOLLECTION,COMMISSION,CLAIM,DEBITNOTE"
                End If
                Sk_SelectionwindowTx(CmbInvoceType, str, "Invoice Type", TxtRecordName)
            Else
                KeyF(e)
            End If
        End If
    End Sub



End Class
