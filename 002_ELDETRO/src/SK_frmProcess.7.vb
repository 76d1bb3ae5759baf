' Sk_frmProcess holds the text boxes, the dgIn grid and the two masked date boxes, and uses them
' to work out a per-unit cost and a final rate. MfgCost sums quantity times rate over the grid
' rows, adds a percentage uplift and the figures in several text boxes, and writes the results
' into Text18 and Text29. Leaving Text29 reruns that calculation. The remaining handlers only
' recolour a field: lime while it has focus, and white or a fixed OLE colour when it loses focus.
' Two buttons each pass a text box and a new SK_FrmProtocol to SK_MasterForm.
Partial Friend Class Sk_frmProcess
    Inherits System.Windows.Forms.Form

    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    ''' <summary>
    ''' MfgCost reads column 1 (a text whose last word is parsed), column 4 (the rate) and column 5
    ''' (the quantity) of every row.
    ''' </summary>
    Public WithEvents dgIn As System.Windows.Forms.DataGridView
    Public WithEvents txtExpdate As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtMfgdate As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' The result depends on the grid rows and on Text13, Text16, Text17, Text19, Text25, Text28
    ''' and Text46. Each numeric read goes through Val, so blank or non-numeric text counts as 0.
    ''' </summary>
    Public Sub MfgCost()
        ' With this in place any runtime error skips to the next statement instead of stopping, so
        ' a failed step leaves its variable holding the value it had before.
        On Error Resume Next
        Dim TQty As Integer
        Dim Mcft As Double
        Dim cmn As Double
        Dim LocCft As Integer
        Dim TExp As Double
        Dim Strs As String
        Dim Par As Integer
        Dim CalMtQt As Double
        Dim cmnqt As Double
        Dim i As Integer
        Dim tgrid As Integer
        tgrid = Me.dgIn.Rows.Count

        Dim cFT As Integer
        Dim CRY As Double
        Dim TMtTemp As Double
        Dim DerCFT As Double
        Dim TotCRY As Integer
        i = 0
        cmnqt = 0
        Do While i < tgrid
            CalMtQt = 0
            CalMtQt = Val(Me.dgIn.Item(5, i).Value)
            Strs = Me.dgIn.Item(1, i).Value.ToString.Trim
            ' A blank column-1 text in any row ends the whole calculation, so Text18 and Text29
            ' keep their old values.
            If Strs = "" Then Exit Sub
            ' The loop walks backwards and stops at the last space. Par is 0 if there is none, so
            ' the Mid below takes either the text after the last space or the whole string.
            For Par = Len(Strs) To 1 Step -1
                If Mid(Strs, Par, 1) = " " Then Exit For
            Next Par
            cFT = Val(Mid(Strs, Par + 1, Len(Strs)))
            CRY = 0
            CRY = Val((Me.dgIn.Item(4, i).Value))
            ' This adds quantity times rate for the row. For example, rows (qty 2, rate 10) and
            ' (qty 3, rate 4) give cmnqt = 20 + 12 = 32.
            cmnqt = cmnqt + (CalMtQt * CRY)
            i = i + 1
        Loop
        TQty = Val(Text13.Text)
        LocCft = Val(Text16.Text)
        ' Text16 is a percentage of the grid total. With 10, TMtTemp = 0.10 × 32 = 3.2, and the
        ' line below raises cmnqt to 35.2.
        TMtTemp = ((LocCft) / 100) * cmnqt
        DerCFT = Val(Text28.Text)
        TotCRY = Val(Text46.Text)
        ' The sum of these three boxes is subtracted from the quantity before dividing, in Mcft.
        TExp = Val(Text17.Text) + Val(Text19.Text) + Val(Text25.Text)
        cmnqt = cmnqt + TMtTemp
        ' The "/" operator divides as Double. With Text13 = 8, cmn = 35.2 / 8 = 4.4. A zero
        ' quantity gives an infinite or NaN result rather than an exception.
        cmn = cmnqt / TQty
        ' The result is stored back into an Integer, so it is rounded. With Text46 = 50, 4.4 × 50
        ' / 100 = 2.2 becomes 2.
        TotCRY = Val(CStr(cmn * TotCRY)) / 100
        ' With TExp = 0.8, Mcft = 35.2 / (8 − 0.8) ≈ 4.889.
        Mcft = cmnqt / (TQty - TExp)
        Text18.Text = Format(cmn, "########0.00")
        ' With Text28 = 16, this gives 4.889 + 16 / 8 = 6.889, which is formatted as "6.89". That
        ' rounded text is the value the next line adds to.
        Text29.Text = Format(Val((Mcft)) + DerCFT / TQty, "########0.00")
        ' This adds the integer amount from Text46, so in the example Text29 becomes "8.89".
        Text29.Text = Format(Val(Text29.Text) + TotCRY, "########0.00")

    End Sub

    ''' <summary>
    ''' Leaving Text29 recomputes it through MfgCost, so any value typed by hand is overwritten by
    ''' the calculated one.
    ''' </summary>
    Private Sub Text29_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.LostFocus
        On Error Resume Next
        MfgCost()
        Text29.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Like the other LostFocus handlers, this restores the white background. Where a GotFocus
    ''' handler is shown, it is the one that set lime.
    ''' </summary>
    Private Sub Text32_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.LostFocus
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.LostFocus
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.LostFocus
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Label34_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label34.LostFocus
        On Error Resume Next
        Label34.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text13_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.LostFocus
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text14_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.LostFocus
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.LostFocus
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text31_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.LostFocus
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text21_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.LostFocus
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text3_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.LostFocus
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text23_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.LostFocus
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text22_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.LostFocus
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.LostFocus
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text17_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.LostFocus
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text24_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.LostFocus
        On Error Resume Next
        Text24.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text19_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.LostFocus
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text25_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.LostFocus
        On Error Resume Next
        Text25.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text18_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.LostFocus
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text30_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.LostFocus
        On Error Resume Next
        Text30.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text5_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.LostFocus
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' This handler runs on every edit, so typing into Text6 turns its background from the GotFocus
    ''' lime back to white while it still has focus.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Lime marks the field that currently has focus, and the matching LostFocus handler resets it.
    ''' </summary>
    Private Sub Label34_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Label34.GotFocus
        Label34.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text31_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.GotFocus
        ' Selecting all the text on entry means the first keystroke replaces the whole value.
        Text31.SelectAll()
        Text31.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Unlike most fields, Text39 gets a fixed OLE colour value when it loses focus, not white.
    ''' </summary>
    Private Sub Text39_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.LostFocus
        Text39.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        ' This passes Text33, a new SK_FrmProtocol and 0 to SK_MasterForm.
        SK_MasterForm(Text33, New SK_FrmProtocol, 0)
    End Sub
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        ' This is the same call as Command9 but with Text37 as the text box.
        SK_MasterForm(Text37, New SK_FrmProtocol, 0)
    End Sub
    Private Sub Text42_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.GotFocus
        Text42.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text4_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.GotFocus
        Text4.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text5_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.GotFocus
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.GotFocus
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Like Text39, Text33 gets the fixed OLE colour rather than white when it loses focus.
    ''' </summary>
    Private Sub Text33_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.LostFocus
        Text33.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
    End Sub
    Private Sub Text37_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.GotFocus
        Text37.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Label23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label23.Click

    End Sub

    ''' <summary>
    ''' The date boxes have no GotFocus handler here, but they are still reset to white when they
    ''' lose focus.
    ''' </summary>
    Private Sub txtMfgdate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMfgdate.LostFocus
        txtMfgdate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtExpdate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpdate.LostFocus
        txtExpdate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.LostFocus
        Text6.BackColor = System.Drawing.Color.White
    End Sub

End Class
