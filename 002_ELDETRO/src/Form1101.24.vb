' Handles product selection on a transfer-out sale form, started either by double-clicking the
' product box or by entering it. Both handlers browse for a product, then read its group's special
' remarks and billing-stop flag. Unless billing is stopped, they repeat batch browsing until the
' batch check accepts the batch, and then fill the sale plan, optional hot information, purchase
' excise and the rate-with-tax label. They share state through TextPrd.AccessibleDescription,
' which holds the product code, the Check8 and Check9 flags, lval, and the pending product name
' and code on pms. Both run under On Error Resume Next, so a failing line is skipped rather than
' ending the handler.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shown and filled only when visible; it then receives the purchase excise for the selected
    ''' product, batch, Combo10 value and Text23 quantity.
    ''' </summary>
    Public WithEvents txtExcise As System.Windows.Forms.TextBox
	
	'UPGRADE_WARNING: Event TextPrd.DoubleClick may fire when form is initialized. Click for more: '1A9724CC-9A7B-404D-8FAD-1309F081AA8F'
	Private Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
		On Error Resume Next
		Dim mrc As Integer
		Dim mstop_billing As Integer
        Dim mspecial_remarks As String = String.Empty
        Dim mbtok As Object
		Dim SqlStr As String = String.Empty
		Dim Rds As Recordset
		Dim dprval As Integer
		Dim mdPurchaseExcise As Double
        ' Resetting lval makes the next TextPrd_Enter take the full browse path instead of only
        ' selecting the text.
        lval = 0

        ' The browser's return value is kept but never tested here, unlike in TextPrd_Enter, where
        ' -1 and 20 end the handler.
        mbtok = Sk_ModSelection.asBrowsProduct("TRANSFEROUT", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, "", "TOUT", "", asToutPartyCode((TextParty.Text)), JK_ProdForm, "")
		Check8.CheckState = System.Windows.Forms.CheckState.Checked
		' If the browse left no product code, no query runs and Rds stays Nothing, so mrc stays 0
		' and no remarks or stop are applied.
		If TextPrd.AccessibleDescription.Length > 0 Then
			' Val turns the code text into a number, and non-numeric text becomes 0; only the
			' first joined row's values are read.
			SqlStr = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
            Rds = pms.Db.OpenRecordset(SqlStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		End If
        mspecial_remarks = ""
		mstop_billing = 0
		mrc = 0
		If Not Rds Is Nothing Then
			mrc = Rds.RecordCount
		End If
		If mrc > 0 Then
			If Not IsDBNull(Rds.Fields("specialRemarks").Value) Then
                ' With Option Strict Off, this compares the late-bound field value against an
                ' empty string.
                If Rds.Fields("specialRemarks").Value <> "" Then
                    mspecial_remarks = Rds.Fields("specialRemarks").Value.ToString.Trim()
                Else
                    mspecial_remarks = ""
                End If
            Else
                mspecial_remarks = ""
            End If

            If Not IsDBNull(Rds.Fields("stopbilling").Value) Then
                ' Any positive stopbilling value blocks the batch steps below; null counts as 0.
                mstop_billing = Rds.Fields("stopbilling").Value
            Else
                mstop_billing = 0
			End If
		End If
        If mspecial_remarks <> "" Then
            MsgBox(mspecial_remarks)
        End If
		' When billing is stopped, Check9 is left untouched and no batch, excise or rate fields
		' are filled.
		If mstop_billing > 0 Then
			MsgBox("Billing of This Product Group Has Been Stopped ")
		Else
			' Batch selection runs only while Check9 is unchecked; because Check9 is set checked
			' afterwards, a later double-click skips it unless something unchecks it.
			If Check9.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' Repeats while the sold-before-purchase-date check returns 2, clearing the batch
                ' in Text13 each time so the next browse starts empty; any other result accepts
                ' the batch.
                Do
                    txtFalseFocus.Focus()
                    asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)
                    ' The value the batch browse put in Text8 is mirrored into txtCommon(2), with
                    ' its Tag reset to 0.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    dprval = 0
                    dprval = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                    If dprval = 2 Then
                        Text13.Text = ""
                    Else
                        Exit Do
                    End If
                Loop
                asSetSalePlan(Me)
                ' TransferOutHotInformation runs only when the touthotinfo parameter is set.
                If GetParameterDataTable("touthotinfo", False, 0) = True Then
                    TransferOutHotInformation(Me)
                End If
                If txtExcise.Visible Then
                    mdPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                    txtExcise.Text = mdPurchaseExcise
                End If
				' The label shows Sk_RateWithTax of the Text8 value, taking the Combo10 and Text43
				' values as tax inputs.
				Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
			End If
			Check9.CheckState = System.Windows.Forms.CheckState.Checked
			' These resets run only on the non-stopped branch.
			mrc = 0
			mstop_billing = 0
			mspecial_remarks = Nothing
			mbtok = Nothing
			dprval = 0
			mdPurchaseExcise = 0
			SqlStr = Nothing
			Rds = Nothing
		End If
    End Sub
    ''' <summary>
    ''' Entering the product box clears the previous batch, rate and quantity fields, then browses
    ''' when allowed; Check8 being checked or an active barcode parameter skips the whole browse
    ''' block.
    ''' </summary>
    Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error Resume Next
        Dim dprval, mrc As Integer
        Dim SqlStr As String = String.Empty
        Dim special_remarks As String = String.Empty
        PmsSaleQuantityF2F3.Visible = False
        ' In modify mode with a product already present, leaves every field as it is.
        If ((Command2.Text = "&Modify") And (TextPrd.Text.Trim <> "")) Then
            Exit Sub
        End If
        Text13.Text = ""
        Text43.Text = ""
        Text8.Text = ""
        lblPackNo.Text = ""
        ' Rows(2) of the multi-unit grid is cleared only when a quantity was entered.
        If PmsUCMultiUnit1.txtQty.Text <> "" Then
            PmsUCMultiUnit1.txtQty.Text = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = ""
        End If
        PmsUCMultiUnit1.Visible = False

        ' A positive lval only selects the text and skips browsing, the Command18 sync and the
        ' pending-product reset.
        If lval > 0 Then
            TextPrd.SelectAll()         ' due to add row option added in grid
        Else
            TextPrd.SelectAll()
            Dim stop_billing, batchCheck As Integer
            Dim mdPurchaseExcise As Double
            Dim Rds As Recordset
            If Not Check8.Checked And GetParameterDataTable("BarCodeActive", False, 0) = 0 Then
                System.Windows.Forms.Application.DoEvents()
                ' A pending product name from the master form bypasses the browser and the remarks
                ' check; that product is applied at the dprval = 0 step.
                If pms.NewProductNameFromMasterCalling = "" Then
                    TextPrd.AccessibleDescription = ""
                    TextPrd.Text = ""
                    ' The caption reads "T. Sale Entry" when Command2 shows "&Accept", otherwise
                    ' "T. Sale Edit".
                    dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "T. Sale Entry", "T. Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)
                    dprval = asBrowsProduct("TRANSFEROUT", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, "", "TOUT", "", asToutPartyCode((TextParty.Text)), JK_ProdForm, "")
                    Check8.CheckState = System.Windows.Forms.CheckState.Checked
                    ' Exits here, and at the block and stop-billing checks, skip the Command18
                    ' sync and the resets at the end.
                    If dprval = -1 Or dprval = 20 Then
                        Exit Sub
                    End If
                    If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                        Exit Sub
                    End If
                    SqlStr = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
                    Rds = pms.Db.OpenRecordset(SqlStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    special_remarks = ""
                    stop_billing = 0
                    mrc = 0
                    ' If the recordset failed to open, this line errors and is skipped, leaving
                    ' mrc at 0.
                    mrc = Rds.RecordCount
                    If mrc > 0 Then
                        If Not IsDBNull(Rds.Fields("specialRemarks").Value) Then
                            If Rds.Fields("specialRemarks").Value.ToString <> "" Then
                                special_remarks = Rds.Fields("specialRemarks").Value.ToString.Trim()
                            Else
                                special_remarks = ""
                            End If
                        Else
                            special_remarks = ""
                        End If

                        If Not IsDBNull(Rds.Fields("stopbilling").Value) Then
                            stop_billing = Rds.Fields("stopbilling").Value
                        Else
                            stop_billing = 0
                        End If
                    End If
                    If special_remarks <> "" Then
                        MsgBox(special_remarks)
                    End If
                    If stop_billing > 0 Then
                        MsgBox("Billing of This Product Group Has Been Stopped ")
                        Exit Sub
                    End If
                Else
                    dprval = 0
                End If
                ' The batch steps run only when the browse returned 0 or a master product is
                ' pending; any other browse result skips them but still checks Check9.
                If dprval = 0 Then
                    If pms.NewProductNameFromMasterCalling <> "" Then
                        TextPrd.Text = pms.NewProductNameFromMasterCalling
                        TextPrd.AccessibleDescription = pms.NewProductCodeFromMasterCalling
                        Text70.Text = pms.NewProductCodeFromMasterCalling
                        pms.NewProductNameFromMasterCalling = ""
                        pms.NewProductCodeFromMasterCalling = ""
                        Check8.CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                    ' Same batch retry loop as the double-click handler, ending when the check
                    ' result is anything but 2.
                    Do
                        txtFalseFocus.Focus()
                        asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode((TextParty.Text)), Combo15, rfDtParam2, Nothing, Nothing, 0)
                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        batchCheck = 0
                        batchCheck = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                        If batchCheck = 2 Then
                            Text13.Text = ""
                        Else
                            Exit Do
                        End If
                    Loop
                    asSetSalePlan(Me)
                    If GetParameterDataTable("touthotinfo", False, 0) = True Then
                        TransferOutHotInformation(Me)
                    End If
                    dprval = 1
                    If txtExcise.Visible Then
                        mdPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        txtExcise.Text = mdPurchaseExcise
                    End If
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                End If
                Check9.CheckState = System.Windows.Forms.CheckState.Checked
            End If
            ' Command18 follows Command2's enabled state.
            If Command2.Enabled() = True Then
                Command18.Enabled() = True
            Else
                Command18.Enabled() = False
            End If
            ' Clears the pending master product so a later entry does not reuse it.
            pms.NewProductCodeFromMasterCalling = 0
            pms.NewProductNameFromMasterCalling = ""
            dprval = 0
            mrc = 0
            SqlStr = Nothing
            special_remarks = Nothing
            stop_billing = 0
            batchCheck = 0
            Rds = Nothing
        End If
    End Sub
End Class
