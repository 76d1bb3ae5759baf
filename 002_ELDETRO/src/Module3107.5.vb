' Moves the selected held-item grid row back into the form's entry fields for editing, removes
' that row from two running totals and then blanks its cells. The form is accessed late-bound, so
' control names are resolved at run time. Under On Error Resume Next, any step that fails is
' skipped and the sub carries on.
Partial Module Module3107

    Public Sub HoldListProdAddUp(ByVal Form3107 As Object)
        On Error Resume Next
        Dim i As Integer
        i = Form3107.ListGrid.Row
        ' Row 0 is never taken. An empty column 0 marks a row that was already cleared, so the
        ' call ends there.
        If i > 0 Then
            If Form3107.ListGrid.TextMatrix(i, 0) = "" Then Exit Sub
            Form3107.Text11.Text = i
            ' Text20 drops by one and Text12 by the row's column 8 value. For example, 5 and 300
            ' with a column 8 of 40 become 4 and 260.
            Form3107.Text20.Text = Val(Form3107.Text20.Text) - 1
            Form3107.Text12.Text = Val(Form3107.Text12.Text) - Val(Form3107.ListGrid.TextMatrix(i, 8))
            Form3107.TextPrd.AccessibleDescription = Form3107.ListGrid.TextMatrix(i, 10)
            Form3107.TextPrd.Text = Form3107.ListGrid.TextMatrix(i, 0)
            Form3107.Text70.Text = Form3107.ListGrid.TextMatrix(i, 10)
            Form3107.Text19.Text = Val(Form3107.ListGrid.TextMatrix(i, 6))
            Form3107.Text13.Text = Form3107.ListGrid.TextMatrix(i, 2)
            Form3107.Text23.Text = Val(Form3107.ListGrid.TextMatrix(i, 5))
            Form3107.Text7.Text = Form3107.ListGrid.TextMatrix(i, 9)
            Form3107.Text8.Text = Form3107.ListGrid.TextMatrix(i, 7)
            Form3107.Text9.Text = Form3107.ListGrid.TextMatrix(i, 8)
            Form3107.Text21.Text = Form3107.ListGrid.TextMatrix(i, 3)
            Form3107.Text1.Text = Form3107.ListGrid.TextMatrix(i, 11)
            Form3107.Text43.Text = Form3107.ListGrid.TextMatrix(i, 4)

            Form3107.Text51.Text = Form3107.ListGrid.TextMatrix(i, 1)

            Form3107.txtProdPos.Text = Form3107.ListGrid.TextMatrix(i, 12)


            Dim PrdPosition As Integer = 0
            Dim useMultiUnit As New pmsClsMultiUnit_UC
            ' Multi-unit detail is reloaded only for sector 5 or when the form flag is 1. It reads
            ' TextPrd.AccessibleDescription and txtProdPos, so those must be filled first.
            If pms.sectorId = 5 Or Form3107.useMultiUnit = 1 Then
                useMultiUnit.dmAddUpMultiUnitList(Form3107.PmsUCMultiUnit1, Form3107.Text23, Form3107.dtMUnitHold, Form3107.TextPrd.AccessibleDescription, Form3107.txtProdPos.Text, Form3107.Text13.Text, Form3107.lblUnitNo.Text, Form3107.txtStripBoxLocation, False, Form3107.lblPack.Text, False, Form3107.Text19.Name, Form3107.TextPrd.Name, Form3107.Text23.Name, Form3107.Text78)
            End If

            ' Columns 0 to 11 are blanked but column 12 is kept, and the emptied column 0 is what
            ' the check above detects.
            Form3107.ListGrid.TextMatrix(i, 0) = ""
            Form3107.ListGrid.TextMatrix(i, 1) = ""
            Form3107.ListGrid.TextMatrix(i, 2) = ""
            Form3107.ListGrid.TextMatrix(i, 3) = ""
            Form3107.ListGrid.TextMatrix(i, 4) = ""
            Form3107.ListGrid.TextMatrix(i, 5) = ""
            Form3107.ListGrid.TextMatrix(i, 6) = ""
            Form3107.ListGrid.TextMatrix(i, 7) = ""
            Form3107.ListGrid.TextMatrix(i, 8) = ""
            Form3107.ListGrid.TextMatrix(i, 9) = ""
            Form3107.ListGrid.TextMatrix(i, 10) = ""
            Form3107.ListGrid.TextMatrix(i, 11) = ""

            Form3107.Check5.Checked = True

            Form3107.Text43.Focus()
        End If
        i = 0
    End Sub
End Module
