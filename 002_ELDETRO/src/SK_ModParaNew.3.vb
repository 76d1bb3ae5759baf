' Loads the saved settings held in the Parameter2 table onto the controls of Sk_FrmParaNew, one
' setting after another, and writes nothing back to the database. Each setting is a row found by
' its upper-cased fieldName1 key. Every block except the last runs its query through
' KbModCommonForAll.pmsFillDataTable with pms.ADOStrcnn. It then turns the result into a checkbox
' state, a text box value or a combo caption or index. Most blocks give their control a fixed
' default when no row is found; a few leave the text box untouched for some codes. The last block
' reads a single value through its own OleDb connection kept in the shared pms.scon and closes it
' at the end.
Partial Module SK_ModParaNew

    Public Sub ReadParameter2_Net()

        Dim I As Integer
        ' Every query reads the same Parameter2 table; only the fieldName1 key and, for on/off
        ' settings, the required FieldValue1 change from block to block.
        Dim strsql As String = String.Empty

        ' DT is replaced by each fill call's result, so the New DataTable lines between blocks
        ' never carry rows from one setting into the next.
        Dim DT As New DataTable


        ' On/off pattern: the value test sits in the WHERE clause, so any returned row means the
        ' option is on. A row holding 0 or 2, or no row at all, gives an empty result and leaves
        ' the box unchecked. Duplicate rows for the key still count as on.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWADMINAPP' And FieldValue1=1"

        ' pmsFillDataTable takes the query text and the connection string in pms.ADOStrcnn and
        ' returns a DataTable; only its Rows collection is used here.
        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        ' Any count above zero ticks the box, so one matching row and several matching rows give
        ' the same result.
        If I > 0 Then
            Sk_FrmParaNew.ChkAllowedAddMinApp.Checked = True
        Else
            ' Clearing the box explicitly matters: without this branch a tick left from an earlier
            ' load of the form would survive when the setting is off.
            Sk_FrmParaNew.ChkAllowedAddMinApp.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWAPP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkAllowOrderApp.Checked = True
        Else
            Sk_FrmParaNew.ChkAllowOrderApp.Checked = False
        End If


        DT = New DataTable

        ' Same presence rule for the e-commerce option: only a stored 1 ticks ChkAllowECom.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWECOM' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkAllowECom.Checked = True
        Else
            Sk_FrmParaNew.ChkAllowECom.Checked = False
        End If

        DT = New DataTable

        ' Value pattern: this query has no value filter, so the first row for the key is read
        ' whatever it holds.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='AUTOSYNCTIME'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Val reads the leading number of the FieldValue1 text: "15" and "15 min" both give
            ' 15, and an empty or non-numeric value gives 0. So the box shows "0", not blank, when
            ' a row exists without a number; the Double result is converted to text for display.
            Sk_FrmParaNew.TxtAutosyncTime.Text = Val(DT.Rows(0).Item("FieldValue1").ToString)


        Else
            ' Without a row the box is left empty rather than 0, so a blank box and a stored zero
            ' remain distinguishable on screen.
            Sk_FrmParaNew.TxtAutosyncTime.Text = ""
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMULTIWINDOW' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseMultiWindow.Checked = True
        Else
            Sk_FrmParaNew.ChkUseMultiWindow.Checked = False
        End If


        DT = New DataTable

        ' The messaging flags below (SMS, mail, internal mail) are independent rows, so any
        ' combination of them can be on at once.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USESMS' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseSms.Checked = True
        Else
            Sk_FrmParaNew.ChkUseSms.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMAIL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseMail.Checked = True
        Else
            Sk_FrmParaNew.ChkUseMail.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEIEMAIL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseIeMail.Checked = True
        Else
            Sk_FrmParaNew.ChkUseIeMail.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWSALEOTHERINFO' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowSaleOtherInfo.Checked = True
        Else
            Sk_FrmParaNew.ChkShowSaleOtherInfo.Checked = False
        End If


        DT = New DataTable

        ' This setting takes its number from the FiledValue2 column, spelled as the table has it,
        ' not from FieldValue1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='FREQUENTMENUMAX'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Val keeps the number only: a stored "25" shows as "25" and an empty FiledValue2
            ' shows as "0".
            Sk_FrmParaNew.TxtFrequentMenuMax.Text = Val(DT.Rows(0).Item("FiledValue2").ToString)


        Else
            ' A missing row fills in 10; the Integer becomes the text "10" through the implicit
            ' conversion to Text.
            Sk_FrmParaNew.TxtFrequentMenuMax.Text = 10
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PARTYNAMELENGTH'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' The checkbox and the length come from the same row. FieldValue1 equal to 1 ticks the
            ' box, and Val makes "1" and "1.0" count alike; any other value leaves it unticked.
            If Val(DT.Rows(0).Item("FieldValue1").ToString) = 1 Then
                Sk_FrmParaNew.ChkPartyNameLength.Checked = True
                ' FiledValue2 is passed without Val, so the stored text is shown exactly as saved,
                ' whether or not the option is on.
                Sk_FrmParaNew.TxtPartyNameLength.Text = DT.Rows(0).Item("FiledValue2")
            Else
                Sk_FrmParaNew.ChkPartyNameLength.Checked = False
                ' The length is still loaded when the option is off, so turning the checkbox back
                ' on shows the previously stored number.
                Sk_FrmParaNew.TxtPartyNameLength.Text = DT.Rows(0).Item("FiledValue2")
            End If


        Else
            ' No row clears both the tick and the length, so the form shows the option as unset.
            Sk_FrmParaNew.ChkPartyNameLength.Checked = False
            Sk_FrmParaNew.TxtPartyNameLength.Text = ""
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKMAXINVOFPARTY'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Combo pattern: the numeric code in FieldValue1 becomes the caption the combo shows.
            ' Assigning Val's Double to an Integer rounds to the nearest whole number, halves
            ' going to the even neighbour, so "1.4" gives 1 and "2.5" gives 2.
            Dim t As Integer = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Codes 1 and 2 select the two alert modes; 0, negative codes and anything above 2
            ' fall through to No Restriction, the same caption used when no row exists.
            If t = 1 Then
                Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text = "After Alert Message"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text = "Alert Message And Stop"
            Else
                Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text = "No Restriction"
            End If
            ' The invoice limit in FiledValue2 is loaded in every mode, including No Restriction,
            ' and is shown unchanged as stored.
            Sk_FrmParaNew.TxtCheckMaxInvOfParty.Text = DT.Rows(0).Item("FiledValue2")

        Else
            Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text = "No Restriction"
            ' No row: the mode is No Restriction and the limit shows 0, the Integer converted to
            ' "0".
            Sk_FrmParaNew.TxtCheckMaxInvOfParty.Text = 0
        End If

        DT = New DataTable

        ' This flag is matched on -1 rather than 1, so a row storing 1 leaves the box unchecked
        ' and only -1 ticks it.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SCHEME' And FieldValue1=-1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkScheme.Checked = True
        Else
            Sk_FrmParaNew.ChkScheme.Checked = False
        End If

        DT = New DataTable

        ' Value pattern again, read through Val, with an empty box as the default when no row
        ' exists.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTCOLUMNSIZE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.TxtProductColumnSize.Text = Val(DT.Rows(0).Item("FieldValue1").ToString)


        Else
            Sk_FrmParaNew.TxtProductColumnSize.Text = ""
        End If
        DT = New DataTable

        ' Presence rule: ChkShowCompanyWiseProduct reflects whether a row with FieldValue1 = 1
        ' exists for this key.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWCOMPANYWISEPRODUCT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowCompanyWiseProduct.Checked = True
        Else
            Sk_FrmParaNew.ChkShowCompanyWiseProduct.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKBATCHPURDATE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            ' The code is rounded to an Integer before comparison, so "2" and "2.0" both select
            ' the second caption.
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 alerts and allows, 2 alerts and blocks; e.g. a stored 3 shows No Restriction, the
            ' same as no row.
            If t = 1 Then
                Sk_FrmParaNew.CmbCheckBatchPurDate.Text = "Alert Message And Allow"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbCheckBatchPurDate.Text = "Alert Message But Not Allow"
            Else
                Sk_FrmParaNew.CmbCheckBatchPurDate.Text = "No Restriction"
            End If


        Else
            ' A missing row gives the same caption as code 0, so the combo never stays on a value
            ' from an earlier load.
            Sk_FrmParaNew.CmbCheckBatchPurDate.Text = "No Restriction"

        End If



        DT = New DataTable

        ' The next three flags each use the 1-only presence rule, one row per key.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPRODSEARCHOPT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowProdSearchOpt.Checked = True
        Else
            Sk_FrmParaNew.ChkShowProdSearchOpt.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWREALTIMESTOCK' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowRealTimeStock.Checked = True
        Else
            Sk_FrmParaNew.ChkShowRealTimeStock.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='UPDATEPACKCONVERSION' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUpdatepackconversion.Checked = True
        Else
            Sk_FrmParaNew.ChkUpdatepackconversion.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='QTYDETAILONF2'"

        ' Index pattern: unlike the other combos, this one is set by position, not by caption.
        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Codes 1, 2 and 3 select the item at that same position. Setting SelectedIndex past
            ' the last item raises an exception, so the combo needs at least four items for code 3
            ' to load.
            If t = 1 Then
                Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex = 1
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex = 2
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex = 3
            Else
                ' Any other code, such as 0, 4 or -1, selects the first item, and so does a
                ' missing row below.
                Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex = 0
            End If


        Else
            Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex = 0

        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKSALEFREEQTY'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Same three-way mapping as the batch purchase date check: 1 allows after an alert, 2
            ' alerts and refuses, anything else has no restriction.
            If t = 1 Then
                Sk_FrmParaNew.CmbCheckSaleFreeQty.Text = "Alert Message And Allow"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbCheckSaleFreeQty.Text = "Alert Message But Not Allow"
            Else
                Sk_FrmParaNew.CmbCheckSaleFreeQty.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbCheckSaleFreeQty.Text = "No Restriction"
        End If

        DT = New DataTable

        ' Presence rule for the final stock delete option; a row holding 0 leaves it unchecked,
        ' the same as no row.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='FINALSTOCKDELETE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkFinalStockDelete.Checked = True
        Else
            Sk_FrmParaNew.ChkFinalStockDelete.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEFROMSHOP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkSaleFromShop.Checked = True
        Else
            Sk_FrmParaNew.ChkSaleFromShop.Checked = False
        End If
        DT = New DataTable

        ' Ticked only when the date-format row stores 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEEXPDATEINDMY' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseExpDateInDMY.Checked = True
        Else
            Sk_FrmParaNew.ChkUseExpDateInDMY.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PMSAPPSRATECHANGE'"

        ' No value filter in this query, so the signed code decides the caption.
        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' The codes are signed here: 1 gives the increase caption and -1 the decrease caption;
            ' 0, 2 or any other value gives Default. For example, "-1.2" rounds to -1 and shows
            ' Rate Decrease.
            If t = 1 Then
                Sk_FrmParaNew.CmbPmsAppSRateChange.Text = "For Rate Increase"
            ElseIf t = -1 Then
                Sk_FrmParaNew.CmbPmsAppSRateChange.Text = "Rate Decrease"
            Else
                Sk_FrmParaNew.CmbPmsAppSRateChange.Text = "Default"
            End If


        Else
            ' Default is also the caption when no row exists, matching code 0.
            Sk_FrmParaNew.CmbPmsAppSRateChange.Text = "Default"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='HIDEINVTIME' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkHideInvTime.Checked = True
        Else
            Sk_FrmParaNew.ChkHideInvTime.Checked = False
        End If

        DT = New DataTable

        ' Presence rule: ChkOpenOrderIfStockNill is ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='OPENORDERIFSTOCKNILL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkOpenOrderIfStockNill.Checked = True
        Else
            Sk_FrmParaNew.ChkOpenOrderIfStockNill.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPAREMRPNETRATE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Same captions as the batch purchase date and free quantity checks, so those combos
            ' must list these exact strings for the caption to match an item.
            If t = 1 Then
                Sk_FrmParaNew.CmbCompareMrpNetRate.Text = "Alert Message And Allow"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbCompareMrpNetRate.Text = "Alert Message But Not Allow"
            Else
                Sk_FrmParaNew.CmbCompareMrpNetRate.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbCompareMrpNetRate.Text = "No Restriction"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CREATEPRODIFNOTEXIST' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCreateProdIfNotExist.Checked = True
        Else
            Sk_FrmParaNew.ChkCreateProdIfNotExist.Checked = False
        End If

        DT = New DataTable

        ' The following flags (tax plan, gross and quantity options) each follow the 1-only
        ' presence rule.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHWISETAXPLAN' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkBatchWiseTaxplan.Checked = True
        Else
            Sk_FrmParaNew.ChkBatchWiseTaxplan.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='GROUPWISEGROSS' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkGroupWiseGross.Checked = True
        Else
            Sk_FrmParaNew.ChkGroupWiseGross.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='MONTHWISEQTY' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkMonthWiseQty.Checked = True
        Else
            Sk_FrmParaNew.ChkMonthWiseQty.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='NOTSTOPONINVDATE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkNotStopOnInvDate.Checked = True
        Else
            Sk_FrmParaNew.ChkNotStopOnInvDate.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='LASTINVGROSS'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            ' The code selects how the last invoices are shown; unlike most combos, the fallback
            ' caption here is Lock All Record, not a no-restriction option.
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 limits the view to the last three invoices and 2 makes it per login; 0, 3 or a
            ' missing row all give Lock All Record.
            If t = 1 Then
                Sk_FrmParaNew.CmbLastInvGross.Text = "Show Only Last 3 Invoice"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbLastInvGross.Text = "Show Login Wise Last Invoice"
            Else
                Sk_FrmParaNew.CmbLastInvGross.Text = "Lock All Record"
            End If


        Else
            Sk_FrmParaNew.CmbLastInvGross.Text = "Lock All Record"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWORDSHIFT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowOrdShift.Checked = True
        Else
            Sk_FrmParaNew.ChkShowOrdShift.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMONTHLYGROSS'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 allows after a message and 2 blocks billing; every other code, and a missing row,
            ' shows No Restriction.
            If t = 1 Then
                Sk_FrmParaNew.CmbUseMonthlyGross.Text = "Allow After Message"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbUseMonthlyGross.Text = "Restrict With No Billing"
            Else
                Sk_FrmParaNew.CmbUseMonthlyGross.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbUseMonthlyGross.Text = "No Restriction"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWALLORDERINSALE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowAllOrderInSale.Checked = True
        Else
            Sk_FrmParaNew.ChkShowAllOrderInSale.Checked = False
        End If
        DT = New DataTable

        ' Ticked only when the sale party-message row stores 1; the packing, transfer-out,
        ' purchase, transfer-in, credit and debit message flags further down are separate rows
        ' read the same way.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALESHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkSaleShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkSaleShowPartyMessage.Checked = False
        End If
        DT = New DataTable

        ' Presence rule: ChkBlockInvoiceIfNoVatFound is ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='BLOCKINVOICEIFNOVATFOUND' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkBlockInvoiceIfNoVatFound.Checked = True
        Else
            Sk_FrmParaNew.ChkBlockInvoiceIfNoVatFound.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPENDINGORDER'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Four outcomes: 1 pending orders, 2 pending packing slips, 3 both; e.g. a stored 4
            ' shows No Restriction.
            If t = 1 Then
                Sk_FrmParaNew.CmbShowPendingOrder.Text = "Show Only Pending Order"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbShowPendingOrder.Text = "Show Only Pending Packing Slip"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbShowPendingOrder.Text = "Show Pending Order And Packing Slip"
            Else
                Sk_FrmParaNew.CmbShowPendingOrder.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbShowPendingOrder.Text = "No Restriction"
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEFORMSTYLE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            ' The rounded code picks the sale form style; the Sale caption covers code 0, unknown
            ' codes and a missing row.
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 selects Quick Sale and 2 selects Both; a stored 5, for example, shows Sale.
            If t = 1 Then
                Sk_FrmParaNew.cmbSaleFormStyle.Text = "Quick Sale"
            ElseIf t = 2 Then
                Sk_FrmParaNew.cmbSaleFormStyle.Text = "Both"
            Else
                Sk_FrmParaNew.cmbSaleFormStyle.Text = "Sale"
            End If


        Else
            Sk_FrmParaNew.cmbSaleFormStyle.Text = "Sale"
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='NOMISSINGINVONCLIENT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkNoMissingInvonClient.Checked = True
        Else
            Sk_FrmParaNew.ChkNoMissingInvonClient.Checked = False
        End If


        DT = New DataTable

        ' Presence rule for raising a journal entry on sale.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='RAISEJOURNALINSALE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkRaiseJournalInSale.Checked = True
        Else
            Sk_FrmParaNew.ChkRaiseJournalInSale.Checked = False
        End If


        DT = New DataTable

        ' Text setting: only FiledValue2 is used, and FieldValue1 plays no part.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='OPRPARTY'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' The party text is shown as stored, without Val, so names or codes with letters keep
            ' their form.
            Sk_FrmParaNew.txtOprParty.Text = DT.Rows(0).Item("FiledValue2")
        Else
            ' No row empties the box.
            Sk_FrmParaNew.txtOprParty.Text = ""
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPENDINGQUOTATION' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowPendingQuotation.Checked = True
        Else
            Sk_FrmParaNew.ChkShowPendingQuotation.Checked = False
        End If


        DT = New DataTable

        ' Presence rule for the packing display in the sale screen.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPACKINSALECTRLE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowPackinSaleCtrlE.Checked = True
        Else
            Sk_FrmParaNew.ChkShowPackinSaleCtrlE.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ASKFOREMPTYHSN'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            ' The HSN handling level is read as a rounded Integer code.
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Three increasing levels: 1 warns, 2 asks the user, 3 blocks; 0, any other code or no
            ' row means HSN is not validated.
            If t = 1 Then
                Sk_FrmParaNew.CmbAskForEmptyHSN.Text = "Warning On Blank HSN"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbAskForEmptyHSN.Text = "Confirmation From User On Blank HSN"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbAskForEmptyHSN.Text = "Restriction On Blank HSN"
            Else
                Sk_FrmParaNew.CmbAskForEmptyHSN.Text = "No Validation Of HSN"
            End If
        Else
            Sk_FrmParaNew.CmbAskForEmptyHSN.Text = "No Validation Of HSN"
        End If

        DT = New DataTable

        ' Matched on 2, not 1: a row storing 1 leaves ChkBaseRateOnTaxChange unchecked, and only a
        ' stored 2 ticks it.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='BASERATEONTAXCHANGE' And FieldValue1=2"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkBaseRateOnTaxChange.Checked = True
        Else
            Sk_FrmParaNew.ChkBaseRateOnTaxChange.Checked = False
        End If
        DT = New DataTable

        ' The sale stop checks on amount and discount are separate rows, each ticked only by a
        ' stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONSALEAMOUNT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkStopOnSaleAmount.Checked = True
        Else
            Sk_FrmParaNew.ChkStopOnSaleAmount.Checked = False
        End If

        DT = New DataTable
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONDISCOUNT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkStopOnDiscount.Checked = True
        Else
            Sk_FrmParaNew.ChkStopOnDiscount.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DisplayAlertForHsnSac' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkDisplayAlertForHsnSac.Checked = True
        Else
            Sk_FrmParaNew.ChkDisplayAlertForHsnSac.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEAUTOUPDATERATE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 updates the batch rate, 2 the product master, 3 several tables; 0, any other code
            ' or no row gives No Activity.
            If t = 1 Then
                Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text = "Update Rate To Batch Wise"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text = "Update Rate To Product Master"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text = "Update Rate To Table (Stock, Opening Stock, Product)"
            Else
                Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text = "No Activity"
            End If


        Else
            Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text = "No Activity"
        End If

        DT = New DataTable

        ' Presence rule for the sale MRP stop.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEMRPSTOP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkSaleMrpStop.Checked = True
        Else
            Sk_FrmParaNew.ChkSaleMrpStop.Checked = False
        End If

        ' This query is not preceded by a New DataTable line; DT is simply replaced by the table
        ' the fill call returns, so rows from the previous block are not reused.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHTOPRINTMDISC' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkBatchToPrintMDisc.Checked = True
        Else
            Sk_FrmParaNew.ChkBatchToPrintMDisc.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONRATE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkStopOnRate.Checked = True
        Else
            Sk_FrmParaNew.ChkStopOnRate.Checked = False
        End If

        DT = New DataTable

        ' Presence rule for the margin-on-sale-value option.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='MARGINEONSALEVALUE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkMargineOnSaleValue.Checked = True
        Else
            Sk_FrmParaNew.ChkMargineOnSaleValue.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEMRPLOCK'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 restricts managers and operators, 2 restricts every user; other codes and no row
            ' mean No Restriction. The packing and transfer-out MRP locks below use the same three
            ' captions.
            If t = 1 Then
                Sk_FrmParaNew.CmbSaleMrpLock.Text = "Restriction For Manager/Operator"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbSaleMrpLock.Text = "Restriction For All User"
            Else
                Sk_FrmParaNew.CmbSaleMrpLock.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbSaleMrpLock.Text = "No Restriction"
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWCREDITPROD'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Four source choices: 1 sale returns, 2 credit notes, 3 both, 4 replace-in entries;
            ' e.g. 0 or 5 shows No Restriction.
            If t = 1 Then
                Sk_FrmParaNew.CmbShowCreditProd.Text = "Show Records From SaleReturn(F5)"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbShowCreditProd.Text = "Show Records From Credit Note"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbShowCreditProd.Text = "Show Records From SaleReturn(F5) And Credit Note"
            ElseIf t = 4 Then
                Sk_FrmParaNew.CmbShowCreditProd.Text = "Show Records From Replace In"
            Else
                Sk_FrmParaNew.CmbShowCreditProd.Text = "No Restriction"
            End If
        Else
            Sk_FrmParaNew.CmbShowCreditProd.Text = "No Restriction"
        End If

        DT = New DataTable

        ' Presence rule: ChkNoFreeIfSchemeDelete is ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='NOFREEIFSCHEMEDELETE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkNoFreeIfSchemeDelete.Checked = True
        Else
            Sk_FrmParaNew.ChkNoFreeIfSchemeDelete.Checked = False
        End If
        DT = New DataTable

        ' Presence rule for the app character check.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKAPPCHAR' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCheckAppChar.Checked = True
        Else
            Sk_FrmParaNew.ChkCheckAppChar.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkPackShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkPackShowPartyMessage.Checked = False
        End If

        DT = New DataTable

        ' Packing flags: the MRP stop is a simple 1-only presence test, while the MRP lock that
        ' follows is a coded combo.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKMRPSTOP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkPackMrpStop.Checked = True
        Else
            Sk_FrmParaNew.ChkPackMrpStop.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKMRPLOCK'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Same mapping as the sale MRP lock: 1 managers and operators, 2 all users, otherwise
            ' No Restriction.
            If t = 1 Then
                Sk_FrmParaNew.CmbPackMrplock.Text = "Restriction For Manager/Operator"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbPackMrplock.Text = "Restriction For All User"
            Else
                Sk_FrmParaNew.CmbPackMrplock.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbPackMrplock.Text = "No Restriction"
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkToutShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkToutShowPartyMessage.Checked = False
        End If

        DT = New DataTable

        ' The transfer-out flags below (date stop, journal, discount stop, MRP stop) are separate
        ' rows, each ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTSTOPONDATE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkToutStopOnDate.Checked = True
        Else
            Sk_FrmParaNew.ChkToutStopOnDate.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='RAISEJOURNALINTOUT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkRaiseJournalInTout.Checked = True
        Else
            Sk_FrmParaNew.ChkRaiseJournalInTout.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONRSDISINTOUT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkStopOnRsDisInTout.Checked = True
        Else
            Sk_FrmParaNew.ChkStopOnRsDisInTout.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTMRPSTOP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkToutMrpStop.Checked = True
        Else
            Sk_FrmParaNew.ChkToutMrpStop.Checked = False
        End If
        DT = New DataTable

        ' Like the scheme flag, this one is matched on -1, so a stored 1 leaves ChkExpToPrint
        ' unchecked.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='EXPTOPRINT' And FieldValue1=-1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkExpToPrint.Checked = True
        Else
            Sk_FrmParaNew.ChkExpToPrint.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTMRPLOCK'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Transfer-out MRP lock, mapped exactly like the sale and packing locks.
            If t = 1 Then
                Sk_FrmParaNew.cmbToutMrpLock.Text = "Restriction For Manager/Operator"
            ElseIf t = 2 Then
                Sk_FrmParaNew.cmbToutMrpLock.Text = "Restriction For All User"
            Else
                Sk_FrmParaNew.cmbToutMrpLock.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.cmbToutMrpLock.Text = "No Restriction"
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PURSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkPurShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkPurShowPartyMessage.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTCASHCREDITPUR'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Only code 2 means credit; 0, 1, 3 or a missing row all show Activate Cash, so cash
            ' is the default mode.
            If t = 2 Then
                Sk_FrmParaNew.CmbDefaultCashCreditPur.Text = "Activate Credit"
            Else
                Sk_FrmParaNew.CmbDefaultCashCreditPur.Text = "Activate Cash"
            End If


        Else
            Sk_FrmParaNew.CmbDefaultCashCreditPur.Text = "Activate Cash"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='LOCKINVNOPUR'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 1 locks purchase invoice numbers, 2 transfer-in numbers, 3 both; any other code or
            ' no row gives No Activity.
            If t = 1 Then
                Sk_FrmParaNew.CmbLockInvnoPur.Text = "Lock Invoice No In Purchase"
            ElseIf t = 2 Then
                Sk_FrmParaNew.CmbLockInvnoPur.Text = "Lock Invoice No In TransferIn"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbLockInvnoPur.Text = "Lock Invoice Both"
            Else
                Sk_FrmParaNew.CmbLockInvnoPur.Text = "No Activity"
            End If


        Else
            Sk_FrmParaNew.CmbLockInvnoPur.Text = "No Activity"
        End If

        DT = New DataTable

        ' The row is fetched only when FieldValue1 is 1, so the text below is loaded only while
        ' the option is on.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWADJ' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowAdj.Checked = True
            ' The number comes from a third column, FIELDVALUE3, shown as stored without Val.
            Sk_FrmParaNew.TxtShowAdj.Text = DT.Rows(0).Item("FIELDVALUE3")
        Else
            Sk_FrmParaNew.ChkShowAdj.Checked = False
            ' With the option off or no row, the box shows 1 even if a different number is stored,
            ' because the filtered query returned nothing to read.
            Sk_FrmParaNew.TxtShowAdj.Text = 1
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='Mfg' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkMfg.Checked = True
        Else
            Sk_FrmParaNew.ChkMfg.Checked = False
        End If

        DT = New DataTable

        ' Presence rule for showing the manufacture date in purchase.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWMFGDATEPUR' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowMfgDatePur.Checked = True
        Else
            Sk_FrmParaNew.ChkShowMfgDatePur.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PURDISFORMAT'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' FieldValue1 equal to 1 ticks the box; the format text is then loaded from
            ' FiledValue2 whatever the flag, as with the party name length.
            If Val(DT.Rows(0).Item("FieldValue1").ToString) = 1 Then
                Sk_FrmParaNew.ChkPurDisFormat.Checked = True
            Else
                Sk_FrmParaNew.ChkPurDisFormat.Checked = False
            End If
            Sk_FrmParaNew.TxtPurDisFormat.Text = DT.Rows(0).Item("FiledValue2")

        Else
            Sk_FrmParaNew.ChkPurDisFormat.Checked = False
            ' No row clears both the tick and the format text.
            Sk_FrmParaNew.TxtPurDisFormat.Text = ""
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PURRATEDIFF' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkPurRateDiff.Checked = True
        Else
            Sk_FrmParaNew.ChkPurRateDiff.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DISTLOCKPUR'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            ' The number of purchase discounts is read as a rounded code.
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 2, 3 and 4 name the discount count directly; 1, 0, any other code or no row gives No
            ' Activation, so one discount is not a separate choice.
            If t = 2 Then
                Sk_FrmParaNew.Cmbdistlockpur.Text = "Use 2 Discount"
            ElseIf t = 3 Then
                Sk_FrmParaNew.Cmbdistlockpur.Text = "Use 3 Discount"
            ElseIf t = 4 Then
                Sk_FrmParaNew.Cmbdistlockpur.Text = "Use 4 Discount"
            Else
                Sk_FrmParaNew.Cmbdistlockpur.Text = "No Activation"
            End If


        Else
            Sk_FrmParaNew.Cmbdistlockpur.Text = "No Activation"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='MultiDiscConvCode'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 2, 3 and 4 pick the three alternatives; code 1, 0 and any other value show the
            ' Rupees/Quantity caption, which is also used when no row is found.
            If t = 2 Then
                Sk_FrmParaNew.CmbMultiDiscConvCode.Text = "Calculate Discount Rupees"
            ElseIf t = 3 Then
                Sk_FrmParaNew.CmbMultiDiscConvCode.Text = "Calculate Discount After Tax/Qty"
            ElseIf t = 4 Then
                Sk_FrmParaNew.CmbMultiDiscConvCode.Text = "Calculate Discount After Tax."
            Else
                Sk_FrmParaNew.CmbMultiDiscConvCode.Text = "Calculate Discount Rupees/Quantity"
            End If


        Else
            Sk_FrmParaNew.CmbMultiDiscConvCode.Text = "Calculate Discount Rupees/Quantity"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DIRECTORINDIRECTLBCHARGE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Both labour charges come from one row: the direct charge is FieldValue1 run through
            ' Val, so "12.5x" shows 12.5 and an empty value shows 0.
            Sk_FrmParaNew.txtDirectLabourCharge.Text = Val(DT.Rows(0).Item("FieldValue1"))
            ' The indirect charge is FiledValue2 shown as stored, without Val.
            Sk_FrmParaNew.txtInDirectLabourCharge.Text = DT.Rows(0).Item("FiledValue2")
        Else
            ' No row clears both boxes rather than putting in 0.
            Sk_FrmParaNew.txtDirectLabourCharge.Text = ""
            Sk_FrmParaNew.txtInDirectLabourCharge.Text = ""
        End If


        DT = New DataTable

        ' Transfer-in flags start here and mirror the purchase ones.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TINSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkTinShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkTinShowPartyMessage.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTCASHCREDITTIN'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Same rule as the purchase default: only 2 gives credit, everything else gives cash.
            If t = 2 Then
                Sk_FrmParaNew.CmbDefaultCashCreditTin.Text = "Activate Credit"
            Else
                Sk_FrmParaNew.CmbDefaultCashCreditTin.Text = "Activate Cash"
            End If


        Else
            Sk_FrmParaNew.CmbDefaultCashCreditTin.Text = "Activate Cash"
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TINDISFORMAT'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Same pairing as the purchase discount format: the tick from FieldValue1 = 1, the
            ' text from FiledValue2 in both cases.
            If Val(DT.Rows(0).Item("FieldValue1").ToString) = 1 Then
                Sk_FrmParaNew.ChkTinDisFormat.Checked = True
            Else
                Sk_FrmParaNew.ChkTinDisFormat.Checked = False
            End If
            Sk_FrmParaNew.TxtTinDisFormat.Text = DT.Rows(0).Item("FiledValue2")

        Else
            Sk_FrmParaNew.ChkTinDisFormat.Checked = False
            Sk_FrmParaNew.TxtTinDisFormat.Text = ""
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTPRINTSET'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' The print set number goes through Val, so a missing number in an existing row shows
            ' 0, the same as no row.
            Sk_FrmParaNew.TxtDefaultPrintSet.Text = Val(DT.Rows(0).Item("FieldValue1").ToString)
        Else
            Sk_FrmParaNew.TxtDefaultPrintSet.Text = 0
        End If

        DT = New DataTable

        ' Presence rule for exporting to Excel with company information.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='EXPORTTOEXCELWITHCOMPANYINFO' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkExportToExcelWithCompanyInfo.Checked = True
        Else
            Sk_FrmParaNew.ChkExportToExcelWithCompanyInfo.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTBATCHSIZE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' The default batch size goes through Val; a stored "100" shows 100 and no row shows
            ' 0.
            Sk_FrmParaNew.TxtDefaultBatchSize.Text = Val(DT.Rows(0).Item("FieldValue1").ToString)
        Else
            Sk_FrmParaNew.TxtDefaultBatchSize.Text = 0
        End If
        DT = New DataTable

        ' The adjustment and journal flags below are separate rows, each ticked only by a stored
        ' 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWADJBILLSALESWISE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowAdjBillSalesWise.Checked = True
        Else
            Sk_FrmParaNew.ChkShowAdjBillSalesWise.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='RESTRICTMONEYWITHOUTADJ' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkRestrictMoneyWithOutAdj.Checked = True
        Else
            Sk_FrmParaNew.ChkRestrictMoneyWithOutAdj.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USETIMEMRT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseTimeMrt.Checked = True
        Else
            Sk_FrmParaNew.ChkUseTimeMrt.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPREVADJJOURNAL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowPrevAdjJournal.Checked = True
        Else
            Sk_FrmParaNew.ChkShowPrevAdjJournal.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DLNOCHECKING'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' The order of tests doesn't matter as the codes are exclusive: 2 blocks without a DL
            ' number, 1 allows after a message, anything else has no restriction.
            If t = 2 Then
                Sk_FrmParaNew.CmbDlNoChecking.Text = "Restrict With DL Number"
            ElseIf t = 1 Then
                Sk_FrmParaNew.CmbDlNoChecking.Text = "Allow After Message"
            Else
                Sk_FrmParaNew.CmbDlNoChecking.Text = "No Restriction"
            End If
        Else
            Sk_FrmParaNew.CmbDlNoChecking.Text = "No Restriction"
        End If
        DT = New DataTable

        ' This query looks for an explicit 0, not 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='GSTCREDITLESSREGPARTY' And FieldValue1=0"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Inverted rule: a stored 0 unticks the box, and any other value, or no row at all,
            ' leaves it ticked, so on is the default. For example, a fresh table with no such row
            ' shows it ticked.
            Sk_FrmParaNew.Chkgstcreditlessregparty.Checked = False
        Else
            Sk_FrmParaNew.Chkgstcreditlessregparty.Checked = True
        End If


        DT = New DataTable

        ' The unregistered-party counterpart uses the normal rule: ticked only by a stored 1,
        ' unticked when no row exists.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='GSTCREDITLESSUNREGPARTY' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.Chkgstcreditlessunregparty.Checked = True
        Else
            Sk_FrmParaNew.Chkgstcreditlessunregparty.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='AUTOOLDCOLLECTION' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkAutoOldCollection.Checked = True
        Else
            Sk_FrmParaNew.ChkAutoOldCollection.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CREDITSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCreditShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkCreditShowPartyMessage.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DEBITSHOWPARTYMESSAGE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkDebitShowPartyMessage.Checked = True
        Else
            Sk_FrmParaNew.ChkDebitShowPartyMessage.Checked = False
        End If
        DT = New DataTable

        ' Presence rule for the cash/sale-wise replacement in/out option.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CSWISERPLINOUT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCsWiseRplInOut.Checked = True
        Else
            Sk_FrmParaNew.ChkCsWiseRplInOut.Checked = False
        End If
        DT = New DataTable

        ' The quotation flags below are separate rows, each ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWQUOTATIONSERIES' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowQuotationSeries.Checked = True
        Else
            Sk_FrmParaNew.ChkShowQuotationSeries.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='QUOTSOMEOPTIONHIDE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkQuotSomeOptionHide.Checked = True
        Else
            Sk_FrmParaNew.ChkQuotSomeOptionHide.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='STOCKUPDATEPREVYEAR' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkStockUpdatePrevYear.Checked = True
        Else
            Sk_FrmParaNew.ChkStockUpdatePrevYear.Checked = False
        End If
        DT = New DataTable

        ' Presence rule for the sale order name option.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEORDERFVNAME' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkSaleOrderFvName.Checked = True
        Else
            Sk_FrmParaNew.ChkSaleOrderFvName.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CLEARDUESINBILLCOL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkClearDuesInBillCol.Checked = True
        Else
            Sk_FrmParaNew.ChkClearDuesInBillCol.Checked = False
        End If
        DT = New DataTable

        ' Presence rule for the company order form style.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPANYORDERFORMSTYLE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCompanyOrderFormStyle.Checked = True
        Else
            Sk_FrmParaNew.ChkCompanyOrderFormStyle.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='TAXPLANSTYLE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkTaxplanStyle.Checked = True
        Else
            Sk_FrmParaNew.ChkTaxplanStyle.Checked = False
        End If

        DT = New DataTable

        ' Presence rule for manual entry of sale order numbers.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='MENUALENTSALEORDNO' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkMenualEntSaleOrdNo.Checked = True
        Else
            Sk_FrmParaNew.ChkMenualEntSaleOrdNo.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='MANUALORDERSTYLE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 2 alerts and refuses, 1 alerts and allows; these are the same captions used by the
            ' batch purchase date check.
            If t = 2 Then
                Sk_FrmParaNew.CmbManualOrderStyle.Text = "Alert Message But Not Allow"
            ElseIf t = 1 Then
                Sk_FrmParaNew.CmbManualOrderStyle.Text = "Alert Message And Allow"
            Else
                Sk_FrmParaNew.CmbManualOrderStyle.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbManualOrderStyle.Text = "No Restriction"
        End If

        DT = New DataTable

        ' The party-type and headquarters flags are ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ORDINPARTYTYPE' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkOrdInPartyType.Checked = True
        Else
            Sk_FrmParaNew.ChkOrdInPartyType.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='HEADQTRREQUIRED' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.CHKHEADQTRREQUIRED.Checked = True
        Else
            Sk_FrmParaNew.CHKHEADQTRREQUIRED.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWDUPBREAKEPROD'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 2 refuses duplicate products, 1 allows after a message; other codes and a missing
            ' row show No Restriction.
            If t = 2 Then
                Sk_FrmParaNew.CmbAllowDupBreakeProd.Text = "Restrict With No Duplicate Product"
            ElseIf t = 1 Then
                Sk_FrmParaNew.CmbAllowDupBreakeProd.Text = "Allow After Message"
            Else
                Sk_FrmParaNew.CmbAllowDupBreakeProd.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbAllowDupBreakeProd.Text = "No Restriction"
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWCHARGEWISETAX'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' 2 and 1 pick the discount-based and net-rate bases; any other code, or no row, uses
            ' the plain sale-rate caption. The combo items must match these strings exactly, as
            ' spelled here.
            If t = 2 Then
                Sk_FrmParaNew.CmbShowChargeWiseTax.Text = "SALERATE-DISC WISE TEX"
            ElseIf t = 1 Then
                Sk_FrmParaNew.CmbShowChargeWiseTax.Text = "NET RATE WISE TEX"
            Else
                Sk_FrmParaNew.CmbShowChargeWiseTax.Text = "SALERATE WISE TAX"
            End If


        Else
            Sk_FrmParaNew.CmbShowChargeWiseTax.Text = "SALERATE WISE TAX"
        End If
        DT = New DataTable

        ' Presence rule for locking batch and quantity.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHANDQTYLOCK' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkBatchAndQtyLock.Checked = True
        Else
            Sk_FrmParaNew.ChkBatchAndQtyLock.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USETAXBREAK' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.chkUseTaxBreak.Checked = True
        Else
            Sk_FrmParaNew.chkUseTaxBreak.Checked = False
        End If


        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTPNOSTYLE'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' The barcode style is read as a rounded code.
            If t = 3 Then
                Sk_FrmParaNew.CmbProductPnoStyle.Text = "Customised Auto Bar Code Generation"
                ' The customised pattern in FiledValue2 is loaded only for code 3.
                Sk_FrmParaNew.TxtProductPnoStyle.Text = DT.Rows(0).Item("FiledValue2")
            ElseIf t = 2 Then
                ' Codes 2, 1 and others set only the caption, so TxtProductPnoStyle keeps whatever
                ' it already showed.
                Sk_FrmParaNew.CmbProductPnoStyle.Text = "Barcode Will Auto Generated"
            ElseIf t = 1 Then
                Sk_FrmParaNew.CmbProductPnoStyle.Text = "Entry Of Bar Code Is Compulsory"
            Else
                Sk_FrmParaNew.CmbProductPnoStyle.Text = "No Bar Activation"
            End If


        Else
            Sk_FrmParaNew.CmbProductPnoStyle.Text = "No Bar Activation"
            ' A missing row clears the pattern text, unlike the non-3 codes above.
            Sk_FrmParaNew.TxtProductPnoStyle.Text = ""
        End If
        DT = New DataTable

        ' Presence rule for quotations without a batch.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='QUOTATIONWITHOUTBATCH' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkQuotationWithOutBatch.Checked = True
        Else
            Sk_FrmParaNew.ChkQuotationWithOutBatch.Checked = False

        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKCREDITQTY'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Dim t As Integer
            t = Val(DT.Rows(0).Item("FieldValue1").ToString)

            ' Signed codes again: 2 only alerts and -1 restricts the return quantity; 1, 0 and any
            ' other value, like a missing row, mean No Restriction.
            If t = 2 Then
                Sk_FrmParaNew.CmbCheckCreditQty.Text = "Alert On Sales Return QTY As Per Sale"
            ElseIf t = -1 Then
                Sk_FrmParaNew.CmbCheckCreditQty.Text = "Restriction On Sales Return QTY As Per Sale"

            Else
                Sk_FrmParaNew.CmbCheckCreditQty.Text = "No Restriction"
            End If


        Else
            Sk_FrmParaNew.CmbCheckCreditQty.Text = "No Restriction"
        End If

        DT = New DataTable

        ' The scheme check and tax product flags below are each ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='OPENINGSCHEMECHECK' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkOpeningSchemeCheck.Checked = True
        Else
            Sk_FrmParaNew.ChkOpeningSchemeCheck.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='NOSTOPCURTINTOUTTAXPROD' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkNoStopCurTinToutTaxProd.Checked = True
        Else
            Sk_FrmParaNew.ChkNoStopCurTinToutTaxProd.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTWTCAPTION'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Same pairing as party name length: tick from FieldValue1 = 1, caption text from
            ' FiledValue2 in both branches.
            If Val(DT.Rows(0).Item("FieldValue1").ToString) = 1 Then
                Sk_FrmParaNew.ChkProductWtCaption.Checked = True
                Sk_FrmParaNew.TxtProductWtCaption.Text = DT.Rows(0).Item("FiledValue2")
            Else
                Sk_FrmParaNew.ChkProductWtCaption.Checked = False
                Sk_FrmParaNew.TxtProductWtCaption.Text = DT.Rows(0).Item("FiledValue2")
            End If


        Else
            Sk_FrmParaNew.ChkProductWtCaption.Checked = False
            ' No row clears both the tick and the caption.
            Sk_FrmParaNew.TxtProductWtCaption.Text = ""
        End If

        DT = New DataTable

        ' The weight and case format flags are separate rows, each ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTWTFORMAT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkProductWtFormat.Checked = True
        Else
            Sk_FrmParaNew.ChkProductWtFormat.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTCSFORMAT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkProductCsFormat.Checked = True
        Else
            Sk_FrmParaNew.ChkProductCsFormat.Checked = False
        End If

        DT = New DataTable

        ' The stock-entry flags below (existing batch, balance quantity, delete all) each use the
        ' 1-only presence rule.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='UPDATEEXISTBATCH' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUpdateExistBatch.Checked = True
        Else
            Sk_FrmParaNew.ChkUpdateExistBatch.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEBALANCEQTY' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUseBalanceQty.Checked = True
        Else
            Sk_FrmParaNew.ChkUseBalanceQty.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='DELETEALLSTOCKENTRY' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkDeleteAllStockEntry.Checked = True
        Else
            Sk_FrmParaNew.ChkDeleteAllStockEntry.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWSTOCKFLDFORECOM'"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            ' Same pairing again: the tick from FieldValue1 = 1, the stock field text from
            ' FiledValue2 whichever way the flag is set.
            If Val(DT.Rows(0).Item("FieldValue1").ToString) = 1 Then
                Sk_FrmParaNew.ChkShowStockFldForECom.Checked = True
                Sk_FrmParaNew.TxtShowStockFldForECom.Text = DT.Rows(0).Item("FiledValue2")
            Else
                Sk_FrmParaNew.ChkShowStockFldForECom.Checked = False
                Sk_FrmParaNew.TxtShowStockFldForECom.Text = DT.Rows(0).Item("FiledValue2")
            End If


        Else
            Sk_FrmParaNew.ChkShowStockFldForECom.Checked = False
            Sk_FrmParaNew.TxtShowStockFldForECom.Text = ""
        End If
        DT = New DataTable

        ' The remaining flags (expiry quantity, loose product, order batches, poldari, product
        ' detail) are separate rows, each ticked only by a stored 1.
        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='LESSQTYONBKGEXP' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkLessQtyOnBkgExp.Checked = True
        Else
            Sk_FrmParaNew.ChkLessQtyOnBkgExp.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='LOOSEPRODUCT' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkLooseProduct.Checked = True
        Else
            Sk_FrmParaNew.ChkLooseProduct.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEORDERBATCH' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkSaleOrderBatch.Checked = True
        Else
            Sk_FrmParaNew.ChkSaleOrderBatch.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='USEPOLDARI' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkUsePoldari.Checked = True
        Else
            Sk_FrmParaNew.ChkUsePoldari.Checked = False
        End If

        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPANYORDERBATCH' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkCompanyOrderBatch.Checked = True
        Else
            Sk_FrmParaNew.ChkCompanyOrderBatch.Checked = False
        End If
        DT = New DataTable

        strsql = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPRODUCTDETAIL' And FieldValue1=1"

        DT = KbModCommonForAll.pmsFillDataTable(strsql, pms.ADOStrcnn)
        I = DT.Rows.Count
        If I > 0 Then
            Sk_FrmParaNew.ChkShowProductDetail.Checked = True
        Else
            Sk_FrmParaNew.ChkShowProductDetail.Checked = False
        End If

        DT = New DataTable

        ' This setting selects only FieldValue1 and runs through its own OleDb command instead of
        ' pmsFillDataTable.
        strsql = "Select fieldValue1 From Parameter2 Where Ucase(fieldName1) ='CASHBILLINGDISABLEINSALETOUT'"
        ' A new connection on the same connection string replaces whatever pms.scon held, so other
        ' code reading pms.scon sees this connection afterwards.
        pms.scon = New OleDb.OleDbConnection(pms.ADOStrcnn)
        ' A freshly created connection starts closed, so this test always leads to Open here.
        If pms.scon.State = ConnectionState.Closed Then pms.scon.Open()
        Dim scmd As OleDb.OleDbCommand
        scmd = New OleDb.OleDbCommand(strsql, pms.scon)

        ' ExecuteScalar returns the first column of the first row; the value is converted
        ' implicitly to Integer, so a stored 2 gives I = 2.
        I = scmd.ExecuteScalar

        ' The stored code is used directly as the item position, so it must fall between -1 and
        ' the last index. For example, 0 selects the first item and 1 the second.
        Sk_FrmParaNew.CmbCashBillingDisable.SelectedIndex = I

        ' Closes the connection opened for this block; pms.scon keeps referring to the closed
        ' object after the method returns.
        pms.scon.Close()

    End Sub

End Module
