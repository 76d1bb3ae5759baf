' Sums the tax on one stock-transfer-out invoice by walking its detail rows and, for each row,
' every step of the tax plan named by that row's taxper field. Each plan step picks a base amount
' from the rate or the MRP, may add tax already computed by earlier steps, and applies its
' percent. The result is added, rounded to two decimals, to a running total. Plan steps are read
' in their orderby sequence, and sp_tax_tmp and s_s carry results from one step to the next, so
' the step order changes the outcome.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Partial Module ModDos
    ''' <summary>
    ''' Expects MyTempSale to be positioned on a row with an invno field. The result covers all
    ''' detail rows of that invoice together, because Amount is never reset between rows.
    ''' </summary>
    Public Function TransferoutOnAmtTotalTax(ByVal MyTempSale As ADODB.Recordset) As Object
        ' Any runtime error skips only the failing statement, so a failed query or a bad field
        ' value does not stop the loop, and the function still returns whatever total it has
        ' reached.
        On Error Resume Next

        Dim invno, orgmrp, mrp, quantity, freequantity, taxper, discountper, pp, PackingType, Purchasetax, mfd, exdate, Not_in_stock, qty, Value_at_Inv_Time, last_update_date, batchid, P_batchno, rate, per As Object
        Dim otaxrate, otaxnet, ototaltaxamount, gsttotalamount As Object
        Dim Addexpence, T_Expence, T_Amt, FreeAmount, ValueAtPurchaseTime, ValueAtSaleTime, PerPiceIncTax, StockTransfer, P_detailid, FaceValue As Object
        Dim scdis, schdisamt, lessamt As Object
        Dim net, totaltaxamount As String
        Dim sp, s_s As Object
        Dim sp_t_tax As Object
        Dim rs_tx As New ADODB.Recordset
        Dim rs_t As New ADODB.Recordset
        Dim t_tax_amt As Object
        Dim sp_tax_tmp As Object
        Dim amount As Double
        Dim i As Integer
        Dim it_o As Object
        Dim it_d As Object
        Dim ts As Double
        Dim TData As String = String.Empty
        Dim Taxable_Amt As Object
        Dim Non_Reim_Tax_At_Rate As Object
        Dim p_qty As Object
        Dim PP_PER As Object
        Dim LLessAmt As Object
        Dim Taxable_SGST_Amt As Object
        Dim DR As Double
        Dim IGST_AMT, GRN_QTY, Price_Dif, AmountAfterDisc, IgstTaxableAmt, C_GST_AMT, S_GST_AMT As Object
        Dim TDISCOUNTPER As Object
        Dim GRN_Addl_Chg As Object

        Dim SGSTAMT As Object
        Dim SR As Double

        Dim HsnCode As Object
        Dim Products As Object
        Dim billdate As Object

        invno = MyTempSale("invno").Value
        ' The invoice number is left-trimmed and its single quotes are doubled before it goes into
        ' the SQL text. Cursor type 3 is a static cursor, which lets RecordCount below report the
        ' real row count.
        rs_t.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(invno), "'", "''") & "'", G_Con, 3)

        If rs_t.RecordCount > 0 Then
            rs_t.MoveFirst()
            totaltaxamount = CStr(0)
            amount = 0
            While rs_t.EOF = False
                P_detailid = 0
                ' A nonzero orgmrp is used. When it is zero, empty or non-numeric, Val gives 0 and
                ' the row's mrp is used instead.
                P_detailid = Val(rs_t("orgmrp").Value)
                If P_detailid <> 0 Then
                    orgmrp = P_detailid
                Else
                    orgmrp = rs_t("mrp").Value
                End If
                quantity = rs_t("quantity").Value
                freequantity = rs_t("freequantity").Value
                taxper = rs_t("taxper").Value
                discountper = rs_t("discountper").Value
                rate = rs_t("rate").Value
                tt = 0
                net = 0
                totaltaxamount = sp
                tt = totaltaxamount
                ' Per-row working values restart at zero here. sp_tax_tmp then gathers tax from
                ' earlier plan steps of this row, so later steps can tax on top of it.
                sp = CStr(0)
                sp_tax_tmp = CStr(0)
                DR = 0
                T_Amt = CStr(0)
                Addexpence = CStr(0)
                T_Expence = CStr(0)
                FreeAmount = CStr(0)
                net = ""
                net = taxper
                If rs_tx.State = 1 Then rs_tx.Close()
                ' The row's taxper value serves as the tax plan name. Its steps load in orderby
                ' order, which matters because each step reads values left by the steps before it.
                rs_tx.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(net)), "'", "''") & "') order by orderby asc", G_Con, 3)
                t_tax_amt = CStr(0)
                If rs_tx.RecordCount > 0 Then
                    rs_tx.MoveFirst()
                Else
                End If


                While rs_tx.EOF = False

                    Taxable_SGST_Amt = rs_tx("taxsur").Value

                    TDISCOUNTPER = rs_tx("afterbefore").Value
                    Non_Reim_Tax_At_Rate = rs_tx("taxonrate").Value
                    Taxable_Amt = rs_tx("taxonfree").Value
                    PP_PER = rs_tx("calculateon").Value
                    LLessAmt = rs_tx("LessPerOnAmt").Value

                    ' taxonrate chooses the base. A value of 1 uses the transfer rate times
                    ' quantity and puts discountper percent of it into sp_t_tax as a deduction. A
                    ' value of 2 uses MRP times quantity. A value of 3 strips this step's percent
                    ' out of an MRP-inclusive price.
                    If Non_Reim_Tax_At_Rate = 1 Then ' tax calculate on mrp 
                        If Taxable_Amt = False Then 'Not on fee qty 
                            sp = rate * quantity
                            p_qty = rate * quantity
                        Else ' on free qty 
                            sp = rate * quantity
                            p_qty = rate * quantity
                        End If


                        ' for calculate on amount
                        If T_Amt > 0 Then
                            sp_t_tax = T_Amt
                        Else
                            sp_t_tax = sp * discountper / 100
                        End If
                        If Addexpence > 0 Then
                            sp_t_tax = sp_t_tax + Addexpence
                        End If

                    ElseIf Non_Reim_Tax_At_Rate = 2 Then ' only on purchase

                        If Taxable_Amt = False Then 'on fee qty 
                            sp = orgmrp * quantity
                        Else ' on free qty 
                            sp = orgmrp * quantity
                        End If
                        sp_t_tax = 0
                    ElseIf Non_Reim_Tax_At_Rate = 3 Then  ' only exclusive of mrp
                        If Taxable_Amt = False Then 'on fee qty 
                            ' Example: percent 12, orgmrp 112 and quantity 1 give 100 / 112 * 112
                            ' = 100, the amount before tax.
                            sp = ((100 / (100 + Val(rs_tx("percent").Value))) * orgmrp * quantity)
                        Else ' on free qty 
                            sp = ((100 / (100 + Val(rs_tx("percent").Value))) * orgmrp * quantity)
                        End If
                        sp_t_tax = 0
                    End If


                    ' added tax on tax below new

                    If PP_PER = 2 Then
                        sp = sp

                    Else
                        sp = sp + sp_tax_tmp
                    End If

                    ' LessPerOnAmt cuts the base by that percent. For example, 10 on a base of 200
                    ' leaves 180.
                    If LLessAmt <> 0 Then
                        sp = sp - (sp * LLessAmt / 100)
                    End If
                    If scdis <> 0 Then
                        sp = sp + ((scdis * quantity))
                    End If

                    If less > 0 Then
                        sp_t_tax = sp_t_tax - (sp_t_tax * less / 100)
                    End If


                    totaltaxamount = CStr(sp)
                    tt = totaltaxamount
                    'total tax in the amount on mrp 
                    If Val(rs_tx("percent").Value) >= 0 Then

                        ' taxsur 2 makes the step a surcharge. Its base becomes the previous
                        ' step's tax in s_s when calculateon is 2, and otherwise the tax gathered
                        ' so far in sp_tax_tmp.
                        If rs_tx("taxsur").Value = 2 Then ' adding surcharge tax 
                            If PP_PER = 2 Then
                                tt = s_s
                            Else
                                tt = sp_tax_tmp
                            End If
                        End If

                        ' afterbefore 1 taxes the base less the deduction held in sp_t_tax. Any
                        ' other value taxes the full base.
                        If rs_tx("afterbefore").Value = 1 Then
                            t_tax_amt = tt - sp_t_tax
                        Else
                            t_tax_amt = tt
                        End If

                        If rs_tx("afterbefore").Value = 1 Then
                            ' taxsur 3 steps subtract their amount from totaltaxamount and add it
                            ' to s_s. They do not set DR, so the DR added to Amount afterwards is
                            ' the one left by the previous step of this row, or 0.
                            If rs_tx("taxsur").Value = 3 Then ' adding surcharge tax 
                                sp_tax_tmp = sp_tax_tmp - s_s + ((tt - sp_t_tax) * (rs_tx("percent").Value) / 100)
                                s_s = s_s + ((tt - sp_t_tax) * (rs_tx("percent").Value) / 100)
                                totaltaxamount = totaltaxamount - (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))
                            Else
                                sp_tax_tmp = sp_tax_tmp - s_s + ((tt - sp_t_tax) * (rs_tx("percent").Value) / 100)
                                sp_t_tax = sp_t_tax + (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))
                                DR = (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))

                                totaltaxamount = totaltaxamount + (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))

                            End If

                        Else
                            If rs_tx("taxsur").Value = 3 Then ' adding surcharge tax 
                                sp_tax_tmp = sp_tax_tmp - s_s + ((tt - sp_t_tax) * (rs_tx("percent").Value) / 100)
                                s_s = s_s + (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))
                                totaltaxamount = totaltaxamount - (((tt - sp_t_tax) * (rs_tx("percent").Value) / 100))
                            Else
                                sp_tax_tmp = sp_tax_tmp - s_s + (((tt) * (rs_tx("percent").Value) / 100))
                                sp_t_tax = sp_t_tax + ((tt) * (rs_tx("percent").Value) / 100)
                                ' Example: taxonrate 2, orgmrp 100, quantity 2, percent 5,
                                ' afterbefore 0 and taxsur 1 give tt 200, and DR = 200 * 5 / 100 =
                                ' 10, which is then added to Amount.
                                DR = (((tt) * (rs_tx("percent").Value) / 100))
                                totaltaxamount = totaltaxamount + (((tt) * (rs_tx("percent").Value) / 100))


                            End If
                        End If

                        If t_tax_amt = 0 Then t_tax_amt = sp_t_tax

                        If rs_tx("taxsur").Value = 1 Then 'simply taxabal amount 
                            tt = totaltaxamount
                        Else
                            If rs_tx("taxsur").Value = 3 Then 'simply taxabal amount 
                                tt = totaltaxamount

                            End If


                        End If


                        ' Each DR is rounded to two decimals through Format before it is added, so
                        ' the total is a sum of rounded amounts. Amount and amount are one
                        ' variable, since Visual Basic ignores case.
                        Amount = Amount + Format(DR, "########0.00")
                        ' Steps flagged reimbursable also add their DR to SR, which grows across
                        ' all rows and steps.
                        If rs_tx("reimbursable").Value = True Then
                            SR = SR + DR
                        End If


                    End If

                    rs_tx.MoveNext()
                    ' s_s takes this step's DR so the next step can use it as the previous tax. It
                    ' is not reset per detail row, so the first step of a row sees the last value
                    ' from the row before.
                    s_s = DR
                End While

                rs_t.MoveNext()

            End While
        End If
        ' The sum over every detail row and plan step is returned as text with two decimals. With
        ' no detail rows it is 0.00.
        Return Format(Amount, "###########0.00")
    End Function

End Module
