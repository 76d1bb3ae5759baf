' Handles entry into and edits of the Text5 number box on a wholesale sale form, and reloads the
' sale whenever that number changes. A change first releases the number held in Text78 through the
' pmsessgb reject calls, then clears the distribution, return (frmSaleF5) and footer areas. It
' then reads the sale stored under the new number with DistributionEditRead and rebuilds tax,
' multi-unit quantity text, party details, caption and serial state from it. Shared globals
' (NewProductNameFromMasterCalling, NewTaxNameCre, NewGodownNameFromMasterCalling, PartyCre) stop
' both handlers early while they are set. Checkpoint timestamps are gathered into DateBack as the
' steps run, and the PMSLOG text file is deleted once it rounds to more than 2 MB.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access
Imports GlobalDefinitions.GeneralFunctions
Imports GlobalDefinitions
Imports ADODB

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Party pending text; cleared and its Picture1 panel hidden before each reload so details from
    ''' the previous invoice do not linger.
    ''' </summary>
    Public WithEvents lblPartyPendingInfo As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Its state drives both handlers: Enter ticks it, and a change while it is ticked can take the
    ''' reject-and-clear branch instead of a reload.
    ''' </summary>
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its Tag is reset to 0 whenever the number box is flagged or emptied.
    ''' </summary>
    Public WithEvents Frame6 As System.Windows.Forms.Panel

#Region "11June2019"
    ''' <summary>
    ''' Selects the box text on entry, and ticks Check2 unless a product, tax, godown or party flag
    ''' is pending.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        ' Any error resumes at the next statement, so a failing step is skipped rather than ending
        ' the handler.
        On Error GoTo Errhandler
        ' While a new product name is pending, focus is sent back to the product box and nothing
        ' else runs.
        If NewProductNameFromMasterCalling <> "" Then '170109
            TextPrd.Focus()
            Exit Sub
        End If

        Text5.SelectAll()

        ' With a tax, godown or party creation pending, Text78 is only synced to the current
        ' number so the later change handler has a number to work with.
        If NewTaxNameCre = 1 Or NewGodownNameFromMasterCalling <> "" Or PartyCre = 1 Then
            Text78.Text = Text5.Text
            Exit Sub
        End If
        ' Only Unchecked is promoted; an Indeterminate state is left for the change handler to
        ' reset after a reload.
        If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check2.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        Exit Sub
Errhandler:
        Resume Next
    End Sub
#End Region

    ''' <summary>
    ''' Reacts to every change of the number: flagged changes only reset the form, an empty number
    ''' rejects and clears, and any other number releases the old entry and reads the new one.
    ''' </summary>
    Public Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        ' Errors resume at the next statement, so the remaining clear and reload steps still run
        ' if one call fails.
        On Error GoTo Errhandler
        Dim Sk_ForMultistr As String = ""
        Dim SK_TextShow As Double
        Dim Err1 As Short
        Dim DateBack As String
        Dim path As String
        Dim LogSize As Integer

        ' An AccessibleName of "1" marks a change made by the code rather than by typing; it is
        ' consumed here so the next change reloads normally.
        If Text5.AccessibleName IsNot Nothing Then
            Frame6.Tag = 0
            LabelShow(38).Visible = False
            LabelShow(37).Visible = False
            ' In Accept mode the form is already in entry state, so only Text78, the distribution
            ' controls and the footer are reset.
            If Text5.AccessibleName = "1" And Command2.Text = "&Accept" Then
                Text78.Text = Text5.Text
                Text78.AccessibleDescription = ""
                Text5.AccessibleName = ""
                Module7.Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                asResetSaleFooterForm()
                ExAText.Text = Sk_ModFooterdetail.Sk_GetFooterDetail(Sk_FrmFooter, Text5.Text, Text6.Text, "SALE", 0)
                Exit Sub
            ElseIf Text5.AccessibleName = "1" And Command2.Text = "&Modify" Then
                DistributionClear(Me)
                Rk_ReturnClear(frmSaleF5)
                Module7.Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                Me.Text = "Whole Sale Entry"
                Command2.Text = "&Accept"
                Command4.Text = "Accept &Print"
                Command18.Tag = "Accept"
                Label333.Text = ""
                Text78.Text = Text5.Text
                Text5.AccessibleName = ""
                Text78.AccessibleDescription = ""
                asResetSaleFooterForm()
                ExAText.Text = Sk_ModFooterdetail.Sk_GetFooterDetail(Sk_FrmFooter, Text5.Text, Text6.Text, "SALE", 0)
                Exit Sub
            End If
        End If
        ' An emptied box rejects the Text78 entry for the Combo17 series and this window handle,
        ' then resets the whole form to blank Accept mode.
        If Text5.Text = "" Then
            pmsessgb.pmsRejectSale1(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
            pmsessgb.DM_RejectSale(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
            DistributionClear(Me)
            Rk_ReturnClear(frmSaleF5)
            Call Module7.Distribution_DistControlClear(pmsFrmDistributionObjectControls)
            Me.Text = "Whole Sale Entry"
            Command2.Text = "&Accept"
            Command4.Text = "Accept &Print"
            Command18.Tag = "Accept"
            Label333.Text = ""
            Frame6.Tag = 0
            LabelShow(38).Visible = False
            LabelShow(37).Visible = False
            asResetSaleFooterForm()
            ExAText.Text = Sk_ModFooterdetail.Sk_GetFooterDetail(Sk_FrmFooter, Text5.Text, Text6.Text, "SALE", 0)
            Exit Sub
        End If

        ' Each later checkpoint appends a numbered line with the current time, giving a per-step
        ' timing record of the reload.
        DateBack = "1: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        path = "sale_text5_change" & Format(Now, "ddMMyyhhmmss")

        LabelShow(37).Visible = False
        ' Any non-blank number clears SaleInvNoinProcess.
        If Text5.Text.Trim() <> "" Then
            SaleInvNoinProcess = False
        End If

        '170109
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus()
            Exit Sub
        End If

        DateBack = DateBack & vbCrLf & "2: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        ' PartyCre is cleared once no product creation is pending, and NewTaxNameCre once no
        ' godown creation is pending, so only a flag still in use can stop the reload below.
        If NewProductNameFromMasterCalling = "" And PartyCre = 1 Then
            PartyCre = 0
        End If

        If NewTaxNameCre = 1 And NewGodownNameFromMasterCalling = "" Then
            NewTaxNameCre = 0
        End If
        '
        If NewTaxNameCre = 1 Or NewGodownNameFromMasterCalling <> "" Or PartyCre = 1 Then
            Text78.Text = Text5.Text
            Exit Sub
        End If

        DateBack = DateBack & vbCrLf & "3: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        ' With Check2 ticked and LockInvNo equal to 3, the old entry is rejected and the form
        ' cleared, but nothing is read for the new number.
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked And Mytable328.Fields("LockInvNo").Value = 3 Then
            pmsessgb.pmsRejectSale1(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
            pmsessgb.DM_RejectSale(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
            DistributionClear(Me)
            TextParty.Clear()
        Else
            ' Text20 of 0 means the tempInvoice row for the previous number is deleted before
            ' loading; quotes are doubled so a number such as A'1 stays inside the SQL literal.
            Err1 = CShort(Val(Text20.Text))
            If Len(Trim(Text5.Text)) > 0 Then
                If Err1 = 0 Then 'For Sale Invoice Backup
                    If Len(Trim(Text78.Text)) > 0 Then
                        DateBack = DateBack & vbCrLf & "3.1: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                        If TableExists_GetSchema("tempInvoice", G_Con.ConnectionString) Then
                            Db.Execute("Delete * from tempInvoice where itype='SALE' AND invno='" & Trim(Text78.Text).Replace("'", "''") & "'")
                        End If
                        DateBack = DateBack & vbCrLf & "3.2: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                    End If
                End If
            End If
            DateBack = DateBack & vbCrLf & "3.3: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            ' The previous number is released only when Text78 holds one, and
            ' SK_CheckMultiStrSnoDAOForSale then gets both boxes to check the serial against the
            ' sale table.
            If Text78.Text.Trim.Length > 0 Then
                If Text78.AccessibleDescription IsNot Nothing Then
                    ' A description of "1" skips the reject calls once and clears the mark, so the
                    ' release is not repeated for that entry.
                    If Text78.AccessibleDescription = "1" Then 'reject deleted sale record
                        Text78.AccessibleDescription = ""
                        GoTo bypass
                    End If
                End If
                pmsessgb.DM_RejectSale(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
                Sk_ForMultistr = pmsessgb.pmsRejectSale1(Text78.Text, Combo17.Text, CStr(Me.Handle.ToInt32()), 1, Text5.Text.Trim)
                Call SK_CheckMultiStrSnoDAOForSale(Text5, Text78, "invno", "", "sale", Db, Me.Handle.ToInt32())
            End If
bypass:
            ' On the first load Text78 is still blank, so it takes the new number as the one to
            ' release next time.
            If Text78.Text.Trim() = "" Then
                Text78.Text = Text5.Text
            End If
            DateBack = DateBack & vbCrLf & "3.4: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

            DateBack = DateBack & vbCrLf & "3.5: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

            DateBack = DateBack & vbCrLf & "3.6: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            ' Distribution, return and footer areas are cleared before DistributionEditRead fills
            ' them, so no rows from the old invoice stay in the grids.
            DistributionClear(Me)

            DateBack = DateBack & vbCrLf & "3.7: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            Rk_ReturnClear(frmSaleF5)
            Call Module7.Distribution_DistControlClear(pmsFrmDistributionObjectControls)
            DateBack = DateBack & vbCrLf & "3.8: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            lblPartyPendingInfo.Text = ""
            Picture1.Visible = False
            asResetSaleFooterForm()
            DistributionEditRead(Me, Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
            DateBack = DateBack & vbCrLf & "3.9: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            SaleTaxClassification((Me))
            'MultiUnit Process
            If sectorId = 5 Or useMultiUnit = 1 Then
                ' For each ListGrid row, columns 4, 5 and 6 become their numeric value followed by
                ' the "Q", "F" or "R" text found for that row's columns 23, 1 and 24; a cell
                ' holding 12 becomes "12" plus that text.
                Dim dbcu As New pmsClsMultiUnit_UC()
                Dim trackNo As String = String.Empty
                dbcu.dmReadMultiUnit(dtMUnitSale, Text5.Text, 1101, 1, True)
                For Count As Integer = 0 To ListGrid.Rows - 1
                    trackNo = dbcu.getTabStripQtyInfo(dtMUnitSale, ListGrid.TextMatrix(Count, 23), ListGrid.TextMatrix(Count, 1), ListGrid.TextMatrix(Count, 24), "Q")
                    ListGrid.TextMatrix(Count, 4) = Val(ListGrid.TextMatrix(Count, 4)) & trackNo
                    trackNo = dbcu.getTabStripQtyInfo(dtMUnitSale, ListGrid.TextMatrix(Count, 23), ListGrid.TextMatrix(Count, 1), ListGrid.TextMatrix(Count, 24), "F")
                    ListGrid.TextMatrix(Count, 5) = Val(ListGrid.TextMatrix(Count, 5)) & trackNo
                    trackNo = dbcu.getTabStripQtyInfo(dtMUnitSale, ListGrid.TextMatrix(Count, 23), ListGrid.TextMatrix(Count, 1), ListGrid.TextMatrix(Count, 24), "R")
                    ListGrid.TextMatrix(Count, 6) = Val(ListGrid.TextMatrix(Count, 6)) & trackNo
                Next
            End If
            ' The return grid on frmSaleF5 gets the same treatment, only when its caller is SALE,
            ' using its own invoice number and appending the "Q" and "F" text to columns 5 and 6.
            If frmSaleF5.LblCallerForm.Text = "SALE" Then
                If sectorId = 5 Or useMultiUnit = 1 Then
                    Dim dbcu As New pmsClsMultiUnit_UC()
                    dbcu.dmReadMultiUnit(frmSaleF5.dtMUnitF5, frmSaleF5.LblInvNo.Text.Trim(), 1102, 2, False)
                    Dim trackNo As String = String.Empty
                    For Count As Integer = 0 To frmSaleF5.Grid2.Rows.Count - 1
                        trackNo = dbcu.getTabStripQtyInfo(frmSaleF5.dtMUnitF5, frmSaleF5.Grid2(1, Count).Value, frmSaleF5.Grid2(3, Count).Value, frmSaleF5.Grid2(22, Count).Value, "Q")
                        frmSaleF5.Grid2(5, Count).Value = Val(frmSaleF5.Grid2(5, Count).Value) & trackNo
                        trackNo = dbcu.getTabStripQtyInfo(frmSaleF5.dtMUnitF5, frmSaleF5.Grid2(1, Count).Value, frmSaleF5.Grid2(3, Count).Value, frmSaleF5.Grid2(22, Count).Value, "F")
                        frmSaleF5.Grid2(6, Count).Value = Val(frmSaleF5.Grid2(6, Count).Value) & trackNo
                    Next
                End If
            End If

            ' Tax account details are read for both the sale and its return under the same number
            ' and party.
            pmsReadTaxACDetails(pmsFrmTaxDetail_SALE, "SALE", Text5.Text, TextParty.Text)
            pmsReadTaxACDetails(frmSaleF5.pmsFrmTaxDetail_RETURN, "SALERET", Text5.Text, TextParty.Text)
            SK_TextShow = Val(Text20.Text)
            If SK_TextShow = 0 Then 'For Sale Invoice Backup
                If Len(Trim(Text5.Text)) > 0 Then
                End If
            End If
            DateBack = DateBack & vbCrLf & "3.10: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            ' The party change routine runs only in Accept mode; in Modify mode the loaded party
            ' is kept as read.
            If Command2.Text <> "&Modify" Then
                aschngparty(Val(TextParty.AccessibleDescription))

            End If
            asShowPartyDetail()
            DateBack = DateBack & vbCrLf & "3.11: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            ' A reload resets an Indeterminate Check2 to Unchecked.
            If Check2.CheckState = System.Windows.Forms.CheckState.Indeterminate Then
                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        DateBack = DateBack & vbCrLf & "4: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        ' The caption reads Sale Entry in Accept mode and Sale Edit otherwise, followed by the
        ' number and party.
        dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "Sale Entry", "Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)

        DateBack = DateBack & vbCrLf & "5: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        ' With Combo17 shown, its series text and a flag of 1 are passed to the serial routine;
        ' otherwise an empty series and 0 are passed.
        If Combo17.Visible = True Then
            DateBack = DateBack & vbCrLf & "6: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, Combo17.Text, "Invno", "", "sale", Db, Text6.Text, "Invdate", 1, 0, 0, Text78.Text, Val(Text20.Text))

            DateBack = DateBack & vbCrLf & "7: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        Else
            DateBack = DateBack & vbCrLf & "8: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, "", "Invno", "", "sale", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, Val(Text20.Text))
            DateBack = DateBack & vbCrLf & "9: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        End If

        ' Command18 is enabled exactly when Command2 is.
        If Command2.Enabled = True Then
            Command18.Enabled = True
        Else
            Command18.Enabled = False
        End If
        DateBack = DateBack & vbCrLf & "10: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        DateBack = DateBack & vbCrLf & "-----------------------------------------" & vbCrLf

        ' OPERATION and then PMSLOG are created in that order, since the inner folder sits inside
        ' the outer one.
        path = My.Application.Info.DirectoryPath & "\OPERATION"
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If

        path = My.Application.Info.DirectoryPath & "\OPERATION\PMSLOG"
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If

        path = My.Application.Info.DirectoryPath & "\OPERATION\PMSLOG\SALE_EDITREAD_TEXT5_LOG.txt"
        If My.Computer.FileSystem.FileExists(path) Then
            ' The size goes from bytes to KB to MB with CInt rounding at each step: 2,726,298
            ' bytes gives 2662 KB, then 2.6 rounds to 3 MB.
            LogSize = CInt(My.Computer.FileSystem.GetFileInfo(path).Length / 1024)
            LogSize = CInt(LogSize / 1024)
        End If

        ' A missing file leaves LogSize at 0, so deletion only happens when the file exists and
        ' rounds to 3 MB or more.
        If LogSize > 2 Then
            My.Computer.FileSystem.DeleteFile(path)
        End If
        Exit Sub
' Every error, including one from the file calls, resumes at the next statement.
Errhandler:
        Resume Next
    End Sub

End Class
