' Replaces the saved line items of one quotation return, keyed by the credit number in Text5, with
' the rows now in ListGrid4, and keeps the stock table in step. The first pass undoes the old
' save. Each existing "F" row's quantity plus free quantity is taken off the stock row that
' matches its pno1 and trimmed batch, and every old detail row is deleted. The second pass writes
' one detail row per filled grid row, and each "Sale Return" row adds its quantities back to
' stock. If no stock row matches, a new one numbered max(pno2)+1 is created. Every recordset uses
' pms.G_Con, and the reversal must run before the re-add so that stock is not counted twice.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.Object
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support


Partial Module Module777




    ''' <summary>
    ''' Form33 is late-bound and must expose Text5 and ListGrid4, with grid columns 0 to 19 in use.
    ''' Row 0 is skipped, so data rows start at 1.
    ''' </summary>
    Public Sub SalesReturnAddQ(ByVal Form33 As Object)
        ' Under On Error Resume Next, a failing Open, field read or Update is skipped and the next
        ' statement runs. No error ever reaches the caller.
        On Error Resume Next
        Dim j1 As Integer, js As Integer, pno1 As Integer, i As Integer
        Dim batchno As String = String.Empty
        Dim pid As Integer
        Dim c1 As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim sql As String
        Dim sqlq As String
        Dim sql1 As String
        Dim strsql3 As String
        Dim strsql4 As String
        Dim sql2 As String
        Dim icount As Integer = 0

        Dim rs4 As New ADODB.Recordset


        c1 = LTrim(RTrim(Form33.Text5.Text))
        sql = "Select * from QuotreturnDetail where creditno='" & c1.Replace("'", "''") & "'"
        rs.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        icount = rs.RecordCount

        ' The reversal block runs only when a positive record count is reported for this credit
        ' number.
        If icount > 0 Then
            sqlq = "select quotreturndetail.* from  quotreturndetail where creditno ='" & c1.Trim.Replace("'", "''") & "'"
            rs3.Open(sqlq, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If rs3.RecordCount > 0 Then

                rs3.MoveFirst()
                Do While Not rs3.EOF

                    ' Only status "F" rows were added to stock when saved, so only they are
                    ' subtracted here. For example, quantity 10 and quantityfree 2 against stock
                    ' 50 leave 38. Rows with B, E or P are removed without touching stock.
                    If rs3.Fields("status").Value = "F" Then


                        pid = rs3.Fields("pno1").Value
                        batchno = rs3.Fields("batchno").Value
                        Dim batchstr As String = batchno.ToString.Trim.Replace("'", "''")
                        sql1 = "select stock.* from  stock where pno1 =" & pid.ToString.Trim & " and Trim(batchno) ='" & batchstr & "'"
                        ' rs4 is reused for every lookup, so it is closed first if a previous
                        ' iteration left it open.
                        If rs4.State <> ADODB.ObjectStateEnum.adStateClosed Then rs4.Close()
                        rs4.Open(sql1, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If rs4.RecordCount >= 1 Then
                            rs4.Fields("quantity").Value = rs4.Fields("quantity").Value - (rs3.Fields("quantity").Value + rs3.Fields("quantityfree").Value)
                            rs4.Update()
                        End If
                    End If
                    ' Delete runs for every row whatever its status, so once the loop ends no old
                    ' detail rows for this credit number remain.
                    rs3.Delete()
                    rs3.MoveNext()
                Loop

            End If

            If Not rs3 Is Nothing Then

                rs3.Close()

            End If
        End If
        If Not rs Is Nothing Then

            rs.Close()

        End If

        strsql3 = "select * from QuotreturnDetail where creditno=' " & Form33.Text5.Text.ToString.Trim.Replace("'", "''") & "'"
        ' rs is reopened here as an updatable recordset on the detail table and serves only as the
        ' AddNew target.
        rs.Open(strsql3, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        For i = 1 To Form33.ListGrid4.Rows - 1


            ' A grid row is skipped only when the product number in column 15 is zero or
            ' non-numeric and column 1 is also blank. A row with either value is saved.
            If Val(Form33.ListGrid4.TextMatrix(i, 15)) = 0 And Form33.ListGrid4.TextMatrix(i, 1).ToString.Trim = "" Then
            Else
                rs.AddNew()
                rs.Fields("creditno").Value = LTrim(RTrim(Form33.Text5.Text))


                pno1 = Val(Form33.ListGrid4.TextMatrix(i, 15))


                rs.Fields("pno1").Value = pno1

                rs.Fields("quantity").Value = Val(Form33.ListGrid4.TextMatrix(i, 4))
                rs.Fields("quantityfree").Value = Val(Form33.ListGrid4.TextMatrix(i, 5))
                rs.Fields("amount").Value = Val(Form33.ListGrid4.TextMatrix(i, 9))
                rs.Fields("batchtoprint").Value = Form33.ListGrid4.TextMatrix(i, 13)
                rs.Fields("taxamount").Value = Val(Form33.ListGrid4.TextMatrix(i, 19))
                rs.Fields("taxtype").Value = Form33.ListGrid4.TextMatrix(i, 12)
                rs.Fields("godownname").Value = Form33.ListGrid4.TextMatrix(i, 14)


                ' The text in column 0 maps to a one-letter status. Any other text leaves status
                ' unset.
                If Form33.ListGrid4.TextMatrix(i, 0) = "Sale Return" Then
                    rs.Fields("status").Value = "F"
                Else
                    If Form33.ListGrid4.TextMatrix(i, 0) = "Breakage" Then
                        rs.Fields("status").Value = "B"
                    Else
                        If Form33.ListGrid4.TextMatrix(i, 0) = "Expired" Then
                            rs.Fields("status").Value = "E"
                        Else
                            If Form33.ListGrid4.TextMatrix(i, 0) = "Price Diff." Then
                                rs.Fields("status").Value = "P"
                            End If
                        End If
                    End If
                End If
                rs.Fields("rate2").Value = Val(Form33.ListGrid4.TextMatrix(i, 10))

                ' Expiry is stored in the detail row as month/year text, while the stock writes
                ' below take column 11 unformatted.
                rs.Fields("expdate").Value = VB6.Format(Form33.ListGrid4.TextMatrix(i, 11), "MM/yyyy")

                rs.Fields("rate1").Value = Form33.ListGrid4.TextMatrix(i, 7)
                rs.Fields("scheme").Value = Form33.ListGrid4.TextMatrix(i, 6)
                rs.Fields("batchno").Value = Form33.ListGrid4.TextMatrix(i, 2)
                rs.Fields("discount").Value = Val(Form33.ListGrid4.TextMatrix(i, 17))
                rs.Fields("discountper").Value = Val(Form33.ListGrid4.TextMatrix(i, 8))
                rs.Fields("mrp").Value = Val(Form33.ListGrid4.TextMatrix(i, 3))
                rs.Fields("packing").Value = Form33.ListGrid4.TextMatrix(i, 16)
                ' This mirrors the subtraction above, so re-saving an unchanged return leaves
                ' stock where it was. For example, stock 38 with quantity 4 and free 1 becomes 43.
                If Form33.ListGrid4.TextMatrix(i, 0) = "Sale Return" Then
                    pid = pno1
                    batchno = Form33.ListGrid4.TextMatrix(i, 2)

                    Dim batchstr As String = batchno.ToString.Trim.Replace("'", "''")
                    strsql4 = "select stock.* from  stock where pno1 =" & pid.ToString.Trim & " and Trim(batchno) ='" & batchstr & "'"
                    If rs4.State <> ADODB.ObjectStateEnum.adStateClosed Then rs4.Close()
                    rs4.Open(strsql4, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If rs4.RecordCount > 0 Then
                        rs4.Fields("quantity").Value = rs4.Fields("quantity").Value + Val(Form33.ListGrid4.TextMatrix(i, 4)) + Val(Form33.ListGrid4.TextMatrix(i, 5))
                        rs4.Fields("expdate").Value = Form33.ListGrid4.TextMatrix(i, 11)
                        rs4.Update()
                    Else
                        ' No stock row exists for this product and batch, so a new one is created.
                        js = 0
                        sql2 = "select max(pno2) as m1  from  stock where pno1 = " & pno1.ToString.Trim
                        If rs3.State <> ADODB.ObjectStateEnum.adStateClosed Then rs3.Close()
                        rs3.Open(sql2, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        ' The new pno2 is one past the highest existing value for the product. If
                        ' the current maximum is 7, the new row gets 8.
                        j1 = rs3.Fields("m1").Value
                        j1 = j1 + 1
                        If rs2.State <> ADODB.ObjectStateEnum.adStateClosed Then rs2.Close()
                        ' The same product-and-batch query that found nothing is reopened just to
                        ' get an updatable recordset for AddNew.
                        rs2.Open(strsql4, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        rs2.AddNew()
                        rs2.Fields("pno1").Value = pno1
                        rs2.Fields("pno2").Value = j1

                        rs2.Fields("batchno").Value = batchno.Trim

                        ' The new stock row starts with paid plus free quantity. The purchase rate
                        ' comes from column 7, the same value stored as rate1, and the sale rate
                        ' starts at 0.
                        rs2.Fields("quantity").Value = Val(Form33.ListGrid4.TextMatrix(i, 4)) + Val(Form33.ListGrid4.TextMatrix(i, 5))

                        rs2.Fields("purchaserate").Value = Form33.ListGrid4.TextMatrix(i, 7)
                        rs2.Fields("salerate").Value = 0
                        rs2.Fields("expdate").Value = Form33.ListGrid4.TextMatrix(i, 11)
                        rs2.Fields("mrp").Value = Form33.ListGrid4.TextMatrix(i, 3)

                        rs2.Update()

                    End If
                End If
                rs.Update()

                rs.Update()

            End If
        Next i
        ' Only rs is closed here. The remaining recordsets are released by setting their
        ' references to Nothing below.
        rs.Close()

        j1 = 0
        js = 0
        pno1 = 0
        i = 0
        batchno = Nothing
        pid = 0
        c1 = Nothing
        rs = Nothing
        rs1 = Nothing
        rs2 = Nothing
        rs3 = Nothing
        icount = 0
        rs4 = Nothing
        sql = Nothing
        sqlq = Nothing
        sql1 = Nothing
        strsql3 = Nothing
        strsql4 = Nothing
        sql2 = Nothing
    End Sub

End Module
