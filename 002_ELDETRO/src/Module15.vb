' Loads a purchase order into Form1001 by the order number typed in Text1, or switches the form to
' new-entry mode when no order has that number, and resets the form between orders.
' CompanyOrderRead seeks the header in pms.Mytable1001 and looks up party and sales person names
' in pms.Mytable3. It then reads the companyorderdetail rows for the order and writes one grid row
' per detail, taking product name and pack size from pms.Mytable8. The mode is left in the shared
' pms.Menu1001: 1001 for a new order, 1002 for an edit. Both routines run under On Error Resume
' Next, so a statement that fails is skipped and the rest still run.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Partial Module Module15

       Public pmsessgballCompanyOrder As New pmsEssGbNetAll

       ''' <summary>
       ''' pmsFrmOInfoPurord is only passed on to asReadOtherInfoForm, with the order number text
       ''' and "PURORDER", in both the new and the edit branch.
       ''' </summary>
       Public Sub CompanyOrderRead(ByRef pmsFrmOInfoPurord As Object, Form1001 As Form1001)
           ' A failing read, such as a Null field assigned to a text box, skips only that line, so
           ' that control keeps its previous value and the rest of the order still loads.
           On Error Resume Next
           Dim proname As String = String.Empty
           Dim ordno As Integer
           Dim party As Integer
           Dim Part_no As Integer
           Dim salespersonno As Integer
           'set the index to proper select value
           pms.Mytable1001.Index = "companyorder1"
           pms.Mytable8.Index = "product1"
           pms.Mytable3.Index = "party1"
           '** Set reading to companyorder file by entering the item_number
           proname = LTrim(RTrim(Form1001.Text1.Text))
           ' Val reads leading digits only, so " 12AB" gives 12, and text with no leading digits
           ' gives 0, which is then sought as order 0.
           ordno = Val(proname)
           '** Begin reading....
           pms.Mytable1001.Seek("=", ordno)
           ' No header for this number means a new order, so the buttons, title and Menu1001 are
           ' set for entry, and no fields are filled.
           If pms.Mytable1001.NoMatch = True Then
               Form1001.Command2.Text = "&Accept"
               Form1001.Command3.Text = "Accept &Print"
               pms.Menu1001 = 1001
               Form1001.Text = "Purchase Order Entry"
               If Form1001.cmdAddlInfo.Visible = True Then
                   asReadOtherInfoForm(pmsFrmOInfoPurord, Form1001.Text1.Text, "PURORDER", 1)
               End If
           Else
               'get the party information
               party = pms.Mytable1001.Fields("pcode").Value
               pms.Mytable3.Seek("=", party)
               If pms.Mytable3.NoMatch = False Then
                   ' Shows name and code together, e.g. pname "ABC" and pcode 45 give "ABC   45";
                   ' the bare code goes to txtPartyNo.
                   Form1001.txtParty.Text = pms.Mytable3.Fields("pname").Value & "   " & party.ToString.Trim
                   Form1001.txtPartyNo.Text = party.ToString.Trim
               End If
               pms.Menu1001 = 1002
               Form1001.Command2.Text = "&Modify"
               Form1001.Command3.Text = "Modify &Print"
               Form1001.Text = "Purchase Order Edit"
               ' The dd/MM/yyyy format matches the ##/##/#### masks that CompanyOrderClear puts on
               ' the date boxes.
               Form1001.Text2.Text = Format(pms.Mytable1001.Fields("date").Value, "dd/MM/yyyy")
               Form1001.MaskEdBox2.Text = Format(pms.Mytable1001.Fields("fromdate").Value, "dd/MM/yyyy")
               Form1001.MaskEdBox3.Text = Format(pms.Mytable1001.Fields("todate").Value, "dd/MM/yyyy")
               Form1001.Text8.Text = pms.Mytable1001.Fields("noofitem").Value
               ' "########0.00" keeps two decimals and at least one integer digit, e.g. 1234.5
               ' gives "1234.50" and 0.5 gives "0.50".
               Form1001.Text10.Text = Format(pms.Mytable1001.Fields("total").Value, "########0.00")
               Form1001.Text11.Text = Format(pms.Mytable1001.Fields("otheradj").Value, "########0.00")
               Form1001.Text12.Text = Format(pms.Mytable1001.Fields("gross").Value, "########0.00")
               ' RkCheckRemarksMultiline chooses the source of the remarks box: a result of 1
               ' reads remarks2, and any other value reads narration.
               If RkCheckRemarksMultiline() = 1 Then
                   Form1001.Text3.Text = CStr(pms.Mytable1001.Fields("remarks2").Value)
               Else
                   Form1001.Text3.Text = CStr(pms.Mytable1001.Fields("narration").Value)
               End If
               Form1001.Text13.Text = pms.Mytable1001.Fields("header").Value
               Form1001.Text14.Text = pms.Mytable1001.Fields("footer").Value
               Form1001.Combo3.Text = pms.Mytable1001.Fields("calculationon").Value
               Form1001.txtpdisc.Text = Format(pms.Mytable1001.Fields("proddis").Value, "########0.00")
               Form1001.txtPTax.Text = Format(pms.Mytable1001.Fields("prodtax").Value, "########0.00")
               Form1001.txtRounded.Text = pms.Mytable1001.Fields("roundedoff").Value
               Form1001.MaskEdBox1.Text = pms.Mytable1001.Fields("saleeffectivedate").Value
               Form1001.Text16.Text = pms.Mytable1001.Fields("totalsalesday").Value
               Form1001.Text17.Text = pms.Mytable1001.Fields("totalstockday").Value
               'get the sales person information
               salespersonno = pms.Mytable1001.Fields("salespersonno").Value
               pms.Mytable3.Seek("=", salespersonno)
               If pms.Mytable3.NoMatch = False Then
                   ' Str puts a leading space before positive numbers, and LTrim removes it, so
                   ' code 7 appears as "   7" after the name and not "    7".
                   Form1001.Combo5.Text = pms.Mytable3.Fields("pname").Value + "   " + LTrim(Str(pms.Mytable3.Fields("pcode").Value))
               End If
               ''seek the products file for name and number
               ''get the detail fields into the grid from the detail file
               Dim rs As Dao.Recordset
               ' Detail rows are linked to the header by sno and come back in ProductPos order, so
               ' the grid rows follow their saved positions.
               rs = pms.Db.OpenRecordset("select companyorderdetail.* from companyorderdetail where sno = " & _
                                       LTrim(RTrim(Str(ordno))) & _
                                       " order by ProductPos", _
                                       Dao.RecordsetTypeEnum.dbOpenDynaset)
               ' This check keeps MoveFirst from running on an empty result; a DAO dynaset reports
               ' a nonzero RecordCount once any row exists.
               If rs.RecordCount > 0 Then

                   rs.MoveFirst()
                   While Not rs.EOF
                       Part_no = rs.Fields("pno1").Value
                       ' When the product is not found, columns 0 and 2 of this row stay as they
                       ' were, while the remaining columns are still written from the detail
                       ' record.
                       pms.Mytable8.Seek("=", Part_no)

                       With Form1001
                           Dim newind89 As Integer

                           ' With txtCind empty, a row is appended: with 3 rows, Rows becomes 4
                           ' and the data goes to index 3. With txtCind set to "1", Rows stays at
                           ' 3 and row 1 is overwritten.
                           newind89 = .MSHFlexList.Rows

                           If .txtCind.Text = "" Then
                               newind89 = newind89 + 1
                           End If

                           .MSHFlexList.Rows = newind89
                           newind89 = newind89 - 1

                           If .txtCind.Text <> "" Then
                               newind89 = .txtCind.Text
                           End If

                           ' FixedRows drops to 0 while a row is written and returns to 1 at the
                           ' end of each pass, so the grid ends with one fixed header row.
                           .MSHFlexList.FixedRows = 0
                           .MSHFlexList.TextMatrix(newind89, 1) = rs.Fields("batchno").Value
                           If pms.Mytable8.NoMatch = False Then
                               .MSHFlexList.TextMatrix(newind89, 0) = pms.Mytable8.Fields("pname").Value
                               .MSHFlexList.TextMatrix(newind89, 2) = LTrim(RTrim(Str(pms.Mytable8.Fields("pack1").Value))) & _
                                        " x " & LTrim(RTrim(Str(pms.Mytable8.Fields("pack2").Value)))
                           End If
                           .MSHFlexList.TextMatrix(newind89, 3) = rs.Fields("quantity").Value
                           .MSHFlexList.TextMatrix(newind89, 4) = rs.Fields("free").Value
                           .MSHFlexList.TextMatrix(newind89, 5) = DecimalUpto24Num(Val(rs.Fields("rate").Value))
                           .MSHFlexList.TextMatrix(newind89, 6) = rs.Fields("taxper").Value
                           .MSHFlexList.TextMatrix(newind89, 7) = rs.Fields("discountper").Value
                           .MSHFlexList.TextMatrix(newind89, 8) = Format(Val(rs.Fields("amount").Value), "########0.00")
                           .MSHFlexList.TextMatrix(newind89, 9) = rs.Fields("GodownName").Value
                           ' Column 10 is always set to "0" for loaded rows, whatever the detail
                           ' record holds.
                           .MSHFlexList.TextMatrix(newind89, 10) = "0"
                           .MSHFlexList.TextMatrix(newind89, 11) = rs.Fields("Packing").Value
                           .MSHFlexList.TextMatrix(newind89, 12) = LTrim(RTrim(Str(Part_no)))
                           .MSHFlexList.TextMatrix(newind89, 13) = Format(Val(rs.Fields("TAX").Value), "########0.00")
                           .MSHFlexList.TextMatrix(newind89, 14) = Format(Val(rs.Fields("discountamount").Value), "########0.00")
                           .MSHFlexList.TextMatrix(newind89, 15) = Format(Val(rs.Fields("netamount").Value), "########0.00")
                           .MSHFlexList.TextMatrix(newind89, 16) = DecimalUpto24Num(Val(rs.Fields("netrate").Value))
                           .MSHFlexList.TextMatrix(newind89, 17) = rs.Fields("Actualrate").Value
                           .MSHFlexList.TextMatrix(newind89, 18) = rs.Fields("scheme").Value
                           .MSHFlexList.TextMatrix(newind89, 19) = Format(Val(rs.Fields("mrp").Value), "########0.00")
                           .MSHFlexList.TextMatrix(newind89, 20) = Val(rs.Fields("ProductPos").Value)
                           ' Clearing txtCind means only the first detail row can go to a preset
                           ' index; every later row is appended.
                           .txtCind.Text = ""
                           .MSHFlexList.FixedRows = 1
                       End With
                       rs.MoveNext()
                   End While
               End If
               If Form1001.cmdAddlInfo.Visible = True Then
                   asReadOtherInfoForm(pmsFrmOInfoPurord, Form1001.Text1.Text, "PURORDER", 1)
               End If
               Exit Sub

           End If
       End Sub

       ''' <summary>
       ''' Returns the form to new-entry state: the date masks are reapplied, today's date goes in
       ''' Text2, numeric boxes get 0, text boxes are blanked, and the grid and the multi-unit
       ''' entries are cleared.
       ''' </summary>
       Public Sub CompanyOrderClear(Form1001 As Form1001)
           On Error Resume Next
           ' The mask is removed before the text is blanked and then put back, so the empty value
           ' is not refused by the mask; MaskEdBox1 to MaskEdBox3 are left empty after their masks
           ' return.
           Form1001.Text2.Mask = ""
           Form1001.Text2.Text = ""
           Form1001.Text2.Mask = "##/##/####"
           Form1001.Text2.Text = Format(Today, "dd/MM/yyyy")


           Form1001.MaskEdBox1.Mask = ""
           Form1001.MaskEdBox1.Text = ""
           Form1001.MaskEdBox1.Mask = "##/##/####"

           Form1001.MaskEdBox2.Mask = ""
           Form1001.MaskEdBox2.Text = ""
           Form1001.MaskEdBox2.Mask = "##/##/####"

           Form1001.MaskEdBox3.Mask = ""
           Form1001.MaskEdBox3.Text = ""
           Form1001.MaskEdBox3.Mask = "##/##/####"

           Form1001.Text16.Text = 0
           Form1001.Text17.Text = 0
           Form1001.Text3.Text = ""
           Form1001.Text4.Text = 0
           Form1001.Text19.Text = ""
           Form1001.Text5.Text = 0
           Form1001.Text6.Text = 0
           Form1001.Text7.Text = 0
           Form1001.Text8.Text = 0
           Form1001.Text10.Text = 0
           Form1001.Text11.Text = 0
           Form1001.Text12.Text = 0
           Form1001.Text13.Text = ""
           Form1001.Text14.Text = ""
           Form1001.Text20.Text = ""
           Form1001.Combo3.Text = ""
           Form1001.txtParty.Text = ""
           Form1001.txtPartyNo.Text = ""
           Form1001.txtPrdName.Text = ""
           Form1001.txtpno.Text = ""
           Form1001.Combo5.Text = ""
           Form1001.txtpdisc.Text = ""
           Form1001.txtPTax.Text = ""
           Form1001.txtRounded.Text = ""
           Form1001.txtBatchno.Text = ""
           Form1001.txtNetAmt.Text = ""
           Form1001.txtNetRate.Text = ""
           Form1001.txtTaxAmt.Text = ""
           Form1001.txtDiscAmt.Text = ""
           ' Only the button captions go back to accept mode; pms.Menu1001 and the form title keep
           ' whatever CompanyOrderRead last set.
           Form1001.Command2.Text = "&Accept"
           Form1001.Command3.Text = "Accept &Print"
           Form1001.Text9.Text = 0
           Form1001.Text18.Text = 0

           ' The grid structure is rebuilt first, then the dtMUnitPOrd rows and the quantity and
           ' free boxes of the multi-unit control are cleared.
           dm_CompanyOrderInGridStructure(Form1001)
           Form1001.dtMUnitPOrd.Rows.Clear()
           Form1001.PmsUCMultiUnit1.txtQty.Clear()
           Form1001.PmsUCMultiUnit1.txtFree.Clear()
       End Sub

   End Module
