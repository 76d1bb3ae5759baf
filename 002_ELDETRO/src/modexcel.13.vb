' Moves data out of an MSHFlexGrid for charting, for Excel export and for sending by e-mail.
' Columns whose header cell in row 1 is painted red act as a marker. K_ChartRed copies only those
' columns into KForm3's grid and returns them as an array. CopyToExcelFor_EMAIL hands red-marked
' grids to CopyToExcelSelected; otherwise it writes the selected or full range to a new workbook,
' saves it as book1.xls and opens an Outlook message with that file attached. Both routines use On
' Error Resume Next, so failing steps are skipped silently.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module modexcel


    ''' <summary>
    ''' Returns 1 when no column is marked red, otherwise a 2-D array of the copied cells. The row
    ''' span is read before the scan below, because setting C.Row and C.Col moves the grid's current
    ''' cell and its selection.
    ''' </summary>
    Function K_ChartRed(ByRef target As Object) As Object
        On Error Resume Next
        Dim sE, sC, i, m As Object
        ' With a multi-row selection, sE and m become the lower and upper selected rows. Otherwise
        ' every row is taken, so Rows=10 gives sC=10 and m=10.
        If target.row <> target.RowSel Then
            rr = 0
            sC = 1
            If target.RowSel > target.row Then
                sE = target.row
                m = target.RowSel
                sC = m - sE + 2
            ElseIf target.row > target.RowSel Then
                sE = target.RowSel
                m = target.row
                sC = m - sE + 2
            End If
        Else
            rr = 1
            sC = 0
            sE = 0
            m = target.rows
            sC = m - sE
        End If
        Dim mddd(,) As Object
        Dim mm As Short = -1
        Dim arrstr_M() As Object
        Dim Mat_CheckvAR As Boolean
        Dim C As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        If TypeOf target Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            C = CType(target, AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        End If
        mm = 0
        ' Only row 1 of each column is tested. mm is incremented before each store, so indices
        ' start at 1. For example, red columns 2 and 5 give arrstr_M(1)=2 and arrstr_M(2)=5.
        For i = 0 To C.Cols - 1
            C.Row = 1
            C.Col = i
            If (C.CellBackColor = Color.Red) Then
                mm = mm + 1
                ReDim Preserve arrstr_M(mm)
                arrstr_M(mm) = (i)
                Mat_CheckvAR = True
            End If
        Next
        If Mat_CheckvAR = False Then
            K_ChartRed = 1
            Exit Function
        End If

        With KForm3.MSHFlexGrid1
            ' UBound equals the red-column count, so two red columns make three destination
            ' columns.
            .Cols = UBound(arrstr_M) + 1
            .Rows = sC

            ' Source rows run from 0 to m-1 regardless of sE, and each destination column ii reads
            ' the grid column stored at arrstr_M(ii).
            For i = 0 To m - 1
                For ii = 0 To .Cols - 1
                    .set_TextMatrix(i, ii, C.get_TextMatrix(i, arrstr_M(ii)))
                Next
            Next
            ' The destination grid is read back cell by cell, so the returned array matches
            ' whatever the grid holds after the copy.
            ReDim mddd(.Rows - 1, .Cols - 1)
            For i = 0 To .Rows - 1
                For ii = 0 To .Cols - 1
                    mddd(i, ii) = .get_TextMatrix(i, ii)
                Next
            Next
        End With

        K_ChartRed = VB6.CopyArray(mddd)

    End Function
    ''' <summary>
    ''' Only prepares the message: the recipient typed into the InputBox and the optional attachment
    ''' are set, then display() shows it for the user to send. CreateItem(0) requests an Outlook
    ''' mail item.
    ''' </summary>
    Public Sub K_Send_E_Mail_Message(ByRef DisplayMsg As Boolean, Optional ByRef AttachmentPath As Object = Nothing)
        On Error GoTo sendgmailErr
        Dim ToEmail As Object = InputBox("Please Enter E-Mail ID ", "RECEIVE E_MAIL ID")
        Dim objApp, objMail As Object
        objApp = CreateObject("Outlook.Application")
        objMail = objApp.CreateItem(0)
        objMail.To = ToEmail
        If Not IsNothing(AttachmentPath) Then
            objMail.Attachments.Add(AttachmentPath)
        End If
        objMail.display()
        objApp = Nothing
        Exit Sub
' On any error the Outlook reference is released and nothing is shown.
sendgmailErr:
        objApp = Nothing
    End Sub
    Public Sub CopyToExcelFor_EMAIL(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 2, Optional ByRef StCol1 As Object = 1, Optional ByRef RTitle As Object = Nothing)
        On Error Resume Next
        Dim i, j, StRow, EnRow, StCol, EnCol, ExlApp, ExlSh, Find, arrstr(,), RowC, colC, RowC1, ColC1, r As Object
        Dim RRow As Short
        Dim REnRow As Short
        Dim rcol As Short
        Dim REnCol As Short
        Dim Mat_CheckRed As Boolean
        ' The selection is saved because the red scan below sets Row and Col, which collapses it.
        ' Both branches restore it before reading the range.
        RRow = target.Row
        REnRow = target.RowSel
        rcol = target.Col
        REnCol = target.ColSel

        For i = 0 To target.Cols - 1
            target.Row = 1
            target.Col = i
            If (target.CellBackColor = Color.Red) Then
                Mat_CheckRed = True
                Exit For
            End If
        Next

        If Mat_CheckRed = True Then
            target.Row = RRow
            target.Col = rcol
            target.RowSel = REnRow
            target.ColSel = REnCol
            ' A red-marked grid is exported by CopyToExcelSelected instead, with the same start
            ' cell.
            CopyToExcelSelected(target, StRow1, StCol1)
        Else
            target.Row = RRow
            target.Col = rcol
            target.RowSel = REnRow
            target.ColSel = REnCol
            ExlApp = CreateObject("Excel.Application")
            ExlApp.Workbooks.Add
            ExlSh = ExlApp.ActiveWorkbook.Sheets(1)
            ' A multi-row selection gives r=1 and rr=0 and exports exactly the selected rows.
            ' Without one, rr=1 and r=0 skip header row 0, so Rows=5 exports grid rows 1 to 4.
            If target.Row <> target.RowSel Then
                rr = 0
                r = 1
                If target.RowSel > target.Row Then
                    RowC = target.Row
                    RowC1 = target.RowSel
                    StRow = RowC
                    EnRow = RowC1 - StRow + 1
                ElseIf target.Row > target.RowSel Then
                    RowC = target.RowSel
                    RowC1 = target.Row
                    StRow = RowC
                    EnRow = RowC1 - StRow + 1
                End If
            Else
                rr = 1
                r = 0
                RowC = 0
                RowC1 = target.Rows
                StRow = RowC
                EnRow = RowC1 - StRow
            End If
            ' A single-column, multi-row selection exports just that column. With no selection,
            ' all columns from 0 are exported.
            If target.Col <> target.ColSel Then
                If target.ColSel > target.Col Then
                    ColC = target.Col
                    ColC1 = target.ColSel
                    StCol = ColC
                    EnCol = ColC1 - StCol + 1
                ElseIf target.Col > target.ColSel Then
                    ColC = target.ColSel
                    ColC1 = target.Col
                    StCol = ColC
                    EnCol = ColC1 - StCol + 1
                End If
            Else
                If target.Row <> target.RowSel And target.Col = target.ColSel Then
                    ColC = target.Col
                    ColC1 = target.Col
                    StCol = ColC
                    EnCol = ColC1 - StCol + 1
                Else
                    ColC = 0
                    ColC1 = target.Cols
                    StCol = ColC
                    EnCol = ColC1 - StCol
                End If
            End If

            ' Row 0 of arrstr holds the grid headers for the chosen columns. Data starts at arrstr
            ' row 1, offset by StCol for columns.
            ReDim arrstr(EnRow + 1, EnCol + 1)
            RowC = -1
            colC = -1
            RowC1 = 0
            ColC1 = 0

            colC = -1
            RowC1 = 0
            For j = 0 To EnCol - 1
                colC = colC + 1
                ColC1 = StCol + colC
                arrstr(0, colC) = target.get_TextMatrix(0, ColC1)
            Next
            RowC = 0
            colC = -1
            ColC1 = 0
            RowC1 = 1
            Dim arrstrtemp As Object
            For i = 0 To EnRow - 2 + r
                ' RowC is read before it is incremented, so the first pass reads source row
                ' StRow+rr into arrstr row 1.
                RowC1 = StRow + RowC + rr
                colC = -1
                RowC = RowC + 1
                ColC1 = 0
                For j = 0 To EnCol - 1
                    colC = colC + 1
                    ColC1 = StCol + colC
                    ' Each cell is converted by GetExcelExportValue, using the column header and a
                    ' date-column flag.
                    arrstrtemp = GetExcelExportValue(target.get_TextMatrix(RowC1, ColC1), target.get_TextMatrix(0, ColC1), IsGridDateColumn(target, ColC1, target.get_TextMatrix(0, ColC1)))
                    arrstr(RowC, colC) = arrstrtemp
                Next
            Next
            With ExlSh
                ' The target range spans EnRow+1 rows and EnCol columns from (StRow1, StCol1).
                ' Only that much of the array is written.
                .Range(.cells(StRow1, StCol1), .cells(StRow1 + EnRow + 1 - 1, StCol1 + EnCol - 1)).value = VB6.CopyArray(arrstr)
                ' Bolding and borders start at sheet column 1, so they match the header only when
                ' StCol1 is 1.
                For r = 1 To EnCol
                    With .cells(StRow1, r)
                        .BorderAround(1)
                        .Font.Bold = True
                    End With
                Next
            End With
            ExlApp.cells.EntireColumn.AutoFit()
            Dim path As String = String.Empty
            ' The report title comes from the form's Label3. When the form has a single top-level
            ' control, the label is looked up three levels down.
            If target.FindForm.Controls.Count = 1 Then
                path = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                path = target.FindForm.Controls("Label3").Text
            End If

            WriteStandardExcelReportHeader(ExlSh, EnCol - 1, path, GetExcelCompanyTitle(target.FindForm))
            Find = PmsReportDirectory & "\book1.xls"
            ' The previous book1.xls is deleted first, so SaveAs does not stop on an existing
            ' file. A missing file's error is ignored.
            Kill(Find)
            ExlSh.SaveAs(Find)
            System.Windows.Forms.Application.DoEvents()
            ExlApp.Quit()
            ExlSh = Nothing
            ExlApp = Nothing
            ' The saved path is passed on as the attachment for the Outlook draft.
            K_Send_E_Mail_Message(True, Find)
        End If
    End Sub
End Module
