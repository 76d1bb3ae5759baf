' Builds a multi-column view of one order's detail lines. Sk_LoadCusparty opens an options dialog
' where the user picks which fields to show and how many product groups sit side by side. The
' detail lines are then read by serial number and laid out in Form11's grid. The header row is
' built first from the chosen options. The fill loop then reads the same option cells in the same
' order, so headers and values line up only while both sets of checks stay in step. The options
' dialog is closed only after both passes, and then Form11 is shown.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Sk_ModOrder
    ''' <summary>
    ''' P_Sno picks the order. P_SplName is written as a highlighted heading row unless that heading
    ''' is turned off. No value is assigned to the function result, so it returns Nothing.
    ''' </summary>
    Function Sk_ShowOrderSnoInMultiCol(ByRef P_Sno As Object, ByRef P_SplName As Object)
        '----------------------------------------------------------------------------
        'Function Name    : Sk_ShowOrderSnoInMultiCol
        'Arguments        : P_Sno, P_SplName
        'Process          : Creates A Module for Displaying Order Detail in Multi Column Format
        '                 : Selecting the details and Display In GRid
        'Called By        : Sk_WinFinancec.Show_Order
        'Created On       : 03 Sep  2003
        '----------------------------------------------------------------------------
        On Error Resume Next
        Dim XQ As String
        Dim rscompanyorder As Recordset
        Dim CmdOrder As ADODB.Command
        Dim LoadQry As String
        Dim RecordCountOD As Integer
        Dim XI As Integer
        Dim XColTemp As Integer
        Dim xrow As Integer
        Dim XcolCount As Integer
        Dim xcol As Integer
        Dim FrmOrder As Form11

        LoadQry = String.Empty
        XQ = String.Empty
        rscompanyorder = New ADODB.Recordset
        FrmOrder = My.Forms.Form11
        ' The six names after "|SL|" match option rows 1 to 6 that are read below: packing,
        ' company, quantity, rate, amount and blank column.
        LoadQry = "|SL|PACKING,COMPANY,ORDER QTY,RATE,AMOUNT,BLANK COLUMN"
        ' Fills SK_FrmCusparty, whose controls are read by everything below, so this call must
        ' come first.
        Call Sk_LoadCusparty(LoadQry, 1, "", "4000", "1", 1, G_Con, 1, "No. of Product Columns :", "Without Supplier Heading", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' An unchecked cbCheckReject means the dialog was not confirmed, and nothing is built.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Function
        End If
        ' An empty group count defaults to 2 product groups per row.
        If SK_FrmCusparty.Text1.Text.Trim = "" Then SK_FrmCusparty.Text1.Text = 2
        ' An options grid holding only its header row has no options to read.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
        FrmOrder.MSHFlexGrid1.Clear()
        FrmOrder.MSHFlexGrid1.Rows = 1
        FrmOrder.MSHFlexGrid1.Cols = 0
        ' When the supplier heading is wanted (Check1 unchecked), an extra row is reserved, so the
        ' heading row added later lands after it.
        If SK_FrmCusparty.Check1.Checked = False Then
            FrmOrder.MSHFlexGrid1.Rows = 2
        End If
        ' Each pass adds one column group: a PRODUCT NAME column, then one column for each option
        ' row whose column 1 holds 1. For example, 2 groups with PACKING and RATE chosen give 6
        ' columns: 0-2 for group one and 3-5 for group two.
        XColTemp = Val(SK_FrmCusparty.Text1.Text)
        For XI = 1 To XColTemp
            xcol = FrmOrder.MSHFlexGrid1.Cols
            FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
            FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "PRODUCT NAME")
            FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 3000)
            ' In MSFlexGrid alignment values, 1 is left-center and 7 is right-center, so numeric
            ' columns below are right-aligned.
            FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 1)
            FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)

            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "PACKING")
                FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 1000)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 7)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "COMPANY")
                FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 2500)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 1)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "ORD QTY")
                FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 1000)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 7)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "RATE")
                FrmOrder.MSHFlexGrid1.set_ColWidth(xcol, 1000)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 7)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "AMT")
                FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 1000)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 7)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
            ' Option row 6 adds a spacer column with an empty header, and the fill loop only steps
            ' over it.
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1)) = 1 Then
                xcol = FrmOrder.MSHFlexGrid1.Cols
                FrmOrder.MSHFlexGrid1.Cols = Val(xcol) + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(0, CInt(xcol), "")
                FrmOrder.MSHFlexGrid1.set_ColWidth(CInt(xcol), 1000)
                FrmOrder.MSHFlexGrid1.set_ColAlignment(xcol, 1)
                FrmOrder.MSHFlexGrid1.set_ColAlignmentFixed(xcol, 1)
            End If
        Next XI

        ' The Sno column is converted with VAl before comparing. The LEFT JOINs keep detail lines
        ' whose product or company is missing, which gives the null Packing or Company values
        ' handled in the loop. Packing is built as "pack1 X pack2", so 10 and 12 give "10 X 12".
        XQ = "SELECT product.pname As Product, Ltrim(Rtrim(Str(product.pack1))) + ' X ' + Ltrim(rtrim(Str(product.pack2))) " & "As PAcking, party.pname As Company, companyorderdetail.Quantity As Qty,companyorderdetail.Rate As Rate,companyorderdetail.Amount As Amount FROM (companyorderdetail LEFT JOIN product ON companyorderdetail.pno1 = product.pno1) LEFT JOIN party ON product.company = party.pcode " & "Where VAl(companyorderdetail.Sno) = ?" & " Order By Product.Pname "

        CmdOrder = New ADODB.Command
        CmdOrder.ActiveConnection = G_Con
        CmdOrder.CommandText = XQ
        ' The serial number is passed as a bound text parameter rather than joined into the SQL,
        ' and P_Sno & "" turns Nothing into an empty string.
        CmdOrder.Parameters.Append(CmdOrder.CreateParameter("Sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, P_Sno & ""))
        ' A static cursor is opened so that RecordCount gives the real row count.
        rscompanyorder.Open(CmdOrder, System.Type.Missing, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic, -1)

        RecordCountOD = rscompanyorder.RecordCount
        If RecordCountOD > 0 Then
            XcolCount = 0
            ' The supplier name goes in column 0 of a new row with a yellow cell. Because of the
            ' reserved row, this heading ends up at row 2.
            If SK_FrmCusparty.Check1.Checked = False Then
                xrow = FrmOrder.MSHFlexGrid1.Rows
                FrmOrder.MSHFlexGrid1.Rows = xrow + 1
                FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, 0, P_SplName)

                FrmOrder.MSHFlexGrid1.Row = xrow
                FrmOrder.MSHFlexGrid1.Col = 0
                FrmOrder.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                XcolCount = 0
            End If

            Do While rscompanyorder.EOF = False
                ' When XcolCount is back at 0, the previous row's groups are full and a new grid
                ' row is started; otherwise the record fills the next group of the same row.
                If XcolCount = 0 Then
                    xrow = FrmOrder.MSHFlexGrid1.Rows
                    FrmOrder.MSHFlexGrid1.Rows = xrow + 1
                End If
                FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, rscompanyorder.Fields("Product").Value)
                XcolCount = XcolCount + 1
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
                    If IsDBNull(rscompanyorder.Fields("Packing").Value) = True Then
                        FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, "")
                    Else
                        FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, rscompanyorder.Fields("Packing").Value)
                    End If
                    XcolCount = XcolCount + 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
                    If IsDBNull(rscompanyorder.Fields("Company").Value) = True Then
                        FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, "")
                    Else
                        ' An empty company name writes nothing, which leaves the cell blank on the
                        ' newly added row.
                        If rscompanyorder.Fields("Company").Value.ToString <> "" Then FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, rscompanyorder.Fields("Company").Value)
                    End If
                    XcolCount = XcolCount + 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1)) = 1 Then
                    FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, rscompanyorder.Fields("Qty").Value)
                    XcolCount = XcolCount + 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1)) = 1 Then
                    ' Val followed by Format gives two decimals, so "12.5" becomes "12.50" and a
                    ' non-numeric value becomes "0.00".
                    FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, Format(Val(rscompanyorder.Fields("Rate").Value.ToString), "########0.00"))
                    XcolCount = XcolCount + 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1)) = 1 Then
                    FrmOrder.MSHFlexGrid1.set_TextMatrix(xrow, XcolCount, Format(Val(rscompanyorder.Fields("Amount").Value.ToString), "########0.00"))
                    XcolCount = XcolCount + 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1)) = 1 Then XcolCount = XcolCount + 1

                ' Wraps to a new row once every group is filled. With 6 columns, the first record
                ' leaves XcolCount at 3 and the second at 6; since 6 exceeds 5, the third record
                ' starts a new row.
                If XcolCount > FrmOrder.MSHFlexGrid1.Cols - 1 Then
                    XcolCount = 0
                End If

                rscompanyorder.MoveNext()

            Loop

        End If
        If Not rscompanyorder Is Nothing Then
            If rscompanyorder.State = ADODB.ObjectStateEnum.adStateOpen Then
                rscompanyorder.Close()
            End If
        End If
        rscompanyorder = New ADODB.Recordset
        ' The options dialog is closed only now, after its grid has been read for both headers and
        ' values.
        SK_FrmCusparty.Close()
        ' The extra empty row keeps Rows at 2 or more, so FixedRows can be 1 and the header stays
        ' fixed.
        FrmOrder.MSHFlexGrid1.Rows = FrmOrder.MSHFlexGrid1.Rows + 1
        FrmOrder.MSHFlexGrid1.FixedRows = 1
        FrmOrder.MSHFlexGrid1.Row = 1    ' avoid select row by default
        FrmOrder.MSHFlexGrid1.Col = 0
        FrmOrder.Show()
        ' Form11 is the default form instance, so clearing this local only drops the reference,
        ' and the shown form stays open.
        FrmOrder = Nothing
        xrow = 0 : XcolCount = 0 : RecordCountOD = 0 : xcol = 0 : XQ = Nothing : XI = 0 : LoadQry = Nothing : rscompanyorder = Nothing
    End Function
End Module
