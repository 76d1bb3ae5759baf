' Holds invoice and sale-entry helpers that work on a form passed as a late-bound Object, reading
' through the DAO database db and the ADO connection G_Con. One function decides whether a tax
' invoice may go ahead, from a parameter flag and the bill series' invoice type. One routine hides
' or resizes a product's row in the dgMFP grid, using two private helpers to read a row's product
' code and to find a visible cell. The others derive a sale rate from a sale plan and stock row,
' or turn "quantity X factor" batch text into a rate or quantity. Every routine uses On Error
' Resume Next, so a failing statement is skipped rather than raised.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Module Module7
    ''' <summary>
    ''' Returns False only when the BLOCKINVOICEIFNOVATFOUND flag is on, the series exists, its
    ''' invoicetype is 1 and asVatNo is empty; every other path keeps the True set at entry.
    ''' </summary>
    Function asBlockTaxInvoice(ByRef asVatNo As String, ByRef asBillSeries As String) As Boolean
        On Error Resume Next
        asBlockTaxInvoice = True
        If Trim(asBillSeries) = "" Then
            asBlockTaxInvoice = True
            Exit Function
        End If
        Dim lb As Boolean
        Dim lk As Double
        Dim lf As String
        Dim lt As Access.Dao.Recordset
        Dim laRow As DataRow()
        lb = False
        ' Only the first matching parameter row is read; a fieldvalue1 of 0 leaves blocking off
        ' and any other value turns it on.
        laRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='BLOCKINVOICEIFNOVATFOUND'", False, 0, False)
        lk = laRow.Length
        If lk > 0 Then
            If laRow(0).Item("fieldvalue1") = 0 Then
                lb = False
            Else
                lb = True
            End If
        Else
            lb = False
        End If

        If lb Then
            ' Apostrophes are doubled so a series name such as O'Neil stays inside the SQL string
            ' literal.
            lf = "select * from billseries where seriesname='" & Replace(asBillSeries, "'", "''") & "'"
            lt = db.OpenRecordset(lf, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            lk = 0
            ' For a DAO dynaset, RecordCount counts the rows reached so far, so after opening it
            ' is nonzero whenever at least one series matches.
            lk = lt.RecordCount
            If lk > 0 Then
                If lt.Fields("invoicetype").Value = 1 Then
                    ' The VAT number is not trimmed, so "" blocks (False) while a single space
                    ' passes (True).
                    If asVatNo = "" Then
                        asBlockTaxInvoice = False
                    Else
                        asBlockTaxInvoice = True
                    End If
                Else
                    asBlockTaxInvoice = True
                End If
            End If
            lt.Close()
        Else
            asBlockTaxInvoice = True
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' WhatToDo 0 hides the first row whose product code equals ProductCode; any other value sets
    ''' that row's height to 17. A ProductCode of 0 does nothing, and Exit For stops after the first
    ''' match.
    ''' </summary>
    Public Sub asRemoveAddedProductsFromFrequentProduct(ByRef frm As Object, ByRef ProductCode As Integer,
                                                    ByRef WhatToDo As Integer)

        On Error Resume Next

        If ProductCode = 0 Then
            Exit Sub
        End If
        Dim lProdCodeFromGrid As Integer
        Dim lrs As New ADODB.Recordset
        Dim i As Integer
        Dim lVisibleCell As DataGridViewCell
        For i = 0 To frm.dgMFP.Rows.Count - 1
            lProdCodeFromGrid = asGetMfpProductCodeFromRow(frm.dgMFP, i)
            If lProdCodeFromGrid = ProductCode Then
                If WhatToDo = 0 Then
                    ' A DataGridView will not hide the row holding the current cell, so the
                    ' current cell moves first; if no other row is visible, the helper returns
                    ' Nothing and the current cell is cleared.
                    If (Not (frm.dgMFP.CurrentCell Is Nothing)) Then
                        If frm.dgMFP.CurrentCell.RowIndex = i Then
                            frm.dgMFP.CurrentCell = asGetNextVisibleMfpCell(frm.dgMFP, i)
                        End If
                    End If
                    frm.dgMFP.Rows(i).Visible = False
                    frm.dgMFP.Refresh()
                Else
                    frm.dgMFP.Rows(i).Height = 17
                End If
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reads the code from column DataGridViewTextBoxColumn1, else pno1, else column 0. Val turns
    ''' "12abc" into 12 and an empty or null cell into 0.
    ''' </summary>
    Private Function asGetMfpProductCodeFromRow(ByRef dgMFP As DataGridView,
                                            rowIndex As Integer) As Integer

        On Error Resume Next

        If dgMFP.Columns.Contains("DataGridViewTextBoxColumn1") Then
            Return Val(Convert.ToString(dgMFP.Rows(rowIndex).Cells("DataGridViewTextBoxColumn1").Value))
        End If

        If dgMFP.Columns.Contains("pno1") Then
            Return Val(Convert.ToString(dgMFP.Rows(rowIndex).Cells("pno1").Value))
        End If

        Return Val(Convert.ToString(dgMFP.Item(0, rowIndex).Value))

    End Function
    ''' <summary>
    ''' Searches below the row first, then above it, and returns the cell in column 1. Example:
    ''' hiding row 2 of rows 0–4 with row 3 hidden returns row 4's cell.
    ''' </summary>
    Private Function asGetNextVisibleMfpCell(ByRef dgMFP As DataGridView,
                                         rowIndexToHide As Integer) As DataGridViewCell

        On Error Resume Next

        Dim i As Integer
        For i = (rowIndexToHide + 1) To dgMFP.Rows.Count - 1
            If dgMFP.Rows(i).Visible = True Then
                Return dgMFP.Rows(i).Cells(1)
            End If
        Next
        For i = (rowIndexToHide - 1) To 0 Step -1
            If dgMFP.Rows(i).Visible = True Then
                Return dgMFP.Rows(i).Cells(1)
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' Reads the plan named in txtSalePlan, derives a base rate from the stock row for the current
    ''' product and batch, applies the plan's percentage and writes the result to Text8.
    ''' </summary>
    Public Sub asSetSalePlan(ByRef asFrm As Object)

        On Error Resume Next

        Dim asRate1 As Object
        Dim asRatetype As String
        Dim asStr As String
        Dim asTaxPlan As String
        Dim asTaxPlanErr As String
        Dim lRs As New ADODB.Recordset
        Dim lCount As Integer
        Dim asRateCal As String
        Dim asRatePer As Double
        If Trim(asFrm.txtSalePlan.Text) = "" Then
            Exit Sub

        End If
        asTaxPlanErr = ""
        asStr = "select * from saleplan where [name]='" & Replace(asFrm.txtSalePlan.Text, "'", "''") & "'"
        lRs.Open(asStr, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' A count of 0 means no plan has that name, so the form is left unchanged.
        lCount = lRs.RecordCount
        If lCount = 0 Then
            lRs.Close()
            Exit Sub
        End If
        asTaxPlanErr = IIf(IsDBNull(lRs.Fields("taxplan").Value), "", lRs.Fields("taxplan").Value)
        Dim asRateType2 As String

        asRateType2 = ""
        asRatetype = ""
        asRatePer = 0
        asRateType2 = lRs.Fields("Saleratetype").Value
        asRatetype = lRs.Fields("Saleratetypecal").Value
        ' An empty calculation sign is treated as a markup.
        If asRatetype = "" Then
            asRatetype = "+"
        End If
        asRatePer = lRs.Fields("saleratetypeper").Value

        Dim lRate As Double
        Dim lRate2 As Double
        Dim lRs2 As New ADODB.Recordset
        lRate = 0
        lRate2 = 0
        Dim lPRatewExcisenet As Double


        ' The product code comes from TextPrd.AccessibleDescription and the batch from the trimmed
        ' Text13.
        lRs2.Open("select NETRATE,ActualRate,PRateWExcise,purchaserate,excise,salerate from stock where (pno1=" & Val(asFrm.TextPrd.AccessibleDescription).ToString & " and batchno='" & Replace(LTrim(RTrim(asFrm.Text13.Text)), "'", "''") & "')", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        lPRatewExcisenet = lRs2.Fields("netrate").Value

        lRate2 = lRs2.Fields("salerate").Value

        ' PurRateStyle 2 or 3 prefers ActualRate, then PRateWExcise, then purchaserate plus
        ' excise; other styles skip ActualRate. A null excise counts as 0.
        If Mytable328.Fields("PurRateStyle").Value = 2 Or Mytable328.Fields("PurRateStyle").Value = 3 Then
            If lRs2.Fields("ActualRate").Value > 0 Then
                lRate = lRs2.Fields("actualrate").Value
            Else
                If lRs2.Fields("PRateWExcise").Value > 0 Then
                    lRate = lRs2.Fields("PRateWExcise").Value
                Else

                    lRate = (lRs2.Fields("purchaserate").Value + IIf(IsDBNull(lRs2.Fields("excise").Value), 0, lRs2.Fields("excise").Value))
                End If
            End If
        Else
            If lRs2.Fields("PRateWExcise").Value > 0 Then
                lRate = lRs2.Fields("PRateWExcise").Value
            Else

                lRate = (lRs2.Fields("purchaserate").Value + IIf(IsDBNull(lRs2.Fields("excise").Value), 0, lRs2.Fields("excise").Value))
            End If
        End If
        lRs2.Close()
        Dim asBaseRate As Double
        ' Any type other than the four named falls back to the stock sale rate, as SALERATE does.
        If asRateType2 = "PURCHASERATE" Then
            asBaseRate = lRate
        ElseIf asRateType2 = "PURCHASENET" Then
            asBaseRate = lPRatewExcisenet
        ElseIf asRateType2 = "MRP" Then
            asBaseRate = Val(asFrm.Text43.Text)
        ElseIf asRateType2 = "SALERATE" Then
            asBaseRate = lRate2
        Else
            asBaseRate = lRate2
        End If
        Dim asNewRate As Double
        asNewRate = 0
        ' Example: base 200 at 10 percent gives 220 with "+" and 180 with any other sign.
        If asRatetype = "+" Then
            asRate1 = asBaseRate + asBaseRate * asRatePer / 100
        Else
            asRate1 = asBaseRate - asBaseRate * asRatePer / 100
        End If
        ' The plan's tax plan replaces Combo10 only when it is not blank, so an empty plan keeps
        ' the user's choice.
        If LTrim(RTrim(asTaxPlanErr)) <> "" Then
            asFrm.Combo10.Text = asTaxPlanErr
        End If

        ' The formatted rate, the tax plan and the MRP from Text43 are then passed to
        ' asSaleRateInclusinveWhileSalePlan.
        asFrm.Text8.Text = pms.DecimalUpto24Num(asRate1)
        Call asSaleRateInclusinveWhileSalePlan(asFrm.Text8, asFrm.Combo10.Text,
                                               Val(asFrm.Text8.Text),
                                                        Val(asFrm.Text43.Text))
    End Sub
    ''' <summary>
    ''' Text containing X or * becomes a rate: the product of its numeric parts times the party's
    ''' rate. A plain number instead multiplies or fills TextQty.
    ''' </summary>
    Public Sub asConvertBatchToPrintIntoRate(ByRef BatchToPrint As String, ByRef RateObject As TextBox, ByRef PartyCode As Integer, ByRef ProductCode As Integer, ByRef BatchToPrint2 As TextBox, ByRef TextQty As TextBox)

        On Error Resume Next

        Dim tmpx As String
        tmpx = UCase(BatchToPrint)
        Dim lRs As New ADODB.Recordset
        If InStr(tmpx, "X") > 0 Or InStr(tmpx, "*") > 0 Then
            Dim lStr1() As String
            Dim lQty As Double
            Dim lCount, lCount2 As Integer
            Dim i As Integer
            Dim lDetailRateInner As Double
            Dim lRate As Double
            Dim lStr As String
            ' X is checked before *, so "2X3*4" splits only on X and "3*4" is left as one part.
            If tmpx.ToUpper.Contains("X") Then
                lStr1 = Split(tmpx, "X")
            ElseIf tmpx.ToUpper.Contains("*") Then
                lStr1 = Split(tmpx, "*")
            End If

            ' The check below covers only the first two parts, and only one of them can become 1:
            ' "X5" gives 1 and 5, while "AXB" exits.
            If UBound(lStr1) > 0 Then
                If Not IsNumeric(lStr1(0)) And Not IsNumeric(lStr1(1)) Then
                    Exit Sub
                End If
                If Not IsNumeric(lStr1(0)) Then
                    lStr1(0) = 1
                ElseIf Not IsNumeric(lStr1(1)) Then
                    lStr1(1) = 1
                End If
                If UBound(lStr1) > 2 Then
                    If Not IsNumeric(lStr1(2)) Then
                        Exit Sub
                    End If
                End If
                lQty = 0
                ' Example: "2X3" gives 2 then 2*3 = 6.
                For i = 0 To UBound(lStr1)
                    If i = 0 Then
                        lQty = Val(lStr1(i))
                    Else
                        lQty = (lQty) * (Val(lStr1(i)))
                    End If
                Next
            End If

            ' A zero product, such as "0X5", leaves the rate untouched.
            If lQty = 0 Then
                Exit Sub
            End If

            lStr = "select * from partydetailrate where " &
                                    "pcode=" & PartyCode & " and product=" & ProductCode
            lRs.Open(lStr, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            lCount2 = lRs.RecordCount
            lDetailRateInner = 0
            ' A party-specific rate from partydetailrate wins; otherwise the rate already in
            ' RateObject is used.
            If lCount2 > 0 Then
                lDetailRateInner = lRs.Fields("rate").Value
            End If
            lRs.Close()
            If lDetailRateInner = 0 Then
                lDetailRateInner = Val(RateObject.Text)
            End If

            BatchToPrint2.Text = lDetailRateInner.ToString()

            If Val(CStr(lDetailRateInner)) > 0 Then
                If BatchToPrint2.Visible = False Then
                    BatchToPrint2.Visible = True
                End If
            End If
            lRate = 0
            ' Example: quantity 6 at rate 12.5 gives 75, shown as "75.00".
            lRate = lQty * lDetailRateInner
            RateObject.Text = Format(lRate, "#######.00")
        Else
            ' Example: TextQty 4 with "3" becomes 12; an empty TextQty becomes "3". A negative
            ' TextQty matches neither branch and is left alone.
            If IsNumeric(tmpx) Then
                If Val(TextQty.Text) > 0 Then
                    TextQty.Text = Val(TextQty.Text) * CDbl(tmpx)
                    Exit Sub
                ElseIf Val(TextQty.Text) = 0 Then
                    TextQty.Text = tmpx
                    Exit Sub
                End If
            End If

        End If
    End Sub

End Module
