' Builds a net transfer-out summary for each product and batch over a date range, and fills
' caller-supplied Windows Forms list boxes and a total text box with it. One query unions grouped
' transfer-out detail lines, tagged '1', with finalised return lines (status 'F'), tagged '2'. The
' rows are sorted so that each product and batch pair arrives as consecutive rows, with its
' transfer row first. A single pass keeps a running net quantity, free quantity and amount for the
' current pair, adding type 1 rows and subtracting the others. It writes one item to every
' supplied list each time the pair changes and once more after the loop, so item n in every list
' describes the same pair.
Imports VB = Microsoft.VisualBasic
Imports System.ServiceProcess
Imports System.Management
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Web.Script.Serialization
Imports ZXing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports ADODB
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports Ionic.Zip
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Module PmsUtl

    ''' <summary>
    ''' Returns the number of product and batch groups written, or 0 when the query finds no rows.
    ''' Any list argument that is omitted or is not a ListBox is skipped, and the grand total goes
    ''' to P_Nbox only when it is a TextBox.
    ''' </summary>
    Public Function Sk_TrOutProductInfo_1(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, Optional ByRef P_Nbox As Object = Nothing, Optional ByRef P_Lst1 As Object = Nothing, Optional ByRef P_Lst2 As Object = Nothing, Optional ByRef P_Lst3 As Object = Nothing, Optional ByRef P_Lst4 As Object = Nothing, Optional ByRef P_Lst5 As Object = Nothing, Optional ByRef P_Lst6 As Object = Nothing, Optional ByRef P_Lst7 As Object = Nothing, Optional ByRef P_Lst8 As Object = Nothing, Optional ByRef P_Lst9 As Object = Nothing, Optional ByRef P_Lst10 As Object = Nothing, Optional ByRef P_Lst11 As Object = Nothing) As Integer
        ' With errors resumed, a failing step does not stop the function, and the variables keep
        ' whatever values they already held for the lines that follow.
        On Error Resume Next
        Dim Cnt As Integer, rsTemp As Recordset, ConRst As Connection, SrchStr1 As String, SrchStr2 As String
        Dim TrOutFree As Double, TrOutDisc As Double, TrOutQty As Double, PrevStr As String
        Dim lQty As Double, lAmt As Double, lFree As Double
        Dim PrdName As String, RMmrp As String
        Dim RmBatchNo As String, RmRate As String, RmExpDate As String, RmGodown As String, RmPacking As String, RmBatchToPrint As String
        Dim Recno As Integer, RecCnt As Double, TrDiscAmt As Double


        ConRst = New ADODB.Connection
        rsTemp = New ADODB.Recordset
        ConRst.Open(ADOStrcnn)


        ' Sums transfer-out lines per product, batch, packing and print batch inside the date
        ' range. The # delimiters with month/day/year order are the Jet date literal form. Packing
        ' reads like 10 X 15 when pack1 is 10 and pack2 is 15.
        SrchStr1 = "SELECT '1' As Type,Product.pname As Product, Product.pno1 As Pno1, transferoutdetail.batchno As Batchno, transferoutdetail.batchtoprint As batchtoprint, First(stock.mrp) As Mrp, First(transferoutdetail.rate) As Rate, First(stock.expdate) As Expdate, Sum(transferoutdetail.quantity * transferoutdetail.rate) AS Amt , Sum(transferoutdetail.quantity) AS Qty,Sum(transferoutdetail.freequantity + transferoutdetail.repqty) As Free, First(transferoutdetail.Godownname) AS Godownname, Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM transferout INNER JOIN ((transferoutdetail INNER JOIN Product ON transferoutdetail.pno1 = Product.pno1) INNER JOIN stock ON (transferoutdetail.batchno = stock.batchno) AND (transferoutdetail.pno1 = stock.pno1)) ON transferout.invno = transferoutdetail.invno Where Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "# GROUP BY Product.pname, Product.pno1, transferoutdetail.batchno,Product.pack1, Product.pack2,transferoutdetail.batchtoprint"
        ' Return lines are joined to the transfer they credit through Creditno, take rate1 as
        ' their rate, and carry an empty godown name.
        SrchStr2 = "SELECT '2' As Type,Product.pname As Product, Product.pno1 As Pno1, toutreturndetail.batchno As Batchno, toutreturndetail.batchtoprint As batchtoprint, First(stock.mrp) As Mrp, First(toutreturndetail.rate1) As Rate, First(stock.expdate) As Expdate, Sum(toutreturndetail.quantity * toutreturndetail.rate1) AS Amt, Sum(toutreturndetail.quantity) AS Qty,Sum(toutreturndetail.quantityfree) As Free, '' AS Godownname, Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM transferout INNER JOIN ((toutreturndetail INNER JOIN Product ON toutreturndetail.pno1 = Product.pno1) INNER JOIN stock ON (toutreturndetail.batchno = stock.batchno) AND (toutreturndetail.pno1 = stock.pno1)) ON transferout.invno = toutreturndetail.Creditno Where toutreturndetail.Status = 'F' And Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "# GROUP BY Product.pname, Product.pno1, toutreturndetail.batchno,Product.pack1, Product.pack2,toutreturndetail.batchtoprint"
        ' Ordering by Type puts a pair's transfer row before its return row, so header fields
        ' taken from a group's first row come from the transfer side whenever one exists. Cursor
        ' type 3 is a static cursor, which makes RecordCount usable.
        rsTemp.Open(SrchStr1 & " UNION " & SrchStr2 & " Order By Product,Batchno,Type", ConRst, 3, -1)
        Cnt = rsTemp.RecordCount
        If Cnt > 0 Then
            Do While Not rsTemp.EOF
                ' The group key is the product name followed by the batch number.
                SrchStr2 = rsTemp!Product.Value & rsTemp!batchno.Value
                If SrchStr2 <> PrevStr Then
                    ' Recno is zero only before the first row has been counted, so the first key
                    ' change writes nothing.
                    If Recno > 0 Then
                        ' Formatting and then assigning back to Double rounds both quantities to
                        ' four decimals and the amount to two.
                        TrOutQty = Format(Val(TrOutQty), "########0.0###") : TrOutFree = Format(Val(TrOutFree), "########0.0###") : TrOutDisc = Format(Val(TrOutDisc), "########0.00")
                        ' Each group's net amount is added to the text box total, and the group
                        ' count rises by one.
                        TrDiscAmt = Val(TrDiscAmt) + Val(TrOutDisc) : RecCnt = Val(RecCnt) + 1
                        If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then P_Lst1.Items.Add(PrdName)
                        If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then P_Lst2.Items.Add(RmBatchNo)
                        If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then P_Lst3.Items.Add(RMmrp)
                        If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then P_Lst4.Items.Add(RmRate)
                        If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then P_Lst5.Items.Add(RmExpDate)
                        If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then P_Lst6.Items.Add(Val(TrOutQty))
                        If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then P_Lst7.Items.Add(TrOutDisc)
                        If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then P_Lst8.Items.Add(RmGodown)
                        If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then P_Lst9.Items.Add(RmPacking)
                        If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then P_Lst10.Items.Add(Val(TrOutFree))
                        If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then P_Lst11.Items.Add(RmBatchToPrint)
                    End If
                    ' Header values are captured once, from the first row of the new group.
                    PrdName = rsTemp!Product.Value & " " & rsTemp!Pno1.Value
                    ' A null or empty batch becomes an empty string, and the godown, packing and
                    ' print batch fields below follow the same rule.
                    If Not IsDBNull(rsTemp!batchno.Value) Then If rsTemp!batchno.Value <> "" Then RmBatchNo = rsTemp!batchno.Value Else RmBatchNo = "" Else RmBatchNo = ""
                    ' A missing MRP or rate is shown as 0.00.
                    If rsTemp!Mrp.Value.ToString <> "" Then RMmrp = Format(rsTemp!Mrp.Value, "########0.00") Else RMmrp = "0.00"
                    If rsTemp!Rate.Value.ToString <> "" Then RmRate = Format(rsTemp!Rate.Value, "########0.00") Else RmRate = "0.00"
                    ' Expiry is shown as month and year only.
                    If Not IsDBNull(rsTemp!expdate.Value) Then If rsTemp!expdate.Value <> "" Then RmExpDate = Format(rsTemp!expdate.Value, "MM/yyyy") Else RmExpDate = "" Else RmExpDate = ""
                    TrOutQty = 0 : TrOutDisc = 0 : TrOutFree = 0
                    If Not IsDBNull(rsTemp!Godownname.Value) Then If rsTemp!Godownname.Value <> "" Then RmGodown = rsTemp!Godownname.Value Else RmGodown = "" Else RmGodown = ""
                    If Not IsDBNull(rsTemp!packing.Value) Then If rsTemp!packing.Value <> "" Then RmPacking = rsTemp!packing.Value Else RmPacking = "" Else RmPacking = ""
                    If Not IsDBNull(rsTemp!batchtoprint.Value) Then If rsTemp!batchtoprint.Value <> "" Then RmBatchToPrint = rsTemp!batchtoprint.Value Else RmBatchToPrint = "" Else RmBatchToPrint = ""
                    ' Recno counts rows within the current group and restarts here before this row
                    ' is counted.
                    Recno = 0
                End If
                PrevStr = rsTemp!Product.Value & rsTemp!batchno.Value
                If rsTemp!amt.Value.ToString <> "" Then lAmt = rsTemp!amt.Value Else lAmt = 0
                If rsTemp!qty.Value.ToString <> "" Then lQty = rsTemp!qty.Value Else lQty = 0
                If rsTemp!Free.Value.ToString <> "" Then lFree = rsTemp!Free.Value Else lFree = 0
                ' Example: a transfer row with qty 10, free 2 and amount 55, followed by a return
                ' row with qty 3, free 1 and amount 16.5, leaves the pair at qty 7, free 1 and
                ' amount 38.50. The string Type is compared with the number 1, so any other value
                ' subtracts.
                If rsTemp!Type.Value = 1 Then TrOutQty = Val(TrOutQty) + Val(lQty) Else TrOutQty = Val(TrOutQty) - Val(lQty)
                If rsTemp!Type.Value = 1 Then TrOutFree = Val(TrOutFree) + Val(lFree) Else TrOutFree = Val(TrOutFree) - Val(lFree)
                If rsTemp!Type.Value = 1 Then TrOutDisc = Val(TrOutDisc) + Val(lAmt) Else TrOutDisc = Val(TrOutDisc) - Val(lAmt)
                Recno = Recno + 1
                rsTemp.MoveNext()
            Loop
            ' Writes out the last group, because no key change follows it.
            If Recno > 0 Then
                TrOutQty = Format(Val(TrOutQty), "########0.0###") : TrOutFree = Format(Val(TrOutFree), "########0.0###") : TrOutDisc = Format(Val(TrOutDisc), "########0.00")
                TrDiscAmt = Val(TrDiscAmt) + Val(TrOutDisc) : RecCnt = Val(RecCnt) + 1
                If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then P_Lst1.Items.Add(PrdName)
                If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then P_Lst2.Items.Add(RmBatchNo)
                If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then P_Lst3.Items.Add(RMmrp)
                If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then P_Lst4.Items.Add(RmRate)
                If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then P_Lst5.Items.Add(RmExpDate)
                If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then P_Lst6.Items.Add(Val(TrOutQty))
                If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then P_Lst7.Items.Add(TrOutDisc)
                If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then P_Lst8.Items.Add(RmGodown)
                If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then P_Lst9.Items.Add(RmPacking)
                If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then P_Lst10.Items.Add(Val(TrOutFree))
                If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then P_Lst11.Items.Add(RmBatchToPrint)
            End If

            If TypeOf P_Nbox Is System.Windows.Forms.TextBox Then
                P_Nbox.Text = Format(Val(TrDiscAmt), "########0.00")
            End If
            ' The result is set only here, so an empty result leaves the Integer default of 0.
            Sk_TrOutProductInfo_1 = Val(RecCnt)

        End If
        ' The recordset and connection are closed after both the empty and the non-empty case.
        If Not rsTemp Is Nothing Then rsTemp.Close()
        ConRst.Close()
    End Function


End Module
