' Clears, saves and validates an order entry screen, keeping a header table (Mytable6001) and a
' detail table (Mytable6002) in step with the form's grid. The shared Menu6001 value picks the
' mode: 1001 appends a new header, 1002 seeks and edits the existing one by serial number, and
' 1003 is also accepted by the check. OrderINAdd writes the header first. In edit mode it then
' deletes every detail row for that serial through G_Con and writes one detail row per filled grid
' row. OrderINCheck returns 1 only when the serial, date, party, calculation type and item count
' all pass, and 0 otherwise.
Imports DateFormatDll.Module1
Imports Sk_Mod_Req_Globalfunction
Imports ADODB
Imports System
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Windows.Forms
Partial Module Module6001

    ''' <summary>
    ''' Resets every entry control, list, grid and discount box to its empty state. Under On Error
    ''' Resume Next, a control that fails to reset is skipped and the remaining resets still run.
    ''' </summary>
    Public Sub OrderINClear(ByVal Form6001 As Form6001)
        'Order
        On Error Resume Next
        Form6001.MSHFlexList.Clear()
        Form6001.MSHFlexList.ClearStructure()
        ' The mask is removed before the text is emptied, then put back, and the order date is
        ' filled with today's date as dd/MM/yyyy.
        Form6001.Text2.Mask = "" : Form6001.Text2.Text = ""
        Form6001.Text2.Mask = "##/##/####" : Form6001.Text2.Text = Format(Today, "dd/MM/yyyy")

        ' The valid-until date goes through the same mask reset but is left blank, so OrderINAdd
        ' stores DBNull for it unless the user enters one.
        Form6001.MaskValidDate.Mask = "" : Form6001.MaskValidDate.Text = ""
        Form6001.MaskValidDate.Mask = "##/##/####" : Form6001.txtManualNo.Text = ""
        Form6001.Text3.Text = ""
        ' Numeric total and count boxes are reset to 0 rather than empty, so Val reads them as
        ' zero; Text8 at zero makes OrderINCheck reject the order.
        Form6001.Text4.Text = 0
        Form6001.Text19.Text = "" : Form6001.Text5.Text = 0
        Form6001.Text6.Text = 0 : Form6001.Text7.Text = 0
        Form6001.Text8.Text = 0 : Form6001.Text10.Text = 0
        Form6001.Text11.Text = 0 : Form6001.Text12.Text = 0
        Form6001.Text13.Text = "" : Form6001.Text14.Text = ""
        Form6001.Text20.Text = "" : Form6001.Combo3.Text = ""
        Form6001.txtParty.Text = "" : Form6001.txtPrdName.Text = ""
        Form6001.txtpno.Text = 0 : Form6001.Combo5.Text = ""
        Form6001.Label4.Text = " "

        Form6001.List1.Items.Clear() : Form6001.List2.Items.Clear()
        Form6001.List7.Items.Clear() : Form6001.List3.Items.Clear()
        Form6001.List4.Items.Clear() : Form6001.List5.Items.Clear()
        Form6001.List6.Items.Clear() : Form6001.List8.Items.Clear()
        Form6001.lstRelease.Items.Clear() : Form6001.MaskEdBox7.Mask = ""
        Form6001.MaskEdBox7.Text = "" : Form6001.MaskEdBox7.Mask = "##/##/####"
        Form6001.txtThrough.Text = "" : Form6001.Label54.Text = ""
        Form6001.txtLrNo.Text = "" : Form6001.MSHFLEXBATCH.Clear()
        Form6001.txtBatch.Text = "" : Form6001.Text15.Text = ""
        Form6001.txtRounded.Text = "" : Form6001.cmbTax.Text = ""
        Form6001.txtDisc.Text = "" : Form6001.txtDiscAmt.Text = ""
        Form6001.txtTaxAmt.Text = "" : Form6001.txtNetRate.Text = ""
        Form6001.txtNetAmt.Text = ""

        Form6001.txtPTax.Text = "" : Form6001.txtPDisc.Text = ""
        Form6001.TxtMrp.Text = ""
        Form6001.txtFactoryname.Text = "" : Form6001.txtFactoryno.Text = ""
        Form6001.txtVehiclename.Text = "" : Form6001.txtvehicleno.Text = ""
        Form6001.txtBatchToPrint2.Text = ""
        ' Shows the quantity, free quantity and total quantity all reset to zero.
        Form6001.lblTotalQty.Text = " Q:0 F:0 T_Qty:0"
        ' Empties the multi-unit table, the same table OrderINAdd hands to the multi-unit save.
        Form6001.dtMUnitSOrd.Rows.Clear()
        Form6001.PmsUCMultiUnit1.txtQty.Clear()
        Form6001.PmsUCMultiUnit1.txtFree.Clear()
        Form6001.PmsUCMultiUnit1.txtMRpl.Clear()
        Form6001.PmsUCMultiUnit1.chkRetail.Checked = False
        Form6001.PmsUCMultiUnit1.chkBatchFactor.Checked = False
        Form6001.txtProdPos.Clear()
        Form6001.txtScheme.Clear()
        
        '26/12/2023
        Form6001.txtDiscCommon_0.Clear()
        Form6001.txtDiscCommon_1.Clear()
        Form6001.txtDiscCommon_2.Clear()
        Form6001.txtDiscCommon_3.Clear()
        Form6001.txtDiscCommon_4.Clear()
        Form6001.txtDiscCommon_5.Clear()
        Form6001.txtDiscCommon_6.Clear()
        Form6001.txtDiscCommon_7.Clear()
        Form6001.txtDiscCommon_8.Clear()
        Form6001.txtDiscCommon_9.Clear()
        Form6001.txtDiscCommon_10.Clear()
        Form6001.txtDiscCommon_11.Clear()
        Form6001.txtDiscCommon_12.Clear()
        Form6001.txtDiscCommon_13.Clear()
        Form6001.txtDiscCommon_14.Clear()
        Form6001.txtDiscCommon_15.Clear()

        ' Hides both frames so the screen starts with them closed.
        Form6001._Frame1_3.Visible = False
        Form6001._Frame1_2.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the header record and then rebuilds the detail rows from MSHFlexList. userLogProduct
    ''' is always replaced with a new list, so the caller receives one log entry per grid row
    ''' whatever it passed in.
    ''' </summary>
    Public Sub OrderINAdd(ByVal Form6001 As Form6001,
                           ByRef dorlelioFrmOInfoSorder As Object,
                Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' Any failing assignment, Seek or Update is skipped and execution carries on with the next
        ' statement.
        On Error Resume Next
        Dim pserial As Integer
        Dim PRemarks, PremarksNew As String
        Dim i As Integer
        Dim p, Sctr As Integer
        Dim B1 As String
        Dim pcCombo3 As Integer
        Dim pDelSql As String
        Dim KKno As Integer
        Dim pSNo_Str As String
        ' The index is chosen before the edit branch because Seek searches on the current index.
        Mytable6001.Index = "companyorder1"

        ' For a Menu6001 value other than 1001 or 1002, neither AddNew nor Edit is called before
        ' the field assignments.
        If Menu6001 = 1001 Then
            If Mytable6001.RecordCount > 0 Then Mytable6001.MoveLast()
            Mytable6001.AddNew()
            ' Val turns a non-numeric serial into 0, so that value becomes the stored sno.
            pSerial = Val(Form6001.Text1.Text)
            Mytable6001.Fields("sno").Value = pSerial
        Else
            If Menu6001 = 1002 Then
                pSNo_Str = Form6001.Text1.Text.ToString.Trim
                pSerial = Val(pSNo_Str)
                ' Edit
                Mytable6001.Seek("=", pSerial)
                If Mytable6001.NoMatch Then
                    MsgBox("Invalid Order No.")
                    Exit Sub
                End If
                Mytable6001.Edit()
            End If
        End If
        KKno = Val(Form6001.txtPartyNo.Text)
        Mytable6001.Fields("pcode").Value = KKno
        ' A blank order date is stored as Nothing, while a blank valid date below is stored as
        ' DBNull.
        If IsMaskDateBlank(Form6001.Text2) Then
            Mytable6001.Fields("date").Value = Nothing
        Else
            Mytable6001.Fields("date").Value = Format(CDate(Form6001.Text2.Text), "dd/MM/yyyy")
        End If
        If IsMaskDateBlank(Form6001.MaskValidDate) Then
            Mytable6001.Fields("Validdate").Value = System.DBNull.Value
        Else
            Mytable6001.Fields("Validdate").Value = Format(CDate(Form6001.MaskValidDate.Text), "dd/MM/yyyy")
        End If
        Mytable6001.Fields("noofitem").Value = Val(Form6001.Text8.Text)
        ' Amounts are stored as two-decimal strings, for example a Text10 of "12.5" is saved as
        ' "12.50".
        Mytable6001.Fields("total").Value = Format(Val(Form6001.Text10.Text), "########0.00")
        Mytable6001.Fields("otheradj").Value = Format(Val(Form6001.Text11.Text), "########0.00")
        Mytable6001.Fields("gross").Value = Format(Val(Form6001.Text12.Text), "########0.00")
        Mytable6001.Fields("roundedoff").Value = Format(Val(Form6001.txtRounded.Text), "########0.00")
        Mytable6001.Fields("prodwisetax").Value = Format(Val(Form6001.txtPTax.Text), "########0.00")
        Mytable6001.Fields("prodwisediscount").Value = Format(Val(Form6001.txtPDisc.Text), "########0.00")
        PRemarks = ""
        PremarksNew = ""
        ' When multiline remarks are enabled, the text is split on carriage returns and joined
        ' without breaks. The first 80 characters go to narration and the full text goes to
        ' remarks2.
        If RkCheckRemarksMultiline() = 1 Then
            PRemarks = Form6001.Text3.Text.Trim
            Dim b11() As String
            b11 = Split(PRemarks, vbCr)
            Sctr = UBound(b11)
            For i = 0 To Sctr
                p = p + 1

                PremarksNew = PremarksNew & Mid(b11(i), p)
            Next i
            PRemarks = Left(PremarksNew, 80)
            Mytable6001.Fields("narration").Value = PRemarks
            Mytable6001.Fields("remarks2").Value = Form6001.Text3.Text
        Else
            Mytable6001.Fields("narration").Value = Form6001.Text3.Text

        End If
        Mytable6001.Fields("header").Value = Form6001.Text13.Text
        Mytable6001.Fields("footer").Value = Form6001.Text14.Text
        Mytable6001.Fields("calculationon").Value = Form6001.Combo3.Text
        Mytable6001.Fields("refno").Value = Form6001.txtManualNo.Text
        pcCombo3 = 0
        ' A salesperson number of zero or less is not written, so when editing, the stored
        ' salesperson is kept.
        pcCombo3 = Cutting(Form6001.Combo5)
        If Not pcCombo3 <= 0 Then
            Mytable6001.Fields("salespersonno").Value = pcCombo3
        End If
        Mytable6001.Fields("lrno").Value = Form6001.txtLrNo.Text.ToString.Trim
        Mytable6001.Fields("transport").Value = Form6001.txtThrough.Text.ToString.Trim

        If IsDBNull(Form6001.MaskEdBox7.Text) <> True Then
            ' An empty mask date reads as slashes and spaces; after the spaces are removed it
            ' becomes "//" and is stored as DBNull.
            If Not Replace(Form6001.MaskEdBox7.Text, " ", "") = "//" Then
                Mytable6001.Fields("lrdate").Value = Form6001.MaskEdBox7.Text
            Else
                Mytable6001.Fields("lrdate").Value = System.DBNull.Value
            End If
        Else
            Mytable6001.Fields("lrdate").Value = System.DBNull.Value
        End If
        ' The header is committed before any detail row is written or deleted.
        Mytable6001.Update(1, 0)
        ' When editing, all old detail rows for this serial are deleted so the rewrite below
        ' matches the grid exactly.
        If Menu6001 = 1002 Then
            pDelSql = "delete from OrderINdetail where sno = " & pSerial.ToString.Trim
            pmsRunSQLQuery(pDelSql, G_Con.ConnectionString)
        End If

        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' Row 0 is the grid heading. A grid with only that row gives no iterations and no detail
        ' rows.
        For p = 1 To Val(Form6001.MSHFlexList.Rows - 1)
            ' A log entry is added for every row, including rows skipped by the blank check below.
            userLogProduct.Add(New PmsUtl.UserLogModel(KKno, Form6001.MSHFlexList.TextMatrix(p, 1), Val(Form6001.MSHFlexList.TextMatrix(p, 5)), Val(Form6001.MSHFlexList.TextMatrix(p, 14)), "N", Val(Form6001.MSHFlexList.TextMatrix(p, 23))))
            Mytable6002.AddNew()
            Mytable6002.Fields("sno").Value = pSerial
            B1 = Form6001.MSHFlexList.TextMatrix(p, 0)
            KKno = Val(Form6001.MSHFlexList.TextMatrix(p, 11))
            ' Rows with an empty first column skip the field assignments and the Update.
            If B1 = "" Then GoTo wh1
            Mytable6002.Fields("pno1").Value = KKno
            Mytable6002.Fields("batchno").Value = Form6001.MSHFlexList.TextMatrix(p, 1)
            Mytable6002.Fields("quantity").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 3))
            Mytable6002.Fields("free").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 4))
            Mytable6002.Fields("scheme").Value = Form6001.MSHFlexList.TextMatrix(p, 5).ToString
            Mytable6002.Fields("rate").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 6))
            Mytable6002.Fields("taxper").Value = Form6001.MSHFlexList.TextMatrix(p, 7)
            Mytable6002.Fields("discountper").Value = Form6001.MSHFlexList.TextMatrix(p, 8)
            ' The line amount is stored with two decimals, the same way as the header amounts.
            Mytable6002.Fields("amount").Value = Format(Val(Form6001.MSHFlexList.TextMatrix(p, 9)), "########0.00")
            Mytable6002.Fields("Packing").Value = Form6001.MSHFlexList.TextMatrix(p, 10)
            Mytable6002.Fields("GodownName").Value = Form6001.MSHFlexList.TextMatrix(p, 12)
            Mytable6002.Fields("ReleaseQty").Value = Form6001.MSHFlexList.TextMatrix(p, 13)
            Mytable6002.Fields("tax").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 14))
            Mytable6002.Fields("discount").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 15))
            Mytable6002.Fields("NetRate").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 16))
            Mytable6002.Fields("NetAmount").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 17))
            Mytable6002.Fields("FactoryNo").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 19))
            Mytable6002.Fields("VehicleNo").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 21))
            Mytable6002.Fields("batchtoprint2").Value = Form6001.MSHFlexList.TextMatrix(p, 22)
            Mytable6002.Fields("mrp").Value = Form6001.MSHFlexList.TextMatrix(p, 23)

            Mytable6002.Fields("ProductPos").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 24))

            Mytable6002.Fields("discount1").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 25))
            Mytable6002.Fields("discount1Amt").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 26))
            Mytable6002.Fields("discount2").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 27))
            Mytable6002.Fields("discount2Amt").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 28))
            Mytable6002.Fields("discount3").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 29))
            Mytable6002.Fields("discount3Amt").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 30))
            Mytable6002.Fields("discount4").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 31))
            Mytable6002.Fields("discount4Amt").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 32))

            Mytable6002.Fields("Dis1Conv").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 33))
            Mytable6002.Fields("Dis2Conv").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 34))
            Mytable6002.Fields("Dis3Conv").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 35))
            Mytable6002.Fields("Dis4Conv").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 36))
            Mytable6002.Fields("actualrate").Value = Val(Form6001.MSHFlexList.TextMatrix(p, 37))

            ' Each detail row is committed on its own, inside the loop.
            Mytable6002.Update(1, 0)
wh1:    Next p

        ' Extra order information is saved only while its button is visible, keyed by the serial
        ' text and "SORDER".
        If Form6001.cmdAddlInfo.Visible Then
            asSaveOtherInfoForm(dorlelioFrmOInfoSorder, Form6001.Text1.Text, "SORDER", 1)
        End If

        ' Multi-unit rows are saved when sectorId is 5 or the form's multi-unit flag is 1. The
        ' third argument is 0 when Command2 reads "&Accept" and 1 otherwise.
        If sectorId = 5 Or Form6001.useMultiUnit = 1 Then
            Dim dorlelioClsMultiUnit_Obj1 As New pmsClsMultiUnit_UC
            If Form6001.Command2.Text = "&Accept" Then
                dorlelioClsMultiUnit_Obj1.dmAcceptMultiUnitWithOutStockUpdate(Form6001.dtMUnitSOrd, Form6001.Text1.Text, 0, 1301, 1)
            Else
                dorlelioClsMultiUnit_Obj1.dmAcceptMultiUnitWithOutStockUpdate(Form6001.dtMUnitSOrd, Form6001.Text1.Text, 1, 1301, 1)
            End If
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, moves focus to the
    ''' offending control and returns 0. The form is late-bound as Object.
    ''' </summary>
    Public Function OrderINCheck(ByVal Form6001 As Object)

        On Error Resume Next
        If Menu6001 = 1001 Then
            ' When adding, focus returns to the serial box; in modes 1002 and 1003 it goes to
            ' Combo1 instead.
            If Form6001.Text1.Text.ToString.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form6001.Text1.Focus() : Return 0
                Exit Function
            End If
        Else
            If Menu6001 = 1002 Or Menu6001 = 1003 Then
                If Form6001.Text1.Text.ToString.Trim.Length = 0 Then
                    MsgBox("Serial No. Cannot Blank")
                    Form6001.Combo1.Focus() : Return 0
                    Exit Function
                End If
            End If
        End If
        If IsMaskDateBlank(Form6001.Text2) Then
            MsgBox("Date Cannot be Blank")
            Form6001.Text2.Focus() : Return 0
            Exit Function
        End If

        ' The party is checked through its hidden number field, so typed party text with no number
        ' attached is rejected.
        If Form6001.txtPartyNo.Text.Trim.Length = 0 Then
            MsgBox("Invalid Party Name.")
            Form6001.txtParty.Focus() : Return 0
            Exit Function
        End If
        If Form6001.Combo3.Text.ToString.Trim.Length = 0 Then
            MsgBox("Calculation Type Not Selected ")
            Form6001.Combo3.Focus() : Return 0
            Exit Function
        End If
        ' Text8 holds the item count, and zero means the grid has no items.
        If (Val(Form6001.Text8.Text)) = 0 Then
            MsgBox("No. Item  Selected ")
            Form6001.txtPrdName.Focus() : Return 0
            Exit Function
        End If
        ' A return of 1 from DateCheck rejects the order; only after this last check is the result
        ' set to 1.
        If DateCheck(Form6001.Text2) = 1 Then Return 0 : Exit Function
        OrderINCheck = 1
    End Function

End Module
