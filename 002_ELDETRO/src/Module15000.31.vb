' Pricing helpers for purchase entry. One works out a rate plus tax from the ordered rows of a tax
' plan read through the ADODB connection G_Con. One works out cascading multi-discount amounts
' from a purchase plan read through the DAO database Db and writes them into a form. One turns a
' dimension string such as "12 X 50" into a rate multiplier or a quantity. Each routine uses On
' Error Resume Next, so a failing query or conversion lets the routine carry on rather than raise.
Imports System.Runtime.Serialization.Formatters.Binary

Imports System.Printing
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.clsMain
Imports System.Windows.Forms
Imports ELDETRO.pms
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Web.Extensions
Imports System.Reflection
Imports Ionic.Zip
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Module Module15000

    ''' <summary>
    ''' Returns P_Rate plus the tax from every Taxplan row named P_TaxPlan, taken in [orderby]
    ''' order. Example: rate 100 with one row of Percent 5 and TaxOnRate 1 gives 105. If a second
    ''' row has Percent 2, TaxSur 2 and CalculateOn 1, its base is the running tax of 5, so it adds
    ''' 0.1 and the result is 105.1.
    ''' </summary>
    Public Function DM_RateWithTax(ByRef P_Rate, ByRef P_TaxPlan, ByRef P_Mrp)
        On Error Resume Next

        Dim RS1 As New ADODB.Recordset
        Dim Sql As String
        Dim P_NumRows As Integer
        Dim Rate1 As Double
        Dim FirstRate As Double
        Dim tRate As Double
        Dim lTaxTotcol1 As Double, lTaxTotcol2 As Double, lRate As Double
        Dim tTax As Double, tot As Double, Prog As Double
        Dim tax As Double

        tot = 0
        tTax = 0
        Prog = 0
        Sql = "Select * From Taxplan Where Taxname = '" & Replace(P_TaxPlan & "", "'", "''") & "' Order By [orderby]"
        RS1.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        P_NumRows = RS1.RecordCount
        If P_NumRows > 0 Then
            ' Only the first row's flag is checked; an inclusive plan returns the rate unchanged.
            If RS1.Fields("InclusiveInSaleRate").Value = True Then
                DM_RateWithTax = P_Rate
                Exit Function
            End If

            With RS1
                Do While Not .EOF
                    tTax = 0
                    If RS1.Fields("Percent").Value <> "" Then
                        tax = RS1.Fields("Percent").Value
                    Else
                        tax = 0
                    End If
                    If RS1.Fields("LessPerOnAmt").Value <> "" Then
                        lRate = VB6.Format(RS1.Fields("LessPerOnAmt").Value, "########0.00")
                    Else
                        lRate = 0
                    End If

                    ' Resetting the running tax Prog means this row's base leaves out the taxes
                    ' added by earlier rows.
                    If RS1.Fields("CalculateOn").Value = "2" And RS1.Fields("TaxSur").Value = "1" Then
                        Prog = 0
                    End If

                    If RS1.Fields("TaxOnRate").Value = "1" Then
                        tRate = P_Rate
                    End If

                    If RS1.Fields("TaxOnRate").Value = "2" Then
                        tRate = P_Mrp
                    End If

                    ' Takes tax back out of the MRP. Example: MRP 112 at 12% gives a base of 100.
                    If RS1.Fields("TaxOnRate").Value = "3" Then
                        tRate = Val(P_Mrp) / (100 + Val(tax)) * 100
                    End If

                    ' LessPerOnAmt cuts the base by a percentage before tax. Example: base 100
                    ' with 10 becomes 90.
                    If Val(lRate) > 0 Then
                        tTax = Val(tRate) * Val(lRate) / 100
                        tTax = VB6.Format(Val(tTax), "########0.00")
                    End If
                    tRate = Val(tRate) - Val(tTax)

                    ' Adding the running tax makes each later row tax the base plus the taxes
                    ' already applied, unless Prog was reset above.
                    tRate = Val(tRate) + Val(Prog)
                    ' Surcharge rows replace the base: either the running tax or the first row's
                    ' tax amount, as saved when orderby is 1.
                    If RS1.Fields("TaxSur").Value = 2 Then
                        If RS1.Fields("CalculateOn").Value = "1" Then
                            tRate = Prog
                        Else
                            tRate = FirstRate
                        End If
                    End If

                    Rate1 = Val(tRate) * Val(tax) / 100
                    Prog = Val(Prog) + Val(Rate1)

                    If RS1.Fields("orderby").Value = 1 Then FirstRate = Val(Rate1)
                    ' TaxOnRate 1 rows add to one total, and MRP-based rows add to the other.
                    If RS1.Fields("TaxOnRate").Value = "1" Then lTaxTotcol1 = Val(lTaxTotcol1) + Val(Rate1) Else lTaxTotcol2 = Val(lTaxTotcol2) + Val(Rate1)
                    .MoveNext()
                Loop
            End With
        End If
        ' If any MRP-based tax exists, only that total is added. Otherwise the rate-based total is
        ' added. With no plan rows, the result is P_Rate.
        If Val(lTaxTotcol2) > 0 Then
            tot = P_Rate + Val(lTaxTotcol2)
        Else
            tot = P_Rate + lTaxTotcol1
        End If
        DM_RateWithTax = Val(tot)
    End Function

    ''' <summary>
    ''' Works out up to four discount amounts on a notional rate of 100, so each amount is also a
    ''' percentage. It writes them to txtDiscCommon(8) to (11) of frmSale and returns their sum.
    ''' When the plan exists but none of its disc columns is above zero, nothing is written and the
    ''' result stays 0.
    ''' </summary>
    Public Function dmCalculateMultiDiscountBasedOnPlanPur(ByRef frmSale As Object, ByRef sPlan As String, ByRef Dis1 As Double, ByRef dis2 As Double, ByRef dis3 As Double, ByRef dis4 As Double) As Double
        On Error Resume Next
        Dim Discalc1 As Object
        Dim Discalc2 As Object
        Dim Discalc3 As Object
        Dim iDiscalc4 As Integer
        Dim Rate As Double
        Dim clcDisc1 As Double
        Dim clcDisc2 As Double
        Dim clcDisc3 As Double
        Dim clcDisc4 As Double


        Dim percentOn As Double

        Dim rsDiscPlan As Dao.Recordset
        Dim iCount As Integer
        rsDiscPlan = Db.OpenRecordset("select disc1,disc2,disc3,disc4 from purchaseplan where [name] = '" & Replace(sPlan, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)

        iCount = rsDiscPlan.RecordCount
        ' Without a matching plan, each discount applies to what is left after the earlier ones.
        ' Example: 10 then 5 gives 10 and 4.5, returning 14.5.
        If iCount = 0 Then
            percentOn = 100

            Rate = 100

            If Not Dis1 = 0 Then
                clcDisc1 = (Dis1 / percentOn) * Rate
            End If
            If Not dis2 = 0 Then
                clcDisc2 = (dis2 / percentOn) * (Rate - clcDisc1)
            End If
            If Not dis3 = 0 Then
                clcDisc3 = (dis3 / percentOn) * (Rate - (clcDisc1 + clcDisc2))
            End If
            If Not dis4 = 0 Then
                clcDisc4 = (dis4 / percentOn) * (Rate - (clcDisc1 + clcDisc2 + clcDisc3))
            End If

            frmSale.txtDiscCommon(8).Text = clcDisc1
            frmSale.txtDiscCommon(9).Text = clcDisc2
            frmSale.txtDiscCommon(10).Text = clcDisc3
            frmSale.txtDiscCommon(11).Text = clcDisc4
            Dim clcAmt As Double
            clcAmt = clcDisc1 + clcDisc2 + clcDisc3 + clcDisc4

            dmCalculateMultiDiscountBasedOnPlanPur = Format(clcAmt, "########0.00###")


        Else
            If iCount > 0 Then
                rsDiscPlan.MoveFirst()
                Discalc1 = rsDiscPlan.Fields("disc1").Value
                Discalc2 = rsDiscPlan.Fields("disc2").Value
                Discalc3 = rsDiscPlan.Fields("disc3").Value
                iDiscalc4 = rsDiscPlan.Fields("disc4").Value
            End If
            If (Discalc1 > 0 Or Discalc2 > 0 Or Discalc3 > 0 Or iDiscalc4 > 0) Then
                percentOn = 100

                Rate = 100

                If Not Dis1 = 0 Then
                    clcDisc1 = (Dis1 / percentOn) * Rate
                End If
                If Not dis2 = 0 Then
                    ' A plan code of 1 applies this discount to the full 100. For example, 10 and
                    ' 5 then return 15.
                    If Discalc2 = 1 Then
                        clcDisc2 = (dis2 / percentOn) * Rate
                    Else
                        clcDisc2 = (dis2 / percentOn) * (Rate - clcDisc1)
                    End If
                End If
                If Not dis3 = 0 Then
                    If Discalc3 = 1 Then
                        clcDisc3 = (dis3 / percentOn) * Rate
                    Else
                        ' For disc3, code 2 applies it after discounts 1 and 2; any other code
                        ' except 1 applies it after discount 1 only.
                        If Discalc3 = 2 Then
                            clcDisc3 = (dis3 / percentOn) * (Rate - (clcDisc1 + clcDisc2))
                        Else
                            clcDisc3 = (dis3 / percentOn) * (Rate - clcDisc1)
                        End If
                    End If
                End If
                If Not dis4 = 0 Then
                    ' For disc4, code 1 applies it to the full rate. Code 2 applies it after
                    ' discounts 1 to 3, code 3 after discount 1 only, and code 4 after discount 2
                    ' only. Any other code leaves discount 4 at 0.
                    If iDiscalc4 = 1 Then
                        clcDisc4 = (dis4 / percentOn) * Rate
                    ElseIf iDiscalc4 = 2 Then
                        clcDisc4 = (dis4 / percentOn) * (Rate - (clcDisc1 + clcDisc2 + clcDisc3))
                    ElseIf iDiscalc4 = 3 Then
                        clcDisc4 = (dis4 / percentOn) * (Rate - clcDisc1)
                    ElseIf iDiscalc4 = 4 Then
                        clcDisc4 = (dis4 / percentOn) * (Rate - clcDisc2)
                    End If
                End If

                frmSale.txtDiscCommon(8).Text = clcDisc1
                frmSale.txtDiscCommon(9).Text = clcDisc2
                frmSale.txtDiscCommon(10).Text = clcDisc3
                frmSale.txtDiscCommon(11).Text = clcDisc4
                Dim clcAmt As Double
                clcAmt = clcDisc1 + clcDisc2 + clcDisc3 + clcDisc4

                dmCalculateMultiDiscountBasedOnPlanPur = Format(clcAmt, "########0.00###")
            End If
        End If
    End Function

    ''' <summary>
    ''' Holds one stock line from a purchase bill: product numbers, batch, quantities, and the many
    ''' rates and price adjustments that go with it.
    ''' </summary>
    Public Structure DM_STOCKDETAIL_PUR
        'THIS STRUCT IS USED TO STORE STOCK ENTERED IN PURCHASE BILL
        Dim Pno1 As Integer
        Dim pno2 As Integer
        Dim BatchNo As String
        Dim quantity As Double
        Dim purchaserate As Double
        Dim salerate As Double
        Dim MRP As Double
        Dim msrrate As Double
        Dim instRate As Double
        Dim netRate As Double
        Dim EXCISE As Double
        Dim traderate As Double
        Dim SCHEME As String
        Dim DISCOUNT As Double
        Dim Actualrate As Double
        Dim CstSuffered As Double
        Dim FalseScheme As Double
        Dim PRateWExcise As Double
        Dim FExcise As Double
        Dim NewMrp As Double
        Dim NewSaleRate As Double
        Dim Kot As Integer
        Dim fquantity As Double
    End Structure

    ''' <summary>
    ''' If BatchToPrint holds a size such as "12 X 50" or "12*50", the parts are multiplied and the
    ''' rate box is scaled by that product. The old rate is kept in BatchToPrint2. Example: rate 2.5
    ''' with "12 X 50" gives 600, and the rate becomes 1500.00. A plain number in the batch instead
    ''' multiplies the quantity.
    ''' </summary>
    Public Sub asConvertBatchToPrintIntoRateForPUR(ByRef BatchToPrint As String,
                                       ByRef RateObject As System.Windows.Forms.TextBox,
                                       ByRef BatchToPrint2 As System.Windows.Forms.TextBox,
                                       ByRef TextQty As System.Windows.Forms.TextBox)
        Dim JustBefore As String
        Dim STR2PERFORM As String
        On Error Resume Next
        JustBefore = String.Empty
        STR2PERFORM = String.Empty
        Dim arrNumbers() As String
        Dim dblFirstPart As Double
        STR2PERFORM = UCase(BatchToPrint)
        Dim intCounter As Integer
        Dim rsTemp As New ADODB.Recordset
        ' The string was upper-cased, so a lower-case "x" also counts as a separator.
        If InStr(STR2PERFORM, "X") > 0 Or InStr(STR2PERFORM, "*") > 0 Then
            ' LOOKS LIKE 12 X 50 IN BATCHNO OR qTY IS SENT CONVERT IS TO PER SQUARE FORMAT
            If STR2PERFORM.ToUpper.Contains("X") Then
                arrNumbers = Split(STR2PERFORM, "X")
            ElseIf STR2PERFORM.ToUpper.Contains("*") Then
                arrNumbers = Split(STR2PERFORM, "*")
            End If


            If UBound(arrNumbers) > 0 Then      '2 ELEMENTS PRESENT 0,1
                'SEE If AT LEAST ONE IS NUMERIC
                If Not IsNumeric(arrNumbers(0)) And Not IsNumeric(arrNumbers(1)) Then Exit Sub
                ' One non-numeric side becomes 1, so "BOX X 10" multiplies by 10. Only the first
                ' side is replaced if both are checked in this single-line If.
                If Not IsNumeric(arrNumbers(0)) Then arrNumbers(0) = 1 Else If Not IsNumeric(arrNumbers(1)) Then arrNumbers(1) = 1
                If UBound(arrNumbers) > 2 Then
                    If Not IsNumeric(arrNumbers(2)) Then Exit Sub
                End If
                dblFirstPart = 0
                ' Val of any later non-numeric part is 0, which makes the product 0 and leaves the
                ' boxes untouched at the exit check.
                For intCounter = 0 To UBound(arrNumbers)
                    If intCounter = 0 Then
                        dblFirstPart = Val(arrNumbers(intCounter))
                    Else
                        dblFirstPart = dblFirstPart * Val(arrNumbers(intCounter))
                    End If
                Next
            End If
            If dblFirstPart = 0 Then Exit Sub
            Dim rrate As Double
            rrate = Val(RateObject.Text)
            BatchToPrint2.Text = rrate.ToString
            ' The saved original rate is shown only when it is positive.
            If Val(CStr(rrate)) > 0 Then If Not BatchToPrint2.Visible Then BatchToPrint2.Visible = True

            Dim TRATE As Double
            TRATE = 0
            TRATE = dblFirstPart * rrate
            RateObject.Text = Format(TRATE, "#######.00")
        Else
            ' Example: quantity 3 with batch "4" becomes 12, and an empty or zero quantity becomes
            ' 4. A negative quantity is left as it is.
            If IsNumeric(STR2PERFORM) Then
                If Val(TextQty.Text) > 0 Then
                    TextQty.Text = Val(TextQty.Text) * STR2PERFORM
                ElseIf Val(TextQty.Text) = 0 Then
                    TextQty.Text = STR2PERFORM
                End If
            End If
        End If
    End Sub

    Private Delegate Sub jkoperationjk(ByVal obj As Object)
End Module
