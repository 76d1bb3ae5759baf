' Fills and edits the SMS message-setting grids of the mail/SMS settings screens. Two loaders read
' every smsmessagetextsetting record with p_type 1 and add one grid row for each. For ENTRY
' records whose transaction maps to a bill type, they also add one row for each non-blank series
' in billseries. One loader also lays out a flex grid on PmsFrmMailSms with headers, widths,
' pictures and bold cells; the other fills a DataGridView on JK_FormSmsSetting whose columns it
' does not create. A third routine places the txtMover text box over the current flex-grid cell
' for in-place editing, and all three share one error-handling pattern that logs to a single file
' and retries on lock errors.
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Web
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Management.ManagementException
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports PmsUserRightsNet4v2
Imports pmsCommonNet4v2.PmsValidationNet4v2
Imports PmsGuidSourceNet4v2.LetterConverterNet4v2
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PMSModMailSMS


    ''' <summary>
    ''' Builds the flex grid's 13-column layout and header, then appends rows from the database.
    ''' Existing rows are never removed here, so each call adds after whatever rows the grid already
    ''' holds. No return value is assigned, so callers get Nothing.
    ''' </summary>
    Public Function asSMSMessageSetting261113()
        ' Any runtime error jumps to ErrHand, which either retries the failing statement or skips
        ' to the next one, so the routine keeps going instead of aborting.
        On Error GoTo ErrHand
        Dim SMSMsgsetCtr, rowIndex, ctr As Integer
        Dim rssmsmsgsetting As New ADODB.Recordset
        Dim transa As String = String.Empty
        Dim stbilltype As String = String.Empty, strsql As String = String.Empty
        Dim billsRS As New ADODB.Recordset
        With PmsFrmMailSms
            ' Widths are in twips. Column 5 holds the message text and gets the most room, while
            ' column 12 (FORIMAGE) gets a width of 1, so it is effectively hidden but still holds
            ' a value.
            .dgSMSMsgSetting.Cols = 13
            .dgSMSMsgSetting.set_ColWidth(0, 300)
            .dgSMSMsgSetting.set_ColWidth(1, 1300)
            .dgSMSMsgSetting.set_ColWidth(2, 1700)
            .dgSMSMsgSetting.set_ColWidth(3, 800)
            .dgSMSMsgSetting.set_ColWidth(4, 900)
            .dgSMSMsgSetting.set_ColWidth(5, 6000)
            .dgSMSMsgSetting.set_ColWidth(6, 600)
            .dgSMSMsgSetting.set_ColWidth(7, 600)
            .dgSMSMsgSetting.set_ColWidth(8, 600)
            .dgSMSMsgSetting.set_ColWidth(9, 600)
            .dgSMSMsgSetting.set_ColWidth(10, 600)
            .dgSMSMsgSetting.set_ColWidth(11, 920)
            .dgSMSMsgSetting.set_ColWidth(12, 1)
            .dgSMSMsgSetting.set_TextMatrix(0, 0, "")
            .dgSMSMsgSetting.set_TextMatrix(0, 1, "Type")
            .dgSMSMsgSetting.set_TextMatrix(0, 2, "Transactions")
            .dgSMSMsgSetting.set_TextMatrix(0, 3, "Series")
            .dgSMSMsgSetting.set_TextMatrix(0, 4, "Option")
            .dgSMSMsgSetting.set_TextMatrix(0, 5, "SMS Message Text")
            .dgSMSMsgSetting.set_TextMatrix(0, 6, "MSR")
            .dgSMSMsgSetting.set_TextMatrix(0, 7, "ASM")
            .dgSMSMsgSetting.set_TextMatrix(0, 8, "RSM")
            .dgSMSMsgSetting.set_TextMatrix(0, 9, "DSN")
            .dgSMSMsgSetting.set_TextMatrix(0, 10, "MGP")
            .dgSMSMsgSetting.set_TextMatrix(0, 11, "INVTYPE")
            .dgSMSMsgSetting.set_TextMatrix(0, 12, "FORIMAGE")

            ' A static cursor gives a real RecordCount; a forward-only cursor can report -1, and
            ' the ctr > 0 check would then skip every record.
            rssmsmsgsetting.Open("Select * From smsmessagetextsetting Where p_type =1", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ctr = rssmsmsgsetting.RecordCount
            If ctr > 0 Then
                While rssmsmsgsetting.EOF <> True

                    ' The new row goes at index Rows, just after the current last row; with only
                    ' the header present, the first record lands on row 1.
                    rowIndex = .dgSMSMsgSetting.Rows
                    .dgSMSMsgSetting.Rows = rowIndex + 1
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 0, "")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 1, rssmsmsgsetting.Fields("type").Value)
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 2, rssmsmsgsetting.Fields("transactions").Value)
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 3, "")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 4, "")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 5, "")
                    ' Every new row starts with all five role flags at NO, invoice type ALL and
                    ' FORIMAGE 0; no stored values for these columns are read here.
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 6, "NO")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 7, "NO")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 8, "NO")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 9, "NO")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 10, "NO")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 11, "ALL")
                    .dgSMSMsgSetting.set_TextMatrix(rowIndex, 12, 0)
                    ' Selects exactly the new row's column-0 cell, since RowSel = Rows - 1 equals
                    ' rowIndex, because CellPicture and the other Cell properties act on the
                    ' current selection.
                    .dgSMSMsgSetting.Row = rowIndex
                    .dgSMSMsgSetting.Col = 0
                    .dgSMSMsgSetting.RowSel = .dgSMSMsgSetting.Rows - 1
                    .dgSMSMsgSetting.ColSel = 0
                    .dgSMSMsgSetting.CellPicture = .Image2.Image
                    .dgSMSMsgSetting.CellPictureAlignment = 4
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                    transa = ""
                    ' Maps the transaction name to the BillType code used in billseries; for
                    ' example, "Credit Note" upper-cases to CREDIT NOTE and becomes CDT, and
                    ' QUOTATION reuses the SALE series. Any other transaction leaves stbilltype
                    ' empty, so no series rows follow.
                    transa = UCase(rssmsmsgsetting.Fields("transactions").Value)
                    stbilltype = ""
                    If transa = "SALE" Then
                        stbilltype = "SALE"

                    ElseIf transa = "TRANSFER OUT" Then
                        stbilltype = "TOUT"
                    ElseIf transa = "CREDIT NOTE" Then
                        stbilltype = "CDT"
                    ElseIf transa = "DEBIT NOTE" Then
                        stbilltype = "DBT"
                    ElseIf transa = "QUOTATION" Then
                        stbilltype = "SALE"
                    End If

                    ' Only records whose type is ENTRY, in any letter case, get extra rows, one
                    ' for each series of the mapped bill type. Other records keep just their
                    ' single row.
                    If rssmsmsgsetting.Fields("type").Value.ToString.ToUpper = "ENTRY" And (stbilltype = "SALE" Or stbilltype = "TOUT" Or stbilltype = "CDT" Or stbilltype = "DBT" Or stbilltype = "QUOTATION") Then
                        ' Series whose names are blank or all spaces are filtered out in SQL, so
                        ' they never become grid rows.
                        strsql = "select * from billseries where BillType='" & stbilltype & "' and ltrim(rtrim(seriesname))<>''"
                        billsRS.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        While billsRS.EOF <> True
                            rowIndex = .dgSMSMsgSetting.Rows
                            .dgSMSMsgSetting.Rows = rowIndex + 1
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 0, "")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 1, rssmsmsgsetting.Fields("type").Value)
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 2, rssmsmsgsetting.Fields("transactions").Value)
                            ' A series row differs from the record's base row only in column 3,
                            ' which carries the series name.
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 3, billsRS.Fields("seriesname").Value)
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 4, "")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 5, "")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 6, "NO")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 7, "NO")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 8, "NO")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 9, "NO")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 10, "NO")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 11, "ALL")
                            .dgSMSMsgSetting.set_TextMatrix(rowIndex, 12, 0)
                            .dgSMSMsgSetting.Row = rowIndex
                            .dgSMSMsgSetting.Col = 0
                            .dgSMSMsgSetting.RowSel = .dgSMSMsgSetting.Rows - 1
                            .dgSMSMsgSetting.ColSel = 0
                            .dgSMSMsgSetting.CellPicture = .Image2.Image
                            .dgSMSMsgSetting.CellPictureAlignment = 4
                            .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                            billsRS.MoveNext()
                        End While
                        ' Closing lets the same billsRS object be reopened for the next ENTRY
                        ' record; opening an ADO recordset that is still open raises an error.
                        billsRS.Close()
                    End If
                    ' rowIndex now points at the last row added for this record, which is the last
                    ' series row if any were added. So only that row's Type and Transactions cells
                    ' are recoloured here, while column 1 is recoloured for every row below.
                    .dgSMSMsgSetting.Row = rowIndex
                    .dgSMSMsgSetting.Col = 1
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                    .dgSMSMsgSetting.Col = 2
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed

                    rssmsmsgsetting.MoveNext()
                End While
            End If
            ' Starts at 1 to skip the header and bolds the Type column of every data row; with no
            ' data rows (Rows = 1) the loop does not run.
            For SMSMsgsetCtr = 1 To (.dgSMSMsgSetting.Rows - 1)
                .dgSMSMsgSetting.Col = 1
                .dgSMSMsgSetting.Row = SMSMsgsetCtr
                .dgSMSMsgSetting.CellFontBold = True
                .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
            Next
            ' Bolds every header cell across all 13 columns.
            For SMSMsgsetCtr = 0 To (.dgSMSMsgSetting.Cols - 1)
                .dgSMSMsgSetting.Col = SMSMsgsetCtr
                .dgSMSMsgSetting.Row = 0
                .dgSMSMsgSetting.CellFontBold = True
            Next
            ' Row 0 is frozen as the header while no column is fixed, so column 0 with its picture
            ' scrolls with the data.
            .dgSMSMsgSetting.FixedRows = 1
            .dgSMSMsgSetting.FixedCols = 0
            ' FromOle reads the value as an OLE colour. The cells coloured above copied the Color
            ' value BackColorFixed had at that moment, so they keep that earlier colour.
            .dgSMSMsgSetting.BackColorFixed = System.Drawing.ColorTranslator.FromOle(&HFFFF00)
        End With
        SMSMsgsetCtr = Nothing
        rowIndex = Nothing
        ctr = Nothing
        rssmsmsgsetting = Nothing
        transa = Nothing
        stbilltype = Nothing
        strsql = Nothing
        billsRS = Nothing
        ' Exit Function keeps normal completion from falling into ErrHand.
        Exit Function
ErrHand:
        ' Builds a stack trace with file information from the current error's exception, and keeps
        ' the last 8 characters of its text as ErrLineNo.
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim ErrLineNo As String = Microsoft.VisualBasic.Right(st.ToString(), 8)
        Dim ErrFunName As String = String.Empty
        ' Each pass overwrites ErrFunName, so only the last frame's method name reaches the log.
        For Each sf As StackFrame In st.GetFrames()
            ErrFunName = sf.GetMethod().Name & vbCrLf
        Next
        ' Contains is case-sensitive, so only these exact phrases count as lock errors. For those,
        ' the error is logged, the thread waits 2 seconds, and Resume re-runs the failing
        ' statement, repeating for as long as it keeps failing that way.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' Append is False, so the log file is overwritten each time and holds only the most
            ' recent error.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Other errors are logged the same way, and Resume Next continues with the statement after
        ' the failing one, so a failed step is skipped rather than ending the routine.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
        Resume Next
    End Function

    ''' <summary>
    ''' Fills the DataGridView on JK_FormSmsSetting with the same rows and defaults as the flex-grid
    ''' loader, without layout, header, pictures or formatting. The grid must already have at least
    ''' 12 columns, because columns 0 to 11 are written by index.
    ''' </summary>
    Public Function JK_SMSMessageSetting261113()
        On Error GoTo ErrHand
        Dim SMSMsgsetCtr, rowIndex, ctr As Integer
        Dim rssmsmsgsetting As New ADODB.Recordset
        Dim transa As String = String.Empty
        Dim stbilltype As String = String.Empty, strsql As String = String.Empty
        Dim billsRS As New ADODB.Recordset
        With JK_FormSmsSetting
            rssmsmsgsetting.Open("Select * From smsmessagetextsetting Where p_type =1", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ctr = rssmsmsgsetting.RecordCount
            If ctr > 0 Then
                While rssmsmsgsetting.EOF <> True
                    ' Rows.Add returns the new row's index, so no manual row counting is needed.
                    ' Column 0 gets 0 instead of a picture, and no FORIMAGE column is written.
                    rowIndex = .dgSMSMsgSetting.Rows.Add()
                    .dgSMSMsgSetting.Item(0, rowIndex).Value = 0
                    .dgSMSMsgSetting.Item(1, rowIndex).Value = rssmsmsgsetting.Fields("type").Value
                    .dgSMSMsgSetting.Item(2, rowIndex).Value = rssmsmsgsetting.Fields("transactions").Value
                    .dgSMSMsgSetting.Item(3, rowIndex).Value = ""
                    .dgSMSMsgSetting.Item(4, rowIndex).Value = ""
                    .dgSMSMsgSetting.Item(5, rowIndex).Value = ""
                    .dgSMSMsgSetting.Item(6, rowIndex).Value = "NO"
                    .dgSMSMsgSetting.Item(7, rowIndex).Value = "NO"
                    .dgSMSMsgSetting.Item(8, rowIndex).Value = "NO"
                    .dgSMSMsgSetting.Item(9, rowIndex).Value = "NO"
                    .dgSMSMsgSetting.Item(10, rowIndex).Value = "NO"
                    .dgSMSMsgSetting.Item(11, rowIndex).Value = "ALL"

                    transa = ""
                    ' Same transaction-to-bill-type mapping as in asSMSMessageSetting261113; a
                    ' change to one needs the same change in the other for both grids to list the
                    ' same series rows.
                    transa = UCase(rssmsmsgsetting.Fields("transactions").Value)
                    stbilltype = ""
                    If transa = "SALE" Then
                        stbilltype = "SALE"

                    ElseIf transa = "TRANSFER OUT" Then
                        stbilltype = "TOUT"
                    ElseIf transa = "CREDIT NOTE" Then
                        stbilltype = "CDT"
                    ElseIf transa = "DEBIT NOTE" Then
                        stbilltype = "DBT"
                    ElseIf transa = "QUOTATION" Then
                        stbilltype = "SALE"
                    End If

                    If rssmsmsgsetting.Fields("type").Value.ToString.ToUpper = "ENTRY" And (stbilltype = "SALE" Or stbilltype = "TOUT" Or stbilltype = "CDT" Or stbilltype = "DBT" Or stbilltype = "QUOTATION") Then
                        strsql = "select * from billseries where BillType='" & stbilltype & "' and ltrim(rtrim(seriesname))<>''"
                        ' billsRS is opened and closed once for each ENTRY record that maps to a
                        ' bill type.
                        billsRS.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        While billsRS.EOF <> True
                            rowIndex = .dgSMSMsgSetting.Rows.Add()
                            .dgSMSMsgSetting.Item(0, rowIndex).Value = 0
                            .dgSMSMsgSetting.Item(1, rowIndex).Value = rssmsmsgsetting.Fields("type").Value
                            .dgSMSMsgSetting.Item(2, rowIndex).Value = rssmsmsgsetting.Fields("transactions").Value
                            .dgSMSMsgSetting.Item(3, rowIndex).Value = billsRS.Fields("seriesname").Value
                            .dgSMSMsgSetting.Item(4, rowIndex).Value = ""
                            .dgSMSMsgSetting.Item(5, rowIndex).Value = ""
                            .dgSMSMsgSetting.Item(6, rowIndex).Value = "NO"
                            .dgSMSMsgSetting.Item(7, rowIndex).Value = "NO"
                            .dgSMSMsgSetting.Item(8, rowIndex).Value = "NO"
                            .dgSMSMsgSetting.Item(9, rowIndex).Value = "NO"
                            .dgSMSMsgSetting.Item(10, rowIndex).Value = "NO"
                            .dgSMSMsgSetting.Item(11, rowIndex).Value = "ALL"

                            billsRS.MoveNext()
                        End While
                        billsRS.Close()
                    End If

                    rssmsmsgsetting.MoveNext()
                End While
            End If
        End With
        SMSMsgsetCtr = Nothing
        rowIndex = Nothing
        ctr = Nothing
        rssmsmsgsetting = Nothing
        transa = Nothing
        stbilltype = Nothing
        strsql = Nothing
        billsRS = Nothing
        Exit Function
ErrHand:
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim ErrLineNo As String = Microsoft.VisualBasic.Right(st.ToString(), 8)
        Dim ErrFunName As String = String.Empty
        For Each sf As StackFrame In st.GetFrames()
            ErrFunName = sf.GetMethod().Name & vbCrLf
        Next
        ' Same log-and-retry handling as the flex-grid loader, writing to the same log file.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
        Resume Next
    End Function

    ''' <summary>
    ''' Overlays the txtMover text box on the flex grid's current cell so its text can be edited
    ''' there. Only columns after 3 (Option onward) qualify; for the picture, Type, Transactions and
    ''' Series columns nothing happens.
    ''' </summary>
    Public Function setTextBoxLocationSMSMsgSetting261113()
        On Error GoTo ErrHand
        Dim j, i, Row, col As Integer

        With PmsFrmMailSms
            If .dgSMSMsgSetting.Col > 3 Then
                ' Input is capped at 140 characters for every editable column, including the flag
                ' columns, not only the message text.
                .txtMover.MaxLength = 140
                .txtMover.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

                col = .dgSMSMsgSetting.Col
                Row = .dgSMSMsgSetting.Row

                ' Row and Col are written back unchanged, so the cell geometry read below is that
                ' of the current cell.
                i = Row
                j = col
                .dgSMSMsgSetting.Row = i
                .dgSMSMsgSetting.Col = j
                ' The box starts with the cell's current text.
                .txtMover.Text = .dgSMSMsgSetting.get_TextMatrix(i, j)

                .dgSMSMsgSetting.Row = i
                Dim sperect As New System.Drawing.Point
                Dim sperowtop As Integer = .dgSMSMsgSetting.CellTop
                Dim sperowwid As Integer = .dgSMSMsgSetting.CellWidth
                ' Parenting the text box to the grid makes its Top and Left relative to the grid,
                ' matching CellTop and CellLeft, which the grid reports in twips.
                .txtMover.Parent = .dgSMSMsgSetting
                ' Twips become pixels at the screen resolution; at 96 DPI, 15 twips make one
                ' pixel, so a cell 1500 twips from the grid's left edge sits 100 pixels in.
                .txtMover.Top = VB6.TwipsToPixelsY(sperowtop)
                .txtMover.Left = VB6.TwipsToPixelsX(.dgSMSMsgSetting.CellLeft)
                .txtMover.Height = VB6.TwipsToPixelsY(.dgSMSMsgSetting.CellHeight)
                .txtMover.Width = VB6.TwipsToPixelsX(sperowwid)
                .txtMover.Visible = True

                ' Selecting all the text makes typing replace the old value, BringToFront keeps
                ' the box above the grid, and Focus sends keystrokes to it.
                .txtMover.SelectionStart = 0
                .txtMover.SelectionLength = Len(.txtMover.Text)
                .txtMover.BringToFront()
                .txtMover.Focus()
            End If
        End With
        j = Nothing
        i = Nothing
        Row = Nothing
        col = Nothing
        ct = Nothing
        Exit Function
ErrHand:
        ' Same log-and-retry handling as the two loaders above.
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim ErrLineNo As String = Microsoft.VisualBasic.Right(st.ToString(), 8)
        Dim ErrFunName As String = String.Empty
        For Each sf As StackFrame In st.GetFrames()
            ErrFunName = sf.GetMethod().Name & vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" + ErrLineNo + Err.Number.ToString() + " -Run Time Ex:(" + Err.Description + ") Fun:" + ErrFunName + vbCrLf, False)
        Resume Next
    End Function
End Module
