' Validates and commits rows of a sale detail entry grid, then refreshes the bill's product total
' and gross. Sk_FillSaleDetailGrid works on the MSHFlexGrid1 control: it checks four cells of the
' current row and sends the editor back to the first blank one. Otherwise it recomputes totals and
' moves the cursor down, growing the grid when the last row is committed. The two DataGridView
' routines work on the form's dg grid, take the row index as a string and check only the product
' code cell. The delete routine hands the row to asAcceptItemsOnOKGridDelete while it still
' exists, removes it if asked, and only then recomputes totals.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Math
Imports System.Web.Script.Serialization
Imports PmsSmEssNet4v2.PmsSmEss
Imports PmsEssacNet4v2
Imports System.Data.SqlClient
Imports PmsEssReportNet4v2
Partial Module pmsModSale


#Region "SALE RATE MASTER MODULE"

#Region "SALE RATE MASTER TRANSFER TO SALE DETAIL"


    ''' <summary>
    ''' Checks run in column order 1, 2, 6, 8; the first cell that is blank after trimming gets the
    ''' edit box through SK_EditOPStockGrid and the routine stops, so later columns wait until it is
    ''' filled. Row 0 is the header, so nothing happens while it is current.
    ''' </summary>
    Sub Sk_FillSaleDetailGrid(ByVal frm As Object)
        On Error Resume Next

        With frm
            Dim EnterProdCode As String
            Dim EnterProdName As String
            Dim EnterSaleRate As String
            Dim EnterSaleQuantity As String
            Dim RowIndex As Integer

            RowIndex = .MSHFlexGrid1.Row
            If RowIndex > 0 Then
                EnterProdCode = .MSHFlexGrid1.get_TextMatrix(RowIndex, 1)
                EnterProdName = .MSHFlexGrid1.get_TextMatrix(RowIndex, 2)
                EnterSaleRate = .MSHFlexGrid1.get_TextMatrix(RowIndex, 6)
                EnterSaleQuantity = .MSHFlexGrid1.get_TextMatrix(RowIndex, 8)

                If LTrim(RTrim(EnterProdCode)) = "" Then
                    MsgBox("Please Enter Product Code ???", vbInformation)
                    .MSHFlexGrid1.Col = 1
                    SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    Exit Sub
                ElseIf LTrim(RTrim(EnterProdName)) = "" Then
                    MsgBox("Please Enter Product Code ???", vbInformation)
                    .MSHFlexGrid1.Col = 2
                    SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    Exit Sub
                ElseIf LTrim(RTrim(EnterSaleRate)) = "" Then
                    MsgBox("Please Enter Sale Rate ???", vbInformation)
                    .MSHFlexGrid1.Col = 6
                    SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    Exit Sub
                ElseIf LTrim(RTrim(EnterSaleQuantity)) = "" Then
                    MsgBox("Please Enter Sale Qty ???", vbInformation)
                    .MSHFlexGrid1.Col = 8
                    SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    Exit Sub
                Else
                    ' The product total is computed before the bill gross, so the gross includes
                    ' this row's new value.
                    Sk_SaleDetailProdTotal(frm)
                    Sk_GetSaleBillGross(frm)

                    ' Committing the last row appends one. With Rows = 5 and row 4 committed, row
                    ' 4's "->" marker is cleared and Rows becomes 6. Row 5 then gets the marker,
                    ' and its column 20 gets row 4's value plus one, so 3 becomes 4.
                    If RowIndex = .MSHFlexGrid1.Rows - 1 Then
                        .MSHFlexGrid1.set_TextMatrix(RowIndex, 0, "")
                        RowIndex = .MSHFlexGrid1.Rows
                        .MSHFlexGrid1.Rows = RowIndex + 1
                        .MSHFlexGrid1.set_TextMatrix(RowIndex, 0, "->")
                        .MSHFlexGrid1.set_TextMatrix(RowIndex, 20, Val(.MSHFlexGrid1.get_TextMatrix(RowIndex - 1, 20)) + 1)
                        .MSHFlexGrid1.Row = RowIndex
                        .MSHFlexGrid1.Col = 1
                        SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    Else
                        ' An earlier row only moves the edit box to column 1 of the next row,
                        ' without adding rows.
                        .MSHFlexGrid1.Row = RowIndex + 1
                        .MSHFlexGrid1.Col = 1
                        SK_EditOPStockGrid(.MSHFlexGrid1, .TxtGrid)
                    End If
                End If
            End If
        End With
    End Sub

    Sub Sk_FillSaleDetailFromGrid(ByVal frm As Object, ByRef RowIndex As String)
        ' Under On Error Resume Next a failing statement is skipped and execution continues, so
        ' errors are not raised to the caller.
        On Error Resume Next

        With frm
            Dim EnterProdCode As String
            Dim EnterProdName As String
            Dim EnterSaleRate As String
            Dim EnterSaleQuantity As String
            Dim rowIndexInt As Integer
            Dim TotalRows As Object
            ' The string index is converted to Integer implicitly, which Option Strict Off allows.
            rowIndexInt = RowIndex
            TotalRows = .dg.Rows.Count
            If TotalRows > 0 Then
                If rowIndexInt >= 0 Then
                    EnterProdCode = .dg.Rows(rowIndexInt).Cells(0).Value
                    EnterProdName = .dg.Rows(rowIndexInt).Cells(18).Value
                    EnterSaleRate = .dg.Rows(rowIndexInt).Cells(5).Value
                    EnterSaleQuantity = .dg.Rows(rowIndexInt).Cells(7).Value
                    If EnterProdCode = "" Then
                        MessageBox.Show("Please Enter Product Name")
                        Exit Sub
                    Else
                        ' Totals are refreshed before asAcceptItemsOnOKGrid receives the row
                        ' index.
                        Sk_SaleDetailProdTotalForGrid(frm)
                        Sk_GetSaleBillGrossForGrid(frm)
                        asAcceptItemsOnOKGrid(frm, RowIndex)
                    End If
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Pos is passed on unchanged; with RemoveRow set to False the row stays in dg while the
    ''' acceptance call and total refresh still run.
    ''' </summary>
    Sub Sk_FillSaleDetailFromGridDelete(ByVal frm As Object, ByRef RowIndex As String, ByVal Pos As String, Optional ByVal RemoveRow As Boolean = True)
        On Error Resume Next

        With frm
            Dim EnterProdCode As String
            Dim EnterProdName As String
            Dim EnterSaleRate As String
            Dim EnterSaleQuantity As String
            Dim rowIndexInt As Integer
            Dim logPoss As String
            Dim TotalRows As Object
            rowIndexInt = RowIndex
            logPoss = Pos
            TotalRows = .dg.Rows.Count
            If TotalRows > 0 Then
                If rowIndexInt >= 0 Then
                    EnterProdCode = .dg.Rows(rowIndexInt).Cells(0).Value
                    EnterProdName = .dg.Rows(rowIndexInt).Cells(18).Value
                    EnterSaleRate = .dg.Rows(rowIndexInt).Cells(5).Value
                    EnterSaleQuantity = .dg.Rows(rowIndexInt).Cells(7).Value
                    If EnterProdCode = "" Then
                        MessageBox.Show("Please Enter Product Name")
                        Exit Sub
                    Else
                        asAcceptItemsOnOKGridDelete(frm, RowIndex, logPoss)
                        ' Removal comes after the delete acceptance call, so that call still sees
                        ' the row. It also comes before the totals, so they cover only the
                        ' remaining rows.
                        If RemoveRow Then .dg.Rows.RemoveAt(RowIndex)
                        Sk_SaleDetailProdTotalForGrid(frm)
                        Sk_GetSaleBillGrossForGrid(frm)

                    End If
                End If
            End If

        End With
    End Sub

#End Region

#End Region
End Module
