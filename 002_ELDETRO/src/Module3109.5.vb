' Takes the selected product row of the release grid back into the entry fields for editing. It
' lowers the item count, subtracts the row's amount from the running total, copies each column
' into its text box, blanks the row, and, for sector 5 or when multi-unit is on, passes the
' restored values to the multi-unit list.
Partial Module Module3109
    Public Sub ReleaseListProdAddUp(ByVal Form3109 As Object)

        ' Any failing step, such as a member the late-bound form lacks, is skipped and the method
        ' carries on.
        On Error Resume Next
        Dim i As Integer
        i = Form3109.ListGrid.Row

        ' Row 0 is never taken back, so only rows from 1 up are handled.
        If i > 0 Then


            ' An empty first column marks a row already taken back or never filled, so the count
            ' and total are not lowered twice.
            If Form3109.ListGrid.get_TextMatrix(i, 0) = "" Then
                Exit Sub
            End If

            Form3109.Text11.Text = i
            Form3109.Text20.Text = Val(Form3109.Text20.Text) - 1

            ' Example: total "150" and column 8 "40" give 110; a count of "3" on the line above
            ' becomes 2.
            Form3109.Text12.Text = Val(Form3109.Text12.Text) - Val(Form3109.ListGrid.get_TextMatrix(i, 8))
            Form3109.TextPrd.Text = Form3109.ListGrid.get_TextMatrix(i, 0)
            Form3109.Text70.Text = Form3109.ListGrid.get_TextMatrix(i, 11)
            Form3109.TextPrd.AccessibleDescription = Form3109.ListGrid.get_TextMatrix(i, 11)
            Form3109.Text19.Text = Val(Form3109.ListGrid.get_TextMatrix(i, 6))
            Form3109.Text13.Text = Form3109.ListGrid.get_TextMatrix(i, 2)
            Form3109.Text23.Text = Val(Form3109.ListGrid.get_TextMatrix(i, 5))
            Form3109.Text7.Text = Form3109.ListGrid.get_TextMatrix(i, 9)
            Form3109.Text8.Text = Form3109.ListGrid.get_TextMatrix(i, 7)
            Form3109.Text9.Text = Format(Val(Form3109.ListGrid.get_TextMatrix(i, 8)), "########0.00")

            If Not IsDBNull(Form3109.ListGrid.get_TextMatrix(i, 3)) Then
                If IsDate(Form3109.ListGrid.get_TextMatrix(i, 3)) Then
                    ' The date shows as day/month/year or as month/year, depending on
                    ' pms.UseDateInDMY.
                    Form3109.Text21.Text = Format(CDate(Form3109.ListGrid.get_TextMatrix(i, 3)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                End If
            End If
            Form3109.Text1.Text = Form3109.ListGrid.get_TextMatrix(i, 10)
            Form3109.Text43.Text = Form3109.ListGrid.get_TextMatrix(i, 4)

            Form3109.Text51.Text = Form3109.ListGrid.get_TextMatrix(i, 1)
            Form3109.txtProdPos.Text = Form3109.ListGrid.get_TextMatrix(i, 12)

            ' Blanking column 0 makes a second call on this row stop at the empty check above.
            Form3109.ListGrid.set_TextMatrix(i, 0, "")
            Form3109.ListGrid.set_TextMatrix(i, 1, "")
            Form3109.ListGrid.set_TextMatrix(i, 2, "")
            Form3109.ListGrid.set_TextMatrix(i, 3, "")
            Form3109.ListGrid.set_TextMatrix(i, 4, "")
            Form3109.ListGrid.set_TextMatrix(i, 5, "")
            Form3109.ListGrid.set_TextMatrix(i, 6, "")
            Form3109.ListGrid.set_TextMatrix(i, 7, "")
            Form3109.ListGrid.set_TextMatrix(i, 8, "")
            Form3109.ListGrid.set_TextMatrix(i, 9, "")
            Form3109.ListGrid.set_TextMatrix(i, 10, "")
            Form3109.ListGrid.set_TextMatrix(i, 11, "")
            Form3109.Check5.Checked = True
            Form3109.Text43.Focus()

            Dim pmsUnit As New pmsClsMultiUnit_UC
            If pms.sectorId = 5 Or Form3109.useMultiUnit = 1 Then


                pmsUnit.dmAddUpMultiUnitList(Form3109.PmsUCMultiUnit1, Form3109.Text23, Form3109.dtMUnitRelease, Form3109.Text70.Text, Form3109.txtProdPos.Text, Form3109.Text13.Text, Form3109.lblUnitNo.Text, Form3109.txtStripBoxLocation, False, Form3109.lblRelease.Text, False, Form3109.Text19.Name, Form3109.Text43.Name, Form3109.Text23.Name, Form3109.Text78)
            End If

        End If

        i = 0
    End Sub
End Module
