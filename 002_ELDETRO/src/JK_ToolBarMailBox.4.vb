' Turns the rows of a DataGridView into fixed-width text lines, stores them in the GridData table
' over the pms.G_Con connection, and exports a Crystal report built on that table and the company
' table as a mail attachment file. The single method works in three passes. It first splits the
' grid's printable columns into page-width groups. For each group it then writes one record per
' grid row, holding a padded header line and a padded data line. Finally it binds both recordsets
' to the report tables in order and exports to Excel or PDF. It reads attachment and ReportTitlejk
' and sets ufile and attFileName, all of which are declared outside this method.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports System.IO
Imports ADOX
Imports System.Data.OleDb
Imports System.CodeDom
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' P_Tgt is the grid to print and P_RptName is a report file relative to the startup folder.
    ''' The five header and footer flags are stored as True when nonzero. P_Font scales the column
    ''' widths, 0 meaning size 8. P_Orientation 2 gives landscape with wider pages and longer rules,
    ''' 1 gives portrait with an 80-dash rule, and any other value gives portrait with a 50-dash
    ''' rule.
    ''' </summary>
    Private Sub JK_FormattedGridPrintPreviewOnDgv(ByVal P_RptName As String, ByVal P_Tgt As DataGridView, ByVal P_ReportTitle As String, Optional ByVal P_CompanyHeader As Long = 0, Optional ByVal P_ReportHeader As Long = 0, Optional ByVal P_PageFooter As Long = 0, Optional ByVal P_NoofPages As Long = 0, Optional ByVal P_ReportDateTime As Long = 0, Optional ByVal P_ReportDatetimeLocation As String = "", Optional ByVal P_Font As Long = 0, Optional ByVal P_Orientation As Long = 0)
        ' With Resume Next, any failing statement is skipped and the method carries on with the
        ' next one, so a failure part way through still reaches the export with whatever records
        ' were written. An empty grid is one such case, because row 0 is read below.
        On Error GoTo ErrGrd
        Dim JK_PpSize, JK_ColAdjustTw, JK_RecCount As Object
        Dim JK_RowStart, JK_RowEnd As Object
        Dim JK_ColStart, JK_ColEnd As Object
        Dim JK_RowCounter As Integer
        Dim JK_ColCounter As Object
        Dim JK_NewCol As Object
        Dim JK_ColWidth, JK_RowWidth, JK_TotalColWidth, JK_AccumColWidth As Object
        Dim JK_ColAdjustOne As Object
        Dim JK_StNewCol As Integer
        Dim JK_GroupStart As Object
        Dim JK_TempNewCol As Integer
        Dim JK_HeadPart As Object
        Dim JK_ColContent1 As Object
        Dim JK_HeaderContent As String
        Dim JK_DataContent As Object
        Dim JK_DataRows() As String
        Dim JK_ColContent As Object
        Dim JK_ColRange As Object
        Dim JK_CurCol As Integer
        Dim JK_StrHead, JK_Strdata, JK_ImgFlag As Object
        Dim JK_MagentaHead, JK_MagentaFlag As Object
        Dim JkC As Object
        Dim i As Integer
        Dim ColStr As String
        Dim JK_SpcLength, JK_LenContent As Integer
        Dim TempContent As String
        Dim JK_IntCurCol As String

        Dim Mrs As New ADODB.Recordset
        Dim MrsSpare As New ADODB.Recordset

        ' Clears the previous run's rows first, so GridData only holds this call's lines. A delete
        ' returns no rows, so the recordset is closed only if it actually opened (State 1).
        Mrs.Open("Delete * From GridData", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified) : If Mrs.State = 1 Then Mrs.Close()
        ' Reopened on the same table so records can be added with AddNew and Update below.
        Mrs.Open("Select * From GridData", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)


        Dim JK_AdjRsize As Long
        ' Extra pixels added to every column width for larger fonts. For example, font 10 gives
        ' (10-8)*100 = 200 and font 14 gives (14-8)*120 = 720, while font 8 or less adds nothing.
        If P_Font > 8 Then
            If P_Font > 12 Then
                JK_AdjRsize = (P_Font - 8) * 120
            Else
                JK_AdjRsize = (P_Font - 8) * 100
            End If
        Else
            JK_AdjRsize = 0

        End If


        ' Font size used to turn pixel widths into page units in the grouping pass.
        If P_Font = 0 Then
            JK_PpSize = 8
        Else
            JK_PpSize = P_Font
        End If

        ' Page width in those units, 120 for portrait and 210 for landscape. Columns are grouped
        ' until their summed units reach this value.
        JK_ColAdjustTw = 120
        If P_Orientation = 2 Then
            JK_ColAdjustTw = 210
        End If

        ''Removed to get actual column adjustment
        JK_ColAdjustOne = ((Val(JK_ColAdjustTw) * 1000) / Val(JK_PpSize))
        JK_ColAdjustOne = Fix(Val(JK_ColAdjustOne))

        ' The names are swapped: the Col variables hold the grid's row range and the Row variables
        ' hold its column range. Since all start at 0, both ranges always cover the whole grid.
        JK_ColStart = 0 : JK_ColEnd = 0 : JK_RowStart = 0 : JK_RowEnd = 0 : JK_ImgFlag = 0
        If Val(JK_ColStart) = Val(JK_ColEnd) Then
            JK_ColStart = 0
            JK_ColEnd = P_Tgt.RowCount - 1
        End If
        If Val(JK_RowStart) = Val(JK_RowEnd) Then
            JK_RowStart = 0
            JK_RowEnd = P_Tgt.ColumnCount - 1
        End If
        ' Chooses which columns print. If any row-0 cell is red, mode 5 keeps only the red-marked
        ' columns. Otherwise, if any column is hidden, mode 6 keeps only the visible columns.
        ' Otherwise mode 0 keeps them all. In every mode, frozen columns are always kept.
        For JK_StNewCol = JK_RowStart To JK_RowEnd
            If (P_Tgt.Item(JK_StNewCol, 0).Style.BackColor = Color.Red) Then
                JK_ImgFlag = 5

                Exit For
            End If
        Next

        If JK_ImgFlag = 0 Then
            For JK_StNewCol = JK_RowStart To JK_RowEnd
                If P_Tgt.Columns(JK_StNewCol).Visible = False Then JK_ImgFlag = 6 : Exit For

            Next
        End If
        JK_NewCol = 0
        ' Splits the kept columns into page groups written as "start-end" ranges. For example, at
        ' font 8 in portrait, twelve columns of 1120 pixels are 10 units each and exactly fill 120
        ' units, so they form the group "0-11".
        For JK_TempNewCol = JK_RowStart To JK_RowEnd
            If (JK_ImgFlag = 0) Or (P_Tgt.Item(JK_TempNewCol, 0).Style.BackColor = Color.Red) Or (P_Tgt.Columns(JK_TempNewCol).Visible = True And JK_ImgFlag = 6) Or JK_TempNewCol <= P_Tgt.Columns().GetColumnCount(DataGridViewElementStates.Frozen) - 1 Then

                JK_ColWidth = P_Tgt.Columns(JK_TempNewCol).Width + JK_AdjRsize
                ' A width of -1 or less is treated as 1000 pixels.
                If JK_ColWidth <= -1 Then ''''Access hidden column
                    JK_ColWidth = 1000

                End If

                ' Pixels to units: width plus the font adjustment, divided by font*14 and
                ' truncated. For example, 560 pixels at font 10 gives (560+200)/140 = 5.43, which
                ' becomes 5.
                JK_ColWidth = JK_ColWidth / (JK_PpSize * 14)
                JK_ColWidth = Fix(Val(JK_ColWidth))
                JK_RowWidth = JK_RowWidth + Val(JK_ColWidth)

                ' Reaching the page width exactly closes the group including this column, and the
                ' next group starts at the following column.
                If Val(JK_RowWidth) = Val(JK_ColAdjustTw) Then

                    JK_ColCounter = JK_TempNewCol
                    JK_ColContent1 = Val(JK_GroupStart) & "-" & Val(JK_ColCounter)
                    JK_GroupStart = JK_TempNewCol + 1
                    JK_RowWidth = 0
                    JK_NewCol = 0
                    If JK_DataContent = "" Then
                        JK_DataContent = JK_ColContent1
                    Else
                        JK_DataContent = JK_DataContent & "," & JK_ColContent1
                    End If
                Else
                    ' Passing the page width closes the group at the previous column, and this
                    ' column becomes the start of the next group. The running total starts again
                    ' from zero.
                    If Val(JK_RowWidth) > Val(JK_ColAdjustTw) Then
                        JK_ColCounter = JK_TempNewCol - 1
                        JK_ColContent1 = Val(JK_GroupStart) & "-" & Val(JK_ColCounter)
                        JK_GroupStart = JK_TempNewCol
                        JK_RowWidth = 0
                        JK_NewCol = 0
                        If JK_DataContent = "" Then
                            JK_DataContent = JK_ColContent1
                        Else
                            JK_DataContent = JK_DataContent & "," & JK_ColContent1
                        End If
                    End If
                End If
            End If
            JK_NewCol = JK_NewCol + 1

        Next
        ' After the loop the counter is one past the last column, so this closes the final group
        ' at the last column.
        JK_ColCounter = JK_TempNewCol - 1
        JK_ColContent1 = Val(JK_GroupStart) & "-" & Val(JK_ColCounter)
        JK_RowWidth = 0
        JK_NewCol = 0
        If JK_DataContent = "" Then
            JK_DataContent = JK_ColContent1
        Else
            JK_DataContent = JK_DataContent & "," & JK_ColContent1
        End If
        ' JK_DataContent now holds ranges such as "0-11,12-20". Each range yields one header
        ' string and one set of row records.
        JK_ColContent = Split(JK_DataContent, ",")
        For JkC = LBound(JK_ColContent) To UBound(JK_ColContent)

            JK_ColRange = Split(JK_ColContent(JkC), "-")
            JK_RowStart = Val(JK_ColRange(0))
            JK_RowEnd = Val(JK_ColRange(1))
            JK_StrHead = ""
            JK_Strdata = ""
            JK_IntCurCol = ""
            For JK_StNewCol = JK_RowStart To JK_RowEnd
                If ((JK_ImgFlag = 0) Or (P_Tgt.Item(JK_StNewCol, 0).Style.BackColor = Color.Red) Or (P_Tgt.Columns(JK_StNewCol).Visible = True And JK_ImgFlag = 6) Or JK_StNewCol <= P_Tgt.Columns().GetColumnCount(DataGridViewElementStates.Frozen) - 1) Then

                    JK_ColWidth = JK_AdjRsize + P_Tgt.Columns(JK_StNewCol).Width
                    If JK_ColWidth <= -1 Then
                        JK_ColWidth = 1000
                    End If

                    ' Character width of a slot is the adjusted pixel width divided by 10, rounded
                    ' by CInt. For example, 100 pixels becomes 10 characters. Halves round to
                    ' even, so 125 pixels becomes 12.
                    JK_ColWidth = CInt(JK_ColWidth / 10)
                    JK_ColWidth = CInt(Val(JK_ColWidth))

                    JK_HeaderContent = ""
                    JK_HeaderContent = LTrim(RTrim(P_Tgt.Columns(JK_StNewCol).HeaderText))
                    JK_LenContent = Len(Trim(JK_HeaderContent))
                    ' Every slot is padded or cut to exactly the slot width. Right-aligned text
                    ' gets leading spaces plus one trailing space, so "Qty" in 10 becomes 6
                    ' spaces, "Qty" and a space. Left-aligned text is padded on the right. Text
                    ' that does not fit is cut with a one-space margin.
                    If P_Tgt.Columns(JK_StNewCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then

                        If JK_LenContent >= JK_ColWidth Then
                            TempContent = Space(1) & Strings.Left(JK_HeaderContent, JK_ColWidth - 2) & Space(1)
                        Else
                            TempContent = Space((JK_ColWidth - JK_LenContent) - 1) & JK_HeaderContent & Space(1)
                        End If
                    Else
                        If JK_LenContent >= JK_ColWidth Then
                            TempContent = Strings.Left(JK_HeaderContent, (JK_ColWidth - 1)) & Space(1)
                        Else
                            TempContent = JK_HeaderContent & Space(JK_ColWidth - JK_LenContent)
                        End If
                    End If
                    If JK_StrHead = "" Then
                        JK_StrHead = TempContent
                    Else
                        JK_StrHead = JK_StrHead & TempContent
                    End If

                    ' Records the kept column indexes of this group so the row loop below can
                    ' visit only them.
                    If JK_IntCurCol = "" Then
                        JK_IntCurCol = JK_StNewCol.ToString
                    Else
                        JK_IntCurCol = JK_IntCurCol & "," & JK_StNewCol.ToString
                    End If
                End If
            Next
            ' A group with no kept columns ends the group loop. One example is the empty "12-11"
            ' range left when the previous group closed exactly at the last column.
            If JK_IntCurCol = "" Then Exit For

            ' Adds one record per grid row for this group. With three groups and 50 rows, GridData
            ' gets 150 records.
            For JK_RowCounter = JK_ColStart To JK_ColEnd
                Mrs.AddNew()
                JK_SpcLength = 0
                ' A blue first cell marks a separator row, printed as a dash rule instead of cell
                ' text.
                If P_Tgt(0, JK_RowCounter).Style.BackColor = Color.Blue Then

                    If P_Orientation = 1 Then
                        ColStr = New String("-", 80)
                    Else
                        If P_Orientation = 2 Then
                            ColStr = New String("-", 120)
                        Else
                            ColStr = New String("-", 50)
                        End If

                    End If
                    If JK_Strdata = "" Then
                        JK_Strdata = ColStr
                    Else
                        JK_Strdata = JK_Strdata & "<BR>" & ColStr
                    End If
                Else

                    JK_ColContent1 = ""
                    JK_MagentaFlag = 0
                    JK_MagentaHead = ""
                    JK_SpcLength = 0
                    ' Builds the row's line by concatenating one fixed-width slot per kept column,
                    ' in column order.
                    JK_DataRows = Split(JK_IntCurCol, ",")
                    For i = LBound(JK_DataRows) To UBound(JK_DataRows)
                        JK_CurCol = Val(JK_DataRows(i))
                        JK_ColWidth = JK_AdjRsize + P_Tgt.Columns(JK_CurCol).Width

                        If JK_ColWidth <= -1 Then ''''Access hidden column
                            JK_ColWidth = 1000
                        End If

                        JK_ColWidth = CInt(JK_ColWidth / 10)
                        JK_ColWidth = CInt(Val(JK_ColWidth))

                        ' Yellow cells use the same padding as the header and are wrapped in bold
                        ' tags.
                        If P_Tgt.Item(JK_CurCol, JK_RowCounter).Style.BackColor = Color.Yellow Then

                            If JK_ImgFlag >= 0 Then
                                JK_HeaderContent = ""
                                JK_HeaderContent = LTrim(RTrim(P_Tgt.Item(JK_CurCol, JK_RowCounter).Value))
                                JK_LenContent = Len(Trim(JK_HeaderContent))
                                If P_Tgt.Columns(JK_CurCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                                    If JK_LenContent >= JK_ColWidth Then
                                        JK_DataContent = RG_FillSpace(1) & Strings.Left(JK_HeaderContent, JK_ColWidth - 2) & RG_FillSpace(1)
                                    Else
                                        JK_DataContent = RG_FillSpace((JK_ColWidth - JK_LenContent) - 1) & JK_HeaderContent & RG_FillSpace(1)
                                    End If
                                Else
                                    If JK_LenContent >= JK_ColWidth Then
                                        JK_DataContent = Strings.Left(JK_HeaderContent, (JK_ColWidth - 1)) & RG_FillSpace(1)
                                    Else
                                        JK_DataContent = JK_HeaderContent & RG_FillSpace(JK_ColWidth - JK_LenContent)
                                    End If
                                End If

                                ' The <b>, <BR> and &nbsp; markup is stored as plain text in
                                ' Griddata and only formats if the report field renders HTML.
                                JK_DataContent = "<b>" & JK_DataContent & "</b>"
                                If JK_ColContent1 = "" Then
                                    JK_ColContent1 = JK_DataContent
                                Else
                                    JK_ColContent1 = JK_ColContent1 & JK_DataContent
                                End If
                                JK_SpcLength = JK_ColWidth
                            Else
                                If (((JK_ImgFlag <> 0) And (P_Tgt.Item(JK_CurCol, 0).Style.BackColor = Color.Red)) Or (P_Tgt.Columns(JK_CurCol).Visible = True And JK_ImgFlag = 6) Or JK_CurCol <= P_Tgt.Columns().GetColumnCount(DataGridViewElementStates.Frozen)) Then

                                    JK_HeaderContent = ""
                                    JK_HeaderContent = LTrim(RTrim(P_Tgt.Item(JK_CurCol, JK_RowCounter).Value))
                                    JK_LenContent = Len(Trim(JK_HeaderContent))
                                    If P_Tgt.Columns(JK_CurCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                                        If JK_LenContent >= JK_ColWidth Then
                                            JK_DataContent = RG_FillSpace(1) & Strings.Left(JK_HeaderContent, JK_ColWidth - 2) & RG_FillSpace(1)
                                        Else
                                            ' &nbsp; keeps padding that HTML would collapse.
                                            ' StrDup repeats a single character, so "&" is
                                            ' repeated and then expanded, e.g. width 10, length 4:
                                            ' 5 &nbsp; + text + 1 space.
                                            JK_DataContent = StrDup(JK_ColWidth - JK_LenContent - 1, "&").Replace("&", "&nbsp;") & JK_HeaderContent & RG_FillSpace(1)
                                        End If
                                    Else
                                        If JK_LenContent >= JK_ColWidth Then
                                            JK_DataContent = Strings.Left(JK_HeaderContent, (JK_ColWidth - 1)) & RG_FillSpace(1)
                                        Else
                                            JK_DataContent = JK_HeaderContent & StrDup(JK_ColWidth - JK_LenContent, "&").Replace("&", "&nbsp;")
                                        End If
                                    End If
                                    JK_DataContent = "<b>" & JK_DataContent & "</b>"
                                    If JK_ColContent1 = "" Then
                                        JK_ColContent1 = JK_DataContent
                                    Else
                                        JK_ColContent1 = JK_ColContent1 & JK_DataContent
                                    End If
                                    JK_SpcLength = JK_ColWidth
                                End If
                            End If
                        Else
                            ' Plain cells keep column alignment. Their padding uses &nbsp; so the
                            ' width survives HTML rendering.
                            If ((JK_ImgFlag = 0) Or (P_Tgt.Item(JK_CurCol, 0).Style.BackColor = Color.Red) Or (P_Tgt.Columns(JK_CurCol).Visible = True And JK_ImgFlag = 6) Or (JK_CurCol <= P_Tgt.Columns().GetColumnCount(DataGridViewElementStates.Frozen) - 1)) Then
                                JK_HeaderContent = ""
                                JK_HeaderContent = LTrim(RTrim(P_Tgt.Item(JK_CurCol, JK_RowCounter).Value))
                                ' Each pair of spaces becomes one in a single pass, so four spaces
                                ' shrink to two. This keeps the cell text closer to its slot
                                ' width.
                                If InStr(JK_HeaderContent, Space(2), vbBinaryCompare) > 0 Then
                                    JK_HeaderContent = Replace(JK_HeaderContent, Space(2), Space(1))
                                End If

                                JK_LenContent = Len(Trim(JK_HeaderContent))
                                If P_Tgt.Columns(JK_CurCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                                    If JK_LenContent >= JK_ColWidth Then
                                        JK_DataContent = RG_FillSpace(1) & Strings.Left(JK_HeaderContent, JK_ColWidth - 2) & RG_FillSpace(1)
                                    Else
                                        JK_DataContent = StrDup(JK_ColWidth - JK_LenContent - 1, "&").Replace("&", "&nbsp;") & JK_HeaderContent & RG_FillSpace(1)
                                    End If
                                Else
                                    If JK_LenContent >= JK_ColWidth Then
                                        JK_DataContent = Strings.Left(JK_HeaderContent, (JK_ColWidth - 1)) & RG_FillSpace(1)
                                    Else
                                        JK_DataContent = JK_HeaderContent & StrDup(JK_ColWidth - JK_LenContent, "&").Replace("&", "&nbsp;")
                                    End If

                                End If
                                If JK_ColContent1 = "" Then
                                    JK_ColContent1 = JK_DataContent
                                Else
                                    JK_ColContent1 = JK_ColContent1 & JK_DataContent
                                End If
                                JK_SpcLength = JK_ColWidth
                            Else
                                ' A magenta-marked column fills a second line for the row, using
                                ' the width of the slot written just before it.
                                If P_Tgt.Item(JK_CurCol, 0).Style.BackColor = Color.Magenta Then

                                    If JK_ImgFlag > 0 Then
                                        JK_TotalColWidth = JK_SpcLength
                                        JK_HeaderContent = ""

                                        JK_HeaderContent = LTrim(RTrim(P_Tgt.Item(JK_CurCol, JK_RowCounter).Value))
                                        JK_LenContent = Len(Trim(JK_HeaderContent))
                                        If JK_LenContent > JK_TotalColWidth Then
                                            JK_DataContent = Strings.Left(JK_HeaderContent, (JK_TotalColWidth - 1)) & RG_FillSpace(1)

                                        Else
                                            JK_DataContent = JK_HeaderContent & RG_FillSpace(JK_TotalColWidth - JK_LenContent)


                                        End If
                                        If JK_MagentaHead = "" Then
                                            JK_MagentaHead = JK_DataContent
                                        Else
                                            ' The slot just added is cut off and replaced, e.g.
                                            ' line length 30 and slot 10 keep 20 characters and
                                            ' append the new text. Len counts markup too, and each
                                            ' &nbsp; counts as 6.
                                            JK_AccumColWidth = Len(JK_MagentaHead)


                                            JK_RecCount = (JK_AccumColWidth - JK_TotalColWidth)
                                            JK_HeadPart = Strings.Left(JK_MagentaHead, JK_RecCount)

                                            JK_MagentaHead = JK_HeadPart & JK_DataContent

                                        End If
                                        JK_MagentaFlag = 5
                                    End If
                                End If
                            End If

                            ' Under red-column selection, each red column adds a blank slot of its
                            ' width to the second line, keeping it aligned with the first.
                            If JK_ImgFlag > 0 And (P_Tgt.Item(JK_CurCol, 0).Style.BackColor = Color.Red) Then
                                If JK_MagentaHead = "" Then
                                    JK_MagentaHead = StrDup(JK_ColWidth, "&").Replace("&", "&nbsp;")
                                Else
                                    JK_MagentaHead = JK_MagentaHead & StrDup(JK_ColWidth, "&").Replace("&", "&nbsp;")
                                End If
                            End If
                        End If
                    Next
                    ' Joins the row's line onto any earlier text with a <BR> break.
                    If JK_Strdata = "" Then
                        JK_Strdata = JK_ColContent1
                    Else
                        JK_Strdata = JK_Strdata & "<BR>" & JK_ColContent1
                    End If
                    ' The second line is emitted only once a magenta cell has filled it.
                    If Val(JK_MagentaFlag) > 0 And JK_ImgFlag > 0 Then
                        If JK_Strdata = "" Then
                            JK_Strdata = JK_MagentaHead
                        Else
                            JK_Strdata = JK_Strdata & "<BR>" & JK_MagentaHead
                        End If
                    End If
                End If
                ''Adding record
                Mrs.Fields("Sno").Value = Val(JK_RowCounter)
                ' Sno holds the grid row index, so the same numbers repeat in each group. Header
                ' holds the same group header on every record of the group.
                Mrs.Fields("Griddata").Value = JK_Strdata
                Mrs.Fields("Header").Value = JK_StrHead
                ' Each display flag is stored per record as a boolean.
                If P_CompanyHeader = 0 Then
                    Mrs.Fields("CompanyHeader").Value = False
                Else
                    Mrs.Fields("CompanyHeader").Value = True
                End If
                If P_ReportHeader = 0 Then
                    Mrs.Fields("ReportHeader").Value = False
                Else
                    Mrs.Fields("ReportHeader").Value = True
                End If
                If P_PageFooter = 0 Then
                    Mrs.Fields("PageFooter").Value = False
                Else
                    Mrs.Fields("PageFooter").Value = True
                End If
                If P_NoofPages = 0 Then
                    Mrs.Fields("Noofpages").Value = False
                Else
                    Mrs.Fields("Noofpages").Value = True
                End If
                If P_ReportDateTime = 0 Then
                    Mrs.Fields("Reportdatetime").Value = False
                Else
                    Mrs.Fields("Reportdatetime").Value = True
                End If
                ' The location field is written only when a non-blank value is given.
                If Not LTrim(RTrim(P_ReportDatetimeLocation)) = "" Then
                    Mrs.Fields("ReportdatetimeLocation").Value = P_ReportDatetimeLocation
                End If
                ' Cleared so that each record holds only its own row's text.
                JK_Strdata = ""
                Mrs.Update()
            Next

        Next

        Dim strSQL As String = String.Empty
        Dim strSQL2 As String = String.Empty
        strSQL = "Select * From GridData"
        strSQL2 = "SELECT * FROM company"

        Dim crypt As String = ""
        ' The two queries are joined with "::" and split back apart, giving one recordset per
        ' query: index 0 for GridData and index 1 for company.
        crypt = strSQL + "::" + strSQL2
        Dim varAry() As String

        Dim varUBound As Integer
        varAry = Split(crypt, "::", , vbBinaryCompare)
        varUBound = UBound(varAry)
        Dim rs2(varUBound) As ADODB.Recordset
        For i = LBound(varAry) To UBound(varAry)
            rs2(i) = New ADODB.Recordset
            rs2(i).Open(varAry(i), pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Next i
        Dim ReportPath As String = Application.StartupPath & "\" & P_RptName
        Dim rd As ReportDocument = New ReportDocument()
        rd.FileName = ReportPath
        Call ApplyCrystalExportHeader(rd, P_ReportTitle, "Text6")
        ' Report tables are bound by position, so the report's first table takes GridData and its
        ' second takes company.
        For intCnt As Integer = 0 To rd.Database.Tables.Count - 1
            rd.Database.Tables(intCnt).SetDataSource(rs2(intCnt))
        Next
        rd.VerifyDatabase()
        rd.Refresh()
        If P_Orientation = 2 Then
            rd.PrintOptions.PaperOrientation = PaperOrientation.Landscape
        Else
            rd.PrintOptions.PaperOrientation = PaperOrientation.Portrait
        End If
        ' The export folder under the application directory is created when it is missing.
        ufile = My.Application.Info.DirectoryPath & "\OPERATION\MAILDOC\RPTMAILDOC"
        If (Directory.Exists(ufile)) Then
        Else
            Directory.CreateDirectory(ufile)
        End If
        ' attachment 2 exports Excel and any other value exports PDF. The file name comes from the
        ' title with "||" removed, "&&" turned into "&" and spaces turned into underscores. For
        ' example, "Stock List||" becomes "Stock_List.xls".
        If (attachment = 2) Then
            attFileName = ReportTitlejk.Replace("||", "").Replace("&&", "&").Replace(" ", "_").Trim() & ".xls"

            ufile = ufile & "\" & attFileName
            rd.ExportToDisk(ExportFormatType.Excel, ufile)
            Call NormalizeExportedExcelFile(ufile, ReportTitlejk)


        Else
            attFileName = ReportTitlejk.Replace("||", "").Replace("&&", "&").Replace(" ", "_").Trim() & ".pdf"


            ufile = ufile & "\" & attFileName
            rd.ExportToDisk(ExportFormatType.PortableDocFormat, ufile)


        End If
        ' Leaves attFileName as a path relative to the MAILDOC folder, for example
        ' "RPTMAILDOC\Stock_List.pdf".
        If (attFileName <> "") Then attFileName = "RPTMAILDOC\" & attFileName

        ' Closes the query recordsets once the export is written.
        For intCnt As Integer = LBound(rs2) To UBound(rs2)
            rs2(intCnt).Close()
        Next
        Exit Sub
ErrGrd:
        Resume Next
    End Sub
End Class
