' Copies the item lines of an earlier order-in into the current order's item grid. The user picks
' the order from a multi-column selection window, which lists every order except the one being
' edited. The chosen order's detail rows are then written into grid columns 0 to 37. They replace
' an empty grid or are appended after existing items. Product name and packing come from a seek on
' Mytable8, and factory and vehicle names come from SK_CodeStr lookups. The item count, total
' quantity and batch state are recomputed last.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module6001

    Sub dmImportPreviousOrderInDetail(ByVal Form6001 As Form6001)
        ' With On Error Resume Next, a failing step such as a missing column or bad value is
        ' skipped and the loop carries on, so a row can end up partly filled.
        On Error Resume Next
        Dim strConst As String = String.Empty
        Dim strHead As String = String.Empty
        Dim strWidth As String = String.Empty
        Dim strFormat As String = String.Empty
        Dim Rslt As Object
        Dim sBillNo As String = String.Empty
        Dim tempSo As Object
        Dim txtPreviousOrderImportSelection As System.Windows.Forms.TextBox
        Dim strSelquery As String = String.Empty
        Dim TrnTable As DataTable
        Dim trnRow As DataRow
        Dim mLastId As Integer
        Dim Rw As Integer
        Dim Rslt4 As Integer
        Dim factNo As Integer
        Dim pno1 As Integer
        Dim popen As MsgBoxResult
        With Form6001
            ' Row 0 is the header, so the grid counts as holding items only when row 1 has a
            ' non-blank product name in column 0.
            If .MSHFlexList.Rows > 1 AndAlso .MSHFlexList.TextMatrix(1, 0).Trim <> "" Then
                popen = MsgBox("Item Exists !!! Continue ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If popen = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Text1's text and tag are saved here and put back right after the selection window
            ' closes.
            sBillNo = .Text1.Text
            tempSo = .Text1.Tag
            ' A hidden text box is laid over Text1 in the same parent and handed to the selection
            ' window as its target control. It is removed and disposed as soon as the window
            ' returns.
            txtPreviousOrderImportSelection = New TextBox
            txtPreviousOrderImportSelection.Name = "txtPreviousOrderImportSelection"
            txtPreviousOrderImportSelection.Text = ""
            txtPreviousOrderImportSelection.Location = .Text1.Location
            txtPreviousOrderImportSelection.Size = .Text1.Size
            txtPreviousOrderImportSelection.Visible = False
            .Text1.Parent.Controls.Add(txtPreviousOrderImportSelection)
            ' The headers, widths and format codes are parallel comma lists, and each must have
            ' seven entries to match the seven columns of the SELECT.
            strConst = "ORDER NO,MANUAL NO,O.DATE,PARTY A/C,GROSS,NO. OF ITEMS,REMARKS"
            strWidth = "1200,2500,1300,3000,2000,1500,3500"
            strFormat = "1,1,1,1,7,7,1"
            ' The current bill is excluded by numeric value, so a bill number of "12" hides order
            ' sno 12. Newest dates come first, and ties are ordered by sno descending.
            strHead = "SELECT orderin.sno,orderin.refno,format(orderin.[date],'dd/MM/yyyy'),party.pname,format(orderin.gross,'########0.00'),orderin.noofitem,orderin.narration FROM orderin LEFT JOIN party ON orderin.pcode=party.pcode WHERE Val(orderin.sno) <> " & Val(sBillNo) & " ORDER BY orderin.[date] DESC, Val(orderin.sno) DESC"
            Rslt = Sk_MultiColSelectionWindow(txtPreviousOrderImportSelection, strHead, G_Con, .txtPrdName, strConst, strWidth, strFormat, , , , "ORDER IN SELECTION")
            .Text1.Parent.Controls.Remove(txtPreviousOrderImportSelection)
            txtPreviousOrderImportSelection.Dispose()
            .Text1.Text = sBillNo
            .Text1.Tag = tempSo
            ' Rslt is used as the chosen order's sno. A blank, zero or negative result means
            ' nothing was picked, and the grid is left as it was.
            If (Val(Rslt) <= 0) Then Exit Sub
            ' Ordering by ProductPos keeps the source order's line sequence.
            strSelquery = "select pno1,batchno,quantity,free,scheme,rate,taxper,discountper,amount,Packing,GodownName,ReleaseQty,tax,discount,NetRate,NetAmount,mrp,FactoryNo,VehicleNo,batchtoprint2,ProductPos,discount1,discount1Amt,discount2,discount2Amt,discount3,discount3Amt,discount4,discount4Amt,Dis1Conv,Dis2Conv,Dis3Conv,Dis4Conv,actualrate from OrderINdetail where sno = " & Val(Rslt) & " order by ProductPos"
            TrnTable = pmsFillDataTable(strSelquery, G_Con.ConnectionString)
            If TrnTable Is Nothing OrElse TrnTable.Rows.Count = 0 Then Exit Sub
            ' The product1 index must be set before the loop, because each row seeks Mytable8 by
            ' pno1.
            Mytable8.Index = "product1"
            ' The loop writes up to column 37, so a grid with fewer than 38 columns gets its
            ' structure rebuilt first.
            If .MSHFlexList.Cols < 38 Then
                dm_OrderInGridStructure(Form6001)
            End If
            ' Example: an empty grid and 3 detail rows give Rows = 4, filling rows 1 to 3. If the
            ' grid already has Rows = 5 (four items), then mLastId = 5, Rows becomes 8, and rows 5
            ' to 7 are filled.
            If (.MSHFlexList.Rows <= 1) OrElse .MSHFlexList.TextMatrix(1, 0).Trim = "" Then
                mLastId = 1
                .MSHFlexList.Rows = TrnTable.Rows.Count + 1
            Else
                mLastId = .MSHFlexList.Rows
                .MSHFlexList.Rows = .MSHFlexList.Rows + TrnTable.Rows.Count
            End If
            Rw = mLastId
            For Each trnRow In TrnTable.Rows
                pno1 = Val(trnRow.Item("pno1").ToString)
                Mytable8.Seek("=", pno1)
                ' If the product is not found, columns 0 and 2 are not written for that row, but
                ' the other columns still are.
                If Mytable8.NoMatch = False Then
                    .MSHFlexList.TextMatrix(Rw, 0) = If(IsDBNull(Mytable8.Fields("pname").Value), "", Mytable8.Fields("pname").Value)
                    ' Packing is shown as the two pack fields joined, for example "10 x 12".
                    .MSHFlexList.TextMatrix(Rw, 2) = Mytable8.Fields("pack1").Value.ToString.Trim & " x " & Mytable8.Fields("pack2").Value.ToString.Trim
                End If
                .MSHFlexList.TextMatrix(Rw, 1) = If(IsDBNull(trnRow.Item("batchno")), "", trnRow.Item("batchno").ToString)
                .MSHFlexList.TextMatrix(Rw, 3) = Val(trnRow.Item("quantity").ToString)
                .MSHFlexList.TextMatrix(Rw, 4) = If(IsDBNull(trnRow.Item("free")), 0, trnRow.Item("free"))
                .MSHFlexList.TextMatrix(Rw, 5) = trnRow.Item("scheme").ToString
                .MSHFlexList.TextMatrix(Rw, 6) = DecimalUpto24Num(Val(trnRow.Item("rate").ToString))
                .MSHFlexList.TextMatrix(Rw, 7) = If(IsDBNull(trnRow.Item("taxper")), "", trnRow.Item("taxper").ToString)
                .MSHFlexList.TextMatrix(Rw, 8) = Val(trnRow.Item("discountper").ToString)
                .MSHFlexList.TextMatrix(Rw, 9) = Format(Val(trnRow.Item("amount").ToString), "########0.00")
                .MSHFlexList.TextMatrix(Rw, 10) = If(IsDBNull(trnRow.Item("Packing")), "", trnRow.Item("Packing").ToString)
                .MSHFlexList.TextMatrix(Rw, 11) = pno1
                .MSHFlexList.TextMatrix(Rw, 12) = If(IsDBNull(trnRow.Item("GodownName")), "", trnRow.Item("GodownName").ToString)

                .MSHFlexList.TextMatrix(Rw, 13) = Val(trnRow.Item("ReleaseQty").ToString)
                .MSHFlexList.TextMatrix(Rw, 14) = Val(trnRow.Item("tax").ToString)
                .MSHFlexList.TextMatrix(Rw, 15) = Val(trnRow.Item("discount").ToString)
                .MSHFlexList.TextMatrix(Rw, 16) = Format(Val(trnRow.Item("NetRate").ToString), "########0.00")
                .MSHFlexList.TextMatrix(Rw, 17) = Format(Val(trnRow.Item("NetAmount").ToString), "########0.00")
                ' MRP goes to column 23. Columns 18 to 21 hold the factory name and number and the
                ' vehicle name and number.
                .MSHFlexList.TextMatrix(Rw, 23) = Format(Val(trnRow.Item("mrp").ToString), "########0.00")
                factNo = Val(trnRow.Item("FactoryNo").ToString)
                .MSHFlexList.TextMatrix(Rw, 19) = factNo
                ' The factory name is looked up by sno in Factorymaster, and the number itself is
                ' kept in column 19.
                .MSHFlexList.TextMatrix(Rw, 18) = SK_CodeStr("Sname", "sno", factNo, "Factorymaster", G_Con)
                Rslt4 = Val(trnRow.Item("VehicleNo").ToString)
                .MSHFlexList.TextMatrix(Rw, 21) = Rslt4
                .MSHFlexList.TextMatrix(Rw, 20) = SK_CodeStr("vehiclename", "sno", Rslt4, "VehicleMaster", G_Con)
                .MSHFlexList.TextMatrix(Rw, 22) = If(IsDBNull(trnRow.Item("batchtoprint2")), "", trnRow.Item("batchtoprint2").ToString)
                ' Column 24 gets the grid row number, not the source ProductPos, so appended rows
                ' continue the existing numbering.
                .MSHFlexList.TextMatrix(Rw, 24) = Rw
                .MSHFlexList.TextMatrix(Rw, 25) = Val(trnRow.Item("discount1").ToString)
                .MSHFlexList.TextMatrix(Rw, 26) = Val(trnRow.Item("discount1Amt").ToString)
                .MSHFlexList.TextMatrix(Rw, 27) = Val(trnRow.Item("discount2").ToString)
                .MSHFlexList.TextMatrix(Rw, 28) = Val(trnRow.Item("discount2Amt").ToString)
                .MSHFlexList.TextMatrix(Rw, 29) = Val(trnRow.Item("discount3").ToString)
                .MSHFlexList.TextMatrix(Rw, 30) = Val(trnRow.Item("discount3Amt").ToString)
                .MSHFlexList.TextMatrix(Rw, 31) = Val(trnRow.Item("discount4").ToString)
                .MSHFlexList.TextMatrix(Rw, 32) = Val(trnRow.Item("discount4Amt").ToString)

                .MSHFlexList.TextMatrix(Rw, 33) = Val(trnRow.Item("Dis1Conv").ToString)
                .MSHFlexList.TextMatrix(Rw, 34) = Val(trnRow.Item("Dis2Conv").ToString)
                .MSHFlexList.TextMatrix(Rw, 35) = Val(trnRow.Item("Dis3Conv").ToString)
                .MSHFlexList.TextMatrix(Rw, 36) = Val(trnRow.Item("Dis4Conv").ToString)
                .MSHFlexList.TextMatrix(Rw, 37) = Val(trnRow.Item("actualrate").ToString)
                Rw = Rw + 1
            Next
            .MSHFlexList.FixedRows = 1
            .MSHFlexList.BringToFront() : .MSHFlexList.Focus() : End With
        ' These calls run after the grid is filled, so the count and totals include the imported
        ' rows.
        dm_OrderIncountItem(Form6001)
        dmCalculateTotalQty_OrdIN(Form6001)
        dmEnableDisableBatch(Form6001)
    End Sub


End Module
