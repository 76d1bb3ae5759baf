' Exports the rows and columns selected in a flex grid, or the whole grid, as an Excel or PDF file
' through a Crystal report, then opens the file. The grid's columns are first split into ranges
' that each fit one page width, by adding up each column's width in characters. Each selected row
' is then written to the GridData table once per range, with every cell padded to a fixed
' character width and the lines joined by "<BR>". Cell back colours steer the output: red in row 1
' marks the columns to keep, a blue row becomes a dashed separator and yellow cells are set in
' bold. GridData is emptied at the start, so each call replaces the rows of the previous export.
Imports System.Math
Imports ADODB
Imports System.IO
Imports MSHierarchicalFlexGridLib.MSHFlexGrid
Imports MSHierarchicalFlexGridLib

Partial Module modexcel
    Public Sub JK_ExportToPDF(ByVal P_RptName As String, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_ReportTitle As String, Optional ByVal P_CompanyHeader As Long = 0, Optional ByVal P_ReportHeader As Long = 0, Optional ByVal P_PageFooter As Long = 0, Optional ByVal P_NoofPages As Long = 0, Optional ByVal P_ReportDateTime As Long = 0, Optional ByVal P_ReportDatetimeLocation As String = "", Optional ByVal P_Font As Long = 0, Optional ByVal P_Orientation As Long = 0, Optional ByVal FileType As Short = 0)
        ' Errors show their description and then Resume Next, so the method carries on with the
        ' next statement; a failed field write still lets later rows, the export and the file
        ' launch run.
        On Error GoTo PROC_ERR
        'P_Font:  8,10,12,14,16
        'P_Orientation:  1 Portrait,2 Landscape
        If P_Tgt.Cols = 0 Then
            MsgBox("Please Open Report First !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
            Exit Sub
        End If
        Dim RSet As New Recordset
        Dim RSet1 As New Recordset
        Dim I As Integer
        Dim mCol As Object
        Dim PrevRow As Object, PrevCol As Object
        Dim CritCol As Object
        Dim SearchCol As Integer
        Dim SearchColWd As Object
        Dim ColWd As Object
        Dim ColWdA As Integer
        Dim ColWdB As Object
        Dim SearchColWdA As Object
        Dim CurColWd As Object
        Dim VwdA As Object
        Dim VwA As Object
        Dim StoreCol As Object
        Dim StoreColLst As Object
        Dim Strl As Object
        Dim Vwd As Object
        Dim Vw As Object
        Dim Cnt As Object
        Dim mRow1 As Object, mRowSel As Object
        Dim mCol1 As Object, mColSel As Object
        Dim AllColFlg As Object
        Dim SearchColBackClr As Object
        Dim Y As Object
        Dim HdrString As Object
        Dim DG As String = String.Empty
        Dim DCol As Object
        Dim ColNo As Object
        Dim SubHD As Object
        Dim SubHdr As Object
        Dim HdrClr As Object
        Dim CurColWdB As Long
        Dim HdrVal As Object
        Dim HdrLen As Integer
        Dim ii As Integer
        Dim Z As Integer
        Dim ValA() As String
        Dim DGClr As Object, StgClr As Object
        Dim V1 As Object, V2 As Object, temp1 As Object
        Dim MergeRsArr() As String, CounterB As Integer
        Dim RsArr() As Recordset

        Dim objExcelStream As MemoryStream
        Dim outputStream As FileStream
        Dim bWriter As BinaryWriter


        ' The DELETE is run through Recordset.Open to empty GridData; the State check closes the
        ' object only if the provider left it open, so the same object can be reopened below.
        RSet.Open("Delete * From GridData", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If RSet.State = 1 Then RSet.Close()
        ' A static cursor with pessimistic locking is opened on the now empty table for the AddNew
        ' and Update calls in the row loop.
        RSet.Open("Select * From GridData", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)


        ' CurColWdB is extra twips added to every column's width for larger fonts, e.g. font 10
        ' gives 200, 12 gives 400 and 14 gives 720 (120 per step above 8); font 8 or unset gives
        ' 0.
        If P_Font > 8 Then
            If P_Font > 12 Then
                CurColWdB = ((P_Font - 8) * 120)
            Else
                CurColWdB = ((P_Font - 8) * 100)
            End If
        Else
            CurColWdB = 0
        End If

        ' VwdA is the font size used to turn twips into characters; 0 is treated as 8.
        If P_Font = 0 Then
            VwdA = 8
        Else
            VwdA = P_Font
        End If

        ' VwA is the page width in characters: 120 for portrait or unset orientation, 210 for
        ' landscape.
        VwA = 120
        'A4 Size 210 mm x 297 mm
        If P_Orientation = 2 Then VwA = 210

        Vwd = Val(VwA) * 1000 / Val(VwdA)
        Vwd = Fix(Val(Vwd))

        ' The selection is read here, before the loops below move the current cell by setting Row
        ' and Col.
        PrevRow = P_Tgt.Row
        Cnt = P_Tgt.RowSel
        mCol1 = P_Tgt.Col
        mColSel = P_Tgt.ColSel

        AllColFlg = 0

        ' A single selected row (Row equal to RowSel) counts as no selection, and rows 1 to Rows-1
        ' are exported; row 0 holds the captions, which are only used for the header.
        If Val(PrevRow) = Val(Cnt) Then
            PrevRow = 1
            Cnt = P_Tgt.Rows - 1
        End If

        ' In the same way, a single selected column means every column from 0 to Cols-1, including
        ' fixed ones.
        If Val(mCol1) = Val(mColSel) Then
            mCol1 = 0
            mColSel = P_Tgt.Cols - 1
        End If

        ' AllColFlg picks the column filter: 5 when any column in the range has a red cell in row
        ' 1 (only red and fixed columns are kept), 6 when none is red but a column has zero width
        ' (only visible and fixed columns are kept), and 0 to keep all.
        For ii = mCol1 To mColSel
            P_Tgt.Row = 1
            P_Tgt.Col = ii

            If P_Tgt.CellBackColor = Color.Red Then
                AllColFlg = 5
                Exit For
            End If
        Next

        '.Find if Columns are hidden and set AllColFlg = 6
        If AllColFlg = 0 Then
            ' The zero-width check runs only when no red marker was found, so red marking wins
            ' over hidden columns.
            For ii = mCol1 To mColSel
                P_Tgt.Row = 1
                P_Tgt.Col = ii
                If P_Tgt.ColWidth(ii) = 0 Then
                    AllColFlg = 6
                    Exit For
                End If
            Next
        End If

        SearchColWdA = 0
        For ii = mCol1 To mColSel
            P_Tgt.Row = 1
            P_Tgt.Col = ii
            ' If Var Col is Fixed Col or the Background Color of the Cell is Red then Execute the snippet below.
            If AllColFlg = 0 Or P_Tgt.CellBackColor = Color.Red Or ((P_Tgt.ColWidth(ii) > 0) And AllColFlg = 6) Or ii <= P_Tgt.FixedCols - 1 Then
                SearchColWd = P_Tgt.ColWidth(ii) + CurColWdB
                If SearchColWd <= -1 Then SearchColWd = 1000
                ' Twips are turned into characters by dividing by 14 times the font size, e.g. at
                ' font 8 one character is 112 twips, so a 1120-twip column is 10 characters; at
                ' font 10 a 1200-twip column becomes (1200+200)/140 = 10.
                ColWdB = SearchColWd / (VwdA * 14) 'Setting Column width for view window
                ColWdB = Fix(Val(ColWdB))
                CurColWd = Val(CurColWd) + Val(ColWdB)
                ' When the running width exactly fills the page, the range closes at this column
                ' and the next range starts at the following column.
                If Val(CurColWd) = Val(VwA) Then
                    'StoreColLst stores the ranges of Columns that can be shown on a single page
                    StoreCol = ii
                    CritCol = Val(PrevCol) & "-" & Val(StoreCol)
                    PrevCol = ii + 1

                    CurColWd = 0
                    mCol = 0
                    If StoreColLst = "" Then
                        StoreColLst = CritCol
                    Else
                        StoreColLst = StoreColLst & "," & CritCol
                    End If
                Else
                    ' When the width overflows the page, the range closes before this column and
                    ' the next starts with it, e.g. widths 50, 50 and 30 against 120 give the
                    ' range 0-1, and the next range starts at column 2.
                    If Val(CurColWd) > Val(VwA) Then
                        'StoreColLst stores the ranges of Columns that can be shown on a single page
                        StoreCol = ii - 1
                        CritCol = Val(PrevCol) & "-" & Val(StoreCol)
                        PrevCol = ii

                        CurColWd = 0
                        mCol = 0
                        If StoreColLst = "" Then
                            StoreColLst = CritCol
                        Else
                            StoreColLst = StoreColLst & "," & CritCol
                        End If
                    End If
                End If
            End If
            mCol = mCol + 1
        Next

        ' After the For loop ii is one past mColSel, so the open last range always ends at mColSel
        ' and is always appended.
        StoreCol = ii - 1
        CritCol = Val(PrevCol) & "-" & Val(StoreCol)

        CurColWd = 0
        mCol = 0
        If StoreColLst = "" Then
            StoreColLst = CritCol
        Else
            StoreColLst = StoreColLst & "," & CritCol
        End If

        ' Strl holds one "start-end" string per page-width range, e.g. "0-11,12-19".
        Strl = Split(StoreColLst, ",")

        ' Each range is a separate pass over all selected rows, so every row is written once per
        ' range, under that range's own header.
        For Vw = LBound(Strl) To UBound(Strl)
            DCol = Split(Strl(Vw), "-")

            mCol1 = Val(DCol(0))
            mColSel = Val(DCol(1))
            Y = ""
            HdrString = ""
            DG = ""

            'Making Col Names for Header in a String

            For ii = mCol1 To mColSel
                P_Tgt.Row = 1
                P_Tgt.Col = ii
                If AllColFlg = 0 Or P_Tgt.CellBackColor = Color.Red Or ((P_Tgt.ColWidth(ii) > 0) And AllColFlg = 6) Or ii <= P_Tgt.FixedCols - 1 Then

                    ' ColWdA is an Integer, so the division result is rounded when it is assigned,
                    ' before Fix runs.
                    ColWd = CurColWdB + P_Tgt.ColWidth(ii)
                    If ColWd <= -1 Then ColWd = 1000

                    ColWdA = ColWd / (VwdA * 14) 'Setting Column width for view window
                    ColWdA = Fix(Val(ColWdA))

                    SubHD = LTrim(RTrim(P_Tgt.TextMatrix(0, ii)))
                    HdrLen = Len(Trim$(SubHD))

                    ' ColAlignment 7 pads on the left, so the text is right-aligned. For width 10
                    ' and "Amount" this gives three spaces, Amount and one space; other alignments
                    ' give Amount and four spaces. Longer text is cut to width-2 or width-1
                    ' characters so each cell is exactly the column width.
                    If P_Tgt.ColAlignment(ii) = 7 Then
                        If HdrLen >= ColWdA Then
                            SubHdr = Space(1) & Strings.Left(SubHD, ColWdA - 2) & Space(1)
                        Else
                            SubHdr = Space(ColWdA - HdrLen - 1) & (SubHD) & Space(1)
                        End If
                    Else
                        If HdrLen >= ColWdA Then
                            SubHdr = Strings.Left(SubHD, ColWdA - 1) & Space(1)
                        Else
                            SubHdr = (SubHD) & Space(ColWdA - HdrLen)
                        End If
                    End If

                    If HdrString = "" Then HdrString = SubHdr Else HdrString = HdrString & SubHdr
                    If DG = "" Then
                        ' DG keeps the indexes of the columns kept in this range as a comma list;
                        ' it is reused for every row.
                        DG = ii.ToString
                    Else
                        DG = DG & "," & ii.ToString
                    End If
                End If

            Next

            ' A range with no kept columns ends the loop over all remaining ranges, not just this
            ' one.
            If DG = "" Then Exit For

            'Only those Columns are populated which are visible on screen
            For SearchCol = PrevRow To Cnt
                ' One GridData record is added per grid row per range.
                RSet.AddNew()

                ' The kind of row is judged by the colour of its first non-fixed cell.
                P_Tgt.Col = P_Tgt.FixedCols
                P_Tgt.Row = SearchCol
                mRow1 = 0

                ' DG = a String with Numbers separated by Commas which represent
                ' Col Nos that can be shown in one Page
                If P_Tgt.CellBackColor = Color.Blue Then

                    Dim RowChar As String = String.Empty

                    ' A blue row becomes a dashed line of 80 characters in portrait, 120 in
                    ' landscape and 50 when no orientation is given.
                    If P_Orientation = 1 Then
                        RowChar = New String("-"c, 80)
                    ElseIf P_Orientation = 2 Then
                        RowChar = New String("-"c, 120)
                    Else
                        RowChar = New String("-"c, 50)
                    End If

                    If Y = "" Then
                        Y = RowChar
                    Else
                        Y = Y & "<BR>" & RowChar
                    End If
                Else
                    DGClr = ""
                    mRowSel = 0
                    HdrClr = ""
                    StgClr = 0
                    ' Cells are appended in DG order, so the columns of each line follow the
                    ' header built above.
                    ValA = Split(DG, ",")
                    For Z = LBound(ValA) To UBound(ValA)

                        ColNo = Val(ValA(Z))
                        ColWd = CurColWdB + P_Tgt.ColWidth(ColNo)

                        If ColWd <= -1 Then ColWd = 1000

                        ColWdA = ColWd / (VwdA * 14)

                        ColWdA = Fix(Val(ColWdA))

                        P_Tgt.Row = SearchCol
                        P_Tgt.Col = ColNo

                        ' Yellow cells are padded like the others but wrapped in <b> tags; StgClr
                        ' remembers the width of the last cell written, for the second line built
                        ' below.
                        If P_Tgt.CellBackColor = Color.Yellow Then
                            ' With no filter, padding comes from RG_FillSpace; in the filtered
                            ' modes the &nbsp; form below is used.
                            If AllColFlg = 0 Then
                                SubHD = LTrim(RTrim(P_Tgt.TextMatrix(SearchCol, ColNo)))
                                HdrLen = Len(Trim$(SubHD))

                                If P_Tgt.ColAlignment(ColNo) = 7 Then
                                    If HdrLen >= ColWdA Then
                                        SubHdr = RG_FillSpace(1) & Strings.Left(SubHD, ColWdA - 2) & RG_FillSpace(1)
                                    Else
                                        SubHdr = RG_FillSpace(ColWdA - HdrLen - 1) & (SubHD) & RG_FillSpace(1)
                                    End If

                                Else
                                    If HdrLen >= ColWdA Then
                                        SubHdr = Strings.Left(SubHD, ColWdA - 1) & RG_FillSpace(1)
                                    Else
                                        SubHdr = (SubHD) & RG_FillSpace(ColWdA - HdrLen)
                                    End If

                                End If
                                SubHdr = "<b>" & SubHdr & "</b>"

                                If DGClr = "" Then
                                    DGClr = SubHdr
                                Else
                                    DGClr = DGClr & SubHdr
                                End If
                                StgClr = ColWdA
                            Else

                                P_Tgt.Row = 1
                                P_Tgt.Col = ColNo
                                If (AllColFlg <> 0 And P_Tgt.CellBackColor = Color.Red) Or (P_Tgt.ColWidth(ColNo) > 0 And AllColFlg = 6) Or (ColNo <= P_Tgt.FixedCols) Then
                                    SubHD = LTrim(RTrim(P_Tgt.TextMatrix(SearchCol, ColNo)))
                                    HdrLen = Len(Trim$(SubHD))

                                    If P_Tgt.ColAlignment(ColNo) = 7 Then
                                        If HdrLen >= ColWdA Then
                                            SubHdr = RG_FillSpace(1) & Strings.Left(SubHD, ColWdA - 2) & RG_FillSpace(1)
                                        Else
                                            ' HTML collapses runs of spaces, so padding is written
                                            ' as &nbsp; entities, one per character, e.g. 3 gives
                                            ' "&nbsp;&nbsp;&nbsp;". Lengths are counted before
                                            ' this expansion.
                                            SubHdr = StrDup(ColWdA - HdrLen - 1, "&").Replace("&", "&nbsp;") & (SubHD) & RG_FillSpace(1)
                                        End If
                                    Else
                                        If HdrLen >= ColWdA Then
                                            SubHdr = Strings.Left(SubHD, ColWdA - 1) & RG_FillSpace(1)
                                        Else
                                            SubHdr = (SubHD) & StrDup(ColWdA - HdrLen, "&").Replace("&", "&nbsp;")
                                        End If

                                    End If
                                    SubHdr = "<b>" & SubHdr & "</b>"
                                    If DGClr = "" Then
                                        DGClr = SubHdr
                                    Else
                                        DGClr = DGClr & SubHdr
                                    End If
                                    StgClr = ColWdA
                                End If

                            End If
                        Else
                            ' Again row 1 is read so the kept-column test sees the marker colour
                            ' of the column, not the colour of the current cell.
                            P_Tgt.Row = 1
                            P_Tgt.Col = ColNo
                            If AllColFlg = 0 Or P_Tgt.CellBackColor = Color.Red Or (P_Tgt.ColWidth(ColNo) > 0 And AllColFlg = 6) Or (ColNo <= P_Tgt.FixedCols - 1) Then

                                SubHD = LTrim(RTrim(P_Tgt.TextMatrix(SearchCol, ColNo)))

                                ' CHECKING FOR "  " DOUBLE SPACE IN GRID DATA AND REMOVAL.
                                If InStr(SubHD, Space(2)) > 0 Then
                                    ' Replace works in one pass and turns each pair of spaces into
                                    ' one, e.g. four spaces become two; the length below is
                                    ' measured on the shortened text.
                                    SubHD = Replace(SubHD, Space(2), Space(1))
                                End If

                                HdrLen = Len(Trim$(SubHD))

                                If P_Tgt.ColAlignment(ColNo) = 7 Then
                                    If HdrLen >= ColWdA Then
                                        SubHdr = RG_FillSpace(1) & Strings.Left(SubHD, ColWdA - 2) & RG_FillSpace(1)
                                    Else
                                        SubHdr = StrDup(ColWdA - HdrLen - 1, "&").Replace("&", "&nbsp;") & (SubHD) & RG_FillSpace(1)
                                    End If
                                Else
                                    If HdrLen >= ColWdA Then
                                        SubHdr = Strings.Left(SubHD, ColWdA - 1) & RG_FillSpace(1)
                                    Else
                                        SubHdr = (SubHD) & StrDup(ColWdA - HdrLen, "&").Replace("&", "&nbsp;")
                                    End If

                                End If
                                If DGClr = "" Then
                                    DGClr = SubHdr
                                Else
                                    DGClr = DGClr & SubHdr
                                End If

                                StgClr = ColWdA
                            Else
                                If P_Tgt.CellBackColor = SearchColBackClr Then
                                    If AllColFlg > 0 Then

                                        ' The text is padded or cut to StgClr, the width of the
                                        ' last cell written. In HdrClr it replaces the last StgClr
                                        ' characters, e.g. a 30-character HdrClr with StgClr 10
                                        ' keeps its first 20 characters and then adds the new 10.
                                        HdrVal = StgClr
                                        SubHD = LTrim(RTrim(P_Tgt.TextMatrix(SearchCol, ColNo)))
                                        HdrLen = Len(Trim$(SubHD))
                                        If HdrLen > HdrVal Then
                                            SubHdr = Strings.Left(SubHD, HdrVal - 1) & RG_FillSpace(1)
                                        Else
                                            SubHdr = SubHD & RG_FillSpace(HdrVal - HdrLen)
                                        End If
                                        If HdrClr = "" Then
                                            HdrClr = SubHdr
                                        Else
                                            V1 = Len(HdrClr)
                                            V2 = V1 - HdrVal
                                            temp1 = Strings.Left(HdrClr, V2)
                                            HdrClr = temp1 & SubHdr
                                        End If
                                        ' mRowSel marks that this row needs the second line held
                                        ' in HdrClr.
                                        mRowSel = 5
                                    End If
                                End If

                            End If
                            ' Red-marked columns add blank padding of their own width to HdrClr,
                            ' so text in the second line stays below the right column of the
                            ' first.
                            If (AllColFlg > 0 And P_Tgt.CellBackColor = Color.Red) Then
                                If HdrClr = "" Then
                                    HdrClr = StrDup(ColWdA, "&").Replace("&", "&nbsp;")
                                Else
                                    HdrClr = HdrClr & StrDup(ColWdA, "&").Replace("&", "&nbsp;")
                                End If
                            End If
                        End If

                    Next
                    If Y = "" Then
                        Y = DGClr
                    Else
                        Y = Y & "<BR>" & DGClr
                    End If
                    ' The second line is added only when it was marked above and a filter mode is
                    ' active.
                    If ((Val(mRowSel) > 0) And (AllColFlg > 0)) Then
                        If Y = "" Then
                            Y = HdrClr
                        Else
                            Y = Y & "<BR>" & HdrClr
                        End If
                    End If
                End If

                ' Sno holds the grid row number, so the same value is written once for each column
                ' range.
                RSet.Fields("Sno").Value = Val(SearchCol)
                RSet.Fields("Griddata").Value = Y

                RSet.Fields("Header").Value = HdrString
                ' Each option is stored as a Boolean: any nonzero value becomes True.
                If P_CompanyHeader = 0 Then
                    RSet.Fields("CompanyHeader").Value = False
                Else
                    RSet.Fields("CompanyHeader").Value = True
                End If

                If P_ReportHeader = 0 Then
                    RSet.Fields("ReportHeader").Value = False
                Else
                    RSet.Fields("ReportHeader").Value = True
                End If

                If P_PageFooter = 0 Then
                    RSet.Fields("PageFooter").Value = False
                Else
                    RSet.Fields("PageFooter").Value = True
                End If

                If P_NoofPages = 0 Then
                    RSet.Fields("Noofpages").Value = False
                Else
                    RSet.Fields("Noofpages").Value = True
                End If

                If P_ReportDateTime = 0 Then
                    RSet.Fields("Reportdatetime").Value = False
                Else
                    RSet.Fields("Reportdatetime").Value = True
                End If


                ' The location is written only when it is not blank; otherwise the field keeps
                ' whatever value the new record starts with.
                If LTrim(RTrim(P_ReportDatetimeLocation)) <> "" Then
                    RSet.Fields("ReportdatetimeLocation").Value = P_ReportDatetimeLocation
                End If

                ' Y is cleared so the next row starts with empty text.
                Y = ""
                RSet.Update()

            Next

        Next

        'Opening Crystal Reports and Exporting to Excel or PDF

        Dim strSQLS As String = String.Empty
        Dim strSQLComp As String = String.Empty
        ' The two queries are joined with "::" and split again, giving array index 0 for GridData
        ' and 1 for company.
        strSQLS = "Select * From GridData"
        strSQLComp = "SELECT * FROM company"
        Dim strSQL As String = String.Empty
        strSQL = strSQLS & "::" & strSQLComp
        MergeRsArr = Split(strSQL, "::")
        Dim intCntr As Integer
        intCntr = UBound(MergeRsArr)
        ReDim RsArr(intCntr)
        ' Each query gets its own static recordset, opened on the shared connection.
        For CounterB = LBound(MergeRsArr) To UBound(MergeRsArr)
            RsArr(CounterB) = New Recordset
            RsArr(CounterB).Open(MergeRsArr(CounterB), G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Next
        Dim pathR As Object
        ' The report file is looked up in the application's startup folder.
        pathR = System.Windows.Forms.Application.StartupPath & "\" & P_RptName
        Dim Rdoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Rdoc.FileName = pathR
        ' ApplyCrystalExportHeader is given the report title and the object name "Text6" before
        ' any data is bound.
        ApplyCrystalExportHeader(Rdoc, P_ReportTitle, "Text6")
        ' Tables are bound by position: report table 0 gets GridData and table 1 gets company. If
        ' the report has more tables than RsArr, an error is raised, which the handler shows
        ' before it moves on.
        For I = 0 To Rdoc.Database.Tables.Count - 1
            Rdoc.Database.Tables(I).SetDataSource(RsArr(I))
        Next
        Rdoc.VerifyDatabase()
        Rdoc.Refresh()

        ' Orientation 2 gives landscape; every other value, including 0, gives portrait, to match
        ' the 120-character width used above.
        If P_Orientation = 2 Then
            Rdoc.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
        Else
            Rdoc.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        End If

        ' FileType 0 writes book1.xls and any other value writes book1.pdf. These relative names
        ' resolve against the current working directory, not the startup folder, and any existing
        ' file is deleted first.
        If FileType = 0 Then
            If File.Exists("book1.xls") Then
                File.Delete("book1.xls")
            End If
            objExcelStream = Rdoc.ExportToStream(CrystalDecisions.[Shared].ExportFormatType.Excel)
            outputStream = New FileStream("book1.xls", FileMode.Create, FileAccess.Write)
        Else
            If File.Exists("book1.pdf") Then
                File.Delete("book1.pdf")
            End If
            objExcelStream = Rdoc.ExportToStream(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat)
            outputStream = New FileStream("book1.pdf", FileMode.Create, FileAccess.Write)
        End If
        ' The whole exported stream is copied out with ToArray and written in one call.
        bWriter = New BinaryWriter(outputStream)
        bWriter.Seek(0, SeekOrigin.Begin)
        bWriter.Write(objExcelStream.ToArray())
        ' Both writers are closed before the file is post-processed or launched, so its contents
        ' are complete on disk.
        bWriter.Close()
        outputStream.Close()
        If FileType = 0 Then
            ' Only the Excel file is passed, by full path, to NormalizeExportedExcelFile along
            ' with the title.
            NormalizeExportedExcelFile(Path.GetFullPath("book1.xls"), P_ReportTitle)
        End If
        ' outputStream.Name holds the full path of the written file and can still be read after
        ' Close.
        Process.Start(outputStream.Name)

        ' The report recordsets are closed only after the file has been launched.
        For I = LBound(RsArr) To UBound(RsArr)
            RsArr(I).Close()
        Next
        Exit Sub
PROC_ERR:
        ' Resume Next returns to the statement after the one that failed, so a failed step is
        ' reported and then skipped.
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub

End Module
