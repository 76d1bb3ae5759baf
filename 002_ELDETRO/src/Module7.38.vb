' Reads configuration rows from the parameter2 table and applies them to a Form3 instance and to
' module-level settings used during sale and distribution entry. One static recordset on G_Con is
' searched once per setting with Find on FieldName1, and the cursor is rewound with MoveFirst
' before each lookup. The matching row's FieldValue1 (a flag or number) and FiledValue2 (text)
' then set control visibility, captions, widths, menu checks and global flags. The last two
' settings are read through GetParameter2DataTable instead of the recordset. When a setting's row
' is absent, some settings get an explicit default and others keep whatever value they had before,
' so the result depends on earlier state.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Imports pmsCommonNet4v2.GeneralFunctionsNet4v2.PmsConstants
Imports pmsEngToHinConverterNet4v2.EngToHinConverterNet4v2

Partial Module Module7
	
	''' <summary>
	''' Fills the given form's controls and several module-level variables from parameter2, one
	''' setting at a time. It needs G_Con to be open and Mytable328 to be positioned on a row,
	''' because the batch-to-print setting reads two of that row's fields. The settings are
	''' independent of each other, so they can be reordered, but each lookup must stay paired with
	''' the MoveFirst before it.
	''' </summary>
	Function DistributionLoadParameter(ByRef asFrm As Form3) As Object
		
		' With Resume Next, a failing statement such as a missing column, a missing control or a
		' failed Open is skipped and execution carries on with the following statement, so one bad
		' setting does not stop the rest from loading.
		On Error Resume Next
		
		Dim CheckMenuMDoNotShowExtraFieldsItem As Object
		Dim rsTempParameter As Recordset
		
		rsTempParameter = New Recordset
		' A static cursor allows the repeated MoveFirst and Find calls below, and the rows are
		' scanned in place instead of being queried again for each setting.
		rsTempParameter.Open("select * from parameter2", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
		
		'For Distribution
		rsTempParameter.Find("FieldName1='LRNO'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			' Both conditions must hold: the flag must equal 1 and the row must be tagged for
			' Distribution. Only then is the text in FiledValue2 passed to the form under the same
			' key name.
			If rsTempParameter.Fields("FieldValue1").Value = 1 And rsTempParameter.Fields("FiledUsedName").Value = "Distribution" Then
                asFrm.SetDistributionDocumentValue("LRNO", rsTempParameter.Fields("FiledValue2").Value)
            End If
		End If
		
		' Find searches forward from the current row, so after a failed search the cursor sits at
		' EOF and the next Find would find nothing. Rewinding here makes every lookup scan the
		' whole table, and each later MoveFirst serves the same purpose.
		rsTempParameter.MoveFirst()
		
        rsTempParameter.Find("FieldName1='LRDATE'")
		
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 And rsTempParameter.Fields("FiledUsedName").Value = "Distribution" Then
				asFrm.SetDistributionDocumentValue("LRDATE", rsTempParameter.Fields("FiledValue2").Value)
			End If
		End If
		
		rsTempParameter.MoveFirst()
		
		rsTempParameter.Find("FieldName1='TRANSPORT'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 And rsTempParameter.Fields("FiledUsedName").Value = "Distribution" Then
				asFrm.SetDistributionDocumentValue("TRANSPORT", rsTempParameter.Fields("FiledValue2").Value)
			End If
		End If
		
		rsTempParameter.MoveFirst()
		
		rsTempParameter.Find("FieldName1='CASES'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 And rsTempParameter.Fields("FiledUsedName").Value = "Distribution" Then
				asFrm.SetDistributionDocumentValue("CASES", rsTempParameter.Fields("FiledValue2").Value)
			End If
		End If
		
		
		rsTempParameter.MoveFirst()
		
		' Unlike the four keys above, this setting ignores FiledUsedName. A missing row counts as
		' checked, the same as a flag of 1.
		rsTempParameter.Find("FieldName1='GSTHIDEDOCINFO'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 Then
                If Not CheckMenuMDoNotShowExtraFieldsItem Is Nothing Then
                    CheckMenuMDoNotShowExtraFieldsItem.mnuDoNotShowExtraFields.Checked = True
                End If
            Else
                If Not CheckMenuMDoNotShowExtraFieldsItem Is Nothing Then
                    CheckMenuMDoNotShowExtraFieldsItem.mnuDoNotShowExtraFields.Checked = False
                End If
            End If
        Else
            If Not CheckMenuMDoNotShowExtraFieldsItem Is Nothing Then
                CheckMenuMDoNotShowExtraFieldsItem.mnuDoNotShowExtraFields.Checked = True
            End If
        End If
		
		rsTempParameter.MoveFirst()
		
		' The label text acts as a string flag, "1" or "0". A missing row gives "0", so later code
		' reading the label sees a defined value either way.
		rsTempParameter.Find("FieldName1='UPDATEPACKCONVERSION'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 Then
				asFrm.lblPackConversion.Text = "1"
			Else
				asFrm.lblPackConversion.Text = "0"
			End If
		Else
			asFrm.lblPackConversion.Text = "0"
		End If
		
		rsTempParameter.MoveFirst()
		
		rsTempParameter.Find("FieldName1='SHOWSALEOTHERINFO'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 Then
				asFrm.Command22(2).Visible = True
			Else
				asFrm.Command22(2).Visible = False
			End If
		Else
			asFrm.Command22(2).Visible = False
		End If
		
		rsTempParameter.MoveFirst()
		
		' When the flag is set and the row is tagged for Distribution, the rate caption comes from
		' FiledValue2. Otherwise, including when the row is missing, the caption stays as it was.
		rsTempParameter.Find("FieldName1='SALERATE'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("FieldValue1").Value = 1 And rsTempParameter.Fields("FiledUsedName").Value = "Distribution" Then
				asFrm.txtRatelabel(0).Text = rsTempParameter.Fields("FiledValue2").Value
			Else
				asFrm.txtRatelabel(0).Text = asFrm.txtRatelabel(0).Text
			End If
		End If
		
		rsTempParameter.MoveFirst()
		
		' The second batch box appears only when this flag is 1 and Mytable328's multidiscount
		' field is nonzero. Its tab stop then follows salestoponbatch, so the cursor lands there
		' only when that field is true. Every other path hides the box and empties it.
		rsTempParameter.Find("FieldName1='BatchToPrintMDisc'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("fieldvalue1").Value = 1 Then
				If Mytable328.Fields("multidiscount").Value <> 0 Then
					asFrm.txtBatchToPrint2.Visible = True
					asFrm.txtBatchToPrint2.Text = ""
					If Mytable328.Fields("salestoponbatch").Value = False Then
						asFrm.txtBatchToPrint2.TabStop = False
					Else
						asFrm.txtBatchToPrint2.TabStop = True
					End If
				Else
					asFrm.txtBatchToPrint2.Text = ""
					asFrm.txtBatchToPrint2.Visible = False
				End If
			Else
				asFrm.txtBatchToPrint2.Text = ""
				asFrm.txtBatchToPrint2.Visible = False
			End If
		Else
			asFrm.txtBatchToPrint2.Text = ""
			asFrm.txtBatchToPrint2.Visible = False
		End If
		
		
		
		rsTempParameter.MoveFirst()
		
		' The two controls swap visibility: a flag of 0 or a missing row shows Text32, and any
		' other value shows the inclusive-discount box.
		rsTempParameter.Find("FieldName1='SHOWINCAFTERDISCOUNT'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("fieldvalue1").Value = 0 Then
				asFrm.txtDoInclusiveDiscount.Visible = False
				asFrm.Text32.Visible = True
			Else
				asFrm.txtDoInclusiveDiscount.Visible = True
				asFrm.Text32.Visible = False
			End If
		Else
			asFrm.txtDoInclusiveDiscount.Visible = False
			asFrm.Text32.Visible = True
		End If
		
		rsTempParameter.MoveFirst()
		
		' A missing row means the cursor stops on discount, the same as any nonzero flag. Only an
		' explicit 0 turns it off.
		rsTempParameter.Find("FieldName1='STOPONDISCOUNT'") 'set cursor to first
		If Not rsTempParameter.EOF Then
			If rsTempParameter.Fields("fieldvalue1").Value = 0 Then
				saleStopOnDiscount = False
			Else
				saleStopOnDiscount = True
			End If
		Else
			saleStopOnDiscount = True
		End If
		

        rsTempParameter.MoveFirst()

        ' In every branch the refund box is reset to 0. When the box is shown, Label333 is
        ' narrowed from 352 to 283 to make room, and useRefundAmountSale records which layout is
        ' active for other code.
        rsTempParameter.Find("FieldName1='RAISEJOURNALINSALE'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("fieldvalue1").Value = 0 Then
                asFrm.txtRefundAmount.Visible = False
                asFrm.LabelShow(19).Visible = False
                asFrm.txtRefundAmount.Text = 0
                asFrm.Label333.Width = 352
                useRefundAmountSale = False
            Else
                asFrm.txtRefundAmount.Visible = True
                asFrm.LabelShow(19).Visible = True
                asFrm.txtRefundAmount.Text = 0
                asFrm.Label333.Width = 283
                useRefundAmountSale = True
            End If
        Else
            asFrm.txtRefundAmount.Visible = False
            asFrm.LabelShow(19).Visible = False
            asFrm.txtRefundAmount.Text = 0
            asFrm.Label333.Width = 352
            useRefundAmountSale = False
        End If

        rsTempParameter.MoveFirst()

        ' A flag of 1 makes Text9 editable and any other value makes it read-only. If the row is
        ' missing, the current ReadOnly state is left alone.
        rsTempParameter.Find("FieldName1='stoponsaleamount'") 'set cursor to first
        If Not rsTempParameter.EOF Then

            If rsTempParameter.Fields("fieldvalue1").Value = 1 Then
                asFrm.Text9.ReadOnly = False
            Else
                asFrm.Text9.ReadOnly = True
            End If

        End If
        rsTempParameter.MoveFirst()

        ' The sale-plan field is shown only when the flag is 1 and the SALEplan table has at least
        ' one row. The count is read through ToString and Val, so a blank value becomes 0. If the
        ' flag is 1 but the table is empty, or the row is missing, the controls and Text37's width
        ' keep their previous state. Showing the field narrows Text37 from 327 to 168.
        rsTempParameter.Find("FieldName1='USESALEPLAN'") 'set cursor to first
        If Not rsTempParameter.EOF Then

            If rsTempParameter.Fields("fieldvalue1").Value = 1 Then
                Dim rsTempChk As New ADODB.Recordset
                rsTempChk.Open("Select count(*) as cnt from  SALEplan", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                If rsTempChk.RecordCount > 0 Then
                    If Val(rsTempChk.Fields("cnt").Value.ToString()) > 0 Then
                        asFrm.LabelShow(20).Visible = True
                        asFrm.txtSalePlan.Visible = True
                        asFrm.Text37.Width = 168
                    End If
                End If
            Else
                asFrm.LabelShow(20).Visible = False
                asFrm.txtSalePlan.Visible = False
                asFrm.Text37.Width = 327
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SALESTOPONSERIES'") 'set cursor to first
        If Not rsTempParameter.EOF Then

            ' Any value above 0 turns the check on, so for example 2 behaves the same as 1.
            If rsTempParameter.Fields("fieldvalue1").Value > 0 Then
                CheckMenuMDoNotShowExtraFieldsItem.mnuStopCursorOnBillSeries.Checked = True
            Else
                CheckMenuMDoNotShowExtraFieldsItem.mnuStopCursorOnBillSeries.Checked = False
            End If
        End If

        rsTempParameter.MoveFirst()

        ' useSaleFromShop is always assigned here. Only an exact 1 enables it, so a value of 2
        ' leaves it False.
        rsTempParameter.Find("FieldName1='SALEFROMSHOP'") 'set cursor to first
        If Not rsTempParameter.EOF Then

            If rsTempParameter.Fields("FieldValue1").Value = 1 Then
                useSaleFromShop = True
            Else
                useSaleFromShop = False
            End If
        Else
            useSaleFromShop = False
        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='LessExciseForDis'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.LabelShow(28).Visible = True
                asFrm.Text34.Visible = True
            Else
                asFrm.LabelShow(28).Visible = False
                asFrm.Text34.Visible = False
            End If

        End If
        rsTempParameter.MoveFirst()

        ' Boxes 0, 1 and 3 of txtCommon are shown or hidden together, and box 2 is not touched.
        ' Their text is cleared in every branch, so stale entries never carry over.
        rsTempParameter.Find("FieldName1='USEPOLDARI'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.LabelShow(27).Visible = True
                asFrm.txtCommon(0).Visible = True
                asFrm.txtCommon(1).Visible = True
                asFrm.txtCommon(3).Visible = True
                asFrm.txtCommon(0).Text = ""
                asFrm.txtCommon(1).Text = ""
                asFrm.txtCommon(3).Text = ""
            Else
                asFrm.LabelShow(27).Visible = False
                asFrm.txtCommon(0).Visible = False
                asFrm.txtCommon(1).Visible = False
                asFrm.txtCommon(3).Visible = False
                asFrm.txtCommon(0).Text = ""
                asFrm.txtCommon(1).Text = ""
                asFrm.txtCommon(3).Text = ""
            End If

        Else
            asFrm.LabelShow(27).Visible = False
            asFrm.txtCommon(0).Visible = False
            asFrm.txtCommon(1).Visible = False
            asFrm.txtCommon(3).Visible = False
            asFrm.txtCommon(0).Text = ""
            asFrm.txtCommon(1).Text = ""
            asFrm.txtCommon(3).Text = ""
        End If


        rsTempParameter.MoveFirst()

        ' A positive flag hides the time field. Otherwise it is shown and stamped with the current
        ' time in 12-hour form, so 14:05 becomes "02:05 PM". A missing row shows the time.
        rsTempParameter.Find("FieldName1='HIDEINVTIME'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.lblTime.Visible = False
                asFrm.txtTime.Visible = False
            Else
                asFrm.lblTime.Visible = True
                asFrm.txtTime.Visible = True
                asFrm.txtTime.Text = Format(Now, "hh:mm tt")
            End If

        Else
            asFrm.lblTime.Visible = True
            asFrm.txtTime.Visible = True
            asFrm.txtTime.Text = Format(Now, "hh:mm tt")
        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SHOWORDSHIFT'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.cbShift.Visible = True
            Else
                asFrm.cbShift.Visible = False
            End If

        Else
            asFrm.cbShift.Visible = False
        End If


        rsTempParameter.MoveFirst()

        ' Only codes 1 to 4 are copied into the discount-code box. For example, 3 gives "3", while
        ' 0 or 5 blank the box. A fraction such as 2.5 passes the range test and is copied as it
        ' is. A missing row leaves the box unchanged.
        rsTempParameter.Find("FieldName1='MultiDiscConvCode'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If (rsTempParameter.Fields("FieldValue1").Value < 1 Or rsTempParameter.Fields("FieldValue1").Value > 4) Then
                asFrm.txtDiscCode.Text = ""

            Else
                asFrm.txtDiscCode.Text = rsTempParameter.Fields("FieldValue1").Value
            End If
        End If
        rsTempParameter.MoveFirst()

        ' These module flags are assigned only when their row exists. A missing row keeps whatever
        ' value an earlier call or initialisation left.
        rsTempParameter.Find("FieldName1='StopSaleOnLessAdvance'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value = 1 Then
                dmStopSaleInvoicePara = True
            Else
                dmStopSaleInvoicePara = False
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='AutoChangeRateOnMRPSale'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value = 1 Then
                dmAutoChangeRateOnMrpSalePara = True
            Else
                dmAutoChangeRateOnMrpSalePara = False
            End If

        End If
        rsTempParameter.MoveFirst()

        ' The next few settings copy positive values as they are and clamp zero or negative values
        ' to 0, so -1 becomes 0 and 3 stays 3. As above, a missing row leaves the variable
        ' unchanged.
        rsTempParameter.Find("FieldName1='ShowChargeWiseTax'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                dmChangeTaxPlanOnRate = rsTempParameter.Fields("FieldValue1").Value
            Else
                dmChangeTaxPlanOnRate = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SaleShowTotalCase'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                dmSaleShowTotalCase = rsTempParameter.Fields("FieldValue1").Value
            Else
                dmSaleShowTotalCase = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SaleBatchAuto'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                dmSaleBatchAuto = rsTempParameter.Fields("FieldValue1").Value
            Else
                dmSaleBatchAuto = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='StopSaleBeforePurchase'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                dmStopSaleBeforePur = rsTempParameter.Fields("FieldValue1").Value
            Else
                dmStopSaleBeforePur = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='UsePrdWiseBillingOn'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                ' Val on the text form turns the field value into a number before it is stored.
                prdWiseBillingOn = Val(rsTempParameter.Fields("FieldValue1").Value.ToString)
            Else
                prdWiseBillingOn = 0
            End If

        End If

        rsTempParameter.MoveFirst()

        ' A positive flag takes the licence caption from FiledValue2. A flag of 0 falls back to
        ' the literal "Food".
        rsTempParameter.Find("FieldName1='PARTYFOODLICNAME'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                partyFoodLicName = rsTempParameter.Fields("FiledValue2").Value.ToString
            Else
                partyFoodLicName = "Food"
            End If

        End If

        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='OPENORDERIFSTOCKNILL'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                OPENORDERIFSTOCKNILL = Val(rsTempParameter.Fields("FieldValue1").Value.ToString)
            Else
                OPENORDERIFSTOCKNILL = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='LockStockForPrevOrder'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                LockStockForPrevOrder = Val(rsTempParameter.Fields("FieldValue1").Value.ToString)
            Else
                LockStockForPrevOrder = 0
            End If

        End If
        rsTempParameter.MoveFirst()

        ' These three settings become True for any positive flag and False for zero or negative.
        ' Without a row they keep their prior value.
        rsTempParameter.Find("FieldName1='SHOWPRODRETURNINFOSALE'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                SHOWPRODRETURNINFOSALE = True
            Else
                SHOWPRODRETURNINFOSALE = False
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SHOWCREDITPROD'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                SHOWCREDITPROD = True
            Else
                SHOWCREDITPROD = False
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='CREATEPRODIFNOTEXIST'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                CREATEPRODIFNOTEXIST = True
            Else
                CREATEPRODIFNOTEXIST = False
            End If

        End If
        rsTempParameter.MoveFirst()

        ' Each of the three menu checks below reflects a positive flag. A missing row leaves the
        ' menu item exactly as the designer or earlier code set it.
        rsTempParameter.Find("FieldName1='SALE_NOT_CLEAR_SM'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.DoNotClearSalesmanNameToolStripMenuItem.Checked = True
            Else
                asFrm.DoNotClearSalesmanNameToolStripMenuItem.Checked = False
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SALE_FOCUS_CONV1'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True
            Else
                asFrm.FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = False
            End If

        End If
        rsTempParameter.MoveFirst()

        rsTempParameter.Find("FieldName1='SALE_DONT_RESET_INVNO'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = True
            Else
                asFrm.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = False
            End If

        End If
        rsTempParameter.MoveFirst()

        ' Whatever positive number is stored, it is reduced to the style value 1. Zero or negative
        ' becomes 0.
        rsTempParameter.Find("FieldName1='SALECASHDISCSTYLE'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                SALECASHDISCSTYLE = 1
            Else
                SALECASHDISCSTYLE = 0
            End If

        End If

        rsTempParameter.MoveFirst()

        ' A positive value is stored in the Tag of the quantity form's lblInv label, so code using
        ' that form can read the setting from there. Zero or negative stores 0, but only when the
        ' quantity form exists.
        rsTempParameter.Find("FieldName1='QtyDetailOnF2'") 'set cursor to first
        If Not rsTempParameter.EOF Then
            If rsTempParameter.Fields("FieldValue1").Value > 0 Then
                asFrm.PmsSaleQuantityF2F3.lblInv.Tag = rsTempParameter.Fields("FieldValue1").Value
            Else
                If Not asFrm.PmsSaleQuantityF2F3 Is Nothing Then
                    asFrm.PmsSaleQuantityF2F3.lblInv.Tag = 0
                End If
            End If

        End If
        ' This setting comes from GetParameter2DataTable, which returns DataRow objects, and only
        ' the first returned row is checked. An exact 1 sets the global to 1, and any other value
        ' sets 0. An empty result leaves showSalesManAlways unchanged.
        Dim dcShwSalesMan() As DataRow = GetParameter2DataTable("fieldname1='ShowSalesManAlways'", False, 0, False)
        If dcShwSalesMan.Length > 0 Then
            If dcShwSalesMan(0)("fieldvalue1") = 1 Then
                showSalesManAlways = 1
            Else
                showSalesManAlways = 0
            End If
        End If

        ' The filter already requires FieldValue1=1, so any returned row means the flag is on and
        ' the export-print box is dropped from the tab order. Nothing here ever turns TabStop back
        ' on.
        Dim dcCursorDoNotStopOnExpPrint() As DataRow = GetParameter2DataTable("fieldname1='CursorDoNotStopOnExpPrint' and FieldValue1=1", False, 0, False)
        If dcCursorDoNotStopOnExpPrint.Length > 0 Then
            asFrm.txtExpPrint.TabStop = False
        End If

    End Function

End Module
