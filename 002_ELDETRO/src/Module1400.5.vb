' Moves the selected product row of the MSHFlexList grid back into the form's entry fields for
' editing. Its amounts are first subtracted from the running totals, then its cells are blanked
' instead of the row being removed, so a blank first column marks an empty row.
Partial Module Module1400
    Public Sub SampleListProdAddUp(ByVal Form305)
        ' Errors are skipped silently, so a failure midway can leave the totals reduced but the
        ' fields unfilled.
        On Error Resume Next
        Dim rowPos As Integer
        With Form305
            rowPos = .MSHFlexList.Row
            ' Row 0 is never read as data.
            If rowPos = 0 Then Exit Sub
            ' Returning on a blank row stops its amounts from being subtracted from the totals
            ' twice.
            If .MSHFlexList.TextMatrix(rowPos, 0).Trim.Length <= 0 Then Exit Sub
            .txtIndPos.Text = rowPos
            ' Val reads non-numeric text as 0. Example: Text12 at 500 with column 9 at 120 becomes
            ' 380.
            .Text20.Text = Val(.Text20.Text) - 1
            .Text12.Text = Val(.Text12.Text) - Val(.MSHFlexList.TextMatrix(rowPos, 9))
            .Text40.Text = Val(.Text40.Text) - Val(.MSHFlexList.TextMatrix(rowPos, 13))
            .Text4.Text = Val(.Text4.Text) - Val(.MSHFlexList.TextMatrix(rowPos, 11))
            ' Grid columns 0 to 19 map one-to-one onto these fields and onto the blanking below;
            ' keep both blocks in step when the grid layout changes.
            .TextPrd.Text = .MSHFlexList.TextMatrix(rowPos, 0)
            .Text51.Text = .MSHFlexList.TextMatrix(rowPos, 1)
            .Text13.Text = .MSHFlexList.TextMatrix(rowPos, 2)
            .Text43.Text = .MSHFlexList.TextMatrix(rowPos, 3)
            .Text23.Text = .MSHFlexList.TextMatrix(rowPos, 4)
            .Text19.Text = .MSHFlexList.TextMatrix(rowPos, 5)
            .Text45.Text = .MSHFlexList.TextMatrix(rowPos, 6)
            .Text8.Text = .MSHFlexList.TextMatrix(rowPos, 7)
            .Text32.Text = .MSHFlexList.TextMatrix(rowPos, 8)
            .Text9.Text = .MSHFlexList.TextMatrix(rowPos, 9)
            .Text21.Text = .MSHFlexList.TextMatrix(rowPos, 10)
            .Text33.Text = .MSHFlexList.TextMatrix(rowPos, 11)
            .Combo10.Text = .MSHFlexList.TextMatrix(rowPos, 12)
            .Text35.Text = .MSHFlexList.TextMatrix(rowPos, 13)
            .Text42.Text = .MSHFlexList.TextMatrix(rowPos, 14)
            .Text41.Text = .MSHFlexList.TextMatrix(rowPos, 15)
            .Text1.Text = .MSHFlexList.TextMatrix(rowPos, 16)
            .Combo8.Text = .MSHFlexList.TextMatrix(rowPos, 17)
            .Text80.Text = .MSHFlexList.TextMatrix(rowPos, 18)
            .Textprddetail.Text = .MSHFlexList.TextMatrix(rowPos, 19)
            ' Blank cells make the check above skip this row next time.
            .MSHFlexList.TextMatrix(rowPos, 0) = ""
            .MSHFlexList.TextMatrix(rowPos, 1) = ""
            .MSHFlexList.TextMatrix(rowPos, 2) = ""
            .MSHFlexList.TextMatrix(rowPos, 3) = ""
            .MSHFlexList.TextMatrix(rowPos, 4) = ""
            .MSHFlexList.TextMatrix(rowPos, 5) = ""
            .MSHFlexList.TextMatrix(rowPos, 6) = ""
            .MSHFlexList.TextMatrix(rowPos, 7) = ""
            .MSHFlexList.TextMatrix(rowPos, 8) = ""
            .MSHFlexList.TextMatrix(rowPos, 9) = ""
            .MSHFlexList.TextMatrix(rowPos, 10) = ""
            .MSHFlexList.TextMatrix(rowPos, 11) = ""
            .MSHFlexList.TextMatrix(rowPos, 12) = ""
            .MSHFlexList.TextMatrix(rowPos, 13) = ""
            .MSHFlexList.TextMatrix(rowPos, 14) = ""
            .MSHFlexList.TextMatrix(rowPos, 15) = ""
            .MSHFlexList.TextMatrix(rowPos, 16) = ""
            .MSHFlexList.TextMatrix(rowPos, 17) = ""
            .MSHFlexList.TextMatrix(rowPos, 18) = ""
            .MSHFlexList.TextMatrix(rowPos, 19) = ""
        End With
        ' Text23 now holds column 4, so editing starts there.
        Form305.Text10.Text = ""
        Form305.Text14.Text = ""
        Form305.Text23.Focus()
        rowPos = 0
    End Sub
End Module
