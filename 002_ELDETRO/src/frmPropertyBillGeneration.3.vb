' Loads a saved property bill by serial number into two grids, keeps the form's focus colours and
' keyboard flow, checks the two date boxes, and turns checked property rows into sale invoices.
' ReadPropertyBillDetail first calls PropertyBillClear. It then reads the bill header, the product
' lines into DGrid2 and the property lines into DGrid1, and totals their gross into the labels.
' pk_propertyBillStructure reads those same grid columns by position and writes saledetail and
' sale rows through G_con1, so the loading and generating code must agree on column order. Most
' handlers use On Error Resume Next, so a failing statement is skipped and the method carries on.
Imports DateFormatDll

Partial Public Class frmPropertyBillGeneration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape in the item box moves focus to the show-record button when product lines are listed,
    ''' and to the close button otherwise.
    ''' </summary>
    Private Sub txtitem_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtitem.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If DGrid2.RowCount > 0 Then
                btnshowrecord.Focus()
            Else
                btnClose.Focus()
            End If
        End If
    End Sub

    Private Sub DGrid2_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGrid2.CellContentClick

    End Sub

    ''' <summary>
    ''' The serial is Val of txtSno, so non-numeric text looks up serial 0. The three queries are
    ''' nested: product lines are read only if the header exists, and property lines only if at
    ''' least one product line exists.
    ''' </summary>
    Public Sub ReadPropertyBillDetail()
        On Error Resume Next
        Dim SSQL As String

        Dim amt As Double = 0
        ' The grids and labels are emptied before the lookup, so a serial that is not found leaves
        ' no rows from the previous bill. txtDate is not cleared by PropertyBillClear and keeps
        ' its old value.
        PropertyBillClear()
        Dim RsArry As DataTable = New DataTable
        SSQL = "Select PropertyBill.sno, PropertyBill.sdate, PropertyBill.blockno, PropertyBlockMaster.PropertyBlockName As blockname, PropertyBill.invdate, PropertyBill.remarks, PropertyBill.flatno, PropertyFlatTypeMaster.PropertyBlockName As FlatTypeName " _
        & "FROM (PropertyBill LEFT JOIN PropertyBlockMaster On PropertyBill.blockno = PropertyBlockMaster.sno)  LEFT JOIN PropertyFlatTypeMaster On PropertyBill.flatno = PropertyFlatTypeMaster.sno " _
        & " where propertybill.sno=" & Val(txtSno.Text).ToString

        RsArry = pmsFillDataTable(SSQL, ADOStrcnn)

        ' A serial that already has a saved bill disables both the show and save buttons, and a
        ' new serial enables them. Both branches set the same caption.
        If RsArry.Rows.Count > 0 Then
            btnsavebill.Text = "Generate/&Save Records"

            btnshowrecord.Enabled = False
            btnsavebill.Enabled = False
        Else
            btnsavebill.Text = "Generate/&Save Records"

            btnshowrecord.Enabled = True
            btnsavebill.Enabled = True
        End If

        If RsArry.Rows.Count = 0 Then
            RsArry.Dispose()
        Else
            ' CDate parses the stored value, and assigning it back to Text writes it in the
            ' current culture's date format.
            txtDate.Text = CDate(RsArry.Rows(0)("sdate").ToString)
            txtBlock.Text = RsArry.Rows(0)("blockname").ToString
            txtBlockno.Text = Val(RsArry.Rows(0)("blockno").ToString)
            txtflattype.Text = RsArry.Rows(0)("FlatTypeName").ToString

            txtFlatno.Text = Val(RsArry.Rows(0)("flatno").ToString)
            txtInvdate.Text = CDate(RsArry.Rows(0)("invdate").ToString)

            Dim RsArry2 As DataTable = New DataTable
            ' The iif turns QTYType 1 into the text 'PROPERTY SIZE' and every other value into
            ' 'QTY'. Generation compares column 2 against that exact text.
            SSQL = "Select PropertyBillProductDetails.sno, PropertyBillProductDetails.pno1, product.pname,Product.saletax,  iif(PropertyBillProductDetails.QTYType=1,'PROPERTY SIZE','QTY') AS QTTP , PropertyBillProductDetails.QTY, " _
           & " PropertyBillProductDetails.Rate  FROM PropertyBillProductDetails LEFT JOIN product ON PropertyBillProductDetails.pno1 = product.pno1 WHERE PropertyBillProductDetails.SNO=" & Val(txtSno.Text).ToString

            RsArry2 = pmsFillDataTable(SSQL, ADOStrcnn)
            If RsArry2.Rows.Count = 0 Then
                RsArry2.Dispose()
            Else
                ' Column layout written here is read by index during generation: 0 product number,
                ' 1 name, 2 quantity type, 3 quantity, 4 a fixed 'Sale Rate' label, 5 rate, 6 tax
                ' percent text.
                DGrid2.Rows.Clear()
                For Each row As DataRow In RsArry2.Rows
                    DGrid2.Rows.Add()
                    Dim cntRow As Integer = DGrid2.RowCount - 1
                    DGrid2(0, cntRow).Value = Val(row("pno1").ToString)
                    DGrid2(1, cntRow).Value = row("pname").ToString
                    DGrid2(2, cntRow).Value = row("QTTP").ToString
                    DGrid2(3, cntRow).Value = Val(row("QTY").ToString)
                    DGrid2(4, cntRow).Value = "Sale Rate"
                    DGrid2(5, cntRow).Value = Val(row("Rate").ToString)
                    DGrid2(6, cntRow).Value = row("saletax").ToString
                Next


                Dim RsArry3 As DataTable = New DataTable
                Dim Loop3 As Integer
                ' The inner join to PropertyMaster drops lines whose property number has no master
                ' row. The two left joins to party resolve BillTo to the owner name and BillToWhon
                ' to the renter name, and either can come back empty.
                SSQL = "SELECT PropertyBillDetails.sno, PropertyBillDetails.PropertyNo, PropertyBillDetails.BillTo, PropertyBillDetails.BillToWhon, PropertyBillDetails.MobileNo, " _
& "PropertyBillDetails.MonthDate, PropertyBillDetails.[Size], PropertyBillDetails.Gross, PropertyBillDetails.InvNo, PropertyMaster.propertyname,party.pname as onwer,party_1.pname as renter " _
& "From ((PropertyBillDetails INNER Join PropertyMaster On (PropertyBillDetails.PropertyNo = PropertyMaster.sno)) left join party on PropertyBillDetails.BillTo= " _
& "party.pcode) left join party as party_1 on PropertyBillDetails.BillToWhon= party_1.pcode WHERE PropertyBillDetails.SNO=" & Val(txtSno.Text).ToString


                RsArry3 = pmsFillDataTable(SSQL, ADOStrcnn)

                If RsArry3.Rows.Count = 0 Then
                    RsArry3.Dispose()
                Else
                    DGrid1.Rows.Clear()
                    For Each row As DataRow In RsArry3.Rows
                        DGrid1.Rows.Add()
                        Dim cntRow As Integer = DGrid1.RowCount - 1


                        ' Column 0 is the check that generation requires, and every loaded row
                        ' starts checked. Setting ReadOnly on each pass leaves the whole grid
                        ' read-only once any row is loaded.
                        DGrid1("Column1", cntRow).Value = True
                        DGrid1.ReadOnly = True
                        DGrid1(1, cntRow).Value = row("propertyname").ToString
                        DGrid1(2, cntRow).Value = row("onwer").ToString
                        DGrid1(3, cntRow).Value = Val(row("BillTo").ToString)
                        DGrid1(4, cntRow).Value = row("renter").ToString
                        DGrid1(5, cntRow).Value = Val(row("BillToWhon").ToString)
                        DGrid1(6, cntRow).Value = row("MobileNo").ToString
                        DGrid1(7, cntRow).Value = row("Size").ToString
                        ' Gross is stored as two-decimal text, and the += below coerces it back to
                        ' a number. For example, a gross of 1234.5 shows as "1234.50" and adds
                        ' 1234.5 to amt.
                        DGrid1(8, cntRow).Value = Format(row("Gross"), "########0.00")
                        DGrid1(9, cntRow).Value = row("InvNo").ToString
                        ' Column 9 holds the invoice number, and generation skips any row where it
                        ' is non-empty. Column 10 holds the property number.
                        DGrid1(10, cntRow).Value = Val(row("PropertyNo").ToString)
                        amt += DGrid1(8, cntRow).Value
                    Next


                    ' Label6 shows the number of loaded property rows and Label7 their summed
                    ' gross. For example, rows of 1000 and 250.5 give 2 and "1250.50".
                    Loop3 = DGrid1.RowCount
                    Label6.Text = Loop3
                    Label7.Text = Format(amt, "##########0.00")

                End If

            End If
        End If
    End Sub

    Private Sub txtSno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSno.LostFocus
        On Error Resume Next
        txtSno.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtBlock_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBlock.LostFocus
        On Error Resume Next
        txtBlock.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtflattype_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtflattype.LostFocus
        On Error Resume Next
        txtflattype.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Selecting all text on focus lets typing replace the whole date.
    ''' </summary>
    Private Sub txtDate_GotFocus(sender As Object, e As System.EventArgs) Handles txtDate.GotFocus
        On Error Resume Next
        txtDate.SelectAll()

    End Sub


    Private Sub txtInvdate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtInvdate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtInvdate_Leave(sender As Object, e As System.EventArgs) Handles txtInvdate.Leave
        On Error Resume Next
        txtInvdate.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The whole text is selected so typing overwrites it, and the lime background marks the active
    ''' box until Leave resets it to white.
    ''' </summary>
    Private Sub txtInvdate_Enter(sender As Object, e As System.EventArgs) Handles txtInvdate.Enter
        On Error Resume Next
        Dim Slen As Integer
        Slen = Len(txtInvdate.Text)
        If Slen > 0 Then
            txtInvdate.SelectionStart = 0
            txtInvdate.SelectionLength = Slen
        End If
        txtInvdate.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Same selection and lime highlight as the invoice date box, undone by txtDate_Leave.
    ''' </summary>
    Private Sub txtDate_Enter(sender As Object, e As System.EventArgs) Handles txtDate.Enter
        On Error Resume Next
        Dim Slen As Integer
        Slen = Len(txtDate.Text)
        If Slen > 0 Then
            txtDate.SelectionStart = 0
            txtDate.SelectionLength = Slen
        End If
        txtDate.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtDate_Leave(sender As Object, e As System.EventArgs) Handles txtDate.Leave
        On Error Resume Next
        txtDate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The text is first normalised by Sk_MaskDateConversion. Text that is not a date cancels the
    ''' move only when the mask is not blank, so an empty date is accepted. A valid date is checked
    ''' by pms.DateCheck, where a result of 1 cancels, and it is rewritten by pms.DateFormat even
    ''' when cancelled.
    ''' </summary>
    Private Sub txtDate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDate.Validating
        On Error Resume Next
        Dim Len_Renamed As Integer
        txtDate.Text = Sk_MaskDateConversion(txtDate.Text)

        If Not IsDate(txtDate.Text) Then
            If Not IsMaskDateBlank(txtDate) Then
                e.Cancel = True
                txtDate.Focus()
            End If
        Else
            Len_Renamed = pms.DateCheck(txtDate)
            If Len_Renamed = 1 Then e.Cancel = True

            txtDate.Text = pms.DateFormat((txtDate))
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rules as txtDate_Validating, applied to the invoice date box.
    ''' </summary>
    Private Sub txtInvdate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtInvdate.Validating
        On Error Resume Next
        Dim Len_Renamed As Integer
        txtInvdate.Text = Sk_MaskDateConversion(txtInvdate.Text)

        If Not IsDate(txtInvdate.Text) Then
            If Not IsMaskDateBlank(txtInvdate) Then
                e.Cancel = True
                txtInvdate.Focus()
            End If
        Else
            Len_Renamed = pms.DateCheck(txtInvdate)
            If Len_Renamed = 1 Then e.Cancel = True

            txtInvdate.Text = pms.DateFormat((txtInvdate))
        End If
    End Sub

    ''' <summary>
    ''' Escape on Close sends focus back to the serial box, closing the keyboard cycle that starts
    ''' at the item box.
    ''' </summary>
    Private Sub btnClose_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnClose.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            txtSno.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Every button on the form follows this pattern: red while it has focus and lime once focus
    ''' leaves.
    ''' </summary>
    Private Sub btnClose_LostFocus(sender As Object, e As System.EventArgs) Handles btnClose.LostFocus
        On Error Resume Next
        btnClose.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub btnClose_GotFocus(sender As Object, e As System.EventArgs) Handles btnClose.GotFocus
        On Error Resume Next
        btnClose.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnsavebill_GotFocus(sender As Object, e As System.EventArgs) Handles btnsavebill.GotFocus
        On Error Resume Next
        btnsavebill.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub btnsavebill_LostFocus(sender As Object, e As System.EventArgs) Handles btnsavebill.LostFocus
        On Error Resume Next
        btnsavebill.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub btnOk_GotFocus(sender As Object, e As System.EventArgs) Handles btnOk.GotFocus
        On Error Resume Next
        btnOk.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnOk_LostFocus(sender As Object, e As System.EventArgs) Handles btnOk.LostFocus
        On Error Resume Next
        btnOk.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub btnshowrecord_GotFocus(sender As Object, e As System.EventArgs) Handles btnshowrecord.GotFocus
        On Error Resume Next
        btnshowrecord.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnshowrecord_LostFocus(sender As Object, e As System.EventArgs) Handles btnshowrecord.LostFocus
        On Error Resume Next
        btnshowrecord.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtitem_LostFocus(sender As Object, e As System.EventArgs) Handles txtitem.LostFocus

    End Sub

    Private Sub btnGeneratebill_Click(sender As Object, e As System.EventArgs) Handles btnGeneratebill.Click
        On Error Resume Next

        pk_propertyBillGeneration()

    End Sub

    Private Sub btnGeneratebill_GotFocus(sender As Object, e As System.EventArgs) Handles btnGeneratebill.GotFocus
        On Error Resume Next
        btnGeneratebill.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub btnGeneratebill_LostFocus(sender As Object, e As System.EventArgs) Handles btnGeneratebill.LostFocus
        On Error Resume Next
        btnGeneratebill.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape here moves to the save button when property rows are listed, and to Close when DGrid1
    ''' is empty.
    ''' </summary>
    Private Sub btnshowrecord_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnshowrecord.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If DGrid1.RowCount < 1 Then
                btnClose.Focus()
            Else
                btnsavebill.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the entry boxes, both grids and Label6, Label7, Label10 and Label11. txtSno and
    ''' txtDate are not touched and keep their values.
    ''' </summary>
    Public Sub PropertyBillClear()
        On Error Resume Next
        txtBlock.Text = ""
        txtBlockno.Text = ""
        txtflattype.Text = ""

        txtFlatno.Text = ""
        txtInvdate.Text = ""
        DGrid1.Rows.Clear()
        DGrid2.Rows.Clear()

        txtitem.Text = ""
        txtpno1.Text = ""

        txtQty.Text = ""
        txtQtyValue.Text = ""
        txtRate.Text = ""
        txtTax.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""

    End Sub

    ''' <summary>
    ''' Each checked DGrid1 row without an invoice number gets one new invoice. Every DGrid2 product
    ''' line becomes a saledetail row for it, followed by one sale header. Errors resume at the next
    ''' statement, so a failed insert does not stop the loop over the remaining rows.
    ''' </summary>
    Public Sub pk_propertyBillStructure()
        On Error Resume Next
        Dim gLoop As Integer
        Dim bLoop As Integer
        Dim CLoop As Integer
        Dim sSql As String = String.Empty
        Dim serName As String = String.Empty
        Dim propertysaleinvno As String = String.Empty
        Dim invtg_Renamed As String = String.Empty
        Dim Q_Typ As String = String.Empty

        Dim invdate As DateTime
        ' The form's date becomes the invoice date for every invoice made in this run.
        invdate = CDate(txtDate.Text)

        ' All inserts below run on G_con1, which is opened here if closed and left open
        ' afterwards.
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        Dim Rs As DataTable = New DataTable

        ' The series used is the alphabetically first SALE series with InvoiceType 1. When there
        ' is none, serName stays empty and the csno branch further down uses the whole invoice
        ' number.
        sSql = "SELECT seriesname FROM BILLSERIES WHERE BILLTYPE='SALE' AND InvoiceType=1 ORDER BY SERIESNAME"
        Rs = pmsFillDataTable(sSql, ADOStrcnn)
        If Rs.Rows.Count > 0 Then
            serName = Rs.Rows(0)("seriesname").ToString
        Else
            serName = ""
        End If
        Rs.Dispose()

        For bLoop = 0 To DGrid1.Rows.Count - 1


            ' Only checked rows are invoiced. Pressing F3 in the grid unchecks them all.
            If DGrid1(0, bLoop).Value = True Then

                ' A row that already has an invoice number is skipped, so running generation again
                ' does not bill the same property twice.
                If DGrid1(9, bLoop).Value.ToString = "" Then

                    ' The DGrid1 columns read here follow the layout filled by
                    ' ReadPropertyBillDetail: 1 property name, 2 owner name, 3 owner code, 4
                    ' renter name, 5 renter code, 6 mobile, 7 size, 8 gross. Each value falls back
                    ' to empty or zero on DBNull.
                    If Not IsDBNull(DGrid1(10, bLoop).Value) Then
                        CLoop = Val(DGrid1(10, bLoop).Value)
                    Else
                        CLoop = 0
                    End If
                    Dim prtyname As String
                    If Not IsDBNull(DGrid1(1, bLoop).Value) Then
                        prtyname = DGrid1(1, bLoop).Value
                    Else
                        prtyname = ""
                    End If

                    Dim brand As String
                    If Not IsDBNull(DGrid1(2, bLoop).Value) Then
                        brand = DGrid1(2, bLoop).Value
                    Else
                        brand = ""
                    End If

                    Dim onwer As Integer
                    If Not IsDBNull(DGrid1(3, bLoop).Value) Then
                        onwer = Val(DGrid1(3, bLoop).Value)
                    Else
                        onwer = 0
                    End If

                    Dim rentername As String
                    If Not IsDBNull(DGrid1(4, bLoop).Value) Then
                        rentername = DGrid1(4, bLoop).Value
                    Else
                        rentername = ""
                    End If

                    Dim RenterId As Integer
                    If Not IsDBNull(DGrid1(5, bLoop).Value) Then
                        RenterId = Val(DGrid1(5, bLoop).Value)
                    Else
                        RenterId = 0
                    End If

                    Dim phone As String
                    If Not IsDBNull(DGrid1(6, bLoop).Value) Then
                        phone = DGrid1(6, bLoop).Value
                    Else
                        phone = ""
                    End If

                    Dim size As Double
                    If Not IsDBNull(DGrid1(7, bLoop).Value) Then
                        size = Val(DGrid1(7, bLoop).Value)
                    Else
                        size = 0
                    End If
                    Dim gross As Double
                    If Not IsDBNull(DGrid1(8, bLoop).Value) Then
                        gross = Val(DGrid1(8, bLoop).Value)
                    Else
                        gross = 0
                    End If

                    Dim contno As Integer

                    ' The sale is billed to the owner when the owner code is positive, and
                    ' otherwise to the renter. For example, owner 0 and renter 57 give party 57.
                    If onwer > 0 Then
                        contno = onwer
                    Else
                        contno = RenterId
                    End If

                    Dim pmsSaleBillNo As New pmsEssGbNet
                    ' The new number is written into column 9 straight away, before any insert
                    ' runs, which marks the row as invoiced in the grid.
                    propertysaleinvno = pmsSaleBillNo.pmsGenerateInvoiceNoString(G_con1.ConnectionString, ADOStrcnn3, serName, invdate, "123456")
                    DGrid1(9, bLoop).Value = propertysaleinvno
                    Dim total As Double = 0
                    Dim prodwisetax As Double = 0
                    Dim noitem As Integer = 0
                    Dim Nettotal As Double = 0
                    Dim RndOf As Double
                    Dim cmd As OleDb.OleDbCommand

                    ' Every product line of the bill is applied to this one property, so each
                    ' invoice has as many detail rows as DGrid2 has rows.
                    For gLoop = 0 To DGrid2.Rows.Count - 1
                        Dim pno1 As Integer = 0
                        Dim productname As String = ""
                        Dim rate As Double = 0
                        Dim taxper As String = ""
                        Dim qty As Double = 0
                        Dim TaxCalculated As Double = 0

                        If Not IsDBNull(DGrid2(0, gLoop).Value) Then
                            pno1 = Val(DGrid2(0, gLoop).Value)
                        Else
                            pno1 = 0
                        End If
                        If Not IsDBNull(DGrid2(1, gLoop).Value) Then
                            productname = DGrid2(1, gLoop).Value
                        Else
                            productname = ""
                        End If
                        If Not IsDBNull(DGrid2(5, gLoop).Value) Then
                            rate = DGrid2(5, gLoop).Value
                        Else
                            rate = 0
                        End If

                        If Not IsDBNull(DGrid2(6, gLoop).Value) Then
                            taxper = DGrid2(6, gLoop).Value
                        Else
                            taxper = ""
                        End If

                        ' A 'PROPERTY SIZE' line takes its quantity from this property's size in
                        ' DGrid1 column 7, while other lines use the fixed quantity in DGrid2
                        ' column 3. For example, rate 2.5 on size 1200 gives quantity 1200.
                        If DGrid2(2, gLoop).Value.ToString = "PROPERTY SIZE" Then
                            qty = Val(DGrid1(7, bLoop).Value.ToString)
                        Else
                            qty = Val(DGrid2(3, gLoop).Value.ToString)
                        End If

                        Dim amount As Double = 0
                        Dim netRate As Double = 0
                        Dim netamt As Double = 0
                        TaxCalculated = 0

                        Dim Va0 As Double = rate
                        Dim Va1 As Double = 0
                        Dim Va2 As Double = qty
                        Dim va3 As Double = 0
                        Dim va4 As Single = 0
                        Dim va5 As String = taxper
                        Dim va6 As Double = 0
                        Dim va7 As Integer = 0
                        Dim va8 As Double = 0
                        Dim Va9 As Double = 0
                        Dim Va10 As Double = 0
                        Dim Va11 As Double = 0
                        Dim Va12 As Double = 0
                        Dim msg_Renamed As String = ""
                        ' Only the rate, quantity and tax percent text are passed in with values.
                        ' The other arguments start at zero or empty, and the returned value is
                        ' taken as this line's tax.
                        TaxCalculated = pms.TaxCal_NET(Va0, Va1, Va2, va3, va4, va5, va6, va7, va8, Va9, Va10, Va11, Va12, msg_Renamed, False)
                        prodwisetax = prodwisetax + TaxCalculated
                        noitem = noitem + 1
                        ' Amount is rate times quantity rounded to two decimals through Format,
                        ' and net rate spreads amount plus tax over the quantity. For example,
                        ' rate 2.5, quantity 1200 and tax 150 give amount 3000, net amount 3150
                        ' and net rate 2.625. A quantity of 0 makes the Double division give an
                        ' infinite or NaN net rate rather than an error.
                        amount = Val(Format(rate * qty, "########0.00"))
                        netRate = (amount + TaxCalculated) / qty
                        netamt = amount + TaxCalculated
                        total += amount
                        Dim CMD4 As OleDb.OleDbCommand
                        'insertion of saledetail table
                        CMD4 = New OleDb.OleDbCommand
                        invtg_Renamed = "insert into saledetail(invno,pno1,rate,taxper,productname,quantity,tax,amount,netrate, netamount,batchno,ProductPos)" _
                             & "values (@_invno,@_pno1,@_rate,@_taxper,@_productname,@_quantity,@_tax,@_amount,@_netrate, @_netamount,@_batchno,@_ProductPos)"

                        CMD4 = New OleDb.OleDbCommand(invtg_Renamed, G_con1)
                        CMD4.Parameters.Add("@_invno", OleDb.OleDbType.VarChar).Value = propertysaleinvno
                        CMD4.Parameters.Add("@_pno1", OleDb.OleDbType.Integer).Value = pno1
                        CMD4.Parameters.Add("@_rate", OleDb.OleDbType.Double).Value = rate
                        CMD4.Parameters.Add("@_taxper", OleDb.OleDbType.VarChar).Value = taxper
                        CMD4.Parameters.Add("@_productname", OleDb.OleDbType.VarChar).Value = productname
                        CMD4.Parameters.Add("@_quantity", OleDb.OleDbType.Double).Value = qty
                        CMD4.Parameters.Add("@_tax", OleDb.OleDbType.Double).Value = TaxCalculated
                        CMD4.Parameters.Add("@_amount", OleDb.OleDbType.Double).Value = amount
                        CMD4.Parameters.Add("@_netrate", OleDb.OleDbType.Double).Value = netRate
                        CMD4.Parameters.Add("@_netamount", OleDb.OleDbType.Double).Value = netamt
                        CMD4.Parameters.Add("@_batchno", OleDb.OleDbType.VarChar).Value = "."
                        ' The grid row index is stored as ProductPos, keeping the detail lines in
                        ' the grid's order.
                        CMD4.Parameters.Add("@_ProductPos", OleDb.OleDbType.Integer).Value = gLoop

                        CMD4.ExecuteNonQuery()
                        CMD4.Dispose()
                        Nettotal += amount + TaxCalculated
                    Next

                    ' The header is written only for a non-zero net total. With a zero total, the
                    ' detail rows inserted above stay without a sale row.
                    If Nettotal <> 0 Then
                        'insertion of sale table
                        cmd = New OleDb.OleDbCommand

                        Q_Typ = "Insert into sale(invno,invdate,pcode,gross,roundedoff,invoicetype,paid,noitem,total,prodwisetax,invtime,billingon,phone1,seriesname,csno,remarks)" _
                & " values(@_invno,@_invdate,@_pcode,@_gross,@_roundedoff,@_invoicetype,@_paid,@_noitem,@_total,@_prodwisetax,@_invtime,@_billingon, @_phone1,@_seriesname,@_csno,@_remarks)"

                        cmd = New OleDb.OleDbCommand(Q_Typ, G_con1)

                        cmd.Parameters.Add("@_invno", OleDb.OleDbType.VarChar).Value = propertysaleinvno
                        cmd.Parameters.Add("@_invdate", OleDb.OleDbType.Date).Value = CDate(txtDate.Text)
                        cmd.Parameters.Add("@_pcode", OleDb.OleDbType.Integer).Value = Val(contno)
                        ' The rounding figure is the two-decimal net total minus Convert.ToInt32
                        ' of it, which rounds to the nearest integer and sends .5 to the even one.
                        ' For example, 3150.40 gives 0.40, 3150.60 gives -0.40, and 3150.50 gives
                        ' 0.50.
                        RndOf = Val(Format(Nettotal, "########0.00")) - Convert.ToInt32(Nettotal)
                        cmd.Parameters.Add("@_gross", OleDb.OleDbType.Double).Value = Format(Nettotal, "########0.00")
                        cmd.Parameters.Add("@_roundedoff", OleDb.OleDbType.Double).Value = RndOf
                        ' Every sale is written with type 2, paid equal to gross, billing mode
                        ' "SaleRate", and the current time as text.
                        cmd.Parameters.Add("@_invoicetype", OleDb.OleDbType.Integer).Value = 2
                        cmd.Parameters.Add("@_paid", OleDb.OleDbType.Double).Value = Format(Nettotal, "########0.00")

                        cmd.Parameters.Add("@_noitem", OleDb.OleDbType.Integer).Value = noitem

                        cmd.Parameters.Add("@_total", OleDb.OleDbType.Double).Value = total

                        cmd.Parameters.Add("@_prodwisetax", OleDb.OleDbType.Double).Value = prodwisetax
                        cmd.Parameters.Add("@_invtime", OleDb.OleDbType.Date).Value = Format(Now, "hh:mm:ss tt")
                        cmd.Parameters.Add("@_billingon", OleDb.OleDbType.VarChar).Value = "SaleRate"
                        cmd.Parameters.Add("@_phone1", OleDb.OleDbType.VarChar).Value = phone
                        cmd.Parameters.Add("@_seriesname", OleDb.OleDbType.VarChar).Value = serName
                        ' csno keeps only the numeric part of the invoice number: the series text
                        ' is removed before Val. For example, series "A" and number "A15" give 15.
                        If serName.Trim = "" Then
                            cmd.Parameters.Add("@_csno", OleDb.OleDbType.Integer).Value = Val(propertysaleinvno)
                        Else
                            cmd.Parameters.Add("@_csno", OleDb.OleDbType.Integer).Value = Val(propertysaleinvno.Replace(serName, ""))
                        End If

                        ' The property name goes into remarks so each sale can be matched to its
                        ' property.
                        cmd.Parameters.Add("@_remarks", OleDb.OleDbType.VarChar).Value = prtyname
                        cmd.ExecuteNonQuery()
                        cmd.Dispose()
                        '= end Sale Add Query
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' F3 sets the check column to False on every row, so a later generation run skips them all.
    ''' This works from code even though loading makes the grid read-only.
    ''' </summary>
    Private Sub DGrid1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGrid1.KeyDown
        On Error Resume Next
        Dim gLoop As Integer
        If e.KeyCode = Keys.F3 Then
            For gLoop = 0 To DGrid1.Rows.Count - 1
                DGrid1.Rows(gLoop).Cells(0).Value = False
            Next
        End If
    End Sub

End Class
