' Holds three routines for the sample-distribution form: one resets its fields, one deletes a
' saved sample invoice and reverses its ledger, credit, receipt and stock effects, and one moves a
' chosen credit entry from two paired lists back into the edit fields. SampleDelete reads the
' invoice number from Text5 and the party from Combo2. It then works through the shared pms tables
' and database: the header sits in Mytable305, the detail rows in Mytable306, and the adjustments
' and stock are handled with SQL. Each table's Index must be set before its Seek. Every routine
' uses On Error Resume Next, so a failing step is skipped and the remaining steps still run.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Module Module1400
    ''' <summary>
    ''' isAllClear only decides whether Combo7 is emptied; every other field is reset either way.
    ''' </summary>
    Public Sub SampleClear(ByVal Form305 As Form305, Optional ByVal isAllClear As Boolean = True)
        On Error Resume Next

        Form305.Check3.Checked = False
        Form305.Combo2.Text = ""
        Form305.Text2.Text = ""
        Form305.Text3.Text = ""
        Form305.Text7.Text = ""

        If isAllClear = True Then
            Form305.Combo7.Text = ""
        End If

        Form305.Combo9.Text = ""
        ' Each date box has its mask removed, its text emptied and the day/month/year mask put
        ' back, and the same three steps repeat for every masked field below.
        Form305.Text17.Mask = ""
        Form305.Text17.Text = ""
        Form305.Text17.Mask = "##/##/####"
        Form305.Text29.Text = ""
        Form305.Text13.Text = ""
        Form305.Text8.Text = ""
        Form305.Text9.Text = ""
        Form305.Text51.Text = ""
        Form305.Text11.Text = ""
        Form305.Text10.Text = ""
        Form305.Text14.Text = ""
        Form305.Text18.Mask = ""
        Form305.Text18.Text = ""
        Form305.Text18.Mask = "##/##/####"
        Form305.Text41.Text = ""
        Form305.Text42.Text = ""
        Form305.Text24.Text = ""
        Form305.Text22.Mask = ""
        Form305.Text22.Text = ""
        Form305.Text22.Mask = "##/##/####"
        Form305.Text40.Text = ""
        Form305.Text4.Text = ""
        Form305.Text31.Text = ""
        Form305.Text12.Text = ""
        Form305.Text6.Mask = ""
        Form305.Text6.Text = ""
        Form305.Text6.Mask = "##/##/####"
        Form305.Text26.Text = ""
        Form305.Text30.Mask = ""
        Form305.Text30.Text = ""
        Form305.Text30.Mask = "##/##/####"
        Form305.Text25.Text = ""
        Form305.Text16.Text = ""
        Form305.Text44.Text = ""
        Form305.Text54.Text = ""
        Form305.Text37.Text = ""
        Form305.Text52.Text = ""
        Form305.Text53.Text = ""
        Form305.Text20.Text = ""
        Form305.Text15.Mask = ""
        Form305.Text15.Text = ""
        Form305.Text15.Mask = "##/##/####"
        Form305.Text27.Text = ""
        Form305.Text34.Text = ""
        Form305.Text46.Text = ""
        Form305.Text47.Text = ""

        Form305.List19.Items.Clear()
        Form305.List20.Items.Clear()
        Form305.Text50.Mask = ""
        Form305.Text50.Text = ""
        Form305.Text50.Mask = "##/##/####"
        Form305.Text49.Text = ""
        Form305.Text39.Text = ""
        Form305.Text38.Text = ""
        Form305.Text36.Text = ""

        ' Text6 was emptied above and is now filled with today's date, so a fresh entry starts
        ' dated today.
        Form305.Text6.Text = Format(Now, "dd/MM/yyyy")

        dmResizeSampleDetailGrid(Form305.MSHFlexList)
        Form305.TextPrd.Text = ""
        Form305.Text51.Text = ""

        Form305.Text13.Text = ""
        Form305.Text43.Text = ""
        Form305.Text23.Text = ""
        Form305.Text19.Text = ""
        ' Text45 is reset to "0" rather than left empty.
        Form305.Text45.Text = "0"

        Form305.Text8.Text = ""
        Form305.Text32.Text = ""
        Form305.Text9.Text = ""
    End Sub

    ''' <summary>
    ''' The caller's userLogProduct list is always replaced by a new list, which gets one "D" entry
    ''' per detail row deleted in the stock loop.
    ''' </summary>
    Public Sub SampleDelete(ByVal Form305 As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim Invoice As String = String.Empty
        Dim i, Party, SPos As Integer
        Dim Code As Integer
        Dim Quantity As Double
        Dim BatchNo As String = String.Empty
        Dim PurchaseRate As Double
        Dim CreditNo As String = String.Empty
        Dim r As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Pno1, Pno2 As Integer
        Dim berr As String = String.Empty
        Dim berradjust1 As String = String.Empty
        Dim berradjust2 As String = String.Empty
        Dim berradjust3 As String = String.Empty

        ' The "sale1" index makes the Seek below match the header on the invoice number.
        pms.Mytable305.Index = "sale1"


        Invoice = Form305.Text5.Text
        ' An empty invoice number shows a message and skips everything, the stock reversal
        ' included.
        If (Invoice = "") Then
            MsgBox("Invoice Not Found")
        Else
            pms.Mytable305.Seek("=", Invoice)

            If pms.Mytable305.NoMatch = False Then   ''for Entry to be in sale table     

                ' The invoice is sent to the recycle routine before any table is changed.
                Sk_ModDeleRec.SK_SendToRecycle(Invoice, "INVNO", 0, "sample", "SAMPLE DISTRIBUTION", "sampledetail", "Invno", "Pno1", "batchno", "quantity,freequantity,repqty", "1,0", "", "", "", "", "", "", "DEL")

                ' Mytable3 is sought by the party code with whatever index it already has, and its
                ' debit is cut by the invoice gross, e.g. debit 5000 minus gross 1200 leaves 3800.
                pms.Mytable3.Seek("=", pms.Mytable305.Fields("pcode").Value)
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - pms.Mytable305.Fields("gross").Value
                pms.Mytable3.Update()

                ' The header is put into edit mode so that paid can be changed below, and the
                ' record is deleted after both adjustment loops.
                pms.Mytable305.Edit()

                ' Type 1 adjustment rows link this invoice to credit notes, and single quotes are
                ' doubled so the invoice text fits in the SQL literal.
                berradjust1 = "select adjustvalue.* from adjustvalue where fromno ='" & Replace(Invoice.Trim, "'", "''") & "' and type =1 order by orderby"
                r = pms.Db.OpenRecordset(berradjust1, RecordsetTypeEnum.dbOpenDynaset)

                ' MoveFirst is called only when rows exist; on an empty recordset EOF is already
                ' true and the loop does not run.
                If r.RecordCount > 0 Then r.MoveFirst()
                While r.EOF = False
                    If IsDBNull(r.Fields("tono").Value) Then CreditNo = "" Else CreditNo = r.Fields("tono").Value
                    ' Val of the text form turns a null or blank amount into 0, so the update then
                    ' subtracts nothing.
                    PurchaseRate = Val(r.Fields("amount").Value.ToString)
                    berradjust2 = "update credit set paid=paid-" & PurchaseRate.ToString.Trim & " where creditno='" & Replace(CreditNo.Trim, "'", "''") & "'"
                    pms.Db.Execute(berradjust2)
                    r.Delete()
                    r.MoveNext()
                End While

                ' The total adjustment is taken back off paid, e.g. paid 1000 with adjustment 300
                ' becomes 700.
                pms.Mytable305.Fields("paid").Value = pms.Mytable305.Fields("paid").Value - pms.Mytable305.Fields("adjustment").Value

                ' Type 11 rows point to money receipts, which are matched on both the receipt
                ' number and the header's party code.
                berradjust3 = "select adjustvalue.* from adjustvalue where fromno ='" & Replace(Invoice.Trim, "'", "''") & "' and type =11 order by orderby"
                r = pms.Db.OpenRecordset(berradjust3, RecordsetTypeEnum.dbOpenDynaset)
                If r.RecordCount > 0 Then r.MoveFirst()
                While r.EOF = False
                    If IsDBNull(r.Fields("tono").Value) Then CreditNo = "" Else CreditNo = r.Fields("tono").Value
                    PurchaseRate = Val(r.Fields("amount").Value.ToString)
                    Code = Val(pms.Mytable305.Fields("pcode").Value.ToString)
                    berradjust2 = "update moneydetail set paid=paid-" & PurchaseRate.ToString.Trim & " where mno='" & Replace(CreditNo.Trim, "'", "''") & "' and pcode=" & Code.ToString.Trim
                    pms.Db.Execute(berradjust2)
                    r.Delete()
                    r.MoveNext()
                End While

                pms.Mytable305.Delete()

            End If
            ' The stock reversal runs whenever the invoice number is non-empty, even when no
            ' header was found.
            berr = Form305.Combo2.Text
            If (berr = "") Then
                MsgBox("Party Not Found")
            Else


                '-----------------------------For Stock Updating-----------------
                SPos = berr.LastIndexOf(" ") + 1
                ' The party code is the text after the last space, e.g. "ABC TRADERS 42" gives
                ' SPos 12 and Party 42; with no space, SPos is 0 and the whole text is taken.
                Party = berr.Substring(SPos)

                pms.Mytable2.Index = "stock1"
                userLogProduct = New List(Of PmsUtl.UserLogModel)
                ' The loop runs Val(Text20) times, and each pass looks up the first remaining
                ' detail row for the invoice; a pass that finds no row does nothing.
                For i = 1 To Val(Form305.Text20.Text)


                    pms.Mytable306.Index = "saledetail1"
                    pms.Mytable306.Seek("=", Invoice)

                    If pms.Mytable306.NoMatch = False Then

                        userLogProduct.Add(New PmsUtl.UserLogModel(Val(pms.Mytable306.Fields("pno1").Value.ToString), pms.Mytable306.Fields("batchno").Value, CDbl(pms.Mytable306.Fields("rate").Value), CDbl(pms.Mytable306.Fields("discountper").Value), "D", CInt(pms.Mytable306.Fields("ProductPos").Value)))

                        ' Sold, free and replacement quantities all go back to stock, e.g. 10 + 2
                        ' + 1 adds 13.
                        Quantity = Val(pms.Mytable306.Fields("quantity").Value.ToString)
                        Quantity = Quantity + pms.Mytable306.Fields("freequantity").Value
                        Quantity = Quantity + pms.Mytable306.Fields("repqty").Value

                        Pno1 = Val(pms.Mytable306.Fields("pno1").Value.ToString)
                        Pno2 = Val(pms.Mytable306.Fields("pno2").Value.ToString)

                        If (IsDBNull(pms.Mytable306.Fields("batchno").Value)) Then BatchNo = "" Else BatchNo = pms.Mytable306.Fields("batchno").Value

                        ' The stock row is matched on product number and batch.
                        berradjust2 = "update  stock set quantity=quantity+" & Quantity.ToString.Trim & " where pno1=" & Pno1.ToString.Trim & " and batchno='" & Replace(BatchNo.Trim, "'", "''") & "'"
                        pms.Db.Execute(berradjust2)

                        ' Godown stock is also adjusted, but only when the row names a non-blank
                        ' godown.
                        If Not IsDBNull(pms.Mytable306.Fields("godownname").Value) Then
                            If (Not pms.Mytable306.Fields("godownname").Value.ToString.Trim = "") Then
                                PmsUtl.asUpdateGodownStockFromInvoice(pms.Mytable306.Fields("godownname").Value.ToString.Trim, Pno1, BatchNo.Trim, Quantity, 1, Val(pms.Mytable306.Fields("mrp").Value), "")
                            End If
                        End If

                        ' Deleting the row lets the next pass's Seek reach the following row of
                        ' the same invoice.
                        pms.Mytable306.Delete()

                    End If

                Next i
                BatchNo = Nothing
                Quantity = Nothing
                i = Nothing
                Party = Nothing
                SPos = Nothing
                berr = Nothing
                Code = Nothing
                berradjust2 = Nothing
                PurchaseRate = Nothing
                CreditNo = Nothing
                r = Nothing
                Invoice = Nothing
                Pno1 = Nothing
                Pno2 = Nothing
                berradjust1 = Nothing
                berradjust3 = Nothing
                '---------------------For Stock Updating Ends Here (sales)

            End If
        End If
    End Sub
    ''' <summary>
    ''' List19 holds credit numbers and List20 the matching amounts at the same positions. The
    ''' selected pair is shown in detail, returned to the edit fields, taken off the running total
    ''' and removed from both lists.
    ''' </summary>
    Public Sub SampleCreditListAddUp(ByVal Form305 As Object)
        On Error Resume Next
        Dim I As Integer
        pms.Mytable18.Index = "credit1"

        I = Form305.List19.SelectedIndex
        ' The index is copied to List20 so that its Text gives the amount paired with the chosen
        ' credit.
        Form305.List20.SelectedIndex = I
        pms.Mytable18.Seek("=", Val(Form305.List19.Text))
        If Not (pms.Mytable18.NoMatch) Then
            If Not (IsDBNull(pms.Mytable18.Fields("creditdate").Value)) Then
                Form305.Text15.Text = Format(CDate(pms.Mytable18.Fields("creditdate").Value), "dd/MM/yyyy")
            Else
                ' With no credit date, the box is filled with the mask's literal layout instead.
                Form305.Text15.Text = "  /  /    "
            End If

            Form305.Text27.Text = Format(Val(pms.Mytable18.Fields("gross").Value.ToString), "########0.00")
            ' Text34 shows the balance left, e.g. gross 1500 minus a listed amount of 400 gives
            ' 1100.
            Form305.Text34.Text = Val(pms.Mytable18.Fields("gross").Value.ToString) - Val(Form305.List20.Text)
            Form305.Text46.Text = Format(Val(Form305.List20.Text.ToString), "########0.00")
        End If
        Form305.Combo3.Text = Form305.List19.Text
        Form305.Text47.Text = Form305.List20.Text
        ' The running total in Text48 drops by the removed amount, e.g. 2000 becomes 1600.00.
        Form305.Text48.Text = Format(Val(Form305.Text48.Text) - Val(Form305.List20.Text), "########0.00")
        ' When nothing is selected, SelectedIndex is -1, so neither list is changed.
        If I >= 0 Then
            Form305.List19.Items.RemoveAt(I)
            Form305.List20.Items.RemoveAt(I)
        End If
        ' Focus returns to Combo3, which now holds the credit number to re-edit.
        Form305.Combo3.Focus()
        I = 0
    End Sub

End Module
