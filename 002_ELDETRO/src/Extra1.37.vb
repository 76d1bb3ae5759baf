' Deletes saved report settings from a checked list and from the Report table, and resets the
' settings panel when the form caption changes. Also lets grid columns be reordered by OLE drag
' and drop, and opens report previews from menu items. Each report handler checks that a
' Report_Rpt folder exists under WArea, empties temp333 and inserts one row with dinteger 1, then
' calls a preview routine in RG_PrintFunction. The income and expense handler first shows a
' selection form and reads its grid to choose the summary or the detail preview. Every handler
' runs under On Error Resume Next, so failures are skipped silently.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

	Public WithEvents SettingBox As System.Windows.Forms.GroupBox

	''' <summary>
	''' Refuses to run while make-default is checked. Otherwise it takes the checked setting, asks
	''' for confirmation, removes the item from the list, then deletes the Report rows with that
	''' name.
	''' </summary>
	Private Sub DelSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelSetting.Click
		On Error Resume Next
		Dim UncheckedName As String
		Dim CurInt As Integer
		Dim ResultDelSetting As MsgBoxResult

		UncheckedName = String.Empty
		CurInt = 0
		If SettingMakeDefault.CheckState = 1 Then
			MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
			Exit Sub
		End If
		' Only the first checked item is used, and CurInt keeps its index after Exit For because
		' the later RemoveAt uses it. If nothing is checked, the empty-name test below exits
		' before CurInt is used.
		For CurInt = 0 To ColReportSavedBox.Items.Count - 1 Step 1
			If ColReportSavedBox.GetItemChecked(CurInt) Then
				UncheckedName = ColReportSavedBox.Items(CurInt).ToString
				Exit For
			End If
		Next
		If UncheckedName = "" Then
			MsgBox("Please checked any Saved Setting " & vbNewLine & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
			Exit Sub
		End If
		ResultDelSetting = MsgBox("Delete selected setting." & vbCr & "Are You Sure ?", vbYesNo + vbQuestion)
		' Only a No answer stops the delete; with a Yes/No box that leaves Yes to continue.
		If ResultDelSetting = vbNo Then Exit Sub
		' The list item is removed before the database delete runs.
		ColReportSavedBox.SetItemChecked(CurInt, False)
		ColReportSavedBox.Items.RemoveAt(CurInt)
		Dim DelName As String = LTrim(RTrim(UncheckedName.Trim()))
		Dim CmdDel As ADODB.Command = New ADODB.Command
		CmdDel.ActiveConnection = G_Con
		CmdDel.CommandText = "delete * From Report Where reportname = ?"
		' The name is passed as a parameter rather than joined into the SQL text. Its size is the
		' name's length, floored at 1, so a 7-character name gives size 7.
		CmdDel.Parameters.Append(CmdDel.CreateParameter("reportname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(DelName)), DelName))
		CmdDel.Execute()
		' Once the last setting is gone, the panel is hidden and make-default is disabled and
		' unchecked.
		If ColReportSavedBox.Items.Count = 0 Then
			SettingBox.Visible = False
			ColReportSavedBox.Enabled = True
			ColReportSavedBox.Items.Clear()
			SettingMakeDefault.Enabled = False
			SettingMakeDefault.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub

	''' <summary>
	''' Any caption change empties the saved-settings list, hides the panel and disables
	''' make-default.
	''' </summary>
	Private Sub Extra1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
		On Error Resume Next

		ColReportSavedBox.Items.Clear()
		SettingBox.Visible = False
		SettingMakeDefault.Enabled = False
		ColReportSavedBox.Enabled = True
	End Sub

	Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
		On Error Resume Next
		With e
			'Check for the format.
			If .data.GetFormat(1) Then
				.effect = &H80000001
			Else
				.effect = &H80000001
			End If
		End With
	End Sub

	Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
		On Error Resume Next
		' Moves the column whose index is held in intDragColumn to the column under the mouse at
		' drop time.
		MSHFlexGrid1.set_ColPosition(intDragColumn, MSHFlexGrid1.MouseCol)
	End Sub

	Private Sub HeadWisePaymentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadWisePaymentToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		StartDt = cdt1
		EndDt = cdt2
		Dim fs As New IWshRuntimeLibrary.FileSystemObject
		' The preview is skipped with a message when WArea has no Report_Rpt subfolder.
		If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
			MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
			Exit Sub
		End If
		' temp333 is reset to a single row holding 1 before the preview call; every report handler
		' below does the same.
		G_Con.Execute("delete from temp333")
		G_Con.Execute("insert into temp333(dinteger)values (1)")
		RG_PrintFunction.MR_PaymentMjournalPreview()
	End Sub

	''' <summary>
	''' Same folder check and temp333 reset as the payment handler, then opens the receipt preview.
	''' </summary>
	Private Sub HeadWiseReceiptReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadWiseReceiptReportToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		StartDt = cdt1
		EndDt = cdt2
		Dim fs As New IWshRuntimeLibrary.FileSystemObject
		If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
			MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
			Exit Sub
		End If
		G_Con.Execute("delete from temp333")
		G_Con.Execute("insert into temp333(dinteger)values (1)")
		RG_PrintFunction.MR_PaymentMjournalReceiptPreview()
	End Sub

	''' <summary>
	''' Same steps as the payment handler, ending in the monthly expense preview.
	''' </summary>
	Private Sub SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		StartDt = cdt1
		EndDt = cdt2
		Dim fs As New IWshRuntimeLibrary.FileSystemObject
		If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
			MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
			Exit Sub
		End If
		G_Con.Execute("delete from temp333")
		G_Con.Execute("insert into temp333(dinteger)values (1)")
		RG_PrintFunction.MR_MonthlyExpensePreview()
	End Sub

	''' <summary>
	''' Same steps as the payment handler, ending in the sale outstanding preview.
	''' </summary>
	Private Sub SaleOutstandingReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleOutstandingReportToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		StartDt = cdt1
		EndDt = cdt2
		Dim fs As New IWshRuntimeLibrary.FileSystemObject
		If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
			MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
			Exit Sub
		End If
		G_Con.Execute("delete from temp333")
		G_Con.Execute("insert into temp333(dinteger)values (1)")
		RG_PrintFunction.MR_SaleOutstandingHqtrPartyPreview()
	End Sub

	''' <summary>
	''' Same steps as the payment handler, ending in the date-wise expense detail preview.
	''' </summary>
	Private Sub DateWiseBillWiseExpenseDetailReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateWiseBillWiseExpenseDetailReportToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		StartDt = cdt1
		EndDt = cdt2
		Dim fs As New IWshRuntimeLibrary.FileSystemObject
		If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
			MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
			Exit Sub
		End If
		G_Con.Execute("delete from temp333")
		G_Con.Execute("insert into temp333(dinteger)values (1)")
		RG_PrintFunction.MR_DateWiseExpenseDetailPreview()
	End Sub

	Private Sub IncomeAndExpenseReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncomeAndExpenseReportToolStripMenuItem.Click
		On Error Resume Next
		Dim StartDt As Date
		Dim EndDt As Date
		Dim StrHead As String
		StrHead = String.Empty
		StrHead = "|SL|Monthly Summary,Detail"
		' Opens the selection form with two choices, Monthly Summary and Detail, titled "Select
		' The Range".
		Call Sk_LoadCusparty(StrHead, 1, "SELECT", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
		' A grid with only its header row means nothing was listed, so the handler exits.
		If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
		' Work continues only when cbCheckReject is checked; otherwise nothing happens.
		If SK_FrmCusparty.cbCheckReject.Checked = False Then
		Else
			StartDt = cdt1
			EndDt = cdt2
			Dim fs As New IWshRuntimeLibrary.FileSystemObject
			If Not fs.FolderExists(WArea & "\" & "Report_Rpt") Then
				MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
				Exit Sub
			End If
			G_Con.Execute("delete from temp333")
			G_Con.Execute("insert into temp333(dinteger)values (1)")
			' A 1 in column 1 of row 1 opens the summary preview. Otherwise a 1 in row 2 opens the
			' detail preview, and with neither nothing is shown. Row 1 wins when both are 1.
			If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
				RG_PrintFunction.MR_IncomeExpensePreview()
			Else
				If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
					RG_PrintFunction.MR_IncomeExpenseDetailPreview()
				End If
			End If
		End If
	End Sub
End Class
