' Builds a sales dashboard form whose period is picked from a menu, with the chosen period name
' kept in lblCrit and its start and end dates in dtp1 and dtp2. Choosing an item in cmsCrit resets
' both pickers to today, then moves them to that period's range. For the financial year, the range
' is read from the company table through OleDb. Other menus open from clicks on the dashboard
' picture and on the palette label. Every method here runs under On Error Resume Next, so a
' failing statement is passed over and the method goes on with the next one.
Imports System.Data.OleDb

Partial Public Class pmsFrmServiceAndSupportMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents imgDashMenu As System.Windows.Forms.PictureBox
    Friend WithEvents cmsItems As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Holds the end of the selected period; cmsCrit_ItemClicked leaves it at today except for FIN
    ''' YEAR, where it takes the company's yearto.
    ''' </summary>
    Friend WithEvents dtp2 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Holds the start of the period: seven days or three months before today, or the company's
    ''' yearfrom.
    ''' </summary>
    Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Holds the text of the last chosen cmsCrit item; pmsSaleDashBoardPeriodWise compares it in
    ''' upper case, so the menu text's casing does not matter.
    ''' </summary>
    Friend WithEvents lblCrit As System.Windows.Forms.Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Label46 As Label
    Friend WithEvents lblColorSet As Label
    Friend WithEvents cmsColorPalette As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem36 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem41 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem47 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem48 As ToolStripMenuItem
    Public WithEvents lblGross As Label
    Public WithEvents lblCredit As Label

#Region "Form Drop Shadow"
    ''' <summary>
    ''' The Win32 class style CS_DROPSHADOW; OR-ing it into ClassStyle asks Windows to draw a shadow
    ''' under the form's window.
    ''' </summary>
    Private Const cs_dropshadow As Integer = &H20000
    ''' <summary>
    ''' Windows reads CreateParams when the window handle is created, so the shadow applies from
    ''' creation and a later change needs the handle recreated.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or cs_dropshadow
            Return cp
        End Get
    End Property
#End Region
    Private WithEvents mprintdocument As Printing.PrintDocument

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a left click opens cmsItems, anchored to imgDashMenu; making it that box's
    ''' ContextMenuStrip also lets a right click there open the same menu.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        On Error Resume Next

        If e.Button = Windows.Forms.MouseButtons.Left Then
            imgDashMenu.ContextMenuStrip = Nothing
            imgDashMenu.ContextMenuStrip = cmsItems
            cmsItems.Show(imgDashMenu, e.Location)
        End If
    End Sub

    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint
        On Error Resume Next

        MyBase.OnPaint(e)
        Dim borderWidth As Int16 = 0
        Dim BorderColor As Color = Color.White
        ' The border follows e.ClipRectangle, the area being repainted, which covers the whole
        ' panel only when the whole panel was invalidated.
        System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, BorderColor, borderWidth, ButtonBorderStyle.Solid, BorderColor, borderWidth, ButtonBorderStyle.Solid, BorderColor, borderWidth, ButtonBorderStyle.Solid, BorderColor, borderWidth, ButtonBorderStyle.Solid)
    End Sub

    Private Sub pmsSaleDashBoardPeriodWise()
        On Error Resume Next
        Dim filterCrit As String = String.Empty
        If lblCrit.Text.ToUpper = "DAILY" Then
            Dim frmDate As Date = dtp1.Value.Date
            Dim toDate As Date = dtp2.Value.Date
        ElseIf lblCrit.Text.ToUpper = "WEEKLY" Then
        ElseIf lblCrit.Text.ToUpper = "MONTHLY" Then
        ElseIf lblCrit.Text.ToUpper = "FIN YEAR" Then
        ElseIf lblCrit.Text.ToUpper = "CUSTOM" Then
        End If

    End Sub

    Private Sub cmsCrit_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmsCrit.ItemClicked
        On Error Resume Next
        ' Both pickers start at today, so each case below moves only the bound it needs.
        dtp1.Value = Format(Now.Date, "dd/MM/yyyy")
        dtp2.Value = Format(Now.Date, "dd/MM/yyyy")

        Dim strFormat As String = String.Empty
        Dim nMonthDiff As Integer = 1
        Dim selectedCrit = String.Empty
        ' lblCrit keeps the item text as shown; only the Select Case comparison is upper-cased.
        lblCrit.Text = e.ClickedItem.Text
        Select Case e.ClickedItem.Text.ToUpper
            Case "WEEKLY"
                dtp1.Value = Now.Date.AddDays(-7)
                strFormat = "WW"
                nMonthDiff = 2
            Case "MONTHLY"
                ' AddMonths keeps the day of the month where it exists and otherwise takes the
                ' last day of the target month, so the 31st of December moves back to the 30th of
                ' September.
                dtp1.Value = Now.Date.AddMonths(-3)
                strFormat = "MMM yy"
                nMonthDiff = 3
            Case "FIN YEAR"
                nMonthDiff = 4
                strFormat = "yyyy"

                Dim acConnection As New OleDbConnection
                acConnection.ConnectionString = ADOStrcnn
                acConnection.Open()

                ' Only the first company row is used; with no rows both pickers stay at today.
                selectedCrit = "Select yearfrom, yearto from company"
                Dim DTBal As New DataTable, DABal As New OleDbDataAdapter
                DABal = New OleDbDataAdapter(selectedCrit, acConnection)
                DABal.Fill(DTBal)
                If DTBal.Rows.Count > 0 Then
                    dtp1.Value = DTBal.Rows(0).Item("yearfrom")
                    dtp2.Value = DTBal.Rows(0).Item("yearto")
                End If
                DABal.Dispose()
                acConnection.Close()
            ' DAILY, CUSTOM and any other item land here, giving the seven days up to today, the
            ' same range as WEEKLY.
            Case Else
                dtp1.Value = Now.Date.AddDays(-7)
                strFormat = "dd/MM/yyyy"
                nMonthDiff = 1
        End Select

    End Sub

    Private Sub lblColorSet_MouseClick(sender As Object, e As MouseEventArgs) Handles lblColorSet.MouseClick
        On Error Resume Next
        ' Only a left click opens the palette menu, at the click point.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            cmsColorPalette.Show(lblColorSet, e.Location)
        End If
    End Sub

    Private Sub cmsColorPalette_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmsColorPalette.ItemClicked
        On Error Resume Next
        ' Choosing a palette only relabels it. The chart is redrawn and the choice saved on the
        ' next search.
        lblColorSet.Text = e.ClickedItem.Text
    End Sub

End Class
