' Lays out a selection of an MSHierarchicalFlexGrid as fixed-width, HTML-marked text rows in the
' GridData table. It then binds that table and the company table to a Crystal Reports file and
' exports the report to Excel or PDF under the application's OPERATION\MAILDOC\RPTMAILDOC folder.
' The method first splits the chosen columns into ranges that fit the page width, then writes one
' GridData record per grid row for each range. Cell back colors steer the layout: blue rows become
' dash lines, yellow cells are bolded, and red or zero-width header cells decide which columns
' print and whether a second aligned line is added. The class-level attachment value picks the
' format, and ufile and attFileName are left holding the full path and the relative name.
Imports Microsoft.VisualBasic.Compatibility
Imports pms1.modmain

Partial Public Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any non-zero value of the five flag parameters stores True in the matching GridData column.
    ''' P_Font of 0 means 8. P_Orientation 2 gives landscape and a 210-character line; other values
    ''' print portrait, and 1 only changes the dash-line length.
    ''' </summary>
    Private Sub JK_FormattedGridPrintPreview(ByVal P_RptName As String, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_ReportTitle As String, Optional ByVal P_CompanyHeader As Long = 0, Optional ByVal P_ReportHeader As Long = 0, Optional ByVal P_PageFooter As Long = 0, Optional ByVal P_NoofPages As Long = 0, Optional ByVal P_ReportDateTime As Long = 0, Optional ByVal P_ReportDatetimeLocation As String = "", Optional ByVal P_Font As Long = 0, Optional ByVal P_Orientation As Long = 0)
        ' Every error shows its description and execution resumes at the next statement, so later
        ' steps still run after a failure.
        On Error GoTo ErrRec
        ' Most locals are Object and late-bound, so Val is used throughout to force numeric
        ' comparison.
        Dim W_Pagewidth, W_Font, W_Fixcol, W_Temp, W_Blankspce, W_Colspace, W_Res, W_Line As Object
        Dim W_Col, W_Space, W_Fixedstrlen As Integer
        Dim W_Rc, W_Lc, W_String As Object
        Dim W_Sno, W_Vary, P_Wlow As Object
        Dim Loopvar2, Str1 As Object
        Dim Loopvar3() As String
        Dim Loopvar4 As Integer
        Dim W_FlexContainer As String
        Dim W_Nextcol, W_Candic As Object
        Dim W_AlignFix As Object
        Dim W_Flagr As Object
        Dim W_Case As Object
        Dim W_ContainerFix As Object
        Dim W_TextString As String
        Dim PW_Line As Object
        Dim Str4, W_Rep As Object
        Dim W_Dashline As String
        Dim G_backcolor As Object
        Dim W_Cond, Key1, Key2, Loopvar1
        Dim i1
        Dim i As Integer


        '|| Signifies Blue Line
        '&& Signifies Yellow Color
        '<> Signifies Red Color

        Dim rs As New ADODB.Recordset

        Dim w_Source As New ADODB.Recordset


        ' GridData is emptied first so that only this call's rows reach the report; the State
        ' check avoids closing a recordset the DELETE may not have left open.
        rs.Open("Delete * From GridData", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            rs.Close()
        End If

        ' A static cursor with pessimistic locking allows the AddNew/Update calls below.
        rs.Open("Select * From GridData", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim w_Diff As Long
        ' Extra twips added to every column width for larger fonts: font 10 gives (10-8)*100 =
        ' 200, and font 14 gives (14-8)*120 = 720.
        If (P_Font > 8) Then
            If P_Font > 12 Then
                w_Diff = (P_Font - 8) * 120
            Else
                w_Diff = (P_Font - 8) * 100
            End If
        Else
            w_Diff = 0
        End If

        If P_Font = 0 Then
            W_Font = 8
        Else
            W_Font = P_Font
        End If

        ' Page width in characters, compared against the summed per-column character counts.
        W_Pagewidth = 120

        If P_Orientation = 2 Then
            W_Pagewidth = 210
        End If

        W_Fixcol = Val(W_Pagewidth) * 1000 / Val(W_Font)
        W_Fixcol = Fix(Val(W_Fixcol))

        ' Selection bounds are saved first because the loops below keep moving the current cell.
        W_Rc = P_Tgt.Row
        W_Lc = P_Tgt.RowSel
        Key1 = P_Tgt.Col
        Key2 = P_Tgt.ColSel
        W_AlignFix = 0

        ' When a single row is selected, every data row from 1 to Rows-1 is printed.
        If Val(W_Rc) = Val(W_Lc) Then

            W_Rc = 1
            W_Lc = P_Tgt.Rows - 1

        End If

        ' When a single column is selected, every column is printed.
        If Val(Key1) = Val(Key2) Then
            Key1 = 0
            Key2 = P_Tgt.Cols - 1
        End If

        ' Mode 5 is set when any header cell in row 1 is red; only then can a non-red header set
        ' mode 6.
        For W_Col = Key1 To Key2

            P_Tgt.Row = 1
            P_Tgt.Col = W_Col
            If P_Tgt.CellBackColor = Color.Red Then
                W_AlignFix = 5
                Exit For
            End If

        Next

        ' Mode 6 is set when some column in range has zero width; in mode 6, only visible columns
        ' are printed.
        If W_AlignFix = 0 Then
            For W_Col = Key1 To Key2

                P_Tgt.Row = 1
                P_Tgt.Col = W_Col
                If P_Tgt.get_ColWidth(W_Col) = 0 Then
                    W_AlignFix = 6
                    Exit For
                End If

            Next

        End If
        W_Sno = 0

        ' The same inclusion test is repeated in the layout loops: all columns in mode 0,
        ' red-header columns, visible columns in mode 6, and fixed columns.
        For W_Col = Key1 To Key2

            P_Tgt.Row = 1
            P_Tgt.Col = W_Col

            If W_AlignFix = 0 Or P_Tgt.CellBackColor = Color.Red Or (P_Tgt.get_ColWidth(W_Col) > 0 And W_AlignFix = 6) Or W_Col <= P_Tgt.FixedCols - 1 Then
                ' A width of -1 or less is treated as 1000 twips.
                W_Blankspce = P_Tgt.get_ColWidth(W_Col) + w_Diff   ' Extent of a Column
                If W_Blankspce <= -1 Then
                    W_Blankspce = 1000
                End If

                ' Width over font*14 gives the character count: 1120 twips at font 8 is 1120/112 =
                ' 10 characters, and at font 10 it is (1120+200)/140 = 9.43, truncated to 9.
                W_Colspace = W_Blankspce / (W_Font * 14)    ' Chars to be printed per line
                W_Colspace = Fix(Val(W_Colspace))
                W_Res = Val(W_Res) + Val(W_Colspace)       ' Cumulative total to be printed by then
                ' An exact fit closes the range at this column. An overflow closes it at the
                ' previous column, starts the next range at this column, and restarts the running
                ' total at zero.
                If Val(W_Res) = Val(W_Pagewidth) Then
                    W_Line = W_Col                  ' Last col whose total fits on page
                    W_Vary = Val(P_Wlow) & "-" & Val(W_Line)         ' Tells Range of Columns till here
                    P_Wlow = W_Col + 1           ' Set Lower Range of Columns for new calculation
                    W_Res = 0
                    W_Temp = 0
                    If W_TextString = "" Then
                        W_TextString = W_Vary
                    Else
                        W_TextString = W_TextString & "," & W_Vary
                    End If
                ElseIf Val(W_Res) > Val(W_Pagewidth) Then
                    W_Line = W_Col - 1                       ' Last col whose total fits on page
                    W_Vary = Val(P_Wlow) & "-" & Val(W_Line)         ' Tells Range of Columns till here
                    P_Wlow = W_Col               ' Set Lower Range of Columns for new calculation
                    W_Res = 0
                    W_Temp = 0
                    If W_TextString = "" Then
                        W_TextString = W_Vary
                    Else
                        W_TextString = W_TextString & "," & W_Vary
                    End If
                End If
            End If
            W_Temp = W_Temp + 1

        Next

        ' After the loop, W_Col is Key2+1, so the last range ends at Key2.
        W_Line = W_Col - 1
        W_Vary = Val(P_Wlow) & "-" & Val(W_Line)
        W_Res = 0
        W_Temp = 0
        If W_TextString = "" Then
            W_TextString = W_Vary
        Else
            W_TextString = W_TextString & "," & W_Vary
        End If
        ' The ranges look like "0-6,7-12". Each range is printed as its own header and set of
        ' records.
        Loopvar1 = Split(W_TextString, ",")
        For i1 = LBound(Loopvar1) To UBound(Loopvar1)
            Loopvar2 = Split(Loopvar1(i1), "-")
            Key1 = Val(Loopvar2(0))
            Key2 = Val(Loopvar2(1))
            Str4 = ""
            PW_Line = ""
            W_FlexContainer = ""

            For W_Col = Key1 To Key2
                P_Tgt.Row = 1
                P_Tgt.Col = W_Col
                If W_AlignFix = 0 Or P_Tgt.CellBackColor = Color.Red Or (P_Tgt.get_ColWidth(W_Col) > 0 And W_AlignFix = 6) Or W_Col <= P_Tgt.FixedCols - 1 Then
                    W_Blankspce = w_Diff + P_Tgt.get_ColWidth(W_Col)

                    If W_Blankspce <= -1 Then
                        W_Blankspce = 1000
                    End If

                    ' W_Space is an Integer, so this assignment rounds rather than truncates:
                    ' 1180/112 = 10.54 becomes 11 here but 10 in the range split.
                    W_Space = W_Blankspce / (W_Font * 14)    ' Chars to be printed per line
                    W_Space = Val(W_Space)
                    ' The header line is built from row 0 text, padded or cut to exactly W_Space
                    ' characters per column.
                    Str1 = LTrim(RTrim(P_Tgt.get_TextMatrix(0, W_Col)))
                    W_Fixedstrlen = Len(Trim(Str1))

                    ' Alignment 7 pushes the text right by padding on the left.
                    If P_Tgt.get_ColAlignment(W_Col) = 7 Then
                        If W_Fixedstrlen >= W_Space Then            ' Its the headings .. remove initial blanks .. set at max of space vary
                            ' With 10 characters of space, "Amount" (6) becomes 3 spaces +
                            ' "Amount" + 1 space.
                            W_String = Space(1) & Strings.Left(Str1, W_Space - 2) & Space(1)
                        Else
                            W_String = Space(W_Space - (W_Fixedstrlen + 1)) & Str1 & Space(1)
                        End If
                    Else
                        If W_Fixedstrlen >= W_Space Then            ' Its the headings .. remove initial blanks .. set at max of space vary
                            W_String = Strings.Left(Str1, W_Space - 1) & Space(1)
                        Else
                            W_String = Str1 & Space(W_Space - W_Fixedstrlen)
                        End If
                    End If
                    If PW_Line = "" Then
                        PW_Line = W_String
                    Else
                        PW_Line = PW_Line & W_String
                    End If
                    If W_FlexContainer = "" Then
                        W_FlexContainer = W_Col.ToString
                    Else
                        W_FlexContainer = W_FlexContainer & "," & W_Col.ToString
                    End If
                End If
            Next
            ' A range with no printable column ends all remaining ranges.
            If W_FlexContainer = "" Then Exit For
            ' W_Col now walks grid rows; each row of the selection becomes one GridData record for
            ' this range.
            For W_Col = W_Rc To W_Lc
                rs.AddNew()
                ' The row's blue marker is read from the first non-fixed column.
                P_Tgt.Col = P_Tgt.FixedCols
                P_Tgt.Row = W_Col
                W_Flagr = 0
                If P_Tgt.CellBackColor = Color.Blue Then
                    ' The dash-line length follows orientation: 80 for 1, 120 for 2, and 50
                    ' otherwise.
                    If P_Orientation = 1 Then
                        W_Dashline = New String("-"c, 80)
                    ElseIf P_Orientation = 2 Then
                        W_Dashline = New String("-"c, 120)
                    Else
                        W_Dashline = New String("-"c, 50)
                    End If
                    If Str4 = "" Then
                        Str4 = W_Dashline
                    Else
                        Str4 = Str4 & "<BR>" & W_Dashline
                    End If
                Else
                    ' Per-row accumulators: W_Case is the main line, and W_ContainerFix is the
                    ' optional second line.
                    W_Case = ""
                    W_Flagr = 0
                    W_ContainerFix = ""
                    W_Candic = 0
                    Loopvar3 = Split(W_FlexContainer, ",")
                    For Loopvar4 = LBound(Loopvar3) To UBound(Loopvar3)
                        W_Nextcol = Val(Loopvar3(Loopvar4))
                        ' Character width is recomputed per column with the same formula as the
                        ' header, so cells line up under headings.
                        W_Blankspce = w_Diff + P_Tgt.get_ColWidth(W_Nextcol)
                        If W_Blankspce <= -1 Then
                            W_Blankspce = 1000
                        End If
                        W_Space = W_Blankspce / (W_Font * 14)    ' Chars to be printed per line
                        W_Space = Val(W_Space)
                        P_Tgt.Row = W_Col
                        P_Tgt.Col = W_Nextcol
                        ' Yellow cells are wrapped in <b> tags.
                        If P_Tgt.CellBackColor = Color.Yellow Then
                            ' In mode 0, yellow cells are padded with RG_FillSpace. Otherwise, the
                            ' header cell decides and padding uses &nbsp;.
                            If W_AlignFix = 0 Then
                                Str1 = LTrim(RTrim(P_Tgt.get_TextMatrix(W_Col, W_Nextcol)))
                                W_Fixedstrlen = Len(Trim(Str1))


                                If P_Tgt.get_ColAlignment(W_Nextcol) = 7 Then
                                    If W_Fixedstrlen >= W_Space Then
                                        W_Rep = RG_FillSpace(1) & Strings.Left(Str1, W_Space - 2) & RG_FillSpace(1)
                                    Else
                                        W_Rep = RG_FillSpace(W_Space - (W_Fixedstrlen + 1)) & Str1 & RG_FillSpace(1)
                                    End If
                                Else
                                    If W_Fixedstrlen >= W_Space Then
                                        W_Rep = Strings.Left(Str1, W_Space - 1) & RG_FillSpace(1)
                                    Else
                                        W_Rep = Str1 & RG_FillSpace(W_Space - W_Fixedstrlen)
                                    End If
                                End If

                                W_Rep = "<b>" & W_Rep & "</b>"

                                If W_Case = "" Then
                                    W_Case = W_Rep
                                Else : W_Case = W_Case & W_Rep
                                End If
                                ' W_Candic remembers the width of the last printed column for the
                                ' second-line logic below.
                                W_Candic = W_Space
                            Else
                                ' This test uses <= FixedCols rather than FixedCols - 1, so the
                                ' first non-fixed column also qualifies here.
                                P_Tgt.Row = 1
                                P_Tgt.Col = W_Nextcol

                                If (W_AlignFix <> 0 And P_Tgt.CellBackColor = Color.Red) Or (P_Tgt.get_ColWidth(W_Nextcol) > 0 And W_AlignFix = 6) Or W_Nextcol <= P_Tgt.FixedCols Then
                                    Str1 = LTrim(RTrim(P_Tgt.get_TextMatrix(W_Col, W_Nextcol)))
                                    W_Fixedstrlen = Len(Trim(Str1))


                                    If P_Tgt.get_ColAlignment(W_Nextcol) = 7 Then
                                        If W_Fixedstrlen >= W_Space Then
                                            W_Rep = RG_FillSpace(1) & Strings.Left(Str1, W_Space - 2) & RG_FillSpace(1)
                                        Else
                                            ' Padding is written as &nbsp; because runs of plain
                                            ' spaces would collapse when the field is read as
                                            ' HTML.
                                            W_Rep = Strings.StrDup(W_Space - W_Fixedstrlen - 1, "&").Replace("&", "&nbsp;") & Str1 & RG_FillSpace(1)
                                        End If
                                    Else
                                        If W_Fixedstrlen >= W_Space Then
                                            W_Rep = Strings.Left(Str1, W_Space - 1) & RG_FillSpace(1)
                                        Else
                                            W_Rep = Str1 & Strings.StrDup(W_Space - W_Fixedstrlen, "&").Replace("&", "&nbsp;")
                                        End If
                                    End If
                                    W_Rep = "<b>" & W_Rep & "</b>"

                                    If W_Case = "" Then
                                        W_Case = W_Rep
                                    Else :
                                        W_Case = W_Case & W_Rep
                                    End If
                                    W_Candic = W_Space
                                End If
                            End If
                        Else
                            ' Row 1 stays current through the branches below, so the color checks
                            ' that follow read header cells, not data cells.
                            P_Tgt.Row = 1
                            P_Tgt.Col = W_Nextcol
                            If W_AlignFix = 0 Or P_Tgt.CellBackColor = Color.Red Or (P_Tgt.get_ColWidth(W_Nextcol) > 0 And W_AlignFix = 6) Or W_Nextcol <= P_Tgt.FixedCols - 1 Then
                                Str1 = LTrim(RTrim(P_Tgt.get_TextMatrix(W_Col, W_Nextcol)))
                                ' Each pair of spaces is replaced once, so four spaces become two,
                                ' not one.
                                If InStr(Str1, Space(2)) > 0 Then
                                    Str1 = Replace(Str1, Space(2), Space(1))
                                End If
                                W_Fixedstrlen = Len(Trim(Str1))

                                If P_Tgt.get_ColAlignment(W_Nextcol) = 7 Then
                                    If W_Fixedstrlen >= W_Space Then
                                        W_Rep = RG_FillSpace(1) & Strings.Left(Str1, W_Space - 2) & RG_FillSpace(1)

                                    Else
                                        W_Rep = Strings.StrDup(W_Space - W_Fixedstrlen - 1, "&").Replace("&", "&nbsp;") & Str1 & RG_FillSpace(1)
                                    End If
                                Else
                                    If W_Fixedstrlen >= W_Space Then
                                        W_Rep = Strings.Left(Str1, W_Space - 1) & RG_FillSpace(1)
                                    Else
                                        W_Rep = Str1 & Strings.StrDup(W_Space - W_Fixedstrlen, "&").Replace("&", "&nbsp;")
                                    End If
                                End If

                                If W_Case = "" Then
                                    W_Case = W_Rep
                                Else : W_Case = W_Case & W_Rep
                                End If
                                W_Candic = W_Space
                            Else
                                ' In a non-zero mode, text of a column that is not printed is
                                ' fitted into the width of the last printed column and goes to the
                                ' second line.
                                If P_Tgt.CellBackColor = G_backcolor Then
                                    If W_AlignFix > 0 Then
                                        W_Cond = W_Candic
                                        Str1 = LTrim(RTrim(P_Tgt.get_TextMatrix(W_Col, W_Nextcol)))
                                        W_Fixedstrlen = Len(Trim(Str1))
                                        If W_Fixedstrlen > W_Cond Then
                                            W_Rep = Strings.Left(Str1, W_Cond - 1) & RG_FillSpace(1)
                                        Else
                                            W_Rep = Str1 & RG_FillSpace(W_Cond - W_Fixedstrlen)
                                        End If
                                        If W_ContainerFix = "" Then
                                            W_ContainerFix = W_Rep
                                        Else
                                            ' A later such column overwrites the last W_Cond
                                            ' characters: a container "abcdef" with W_Cond 3
                                            ' becomes "abc" plus the new text.
                                            W_Line = Len(W_ContainerFix)
                                            W_Temp = W_Line - W_Cond
                                            W_Res = Strings.Left(W_ContainerFix, W_Temp)
                                            W_ContainerFix = W_Res & W_Rep
                                        End If
                                        ' Marks the row as needing the second line.
                                        W_Flagr = 5
                                    End If
                                End If
                            End If

                            ' Red columns add blank &nbsp; padding of their width, so the second
                            ' line stays aligned under the first.
                            If W_AlignFix > 0 And P_Tgt.CellBackColor = Color.Red Then
                                If W_ContainerFix = "" Then
                                    W_ContainerFix = Strings.StrDup(W_Space, "&").Replace("&", "&nbsp;")
                                Else
                                    W_ContainerFix = W_ContainerFix & Strings.StrDup(W_Space, "&").Replace("&", "&nbsp;")
                                End If

                            End If
                        End If

                    Next
                    ' Str4 is reset after each record, so it holds just this row's main line here.
                    If Str4 = "" Then
                        Str4 = W_Case
                    Else
                        Str4 = Str4 & "<BR>" & W_Case
                    End If
                    ' The second line is added after a <BR> only when a hidden column supplied
                    ' text and the mode is non-zero.
                    If Val(W_Flagr) > 0 And W_AlignFix > 0 Then
                        If Str4 = "" Then
                            Str4 = W_ContainerFix
                        Else
                            Str4 = Str4 & "<BR>" & W_ContainerFix
                        End If
                    End If
                End If
                ' Sno is the grid row index, so with several ranges the same Sno appears once per
                ' range.
                rs.Fields("Sno").Value = Val(W_Col)
                rs.Fields("Griddata").Value = Str4
                rs.Fields("Header").Value = PW_Line
                If P_CompanyHeader = 0 Then
                    rs.Fields("CompanyHeader").Value = False
                Else
                    rs.Fields("CompanyHeader").Value = True
                End If
                If P_ReportHeader = 0 Then
                    rs.Fields("ReportHeader").Value = False
                Else
                    rs.Fields("ReportHeader").Value = True
                End If
                If P_PageFooter = 0 Then
                    rs.Fields("PageFooter").Value = False
                Else
                    rs.Fields("PageFooter").Value = True
                End If
                If P_NoofPages = 0 Then
                    rs.Fields("Noofpages").Value = False
                Else
                    rs.Fields("Noofpages").Value = True
                End If
                If P_ReportDateTime = 0 Then
                    rs.Fields("Reportdatetime").Value = False
                Else
                    rs.Fields("Reportdatetime").Value = True
                End If
                ' When no location is given, the field is not assigned.
                If LTrim(RTrim(P_ReportDatetimeLocation)) <> "" Then
                    rs.Fields("ReportdatetimeLocation").Value = P_ReportDatetimeLocation
                End If

                ' Cleared so that the next row starts a fresh Griddata value.
                Str4 = ""
                rs.Update()

            Next
        Next
        Dim Source_1 As String
        Dim Source_Company As String

        Source_1 = String.Empty
        Source_Company = String.Empty

        ' The two queries are joined with "::" and split back, giving one recordset per query:
        ' index 0 is GridData and index 1 is company.
        Source_1 = "Select * From GridData"
        Source_Company = "SELECT * FROM company"
        Dim w_Source_com As String
        Dim w_i As Integer

        w_Source_com = ""
        w_Source_com = Source_1 & "::" & Source_Company


        Dim W_Sourcerec_com() As String
        W_Sourcerec_com = Split(w_Source_com, "::")

        w_i = UBound(W_Sourcerec_com)

        ' An upper bound of w_i (1) gives two elements.
        Dim rs_Com(w_i) As ADODB.Recordset

        For W_Col = LBound(W_Sourcerec_com) To UBound(W_Sourcerec_com)

            rs_Com(W_Col) = New ADODB.Recordset
            rs_Com(W_Col).Open(W_Sourcerec_com(W_Col), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Next

        Dim w_datFileLoc As String

        ' The report file is expected in the application startup folder.
        w_datFileLoc = Application.StartupPath & "\" & P_RptName

        Dim rptname As New CrystalDecisions.CrystalReports.Engine.ReportDocument


        rptname.FileName = w_datFileLoc

        ' Called with the report title and the object name "Text6" before the data is bound.
        ApplyCrystalExportHeader(rptname, P_ReportTitle, "Text6")
        ' Report table i receives rs_Com(i), so the report's first table must be the GridData one
        ' and the second the company one.
        For i = 0 To rptname.Database.Tables.Count - 1
            rptname.Database.Tables(i).SetDataSource(rs_Com(i))
        Next

        ' VerifyDatabase and Refresh run after binding so the report reads the freshly written
        ' GridData rows.
        rptname.VerifyDatabase()
        rptname.Refresh()


        If P_Orientation = 2 Then
            rptname.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
        Else
            rptname.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        End If


        ' The output folder is created on first use if it does not exist.
        ufile = My.Application.Info.DirectoryPath & "\OPERATION\MAILDOC\RPTMAILDOC"
        If (System.IO.Directory.Exists(ufile)) Then
        Else
            System.IO.Directory.CreateDirectory(ufile)
        End If

        If attachment = 2 Then
            ' The file name is derived from ReportTitlejk: "|| Sales Report" becomes
            ' "_Sales_Report.xls", since the leading space is already an underscore when Trim
            ' runs.
            attFileName = ReportTitlejk.Replace("||", "").Replace("&&", "&").Replace(" ", "_").Trim & ".xls"
            ufile = ufile & "\" & attFileName
            rptname.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.Excel, ufile)
            ' Called on the exported file with the same title after the Excel export.
            NormalizeExportedExcelFile(ufile, ReportTitlejk)
        Else
            attFileName = ReportTitlejk.Replace("||", "").Replace("&&", "&").Replace(" ", "_").Trim & ".pdf"
            ufile = ufile & "\" & attFileName
            rptname.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, ufile)
        End If

        ' attFileName is left as a path relative to the MAILDOC folder.
        If attFileName <> "" Then
            attFileName = "RPTMAILDOC\" & attFileName
        End If

        ' Only the two report-source recordsets are closed here.
        For W_Col = LBound(rs_Com) To UBound(rs_Com)
            rs_Com(W_Col).Close()
        Next

        ' Shows the full path of the exported file.
        MsgBox(ufile, MsgBoxStyle.Information, "PMS")
        Exit Sub
ErrRec:
        ' After showing the error, Resume Next continues after the failing statement, so a single
        ' bad step can raise several message boxes.
        MsgBox(Err.Description, MsgBoxStyle.Information, "PMS")
        Resume Next

    End Sub
End Class
