' Helper routines for a forms program: a progress window that is shown, updated and hidden through
' three functions, a date-aware sort for a hierarchical flex grid, trimming helpers, and text
' printing of a voucher column header. The header path runs in two steps. ProdColumnHeaderAccount
' fills the parallel Tabs and tval arrays from the layout flags in pms.Mytable900 and sorts them
' by column. VoucherPrintDosGeneral4444HalfPageHead then prints those captions to file number 1,
' calling PrintStyle to write the control bytes first. The progress functions share the value -1
' of StaticInitDone as the sign that the window is up.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Sk_ModGlobalForDAO



    ''' <summary>
    ''' Sets up and shows the progress window. It clears the picture and reloads it from ImageList3
    ''' by BackGroundImage, colours the three labels with FontColor, records ImageSet in
    ''' lblImageSet, starts the timer and writes the caption and narration. P_MaxPrg and P_CurrPrg
    ''' are not read. On Error GoTo L1 with Resume Next carries on at the statement after any that
    ''' fails.
    ''' </summary>
    Function Sk_ShowProgressWnd(Optional ByRef P_MaxPrg As Integer = 0, Optional ByRef P_CurrPrg As Integer = 0, Optional ByRef P_Caption As String = "", Optional ByRef P_Narration As Object = Nothing, Optional ByRef OwnerForm As Object = Nothing, Optional ByRef asDisableFormWhileProgress As Boolean = True, Optional ByRef ImageSet As Short = 1, Optional ByRef BackGroundImage As Short = 6, Optional ByRef FontColor As String = "&H8000000F") As Object
        Dim WinPrg As Object
        Dim StaticInitDone As Integer
        On Error GoTo L1
        If StaticInitDone >= 0 Then
            ' Clearing the picture and calling DoEvents lets the window repaint blank before the
            ' new background is loaded.
            WinPrg.Picture() = Nothing : System.Windows.Forms.Application.DoEvents()


            WinPrg.Picture() = WinPrg.ImageList3.ListImages(BackGroundImage).Picture
            WinPrg.Label1.ForeColor = FontColor
            WinPrg.Label2.ForeColor = FontColor
            WinPrg.Label3.ForeColor = FontColor
            WinPrg.lblImageSet.text = ImageSet


            System.Windows.Forms.Application.DoEvents()
            ' With an owner, asDisableFormWhileProgress decides whether that form stays usable
            ' while progress shows; without an owner no form is disabled.
            If OwnerForm Is Nothing = False Then
                If asDisableFormWhileProgress = True Then OwnerForm.Enabled = False Else OwnerForm.Enabled = True
            End If
            WinPrg.Timer1.Enabled = True
            WinPrg.Label1.text = ""
            WinPrg.Label1.text = P_Caption
            ' Check1 is reset to 0 because Sk_SetProgress treats a value of 1 as the signal to
            ' stop and close.
            WinPrg.Check1.Value = 0
            WinPrg.Label2.text = ""
            WinPrg.Label2.text = P_Narration
            ' An owner makes the window show as owned by that form; otherwise it shows unowned.
            If OwnerForm Is Nothing = False Then
                WinPrg.WhatsThisMode()
                WinPrg.Show(, OwnerForm)
            Else
                WinPrg.Show()
            End If
            ' -1 is the shown marker that Sk_SetProgress and Sk_HideProgressWnd test for.
            StaticInitDone = -1
        End If
        WinPrg = Nothing
        StaticInitDone = 0
        Exit Function
L1:
        Resume Next
    End Function

    'Set Progress
    Function Sk_SetProgress(Optional ByRef P_MSG As String = "", Optional ByRef P_MaxPrg As Integer = 0, Optional ByRef P_CurrPrg As Integer = 0, Optional ByRef AddValue As Boolean = True) As Object
        ' Writes P_MSG to the narration label and keeps the timer running. When Check1 has become
        ' 1, it stops the timer, closes the window and returns 1; otherwise it returns -1.
        ' P_MaxPrg, P_CurrPrg and AddValue are not read.
        On Error Resume Next
        Dim WinPrg As Object
        Dim StaticInitDone As Integer


        If StaticInitDone = -1 Then
            System.Windows.Forms.Application.DoEvents()

            WinPrg.Label2.text = P_MSG
            WinPrg.Timer1.Enabled = True

            If WinPrg.Check1.Value = 1 Then StaticInitDone = 1 : WinPrg.Timer1.Enabled = False : WinPrg.close()
            Sk_SetProgress = StaticInitDone
        End If
        WinPrg = Nothing
        StaticInitDone = 0

    End Function

    ''' <summary>
    ''' When the shown marker is -1, stops the timer and closes the window, setting the marker back
    ''' to 0.
    ''' </summary>
    Function Sk_HideProgressWnd() As Object
        On Error Resume Next
        Dim WinPrg As Object
        Dim StaticInitDone As Integer
        If StaticInitDone = -1 Then
            WinPrg.Timer1.Enabled = False
            StaticInitDone = 0
            WinPrg.close()
        End If
        WinPrg = Nothing
        StaticInitDone = 0
    End Function
    ''' <summary>
    ''' Sorts the grid rows by the dates in column BaseK rather than by their text. Each date
    ''' becomes its OLE Automation serial number in a zero-width extra column. The grid sorts
    ''' numerically on that column, and the column is then removed. ASCDESC = 0 selects 4, the
    ''' grid's numeric descending sort; any other value selects 3, numeric ascending.
    ''' </summary>
    Public Sub K_CustomDateSort14_08_08(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef BaseK As Object = 0, Optional ByRef ASCDESC As Object = 0)

        Dim StartRow As Integer
        Dim EndRow As Integer
        Dim RowK As Integer
        Dim ColK As Integer
        Dim CellValue As Object
        Dim i As Integer
        Dim BaseKK As Object = BaseK
        On Error GoTo g
        RowK = target.Row
        StartRow = target.FixedRows
        EndRow = target.Rows - 1

        ' The helper column is appended last and given width 0, so its values never show.
        target.Cols = target.Cols + 1
        ColK = target.Cols - 1
        target.ColWidth(ColK) = 0

        For i = StartRow To EndRow
            ' A serial number grows with the date, so dates compare correctly as numbers even
            ' where their text, such as day-first strings, would sort in another order.
            CellValue = DateValue(target.TextMatrix(i, BaseKK)).ToOADate
            target.TextMatrix(i, ColK) = CellValue
        Next
        ' Sort acts on the current column, so Col moves to the helper column before Sort is set.
        target.Col = ColK
        If ASCDESC = 0 Then
            target.Sort = 4
        Else
            target.Sort = 3
        End If

        ' The sort has already reordered whole rows, so dropping the helper column keeps the new
        ' order.
        target.Cols = target.Cols - 1

        ' Col goes back to the date column the rows were sorted by.
        target.Col = BaseKK

        EndRow = 0
        StartRow = 0
        RowK = 0
        BaseKK = Nothing
        i = 0
        ColK = 0
        CellValue = Nothing
        Exit Sub
g:
        Resume Next
    End Sub
    ''' <summary>
    ''' Removes leading and trailing spaces from TXT.
    ''' </summary>
    Function AllTrim_NEEDNOT121017(ByRef TXT As Object) As Object
        On Error Resume Next
        AllTrim_NEEDNOT121017 = LTrim(RTrim(TXT))
    End Function


    ''' <summary>
    ''' Str puts a leading space before non-negative numbers, so Str(5) gives a space then 5, and
    ''' trimming leaves just 5.
    ''' </summary>
    Function AllTrimT_NEEDNOT121017(ByRef TXT As Object) As Object
        On Error Resume Next
        AllTrimT_NEEDNOT121017 = LTrim(RTrim(Str(TXT)))
    End Function
    ''' <summary>
    ''' Builds the header layout for a product voucher from pms.Mytable900. For each of the serial
    ''' number, product, amount/rate and net sale amount columns whose flag is True, it adds the
    ''' column's print position to Tabs and its caption to tval, starting at index 1. It returns how
    ''' many were added, from 0 to 4, so both arrays must reach index 4 when all flags are on.
    ''' </summary>
    Function ProdColumnHeaderAccount(ByRef Tabs() As Short, ByRef tval() As String) As Object
        Dim Tabstr As String = String.Empty
        Dim MDC As String = String.Empty
        Dim Tab1 As New FixedLengthString(7)
        Dim tval1 As New FixedLengthString(9)
        Dim Total As Double
        Dim l As Integer
        Dim K As Integer
        Dim J As Integer
        Dim I As Integer
        Dim Tab2 As Double
        Dim Tab3 As Integer
        Dim MultiCopy As Integer
        Dim NewLinePos As Integer
        Dim GoDownLines As Integer
        Dim StartPos As Integer
        Dim tpos As Integer
        Dim lastvoucherno As Double

        On Error GoTo LedgerName

        Dim tval2 As Integer

        lastvoucherno = 0
        Dim lastvoucherdate As Double
        Dim chknarnum As Integer = 0
        Dim tabtot As Integer = 0

        With pms.Mytable900
            If .Fields("sno").Value = True Then
                tabtot = tabtot + 1
                Tabs(tabtot) = .Fields("snocol").Value
                If pms.Mytable900.Fields("snoprint").Value.ToString.Trim.Length > 0 Then
                    tval(tabtot) = pms.Mytable900.Fields("snoprint").Value.ToString.Trim
                Else
                    ' An empty caption becomes one space, so the slot still prints and keeps its
                    ' column.
                    tval(tabtot) = " "
                End If
            End If
            If .Fields("product").Value = True Then
                tabtot = tabtot + 1
                Tabs(tabtot) = .Fields("productcol").Value
                If pms.Mytable900.Fields("productprint").Value.ToString.Trim.Length > 0 Then
                    tval(tabtot) = pms.Mytable900.Fields("productprint").Value.ToString.Trim
                Else
                    tval(tabtot) = " "
                End If
            End If
            If .Fields("amountrate").Value = True Then
                tabtot = tabtot + 1
                Tabs(tabtot) = .Fields("amountratecol").Value
                If pms.Mytable900.Fields("amountrateprint").Value.ToString.Trim.Length > 0 Then
                    ' Amount captions of up to 7 characters (the length of Tab1) are
                    ' right-justified in the 9-character tval1. Rate therefore becomes five spaces
                    ' followed by Rate, lining up with right-aligned figures. Longer captions are
                    ' kept as they are.
                    If pms.Mytable900.Fields("amountrateprint").Value.ToString.Trim.Length <= Tab1.Value.Length Then
                        tval1.Value = RSet(pms.Mytable900.Fields("amountrateprint").Value.ToString.Trim, tval1.Value.Length)
                        tval(tabtot) = tval1.Value
                    Else
                        tval(tabtot) = pms.Mytable900.Fields("amountrateprint").Value.ToString.Trim
                    End If
                Else
                    tval(tabtot) = " "
                End If
            End If
            If .Fields("netsaleamount").Value = True Then
                tabtot = tabtot + 1
                Tabs(tabtot) = .Fields("netsaleamountcol").Value
                If pms.Mytable900.Fields("netsaleamountprint").Value.ToString.Trim.Length > 0 Then
                    If pms.Mytable900.Fields("netsaleamountprint").Value.ToString.Trim.Length <= Tab1.Value.Length Then
                        tval1.Value = RSet(pms.Mytable900.Fields("netsaleamountprint").Value.ToString.Trim, tval1.Value.Length)
                        tval(tabtot) = tval1.Value
                    Else
                        tval(tabtot) = pms.Mytable900.Fields("netsaleamountprint").Value.ToString.Trim
                    End If
                Else
                    tval(tabtot) = " "
                End If
            End If
        End With

        ' Bubble sort of Tabs into ascending order, swapping tval along with it so each caption
        ' stays with its position. Example: positions 1, 6, 40, 30 become 1, 6, 30, 40, and the
        ' last two captions are exchanged. The header printer moves right with TAB, so a smaller
        ' position after a larger one would start a new line.
        For J = 1 To tabtot - 1
            For K = 1 To tabtot - J
                If Tabs(K) > Tabs(K + 1) Then
                    ' Tabstr holds the swapped position as text, and CShort turns it back.
                    Tabstr = CStr(Tabs(K))
                    Tabs(K) = Tabs(K + 1)
                    Tabs(K + 1) = CShort(Tabstr)
                    MDC = tval(K)
                    tval(K) = tval(K + 1)
                    tval(K + 1) = MDC
                End If
            Next K
        Next J

        ' The count is set as the result here, so clearing tabtot below does not change it.
        ProdColumnHeaderAccount = tabtot

        MDC = Nothing
        J = 0
        K = 0
        tabtot = 0
        l = 0
        Total = 0
        NewLinePos = 0
        I = 0
        Tab2 = 0
        Tab3 = 0
        MultiCopy = 0
        tpos = 0
        GoDownLines = 0
        StartPos = 0

        lastvoucherno = Nothing
        lastvoucherdate = Nothing
        chknarnum = 0


        Tabstr = Nothing

        Tab1 = Nothing
        tval1 = Nothing
        tval2 = Nothing

        Exit Function
LedgerName:
        Resume Next
    End Function
    ''' <summary>
    ''' Prints the voucher column header to file number 1: a dash rule of prodlinesize characters,
    ''' the caption row built from Tabs and tval, and a closing rule. When page2 is on, each rule
    ''' and the caption row print a second time on the same line, shifted right, so two half-page
    ''' copies sit side by side. The function returns the header's line count for the caller.
    ''' </summary>
    Function VoucherPrintDosGeneral4444HalfPageHead(ByRef InP As Object, ByRef Tabs() As Short, ByRef tval() As String) As Short
        Dim NewPagePos As Integer
        Dim E1 As Integer
        Dim GoDownLines As Object
        Dim NewLinePos As Integer

        On Error GoTo LedgerName

        pms.Mytable3.Index = "party1"
        Dim postfix As String = String.Empty
        Dim prefix As String = String.Empty
        If Not IsDBNull(pms.Mytable1000.Fields("prefix").Value) Then
            prefix = CType(pms.Mytable1000.Fields("prefix").Value, String)
        Else
            prefix = ""
        End If
        If Not IsDBNull(pms.Mytable1000.Fields("suffix").Value) Then
            postfix = CType(pms.Mytable1000.Fields("suffix").Value, String)
        Else
            postfix = ""
        End If
        ' TAB(1) moves output to column 1, on a new line if text is already on the current one,
        ' before the three control bytes are sent.
        Print(1, TAB(1), Chr(27) & Chr(33) & Chr(0))
        Print(1, New String("-", CType(pms.Mytable900.Fields("prodlinesize").Value, Integer)))

        ' The second rule starts at column page2posline, on the same line as the first.
        If pms.Mytable900.Fields("page2").Value = True Then
            NewLinePos = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(NewLinePos), New String("-", CType(pms.Mytable900.Fields("prodlinesize").Value, Integer)))
        End If

        ' GoDownLines starts as Nothing, which counts as 0, so the three increments give 3.
        GoDownLines += 1
        Call PrintStyle(pms.Mytable900)
        ' Positions of 0 are empty slots and are skipped. With hline on, each caption is prefixed
        ' with a bar: Rate at position 30 prints |Rate from column 30. One more bar closes the row
        ' after the last caption.
        For E1 = 1 To UBound(Tabs)

            If Tabs(E1) > 0 Then
                If pms.Mytable900.Fields("hline").Value = False Then
                    Print(1, TAB(Tabs(E1)), tval(E1))
                Else
                    Print(1, TAB(Tabs(E1)), "|" & tval(E1))
                End If
            End If
        Next E1

        If pms.Mytable900.Fields("hline").Value = False Then
        Else
            Print(1, "|")
        End If

        ' The second copy adds page2pos to every position; a missing page2pos counts as 0.
        If pms.Mytable900.Fields("page2").Value = True Then
            If Not IsDBNull(pms.Mytable900.Fields("page2pos").Value) Then
                NewPagePos = pms.Mytable900.Fields("page2pos").Value
            Else
                NewPagePos = 0
            End If
            For E1 = 1 To UBound(Tabs)
                If Tabs(E1) > 0 Then
                    If pms.Mytable900.Fields("hline").Value = False Then
                        Print(1, TAB(NewPagePos + Tabs(E1)), tval(E1))
                    Else
                        Print(1, TAB(NewPagePos + Tabs(E1)), "|" & tval(E1))
                    End If
                End If
            Next E1
            If pms.Mytable900.Fields("hline").Value = False Then
            Else
                Print(1, "|")
            End If
        End If


        GoDownLines += 1
        Print(1, TAB(1), Chr(27) & Chr(33) & Chr(0))
        Print(1, New String("-", CType(pms.Mytable900.Fields("prodlinesize").Value, Integer)))


        If pms.Mytable900.Fields("page2").Value = True Then
            If Not IsDBNull((pms.Mytable900.Fields("page2posline").Value)) Then
                NewLinePos = pms.Mytable900.Fields("page2posline").Value
            Else
                NewLinePos = 0
            End If
            Print(1, TAB(NewLinePos), New String("-", CType(pms.Mytable900.Fields("prodlinesize").Value, Integer)))
        End If
        GoDownLines += 1


        VoucherPrintDosGeneral4444HalfPageHead = GoDownLines
        NewPagePos = 0
        E1 = 0
        GoDownLines = Nothing
        NewLinePos = 0
        postfix = Nothing
        prefix = Nothing
        Exit Function
LedgerName:
        Resume Next
    End Function
    ''' <summary>
    ''' Writes the control bytes for the text style numbered 1 to 6 in printmidstyle, each after
    ''' TAB(1). Styles 4, 5 and 6 send the same first three bytes as styles 1, 2 and 3 and then add
    ''' Chr(27), Chr(45), Chr(49). Any other value writes nothing.
    ''' </summary>
    Function PrintStyle(Optional ByRef Mytable900 As Object = "") As Object
        On Error Resume Next
        If Mytable900.Fields("printmidstyle").Value = 1 Then

            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(1))
        ElseIf Mytable900.Fields("printmidstyle").Value = 2 Then
            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(4))
        ElseIf Mytable900.Fields("printmidstyle").Value = 3 Then
            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(0))
        ElseIf Mytable900.Fields("printmidstyle").Value = 4 Then
            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(1) & Chr(27) & Chr(45) & Chr(49))
        ElseIf Mytable900.Fields("printmidstyle").Value = 5 Then
            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(4) & Chr(27) & Chr(45) & Chr(49))
        ElseIf Mytable900.Fields("printmidstyle").Value = 6 Then
            Print(1, TAB(1), Chr(27) & Chr(33) & Chr(0) & Chr(27) & Chr(45) & Chr(49))
        End If

    End Function


End Module
