' Keyboard and focus handlers for a production entry form that fills two grids: dgIn for the raw
' and packing material consumed, and dgOut for the items produced. Most fields share the same
' pattern. Focus selects the text and paints the box lime, Enter sends a Tab through SendKeys, and
' Escape jumps back to Text33. The two Ctrl+D handlers expand the batch recipe named in Text41.
' Text13 turns it into dgIn rows drawn from stock and adds their cost into Text26, and Text10
' turns it into dgOut rows whose value is added into Text27. All of them rely on the module-level
' KSql string and on the shared connections G_Con, scon and PmsConMfg.
Imports DateFormatDll.Module1
Imports PMSWNET.Pms
Imports DateFormatDll
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Imports Newtonsoft.Json
Imports System.Net.Http
Partial Friend Class Sk_frmProcess
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Ctrl+D adds produced items to dgOut from the BatchTableDetail2 rows of the batch named in
    ''' Text41. Each matching detail row is looked up in Product by pno1, and the first product
    ''' found becomes one grid row. Text8 counts the rows added and Text27 keeps a running value.
    ''' </summary>
    Private Sub Text10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        ' With On Error Resume Next, a failing query, field access or conversion is skipped and
        ' execution carries on with the next statement, so no error ever reaches the user from
        ' this handler.
        On Error Resume Next
        Dim Cn1 As OleDbCommand
        Dim rd3 As OleDbDataReader
        Dim rd2 As OleDbDataReader

        Dim rd4 As OleDbDataReader
        Dim Rs As ADODB.Recordset
        Dim Vno As String
        Dim Vtype As String
        Dim Pno1 As Integer
        Dim Qty As Double
        Dim Rate As Double
        Dim PurchaseRate As Double
        Dim Row As Integer
        Dim IQty As Integer
        Rs = New ADODB.Recordset
        Rs = New ADODB.Recordset

        If e.Control = True And e.KeyCode = Keys.D Then
            KSql = "Select * from BatchTable"
            Cn1 = New OleDbCommand(KSql, scon)
            rd2 = Cn1.ExecuteReader
            Cn1.Dispose()
            ' Output rows are only built when the sinout flag read from BatchTable is False;
            ' otherwise the handler just closes the reader.
            If rd2("sinout") = False Then
                KSql = "Select * From BatchTableDetail2"
                Cn1 = New OleDbCommand(KSql, scon)
                rd3 = Cn1.ExecuteReader
                Cn1.Dispose()
                While rd3.Read
                    If rd3("batchtablename") = Text41.Text Then
                        KSql = "Select * From Product"
                        ' Product is reopened for every matching detail row and closed after the
                        ' scan, so the same Recordset object can be reused on the next detail row.
                        Rs.Open(KSql, G_Con, 3, 3)
                        If Rs.RecordCount > 0 Then
                            Rs.MoveFirst()
                        End If
                        While Rs.EOF = False
                            If Rs.Fields("pno1").Value = rd3("pno") Then
                                Dim iq As Integer = 0
                                Dim q As Double = 0.0
                                iq = rd3("pno")
                                q = rd3("quantity")
                                Rate = Val(Text13.Text)

                                Text8.Text = Val(Text8.Text) + 1
                                dgOut.Rows.Add()
                                Row = dgOut.RowCount - 1
                                dgOut.Item(0, Row).Value = Rs.Fields("pno1").Value
                                dgOut.Item(1, Row).Value = Rs.Fields("pname").Value
                                dgOut.Item(2, Row).Value = Text11.Text.ToString.Trim
                                ' Column 3 is first set from Text29 but is then overwritten in
                                ' both branches below with rate times quantity.
                                dgOut.Item(3, Row).Value = Format(Val(Text29.Text), "########0.00")
                                IQty = 0
                                ' Val(Text10) is assigned to an Integer, so the quantity is
                                ' rounded: 4.4 becomes 4.
                                IQty = Val(Text10.Text)
                                If IQty > 0 Then
                                    ' Worked example: with rate 12.5, Text10 = 4 and Text29 = 2,
                                    ' column 3 shows 50.0000 and Text27 grows by 12.5 × 2 × 4 =
                                    ' 100. The numeric + turns the formatted string back into a
                                    ' number before adding.
                                    dgOut.Item(3, Row).Value = Format(Rate * IQty, "########0.0000")
                                    Text27.Text = Val(Text27.Text) + Format(Rate * Val(Text29.Text) * IQty, "########0.00##")
                                Else
                                    dgOut.Item(3, Row).Value = Format(Rate * IQty, "########0.0000")
                                    ' With a zero or negative quantity, the Text27 addition drops
                                    ' the quantity factor and uses only rate × Text29.
                                    Text27.Text = Val(Text27.Text) + Format(Rate * Val(Text29.Text), "########0.00##")
                                End If
                                ' Leaving the scan at the first product match keeps it to one
                                ' dgOut row per detail row.
                                Exit While
                            End If
                            Rs.MoveNext()
                        End While

                        Rs.Close()

                    End If
                End While

                rd3.Close()

            End If
            rd2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Selecting all the text lets typing replace the old value, and the lime background marks the
    ''' active field.
    ''' </summary>
    Private Sub Text11_GotFocus(sender As Object, e As System.EventArgs) Handles Text11.GotFocus
        On Error Resume Next

        Text11.SelectAll()
        Text11.BackColor = Color.Lime


    End Sub
    ''' <summary>
    ''' Handles Enter in the product code box. When the code is empty or SK_Strvalidate rejects it
    ''' against Product's Pno1/PName, a product picker opens; otherwise focus moves on. A separate
    ''' ADODB connection to PmsConMfg is opened for the group lookup on every keypress.
    ''' </summary>
    Private Sub Text37_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        Dim conTemp As ADODB.Connection
        conTemp = New ADODB.Connection
        conTemp.Open(PmsConMfg)

        ' ASCII codes 97–122 are the lowercase letters a–z, so codes are always typed in
        ' uppercase.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Convert.ToChar(e.KeyChar.ToString.ToUpper)
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
        Dim rs, rs1 As Recordset
        Dim groupvalue As String
        rs = New ADODB.Recordset()
        If Asc(e.KeyChar) = 13 Then
            If Text37.Text = "" Or SK_Strvalidate(Text37, Text36, "Pno1", "PName", "Product", G_Con, "") = False Then
                ' If ProdGroupType has any rows, the picker is limited to groups whose Type is
                ' 'F'; if the table is empty, the full product list is offered.
                rs.Open("select Groupname from ProdGroupType ", conTemp, 3, 3)
                If rs.RecordCount > 0 Then
                    rs1 = New ADODB.Recordset()
                    rs1.Open("select Groupname from ProdGroupType where Type in ('F')", conTemp, 3, 3)
                    If rs1.RecordCount > 0 Then
                        groupvalue = ""
                        ' Builds a quoted, comma-separated list for the IN clause; for example,
                        ' groups A and B give 'A' , 'B'.
                        While rs1.EOF = False

                            If groupvalue = "" Then
                                groupvalue = "'" & rs1.Fields(0).Value & "'"
                            Else
                                groupvalue = groupvalue & " , '" & rs1.Fields(0).Value & "'"
                            End If
                            rs1.MoveNext()
                        End While
                    End If
                    rs1.Close()

                    ' The left joins bring in the company name from party and the unit name. The
                    ' GROUP BY folds the several stock rows a product may have into a single
                    ' picker line.
                    KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName " _
                    & "FROM (((product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN stock ON product.Pno1 = stock.pno1) " _
                    & "Where product.groupname In ( " & groupvalue & " ) GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname,unit.unitname Order By product.pname"
                Else
                    KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName " _
                    & "FROM (((product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN stock ON product.Pno1 = stock.pno1) " _
                    & "GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname,unit.unitname Order By product.pname"
                End If
                rs.Close()
                conTemp.Close()
                ' P_H, P_W and P_A each carry seven comma-separated entries, one per column the
                ' query selects, so all three must change together with the SELECT list.
                P_H = "Code, Product Name, PNo, Packing, Company, Product Group,Unit Name"
                P_W = "1500, 3000, 1500, 1500, 3000, 3000,1500"
                P_A = "1,1,1,1,1,1,1"
                Jk_AdittionalItemSelectionWindow(Text37, KSql, G_Con, Text23, P_H, P_W, P_A, 1, 0, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, Nothing, 0)
                ' SK_Strvalidate runs again on whatever code Text37 holds after the picker closes.
                SK_Strvalidate(Text37, Text36, "Pno1", "PName", "Product", G_Con, "")
            Else
                ' A code that already validates simply moves focus on.
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Navigation for the product code box. PageDown and F10 go to Text5. F9 or Ctrl+A go to dgOut
    ''' with raised cell borders, but only when it has rows.
    ''' </summary>
    Private Sub Text37_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text33.Focus()
        Keyb(e)
        If e.KeyCode = Keys.Next Then
            Text5.Focus()
        End If

        If e.KeyCode = Keys.F9 Then
            dgOut.Focus()
        End If

        If e.KeyCode = Keys.F10 Then
            Text5.Focus()
        End If
        If (e.Control = True And e.KeyCode = Keys.A) Or e.KeyCode = Keys.F9 Then

            If dgOut.Rows.Count > 0 Then
                dgOut.Focus()
                dgOut.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If

        ' Escape first focused Text33 above, but this later call wins: focus ends on Command1 when
        ' dgOut has rows, or on Command3 when it is empty.
        If e.KeyCode = Keys.Escape Then
            If dgOut.Rows.Count > 0 Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Clearing the product code blanks the dependent boxes Text23, Text22 and Text4, so details of
    ''' a previously chosen product are not left showing.
    ''' </summary>
    Private Sub Text37_TextChanged(sender As Object, e As System.EventArgs) Handles Text37.TextChanged
        On Error Resume Next
        If Text37.Text.Trim = "" Then
            Text23.Text = ""
            Text22.Text = ""
            Text4.Text = ""
        End If
    End Sub

    Private Sub Text12_GotFocus(sender As Object, e As System.EventArgs) Handles Text12.GotFocus
        On Error Resume Next
        Text12.SelectAll()
        Text12.BackColor = Color.Lime


    End Sub

    ''' <summary>
    ''' Escape returns to Text33 before the shared Keyb handling runs.
    ''' </summary>
    Private Sub Text12_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text33.Focus()

        DateFormatDll.Module1.Keyb(e)

    End Sub

    Private Sub Text12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        ' Uppercases lowercase letters, like the other code boxes, and turns Enter into a Tab.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    ''' <summary>
    ''' Text13 becomes read-only once dgIn holds rows, so the batch size that produced those rows
    ''' cannot change. This matches the check in Text13_KeyDown, which refuses to rebuild until the
    ''' list is cleared.
    ''' </summary>
    Private Sub Text13_GotFocus(sender As Object, e As System.EventArgs) Handles Text13.GotFocus
        On Error Resume Next
        Text13.BackColor = Color.Lime
        Text13.SelectAll()
        If dgIn.Rows.Count > 0 Then
            Text13.ReadOnly = True
        Else
            Text13.ReadOnly = False
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+D or F11 expands the batch recipe named in Text41 into dgIn consumption rows. Each
    ''' material's quantity per unit is scaled by the batch multiplier and then drawn from stock
    ''' rows in pno2 order. Text7 counts the rows added, and Text26 collects quantity × purchase
    ''' rate.
    ''' </summary>
    Private Sub Text13_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Dim Cn1 As OleDbCommand
        Dim rd2 As OleDbDataReader
        Dim Vno As String
        Dim Vtype As String
        Dim Pno1 As Integer
        Dim Qty As Double
        Dim Rate As Double
        Dim PurchaseRate As Double
        Dim Row As Integer
        Dim IQty As Integer
        Dim Freqty As Double
        Dim BatchNo As String = String.Empty
        Dim Vno1 As Integer
        Dim Srec As Integer
        Dim Temprec As Integer
        Dim Remark As String = String.Empty
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim rs2 As ADODB.Recordset
        Dim rs3 As ADODB.Recordset
        Dim rs4, rs5, rs6 As ADODB.Recordset
        rs1 = New ADODB.Recordset
        rs = New ADODB.Recordset
        rs2 = New ADODB.Recordset
        rs3 = New ADODB.Recordset
        rs4 = New ADODB.Recordset
        rs5 = New ADODB.Recordset
        rs6 = New ADODB.Recordset

        If e.KeyCode = Keys.Escape Then Text33.Focus()

        Dim tr As String
        Dim ifr As Integer
        Dim Remain_Qty As Double
        Dim dt As New DataTable
        Dim cn As New OleDbCommand
        Dim conTemp As ADODB.Connection
        conTemp = New ADODB.Connection
        conTemp.Open(PmsConMfg)


        ' And binds tighter than Or, so this fires on Ctrl+D or on F11 alone.
        If e.Control = True And e.KeyCode = Keys.D Or e.KeyCode = Keys.F11 Then
            If dgIn.Rows.Count > 0 Then
                MsgBox("First Clear The List Of Raw & Packing Material !!!")
                Exit Sub
            End If
            KSql = "Select * From BatchTable"
            rs1.Open(KSql, conTemp, 3, 3)
            ' Nothing is built unless the finout flag on the first BatchTable row is True.
            If rs1.Fields("finout").Value = True Then
                Dim RcQty As Integer = 0
                Dim RQPackSize As Integer = 1
                Dim BatchPkgsize As Integer = 0
                BatchPkgsize = Val(Text13.Text)
                RcQty = Val(Text9.Text)
                Vno1 = 0
                BatchNo = Text41.Text
                Dim constr As String = String.Empty
                ' Single quotes in the batch name are doubled so the name stays a valid SQL
                ' literal.
                constr = "select batchtable.batchsizeunit from batchtable where batchtablename=('" & Replace(Text41.Text.Trim, "'", "''") & "')"
                rs2.Open(constr, conTemp, 3, 3)
                ' When the batch has no batchsizeunit row, RQPackSize stays 1 and the multiplier
                ' equals the size typed in Text13.
                If rs2.RecordCount > 0 Then
                    RQPackSize = rs2.Fields("batchsizeunit").Value
                End If
                rs2.Close()
                ' RcQty is an Integer, so the ratio is rounded: 500/100 gives 5, and 250/100 gives
                ' 2.
                RcQty = Format(BatchPkgsize / RQPackSize, "########0.0000")
                Dim constr2 As String = String.Empty
                constr2 = "select *from batchtabledetail1 where batchtablename=('" & Replace(Text41.Text.Trim, "'", "''") & "')"
                rs3.Open(constr2, conTemp, 3, 3)
                If rs3.RecordCount > 0 Then
                    While rs3.EOF = False
                        Vno1 = 0
                        Freqty = 0.0
                        Vno1 = rs3.Fields("pno").Value.ToString
                        Freqty = rs3.Fields("quantity").Value

                        Remain_Qty = 0.0
                        ' Required quantity is the per-unit recipe quantity times the multiplier;
                        ' for example, 2.5 × 5 = 12.5.
                        Remain_Qty = Format(Freqty * RcQty, "########0.0000")
                        KSql = "Select * From Product Where Product.Pno1 = " & Val(Vno1)

                        rs.Open(KSql, G_Con, 3, 2)


                        KSql = "Select negativebilling From Parameter"
                        rs4.Open(KSql, G_Con, 3, 2)

                        ' When negative billing is off, only stock rows with a positive quantity
                        ' are used. The total across those rows must cover the requirement,
                        ' otherwise a shortage message names the product.
                        If rs4.Fields("negativebilling").Value = False Then
                            KSql = "select stock.*  from stock where (pno1 = " & Str(Vno1).Trim & " and quantity>0) order by pno2 asc"
                            rs5.Open(KSql, G_Con, 3, 2)

                            KSql = "select sum(quantity) as aa  from stock where (pno1 = " & Str(Vno1).Trim & " and quantity>0)"
                            rs6.Open(KSql, G_Con, 3, 2)
                            Dim BalQty As Double = 0.0
                            BalQty = rs6.Fields("aa").Value

                            ' Converts a missing total to zero before comparing it with the
                            ' requirement.
                            If IsDBNull(BalQty) Then
                                BalQty = 0
                            End If
                            If BalQty >= Val(Remain_Qty) Then
                                If rs5.RecordCount > 0 Then
                                    rs5.MoveFirst()
                                    While rs5.EOF = False

                                        Qty = rs5.Fields("quantity").Value
                                        ' Each stock row supplies at most what is still needed.
                                        ' With a need of 12.5 and rows of 8 and 10, the rows take
                                        ' 8 and then 4.5, Remain_Qty reaches 0 and the loop stops.
                                        If Qty > Remain_Qty Then
                                            Qty = Remain_Qty
                                        End If
                                        Text7.Text = Val(Text7.Text) + 1
                                        Srec = Vno1
                                        BatchNo = rs5.Fields("batchno").Value
                                        ' The value Sk_QcreportNo returns for this product and
                                        ' batch goes into column 3 of the row.
                                        Temprec = Sk_QcreportNo(Srec, BatchNo)
                                        Srec = Vno1
                                        BatchNo = rs5.Fields("BatchNo").Value
                                        dgIn.Rows.Add(Temprec)
                                        Row = dgIn.RowCount - 1
                                        dgIn.Item(0, Row).Value = rs.Fields("pno1").Value
                                        dgIn.Item(1, Row).Value = rs.Fields("pname").Value
                                        dgIn.Item(2, Row).Value = rs5.Fields("batchno").Value
                                        dgIn.Item(3, Row).Value = Temprec
                                        dgIn.Item(4, Row).Value = rs5.Fields("purchaserate").Value
                                        If IQty > 0 Then
                                            dgIn.Item(5, Row).Value = Format(Qty, "########0.0000")
                                            ' Cost accumulates per stock row at that row's own
                                            ' purchase rate, so one material can contribute at
                                            ' several rates.
                                            Text26.Text = Val(Text26.Text) + Format((Qty * rs5.Fields("purchaserate").Value), "########0.00##")
                                        Else
                                            dgIn.Item(5, Row).Value = Format(Qty, "########0.0000")
                                            Text26.Text = Val(Text26.Text) + Format(Qty * rs5.Fields("purchaserate").Value, "########0.00##")
                                        End If
                                        Remain_Qty = Remain_Qty - Qty
                                        If Remain_Qty <= 0 Then
                                            Exit While
                                        End If
                                        rs5.MoveNext()
                                    End While
                                Else

                                End If
                            Else
                                MsgBox("Not Sufficient Stock For Production :" + rs.Fields("pname").Value)
                            End If
                            rs5.Close()
                            rs6.Close()
                        Else

                            ' When negative billing is on, stock rows are read without a quantity
                            ' filter and without a sufficiency check.
                            KSql = "select stock.*  from stock where (pno1 = " & Vno1 & ") order by pno2 asc"
                            rs5.Open(KSql, G_Con, 3, 2)
                            KSql = "select sum(quantity) as aa  from stock where (pno1 = " & Str(Vno1).Trim & ")"
                            rs6.Open(KSql, G_Con, 3, 2)
                            Dim BalQty As Double = 0.0
                            BalQty = Val(rs6.Fields("aa").Value)
                            If IsDBNull(BalQty) Then
                                BalQty = 0
                            End If
                            ' The whole remaining requirement is booked against the first stock
                            ' row and Remain_Qty drops to zero, so each material yields a single
                            ' row. For example, a need of 12.5 with a first row holding 3 still
                            ' gives one 12.5 line at that row's purchase rate.
                            If rs5.RecordCount > 0 Then
                                rs5.MoveFirst()
                                While rs5.EOF = False

                                    Qty = Val(rs5.Fields("quantity").Value)
                                    Qty = Remain_Qty
                                    Text7.Text = Val(Text7.Text) + 1
                                    Srec = Vno1
                                    BatchNo = rs5.Fields("batchno").Value
                                    Temprec = Sk_QcreportNo(Srec, BatchNo)
                                    Srec = Vno1
                                    BatchNo = rs5.Fields("BatchNo").Value
                                    dgIn.Rows.Add()
                                    Row = dgIn.RowCount - 1
                                    dgIn.Item(0, Row).Value = rs.Fields("pno1").Value
                                    dgIn.Item(1, Row).Value = rs.Fields("pname").Value
                                    dgIn.Item(2, Row).Value = rs5.Fields("batchno").Value
                                    dgIn.Item(3, Row).Value = Temprec
                                    dgIn.Item(4, Row).Value = rs5.Fields("purchaserate").Value
                                    If IQty > 0 Then
                                        dgIn.Item(5, Row).Value = Format(Qty, "########0.0000")
                                        Text26.Text = Val(Text26.Text) + Format((Qty * rs5.Fields("purchaserate").Value), "########0.00##")
                                    Else
                                        dgIn.Item(5, Row).Value = Format(Remain_Qty, "########0.0000")
                                        Text26.Text = Val(Text26.Text) + Format(Qty * rs5.Fields("purchaserate").Value, "########0.00##")

                                    End If
                                    Remain_Qty = Remain_Qty - Remain_Qty
                                    If Remain_Qty <= 0 Then
                                        Exit While
                                    End If
                                    rs5.MoveNext()
                                End While
                            End If
                            rs5.Close()
                            rs6.Close()
                        End If
                        ' rs and rs4 are closed at the end of each recipe row so they can be
                        ' reopened for the next material.
                        rs.Close()
                        rs4.Close()
                        rs3.MoveNext()
                    End While
                End If
                rs3.Close()
            End If
            rs1.Close()
        End If

        ' The PmsConMfg connection opened at entry is closed whether or not a batch was expanded.
        conTemp.Close()

    End Sub
    Private Sub Text13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        ' Text13 only turns Enter into a Tab; it does no case conversion.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")

    End Sub

    Private Sub Text14_GotFocus(sender As Object, e As System.EventArgs) Handles Text14.GotFocus
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Escape returns to Text33. F11 calls SKP_SelectRqTableSno on Text14 with a third argument of
    ''' 0.
    ''' </summary>
    Private Sub Text14_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text33.Focus()

        DateFormatDll.Module1.Keyb(e)

        If e.KeyCode = Keys.F11 Then
            SKP_SelectRqTableSno(Text14, Me, 0)
        End If
    End Sub

    Private Sub Text14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next

        ' Uppercases letters and turns Enter into a Tab.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub Text15_GotFocus(sender As Object, e As System.EventArgs) Handles Text15.GotFocus
        Text15.SelectAll()
        Text15.BackColor = Color.Lime

    End Sub

    ''' <summary>
    ''' Same as Text14, but the lookup is bound to F2 and passes 1 as the third argument.
    ''' </summary>
    Private Sub Text15_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then Text33.Focus()

        DateFormatDll.Module1.Keyb(e)

        If e.KeyCode = Keys.F2 Then
            SKP_SelectRqTableSno(Text15, Me, 1)
        End If
    End Sub

    ''' <summary>
    ''' Only Enter is handled here, so letters keep the case in which they were typed.
    ''' </summary>
    Private Sub Text15_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next

        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub


    ''' <summary>
    ''' Selecting all the text lets typing replace the old value, and the lime background marks the
    ''' active field.
    ''' </summary>
    Private Sub Text16_GotFocus(sender As Object, e As System.EventArgs) Handles Text16.GotFocus
        On Error Resume Next
        Text16.SelectAll()
        Text16.BackColor = Color.Lime
    End Sub
End Class
