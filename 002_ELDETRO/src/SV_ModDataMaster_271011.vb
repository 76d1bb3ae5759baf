Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module SV_ModDataMaster_271011

    ''' <summary>
    ''' Edit context shared between SV_EditCellData, which fills these values when a cell edit
    ''' starts, and SV_SetCellData and SV_UpdateCellData, which read them when the edit is
    ''' committed. The values hold one edit at a time, so starting a second edit before the first is
    ''' committed replaces the target of the commit.
    ''' </summary>
    Public SV_gEditRS As ADODB.Recordset
    Private rsMaster As ADODB.Recordset
    Public SV_gEditFrame As GroupBox
    Public SV_gEditGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    ''' <summary>
    ''' Declared without As, so under Option Strict Off this is an Object; it receives the grid row
    ''' index and is copied into an Integer local before use.
    ''' </summary>
    Public SV_gEditRow
    Public SV_gEditCol As Integer
    Public SV_gFirstLoad As Boolean
    Public SV_gEditFlag As Boolean
    Public SV_sEditTable As String = String.Empty
    ''' <summary>
    ''' Set True by SV_CheckLink when the table and field pair has a lookup source, and False when
    ''' it has none.
    ''' </summary>
    Public SV_gIsLink As Boolean
    ''' <summary>
    ''' When True, SV_SetCellData skips its duplicate-name rejection for text columns.
    ''' SV_SetCellData sets it back to False after a text value is written, and also when the godown
    ''' number check rejects a value.
    ''' </summary>
    Public SV_gISLinkTable As Boolean
    Public SV_gShowDetail As Boolean
    ''' <summary>
    ''' Lookup source chosen by SV_CheckLink. It is either SQL text, which is run on pms.G_Con by
    ''' the multi-column selection window, or a comma-separated list of choices, in which case
    ''' SV_P_P_S2 holds a list with the same number of entries.
    ''' </summary>
    Public SV_P_P_S1 As String = String.Empty
    Public SV_P_P_S2 As String = String.Empty
    ''' <summary>
    ''' True only after SV_CheckLink has matched a fixed-list field. SV_EditCellData reads it to
    ''' choose the list selection window over the SQL one and clears it after use, and every
    ''' SV_CheckLink call first resets it to False.
    ''' </summary>
    Public SV_gCBO As Boolean

    Private colM
    Private rowM
    Private totRowM
    ''' <summary>
    ''' Each of these private fields declared on a line without As is an Object under Option Strict
    ''' Off; only totColM, totColD and recCountD are typed Integer.
    ''' </summary>
    Private totColM As Integer
    Private colD
    Private rowD
    Private totRowD
    Private totColD As Integer
    Private recCountM
    Private fieldCountM
    Private fieldCountD
    Private recCountD As Integer
    ''' <summary>
    ''' Only SV_gHasData6 is declared Boolean. The five above it have no As clause, so they are
    ''' Object and hold Boolean values only through assignment and late binding.
    ''' </summary>
    Public SV_gHasData4
    Public SV_gHasData2
    Public SV_gHasData1
    Public SV_gHasData3
    Public SV_gHasData5
    Public SV_gHasData6 As Boolean
    ''' <summary>
    ''' Binds a recordset to a flex grid and returns True when the bound grid has rows. For a
    ''' non-empty recordset it assigns the recordset, styles each column caption in row 0 with font
    ''' size 8, bold, alignment 1 and upper case, and passes column sizing and cell formatting to
    ''' SV_SetGridFormat. For an empty recordset it unbinds and clears the grid, shrinks it to 2
    ''' rows by 2 columns and returns False. The caption loop counts the recordset's Fields, so it
    ''' assumes one grid column per field.
    ''' </summary>
    Function SV_SetDataGrid(ByRef P_RS As ADODB.Recordset, ByRef P_Grd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_isMaster As Boolean, Optional ByVal P_hasDetail As Boolean = False, Optional ByVal P_DtlCount As Short = 0) As Boolean
        On Error GoTo Err_Handler
        ' rowM and colM here are locals that hide the module-level fields of the same names, but
        ' totColM and totRowM are not redeclared, so this function writes the module-level ones.
        Dim rowM, colM As Integer
        ' RecordCount decides the branch. ADO reports -1 when the cursor cannot count its records,
        ' and that value takes the clearing branch below, the same as 0.
        totColM = P_RS.Fields.Count
        totRowM = P_RS.RecordCount
        If totRowM > 0 Then
            ' Binding fills the grid from the recordset; row 0 then holds the column captions that
            ' the loop below rewrites.
            P_Grd.Recordset = P_RS
            ' From here totRowM is the grid's row count including the caption row, not the record
            ' count, and the return value tests this number. For example, 3 records with one
            ' caption row give 4 rows, and the function returns True.
            totRowM = P_Grd.Rows
            rowM = 0
            colM = 0
            ' Each caption cell must be made current through Row and Col before the Cell*
            ' properties and Text apply to it. A recordset with 5 fields styles grid columns 0 to
            ' 4.
            For colM = 0 To totColM - 1
                P_Grd.Row = rowM
                P_Grd.col = colM
                P_Grd.CellFontSize = 8
                P_Grd.CellAlignment = 1
                P_Grd.CellFontBold = True
                P_Grd.Text = UCase(P_Grd.TextMatrix(rowM, colM))
            Next
            ' Runs only after binding, because SV_SetGridFormat reads and rewrites the cell texts
            ' and caption lengths that binding produced.
            Call SV_SetGridFormat(P_RS, P_Grd)
        Else
            ' Unbinding and clearing remove whatever an earlier call bound, and the grid is left
            ' with 2 rows and 2 columns.
            P_Grd.Recordset = Nothing
            P_Grd.Clear()
            P_Grd.Rows = 2
            P_Grd.Cols = 2
        End If
        If (totRowM > 0) Then
            SV_SetDataGrid = True
        Else
            SV_SetDataGrid = False
        End If
        colM = 0
        rowM = 0
        Exit Function
' Shared retry handler. When the error text contains a lock or failed-update message, the thread
' sleeps 2000 ms and Resume runs the failing statement again, repeating for as long as that
' message recurs. Any other error is skipped with Resume Next, so execution continues with the
' statement after the one that failed.
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Sizes the master frame and its grid from the form height, doing the arithmetic in twips and
    ''' converting back to pixels. Without a detail area the frame gets the form height less 1800
    ''' twips; with one it gets half the form height less 900 twips. The grid is 350 twips shorter
    ''' than the frame. On Error Resume Next skips a failed assignment silently, and the function
    ''' returns no value.
    ''' </summary>
    Function SV_SetGridMaster(ByRef P_form As Form, ByRef P_Frame As GroupBox, ByRef P_Grd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_hasDtl As Boolean)
        On Error Resume Next
        If Not P_hasDtl Then
            ' Example: a form 9000 twips high gives a frame of 7200 twips, and below that a grid
            ' of 6850 twips.
            P_Frame.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_form.Height) - 1800)
        ElseIf P_hasDtl Then
            ' Example: the same 9000-twip form gives 9000 / 2 - 900 = 3600 twips for the frame and
            ' 3250 twips for its grid.
            P_Frame.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_form.Height) / 2 - 900)
        End If
        P_Grd.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Height) - 350)
    End Function
    '----------------------------------------------------------------------------------------------
    Function SV_SetGridDetail(ByRef P_Frm As SV_frmDataMaster_271011, ByVal P_vGrid As Short, ByVal P_fCount As Short, ByVal P_hasData1 As Boolean, Optional ByVal P_hasData2 As Boolean = False, Optional ByVal P_hasData3 As Boolean = False, Optional ByVal P_hasData4 As Boolean = False, Optional ByVal P_hasData5 As Boolean = False, Optional ByVal P_hasData6 As Boolean = False) As Integer
        On Error GoTo Err_Handler
        Dim ctrlCount As Integer
        ' All six buttons are tagged NO first, so a button keeps the Show Detail tag only if this
        ' call lays out its grid. A P_fCount other than 1, 3 or 6, or a P_vGrid of 0 or less,
        ' leaves all six tagged NO.
        For ctrlCount = 0 To 5
            P_Frm.cmdEdit(ctrlCount).Tag = "NO"
        Next

        Dim Counters As Short
        Dim P_TotWidth As Object, P_LeftPos As Integer
        Counters = P_vGrid
        ' Counters divides the form width below, so the layout is skipped when it is 0 or negative
        ' instead of dividing by zero.
        If Counters > 0 Then
            P_TotWidth = 75
            P_LeftPos = 80
            ' Single-detail layout: frame 1 gets the form width in twips divided by 15, without
            ' the Counters split, and MSHFlexGrid1 is not checked for data rows.
            If P_fCount = 1 And P_hasData1 Then
                P_Frm.Frame1.Width = CInt(VB6.PixelsToTwipsX(P_Frm.Width) / 15)
                P_Frm.Frame1.Left = 0
                P_Frm.MSHFlexGrid1.Width = P_Frm.Frame1.Width

                P_Frm.cmdEdit(0).Left = P_LeftPos
                P_Frm.cmdEdit(0).Tag = "Show Detail"
                P_Frm.cmdEdit(0).Text = P_Frm.Frame1.Text

            ElseIf P_fCount = 3 Then
                ' A grid counts as having data only when it has more than the caption row. Widths
                ' are the form width in twips divided by Counters and then by 15, so a form of
                ' 18000 twips with Counters 3 gives frames 400 wide.
                If P_Frm.MSHFlexGrid1.Rows > 1 And P_hasData1 Then
                    P_Frm.Frame1.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame1.Left = 0
                    P_Frm.MSHFlexGrid1.Width = P_Frm.Frame1.Width
                    P_Frm.cmdEdit(0).Left = P_LeftPos
                    P_Frm.cmdEdit(0).Tag = "Show Detail"
                    P_Frm.cmdEdit(0).Text = P_Frm.Frame1.Text

                    ' P_LeftPos advances by the width of each button that is actually placed, so
                    ' the next visible button follows it; a skipped grid does not advance it.
                    ' Example: with buttons 100 wide, cmdEdit(0) sits at 80 and P_LeftPos becomes
                    ' 180.
                    P_TotWidth = P_TotWidth + P_Frm.Frame1.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(0).Width
                End If
                ' The second and later buttons sit 50 past P_LeftPos, which leaves a gap.
                ' Continuing the example, cmdEdit(1) goes to 230 and P_LeftPos becomes 280. Every
                ' frame's Left is set to 0 whatever its order.
                If P_Frm.MSHFlexGrid2.Rows > 1 And P_hasData2 Then
                    P_Frm.Frame2.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame2.Left = 0
                    P_Frm.MSHFlexGrid2.Width = P_Frm.Frame2.Width
                    P_Frm.cmdEdit(1).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(1).Tag = "Show Detail"
                    P_Frm.cmdEdit(1).Text = P_Frm.Frame2.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame2.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(1).Width
                End If
                ' The third button is the last in this layout, so P_LeftPos is not advanced after
                ' it. With the widths above it lands at 330, or at 130 if neither earlier grid was
                ' shown.
                If P_Frm.MSHFlexGrid3.Rows > 1 And P_hasData3 Then
                    P_Frm.Frame3.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame3.Left = 0
                    P_Frm.MSHFlexGrid3.Width = P_Frm.Frame3.Width
                    P_Frm.cmdEdit(2).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(2).Tag = "Show Detail"
                    P_Frm.cmdEdit(2).Text = P_Frm.Frame3.Text
                End If

            ElseIf P_fCount = 6 Then

                ' The six-detail layout repeats the three-detail steps for grids 1 to 6 with
                ' cmdEdit(0) to cmdEdit(5). Each button's position depends on the widths of the
                ' earlier buttons that were placed, not on its own index.
                If P_Frm.MSHFlexGrid1.Rows > 1 And P_hasData1 Then
                    P_Frm.Frame1.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame1.Left = 0
                    P_Frm.MSHFlexGrid1.Width = P_Frm.Frame1.Width
                    P_Frm.cmdEdit(0).Left = P_LeftPos
                    P_Frm.cmdEdit(0).Tag = "Show Detail"
                    P_Frm.cmdEdit(0).Text = P_Frm.Frame1.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame1.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(0).Width
                End If
                If P_Frm.MSHFlexGrid2.Rows > 1 And P_hasData2 Then
                    P_Frm.Frame2.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame2.Left = 0
                    P_Frm.MSHFlexGrid2.Width = P_Frm.Frame2.Width
                    P_Frm.cmdEdit(1).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(1).Tag = "Show Detail"
                    P_Frm.cmdEdit(1).Text = P_Frm.Frame2.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame2.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(1).Width
                End If
                If P_Frm.MSHFlexGrid3.Rows > 1 And P_hasData3 Then
                    P_Frm.Frame3.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame3.Left = 0
                    P_Frm.MSHFlexGrid3.Width = P_Frm.Frame3.Width
                    P_Frm.cmdEdit(2).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(2).Tag = "Show Detail"
                    P_Frm.cmdEdit(2).Text = P_Frm.Frame3.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame3.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(2).Width
                End If
                If P_Frm.MSHFlexGrid4.Rows > 1 And P_hasData4 Then
                    P_Frm.Frame4.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame4.Left = 0
                    P_Frm.MSHFlexGrid4.Width = P_Frm.Frame4.Width
                    P_Frm.cmdEdit(3).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(3).Tag = "Show Detail"
                    P_Frm.cmdEdit(3).Text = P_Frm.Frame4.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame4.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(3).Width
                End If
                If P_Frm.MSHFlexGrid5.Rows > 1 And P_hasData5 Then
                    P_Frm.Frame5.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame5.Left = 0
                    P_Frm.MSHFlexGrid5.Width = P_Frm.Frame5.Width
                    P_Frm.cmdEdit(4).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(4).Tag = "Show Detail"
                    P_Frm.cmdEdit(4).Text = P_Frm.Frame5.Text

                    P_TotWidth = P_TotWidth + P_Frm.Frame5.Width
                    P_LeftPos = P_LeftPos + P_Frm.cmdEdit(4).Width
                End If
                ' Last of the six; as in the three-detail layout, P_LeftPos is not advanced after
                ' the final button.
                If P_Frm.MSHFlexGrid6.Rows > 1 And P_hasData6 Then
                    P_Frm.Frame6.Width = CInt((VB6.PixelsToTwipsX(P_Frm.Width) / Counters) / 15)
                    P_Frm.Frame6.Left = 0
                    P_Frm.MSHFlexGrid6.Width = P_Frm.Frame6.Width
                    P_Frm.cmdEdit(5).Left = P_LeftPos + 50
                    P_Frm.cmdEdit(5).Tag = "Show Detail"
                    P_Frm.cmdEdit(5).Text = P_Frm.Frame6.Text
                End If
            End If
        End If
        ctrlCount = Nothing
        P_TotWidth = Nothing
        P_LeftPos = Nothing
        P_vGrid = Nothing
        Exit Function
' With this handler, an error in one grid's block is skipped one statement at a time, and the
' later grids are still processed.
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Formats each bound column according to the ADODB type code of the matching field, and sets
    ''' its width. A width is a character count times 138, where the count is the larger of the
    ''' caption length and the field's ActualSize. ActualSize reflects the value in the recordset's
    ''' current record, so the width follows that record and the caption rather than the longest
    ''' cell. Data cells in rows 1 to Rows - 1 are rewritten in place by type. The grid is hidden
    ''' while this runs and shown again at the end.
    ''' </summary>
    Function SV_SetGridFormat(ByRef P_RS As ADODB.Recordset, ByRef P_Grd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo Err_Handler
        Dim colG As Integer
        Dim colWid As Integer
        Dim rowD As Integer
        colG = 0
        P_Grd.Visible = False
        ' Field index and grid column index are taken as the same number, so the grid's columns
        ' must follow the recordset's field order.
        While colG < P_RS.Fields.Count
            With P_Grd
                .Visible = False
                ' The case values are ADODB DataTypeEnum codes: 202 and 203 are adVarWChar and
                ' adLongVarWChar; 2 to 5 are adSmallInt, adInteger, adSingle and adDouble; 7 is
                ' adDate; 17 is adUnsignedTinyInt; and 11 is adBoolean.
                Select Case P_RS.Fields(colG).Type
                    Case 203, 202                                                                                                               'Text
                        colWid = Len(UCase(.TextMatrix(0, colG)))
                        For rowD = 1 To .Rows - 1                                                                                               'SO UNFORMATTED VALUE CAN BE OBTAINED WHILE EDITING RECORD
                            .Row = rowD
                            .col = colG
                            .Text = UCase(.TextMatrix(rowD, colG))
                        Next
                        ' Example: the caption PNAME is 5 characters. A current value with
                        ' ActualSize 12 gives 12 * 138 = 1656, while ActualSize 3 falls back to 5
                        ' * 138 = 690.
                        If P_RS.Fields(colG).ActualSize > colWid Then
                            .ColWidth(colG) = P_RS.Fields(colG).ActualSize * 138
                        Else
                            .ColWidth(colG) = colWid * 138
                        End If

                    Case 2, 3, 4, 5                                                                                                       'Integer/Single/Double
                        colWid = Len(UCase(.TextMatrix(0, colG)))
                        ' Single and Double cells are rewritten with at least two and at most four
                        ' decimals and given alignment code 7, so 12.5 becomes 12.50 and 3.14159
                        ' becomes 3.1416. Val reads only the leading number, so non-numeric text
                        ' becomes 0.00.
                        If P_RS.Fields(colG).Type = 4 Or P_RS.Fields(colG).Type = 5 Then
                            For rowD = 1 To .Rows - 1                                                                                           'TO EDIT DOUBLE DATATYPE
                                .Row = rowD
                                .col = colG
                                .Text = Format(Val(.TextMatrix(rowD, colG)), "#########0.00##")
                                .ColAlignment(colG) = 7
                            Next
                        Else
                            ' SmallInt and Integer cells keep their text unchanged and are given
                            ' alignment code 1.
                            For rowD = 1 To .Rows - 1
                                .Row = rowD
                                .col = colG
                                .Text = .TextMatrix(rowD, colG)
                                .ColAlignment(colG) = 1
                            Next
                        End If
                        ' When ActualSize exceeds the caption length, the width is fixed at 1380
                        ' rather than scaled by ActualSize. Otherwise it is the caption length
                        ' times 138, so an 8-character caption gives 1104.
                        If P_RS.Fields(colG).ActualSize > colWid Then
                            .ColWidth(colG) = 1380
                        Else
                            .ColWidth(colG) = colWid * 138
                        End If

                    ' Names containing EXP, matched in upper case, are shown as month and year
                    ' only, and other dates as day, month and year. The inner test repeats the
                    ' case value, so every date column whose name lacks EXP reaches the ElseIf.
                    Case 7
                        If P_RS.Fields(colG).Type = ADODB.DataTypeEnum.adDate And InStr(UCase(P_RS.Fields(colG).Name), "EXP") > 0 Then
                            colWid = Len(UCase(.TextMatrix(0, colG)))
                            For rowD = 1 To .Rows - 1                                                                                     'SO UNFORMATTED VALUE CAN BE OBTAINED WHILE EDITING RECORD
                                .Row = rowD
                                .col = colG
                                ' CDate fails on a blank cell from a null date. The handler's
                                ' Resume Next skips that one assignment, so the cell keeps its
                                ' text and the loop moves on to the next row.
                                .Text = Format(CDate(.TextMatrix(rowD, colG)), "MM/yyyy")
                            Next
                            If P_RS.Fields(colG).ActualSize > colWid Then
                                .ColWidth(colG) = P_RS.Fields(colG).ActualSize * 138
                            Else
                                .ColWidth(colG) = colWid * 138
                            End If
                        ElseIf P_RS.Fields(colG).Type = ADODB.DataTypeEnum.adDate Then
                            colWid = Len(UCase(.TextMatrix(0, colG)))
                            For rowD = 1 To .Rows - 1
                                .Row = rowD
                                .col = colG
                                .Text = Format(CDate(.TextMatrix(rowD, colG)), "dd/MM/yyyy")
                            Next
                            If P_RS.Fields(colG).ActualSize > colWid Then
                                .ColWidth(colG) = P_RS.Fields(colG).ActualSize * 138
                            Else
                                .ColWidth(colG) = colWid * 138
                            End If
                        End If

                    ' Unsigned tiny integers are only sized and given alignment code 1; their text
                    ' is not rewritten.
                    Case 17
                        colWid = Len(UCase(.TextMatrix(0, colG)))
                        If P_RS.Fields(colG).ActualSize > colWid Then
                            .ColWidth(colG) = P_RS.Fields(colG).ActualSize * 138
                        Else
                            .ColWidth(colG) = colWid * 138
                        End If
                        .ColAlignment(colG) = 1

                    ' Booleans are only sized; their cells keep the text that binding produced.
                    Case 11
                        colWid = Len(UCase(.TextMatrix(0, colG)))
                        If P_RS.Fields(colG).ActualSize > colWid Then
                            .ColWidth(colG) = P_RS.Fields(colG).ActualSize * 138
                        Else
                            .ColWidth(colG) = colWid * 138
                        End If

                    ' Any other type is sized from DefinedSize times 136, so a DefinedSize of 10
                    ' gives 1360.
                    Case Else
                        .ColWidth(colG) = P_RS.Fields(colG).DefinedSize * 136
                End Select
            End With
            colG = colG + 1
        End While
        ' The grid stays hidden while every column is reformatted and is shown once, here.
        P_Grd.Visible = True

        Exit Function
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Starts an in-place edit of one grid cell. It saves the edit context in the SV_gEdit*
    ''' globals, moves the recordset to the clicked record and refuses key columns listed by
    ''' SV_CheckForPrimary. Then, by the field's ADODB type, it places an editor control of
    ''' SV_frmDataMaster_271011 over the cell, loads the current value, limits its length and gives
    ''' it focus. For text and integer fields that SV_CheckLink reports as linked, a selection
    ''' window fills the editor instead, and SV_SetCellData commits the value at once.
    ''' </summary>
    Function SV_EditCellData(ByRef P_RS As ADODB.Recordset, ByRef P_Grd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Frame As GroupBox, ByVal P_Row As Integer, ByVal P_Col As Integer)
        On Error GoTo Err_Handler
        Dim P_Rowno, P_Colno As Integer
        P_Rowno = P_Row
        P_Colno = P_Col
        ' SV_SetCellData takes no parameters and reads these globals, so they must describe this
        ' cell before any path below calls it.
        SV_gEditRS = P_RS
        SV_gEditGrid = P_Grd
        SV_gEditFrame = P_Frame
        SV_gEditRow = P_Row
        SV_gEditCol = P_Col
        ' AbsolutePosition is 1-based and grid row 0 is the caption row, so grid row n selects
        ' record n; clicking row 3 moves to the third record. This depends on the grid rows being
        ' in the recordset's order.
        SV_gEditRS.AbsolutePosition = P_Rowno
        ' The frame caption is used as the table name in every check here, so the checks match
        ' only when the frame's text equals the table name.
        If SV_CheckForPrimary(P_Frame.Text, P_RS.Fields(P_Colno).Name) Then
            MsgBox("Cannot Edit " & P_Grd.TextMatrix(0, 1))
            Return Nothing
        End If
        With P_Grd
            ' Text fields. SV_CheckLink is evaluated here and again in the ElseIf, and each call
            ' clears cboList1 and recomputes SV_gCBO and the lookup strings, so the second call
            ' leaves the state that the linked branch uses.
            If P_RS.Fields(P_Colno).Type = 202 Or P_RS.Fields(P_Colno).Type = 203 Then '                                'Text Datatype
                If Not SV_CheckLink(P_Frame.Text, P_RS.Fields(P_Colno).Name) Then
                    With SV_gEditGrid
                        .Row = P_Row
                        .col = P_Col
                        SV_frmDataMaster_271011.txtEdit.Text = .Text
                        SV_frmDataMaster_271011.txtEdit.Enabled = True
                        ' CellTop and CellLeft are in twips relative to the grid, so the frame and
                        ' grid offsets are converted to twips, added to them and converted back.
                        ' The editor sits 40 twips higher than the cell and is 20 twips smaller in
                        ' each direction.
                        SV_frmDataMaster_271011.txtEdit.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                        SV_frmDataMaster_271011.txtEdit.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                        SV_frmDataMaster_271011.txtEdit.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                        SV_frmDataMaster_271011.txtEdit.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                        SV_frmDataMaster_271011.txtEdit.Enabled = True
                        SV_frmDataMaster_271011.txtEdit.Visible = True
                        ' MaxLength is the field's DefinedSize for adVarWChar, so a 50-character
                        ' column allows 50, and it is 250 for adLongVarWChar.
                        If P_RS.Fields(P_Colno).Type = 202 Then
                            SV_frmDataMaster_271011.txtEdit.MaxLength = P_RS.Fields(P_Colno).DefinedSize
                        Else
                            If P_RS.Fields(P_Colno).Type = 203 Then
                                SV_frmDataMaster_271011.txtEdit.MaxLength = 250
                            End If
                        End If
                        SV_frmDataMaster_271011.txtEdit.Focus()
                        TextSelect(SV_frmDataMaster_271011.txtEdit)
                        ' This check runs after the editor is already shown and focused. When the
                        ' group name is still used in Product, the editor is hidden again and no
                        ' commit follows.
                        If SV_CheckForGroupName(P_Frame.Text, P_RS.Fields(P_Colno).Name, SV_frmDataMaster_271011.txtEdit.Text) Then
                            MsgBox("Cannot Edit, Group Name Exists in Product Table.")
                            SV_frmDataMaster_271011.txtEdit.Enabled = False
                            SV_frmDataMaster_271011.txtEdit.Visible = False
                            Exit Function
                        End If
                    End With
                ElseIf SV_CheckLink(P_Frame.Text, P_RS.Fields(P_Colno).Name) Then
                    ' Linked text field: the editor serves only as the target of a selection
                    ' window. The chosen value lands in txtEdit, and SV_SetCellData commits it
                    ' immediately without waiting for further typing.
                    With SV_gEditGrid
                        .Row = P_Row
                        .col = P_Col
                        SV_frmDataMaster_271011.txtEdit.Text = .Text
                        SV_frmDataMaster_271011.txtEdit.Enabled = True
                        SV_frmDataMaster_271011.txtEdit.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                        SV_frmDataMaster_271011.txtEdit.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                        SV_frmDataMaster_271011.txtEdit.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                        SV_frmDataMaster_271011.txtEdit.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                        SV_frmDataMaster_271011.txtEdit.Enabled = True
                        SV_frmDataMaster_271011.txtEdit.Visible = True
                        ''''IF SELECTION WINDOW/COMBO''''
                        If SV_gCBO Then
                            ' Fixed-list choice: SV_P_P_S1 and SV_P_P_S2 carry the comma-separated
                            ' lists set by SV_CheckLink. SV_gCBO is cleared afterwards, so the
                            ' next edit starts from the value SV_CheckLink sets.
                            Sk_SelectionwindowTxVal(SV_frmDataMaster_271011.txtEdit, SV_P_P_S1, SV_P_P_S2, "MASTER LIST", SV_frmDataMaster_271011.txtEdit)
                            SV_SetCellData()
                            SV_gCBO = False
                        Else
                            ' Query choice: SV_P_P_S1 holds the SQL set by SV_CheckLink, run on
                            ' pms.G_Con, with two columns shown 3500 wide each.
                            Sk_ModSelection.Sk_MultiColSelectionWindow(SV_frmDataMaster_271011.txtEdit, SV_P_P_S1, pms.G_Con, SV_frmDataMaster_271011.txtEdit, "", "3500,3500", "", 1, 0, Nothing, "MASTER LIST ")
                            SV_SetCellData()
                        End If
                    End With
                End If
            ElseIf P_RS.Fields(P_Colno).Type >= 2 And P_RS.Fields(P_Colno).Type <= 3 Then '                            'SmallInt/Integer datatype
                If Not SV_CheckLink(P_Frame.Text, P_RS.Fields(P_Colno).Name) Then
                    With SV_gEditGrid
                        .Row = P_Row
                        .col = P_Col
                        SV_frmDataMaster_271011.txtEditNum.Text = Format(Val(SV_gEditRS.Fields(P_Colno).Value), "########0")
                        SV_frmDataMaster_271011.txtEditNum.Enabled = True
                        SV_frmDataMaster_271011.txtEditNum.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                        SV_frmDataMaster_271011.txtEditNum.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                        SV_frmDataMaster_271011.txtEditNum.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                        SV_frmDataMaster_271011.txtEditNum.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                        SV_frmDataMaster_271011.txtEditNum.Enabled = True
                        SV_frmDataMaster_271011.txtEditNum.Visible = True
                        ' MaxLength 5 fits the five digits of the SmallInt maximum 32767, and 9
                        ' stays below the ten digits of the Integer maximum.
                        If P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adSmallInt Then
                            SV_frmDataMaster_271011.txtEditNum.MaxLength = 5
                        ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adInteger Then
                            SV_frmDataMaster_271011.txtEditNum.MaxLength = 9
                        End If
                        SV_frmDataMaster_271011.txtEditNum.Focus()
                        TextSelect(SV_frmDataMaster_271011.txtEditNum)
                    End With
                ElseIf SV_CheckLink(P_Frame.Text, P_RS.Fields(P_Colno).Name) Then
                    ' Linked integer field: the same flow as a linked text field, with txtEditNum
                    ' as both the source and the target of the selection window.
                    With SV_gEditGrid
                        .Row = P_Row
                        .col = P_Col
                        SV_frmDataMaster_271011.txtEditNum.Text = Format(Val(SV_gEditRS.Fields(P_Colno).Value), "########0")
                        SV_frmDataMaster_271011.txtEditNum.Enabled = True
                        SV_frmDataMaster_271011.txtEditNum.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                        SV_frmDataMaster_271011.txtEditNum.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                        SV_frmDataMaster_271011.txtEditNum.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                        SV_frmDataMaster_271011.txtEditNum.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                        SV_frmDataMaster_271011.txtEditNum.Enabled = True
                        SV_frmDataMaster_271011.txtEditNum.Visible = True
                        ''''IF SELECTION WINDOW/COMBO''''
                        If SV_gCBO Then
                            Sk_SelectionwindowTxVal(SV_frmDataMaster_271011.txtEditNum, SV_P_P_S1, SV_P_P_S2, "MASTER LIST", SV_frmDataMaster_271011.txtEditNum)
                            SV_SetCellData()
                            SV_gCBO = False
                        Else
                            ' Here the first column is 1000 wide and the second 3500, where text
                            ' lookups use 3500 for both.
                            Sk_ModSelection.Sk_MultiColSelectionWindow(SV_frmDataMaster_271011.txtEditNum, SV_P_P_S1, pms.G_Con, SV_frmDataMaster_271011.txtEditNum, "", "1000,3500", "", 1, 0, Nothing, "MASTER LIST ")
                            SV_SetCellData()
                        End If
                    End With
                End If
            ElseIf P_RS.Fields(P_Colno).Type >= 4 And P_RS.Fields(P_Colno).Type <= 5 Then '                            'Single/Double datatype
                ' Single and Double fields have no link check. The value is read from the
                ' recordset and shown with two to four decimals, so 7 appears as 7.00; MaxLength
                ' is 10 for Single and 17 for Double.
                With SV_gEditGrid
                    .Row = P_Row
                    .col = P_Col
                    SV_frmDataMaster_271011.txtEditNum.Text = Format(Val(SV_gEditRS.Fields(P_Colno).Value), "########0.00##")
                    SV_frmDataMaster_271011.txtEditNum.Enabled = True
                    SV_frmDataMaster_271011.txtEditNum.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                    SV_frmDataMaster_271011.txtEditNum.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                    SV_frmDataMaster_271011.txtEditNum.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                    SV_frmDataMaster_271011.txtEditNum.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                    SV_frmDataMaster_271011.txtEditNum.Enabled = True
                    SV_frmDataMaster_271011.txtEditNum.Visible = True
                    If P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adSingle Then
                        SV_frmDataMaster_271011.txtEditNum.MaxLength = 10
                    ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adDouble Then
                        SV_frmDataMaster_271011.txtEditNum.MaxLength = 17
                    End If
                    SV_frmDataMaster_271011.txtEditNum.Focus()
                    TextSelect(SV_frmDataMaster_271011.txtEditNum)
                End With
            ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adDate And InStr(UCase(P_RS.Fields(P_Colno).Name), "EXP") > 0 Then '      'Date Datatype
                ' Date fields whose name contains EXP: a null value loads the blank mask text. Any
                ' other value is shown as a full dd/MM/yyyy date even though the grid shows only
                ' month and year, and SV_SetCellData later reduces it to MM/yyyy.
                With SV_gEditGrid
                    .Row = P_Row
                    .col = P_Col
                    If IsDBNull(P_RS.Fields(P_Colno).Value) Then
                        SV_frmDataMaster_271011.txtDate.Text = "  /  /    "
                    Else
                        SV_frmDataMaster_271011.txtDate.Text = Format(CDate(P_RS.Fields(P_Colno).Value), "dd/MM/yyyy")
                    End If
                    SV_frmDataMaster_271011.txtDate.Enabled = True
                    ' The date box is placed 420 twips above and 280 twips to the left of the cell
                    ' position and is 30 twips taller than the cell, unlike the 40-twip offset of
                    ' the other editors.
                    SV_frmDataMaster_271011.txtDate.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 420)
                    SV_frmDataMaster_271011.txtDate.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft - 280)
                    SV_frmDataMaster_271011.txtDate.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                    SV_frmDataMaster_271011.txtDate.Height = VB6.TwipsToPixelsY(.CellHeight + 30)
                    SV_frmDataMaster_271011.txtDate.Enabled = True
                    SV_frmDataMaster_271011.txtDate.Visible = True
                    SV_frmDataMaster_271011.txtDate.Focus()
                    TextSelect(SV_frmDataMaster_271011.txtDate)
                End With
            ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adDate Then ' '                                    'Date Datatype
                With SV_gEditGrid
                    .Row = P_Row
                    .col = P_Col
                    If IsDBNull(P_RS.Fields(P_Colno).Value) Then
                        SV_frmDataMaster_271011.txtDate.Text = "  /  /    "
                    Else
                        SV_frmDataMaster_271011.txtDate.Text = Format(CDate(P_RS.Fields(P_Colno).Value), "dd/MM/yyyy")
                    End If
                    SV_frmDataMaster_271011.txtDate.Enabled = True
                    SV_frmDataMaster_271011.txtDate.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 420)
                    SV_frmDataMaster_271011.txtDate.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft - 280)
                    SV_frmDataMaster_271011.txtDate.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                    SV_frmDataMaster_271011.txtDate.Height = VB6.TwipsToPixelsY(.CellHeight + 30)
                    ' Only this branch makes the edited grid the parent of txtDate, after Top and
                    ' Left were computed from the frame and grid offsets; the EXP branch leaves
                    ' its parent as it is.
                    SV_frmDataMaster_271011.txtDate.Parent = SV_gEditGrid
                    SV_frmDataMaster_271011.txtDate.Enabled = True
                    SV_frmDataMaster_271011.txtDate.Visible = True
                    SV_frmDataMaster_271011.txtDate.Focus()
                    TextSelect(SV_frmDataMaster_271011.txtDate)
                End With
            ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adUnsignedTinyInt Then
                ' Unsigned tiny integers are edited from the grid text and limited to 3
                ' characters, enough for the type's maximum of 255.
                With SV_gEditGrid
                    .Row = P_Row
                    .col = P_Col
                    SV_frmDataMaster_271011.txtEditNum.Text = .Text
                    SV_frmDataMaster_271011.txtEditNum.Enabled = True
                    SV_frmDataMaster_271011.txtEditNum.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                    SV_frmDataMaster_271011.txtEditNum.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                    SV_frmDataMaster_271011.txtEditNum.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                    SV_frmDataMaster_271011.txtEditNum.Height = VB6.TwipsToPixelsY(.CellHeight - 20)
                    SV_frmDataMaster_271011.txtEditNum.Enabled = True
                    SV_frmDataMaster_271011.txtEditNum.Visible = True
                    SV_frmDataMaster_271011.txtEditNum.MaxLength = 3
                    SV_frmDataMaster_271011.txtEditNum.Focus()
                    TextSelect(SV_frmDataMaster_271011.txtEditNum)
                End With
            ElseIf P_RS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adBoolean Then '                                    'boolean
                ' Booleans use the cboBool combo, preset to the grid text; only its width, not its
                ' height, is matched to the cell.
                With SV_gEditGrid
                    .Row = P_Row
                    .col = P_Col
                    SV_frmDataMaster_271011.cboBool.Text = .Text
                    SV_frmDataMaster_271011.cboBool.Enabled = True
                    SV_frmDataMaster_271011.cboBool.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Frame.Top) + VB6.PixelsToTwipsY(P_Grd.Top) + .CellTop - 40)
                    SV_frmDataMaster_271011.cboBool.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Frame.Left) + VB6.PixelsToTwipsX(P_Grd.Left) + .CellLeft)
                    SV_frmDataMaster_271011.cboBool.Width = VB6.TwipsToPixelsX(.CellWidth - 20)
                    SV_frmDataMaster_271011.cboBool.Enabled = True
                    SV_frmDataMaster_271011.cboBool.Visible = True
                    SV_frmDataMaster_271011.cboBool.Focus()
                End With
            End If
        End With 'P_Grd
        Exit Function
Err_Handler:
Err_Handler_Resume:
        ' If an error occurs while an editor is being placed, Resume Next continues with the next
        ' property assignment, so the editor may be shown with some properties left unset.
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Commits the edit that SV_EditCellData started, using only the module globals. It first
    ''' rejects duplicate godown numbers, then branches on the field type. Text fields are checked
    ''' for blank or duplicate names, numbers and dates are normalised through Format, and each
    ''' accepted value is written to the grid cell and the recordset field before the editor is
    ''' hidden and SV_UpdateCellData saves the row. A rejection shows a message and exits without
    ''' writing. A field type outside these branches is left unchanged and no update is made.
    ''' </summary>
    Function SV_SetCellData()
        On Error GoTo Err_Handler
        Dim P_Rowno, P_Colno As Integer
        P_Rowno = SV_gEditRow
        P_Colno = SV_gEditCol
        ' Godown numbers are checked against the Godown table before anything is written. The
        ' value is read from txtEditNum through Val, so 7abc is checked as 7.
        If UCase(SV_gEditFrame.Text) = "GODOWN" And UCase(SV_gEditRS.Fields(P_Colno).Name) = "GODOWNNO" Then
            If SV_CheckDuplicateNo(UCase(SV_gEditFrame.Text), UCase(SV_gEditRS.Fields(P_Colno).Name), Val(SV_frmDataMaster_271011.txtEditNum.Text)) Then
                MsgBox("Cannot Enter Duplicate Value.")
                SV_gISLinkTable = False
                SV_frmDataMaster_271011.txtEdit.Enabled = False
                SV_frmDataMaster_271011.txtEdit.Visible = False
                Exit Function
            End If
        End If
        With SV_gEditGrid
            ' Text branch: blank names are rejected first, then duplicates, and only then is the
            ' value written, so a rejected value never reaches the recordset.
            If SV_gEditRS.Fields(P_Colno).Type = 203 Or SV_gEditRS.Fields(P_Colno).Type = 202 Then '             'Text Datatype
                .Row = SV_gEditRow
                .col = SV_gEditCol
                ' Any field whose name contains NAME, such as PNAME or GROUPNAME, may not be left
                ' empty, and focus returns to the editor so the entry can be corrected.
                If InStr(UCase(SV_gEditRS.Fields(P_Colno).Name), "NAME") > 0 And Len(SV_frmDataMaster_271011.txtEdit.Text) <= 0 Then
                    MsgBox("Cannot be Blank...")
                    SV_frmDataMaster_271011.txtEdit.Focus()
                    Exit Function
                End If
                ' GROUPNAME is checked for duplicates in every table except PRODUCT, whose
                ' GROUPNAME values come from the Group table through SV_CheckLink. SK_DplRecord1
                ' is given the field name, the frame caption and the typed text, and when
                ' SV_gISLinkTable is True the rejection is suppressed.
                If InStr(UCase(SV_gEditRS.Fields(P_Colno).Name), "NAME") > 0 And UCase(SV_gEditRS.Fields(P_Colno).Name) = "GROUPNAME" Then
                    If UCase(SV_gEditFrame.Text) <> "PRODUCT" Then
                        If SK_DplRecord1(SV_gEditRS.Fields(P_Colno).Name, SV_gEditRS.Fields(P_Colno).Name, SV_gEditFrame.Text, SV_frmDataMaster_271011.txtEdit.Text, SV_frmDataMaster_271011.txtEdit.Text, pms.G_Con) And Not SV_gISLinkTable Then
                            MsgBox("Cannot Add Duplicate Value")
                            SV_frmDataMaster_271011.txtEdit.Focus()
                            Exit Function
                        End If
                    End If
                ElseIf InStr(UCase(SV_gEditRS.Fields(P_Colno).Name), "NAME") > 0 Then
                    ' Every other NAME field is checked the same way in every table.
                    If SK_DplRecord1(SV_gEditRS.Fields(P_Colno).Name, SV_gEditRS.Fields(P_Colno).Name, SV_gEditFrame.Text, SV_frmDataMaster_271011.txtEdit.Text, SV_frmDataMaster_271011.txtEdit.Text, pms.G_Con) And Not SV_gISLinkTable Then
                        MsgBox("Cannot Add Duplicate Value")
                        SV_frmDataMaster_271011.txtEdit.Focus()
                        Exit Function
                    End If
                End If
                ' The bypass flag is cleared once a value is accepted, so it lasts for one commit
                ' only.
                SV_gISLinkTable = False
                .Text = SV_frmDataMaster_271011.txtEdit.Text
                ' The grid receives the text as typed while the recordset receives it trimmed, so
                ' ' ABC ' shows with its spaces in the grid and is stored as 'ABC'.
                SV_gEditRS.Fields(P_Colno).Value = Trim(.Text)
                SV_frmDataMaster_271011.txtEdit.Enabled = False
                SV_frmDataMaster_271011.txtEdit.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type >= 2 And SV_gEditRS.Fields(P_Colno).Type <= 3 Then '          'SmallInt/Integer Datatype
                .Row = SV_gEditRow
                .col = SV_gEditCol
                ' Val reads the leading number and the no-decimal format rounds it, so 12.7
                ' becomes 13 and text such as abc becomes 0. The recordset gets the same number,
                ' parsed back from the grid text.
                .Text = Format(Val(SV_frmDataMaster_271011.txtEditNum.Text), "########0")
                SV_gEditRS.Fields(P_Colno).Value = Val(Format(Val(Trim(.Text)), "########0"))
                SV_frmDataMaster_271011.txtEditNum.Enabled = False
                SV_frmDataMaster_271011.txtEditNum.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adDate And InStr(UCase(SV_gEditRS.Fields(P_Colno).Name), "EXP") > 0 Then '      'Date Datatype
                .Row = SV_gEditRow
                .col = SV_gEditCol
                ' A blank mask stores DBNull and leaves the cell empty. Otherwise the typed date
                ' is parsed with CDate, and both the grid and the field get its MM/yyyy form, so
                ' the day is dropped.
                .Text = If(IsMaskDateBlank(SV_frmDataMaster_271011.txtDate), "", Format(CDate(SV_frmDataMaster_271011.txtDate.Text), "MM/yyyy"))
                SV_gEditRS.Fields(P_Colno).Value = If(IsMaskDateBlank(SV_frmDataMaster_271011.txtDate), CObj(DBNull.Value), Format(CDate(SV_frmDataMaster_271011.txtDate.Text), "MM/yyyy"))
                SV_frmDataMaster_271011.txtDate.Enabled = False
                SV_frmDataMaster_271011.txtDate.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adDate Then '            'Date Datatype
                .Row = SV_gEditRow
                .col = SV_gEditCol
                ' Works as in the EXP case but keeps dd/MM/yyyy; the field is assigned the
                ' formatted string, not a Date value.
                .Text = If(IsMaskDateBlank(SV_frmDataMaster_271011.txtDate), "", Format(CDate(SV_frmDataMaster_271011.txtDate.Text), "dd/MM/yyyy"))
                SV_gEditRS.Fields(P_Colno).Value = If(IsMaskDateBlank(SV_frmDataMaster_271011.txtDate), CObj(DBNull.Value), Format(CDate(SV_frmDataMaster_271011.txtDate.Text), "dd/MM/yyyy"))
                SV_frmDataMaster_271011.txtDate.Enabled = False
                SV_frmDataMaster_271011.txtDate.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type = 17 Then '                                                      'Integer Data
                ' Unsigned tiny integer: the grid gets the editor text through the ###0 format,
                ' and the field gets Val of the trimmed grid text in the same format.
                .Row = SV_gEditRow
                .col = SV_gEditCol
                .Text = Format(SV_frmDataMaster_271011.txtEditNum.Text, "###0")
                SV_gEditRS.Fields(P_Colno).Value = Format(Val(Trim(.Text)), "###0")
                SV_frmDataMaster_271011.txtEditNum.Enabled = False
                SV_frmDataMaster_271011.txtEditNum.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type >= 4 And SV_gEditRS.Fields(P_Colno).Type <= 5 Then '             'Single/Double Datatype
                .Row = SV_gEditRow
                .col = SV_gEditCol
                ' Two to four decimals, so 3.14159 becomes 3.1416 and 2 becomes 2.00; the field is
                ' assigned this formatted string.
                .Text = Format(Val(SV_frmDataMaster_271011.txtEditNum.Text), "########0.00##")
                SV_gEditRS.Fields(P_Colno).Value = Format(Val(Trim(.Text)), "########0.00##")
                SV_frmDataMaster_271011.txtEditNum.Enabled = False
                SV_frmDataMaster_271011.txtEditNum.Visible = False
                SV_UpdateCellData()
            ElseIf SV_gEditRS.Fields(P_Colno).Type = ADODB.DataTypeEnum.adBoolean Then '              'boolean
                ' Boolean: the combo text goes to the grid and, trimmed, to the field.
                .Row = SV_gEditRow
                .col = SV_gEditCol
                .Text = SV_frmDataMaster_271011.cboBool.Text
                SV_gEditRS.Fields(P_Colno).Value = Trim(.Text)
                SV_frmDataMaster_271011.txtEdit.Enabled = False
                SV_frmDataMaster_271011.txtEdit.Visible = False
                SV_UpdateCellData()
            End If
        End With 'SV_gEditGrid
        Exit Function
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Saves the current recordset row after SV_SetCellData has changed a field. On Error Resume
    ''' Next means a failed Update raises nothing here, and no retry is made, unlike in the routines
    ''' that use the shared handler.
    ''' </summary>
    Function SV_UpdateCellData()
        '''CODE TO TAKE STATUS FROM GRID AND PROCESS UPDATION OF RECORD
        On Error Resume Next
        SV_gEditRS.Update()
    End Function

    ''' <summary>
    ''' Decides whether a table and field pair, compared in upper case, has a lookup source for
    ''' editing, and records the result in module state. SV_gIsLink and the return value say whether
    ''' a source exists. SV_P_P_S1 receives either SQL or a comma-separated choice list, and for a
    ''' choice list SV_P_P_S2 receives a value list and SV_gCBO is set True. Pairs are tested from
    ''' top to bottom and the first match returns; an unmatched pair returns False and leaves
    ''' SV_P_P_S1 and SV_P_P_S2 as they were.
    ''' </summary>
    Function SV_CheckLink(ByVal P_table As String, ByVal P_field As String) As Boolean
        On Error GoTo Err_Handler
        ' Reset on every call, so SV_gCBO is True afterwards only for the choice-list pairs below;
        ' cboList1 on the form is also emptied each time.
        SV_gCBO = False
        SV_frmDataMaster_271011.cboList1.Items.Clear()
        ' Query branches store SQL that returns either a code column then a name column, or a
        ' single column, for the selection window that SV_EditCellData opens; SV_P_P_S2 is not
        ' assigned on these paths.
        If UCase(P_table) = "PRODUCT" And UCase(P_field) = "UNIT" Then
            SV_P_P_S1 = "Select UnitNo, UnitName From Unit"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "GROUPNAME" Then
            SV_P_P_S1 = "Select GroupName From [Group]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "COMPANY" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "AREA" And UCase(P_field) = "STATENO" Then
            SV_P_P_S1 = "Select STATENO, STATENAME From STATE"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "ASM" And UCase(P_field) = "RSMNO" Then
            SV_P_P_S1 = "Select RSMNO, RSMNAME From RSM"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISTRICT" And UCase(P_field) = "AREANO" Then
            SV_P_P_S1 = "Select AREANO, AREANAME From AREA"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "RSM" And UCase(P_field) = "DSMNO" Then
            SV_P_P_S1 = "Select DSMNO, DSMNAME From DSM"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "ASM" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE PCODE  = 30"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DSM" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE PCODE  = 30"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "RSM" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE PCODE  = 30"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "MSR" And UCase(P_field) = "ASMNO" Then
            SV_P_P_S1 = "Select ASMNO, ASMNAME From ASM"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "MSR" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "MEETING" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYPRODRATE" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODSTOCKOPENING" And UCase(P_field) = "GODOWNNAME" Then
            SV_P_P_S1 = "Select GODOWNNO,GODOWNNAME From [GODOWN]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODSTOCKOPENING" And UCase(P_field) = "SUPPCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "PARTYCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "PRODCODE" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "GROUPNAME" Then
            SV_P_P_S1 = "Select GroupName From [Group]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "COMPANYCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function

        ElseIf UCase(P_table) = "DISCOUNTSUPP" And UCase(P_field) = "PRODCODE" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNTSUPP" And UCase(P_field) = "GROUPNAME" Then
            SV_P_P_S1 = "Select GroupName From [Group]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNTSUPP" And UCase(P_field) = "COMPANYCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNTSUPP" And UCase(P_field) = "PARTYCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNTSUPP" And UCase(P_field) = "TAXPLAN" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTY" And UCase(P_field) = "STATE" Then
            SV_P_P_S1 = "Select StateNo, StateName From [STATE]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYPRODRATE" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYPRODRATE" And UCase(P_field) = "PNO1" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "BILLSERIES" And UCase(P_field) = "PRINTRECORDNAME" Then
            SV_P_P_S1 = "Select recordName From [distributionparameter]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCTDETAIL" And UCase(P_field) = "PNO1" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCTDETAIL" And UCase(P_field) = "GENERICNAME" Then
            SV_P_P_S1 = "Select compname From [comp]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODSTOCKOPENING" And UCase(P_field) = "PNO1" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODCOMPDETAIL" And UCase(P_field) = "PNO1" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODCOMPDETAIL" And UCase(P_field) = "GODOWNNAME" Then
            SV_P_P_S1 = "Select GODOWNNO,GODOWNNAME From [GODOWN]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODCOMPDETAIL" And UCase(P_field) = "SUPPCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAIL" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAIL" And UCase(P_field) = "SALETYPE" Then
            SV_P_P_S1 = "Select Sno,SaleType From [SaleType]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAIL" And UCase(P_field) = "BILLSERIES" Then
            SV_P_P_S1 = "Select SeriesName From [BillSeries]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "OPENINGBALANCE" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "OPENINGBALANCE" And UCase(P_field) = "SALESPERSONNO" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 30"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAILEXTRAADJ" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 11"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAILRATE" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAILRATE" And UCase(P_field) = "PRODUCT" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAILTAX" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 20"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYDETAILTAX" And UCase(P_field) = "PRODUCT" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PATTYCREDITDETAIL" And UCase(P_field) = "PCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY] WHERE ACCOUNTTYPE = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PATTYCREDITDETAIL" And UCase(P_field) = "SERIESNO" Then
            SV_P_P_S1 = "Select SerialNo, SeriesName From [BillSeries]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTYPRODRATE" And UCase(P_field) = "PNO1" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "PARTYCODE" Then
            SV_P_P_S1 = "Select PCODE, PNAME From [PARTY]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "PRODCODE" Then
            SV_P_P_S1 = "Select PNO1, PNAME From [PRODUCT]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "GROUPNAME" Then
            SV_P_P_S1 = "Select GroupName From [Group]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "DISCOUNT" And UCase(P_field) = "COMPANYCODE" Then
            SV_P_P_S1 = "Select CompNo, CompName From [Comp]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL2" And UCase(P_field) = "LEVEL1NO" Then
            SV_P_P_S1 = "Select SNo, SName From [PRODLEVEL1]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL3" And UCase(P_field) = "LEVEL2NO" Then
            SV_P_P_S1 = "Select SNo, SName From [PRODLEVEL2]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL4" And UCase(P_field) = "LEVEL3NO" Then
            SV_P_P_S1 = "Select SNo, SName From [PRODLEVEL3]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "GROUPACCOUNT" And UCase(P_field) = "GROUPUNDER" Then
            SV_P_P_S1 = "Select GroupAccNo, GroupName From [GroupAccount]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "PURCHASETAX" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "TINTAX" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 2"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "TOUTTAX" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "SALETAXRETAIL" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "SAMPLETAX" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "SALETAX" Then
            SV_P_P_S1 = "Select DISTINCT(TAXNAME) From [TAXPLAN] WHERE APPLICABLEFOR = 1"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "COMPDETAIL" Then
            SV_P_P_S1 = "Select DISTINCT(COMPNAME) From [COMP]"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "ACCOUNT" Then
            SV_P_P_S1 = "Select PNAME From [PARTY] WHERE ACCOUNTTYPE = 20"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "TAXPLANACCOUNT" Then
            SV_P_P_S1 = "Select PNAME From [PARTY] WHERE ACCOUNTTYPE IN (12,13)"
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "GROUPACCOUNT" And UCase(P_field) = "GROUPTYPE" Then
            ' Choice-list branches: SV_P_P_S1 holds the options shown and SV_P_P_S2 a list with
            ' the same number of entries; here the two lists are identical.
            SV_P_P_S1 = "A,L"
            SV_P_P_S2 = "A,L"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "GROUPACCOUNT" And UCase(P_field) = "ACCOUNTBOOK" Then
            SV_P_P_S1 = "B,P"
            SV_P_P_S2 = "B,P"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTY" And UCase(P_field) = "STATUS" Then
            SV_P_P_S1 = "CONTINUE,DISCONTINUE"
            SV_P_P_S2 = "CONTINUE,DISCONTINUE"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "PARTY" And UCase(P_field) = "BILLINGON" Then
            SV_P_P_S1 = "SALERATE,PURCHASERATE,TRADERATE,INSTRATE,MRP,NETRATE,MSRRATE"
            SV_P_P_S2 = "SALERATE,PURCHASERATE,TRADERATE,INSTRATE,MRP,NETRATE,MSRRATE"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "APPLICABLEFOR" Then
            ' Here the two lists differ: SALE and PURCHASE are given with 1 and 2 in the same
            ' positions.
            SV_P_P_S1 = "SALE,PURCHASE"
            SV_P_P_S2 = "1,2"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "TAXSUR" Then
            SV_P_P_S1 = "TAX,SURCHARE"
            SV_P_P_S2 = "1,3"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "AFTERBEFORE" Then
            SV_P_P_S1 = "AFTER,BEFORE"
            SV_P_P_S2 = "1,2"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "REIMBURSABLE" Then
            SV_P_P_S1 = "TAXABLE,TAXPAID,VAT 2ND POINT"
            SV_P_P_S2 = "0,-1,1"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "TAXONRATE" Then
            SV_P_P_S1 = "SALERATE,MRP,MRPINC"
            SV_P_P_S2 = "1,2,3"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "CALCULATIONON" Then
            SV_P_P_S1 = "SUBTOTAL,BASE TOTAL"
            SV_P_P_S2 = "1,2"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        ElseIf UCase(P_table) = "OPENINGBALANCE" And UCase(P_field) = "TYPE" Then
            SV_P_P_S1 = "CREDIT,DISTRIBUTION,PURCHASE"
            SV_P_P_S2 = "CREDIT,DISTRIBUTION,PURCHASE"
            SV_gCBO = True
            SV_gIsLink = True
            SV_CheckLink = True
            Exit Function
        Else
            ' No lookup source, so SV_EditCellData uses its plain editor for this field.
            SV_gIsLink = False
            SV_CheckLink = False
            Exit Function
        End If
        Exit Function
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Reports whether a Group table's GROUPNAME value is still used by any Product row, so that
    ''' SV_EditCellData can refuse to rename it. Only the GROUP and GROUPNAME pair is checked; every
    ''' other pair returns False without a query. The value is trimmed, upper-cased and passed as a
    ''' parameter to a query on pms.G_Con, and any matching row returns True. Errors raise no
    ''' message because of On Error Resume Next.
    ''' </summary>
    Function SV_CheckForGroupName(ByVal P_table As String, ByVal P_field As String, ByRef P_val As String) As Boolean
        On Error Resume Next
        Dim P_SQLStr As String = String.Empty
        Dim P_RS As New ADODB.Recordset
        Dim P_Cmd As New ADODB.Command
        Dim P_Value As String
        SV_CheckForGroupName = False
        If UCase(P_table) = "GROUP" And UCase(P_field) = "GROUPNAME" Then
            P_Value = LTrim(RTrim(UCase(P_val)))
            P_SQLStr = "Select GroupName From Product Where GroupName = ?"
            P_Cmd.ActiveConnection = pms.G_Con
            P_Cmd.CommandText = P_SQLStr
            ' The parameter size is the value's length but at least 1, so an empty group name
            ' still gets a positive size; ABC gets size 3.
            P_Cmd.Parameters.Append(P_Cmd.CreateParameter("GroupName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(P_Value)), P_Value))
            ' A static cursor makes RecordCount report the real row count instead of -1, and the
            ' test below depends on that.
            P_RS.Open(P_Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If P_RS.RecordCount > 0 Then
                SV_CheckForGroupName = True
                Exit Function
            End If
        End If
        SV_CheckForGroupName = False
        P_RS = Nothing
        P_SQLStr = Nothing
    End Function

    ''' <summary>
    ''' Lists the table and key-column pairs that SV_EditCellData refuses to edit. Names are
    ''' compared in upper case, and any other pair returns False. To protect another key column, add
    ''' its table and field here.
    ''' </summary>
    Function SV_CheckForPrimary(ByVal P_table As String, ByVal P_field As String) As Boolean
        On Error GoTo Err_Handler
        SV_CheckForPrimary = False
        If UCase(P_table) = "AREA" And UCase(P_field) = "AREANO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "ASM" And UCase(P_field) = "ASMNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "BILLSERIES" And UCase(P_field) = "SERIESNAME" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "COMP" And UCase(P_field) = "COMPNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "DISTRICT" And UCase(P_field) = "DISTRICTNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "DSM" And UCase(P_field) = "DSMNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "GODOWN" And UCase(P_field) = "GODOWNNAME" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "GROUP" And UCase(P_field) = "GNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "GROUPACCOUNT" And UCase(P_field) = "GROUPACCNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "MEETING" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "MSR" And UCase(P_field) = "MSRNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PARTY" And UCase(P_field) = "PCODE" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL1" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL2" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL3" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PRODLEVEL4" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PRODUCT" And UCase(P_field) = "PNO1" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "PURCHASEPLAN" And UCase(P_field) = "NAME" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "RSM" And UCase(P_field) = "RSMNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "SALETYPE" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "STATE" And UCase(P_field) = "STATENO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "TAXPLAN" And UCase(P_field) = "TAXNAME" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "UNIT" And UCase(P_field) = "UNITNO" Then
            SV_CheckForPrimary = True
            Exit Function
        ElseIf UCase(P_table) = "VCHTYPE" And UCase(P_field) = "SNO" Then
            SV_CheckForPrimary = True
            Exit Function
        Else
            SV_CheckForPrimary = False
            Exit Function
        End If
        Exit Function
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Reports whether a godown number already exists. Only the GODOWN and GODOWNNO pair is
    ''' queried, and other pairs return False. P_val is an Integer, so the Val result passed by
    ''' SV_SetCellData is converted on the way in; 7.6 arrives as 8. The number is written into the
    ''' SQL text and compared with Val of the stored GodownNo, and the static cursor lets
    ''' RecordCount count the matches.
    ''' </summary>
    Function SV_CheckDuplicateNo(ByVal P_table As String, ByVal P_field As String, ByRef P_val As Integer) As Boolean
        On Error GoTo Err_Handler
        Dim P_SQLStr As String = String.Empty
        Dim P_RS As New ADODB.Recordset
        SV_CheckDuplicateNo = False
        If UCase(P_table) = "GODOWN" And UCase(P_field) = "GODOWNNO" Then
            P_SQLStr = "Select GodownNo From Godown Where Val(GodownNo) = '" & LTrim(RTrim(UCase(P_val))) & "'"
            P_RS.Open(P_SQLStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Any matching row means the number is already taken, and SV_SetCellData then refuses
            ' the edit.
            If P_RS.RecordCount > 0 Then
                SV_CheckDuplicateNo = True
                Exit Function
            End If
            SV_CheckDuplicateNo = False
            P_RS = Nothing
            P_SQLStr = Nothing
        End If
        Exit Function
Err_Handler:
Err_Handler_Resume:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
End Module
