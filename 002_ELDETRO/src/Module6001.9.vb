' Shows a pop-up panel summarising the latest order-in, sale and purchase of the product entered
' on a form. One call toggles the panel. If the frame is already visible it is hidden. Otherwise
' the grid is rebuilt and filled from three single-row queries run through
' KbModCommonForAll.pmsFillDataTable on the pms.G_Con connection string, and then the frame is
' shown at a fixed place. The form is read late-bound and must expose txtPartyNo and txtpno text
' boxes. The grid uses a fixed layout of ten rows by seven columns, with labels in columns 0 and 4
' and values in columns 2 and 6.
Imports ADODB
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Reflection
Imports System.Security
Imports System.IntPtr
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports System.IO.Ports
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module6001

    ''' <summary>
    ''' FrameContainer is the container whose visibility is toggled, and asGrid is the flex grid
    ''' shown inside it.
    ''' </summary>
    Public Sub asLoadSaleQtyF2_ORDIN(ByRef frm As Object, ByRef FrameContainer As Object, ByRef asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef fld As String, ByRef sender As System.Windows.Forms.TextBox)
        ' Any statement that fails, such as a failed query or CDate on a null date, is skipped, so
        ' its cell stays unchanged and the rest of the method still runs.
        On Error Resume Next

        Dim RsLoadPurchaseQtyORate As System.Data.DataTable
        Dim RsLoadSaleQtyORate As System.Data.DataTable
        Dim RsLoadOrderInQtyORate As System.Data.DataTable
        Dim asStrQty As String = ""
        Dim asii As Integer

        Dim aSparty As String = String.Empty
        Dim aSpno As String = String.Empty
        Dim aSConS As String = String.Empty
        Dim aSConP As String = String.Empty
        Dim aSConO As String = String.Empty

        ' A second call while the panel is open only closes it and does not touch the grid.
        If FrameContainer.Visible = True Then
            FrameContainer.Visible = False
        Else
            ' Setting the row count to zero before regrowing to ten rebuilds the fixed
            ' ten-by-seven layout that every TextMatrix index below depends on.
            asGrid.Rows = 0
            asGrid.Cols = 7
            asGrid.Rows = 10

            ' Rows 0 to 3 hold the order-in block, rows 5 and 6 the sale block and rows 8 and 9
            ' the purchase block. Rows 4 and 7 receive section titles further down.
            asGrid.TextMatrix(0, 0) = "Qty + Free "
            asGrid.TextMatrix(0, 4) = "Rate "

            asGrid.TextMatrix(1, 0) = "Ord No."
            asGrid.TextMatrix(1, 4) = "Ord Date"

            asGrid.TextMatrix(2, 0) = "Tax Plan"
            asGrid.TextMatrix(2, 4) = "Dis%"

            asGrid.TextMatrix(3, 0) = "Net Rate"

            asGrid.TextMatrix(5, 0) = "Qty + Free "
            asGrid.TextMatrix(5, 4) = "Rate "

            asGrid.TextMatrix(6, 0) = "Inv No."
            asGrid.TextMatrix(6, 4) = "Inv Date"

            asGrid.TextMatrix(8, 0) = "Qty + Free "
            asGrid.TextMatrix(8, 4) = "Rate "

            asGrid.TextMatrix(9, 0) = "Pur. No."
            asGrid.TextMatrix(9, 4) = "Pur. Date"

            If FrameContainer.Visible = False Then

                aSparty = frm.txtPartyNo.Text
                ' With no party or no product number the method ends with the frame still hidden,
                ' although the header labels have already been written.
                If aSparty = "" Then Exit Sub

                aSpno = frm.txtpno.Text
                If aSpno = "" Then Exit Sub

                ' Val keeps only the leading number, so "12abc" becomes 12 and non-numeric text
                ' becomes 0.
                asii = Val(frm.txtpno.Text)

                ' The descending date sort with top 1 picks the most recent order-in line for this
                ' party and product.
                aSConO = "select top 1 s.sno,s.[date],sd.quantity,sd.free,sd.rate,sd.taxper,sd.discountper,sd.NetRate from orderin s inner join orderindetail sd on s.sno=sd.sno where s.pcode =" & Val(aSparty) & " and sd.pno1=" & asii & " order by s.[date] desc"


                ' Unlike the other two queries, this one filters only on product, so it returns
                ' the latest purchase from any party.
                aSConP = "select top 1 s.sno,s.[sdate],sd.qtybilled,sd.qtyfree,sd.purchaserate from purchase s inner join purchasedetail sd on s.sno=sd.sno where sd.pno1=" & asii & " order by s.[sdate] desc"


                aSConS = "select top 1 s.invno,s.[invdate],sd.quantity,sd.freequantity,sd.rate from sale s inner join saledetail sd on s.invno=sd.invno where s.pcode=" & Val(aSparty) & " and sd.pno1=" & asii & " order by s.[invdate] desc"

                Dim c1 As Integer
                RsLoadOrderInQtyORate = KbModCommonForAll.pmsFillDataTable(aSConO, pms.G_Con.ConnectionString)
                RsLoadSaleQtyORate = KbModCommonForAll.pmsFillDataTable(aSConS, pms.G_Con.ConnectionString)
                RsLoadPurchaseQtyORate = KbModCommonForAll.pmsFillDataTable(aSConP, pms.G_Con.ConnectionString)

                ' Each block is filled only when its table came back with a row. Otherwise its
                ' value cells stay blank.
                If Not RsLoadOrderInQtyORate Is Nothing Then
                    If RsLoadOrderInQtyORate.Rows.Count > 0 Then
                        Dim dr As Object = RsLoadOrderInQtyORate.Rows(0)
                        asStrQty = ""
                        ' The quantity is built as "qty+free". For example, 10 and 2 give "10+2",
                        ' 0 and 2 give "+2", and 10 and 0 give "10".
                        If Val(dr("quantity").ToString) > 0 Then
                            asStrQty = Val(dr("quantity").ToString)
                        End If
                        If Val(dr("free").ToString) > 0 Then
                            asStrQty = asStrQty & "+" & Val(dr("free").ToString)
                        End If
                        asGrid.TextMatrix(0, 2) = asStrQty
                        asGrid.TextMatrix(0, 6) = DecimalUpto24Num(Val(dr("rate").ToString))

                        asGrid.TextMatrix(1, 2) = dr("sno").ToString
                        ' The date is shown as day/month/two-digit year.
                        asGrid.TextMatrix(1, 6) = Format(CDate(dr("date")), "dd/MM/yy")


                        ' The tax value is shown as stored text, while the discount and net rate
                        ' pass through Val, so a blank discount shows as 0.
                        asGrid.TextMatrix(2, 2) = dr("taxper").ToString
                        asGrid.TextMatrix(2, 6) = Val(dr("discountper").ToString)
                        asGrid.TextMatrix(3, 2) = Val(dr("NetRate").ToString)
                    End If
                End If

                asGrid.TextMatrix(4, 0) = "SALE"
                If Not RsLoadSaleQtyORate Is Nothing Then
                    If RsLoadSaleQtyORate.Rows.Count > 0 Then
                        Dim dr As Object = RsLoadSaleQtyORate.Rows(0)
                        asStrQty = ""
                        If Val(dr("quantity").ToString) > 0 Then
                            asStrQty = Val(dr("quantity").ToString)
                        End If
                        If Val(dr("freequantity").ToString) > 0 Then
                            asStrQty = asStrQty & "+" & Val(dr("freequantity").ToString)
                        End If
                        asGrid.TextMatrix(5, 2) = asStrQty
                        asGrid.TextMatrix(5, 6) = DecimalUpto24Num(Val(dr("rate").ToString))

                        asGrid.TextMatrix(6, 2) = dr("invno").ToString
                        asGrid.TextMatrix(6, 6) = Format(CDate(dr("invdate")), "dd/MM/yy")
                    End If
                End If

                asGrid.TextMatrix(7, 0) = "PURCHASE"
                If Not RsLoadPurchaseQtyORate Is Nothing Then
                    If RsLoadPurchaseQtyORate.Rows.Count > 0 Then
                        Dim dr As Object = RsLoadPurchaseQtyORate.Rows(0)
                        asStrQty = ""
                        If Val(dr("qtybilled").ToString) > 0 Then
                            asStrQty = Val(dr("qtybilled").ToString)
                        End If
                        If Val(dr("qtyfree").ToString) > 0 Then
                            asStrQty = asStrQty & "+" & Val(dr("qtyfree").ToString)
                        End If
                        asGrid.TextMatrix(8, 2) = asStrQty
                        asGrid.TextMatrix(8, 6) = DecimalUpto24Num(Val(dr("purchaserate").ToString))

                        asGrid.TextMatrix(9, 2) = dr("sno").ToString
                        asGrid.TextMatrix(9, 6) = Format(CDate(dr("sdate")), "dd/MM/yy")
                    End If
                End If

                ' Columns 0, 1, 4 and 5 of all ten rows are made bold. This covers the label
                ' columns and the empty columns beside them.
                For c1 = 0 To asGrid.Cols - 1
                    If c1 = 0 Or c1 = 1 Or c1 = 4 Or c1 = 5 Then
                        asGrid.Col = c1
                        Dim r1 As Integer
                        For r1 = 0 To 9
                            asGrid.Row = r1
                            asGrid.CellFontBold = True
                        Next
                    End If
                Next

                FrameContainer.Visible = True

                ' The fixed size and position are given in twips and converted to pixels. The
                ' position is relative to the frame's parent.
                FrameContainer.Width = VB6.TwipsToPixelsX(5100)
                FrameContainer.Height = VB6.TwipsToPixelsY(3420)
                FrameContainer.Left = VB6.TwipsToPixelsX(4560)
                FrameContainer.Top = VB6.TwipsToPixelsY(3640)
                asGrid.Visible = True
                asGrid.BringToFront()

                ' The frame is brought to the front last, so it draws above the form's other
                ' controls.
                FrameContainer.BringToFront()
            End If

        End If

    End Sub

End Module
