<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form4101
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Combo8 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents dg As System.Windows.Forms.DataGridView
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents text14 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents text21 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents TextParty As System.Windows.Forms.TextBox
    Public WithEvents textprd As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Combo8 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.text14 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.text21 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.TextParty = New System.Windows.Forms.TextBox()
        Me.textprd = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Check1.Name = "Check1"
        Me.Combo5.Name = "Combo5"
        Me.Combo8.Name = "Combo8"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.dg.Name = "dg"
        Me.Label40.Name = "Label40"
        Me.Text1.Name = "Text1"
        Me.Text2.Name = "Text2"
        Me.Text5.Name = "Text5"
        Me.Text6.Name = "Text6"
        Me.Text7.Name = "Text7"
        Me.Text9.Name = "Text9"
        Me.Text10.Name = "Text10"
        Me.text11.Name = "text11"
        Me.Text12.Name = "Text12"
        Me.Text13.Name = "Text13"
        Me.text14.Name = "text14"
        Me.Text16.Name = "Text16"
        Me.Text17.Name = "Text17"
        Me.Text18.Name = "Text18"
        Me.Text19.Name = "Text19"
        Me.text21.Name = "text21"
        Me.Text22.Name = "Text22"
        Me.Text25.Name = "Text25"
        Me.Text28.Name = "Text28"
        Me.Text29.Name = "Text29"
        Me.Text30.Name = "Text30"
        Me.Text31.Name = "Text31"
        Me.Text32.Name = "Text32"
        Me.Text33.Name = "Text33"
        Me.TextParty.Name = "TextParty"
        Me.textprd.Name = "textprd"
        Me.Text23.Name = "Text23"
        Me.Text24.Name = "Text24"
        Me.Command1.Name = "Command1"
        Me.Command1.Text = "&Add"
        ' The line's kinds, as ReplaceInEditRead shows them and ReplaceInAdd saves them.
        Me.Combo5.Items.AddRange(New Object() {"Sale Return", "Breakage", "Expired", "Price Diff."})
        Me.Check1.Text = "Check1"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        ' Plain usable layout: the boxes a user fills, each under the caption of what Module4101 reads it as (header, the
        ' line over dg, the totals ReplaceInGridCalculation fills); the boxes only the code fills are hidden.
        Dim entry() As System.Windows.Forms.Control = {Me.Check1, Me.Combo5, Me.Combo8, Me.Command2, Me.Command4, Me.Label40, Me.Text1, Me.Text2, Me.Text5, Me.Text6, Me.Text7, Me.Text9, Me.Text10, Me.text11, Me.Text12, Me.Text13, Me.text14, Me.Text16, Me.Text17, Me.Text18, Me.Text19, Me.text21, Me.Text22, Me.Text25, Me.Text28, Me.Text29, Me.Text30, Me.Text31, Me.Text32, Me.Text33, Me.TextParty, Me.textprd, Me.Text23, Me.Text24, Me.Command1}
        Dim shown() As System.Windows.Forms.Control = {Me.Text6, Me.Text1, Me.TextParty, Me.Text29, Me.Text31, Me.Combo5, Me.textprd, Me.Text13, Me.Text12, Me.text21, Me.Text10, Me.text14, Me.Text23, Me.Text24, Me.Command1, Me.Text7, Me.Text5, Me.Text16, Me.Command2}
        Dim captions() As String = {"Credit No.", "Date", "Party", "L.R. No.", "Transport", "Kind", "Product", "Batch No. (F11)", "Exp.", "MRP", "Rate", "Disc%", "Qty.", "Free", "", "No. of Items", "Amount", "Gross", ""}
        Dim lefts() As Integer = {8, 118, 228, 538, 648, 8, 118, 348, 458, 538, 608, 678, 738, 798, 858, 8, 118, 228, 348}
        Dim widths() As Integer = {100, 100, 300, 100, 160, 100, 220, 100, 70, 60, 60, 50, 50, 50, 70, 100, 100, 110, 90}
        Dim tops() As Integer = {24, 24, 24, 24, 24, 70, 70, 70, 70, 70, 70, 70, 70, 70, 70, 420, 420, 420, 420}
        For i As Integer = 0 To entry.Length - 1
            entry(i).Visible = False
            entry(i).TabStop = False
        Next
        For i As Integer = 0 To shown.Length - 1
            shown(i).SetBounds(lefts(i), tops(i), widths(i), 22)
            shown(i).TabIndex = i
            shown(i).TabStop = True
            shown(i).Visible = True
            If captions(i) <> "" Then Me.Controls.Add(New System.Windows.Forms.Label With {.Text = captions(i), .AutoSize = False, .Left = lefts(i), .Top = tops(i) - 17, .Width = widths(i), .Height = 16})
        Next
        Me.dg.SetBounds(8, 104, 920, 290)
        Me.dg.TabIndex = shown.Length
        ' Lines come only from Command1 and ReplaceInEditRead (which fills the last row after Rows.Add).
        Me.dg.AllowUserToAddRows = False
        Me.dg.ColumnCount = 21
        ' Headings of the columns Command1 fills and ReplaceInAdd saves.
        Dim headings() As String = {"Kind", "Product", "Batch No.", "Exp.", "MRP", "Qty.", "Free", "Scheme", "Rate", "Disc%", "Amount", "Rate 2", "Packing", "Discount", "Tax Type", "Tax", "Batch To Print", "Godown", "P.No.", "Detail", "Pos."}
        For i As Integer = 0 To headings.Length - 1
            Me.dg.Columns(i).HeaderText = headings(i)
        Next
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(940, 460)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.dg)
        Me.KeyPreview = True
        Me.Name = "Form4101"
        Me.Text = "Replacement In"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
