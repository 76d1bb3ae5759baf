' Handles keyboard and focus events for the header fields of a bill-collection form, and for the
' Text20 editor that writes into cells of MSHFlexGrid1. Text15 takes a bill series checked against
' BillSeries. Text16 and Text2 take party names from Party, filtered by account type, and their
' codes go to Text17 and Text10. Text18 takes an order Sno from CompanyOrder within a date range
' and an optional salesperson filter. Option1 and Option2 choose between two grid layouts with
' different cell columns, and every handler runs under On Error Resume Next, so a failing call is
' skipped rather than raised.
Imports VB = Microsoft.VisualBasic
Imports System
Imports ADODB
Imports System.Convert
Imports DateFormatDll

Partial Class Sk_FrmBillCollection
    Inherits System.Windows.Forms.Form

    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text20 is the cell editor: each change to its text is copied straight into the grid's
    ''' current cell by Text20_TextChanged.
    ''' </summary>
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Check7 As System.Windows.Forms.CheckBox
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Selecting all lets typing replace the old value; hiding Text20 and Picture3 and clearing
    ''' Check7 takes the grid-cell editor off screen whenever a header field gets focus.
    ''' </summary>
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' Keyb sees every key first; Escape then sends focus back to the grid.
    ''' </summary>
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If
    End Sub

    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        Dim Cond As String = String.Empty
        ' Only codes 97 to 122 (a to z) are changed, so series names are typed in capitals, e.g.
        ' 'b' (98) becomes 'B' (66); digits and other keys pass unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper())
        ' On Enter, an unknown series opens a list of every BillSeries name; a known one is handed
        ' to KeyF instead.
        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_SNamevalidate(Text15, "SeriesName", "BillSeries", G_Con) = False Then
                Cond = "Select SeriesName As B From BillSeries Order By SeriesName"
                SK_Selectionwindow(Text15, Cond, "BILL SERIES", G_Con, Text16, 0)
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Cond = Nothing
    End Sub

    ''' <summary>
    ''' In Option2 mode the trimmed series is stamped into column 0 of every data row; the loop
    ''' starts at 1 to skip the header row, and with only a header row (Rows = 1) it writes nothing.
    ''' </summary>
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Dim Cnt As Integer
        If Option2.Checked = True Then
            For Cnt = 1 To MSHFlexGrid1.Rows - 1
                MSHFlexGrid1.set_TextMatrix(Cnt, 0, LTrim(RTrim(Text15.Text)))
            Next Cnt
        End If
        Cnt = Nothing
    End Sub

    Private Sub Text15_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
        On Error Resume Next
        ' Cancelling keeps focus here while the series is not found; if the lookup itself raises
        ' an error, Resume Next skips this line and leaving is allowed.
        If SK_SNamevalidate(Text15, "SeriesName", "BillSeries", G_Con) = False Then eventArgs.Cancel = True
    End Sub

    Private Sub Text16_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.TextChanged
        On Error Resume Next
        ' A blank party name resets the code in Text17 to "0" so a stale code from an earlier
        ' party does not stay.
        If Text16.Text.Trim = "" Then Text17.Text = "0"
    End Sub

    Private Sub Text16_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.DoubleClick
        On Error Resume Next
        Dim Condition As String = String.Empty
        ' The list is limited to Party rows with accounttype 30; re-running SK_Strvalidate
        ' afterwards fills Text17 from the name just picked.
        Condition = "Select Pname As B From Party Where accounttype = (30) Order By Pname"
        SK_Selectionwindow(Text16, Condition, "ACCOUNT LIST", G_Con, MSHFlexGrid1, 0)
        SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "")
        Condition = Nothing
    End Sub

    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = CheckState.Unchecked
    End Sub

    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        Dim Cond As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper())
        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs (and may fill Text17) even
            ' when the name is blank; a blank or unknown name opens the account list, otherwise
            ' KeyF handles the key.
            If Text16.Text.Trim = "" Or SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Cond = "Select Pname As B From Party Where accounttype = (30) Order By Pname"
                SK_Selectionwindow(Text16, Cond, "ACCOUNT LIST", G_Con, MSHFlexGrid1, 0)
                SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Cond = Nothing
    End Sub

    Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        On Error Resume Next
        If SK_Strvalidate(Text16, Text17, "Pcode", "Pname", "Party", G_Con, "") = False Then eventArgs.Cancel = True
    End Sub

    Private Sub Text18_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.TextChanged
        On Error Resume Next
        ' In Option1 mode the bills are reloaded on every change to the order number, including
        ' each keystroke, not only after a selection.
        If Option1.Checked = True Then Call SK_GetBillsForCurrentColl(Me)
    End Sub

    Private Sub Text18_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.DoubleClick
        On Error Resume Next
        Dim Condition As String = String.Empty
        Dim YrTo As String = String.Empty
        Dim YrFrom As String = String.Empty
        ' The range start comes from MaskEdBox2, or from the yearfrom field of Mytable1000 when
        ' that box is blank; a blank MaskEdBox4 makes the end equal the start, so the list covers
        ' a single day.
        If IsMaskDateBlank(MaskEdBox2) = False Then
            YrFrom = MaskEdBox2.Text
        Else
            YrFrom = Mytable1000.Fields("yearfrom").Value
        End If
        If IsMaskDateBlank(MaskEdBox4) = False Then
            YrTo = MaskEdBox4.Text
        Else
            YrTo = YrFrom
        End If
        ' The salesperson filter is added only when Text13 is positive; Str puts a leading space
        ' before positive numbers and LTrim removes it, e.g. Text13 "7" gives Val 7, Str " 7",
        ' then "7".
        If Val(Text13.Text) > 0 Then
            ' Dates are written as MM/dd/yyyy between # signs, the date-literal form the query
            ' expects, whatever the machine's regional setting.
            Condition = "Select Sno As B From CompanyOrder where date between #" & Format(CDate(YrFrom), "MM/dd/yyyy") & "# And #" & Format(CDate(YrTo), "MM/dd/yyyy") & "# and salespersonno=" & LTrim(Str(Val(Text13.Text))) & "  Order By Sno"
        Else
            Condition = "Select Sno As B From CompanyOrder where date between #" & Format(CDate(YrFrom), "MM/dd/yyyy") & "# And #" & Format(CDate(YrTo), "MM/dd/yyyy") & "#  Order By Sno"
        End If
        SK_Selectionwindow(Text18, Condition, "LOAD SELECTION", G_Con, Text15, 0)
        Condition = Nothing
        YrTo = Nothing
        YrFrom = Nothing
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = CheckState.Unchecked
    End Sub

    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If
    End Sub

    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        Dim Condition As String = String.Empty
        Dim YrTo As String = String.Empty
        Dim YrFrom As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper())
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Passing Text18 as both source and target with an empty name column only checks that
            ' the typed Sno exists in companyorder.
            If SK_Strvalidate(Text18, Text18, "sno", "", "companyorder", G_Con, "") = False Then
                If IsMaskDateBlank(MaskEdBox2) = False Then
                    YrFrom = MaskEdBox2.Text
                Else
                    YrFrom = Mytable1000.Fields("yearfrom").Value
                End If
                If IsMaskDateBlank(MaskEdBox4) = False Then
                    YrTo = MaskEdBox4.Text
                Else
                    YrTo = YrFrom
                End If
                If Val(Text13.Text) > 0 Then
                    Condition = "Select Sno As B From CompanyOrder where date between #" & Format(CDate(YrFrom), "MM/dd/yyyy") & "# And #" & Format(CDate(YrTo), "MM/dd/yyyy") & "# and salespersonno=" & LTrim(Str(Val(Text13.Text))) & "  Order By Sno"
                Else
                    Condition = "Select Sno As B From CompanyOrder where date between #" & Format(CDate(YrFrom), "MM/dd/yyyy") & "# And #" & Format(CDate(YrTo), "MM/dd/yyyy") & "#  Order By Sno"
                End If
                ' An unknown order opens the order list and then at once the bill series list for
                ' Text15, so both values are chosen in one pass.
                SK_Selectionwindow(Text18, Condition, "LOAD SELECTION", G_Con, Text15, 0)
                Condition = "Select SeriesName As B From BillSeries Order By SeriesName"
                SK_Selectionwindow(Text15, Condition, "BILL SERIES", G_Con, Text16, 0)
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Condition = Nothing
        YrTo = Nothing
        YrFrom = Nothing
    End Sub

    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        On Error Resume Next
        If SK_Strvalidate(Text18, Text18, "sno", "", "companyorder", G_Con, "") = False Then eventArgs.Cancel = True
    End Sub

    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim Condition As String = String.Empty
        ' Text2 lists accounttype 16 parties instead of 30, and its code is written to Text10
        ' rather than Text17.
        Condition = "Select Pname As B From Party Where accounttype = (16) Order By Pname"
        SK_Selectionwindow(Text2, Condition, "ACCOUNT LIST", G_Con, Text3, 0)
        SK_Strvalidate(Text2, Text10, "Pcode", "Pname", "Party", G_Con, "")
        Condition = Nothing
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = CheckState.Unchecked
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape returns focus to whichever option button is checked; if neither is checked
            ' focus does not move.
            If Option1.Checked = True Then Option1.Focus()
            If Option2.Checked = True Then Option2.Focus()
        End If
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim Cond As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper())
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text2.Text.Trim = "" Or SK_Strvalidate(Text2, Text10, "Pcode", "Pname", "Party", G_Con, "") = False Then
                Cond = "Select Pname As B From Party Where accounttype = (16) Order By Pname"
                SK_Selectionwindow(Text2, Cond, "ACCOUNT LIST", G_Con, Text3, 0)
                SK_Strvalidate(Text2, Text10, "Pcode", "Pname", "Party", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Cond = Nothing
    End Sub

    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        If SK_Strvalidate(Text2, Text10, "Pcode", "Pname", "Party", G_Con, "") = False Then eventArgs.Cancel = True
    End Sub

    Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
        On Error Resume Next
        Dim CNT As Integer
        ' In Option2 mode only columns below 6 are editable here; text typed while a higher column
        ' is current is not written to the grid.
        If Option2.Checked = True Then
            If MSHFlexGrid1.Col < 6 Then
                ' Columns 2 and 3 are numeric: the cell gets two decimals and column 6 holds
                ' column 2 minus column 3, e.g. 150 and 40 give "110.00".
                If MSHFlexGrid1.Col = 2 Or MSHFlexGrid1.Col = 3 Then
                    ' Val reads only the leading number, so "12.5" becomes "12.50" and non-numeric
                    ' text such as "abc" becomes "0.00".
                    MSHFlexGrid1.Text = Format(Val(Text20.Text), "########0.00")
                    CNT = MSHFlexGrid1.Row
                    ' The raw difference is stored first and then reformatted on the next line so
                    ' column 6 always shows two decimals before totals are recalculated.
                    MSHFlexGrid1.set_TextMatrix(CNT, 6, Val(MSHFlexGrid1.get_TextMatrix(CNT, 2)) - Val(MSHFlexGrid1.get_TextMatrix(CNT, 3)))
                    MSHFlexGrid1.set_TextMatrix(CNT, 6, Format(Val(MSHFlexGrid1.get_TextMatrix(CNT, 6)), "########0.00"))
                    ' Totals are recomputed after each keystroke so they track the cell being
                    ' edited.
                    Call SK_GetTotalBillCollection(Me)
                Else
                    ' Other columns below 6 take the editor text unchanged, with no numeric
                    ' formatting.
                    MSHFlexGrid1.Text = Text20.Text
                End If
            End If
        Else
            ' This test is true for every column except 10 (column 12 already passes the first
            ' part), so in Option1 mode column 10 is the only one never written from the editor.
            If MSHFlexGrid1.Col <> 10 Or MSHFlexGrid1.Col = 12 Then
                ' In Option1 mode the numeric columns are 6, 7 and 11; the difference goes to
                ' column 13 and uses only columns 6 and 7, so an edit in column 11 is formatted
                ' and totalled but leaves column 13 as it was.
                If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 11 Then
                    MSHFlexGrid1.Text = Format(Val(Text20.Text), "########0.00")
                    CNT = MSHFlexGrid1.Row
                    MSHFlexGrid1.set_TextMatrix(CNT, 13, Val(MSHFlexGrid1.get_TextMatrix(CNT, 6)) - Val(MSHFlexGrid1.get_TextMatrix(CNT, 7)))
                    MSHFlexGrid1.set_TextMatrix(CNT, 13, Format(Val(MSHFlexGrid1.get_TextMatrix(CNT, 13)), "########0.00"))
                    ' As in Option2 mode, totals are refreshed after the difference column is
                    ' rewritten.
                    Call SK_GetTotalBillCollection(Me)
                Else
                    MSHFlexGrid1.Text = Text20.Text
                End If
            End If
        End If
        CNT = Nothing
    End Sub
End Class
