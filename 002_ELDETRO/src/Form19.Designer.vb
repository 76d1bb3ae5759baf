<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form19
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

    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents DgTaxPlan As System.Windows.Forms.DataGridView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents lblFromMaster As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents combo4 As System.Windows.Forms.ComboBox
    Public WithEvents txtAccount As System.Windows.Forms.TextBox
    Public WithEvents txtaccode As System.Windows.Forms.TextBox
    Public WithEvents txtInQty As System.Windows.Forms.TextBox
    Public WithEvents txtSurcharge As System.Windows.Forms.TextBox
    Public WithEvents txtDiscount As System.Windows.Forms.TextBox
    Public WithEvents txtReimbursable As System.Windows.Forms.TextBox
    Public WithEvents txtTaxOn As System.Windows.Forms.TextBox
    Public WithEvents txtCalculateOn As System.Windows.Forms.TextBox
    Public WithEvents txtPostingIn As System.Windows.Forms.TextBox
    Public WithEvents txtpostcode As System.Windows.Forms.TextBox
    Public WithEvents txtTaxInclusiveInMrp As System.Windows.Forms.TextBox
    Public WithEvents txtSchemWiseTaxplan As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button

    'The controls are placed plainly: the plan fields on top (Frame4), the line fields below
    '(Frame2) and the grid with the buttons at the bottom (Frame3).
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.DgTaxPlan = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblFromMaster = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.combo4 = New System.Windows.Forms.ComboBox
        Me.txtAccount = New System.Windows.Forms.TextBox
        Me.txtaccode = New System.Windows.Forms.TextBox
        Me.txtInQty = New System.Windows.Forms.TextBox
        Me.txtSurcharge = New System.Windows.Forms.TextBox
        Me.txtDiscount = New System.Windows.Forms.TextBox
        Me.txtReimbursable = New System.Windows.Forms.TextBox
        Me.txtTaxOn = New System.Windows.Forms.TextBox
        Me.txtCalculateOn = New System.Windows.Forms.TextBox
        Me.txtPostingIn = New System.Windows.Forms.TextBox
        Me.txtpostcode = New System.Windows.Forms.TextBox
        Me.txtTaxInclusiveInMrp = New System.Windows.Forms.TextBox
        Me.txtSchemWiseTaxplan = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        CType(Me.DgTaxPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame4 : plan name, type, posting account and plan-wide settings
        '
        Me.Frame4.Text = "Tax Plan"
        Me.Frame4.SetBounds(216, 4, 620, 110)
        Me.Label1.Text = "Tax Name"
        Me.Label1.SetBounds(8, 20, 70, 18)
        Me.Text1.SetBounds(80, 18, 200, 20)
        Me.Text1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text1.TabIndex = 0
        Me.combo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo4.Items.AddRange(New Object() {"SALE", "PURCHASE"})
        Me.combo4.SetBounds(290, 18, 110, 21)
        Me.combo4.TabIndex = 1
        Me.Label2.Text = "Print Name"
        Me.Label2.SetBounds(8, 46, 70, 18)
        Me.Text3.SetBounds(80, 44, 200, 20)
        Me.Text3.TabIndex = 2
        Me.Label3.Text = "Posting In"
        Me.Label3.SetBounds(290, 46, 70, 18)
        Me.txtPostingIn.SetBounds(360, 44, 200, 20)
        Me.txtPostingIn.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPostingIn.TabIndex = 3
        Me.txtpostcode.Visible = False
        Me.txtTaxInclusiveInMrp.SetBounds(8, 72, 200, 20)
        Me.txtTaxInclusiveInMrp.TabIndex = 4
        Me.txtSchemWiseTaxplan.SetBounds(214, 72, 140, 20)
        Me.txtSchemWiseTaxplan.TabIndex = 5
        Me.Check5.Text = "Inclusive After Discount"
        Me.Check5.SetBounds(360, 70, 150, 20)
        Me.Check5.TabIndex = 6
        Me.Check6.Text = "Inter State"
        Me.Check6.SetBounds(516, 70, 90, 20)
        Me.Check6.TabIndex = 7
        Me.Check1.Text = "Excise On MRP %"
        Me.Check1.SetBounds(8, 92, 120, 16)
        Me.Check1.Visible = False
        Me.Text5.SetBounds(130, 90, 60, 20)
        Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.combo4, Me.Label2, Me.Text3, Me.Label3, Me.txtPostingIn, Me.txtpostcode, Me.txtTaxInclusiveInMrp, Me.txtSchemWiseTaxplan, Me.Check5, Me.Check6, Me.Check1, Me.Text5})
        '
        'Frame2 : one tax line; Command2 appends it to the grid
        '
        Me.Frame2.Text = "Tax Account / % / Tax In Qty / Tax-Sur-Disc / After-Before / Reimbursable / Tax On / Free / Calculate On / Less %"
        Me.Frame2.SetBounds(4, 118, 840, 50)
        Me.txtAccount.SetBounds(6, 20, 170, 20)
        Me.txtAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAccount.TabIndex = 8
        Me.txtaccode.Visible = False
        Me.Text2.SetBounds(178, 20, 50, 20)
        Me.Text2.TabIndex = 9
        Me.Label17.Text = "In Qty"
        Me.Label17.SetBounds(230, 4, 50, 14)
        Me.txtInQty.SetBounds(230, 20, 50, 20)
        Me.txtInQty.TabIndex = 10
        Me.txtSurcharge.SetBounds(282, 20, 80, 20)
        Me.txtSurcharge.TabIndex = 11
        Me.txtDiscount.SetBounds(364, 20, 60, 20)
        Me.txtDiscount.TabIndex = 12
        Me.txtReimbursable.SetBounds(426, 20, 100, 20)
        Me.txtReimbursable.TabIndex = 13
        Me.txtTaxOn.SetBounds(528, 20, 80, 20)
        Me.txtTaxOn.TabIndex = 14
        Me.Check2.SetBounds(612, 20, 18, 20)
        Me.Check2.TabIndex = 15
        Me.txtCalculateOn.SetBounds(632, 20, 100, 20)
        Me.txtCalculateOn.TabIndex = 16
        Me.Text4.SetBounds(734, 20, 50, 20)
        Me.Text4.TabIndex = 17
        Me.Command2.Text = "A&dd"
        Me.Command2.SetBounds(786, 18, 48, 24)
        Me.Command2.TabIndex = 18
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtAccount, Me.txtaccode, Me.Text2, Me.Label17, Me.txtInQty, Me.txtSurcharge, Me.txtDiscount, Me.txtReimbursable, Me.txtTaxOn, Me.Check2, Me.txtCalculateOn, Me.Text4, Me.Command2})
        '
        'DgTaxPlan : columns as P_ModTaxPlan reads them (0 account … 10 account code)
        '
        Me.DgTaxPlan.AllowUserToAddRows = False
        Me.DgTaxPlan.AllowUserToDeleteRows = False
        Me.DgTaxPlan.ReadOnly = True
        Me.DgTaxPlan.RowHeadersVisible = False
        Me.DgTaxPlan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgTaxPlan.Columns.Add("colAccount", "Account")
        Me.DgTaxPlan.Columns.Add("colPercent", "%")
        Me.DgTaxPlan.Columns.Add("colInQty", "In Qty")
        Me.DgTaxPlan.Columns.Add("colTaxSur", "Tax/Sur/Disc")
        Me.DgTaxPlan.Columns.Add("colAfterBefore", "After/Before")
        Me.DgTaxPlan.Columns.Add("colReimbursable", "Reimbursable")
        Me.DgTaxPlan.Columns.Add("colTaxOn", "Tax On")
        Me.DgTaxPlan.Columns.Add("colTaxOnFree", "On Free")
        Me.DgTaxPlan.Columns.Add("colCalculateOn", "Calculate On")
        Me.DgTaxPlan.Columns.Add("colLessPer", "Less %")
        Me.DgTaxPlan.Columns.Add("colAccode", "Code")
        Me.DgTaxPlan.Columns(10).Visible = False
        Me.DgTaxPlan.SetBounds(4, 172, 840, 230)
        Me.DgTaxPlan.TabIndex = 19
        '
        'Frame3 : save, delete and exit
        '
        Me.Frame3.SetBounds(295, 404, 280, 44)
        Me.Command1.Text = "&Accept"
        Me.Command1.SetBounds(8, 12, 80, 26)
        Me.Command1.TabIndex = 20
        Me.Command4.Text = "D&elete"
        Me.Command4.SetBounds(96, 12, 80, 26)
        Me.Command4.TabIndex = 21
        Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Command1, Me.Command4})
        Me.Command3.Text = "E&xit"
        Me.Command3.SetBounds(811, 416, 36, 26)
        Me.Command3.TabIndex = 22
        Me.lblFromMaster.Text = "0"
        Me.lblFromMaster.Visible = False
        '
        'Form19
        '
        Me.ClientSize = New System.Drawing.Size(850, 452)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Frame4, Me.Frame2, Me.DgTaxPlan, Me.Frame3, Me.Command3, Me.lblFromMaster})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tax Plan"
        CType(Me.DgTaxPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
