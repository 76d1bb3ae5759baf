<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asFrmDialog
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents dg As System.Windows.Forms.DataGridView
	Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Public WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents lblSearch As System.Windows.Forms.Label
	Public WithEvents lblSearchStyle As System.Windows.Forms.Label
	Public WithEvents lblAllowSearch As System.Windows.Forms.Label
	Public WithEvents lblReturnColumnIndex As System.Windows.Forms.Label
	Public WithEvents lblSelectedCell As System.Windows.Forms.Label
	Public WithEvents lblTotRec As System.Windows.Forms.Label
	Public WithEvents lblWidth As System.Windows.Forms.Label
	Public WithEvents lblAlign As System.Windows.Forms.Label
	Public WithEvents lblHeaderText As System.Windows.Forms.Label
	Public WithEvents lblReturnText As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.dg = New System.Windows.Forms.DataGridView()
		Me.PictureBox2 = New System.Windows.Forms.PictureBox()
		Me.PictureBox4 = New System.Windows.Forms.PictureBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.lblSearch = New System.Windows.Forms.Label()
		Me.lblSearchStyle = New System.Windows.Forms.Label()
		Me.lblAllowSearch = New System.Windows.Forms.Label()
		Me.lblReturnColumnIndex = New System.Windows.Forms.Label()
		Me.lblSelectedCell = New System.Windows.Forms.Label()
		Me.lblTotRec = New System.Windows.Forms.Label()
		Me.lblWidth = New System.Windows.Forms.Label()
		Me.lblAlign = New System.Windows.Forms.Label()
		Me.lblHeaderText = New System.Windows.Forms.Label()
		Me.lblReturnText = New System.Windows.Forms.Label()
		CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Panel1.Controls.Add(Me.lblTitle)
		Me.Panel1.Controls.Add(Me.PictureBox2)
		Me.Panel1.Controls.Add(Me.lblSearchStyle)
		Me.Panel1.Controls.Add(Me.lblSearch)
		Me.Panel1.Controls.Add(Me.PictureBox4)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(600, 26)
		'
		'lblTitle
		'
		Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lblTitle.ForeColor = System.Drawing.Color.White
		Me.lblTitle.Location = New System.Drawing.Point(4, 4)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(300, 18)
		'
		'PictureBox2
		'
		Me.PictureBox2.Location = New System.Drawing.Point(310, 5)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
		'
		'lblSearchStyle
		'
		Me.lblSearchStyle.ForeColor = System.Drawing.Color.White
		Me.lblSearchStyle.Location = New System.Drawing.Point(330, 4)
		Me.lblSearchStyle.Name = "lblSearchStyle"
		Me.lblSearchStyle.Size = New System.Drawing.Size(60, 18)
		Me.lblSearchStyle.Text = "Search:"
		'
		'lblSearch
		'
		Me.lblSearch.BackColor = System.Drawing.Color.LightYellow
		Me.lblSearch.Location = New System.Drawing.Point(392, 4)
		Me.lblSearch.Name = "lblSearch"
		Me.lblSearch.Size = New System.Drawing.Size(180, 18)
		'
		'PictureBox4
		'
		Me.PictureBox4.Location = New System.Drawing.Point(576, 5)
		Me.PictureBox4.Name = "PictureBox4"
		Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
		'
		'dg
		'
		Me.dg.AllowUserToAddRows = False
		Me.dg.AllowUserToDeleteRows = False
		Me.dg.RowHeadersVisible = False
		Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dg.MultiSelect = False
		Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dg.Name = "dg"
		Me.dg.TabIndex = 0
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.lblTotRec)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(600, 22)
		'
		'lblTotRec
		'
		Me.lblTotRec.Location = New System.Drawing.Point(4, 3)
		Me.lblTotRec.Name = "lblTotRec"
		Me.lblTotRec.Size = New System.Drawing.Size(200, 16)
		'
		'lblAllowSearch
		'
		Me.lblAllowSearch.Name = "lblAllowSearch"
		Me.lblAllowSearch.Visible = False
		'
		'lblReturnColumnIndex
		'
		Me.lblReturnColumnIndex.Name = "lblReturnColumnIndex"
		Me.lblReturnColumnIndex.Visible = False
		'
		'lblSelectedCell
		'
		Me.lblSelectedCell.Name = "lblSelectedCell"
		Me.lblSelectedCell.Visible = False
		'
		'lblWidth
		'
		Me.lblWidth.Name = "lblWidth"
		Me.lblWidth.Visible = False
		'
		'lblAlign
		'
		Me.lblAlign.Name = "lblAlign"
		Me.lblAlign.Visible = False
		'
		'lblHeaderText
		'
		Me.lblHeaderText.Name = "lblHeaderText"
		Me.lblHeaderText.Visible = False
		'
		'lblReturnText
		'
		Me.lblReturnText.Name = "lblReturnText"
		Me.lblReturnText.Visible = False
		'
		'asFrmDialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(600, 400)
		Me.Controls.Add(Me.dg)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.lblAllowSearch)
		Me.Controls.Add(Me.lblReturnColumnIndex)
		Me.Controls.Add(Me.lblSelectedCell)
		Me.Controls.Add(Me.lblWidth)
		Me.Controls.Add(Me.lblAlign)
		Me.Controls.Add(Me.lblHeaderText)
		Me.Controls.Add(Me.lblReturnText)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.Name = "asFrmDialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
End Class
