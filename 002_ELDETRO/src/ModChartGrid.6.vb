' Copies chart text formatting into a form's text box, offers a flex grid's right-aligned columns
' for choosing in a dialog, and sorts grid rows by date. TxtFontSet reads a font from one part of
' an MSChart and applies it to kForm4.Text1, so kForm4 must be assigned first. S_Total_Selection
' fills kForm6.List1, shows kForm6 as a modal dialog and closes it afterwards. K_CustomDateSort
' sorts all non-fixed rows itself, but hands a multi-row selection to DateWiseSortK. Every routine
' runs under On Error Resume Next, so failures are skipped silently rather than raised.
Partial Module ModChartGrid
    ''' <summary>
    ''' Late-bound form whose Text1 control receives the font and text; while it is Nothing, every
    ''' step in TxtFontSet fails and is skipped without notice.
    ''' </summary>
    Friend kForm4 As Object

    '*****GSTR-2
    Public Structure AutoFuncK
        Dim ValK As Object
        ''' <summary>
        ''' One-character fixed-length field, marshalled as an inline array of a single Char.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> Dim OptK() As Char
    End Structure

    Public Sub TxtFontSet(ByRef tar As AxMSChart20Lib.AxMSChart, ByRef tt As Object)
        Dim crfont As Object
        On Error Resume Next

        crfont = kForm4.Text1
        ' tt picks the source: "T" is the title, "F" the footnote, "A" the first X-axis title, and
        ' any numeric value such as "2" is the legend font with the legend text of series 2.
        If tt = "T" Then
            crfont.FontName = tar.Title.VtFont.Name
            crfont.FontSize = tar.Title.VtFont.Size
            ' Effect and Style are compared by exact equality, so a value that combines
            ' strikethrough and underline sets neither flag. Flags are only ever set to True, so
            ' bold or italic left on Text1 by an earlier call stays on.
            If tar.Title.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectStrikeThrough Then
                crfont.FontStrikethru = True
            End If
            If tar.Title.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectUnderline Then
                crfont.FontUnderline = True
            End If
            If tar.Title.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleBold Then
                crfont.FontBold = True
            End If
            If tar.Title.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleItalic Then
                crfont.FontItalic = True
            End If
            ' The chart keeps colour as separate red, green and blue parts, and RGB packs them
            ' into the single colour value that ForeColor expects.
            crfont.ForeColor = RGB(tar.Title.VtFont.VtColor.Red, tar.Title.VtFont.VtColor.Green, tar.Title.VtFont.VtColor.Blue)
            crfont.Text = tar.TitleText
        ElseIf tt = "F" Then
            crfont.FontName = tar.Footnote.VtFont.Name
            crfont.FontSize = tar.Footnote.VtFont.Size
            If tar.Footnote.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectStrikeThrough Then
                crfont.FontStrikethru = True
            End If
            If tar.Footnote.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectUnderline Then
                crfont.FontUnderline = True
            End If
            If tar.Footnote.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleBold Then
                crfont.FontBold = True
            End If
            If tar.Footnote.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleItalic Then
                crfont.FontItalic = True
            End If
            crfont.ForeColor = RGB(tar.Footnote.VtFont.VtColor.Red, tar.Footnote.VtFont.VtColor.Green, tar.Footnote.VtFont.VtColor.Blue)
            crfont.Text = tar.FootnoteText
        ElseIf tt = "A" Then
            crfont.FontName = tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Name
            crfont.FontSize = tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Size
            If tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectStrikeThrough Then
                crfont.FontStrikethru = True
            End If
            If tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectUnderline Then
                crfont.FontUnderline = True
            End If
            If tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleBold Then
                crfont.FontBold = True
            End If
            If tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleItalic Then
                crfont.FontItalic = True
            End If
            crfont.ForeColor = RGB(tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.VtColor.Red, tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.VtColor.Green, tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.VtFont.VtColor.Blue)
            crfont.Text = tar.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX, 1).AxisTitle.Text
        ElseIf IsNumeric(tt) Then
            crfont.FontName = tar.Legend.VtFont.Name
            crfont.FontSize = tar.Legend.VtFont.Size
            If tar.Legend.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectStrikeThrough Then
                crfont.FontStrikethru = True
            End If
            If tar.Legend.VtFont.Effect = MSChart20Lib.VtFontEffect.VtFontEffectUnderline Then
                crfont.FontUnderline = True
            End If
            If tar.Legend.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleBold Then
                crfont.FontBold = True
            End If
            If tar.Legend.VtFont.Style = MSChart20Lib.VtFontStyle.VtFontStyleItalic Then
                crfont.FontItalic = True
            End If
            crfont.ForeColor = RGB(tar.Legend.VtFont.VtColor.Red, tar.Legend.VtFont.VtColor.Green, tar.Legend.VtFont.VtColor.Blue)
            ' Val turns the numeric tt into the series index, and CShort needs it to fit a 16-bit
            ' integer.
            crfont.Text = tar.Plot.SeriesCollection(CShort(Val(tt))).LegendText
        End If
        crfont = Nothing

    End Sub

    Public Function S_Total_Selection(ByRef grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        Dim B As Object, C As Object, Key As Object
        On Error Resume Next
        With kForm6
            .List1.Items.Clear()
            ' Starts after the fixed columns and skips the current column.
            For B = grid.FixedCols To grid.Cols - 1
                If B <> grid.Col Then
                    ' Only right-aligned columns are listed (grid alignment codes 6, 7 and 8), and
                    ' they are treated as numeric, as the message below says.
                    If grid.ColAlignment(B) = 6 Or grid.ColAlignment(B) = 7 Or grid.ColAlignment(B) = 8 Then
                        ' Each entry shows the column's header text from row 0.
                        .List1.Items.Add(grid.TextMatrix(0, B))
                        .List1.SelectedValue = B
                        .List1.SelectedIndex = 0
                    End If
                End If
            Next
            If .List1.Items.Count <= 0 Then
                MsgBox("No Numeric Column", vbInformation)
                C = False
            Else
                kForm6.ShowDialog()
            End If

        End With
        ' C is set only on the empty-list path, so after the dialog the Else branch closes the
        ' form and the function returns its default value.
        If C = True Then
            Key = 13
            S_Total_Selection = S_Total_Selection1(Key)
            kForm6.Close()
        Else
            kForm6.Close()
        End If
    End Function

    ''' <summary>
    ''' Maps a key code to a result: 27 (Escape) or any key other than 13 gives "E", while 13
    ''' (Enter) returns at once with the String default.
    ''' </summary>
    Public Function S_Total_Selection1(ByRef Key As Object) As String
        On Error Resume Next
        If Key = 27 Then
            S_Total_Selection1 = "E"
        ElseIf Key = 13 Then
            Exit Function
        Else
            S_Total_Selection1 = "E"
        End If

    End Function

    Public Sub K_CustomDateSort(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef BaseK As Object = 0, Optional ByRef ASCDESC As Object = 0)
        Dim i As Integer, S As Integer, k As Integer, j As Integer
        Dim DK As Integer, CK As Integer
        Dim VR As Object
        On Error Resume Next
        S = BaseK
        j = target.Row
        ' With a single row selected, the grid's Sort orders all non-fixed rows. A multi-row
        ' selection would limit the sort to that range, so it goes to DateWiseSortK instead.
        If target.Row <> target.RowSel Then
            DateWiseSortK(target, BaseK, 1, ASCDESC)
            Exit Sub
        End If
        With target
            CK = .FixedRows
            DK = .Rows - 1
            ' Adds a zero-width helper column at the far right to hold a numeric key for each row.
            .Cols = .Cols + 1
            k = .Cols - 1
            .ColWidth(k) = 0
            For i = CK To DK
                ' ToOADate turns a date into a day count, so a later date gives a larger number
                ' and a numeric sort puts the rows in calendar order. A cell that fails to parse
                ' skips this assignment and reuses the previous row's number.
                VR = DateValue(.TextMatrix(i, S)).ToOADate
                .TextMatrix(i, k) = VR
            Next
            .Col = k
            If ASCDESC = 0 Then
                ' Sort code 4 is numeric descending and 3 is numeric ascending, so the default
                ' ASCDESC of 0 puts the newest dates first.
                .Sort = 4
            Else
                .Sort = 3
            End If
            ' The key values moved with their rows during the sort, so dropping the last column
            ' now removes them.
            .Cols = .Cols - 1
            .Col = S
            CK = 0
            DK = 0
            j = 0
            S = 0
            i = 0
            k = 0
            VR = vbNullString
        End With
    End Sub
End Module
