' Fills the grid of a dialog form with rows and shows the form modally. The rows come from a
' query, a caller's DataTable, a filtered copy of the stock table, or a comma-and-colon text list.
' Each asShowDialog variant writes the title, size, focus-column and return-column settings into
' labels on the form. It then calls its matching asPrepair routine to bind and format the grid,
' positions the form and calls ShowDialog. Its return value is whatever the dialog left in
' lblReturnText when it closed. The asPrepair routines share one format: comma-separated heading,
' width and alignment lists, applied by position to the grid's columns.
Imports ELDETRO.pmsCommon
Public Class pmsDialog
    ''' <summary>
    ''' Runs asQuery through pmsReturnDataTable and binds the result to the form's grid. Headings
    ''' and widths are applied as given, so a width of 0 is set as a width rather than hiding the
    ''' column, and the old headings are not kept in Tag.
    ''' </summary>
    Public Sub asPrepairDialogForm11(asDialogForm As Object, asHeaderText As String, asColumnWidth As String, asColAlign As String, asQuery As String)
        Dim strHeaderText() As String
        Dim strColumnWidh() As String
        Dim strColAlign() As String
        Dim i As Integer
        Dim dt As DataTable = New DataTable

        ' Entry i of each list goes to column i. Each list must have no more entries than the
        ' query returns columns, or Columns(i) has no column to address.
        strHeaderText = Split(asHeaderText, ",")
        strColumnWidh = Split(asColumnWidth, ",")
        strColAlign = Split(asColAlign, ",")

        dt = pmsReturnDataTable(asQuery)

        asDialogForm.dg.DataSource = dt

        If strHeaderText.Length > 0 Then
            For i = 0 To strHeaderText.Length - 1
                asDialogForm.dg.Columns(i).HeaderText = strHeaderText(i)
            Next
        End If

        If strColumnWidh.Length > 0 Then
            For i = 0 To strColumnWidh.Length - 1
                asDialogForm.dg.Columns(i).Width = strColumnWidh(i)
            Next
        End If

        If strColAlign.Length > 0 Then
            For i = 0 To strColAlign.Length - 1
                ' Val turns each alignment entry into a number, and a non-numeric entry becomes 0.
                asDialogForm.dg.Columns(i).DefaultCellStyle.Alignment = Val(strColAlign(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows asDialogForm modally over a caller-supplied table and returns the text the dialog
    ''' wrote to lblReturnText. When asDisplayDialog is False the form is prepared but not shown,
    ''' and retval is never assigned.
    ''' </summary>
    Function asShowDialog(asCallerForm As Object, asDialogForm As Object, _
                      ByVal asTitle As String, _
                      ByVal asTable As DataTable, _
                      ByVal asHeaderText As String, _
                      ByVal asColumnWidth As String, _
                      ByVal asColAlignment As String, _
                      ByVal asFocusColumnIndex As Integer, _
                      ByVal asReturnColumnIndex As String, _
                      ByVal asDialogPoint As Point, _
                      Optional asDisplayDialog As Boolean = True, _
                      Optional asDialogWidth As Integer = 600, _
                      Optional asDialogHeight As Integer = 400, _
                      Optional asFreeColumnStart As Integer = -1, _
                      Optional asLeft As Integer = 0, _
                      Optional pmsAllowSearch As Integer = 1) As String

        ' Blanks any search text left on the form by an earlier call, since the same form object
        ' can be passed in again.
        asDialogForm.lblSearch.text = ""

        asDialogForm.lblTitle.Text = asTitle
        ' These labels carry the return-column list and the focus-column index into the dialog,
        ' which reads them while it is open.
        asDialogForm.lblReturnColumnIndex.Text = asReturnColumnIndex
        asDialogForm.lblSelectedCell.Text = asFocusColumnIndex.ToString
        asDialogForm.Width = asDialogWidth
        asDialogForm.Height = asDialogHeight

        ' Clears any filter left on the table's default view so that the grid starts with every
        ' row.
        asTable.DefaultView.RowFilter = ""

        Dim retval As String
        Dim myFont As New Font("Calibri", 9, FontStyle.Regular)

        asDialogForm.dg.ClearSelection()

        ' Emptied before the search-mode-2 branch below adds asTable, so that the collection holds
        ' only the current table.
        asDialogForm.ds1.Tables.clear()

        ' Binds and formats the grid; the count, width, alignment and heading labels below are set
        ' after binding so they reflect the bound rows.
        asPrepairDialogForm(asDialogForm, asTable, asHeaderText, asColumnWidth, asColAlignment)

        asDialogForm.dg.Refresh()
        asDialogForm.dg.DefaultCellStyle.Font = myFont

        asDialogForm.lblTotRec.Text = "Count: " & asDialogForm.dg.Rows.Count.ToString
        asDialogForm.lblwidth.text = asColumnWidth
        asDialogForm.lblAlign.text = asColAlignment
        asDialogForm.lblHeaderText.text = asHeaderText
        ' Mode 0 hides the search pictures and labels, mode 2 also registers the table for
        ' searching, and mode 1 (the default) leaves the search controls as the form has them.
        asDialogForm.lblAllowSearch.text = pmsAllowSearch.ToString()
        ' Search true/false if 0 then false, and other than true
        If pmsAllowSearch = 0 Then
            asDialogForm.PictureBox4.visible = False
            asDialogForm.PictureBox2.visible = False
            asDialogForm.lblSearchStyle.visible = False
            asDialogForm.lblSearch.visible = False

        End If

        ' search true/false if 2 then display code and text
        If pmsAllowSearch = 2 Then
            asDialogForm.ds1.Tables.Add(asTable)
        End If
        'Frozen Column 
        If asFreeColumnStart >= 0 Then
            ' asFreeColumnStart is a zero-based column index, and -1 (the default) means no column
            ' is frozen.
            asDialogForm.dg.Columns(asFreeColumnStart).Frozen = True
        End If
        asDialogForm.dg.Focus()

        ' Setting Owner keeps the dialog tied to the calling form while it is shown modally.
        asDialogForm.Owner = asCallerForm
        If asDisplayDialog = True Then
            If asLeft <> 0 Then
                ' asDialogPoint is a ByVal structure, so the shift changes only the local copy; a
                ' point (500, 200) with asLeft 150 places the form at (350, 200).
                asDialogPoint.X = asDialogPoint.X - asLeft
            End If
            asDialogForm.location = asDialogPoint
            asDialogForm.ShowDialog()
            ' ShowDialog blocks until the dialog closes, so lblReturnText holds the dialog's final
            ' choice when it is read here.
            retval = asDialogForm.lblReturnText.Text
        Else

        End If
        Return retval


    End Function

    ''' <summary>
    ''' Binds asTable to the grid and applies headings, widths and alignments by position.
    ''' </summary>
    Sub asPrepairDialogForm(asDialogForm As Object, asTable As Object, asHeaderText As String, asColumnWidth As String, asColAlign As String)
        Dim strHeaderText() As String
        Dim strColumnWidh() As String
        Dim strColAlign() As String
        Dim i As Integer
        strHeaderText = Split(asHeaderText, ",")
        strColumnWidh = Split(asColumnWidth, ",")
        strColAlign = Split(asColAlign, ",")
        ' Under Mono a grid first made at Show binds again and loses the headings and widths set below.
        If Not asDialogForm.dg.IsHandleCreated Then Dim made As IntPtr = asDialogForm.dg.Handle
        ' Unbinding first lets Rows.Clear remove any rows left on the same form from an earlier
        ' use.
        asDialogForm.dg.DataSource = Nothing
        asDialogForm.dg.Rows.Clear()

        asDialogForm.dg.DataSource = asTable
        If strHeaderText.Length > 0 Then
            For i = 0 To strHeaderText.Length - 1
                ' Before each heading is overwritten, the heading the binding produced is saved in
                ' the column's Tag, so the underlying column name stays available.
                asDialogForm.dg.Columns(i).Tag = asDialogForm.dg.Columns(i).headertext
                asDialogForm.dg.Columns(i).HeaderText = strHeaderText(i)

            Next
        End If

        If strColumnWidh.Length > 0 Then
            For i = 0 To strColumnWidh.Length - 1
                ' A width entry whose Val is 0 hides the column instead of sizing it. For example,
                ' "80,0,150" shows column 0 at 80 and column 2 at 150, and hides column 1.
                If Val(strColumnWidh(i)) = 0 Then
                    asDialogForm.dg.Columns(i).visible = False
                Else
                    ' The string entry is converted to an integer when it is assigned to Width.
                    asDialogForm.dg.Columns(i).Width = strColumnWidh(i)
                End If
            Next
        End If
        If strColAlign.Length > 0 Then
            For i = 0 To strColAlign.Length - 1
                asDialogForm.dg.Columns(i).DefaultCellStyle.Alignment = Val(strColAlign(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a new dialog listing the stock rows for one product, limited to the columns named in
    ''' FieldName, and returns the dialog's lblReturnText. Search is always turned off for this
    ''' list.
    ''' </summary>
    Public Function asShowDialog_Batch(ByVal asCallerForm As Object, _
                     ByVal asTitle As String, _
                     ByVal FieldName As String, _
                     ByVal ProductCode As Long, _
                     ByVal asHeaderText As String, _
                     ByVal asColumnWidth As String, _
                     ByVal asColAlignment As String, _
                     ByVal asFocusColumnIndex As Integer, _
                     ByVal asReturnColumnIndex As String, _
                     ByVal asDialogPoint As Point, _
                     Optional ByVal asDisplayDialog As Boolean = True, _
                     Optional ByVal asDialogWidth As Integer = 600, _
                     Optional ByVal asDialogHeight As Integer = 400, _
                     Optional ByVal asFreeColumnStart As Integer = -1) As String

        Dim retval As String
        '-------------------------------
        Dim asDialogForm As New asFrmDialog
        ' The form's Name is set to this fixed value, so the dialog can tell this batch list apart
        ' from other uses of the same form class.
        asDialogForm.Name = "frmBatchList"
        '-------------------------------

        asDialogForm.lblSearch.text = ""
        asDialogForm.lblSearchStyle.Visible = False
        ' Writing "0" here matches search mode 0 in asShowDialog, where the search pictures and
        ' labels are hidden.
        asDialogForm.lblAllowSearch.Text = "0"
        asDialogForm.PictureBox2.Visible = False
        asDialogForm.PictureBox4.Visible = False

        asDialogForm.lblTitle.Text = asTitle
        asDialogForm.lblReturnColumnIndex.Text = asReturnColumnIndex
        asDialogForm.lblSelectedCell.Text = asFocusColumnIndex.ToString
        asDialogForm.Width = asDialogWidth
        asDialogForm.Height = asDialogHeight

        ' Clears any filter left on the shared stock table's default view before
        ' asPrepairDialogForm_Batch applies the product filter.
        pms_Tbl_StockDataTable.DefaultView.RowFilter = ""

        Dim myFont As New Font("Calibri", 9, FontStyle.Regular)
        asDialogForm.dg.ClearSelection()

        asPrepairDialogForm_Batch(asDialogForm, FieldName, ProductCode, asHeaderText, asColumnWidth, asColAlignment)

        asDialogForm.dg.Refresh()
        asDialogForm.dg.DefaultCellStyle.Font = myFont

        asDialogForm.lblTotRec.Text = "Count: " & asDialogForm.dg.Rows.Count.ToString
        asDialogForm.lblWidth.Text = asColumnWidth
        asDialogForm.lblAlign.Text = asColAlignment
        asDialogForm.lblHeaderText.Text = asHeaderText

        'Frozen Column
        If asFreeColumnStart >= 0 Then
            asDialogForm.dg.Columns(asFreeColumnStart).Frozen = True
        End If

        asDialogForm.dg.Focus()
        ' Selects the focus column of the first row, so the filtered table must contain at least
        ' one row for this product.
        asDialogForm.dg.Item(asFocusColumnIndex, 0).Selected = True

        asDialogForm.Owner = asCallerForm
        If asDisplayDialog = True Then
            ' This variant applies no left shift; the form is placed exactly at asDialogPoint.
            asDialogForm.Location = asDialogPoint
            asDialogForm.ShowDialog()
            retval = asDialogForm.lblReturnText.Text
        Else

        End If
        Return retval

    End Function
    ''' <summary>
    ''' Filters the shared stock table to one product, copies only the requested columns into a new
    ''' table, binds it, then removes the filter again.
    ''' </summary>
    Sub asPrepairDialogForm_Batch(ByVal asDialogForm As Object, ByVal FieldName As String, ByVal ProductCode As Long, ByVal asHeaderText As String, ByVal asColumnWidth As String, ByVal asColAlign As String)
        Dim strHeaderText() As String
        Dim strColumnWidh() As String
        Dim strColAlign() As String
        Dim i As Integer
        strHeaderText = Split(asHeaderText, ",")
        strColumnWidh = Split(asColumnWidth, ",")
        strColAlign = Split(asColAlign, ",")

        Dim dview As DataView = pms_Tbl_StockDataTable.DefaultView
        ' With ProductCode 1024 the filter becomes "pno1=1024", keeping only that product's rows.
        dview.RowFilter = "pno1=" & ProductCode.ToString

        Dim Loc_Tbl_StockingDataTable As DataTable = New DataTable
        ' ToTable with False keeps duplicate rows, and its column list is FieldName split on
        ' commas, so each name must match a column of the stock table. The copy then has those
        ' columns in FieldName order, which is the order the heading, width and alignment lists
        ' follow.
        Dim ArrFieldNme As String() = FieldName.Split(New Char() {","c})
        ' list all the fields you want, and only those.
        Loc_Tbl_StockingDataTable = dview.ToTable(False, FieldName.Split(New Char() {","c}))
        ' Same handle step as in asPrepairDialogForm, done before the grid is rebound.
        If Not asDialogForm.dg.IsHandleCreated Then Dim made As IntPtr = asDialogForm.dg.Handle
        asDialogForm.dg.DataSource = Nothing
        asDialogForm.dg.Rows.Clear()

        asDialogForm.dg.DataSource = Loc_Tbl_StockingDataTable
        If strHeaderText.Length > 0 Then
            For i = 0 To strHeaderText.Length - 1
                asDialogForm.dg.Columns(i).Tag = asDialogForm.dg.Columns(i).headertext
                asDialogForm.dg.Columns(i).HeaderText = strHeaderText(i)
            Next
        End If

        If strColumnWidh.Length > 0 Then
            For i = 0 To strColumnWidh.Length - 1

                If Val(strColumnWidh(i)) = 0 Then
                    asDialogForm.dg.Columns(i).visible = False

                Else
                    asDialogForm.dg.Columns(i).Width = strColumnWidh(i)
                End If
            Next
        End If

        If strColAlign.Length > 0 Then
            For i = 0 To strColAlign.Length - 1
                asDialogForm.dg.Columns(i).DefaultCellStyle.Alignment = Val(strColAlign(i))
            Next
        End If
        ' The filter is set on the shared table's DefaultView, so it is cleared here to leave that
        ' view unfiltered for other code that reads the stock table.
        dview.RowFilter = ""

    End Sub


    ''' <summary>
    ''' Builds a grid from a literal text list instead of a table, shows it, and disposes the form
    ''' after reading lblReturnText.
    ''' </summary>
    Public Function asShowDialog_Manual(ByVal asCallerForm As Object, _
                ByVal asTitle As String, _
                ByVal asText As String, _
                ByVal asHeaderText As String, _
                ByVal asColumnWidth As String, _
                ByVal asColAlignment As String, _
                ByVal asFocusColumnIndex As Integer, _
                ByVal asReturnColumnIndex As String, _
                ByVal asDialogPoint As Point, _
                Optional ByVal asDisplayDialog As Boolean = True, _
                Optional ByVal asDialogWidth As Integer = 600, _
                Optional ByVal asDialogHeight As Integer = 400, _
                Optional ByVal asShowHeader As Boolean = True) As String
        Dim retval As String

        ' A fresh form is created on each call, which is why it can be disposed before this
        ' function returns.
        Dim asDialogForm As New asFrmDialog_manual

        asDialogForm.lblSearch.text = ""

        asDialogForm.lblTitle.Text = asTitle
        asDialogForm.lblReturnColumnIndex.Text = asReturnColumnIndex
        asDialogForm.lblSelectedCell.Text = asFocusColumnIndex.ToString
        asDialogForm.Width = asDialogWidth
        asDialogForm.Height = asDialogHeight

        Dim myFont As New Font("Calibri", 9, FontStyle.Regular)

        asDialogForm.dg.ClearSelection()

        ' The grid's rows and columns come entirely from asText and asHeaderText.
        asPrepairDialogForm_Manual(asDialogForm, asText, asHeaderText, asColumnWidth, asColAlignment)

        asDialogForm.dg.Refresh()
        asDialogForm.dg.DefaultCellStyle.Font = myFont

        asDialogForm.lblTotRec.Text = "Count: " & asDialogForm.dg.Rows.Count.ToString
        asDialogForm.lblwidth.text = asColumnWidth
        asDialogForm.lblAlign.text = asColAlignment
        asDialogForm.lblHeaderText.text = asHeaderText

        asDialogForm.dg.Focus()

        asDialogForm.Owner = asCallerForm
        If asDisplayDialog = True Then
            asDialogForm.Location = asDialogPoint
            asDialogForm.ShowDialog()
            '-----------
            Dim S As String = String.Empty
            ' The return text is copied out before Dispose, because the form's labels cannot be
            ' read once it has been disposed.
            S = asDialogForm.lblReturnText.Text

            asDialogForm.Dispose()
            retval = S
        Else


        End If
        Return retval

    End Function

    ''' <summary>
    ''' Parses asText into a new DataTable, binds it, and formats the columns the same way as
    ''' asPrepairDialogForm.
    ''' </summary>
    Sub asPrepairDialogForm_Manual(ByVal asDialogForm As Object, ByVal asText As String, ByVal asHeaderText As String, ByVal asColumnWidth As String, ByVal asColAlign As String)
        Dim strHeaderText() As String
        Dim strColumnWidh() As String
        Dim strColAlign() As String
        Dim i As Integer

        strHeaderText = Split(asHeaderText, ",")
        strColumnWidh = Split(asColumnWidth, ",")
        strColAlign = Split(asColAlign, ",")

        ' Clears any earlier binding and leftover rows before the new table is bound.
        asDialogForm.dg.DataSource = Nothing
        asDialogForm.dg.Rows.Clear()

        Dim newTable As DataTable = New DataTable
        ' The heading list also supplies the DataTable column names, so its entries must be
        ' distinct; the heading loop below then writes the same text again.
        Dim ArrFieldNme As String() = Split(asHeaderText, ",")
        Dim ArrTextVal As String() = Split(asText, ",")
        Dim k() As String

        For i = 0 To ArrFieldNme.Length - 1

            newTable.Columns.Add(ArrFieldNme(i))
        Next
        ' Rows are separated by commas and cells by colons. With headings "Code,Name" and text
        ' "1:Cash,2:Bank", the table gets the rows (1, Cash) and (2, Bank).
        For i = 0 To ArrTextVal.Length - 1
            k = Split(ArrTextVal(i), ":")
            Dim newRow As DataRow = newTable.NewRow()
            ' The row is added to the table before its cells are filled, so the cells are set on a
            ' row that is already in the table.
            newTable.Rows.Add(newRow)
            Dim j As Integer
            For j = 0 To k.Length - 1

                ' A row with fewer parts than there are columns leaves the remaining cells empty,
                ' and one with more parts has no column for the extra ones.
                newRow(j) = k(j)
            Next
        Next

        ' Once the table is bound, the heading, width and alignment lists are applied by position,
        ' exactly as in asPrepairDialogForm.
        asDialogForm.dg.DataSource = newTable
        If strHeaderText.Length > 0 Then
            For i = 0 To strHeaderText.Length - 1
                asDialogForm.dg.Columns(i).Tag = asDialogForm.dg.Columns(i).headertext
                asDialogForm.dg.Columns(i).HeaderText = strHeaderText(i)
            Next
        End If

        If strColumnWidh.Length > 0 Then
            For i = 0 To strColumnWidh.Length - 1

                If Val(strColumnWidh(i)) = 0 Then
                    asDialogForm.dg.Columns(i).visible = False

                Else
                    asDialogForm.dg.Columns(i).Width = strColumnWidh(i)
                End If
            Next
        End If

        If strColAlign.Length > 0 Then
            For i = 0 To strColAlign.Length - 1
                asDialogForm.dg.Columns(i).DefaultCellStyle.Alignment = Val(strColAlign(i))
            Next
        End If


    End Sub

    ''' <summary>
    ''' For every grid row, joins the values of the columns listed in cols with "::", then joins the
    ''' rows with "|PMS|". When cell 0 of a row is True, that row's values are also collected into a
    ''' separate result.
    ''' </summary>
    Private Function pmsReturnDialog(ByVal dg As DataGridView, ByVal cols As String) As String
        Dim strVal As String = String.Empty
        Dim strValVisible As String = String.Empty
        Dim strReturnValue As String = String.Empty
        Dim strReturnVisibleValue As String = String.Empty
        Dim i As Integer
        For i = 0 To dg.RowCount - 1
            Dim strCols() As String
            ' cols holds zero-based column indexes separated by commas, and each entry must
            ' convert with CInt.
            strCols = Split(cols, ",")
            strVal = ""
            strValVisible = ""
            Dim K As Integer
            For K = 0 To strCols.Length - 1
                Dim intColumn As Integer = CInt(strCols(K))
                If strVal = "" Then
                    strVal = dg.Rows(i).Cells(intColumn).Value
                Else
                    strVal = strVal & "::" & dg.Rows(i).Cells(intColumn).Value

                End If

                ' Cell 0 works as a selection flag. A row counts toward the second result only
                ' when its cell 0 equals True.
                If dg.Rows(i).Cells(0).Value = True Then
                    If strValVisible = "" Then
                        strValVisible = dg.Rows(i).Cells(intColumn).Value
                    Else
                        strValVisible = strValVisible & "::" & dg.Rows(i).Cells(intColumn).Value

                    End If
                End If
            Next
            If strVal <> "" Then
                If strReturnValue = "" Then
                    strReturnValue = strVal
                Else
                    strReturnValue = strReturnValue & "|PMS|" & strVal
                End If

            End If

            If strValVisible <> "" Then
                If strReturnVisibleValue = "" Then
                    strReturnVisibleValue = strValVisible
                Else
                    strReturnVisibleValue = strReturnVisibleValue & "|PMS|" & strValVisible
                End If

            End If
        Next
        ' If any row has cell 0 set to True, only those rows are returned. With cols "1,2" and
        ' rows (True, A, x) and (False, B, y), the result is "A::x"; with neither row set it is
        ' "A::x|PMS|B::y".
        If strReturnVisibleValue = "" Then
            Return strReturnValue
        Else
            Return strReturnVisibleValue
        End If
    End Function
    ''' <summary>
    ''' Like asPrepairDialogForm, except that list entry i is applied to column i + 1. Column 0
    ''' therefore keeps its own heading, width and alignment, and each list must have fewer entries
    ''' than the grid has columns.
    ''' </summary>
    Sub asPrepairMultiColumnDialogForm(asDialogForm As Object, asTable As Object, asHeaderText As String, asColumnWidth As String, asColAlign As String)
        Dim strHeaderText() As String
        Dim strColumnWidh() As String
        Dim strColAlign() As String
        Dim i As Integer
        strHeaderText = Split(asHeaderText, ",")
        strColumnWidh = Split(asColumnWidth, ",")
        strColAlign = Split(asColAlign, ",")
        asDialogForm.dg.DataSource = Nothing
        asDialogForm.dg.Rows.Clear()

        asDialogForm.dg.DataSource = asTable
        If strHeaderText.Length > 0 Then
            For i = 0 To strHeaderText.Length - 1
                ' The offset also applies to Tag, so column 0's original heading is never saved or
                ' replaced here.
                asDialogForm.dg.Columns(i + 1).Tag = asDialogForm.dg.Columns(i + 1).headertext
                asDialogForm.dg.Columns(i + 1).HeaderText = strHeaderText(i)

            Next
        End If

        If strColumnWidh.Length > 0 Then
            For i = 0 To strColumnWidh.Length - 1
                If Val(strColumnWidh(i)) = 0 Then
                    asDialogForm.dg.Columns(i + 1).visible = False
                Else
                    asDialogForm.dg.Columns(i + 1).Width = strColumnWidh(i)
                End If
            Next
        End If

        If strColAlign.Length > 0 Then
            For i = 0 To strColAlign.Length - 1
                asDialogForm.dg.Columns(i + 1).DefaultCellStyle.Alignment = Val(strColAlign(i))
            Next
        End If
    End Sub


End Class
