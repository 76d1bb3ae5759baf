' Turns the selected part of a hierarchical flex grid into fixed-width text, writes it to the
' GridData table, and passes that table and the Company table to a Crystal report. The report is
' then previewed, printed, or exported to a Word or PDF file. Sk_GridPrintPreview first converts
' each column width into a character count for the chosen font size. It then splits the columns
' into bands that fit the page width, and each band becomes one GridData row holding a padded
' header line and the body lines. GridData is emptied before the rows are written, and the report
' opens only after that, so it reads only the data from this call.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.Compatibility
Imports DrawingPrinter = System.Drawing.Printing.PrinterSettings
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ServiceProcess
Imports Microsoft.Vbe.Interop.Forms

Imports System.Runtime.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms

Partial Module Module3


    ''' <summary>
    ''' P_Font is the font size and P_Orientation is 1 for portrait or 2 for landscape. Each nonzero
    ''' header or footer flag becomes True in GridData. R_ShowLetter = 1 switches from preview or
    ''' print to exporting a file, with R_Doc or R_Pdf choosing the format. R_Text1 to R_Text5 fill
    ''' the letter fields, and pcode selects the party record read in mail mode.
    ''' </summary>
    Public Function Sk_GridPrintPreview(ByVal P_RptName As String, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_ReportTitle As String, Optional ByVal P_CompanyHeader As Long = 0, Optional ByVal P_ReportHeader As Long = 0, Optional ByVal P_PageFooter As Long = 0, Optional ByVal P_NoofPages As Long = 0, Optional ByVal P_ReportDateTime As Long = 0, Optional ByVal P_ReportDatetimeLocation As String = "", Optional ByVal P_Font As Long = 0, Optional ByVal P_Orientation As Long = 0, Optional ByVal R_ShowLetter As Integer = 0, Optional ByVal R_Doc As Integer = 0, Optional ByVal R_Pdf As Integer = 0, Optional ByVal R_Ltr As Long = 0, Optional ByVal R_Pcode As String = "", Optional ByVal LtrSendDate As String = "", Optional ByVal R_Text1 As String = "", Optional ByVal R_Text2 As String = "", Optional ByVal R_Text3 As String = "", Optional ByVal R_Text4 As String = "", Optional ByVal R_Text5 As String = "", Optional ByVal pcode As Integer = 0)
        '*************************************************************
        '* Previews the Grid Info on Crystal Report Preview System   *
        '* If Orientation = 1 - Portriat / 2 - Landscape             *
        On Error Resume Next
        Dim RsTemp, RsCompany As ADODB.Recordset
        Dim W_Cnt As Object
        Dim HWidth As Object
        Dim MWid As Object
        Dim W_Loop As Integer
        Dim RetStg As Object
        Dim Mstr As Object
        Dim MOldColr As Object
        Dim MStr1 As Object
        Dim MstgLen As Object
        Dim MLen As Object
        Dim CurType As Object
        Dim FrmRpt As ELDETRO.Sk_FrmReport = Sk_FrmReport
        Dim Hfont As Long
        ' Extra width added to every column so larger fonts still fit. For example, P_Font 10
        ' gives (10-8)*100 = 200, P_Font 14 gives (14-8)*120 = 720, and any size of 8 or less adds
        ' nothing.
        If P_Font > 8 Then
            If P_Font > 12 Then
                Hfont = (P_Font - 8) * 120
            Else
                Hfont = (P_Font - 8) * 100
            End If
        Else
            Hfont = 0
        End If
        'Set Report Title

        Dim LTitle As Object
        ' LTitle is the font size used as the divisor when turning column widths into character
        ' counts. A P_Font of 0 means the default size of 8.
        If P_Font = 0 Then
            LTitle = 8
        Else
            LTitle = P_Font
        End If

        Dim Lorien As Object
        ' Lorien is the page capacity in characters that the column bands are measured against:
        ' 120 normally, or 210 when P_Orientation is 2.
        Lorien = 120
        If P_Orientation = 2 Then Lorien = 210
        Dim PrLine As Object
        PrLine = Val(Lorien) * 1000 / Val(LTitle)
        PrLine = Fix(Val(PrLine))
        'Get The Selected Range of Cells and store it in Variable
        Dim GridStRow As Object
        Dim GridEdRow As Object
        Dim GridStCol As Object
        Dim GridEdCol As Object
        ' The selection is captured before any loop moves Row and Col. Those later assignments
        ' change the grid's current cell, so reading the selection afterwards would give the wrong
        ' range.
        GridStRow = P_Tgt.Row
        GridEdRow = P_Tgt.RowSel
        GridStCol = P_Tgt.Col
        GridEdCol = P_Tgt.ColSel
        Dim PrintColor As Object
        PrintColor = 0
        ' A single-row selection means the whole grid, so rows 1 to Rows-1 are used and row 0 is
        ' left for the header text.
        If Val(GridStRow) = Val(GridEdRow) Then
            GridStRow = 1
            GridEdRow = P_Tgt.Rows - 1
        End If
        ' In the same way, a single-column selection widens to every column, 0 to Cols-1.
        If Val(GridStCol) = Val(GridEdCol) Then
            GridStCol = 0
            GridEdCol = P_Tgt.Cols - 1
        End If
        'Check whether Color Permitted
        For W_Loop = CInt(GridStCol) To CInt(GridEdCol)
            P_Tgt.Row = 1
            P_Tgt.Col = W_Loop
            If (P_Tgt.CellBackColor = System.Drawing.Color.Red) Then
                PrintColor = 5
                Exit For
            End If
        Next
        ' If no column is marked red, PrintColor becomes 6 when any column has zero width, and
        ' only visible columns are printed. A PrintColor of 0 prints every column.
        If PrintColor = 0 Then
            'Check whether the Cells contains 0 Width for Printing
            For W_Loop = CInt(GridStCol) To CInt(GridEdCol)
                P_Tgt.Row = 1
                P_Tgt.Col = W_Loop
                If P_Tgt.ColWidth(W_Loop) = 0 Then
                    PrintColor = 6
                    Exit For
                End If
            Next
        End If
        'Set The Column Width Safe Printing
        Dim PrintWidth As Object
        Dim MWidth As Object
        Dim PCol As Object
        Dim PCol1 As Object
        Dim PWidth As Object
        Dim PrintStr As Object
        MWidth = 0
        ' Splits the included columns into page-wide bands. Each column's character width is
        ' Fix((ColWidth+Hfont)/(LTitle*14)). For example, a width of 1120 at font 8 gives 1120/112
        ' = 10 characters. The widths are added up, and each band is recorded as "start-end" in
        ' the comma-separated Mstr.
        For W_Loop = CInt(GridStCol) To CInt(GridEdCol)
            P_Tgt.Row = 1
            P_Tgt.Col = W_Loop
            ' This inclusion test is repeated unchanged in the header and body loops, so all three
            ' passes agree on which columns are printed.
            If PrintColor = 0 Or P_Tgt.CellBackColor = System.Drawing.Color.Red Or (P_Tgt.ColWidth(W_Loop) > 0 And PrintColor = 6) Or W_Loop <= P_Tgt.FixedCols - 1 Then
                HWidth = P_Tgt.ColWidth(W_Loop) + Hfont
                If HWidth < -1 Then HWidth = 1000
                MWid = (HWidth / (LTitle * 14))
                MWid = Fix(Val(MWid))
                PrintWidth = Val(PrintWidth) + Val(MWid)
                'CHECK IF LANDSCAPE
                If Val(PrintWidth) = Val(Lorien) Then
                    PCol = W_Loop
                    ' The " - " form has spaces, but Val ignores them when the string is later
                    ' split on "-", so it still parses to the same two numbers.
                    RetStg = CStr(Val(PCol1)) & " - " & CStr(Val(PCol))
                    PCol1 = W_Loop + 1
                    PrintWidth = 0
                    PWidth = 0
                    ' Mstr starts as Nothing, which compares equal to an empty string, so the
                    ' first band is stored without a leading comma.
                    If Mstr = "" Then
                        Mstr = RetStg
                    Else
                        Mstr = Mstr & "," & RetStg
                    End If
                Else
                    ' If the total overshoots the page width, the band ends at the previous column
                    ' and this column starts the next band.
                    If Val(PrintWidth) > Val(Lorien) Then
                        PCol = W_Loop - 1
                        RetStg = CStr(Val(PCol1)) & "-" & CStr(Val(PCol))
                        PCol1 = W_Loop
                        PrintWidth = 0
                        PWidth = 0
                        If Mstr = "" Then
                            Mstr = RetStg
                        Else
                            Mstr = Mstr & "," & RetStg
                        End If
                    End If
                End If
            End If
            PWidth = PWidth + 1
        Next
        ' After the loop, W_Loop is one past GridEdCol, so this closes the last band at the final
        ' column. For example, columns 0 to 12 might give "0 - 5,6-12".
        PCol = W_Loop - 1
        RetStg = CStr(Val(PCol1)) & "-" & CStr(Val(PCol))
        PrintWidth = 0
        PWidth = 0
        If Mstr = "" Then
            Mstr = RetStg
        Else
            Mstr = Mstr & "," & RetStg
        End If
        Dim MAr As Object
        MAr = Split(Mstr, ",")

        RsTemp = New ADODB.Recordset
        RsCompany = New ADODB.Recordset

        ' Empties GridData so the report only shows the bands written by this call.
        RsTemp.Open("Delete * From GridData", G_Con, CurType)
        Dim K As Object
        Dim Chkstr As Object
        Dim ChkWid As Object
        Dim ColorStr As Object
        Dim ColLop As Object
        Dim Head As Object
        Dim CHead, ChkLng, CPrintHead As Object

        ' Each band adds one GridData row. Sno is the band index plus one, so the bands keep their
        ' left-to-right order.
        For K = LBound(MAr) To UBound(MAr)
            Chkstr = Split(MAr(K), "-")
            GridStCol = Val(Chkstr(0))
            GridEdCol = Val(Chkstr(1))

            PrintStr = ""
            Head = ""
            ChkWid = 0
            ' Builds the header line for the band from row 0. Each included column is padded or
            ' cut to exactly W_Cnt characters, so the header lines up with the body lines built
            ' the same way below.
            For W_Loop = GridStCol To GridEdCol
                P_Tgt.Row = 1
                P_Tgt.Col = W_Loop

                'Exclude the Color Column
                If PrintColor = 0 Or P_Tgt.CellBackColor = System.Drawing.Color.Red Or (P_Tgt.ColWidth(W_Loop) > 0 And PrintColor = 6) Or W_Loop <= P_Tgt.FixedCols - 1 Then


                    HWidth = Hfont + P_Tgt.ColWidth(W_Loop)        ' Add Extra for Font Change
                    If HWidth <= -1 Then HWidth = 1000
                    ChkWid = Val(ChkWid) + Val(HWidth)
                    W_Cnt = HWidth / (LTitle * 14)       '' Multiply by 14
                    W_Cnt = Fix(Val(W_Cnt))

                    CHead = LTrim(RTrim(P_Tgt.TextMatrix(0, W_Loop)))
                    ChkLng = Len(Trim(CStr(CHead)))
                    'Decide Whether right Or Left Justified Or Centered
                    If P_Tgt.ColAlignment(W_Loop) = 7 Then
                        'Right Justified
                        If ChkLng >= W_Cnt Then
                            CPrintHead = (Space(1)) + Left(CHead, W_Cnt - 2) + (Space(1))
                        Else
                            CPrintHead = Space(W_Cnt - ChkLng - 1) & (CHead) & (Space(1))
                        End If
                    Else
                        'Left Justified
                        If ChkLng >= W_Cnt Then
                            CPrintHead = Left(CHead, W_Cnt - 1) + (Space(1))
                        Else
                            CPrintHead = CHead & Space(W_Cnt - ChkLng)
                        End If
                    End If
                    If Head = "" Then
                        Head = CPrintHead
                    Else
                        Head = Head & CPrintHead
                    End If
                End If
            Next

            ' Builds the body text one grid row at a time, putting Chr(13) between lines. When the
            ' row's first non-fixed cell has the colour held in MOldColr, a line of ten spaces is
            ' added before the row.
            For W_Loop = GridStRow To GridEdRow
                P_Tgt.Col = P_Tgt.FixedCols
                P_Tgt.Row = W_Loop
                Dim MaxLen, RowLen, CPrint As Object
                Dim ColorLine As Object
                ColorLine = 0
                If P_Tgt.CellBackColor = CType(MOldColr, System.Drawing.Color) Then
                    If PrintStr = "" Then
                        PrintStr = Space(10)
                    Else
                        PrintStr = PrintStr & Chr(13) & Space(10)
                    End If
                End If
                Dim RowLen1, Hwndrow As Object
                ColorStr = ""
                Hwndrow = 0
                RowLen1 = ""
                RowLen = 0
                ' Widths are recalculated per column with the same formula as the header, so each
                ' cell takes exactly the header's character width.
                For ColLop = GridStCol To GridEdCol
                    HWidth = Hfont + P_Tgt.ColWidth(ColLop)        ' Add Extra for Font Change
                    If HWidth <= -1 Then HWidth = 1000
                    W_Cnt = HWidth / (LTitle * 14)       '' Multiply by 14
                    W_Cnt = Fix(Val(W_Cnt))

                    ' Whether a column is included is judged from row 1's colour, not from the
                    ' current row. This keeps the layout the same on every line.
                    P_Tgt.Row = 1
                    P_Tgt.Col = ColLop
                    'Exclude the Color Column
                    If PrintColor = 0 Or P_Tgt.CellBackColor = System.Drawing.Color.Red Or (P_Tgt.ColWidth(ColLop) > 0 And PrintColor = 6) Or ColLop <= P_Tgt.FixedCols - 1 Then

                        ' The data cell text is padded or cut with the same right- or left-justify
                        ' rules as the header.
                        CHead = LTrim(RTrim(P_Tgt.TextMatrix(W_Loop, ColLop)))
                        ChkLng = Len(Trim(CStr(CHead)))
                        'Decide Whether right Or Left Justified Or Centered
                        If P_Tgt.ColAlignment(ColLop) = 7 Then
                            'Right Justified
                            If ChkLng >= W_Cnt Then
                                CPrint = (Space(1)) + Left(CHead, W_Cnt - 2) + (Space(1))
                            Else
                                CPrint = Space(W_Cnt - ChkLng - 1) & (CHead) & (Space(1))
                            End If
                        Else
                            'Left Justified
                            If ChkLng >= W_Cnt Then
                                CPrint = Left(CHead, W_Cnt - 1) + (Space(1))
                            Else
                                CPrint = (CHead) & Space(W_Cnt - ChkLng)
                            End If

                        End If

                        If ColorStr = "" Then
                            ColorStr = CPrint
                        Else
                            ColorStr = ColorStr & CPrint
                        End If

                        ' RowLen remembers the width of the last included column. A following
                        ' Magenta cell's text is fitted to that width.
                        RowLen = W_Cnt
                    Else
                        ' An excluded column marked Magenta in row 1 is printed on a second line
                        ' (RowLen1) under the last included column. Its text replaces the last
                        ' MaxLen characters of RowLen1. For example, with 30 characters built and
                        ' MaxLen 10, the first 20 are kept and the 10-character text is appended.
                        If P_Tgt.CellBackColor = System.Drawing.Color.Magenta Then
                            If PrintColor > 0 Then
                                MaxLen = RowLen
                                CHead = LTrim(RTrim(P_Tgt.TextMatrix(W_Loop, ColLop)))
                                ChkLng = Len(Trim(CStr(CHead)))
                                If ChkLng > MaxLen Then
                                    CPrint = Left(CHead, MaxLen - 1) + (Space(1))
                                Else
                                    CPrint = (CHead) & Space(MaxLen - ChkLng)
                                End If
                                If RowLen1 = "" Then
                                    RowLen1 = CPrint
                                Else
                                    MstgLen = Len(RowLen1)
                                    MLen = MstgLen - MaxLen
                                    MStr1 = Left(RowLen1, MLen)
                                    RowLen1 = MStr1 & CPrint
                                End If
                                ' Hwndrow marks that this grid row has a second line to print.
                                Hwndrow = 5
                            End If
                        End If
                    End If
                    'This is for Colom 0 width so that we have to keep that space
                    If PrintColor > 0 And P_Tgt.CellBackColor = System.Drawing.Color.Red Then
                        If RowLen1 = "" Then
                            RowLen1 = Space(W_Cnt)
                        Else
                            RowLen1 = RowLen1 & Space(W_Cnt)
                        End If
                    End If
                Next
                'Adding All the Column
                If PrintStr = "" Then
                    PrintStr = ColorStr
                Else
                    PrintStr = PrintStr & Chr(13) & ColorStr
                End If
                ' The second line is added only when a Magenta cell was found in this row and a
                ' colour filter is active.
                If Val(Hwndrow) > 0 And PrintColor > 0 Then
                    If PrintStr = "" Then
                        PrintStr = RowLen1
                    Else
                        PrintStr = PrintStr & Chr(13) & RowLen1
                    End If
                End If

            Next
            ' The table is reopened for each band and closed after Update, so every band is saved
            ' as its own record before the next one is built.
            RsTemp.Open("Select * From GridData", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            RsTemp.AddNew()
            RsTemp.Fields("Sno").Value = Val(K) + 1
            RsTemp.Fields("Header").Value = Head
            RsTemp.Fields("Griddata").Value = PrintStr
            If P_CompanyHeader = 0 Then
                RsTemp.Fields("CompanyHeader").Value = False
            Else
                RsTemp.Fields("CompanyHeader").Value = True
            End If
            If P_ReportHeader = 0 Then
                RsTemp.Fields("ReportHeader").Value = False
            Else
                RsTemp.Fields("ReportHeader").Value = True
            End If
            If P_PageFooter = 0 Then
                RsTemp.Fields("PageFooter").Value = False
            Else
                RsTemp.Fields("PageFooter").Value = True
            End If
            If P_NoofPages = 0 Then
                RsTemp.Fields("Noofpages").Value = False
            Else
                RsTemp.Fields("Noofpages").Value = True
            End If
            If P_ReportDateTime = 0 Then
                RsTemp.Fields("Reportdatetime").Value = False
            Else
                RsTemp.Fields("Reportdatetime").Value = True
            End If
            ' The date and time location is written only when it is not blank, so a blank value
            ' leaves the field unset.
            If LTrim(RTrim(P_ReportDatetimeLocation)) <> "" Then RsTemp.Fields("ReportdatetimeLocation").Value = P_ReportDatetimeLocation

            ' Letter mode copies the five free-text values into the record for the letter layout.
            If (R_ShowLetter = 1) Then
                RsTemp.Fields("Field1").Value = R_Text1
                RsTemp.Fields("Field2").Value = R_Text2
                RsTemp.Fields("Field3").Value = R_Text3
                RsTemp.Fields("Field4").Value = R_Text4
                RsTemp.Fields("Field5").Value = R_Text5
            End If
            RsTemp.Update()
            RsTemp.Close()
        Next
        FrmRpt.Text = "Print Preview"
        Dim CApp As New CRAXDDRT.Application
        Dim CRep As CRAXDDRT.Report = Nothing
        Dim Repname As Object
        Repname = WArea & "\" & P_RptName


        CRep = CApp.OpenReport(Repname, 1)
        Dim CRTable1, CRTable2 As CRAXDDRT.DatabaseTable
        Dim CProp1 As CRAXDDRT.ConnectionProperties
        Dim CSec1 As CRAXDDRT.FieldObject
        Dim GSec As CRAXDDRT.FieldObject

        ' The report's first table is bound to the GridData recordset and the second to the
        ' Company recordset. The first table's connection is reset to ADOStrcnn through the ADO
        ' driver.
        CRTable1 = CRep.Database.Tables.Item(1)
        CRTable2 = CRep.Database.Tables.Item(2)
        CProp1 = CRTable1.ConnectionProperties
        CRTable1.DllName = "crdb_ado.dll"
        CProp1.DeleteAll()
        CProp1.Add("Connectionstring", ADOStrcnn)

        RsTemp.Open("Select * From GridData", G_Con, CursorTypeEnum.adOpenStatic)
        RsCompany.Open("Select * From  Company", G_Con, CursorTypeEnum.adOpenStatic)

        CRTable1.SetDataSource(RsTemp)
        CRTable1.Location = ((G_Con.Properties((7)).Value))
        CRTable2.SetDataSource(RsCompany)
        CRTable2.Location = ((G_Con.Properties((7)).Value))

        ' Saved data in the report file is discarded so the freshly bound recordsets are what the
        ' report shows.
        CRep.DiscardSavedData()
        CRep.ReportTitle = P_ReportTitle

        ' Letter mode takes its orientation from the parameter. Otherwise the report's printer
        ' setup is called and the orientation is read back from the report. The band widths above
        ' were already calculated from the P_Orientation that was passed in.
        If R_ShowLetter = 1 Then
            If P_Orientation = 1 Then
                CRep.PaperOrientation = CRAXDDRT.CRPaperOrientation.crPortrait
            Else
                CRep.PaperOrientation = CRAXDDRT.CRPaperOrientation.crLandscape
            End If
        Else

            CRep.PrinterSetup(0)
            P_Orientation = CRep.PaperOrientation
            If P_Orientation = 1 Then
                CRep.PaperOrientation = CRAXDDRT.CRPaperOrientation.crPortrait
            End If
            If P_Orientation = 2 Then
                CRep.PaperOrientation = CRAXDDRT.CRPaperOrientation.crLandscape
            End If
        End If

        ' The header and grid text objects are widened to the page-header section width so long
        ' fixed-width lines are not clipped. PHg is used for letters and PHd otherwise.
        If R_ShowLetter = 1 Then
            HWidth = CRep.Sections("PHg").Width
            CSec1 = CRep.Sections("PHg").ReportObjects("Header1")
            CSec1.Width = CRep.Sections("PHg").Width
            GSec = CRep.Sections("GH2").ReportObjects("Griddata1")
            GSec.Width = CRep.Sections("PHg").Width
        Else
            HWidth = CRep.Sections("PHd").Width
            CSec1 = CRep.Sections("PHd").ReportObjects("Header1")
            CSec1.Width = CRep.Sections("PHd").Width
            GSec = CRep.Sections("GH2").ReportObjects("Griddata1")
            GSec.Width = CRep.Sections("PHd").Width
        End If

        Dim OptGrid_Click As Object = Nothing
        Dim tempDate As Object
        Dim fso As Object

        ' The export file name is the letter number, the first 20 characters of R_Pcode with
        ' spaces turned to underscores, the send date, and the hour and second. For example:
        ' "15_ABC_TRADERS_<send date>_10-42" in the OPERATION\MAILDOC folder.
        If R_ShowLetter = 1 Then
            tempDate = LtrSendDate & "_" & Format(Now(), "hh-ss")
            fso = ""
            fso = Left(R_Pcode, 20)
            fso = Replace(fso, " ", "_")
            PFile = WAreaAppPath & "\OPERATION\MAILDOC\" & R_Ltr & "_" & fso & "_" & tempDate
        End If
        Dim PdfFile1 As Object
        PdfFile1 = R_Ltr & "_" & fso & "_" & tempDate
        ' R_Doc 1 adds a .doc extension and R_Doc 0 adds .pdf, matching the export choice below.
        If R_Doc = 1 Then
            PdfFile1 = PdfFile1 & ".doc"
        ElseIf R_Doc = 0 Then
            PdfFile1 = PdfFile1 & ".pdf"
        End If

        ' In letter mode, R_Doc takes priority and exports rich text to a .doc file. Otherwise
        ' R_Pdf = 1 exports a PDF, and if neither is set nothing is exported. Export(False) writes
        ' the file without prompting.
        If R_ShowLetter = 1 Then
            If R_Doc = 1 Then
                CRep.ExportOptions.DestinationType = CRAXDDRT.CRExportDestinationType.crEDTDiskFile
                CRep.ExportOptions.FormatType = CRAXDDRT.CRExportFormatType.crEFTRichText
                CRep.ExportOptions.DiskFileName = PFile & ".doc"
                CRep.Export(False)
            ElseIf R_Pdf = 1 Then
                CRep.ExportOptions.DiskFileName = PFile & ".pdf"
                CRep.ExportOptions.DestinationType = CRAXDDRT.CRExportDestinationType.crEDTDiskFile
                CRep.ExportOptions.FormatType = CRAXDDRT.CRExportFormatType.crEFTPortableDocFormat
                CRep.Export(False)
            End If
        Else
            ' Outside letter mode, the result either shows the Sk_FrmReport form or prints the
            ' report through PrintOutEx.
            If OptGrid_Click = 0 Then
                FrmRpt.Show()
            Else
                CRep.PrintOutEx(True, , , , , )
            End If
        End If

        ' The recordsets are closed only after the report has been exported, shown or printed,
        ' because the report was bound to them.
        RsTemp.Close()
        RsCompany.Close()
        FrmRpt = Nothing
        ' When mail is enabled in settings, the party record matching pcode is read into local
        ' fields. pcode is an Integer, so only a number can reach the SQL text. Message boxes show
        ' the code and when the mail step starts and finishes.
        If asMdlXML.UseMAIL Then
            Dim pName As String = String.Empty
            Dim pCity As String = String.Empty
            Dim pAddress1 As String = String.Empty
            Dim pAddress2 As String = String.Empty
            Dim pPhone1 As String = String.Empty
            Dim pPhone2 As String = String.Empty
            Dim pPhone3 As String = String.Empty
            Dim pstate As String = String.Empty
            Dim ppincode As String = String.Empty
            Dim pbstno As String = String.Empty
            Dim pcstno As String = String.Empty
            Dim pfaxno As String = String.Empty
            Dim pemail As String = String.Empty
            Dim pdlno As String = String.Empty
            Dim pContactPerson As String = String.Empty

            Dim MailType As String = String.Empty
            Dim PartyCode As Integer = 0
            MailType = ""

            pName = ""
            pCity = ""
            pAddress1 = ""
            pAddress2 = ""
            pPhone1 = ""
            pPhone2 = ""
            pPhone3 = ""
            pstate = ""
            ppincode = ""
            pbstno = ""
            pcstno = ""
            pfaxno = ""
            pemail = ""
            pdlno = ""
            pContactPerson = ""
            MailType = "MAIL"
            MsgBox("Partyt Pcode" & pcode)
            PartyCode = pcode
            Dim RowCnt As Int32
            Dim SqlStrc As String = String.Empty
            SqlStrc = ""
            SqlStrc = "Select * from party where pcode=" & PartyCode

            Dim RsCls As ADODB.Recordset

            RsCls = New ADODB.Recordset
            RsCls.Open(SqlStrc, G_Con, CursorTypeEnum.adOpenStatic)
            RowCnt = RsCls.RecordCount
            ' The fields are read only when the query returned a row, so an unknown code leaves
            ' every field empty.
            If RowCnt > 0 Then
                pName = RsCls.Fields("pname").Value
                pCity = RsCls.Fields("city").Value
                pAddress1 = RsCls.Fields("address1").Value
                pAddress2 = RsCls.Fields("address2").Value
                pPhone1 = RsCls.Fields("phone1").Value
                pPhone2 = RsCls.Fields("phone2").Value
                pPhone3 = RsCls.Fields("phone3").Value
                pstate = RsCls.Fields("state").Value
                ppincode = RsCls.Fields("pincode").Value
                pbstno = RsCls.Fields("bstno").Value
                pcstno = RsCls.Fields("cstno").Value
                pfaxno = RsCls.Fields("faxno").Value
                pemail = RsCls.Fields("email").Value
                pdlno = RsCls.Fields("dlno").Value
                pContactPerson = RsCls.Fields("contactperson").Value
            End If
            RsCls.Close()
            MsgBox("Invoice Mail start")


            MsgBox("Invoice Mail Completed")
        End If
    End Function


End Module
