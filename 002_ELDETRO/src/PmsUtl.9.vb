' Builds a per-product, per-batch summary of goods transferred out in a date range, net of
' returns, and loads it into a set of parallel list boxes. Sk_TrOutProductInfo joins two grouped
' queries with UNION over an ADO connection. It then walks the sorted recordset and starts a new
' group whenever the product name plus batch number changes. The first row of each group supplies
' its display fields, and every row adds (transfers) or subtracts (returns) its quantities and
' amount. Each finished group appends one entry to every list passed in, the running total of
' group amounts goes to an optional text box, and the group count is returned.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Net.Http
Imports Newtonsoft.Json
Imports pmsCommonNet4v2
Imports System.Management
Imports System.Xml.Serialization

Partial Module PmsUtl
#Region "Sales"

    ''' <summary>
    ''' p_Dt1 and p_Dt2 bound transferout.Invdate inclusively. Only the optional arguments that
    ''' really are ListBox instances receive items. Each group adds exactly one item to each such
    ''' list, so index i means the same product and batch in all of them. Returns the number of
    ''' groups, or 0 when the query yields no rows.
    ''' </summary>
    Public Function Sk_TrOutProductInfo(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, Optional ByRef P_Nbox As Object = Nothing, Optional ByRef P_Lst1 As ListBox = Nothing, Optional ByRef P_Lst2 As Object = Nothing, Optional ByRef P_Lst3 As Object = Nothing, Optional ByRef P_Lst4 As Object = Nothing, Optional ByRef P_Lst5 As Object = Nothing, Optional ByRef P_Lst6 As Object = Nothing, Optional ByRef P_Lst7 As Object = Nothing, Optional ByRef P_Lst8 As Object = Nothing, Optional ByRef P_Lst9 As Object = Nothing, Optional ByRef P_Lst10 As Object = Nothing, Optional ByRef P_Lst11 As Object = Nothing) As Integer
        ' With this handler any failing statement is skipped and execution continues at the next
        ' one, so a bad row or field can still leave partial results in the lists.
        On Error Resume Next
        Dim pSelQty, pFreeQty, pSelAmount As Double
        Dim pString, pBatchno, pExpdate, pMrp, pRate, pGodown, pPacking, pItem, pProduct, pBatchtoPrint As String
        Dim pRefresh, pQty, pAmt, pSubTotal As Double
        Dim pCount, pPno1 As Integer
        ' Key of the previous row; starting empty makes the first row always open a new group.
        Dim pItem_Old As String = String.Empty
        ' Rows seen in the current group; it is zero before the first row, so no empty group is
        ' flushed at the start.
        Dim PRow As Integer
        Dim pAdp As SqlDataAdapter
        Dim pDs As DataSet
        Dim PRow1 As Integer
        Dim pPType As String = String.Empty
        Dim PCount1 As Integer
        Dim pTransType As String = String.Empty


        Dim PCn As ADODB.Connection = New ADODB.Connection
        Dim PRs As ADODB.Recordset = New ADODB.Recordset

        ' The connection opened here is closed at the end of the function, after the recordset.
        PCn.Open(pms.ADOStrcnn)

        ' Type '1' rows sum transfer-out lines per product, batch, packing and batchtoprint. Free
        ' combines freequantity and repqty, and First() picks one mrp, rate, expiry and godown per
        ' group. Dates go into # literals as MM/dd/yyyy, so they are read month-first whatever the
        ' locale.
        pTransType = "SELECT '1' As Type,Product.pname As Product, Product.pno1 As Pno1, " & _
         "transferoutdetail.batchno As Batchno, transferoutdetail.batchtoprint As batchtoprint, First(stock.mrp) As Mrp, First(transferoutdetail.rate) As Rate, First(stock.expdate) As Expdate, " & _
         "Sum(transferoutdetail.quantity * transferoutdetail.rate) AS Amt , " & _
         "Sum(transferoutdetail.quantity) AS Qty,Sum(transferoutdetail.freequantity + transferoutdetail.repqty) As Free, " & _
         "First(transferoutdetail.Godownname) AS Godownname, " & _
         "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM transferout INNER JOIN " & _
         "((transferoutdetail INNER JOIN Product ON transferoutdetail.pno1 = Product.pno1) INNER JOIN stock ON " & _
         "(transferoutdetail.batchno = stock.batchno) AND (transferoutdetail.pno1 = stock.pno1)) " & _
         "ON transferout.invno = transferoutdetail.invno " & _
         "Where Transferout.Invdate Between #" & Format(p_Dt1, "MM/dd/yyyy") & "# And #" & Format(p_Dt2, "MM/dd/yyyy") & "# " & _
         "GROUP BY Product.pname, Product.pno1, transferoutdetail.batchno,Product.pack1, Product.pack2,transferoutdetail.batchtoprint"
        ' Type '2' rows are returns with Status 'F', linked to the transfer invoice through
        ' Creditno and filtered by that invoice's date. Godownname is an empty literal so both
        ' halves of the UNION have matching columns.
        pPType = "SELECT '2' As Type,Product.pname As Product, Product.pno1 As Pno1, " & _
        "toutreturndetail.batchno As Batchno, toutreturndetail.batchtoprint As batchtoprint, First(stock.mrp) As Mrp, First(toutreturndetail.rate1) As Rate, First(stock.expdate) As Expdate, " & _
        "Sum(toutreturndetail.quantity * toutreturndetail.rate1) AS Amt, " & _
        "Sum(toutreturndetail.quantity) AS Qty,Sum(toutreturndetail.quantityfree) As Free, " & _
        "'' AS Godownname, " & _
        "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM transferout INNER JOIN " & _
        "((toutreturndetail INNER JOIN Product ON toutreturndetail.pno1 = Product.pno1) INNER JOIN stock ON " & _
        "(toutreturndetail.batchno = stock.batchno) AND (toutreturndetail.pno1 = stock.pno1)) " & _
        "ON transferout.invno = toutreturndetail.Creditno " & _
         "Where toutreturndetail.Status = 'F' And Transferout.Invdate Between #" & Format(p_Dt1, "MM/dd/yyyy") & "# And #" & Format(p_Dt2, "MM/dd/yyyy") & "# " & _
         "GROUP BY Product.pname, Product.pno1, toutreturndetail.batchno,Product.pack1, Product.pack2,toutreturndetail.batchtoprint"

        ' Sorting by Product and Batchno keeps each key's rows together, which the group-change
        ' test needs. Sorting by Type puts a transfer row before its returns. A static cursor
        ' gives a real RecordCount.
        PRs.Open(pTransType & " UNION " & pPType & " Order By Product,Batchno,Type", PCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        PCount1 = PRs.RecordCount
        If PCount1 > 0 Then
            While Not PRs.EOF
                pItem = PRs.Fields("Product").Value & PRs.Fields("Batchno").Value
                ' A changed key means the previous group is complete: flush it first, then load
                ' the new group's header fields.
                If pItem <> pItem_Old Then
                    If PRow > 0 Then
                        ' Storing the formatted string back into a Double rounds it: quantities to
                        ' four decimals (12.34567 becomes 12.3457) and the amount to two (100.456
                        ' becomes 100.46). The subtotal adds the rounded amount.
                        pSelQty = Format(Val(pSelQty), "########0.0###")
                        pFreeQty = Format(Val(pFreeQty), "########0.0###")
                        pSelAmount = Format(Val(pSelAmount), "########0.00")
                        pSubTotal = Val(pSubTotal) + Val(pSelAmount)
                        pCount = Val(pCount) + 1

                        ' Writing at index Items.Count appends the product name, and SetItemData
                        ' attaches pno1 to that same entry so callers can recover the product
                        ' number from a selection.
                        If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then
                            PRow1 = P_Lst1.Items.Count
                            VB6.SetItemString(P_Lst1, PRow1, pProduct)
                            VB6.SetItemData(P_Lst1, PRow1, pPno1)
                        End If
                        If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then P_Lst2.Items.Add(pBatchno)
                        If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then P_Lst3.Items.Add(pMrp)
                        If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then P_Lst4.Items.Add(pRate)
                        If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then P_Lst5.Items.Add(pExpdate)
                        If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then P_Lst6.Items.Add(Val(pSelQty))
                        If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then P_Lst7.Items.Add(pSelAmount)
                        If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then P_Lst8.Items.Add(pGodown)
                        If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then P_Lst9.Items.Add(pPacking)
                        If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then P_Lst10.Items.Add(Val(pFreeQty))
                        If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then P_Lst11.Items.Add(pBatchtoPrint)

                    End If
                    ' Header fields come only from a group's first row. Later rows, such as
                    ' returns, contribute quantities and amounts only.
                    If Not IsDBNull(PRs.Fields("Product").Value) Then
                        pProduct = PRs.Fields("Product").Value
                    Else
                        pProduct = ""
                    End If
                    If Not IsDBNull(PRs.Fields("Pno1").Value) Then
                        pPno1 = (PRs.Fields("Pno1").Value)
                    Else
                        pPno1 = ("")
                    End If
                    If Not IsDBNull(PRs.Fields("Batchno").Value) Then
                        If PRs.Fields("Batchno").Value <> "" Then
                            pBatchno = PRs.Fields("Batchno").Value
                        Else
                            pBatchno = ""
                        End If
                    Else
                        pBatchno = ""
                    End If
                    ' An empty Mrp or rate shows as "0.00"; otherwise it is formatted to two
                    ' decimals.
                    If PRs.Fields("Mrp").Value.ToString <> "" Then
                        pMrp = Format(PRs.Fields("Mrp").Value, "########0.00")
                    Else
                        pMrp = "0.00"
                    End If
                    If PRs.Fields("rate").Value.ToString <> "" Then
                        pRate = Format(PRs.Fields("rate").Value, "########0.00")
                    Else
                        pRate = "0.00"
                    End If
                    If Not IsDBNull(PRs.Fields("Expdate").Value) Then
                        If PRs.Fields("Expdate").Value <> "" Then
                            ' Expiry is shown as month and year only.
                            pExpdate = Format(PRs.Fields("Expdate").Value, "MM/yyyy")
                        Else
                            pExpdate = ""
                        End If
                    Else
                        pExpdate = ""
                    End If
                    ' Accumulators are reset only after the flush above has used them; resetting
                    ' earlier would lose the previous group's totals.
                    pSelQty = 0
                    pSelAmount = 0
                    pFreeQty = 0
                    If Not IsDBNull(PRs.Fields("Godownname").Value) Then
                        If PRs.Fields("Godownname").Value <> "" Then
                            pGodown = PRs.Fields("Godownname").Value
                        Else
                            pGodown = ""
                        End If
                    Else
                        pGodown = ""
                    End If
                    If Not IsDBNull(PRs.Fields("Packing").Value) Then
                        If PRs.Fields("Packing").Value <> "" Then
                            pPacking = PRs.Fields("Packing").Value
                        Else
                            pPacking = ""
                        End If
                    Else
                        pPacking = ""
                    End If
                    If Not IsDBNull(PRs.Fields("batchtoprint").Value) Then
                        If PRs.Fields("batchtoprint").Value <> "" Then
                            pBatchtoPrint = PRs.Fields("batchtoprint").Value
                        Else
                            pBatchtoPrint = ""
                        End If
                    Else
                        pBatchtoPrint = ""
                    End If
                    PRow = 0
                End If
                ' The key is remembered on every row, so the next row is compared with this one.
                pItem_Old = PRs.Fields("Product").Value & PRs.Fields("Batchno").Value
                If PRs.Fields("Amt").Value.ToString <> "" Then
                    pAmt = PRs.Fields("Amt").Value
                Else
                    pAmt = 0
                End If

                If PRs.Fields("Qty").Value.ToString <> "" Then
                    pQty = PRs.Fields("Qty").Value
                Else
                    pQty = 0
                End If

                If PRs.Fields("Free").Value.ToString <> "" Then
                    pRefresh = PRs.Fields("Free").Value
                Else
                    pRefresh = 0
                End If
                ' Type arrives as the text '1' or '2', and with Option Strict Off the comparison
                ' with 1 is numeric. Example: a transfer row with qty 10, free 2, amount 500
                ' followed by a return row with qty 3, free 1, amount 150 gives net qty 7, free 1,
                ' amount 350.
                If PRs.Fields("Type").Value = 1 Then
                    pSelQty = Val(pSelQty) + Val(pQty)
                Else
                    pSelQty = Val(pSelQty) - Val(pQty)
                End If
                If PRs.Fields("Type").Value = 1 Then
                    pFreeQty = Val(pFreeQty) + Val(pRefresh)
                Else
                    pFreeQty = Val(pFreeQty) - Val(pRefresh)
                End If

                If PRs.Fields("Type").Value = 1 Then
                    pSelAmount = Val(pSelAmount) + Val(pAmt)
                Else
                    pSelAmount = Val(pSelAmount) - Val(pAmt)
                End If

                ' Marks the current group as holding data, so the next key change or the end of
                ' the loop flushes it.
                PRow = PRow + 1
                PRs.MoveNext()
            End While
            ' The last group never sees a key change, so it is flushed here with the same steps as
            ' inside the loop; keep the two blocks in step when editing.
            If PRow > 0 Then
                pSelQty = Format(Val(pSelQty), "########0.0###")
                pFreeQty = Format(Val(pFreeQty), "########0.0###")
                pSelAmount = Format(Val(pSelAmount), "########0.00")
                pSubTotal = Val(pSubTotal) + Val(pSelAmount)
                pCount = Val(pCount) + 1

                If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then
                    PRow1 = P_Lst1.Items.Count
                    VB6.SetItemString(P_Lst1, PRow1, pProduct)
                    VB6.SetItemData(P_Lst1, PRow1, pPno1)
                End If

                If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then P_Lst2.Items.Add(pBatchno)
                If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then P_Lst3.Items.Add(pMrp)
                If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then P_Lst4.Items.Add(pRate)
                If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then P_Lst5.Items.Add(pExpdate)
                If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then P_Lst6.Items.Add(Val(pSelQty))
                If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then P_Lst7.Items.Add(pSelAmount)
                If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then P_Lst8.Items.Add(pGodown)
                If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then P_Lst9.Items.Add(pPacking)
                If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then P_Lst10.Items.Add(Val(pFreeQty))
                If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then P_Lst11.Items.Add(pBatchtoPrint)

            End If
            ' The text box receives the sum of all groups' net amounts, formatted to two decimals.
            If TypeOf P_Nbox Is System.Windows.Forms.TextBox Then P_Nbox.Text = Format(Val(pSubTotal), "########0.00")
            ' The return value is set only when rows exist; otherwise the function returns 0 and
            ' the text box is left unchanged.
            Sk_TrOutProductInfo = Val(pCount)

        End If
        ' The recordset is closed before its connection.
        If Not PRs Is Nothing Then
            PRs.Close()
        End If
        PCn.Close()
    End Function

#End Region
End Module
