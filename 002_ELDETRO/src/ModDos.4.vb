' Computes one money total for a transfer-out invoice from its free goods and tax plans. Each
' detail line of the invoice is read from transferoutdetail, and the taxplan rows named by its tax
' code are applied in orderby order. The base amount that each tax row with a positive percent is
' charged on is added to a single total. Tax rows on the same detail line share running totals, so
' later rows can compute on the tax of earlier ones. The total is returned as text with two
' decimals.
Imports System.Data.Sql
Imports ADODB
Imports System.Math
Imports System.Net.Mail
Imports System.IO.Compression
Imports Microsoft.Office.Interop
Imports System.Configuration.ConfigurationManager
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Windows
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Newtonsoft.Json
Imports PmsRmAppNet4V2
Imports ICSharpCode.SharpZipLib
Imports System.Management

Partial Module ModDos
    ''' <summary>
    ''' Takes the sale recordset at its current row and uses only its invno field. It has no
    ''' declared return type, so the formatted string comes back as an Object.
    ''' </summary>
    Public Function TransferoutFreeOnAmt(ByVal MyTempSale As ADODB.Recordset)
        ' Any runtime error, such as a failed query or a null field, moves on to the next
        ' statement instead of raising, so the function still returns a value.
        On Error Resume Next
        Dim Myrrm As New ADODB.Recordset
        Dim Myrrm2 As New ADODB.Recordset
        Dim tableused As String = ""
        Dim myitem
        Dim myMRP, Myqty, MyFQuantity, MyTax, MyDisc, MyRate, MyTotal, Taxable, Myless, Myless2, Taxablediscount
        Dim TotalTaxable, MySubTotal, TaxableDept, taxsum, taxtotal, Mydiscount
        Dim newamount, myamount As Object, free1, myamount2 As Double
        Dim Mylahirate, Mybhanparate, MyLahirate_bhanpaRate, MyNetAmount As Double

        myitem = MyTempSale.Fields("invno").Value
        ' Single quotes in the invoice number are doubled and leading spaces are trimmed before
        ' the number is placed in the SQL text. A static cursor is used so that RecordCount gives
        ' a real count.
        Myrrm.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(myitem), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' When the invoice has no detail rows, nothing is added and the result is "0.00".
        If (Myrrm.RecordCount > 0) Then
            Myrrm.MoveFirst()
            TotalTaxable = 0
            myamount2 = 0

            Do While Myrrm.EOF = False
                myMRP = Myrrm.Fields("mrp").Value
                Myqty = Myrrm.Fields("quantity").Value
                MyFQuantity = Myrrm.Fields("freequantity").Value
                MyTax = Myrrm.Fields("taxper").Value
                MyDisc = Myrrm.Fields("discountper").Value
                MyRate = Myrrm.Fields("rate").Value
                tt = 0
                MySubTotal = 0
                MyTotal = myamount
                tt = MyTotal
                Taxable = 0
                TaxableDept = 0
                Dim bhanpa As Double = 0
                Myless = 0
                taxsum = 0
                ' Myless2 holds the running tax of the current detail line. It is reset here so
                ' that tax from one line never carries into the next.
                Myless2 = 0
                Dim mytax1 As String = ""
                mytax1 = MyTax
                If Myrrm2.State = 1 Then Myrrm2.Close()
                ' The orderby sort matters because each tax row can build on the tax added by the
                ' rows before it.
                Myrrm2.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(mytax1)), "'", "''") & "') order by orderby asc", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                taxtotal = 0
                If Myrrm2.RecordCount > 0 Then
                    Myrrm2.MoveFirst()
                Else
                End If
                Dim amtsur3
                Dim amtsur2
                Dim amtsur1
                Dim bhanpa1
                Dim bhanpa2
                Dim mydiscountamount

                Do While Myrrm2.EOF = False

                    Dim amtsur = Myrrm2.Fields("taxsur").Value
                    Dim afterbefore = Myrrm2.Fields("afterbefore").Value
                    Dim taxation = Myrrm2.Fields("taxonrate").Value
                    Dim taxonfree = Myrrm2.Fields("taxonfree").Value
                    Dim calculateon = Myrrm2.Fields("calculateon").Value
                    Dim lpo = Myrrm2.Fields("LessPerOnAmt").Value
                    ' taxonrate picks the base. A value of 1 uses rate times the paid or free
                    ' quantity. A value of 2 uses MRP times the free quantity. A value of 3 uses
                    ' MRP times the free quantity with this row's percent taken out. Other values
                    ' keep the base from the previous row.
                    If taxation = 1 Then
                        If taxonfree = False Then
                            myamount = MyRate * Myqty
                            Taxablediscount = 0
                        Else
                            myamount = MyRate * MyFQuantity
                            Taxablediscount = 0
                        End If

                        If mydiscountamount > 0 Then
                            Mydiscount = mydiscountamount
                        Else

                            ' Taxablediscount is set to zero in both branches above, so this
                            ' percentage discount comes out as zero.
                            Mydiscount = (Taxablediscount * MyDisc / 100)
                        End If
                        If bhanpa1 > 0 Then
                            Mydiscount = Mydiscount + bhanpa1
                        End If
                    ElseIf taxation = 2 Then
                        If taxonfree = False Then
                            myamount = 0
                        Else
                            myamount = MyMrp * MyFQuantity
                        End If
                        Mydiscount = 0
                    ElseIf taxation = 3 Then
                        If taxonfree = False Then
                            myamount = 0
                        Else
                            ' The percent is stripped from an inclusive MRP. With percent 12, MRP
                            ' 112 and one free unit, the base is 100/112 × 112 = 100.
                            myamount = (100 / (100 + Val(Myrrm2.Fields("percent").Value))) * MyMrp * MyFQuantity
                        End If
                        Mydiscount = 0
                    End If
                    If calculateon = 2 Then
                        myamount = myamount
                    Else
                        ' Unless calculateon is 2, the tax already added on this detail line is
                        ' added to the base, which gives tax on tax.
                        myamount = myamount + Myless2
                    End If
                    If lpo <> 0 Then
                        ' LessPerOnAmt lowers the base by a percent. For example, 200 with 10
                        ' becomes 180.
                        myamount = myamount - ((myamount * lpo) / 100)
                    End If
                    If bhanpa2 <> 0 Then
                        myamount = myamount + (bhanpa2 * Myqty)
                    End If
                    ' When less is positive, the discount is cut by that percent before tax is
                    ' worked out.
                    If less > 0 Then
                        Mydiscount = Mydiscount - ((Mydiscount * less) / 100)
                    End If
                    MyTotal = myamount
                    tt = MyTotal
                    ' Rows with a zero or non-numeric percent add nothing to the result or to the
                    ' running totals.
                    If Val(Myrrm2.Fields("percent").Value) > 0 Then
                        ' A taxsur of 2 charges this row on the tax so far rather than on the
                        ' amount. It uses taxsum when calculateon is 2 and Taxable otherwise.
                        If Myrrm2.Fields("taxsur").Value = 2 Then
                            If calculateon = 2 Then
                                tt = taxsum
                            Else
                                tt = Taxable
                            End If
                        End If

                        ' An afterbefore of 1 takes the discount off the base before tax is
                        ' charged.
                        If Myrrm2.Fields("afterbefore").Value = 1 Then
                            newamount = tt - Mydiscount
                        Else
                            newamount = tt
                        End If
                        If Myrrm2.Fields("afterbefore").Value = 1 Then
                            If Myrrm2.Fields("taxsur").Value = 3 Then 'sur on dept
                                ' A taxsur of 3 is kept in its own totals and is subtracted from
                                ' MyTotal, not added to it.
                                TaxableDept = (Taxable - TaxableDept) + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                amtsur3 = amtsur3 + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                MyTotal = MyTotal - ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                            Else 'sur on tax
                                Taxable = (Taxable - TaxableDept) + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                Myless2 = Myless2 + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                bhanpa = (tt - Mydiscount) * Myrrm2.Fields("percent").Value / 100
                                MyTotal = MyTotal + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                            End If
                        Else
                            If Myrrm2.Fields("taxsur").Value = 3 Then 'sur on dept
                                TaxableDept = (Taxable - TaxableDept) + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                amtsur3 = amtsur3 + ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                                MyTotal = MyTotal - ((tt - Mydiscount) * Myrrm2.Fields("percent").Value) / 100
                            Else 'sur on tax
                                Taxable = (Taxable - TaxableDept) + (tt * Myrrm2.Fields("percent").Value) / 100
                                Myless2 = (Myless2) + (tt * Myrrm2.Fields("percent").Value) / 100
                                bhanpa = tt * Myrrm2.Fields("percent").Value / 100
                                MyTotal = MyTotal + (tt * Myrrm2.Fields("percent").Value) / 100
                            End If
                        End If
                        ' taxsum keeps the first non-zero running tax of the line and is not
                        ' updated after that.
                        If taxsum = 0 Then
                            taxsum = Myless2
                        End If
                        If Myrrm2.Fields("taxsur").Value = 1 Then
                            tt = MyTotal
                        ElseIf Myrrm2.Fields("taxsur").Value = 3 Then
                            tt = MyTotal

                        End If
                        ' The base is added here, not the tax. For example, rate 10 with 5 free
                        ' units gives 50, and a 5% row adds 50. A second row with calculateon 1
                        ' then adds 52.5, because it includes the 2.5 tax from the first row.
                        myamount2 = myamount2 + newamount
                        If Myrrm2.Fields("reimbursable").Value = True Then
                            free1 = free1 + bhanpa
                        Else
                        End If
                    End If
                    Myrrm2.MoveNext()
                    ' Myless keeps the tax of the row just processed. It is read back only through
                    ' bhanpa.
                    Myless = bhanpa
                Loop
                Myrrm.MoveNext()
            Loop
        End If
        ' The format pads to at least one whole digit and two decimals, so 102.5 becomes "102.50".
        TransferoutFreeOnAmt = Format(myamount2, "###########0.00")
    End Function

End Module
