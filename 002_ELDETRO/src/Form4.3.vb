Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports MFS100

Partial Friend Class Form4
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(205, 70)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(71, 16)
        Me.Label53.TabIndex = 15
        Me.Label53.Text = "From Date"
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(6, 70)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(86, 16)
        Me.Label57.TabIndex = 13
        Me.Label57.Text = "Average Qty."
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(100, 48)
        Me.Text11.MaxLength = 5
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(81, 22)
        Me.Text11.TabIndex = 8
        Me.Text18.AllowPromptAsInput = False
        Me.Text18.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.Location = New System.Drawing.Point(435, 49)
        Me.Text18.Mask = "##/##/####"
        Me.Text18.Name = "Text18"
        Me.Text18.PromptChar = " "c
        Me.Text18.Size = New System.Drawing.Size(71, 21)
        Me.Text18.TabIndex = 12
        Me.Text17.AllowPromptAsInput = False
        Me.Text17.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.Location = New System.Drawing.Point(277, 49)
        Me.Text17.Mask = "##/##/####"
        Me.Text17.Name = "Text17"
        Me.Text17.PromptChar = " "c
        Me.Text17.Size = New System.Drawing.Size(70, 21)
        Me.Text17.TabIndex = 10
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(6, 49)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(91, 16)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "Maximum Qty."
        Me.Label48_.AutoSize = True
        Me.Label48_.BackColor = System.Drawing.Color.Transparent
        Me.Label48_.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48_.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48_.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48_.Location = New System.Drawing.Point(204, 50)
        Me.Label48_.Name = "Label48_"
        Me.Label48_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48_.Size = New System.Drawing.Size(71, 16)
        Me.Label48_.TabIndex = 9
        Me.Label48_.Text = "From Date"
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(376, 50)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(57, 16)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "To Date"
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(100, 26)
        Me.Text10.MaxLength = 5
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(81, 22)
        Me.Text10.TabIndex = 2
        Me.Text19.AllowPromptAsInput = False
        Me.Text19.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.Location = New System.Drawing.Point(435, 28)
        Me.Text19.Mask = "##/##/####"
        Me.Text19.Name = "Text19"
        Me.Text19.PromptChar = " "c
        Me.Text19.Size = New System.Drawing.Size(70, 21)
        Me.Text19.TabIndex = 6
        Me.Text16.AllowPromptAsInput = False
        Me.Text16.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.Location = New System.Drawing.Point(277, 27)
        Me.Text16.Mask = "##/##/####"
        Me.Text16.Name = "Text16"
        Me.Text16.PromptChar = " "c
        Me.Text16.Size = New System.Drawing.Size(69, 21)
        Me.Text16.TabIndex = 4
        Me._Label56_8.AutoSize = True
        Me._Label56_8.BackColor = System.Drawing.Color.Transparent
        Me._Label56_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label56_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_8.Location = New System.Drawing.Point(204, 28)
        Me._Label56_8.Name = "_Label56_8"
        Me._Label56_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_8.Size = New System.Drawing.Size(71, 16)
        Me._Label56_8.TabIndex = 3
        Me._Label56_8.Text = "From Date"
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(6, 27)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(87, 16)
        Me.Label55.TabIndex = 1
        Me.Label55.Text = "Minimum Qty."
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(374, 28)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(57, 16)
        Me.Label56.TabIndex = 5
        Me.Label56.Text = "To Date"
        Me.Label43_.AutoSize = True
        Me.Label43_.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label43_.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43_.Location = New System.Drawing.Point(3, 4)
        Me.Label43_.Name = "Label43_"
        Me.Label43_.Size = New System.Drawing.Size(202, 20)
        Me.Label43_.TabIndex = 0
        Me.Label43_.Text = "Product Stocks Information"
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Frame4)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Location = New System.Drawing.Point(4, 109)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(328, 146)
        Me.Panel6.TabIndex = 1
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.TxtOldBatch)
        Me.Frame4.Controls.Add(Me.txtBatch)
        Me.Frame4.Controls.Add(Me.Combo18)
        Me.Frame4.Controls.Add(Me.Text30)
        Me.Frame4.Controls.Add(Me.Text3)
        Me.Frame4.Controls.Add(Me.Text14)
        Me.Frame4.Controls.Add(Me.Text9)
        Me.Frame4.Controls.Add(Me.Text8)
        Me.Frame4.Controls.Add(Me.Text4)
        Me.Frame4.Controls.Add(Me.Text60)
        Me.Frame4.Controls.Add(Me.Label68)
        Me.Frame4.Controls.Add(Me.Label49)
        Me.Frame4.Controls.Add(Me.Label19)
        Me.Frame4.Controls.Add(Me.Label21)
        Me.Frame4.Controls.Add(Me.Label22)
        Me.Frame4.Controls.Add(Me.Label23)
        Me.Frame4.Controls.Add(Me.Label24)
        Me.Frame4.Controls.Add(Me.Label42)
        Me.Frame4.Controls.Add(Me.ListOldBatch)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 22)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(320, 118)
        Me.Frame4.TabIndex = 286
        Me.Frame4.TabStop = False
        Me.TxtOldBatch.AcceptsReturn = True
        Me.TxtOldBatch.BackColor = System.Drawing.SystemColors.Window
        Me.TxtOldBatch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOldBatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOldBatch.Location = New System.Drawing.Point(80, 41)
        Me.TxtOldBatch.MaxLength = 20
        Me.TxtOldBatch.Name = "TxtOldBatch"
        Me.TxtOldBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOldBatch.Size = New System.Drawing.Size(76, 22)
        Me.TxtOldBatch.TabIndex = 289
        Me.TxtOldBatch.TabStop = False
        Me.TxtOldBatch.Visible = False
        Me.txtBatch.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.txtBatch.Location = New System.Drawing.Point(80, 17)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(76, 22)
        Me.txtBatch.TabIndex = 1
        Me.txtBatch.TabStop = False
        Me.txtBatch.Visible = False
        Me.Combo18.BackColor = System.Drawing.SystemColors.Window
        Me.Combo18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo18.DropDownHeight = 200
        Me.Combo18.DropDownWidth = 150
        Me.Combo18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo18.IntegralHeight = False
        Me.Combo18.Location = New System.Drawing.Point(80, 16)
        Me.Combo18.Name = "Combo18"
        Me.Combo18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo18.Size = New System.Drawing.Size(76, 24)
        Me.Combo18.Sorted = True
        Me.Combo18.TabIndex = 1
        Me.Text30.AcceptsReturn = True
        Me.Text30.BackColor = System.Drawing.SystemColors.Window
        Me.Text30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text30.Location = New System.Drawing.Point(231, 42)
        Me.Text30.MaxLength = 10
        Me.Text30.Name = "Text30"
        Me.Text30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text30.Size = New System.Drawing.Size(76, 22)
        Me.Text30.TabIndex = 11
        Me.Text30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(80, 90)
        Me.Text3.MaxLength = 10
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(76, 22)
        Me.Text3.TabIndex = 7
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(80, 66)
        Me.Text14.MaxLength = 10
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(76, 22)
        Me.Text14.TabIndex = 5
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(231, 16)
        Me.Text9.MaxLength = 10
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(76, 22)
        Me.Text9.TabIndex = 9
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(80, 42)
        Me.Text8.MaxLength = 10
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(76, 22)
        Me.Text8.TabIndex = 3
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(231, 67)
        Me.Text4.MaxLength = 10
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(76, 22)
        Me.Text4.TabIndex = 13
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text60.AllowPromptAsInput = False
        Me.Text60.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text60.Location = New System.Drawing.Point(231, 91)
        Me.Text60.Mask = "##/##/####"
        Me.Text60.Name = "Text60"
        Me.Text60.PromptChar = " "c
        Me.Text60.Size = New System.Drawing.Size(75, 20)
        Me.Text60.TabIndex = 15
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(169, 92)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(62, 16)
        Me.Label68.TabIndex = 14
        Me.Label68.Text = "Ent. Date"
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(5, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(42, 16)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "Batch"
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(170, 42)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(61, 16)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Trd Rate"
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(4, 90)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(70, 16)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "MSR Rate"
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(5, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(63, 16)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Inst. Rate"
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(171, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(47, 16)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "M.R.P."
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(4, 42)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(68, 16)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Sale Rate"
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(170, 67)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(63, 16)
        Me.Label42.TabIndex = 12
        Me.Label42.Text = "Pur. Rate"
        Me.ListOldBatch.BackColor = System.Drawing.SystemColors.Window
        Me.ListOldBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListOldBatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListOldBatch.ItemHeight = 16
        Me.ListOldBatch.Location = New System.Drawing.Point(5, 19)
        Me.ListOldBatch.Name = "ListOldBatch"
        Me.ListOldBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListOldBatch.Size = New System.Drawing.Size(92, 68)
        Me.ListOldBatch.TabIndex = 1
        Me.ListOldBatch.TabStop = False
        Me.ListOldBatch.Visible = False
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(164, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Product Master Rates"
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Frame10)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Controls.Add(Me.Command9)
        Me.Panel5.Controls.Add(Me.TextPPlan)
        Me.Panel5.Controls.Add(Me._txtsubgroup_2)
        Me.Panel5.Controls.Add(Me._Label78_2)
        Me.Panel5.Controls.Add(Me.Command32)
        Me.Panel5.Controls.Add(Me.Label39)
        Me.Panel5.Controls.Add(Me.Text33)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Location = New System.Drawing.Point(3, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(330, 97)
        Me.Panel5.TabIndex = 0
        Me.Frame10.BackColor = System.Drawing.Color.Transparent
        Me.Frame10.Controls.Add(Me._txtsubgroup_3)
        Me.Frame10.Controls.Add(Me.Textprddetail)
        Me.Frame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(132, 4)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(181, 46)
        Me.Frame10.TabIndex = 312
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Product Print Name"
        Me.Frame10.Visible = False
        Me._txtsubgroup_3.AcceptsReturn = True
        Me._txtsubgroup_3.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me._txtsubgroup_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtsubgroup_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsubgroup.SetIndex(Me._txtsubgroup_3, CType(3, Short))
        Me._txtsubgroup_3.Location = New System.Drawing.Point(125, 41)
        Me._txtsubgroup_3.MaxLength = 20
        Me._txtsubgroup_3.Name = "_txtsubgroup_3"
        Me._txtsubgroup_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtsubgroup_3.Size = New System.Drawing.Size(20, 22)
        Me._txtsubgroup_3.TabIndex = 313
        Me._txtsubgroup_3.Visible = False
        Me.Textprddetail.Location = New System.Drawing.Point(1, 19)
        Me.Textprddetail.Name = "Textprddetail"
        Me.Textprddetail.Size = New System.Drawing.Size(190, 22)
        Me.Textprddetail.TabIndex = 238
        Me.ToolTip1.SetToolTip(Me.Textprddetail, "Press End Key To Exit Dailog.")
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(6, 68)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(95, 16)
        Me.Label73.TabIndex = 5
        Me.Label73.Text = "Purchase Plan"
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(276, 67)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(18, 20)
        Me.Command9.TabIndex = 310
        Me.Command9.TabStop = False
        Me.Command9.Text = "2"
        Me.Command9.UseVisualStyleBackColor = False
        Me.TextPPlan.AcceptsReturn = True
        Me.TextPPlan.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.TextPPlan.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPPlan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPPlan.Location = New System.Drawing.Point(127, 68)
        Me.TextPPlan.MaxLength = 0
        Me.TextPPlan.Name = "TextPPlan"
        Me.TextPPlan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPPlan.Size = New System.Drawing.Size(149, 20)
        Me.TextPPlan.TabIndex = 6
        Me._txtsubgroup_2.AcceptsReturn = True
        Me._txtsubgroup_2.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me._txtsubgroup_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtsubgroup_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsubgroup.SetIndex(Me._txtsubgroup_2, CType(2, Short))
        Me._txtsubgroup_2.Location = New System.Drawing.Point(127, 45)
        Me._txtsubgroup_2.MaxLength = 20
        Me._txtsubgroup_2.Name = "_txtsubgroup_2"
        Me._txtsubgroup_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtsubgroup_2.Size = New System.Drawing.Size(149, 20)
        Me._txtsubgroup_2.TabIndex = 4
        Me._Label78_2.AutoSize = True
        Me._Label78_2.BackColor = System.Drawing.Color.Transparent
        Me._Label78_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label78_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label78_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label78_2.Location = New System.Drawing.Point(5, 44)
        Me._Label78_2.Name = "_Label78_2"
        Me._Label78_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label78_2.Size = New System.Drawing.Size(66, 16)
        Me._Label78_2.TabIndex = 3
        Me._Label78_2.Text = "Sale Plan"
        Me.Command32.BackColor = System.Drawing.Color.Lime
        Me.Command32.CausesValidation = False
        Me.Command32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command32.Location = New System.Drawing.Point(277, 22)
        Me.Command32.Name = "Command32"
        Me.Command32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command32.Size = New System.Drawing.Size(32, 20)
        Me.Command32.TabIndex = 248
        Me.Command32.TabStop = False
        Me.Command32.Text = "Fo&nt"
        Me.Command32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command32.UseVisualStyleBackColor = False
        Me.Command32.Visible = False
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(4, 22)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(123, 16)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "Product Print Name"
        Me.Label39.Visible = False
        Me.Text33.AcceptsReturn = True
        Me.Text33.BackColor = System.Drawing.SystemColors.Window
        Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text33.Location = New System.Drawing.Point(127, 21)
        Me.Text33.MaxLength = 100
        Me.Text33.Name = "Text33"
        Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text33.Size = New System.Drawing.Size(149, 20)
        Me.Text33.TabIndex = 2
        Me.Text33.Visible = False
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(149, 20)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Product Information"
        Me._SSTab1_TabPage2.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me._SSTab1_TabPage2.Controls.Add(Me.LblPorductimageshow)
        Me._SSTab1_TabPage2.Controls.Add(Me.Panel13)
        Me._SSTab1_TabPage2.Controls.Add(Me.Panel12)
        Me._SSTab1_TabPage2.Controls.Add(Me.Panel11)
        Me._SSTab1_TabPage2.Controls.Add(Me.Panel10)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(900, 276)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "PRODUCT INFO.(OTHER)"
        Me.LblPorductimageshow.AutoSize = True
        Me.LblPorductimageshow.BackColor = System.Drawing.Color.White
        Me.LblPorductimageshow.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPorductimageshow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LblPorductimageshow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPorductimageshow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPorductimageshow.Location = New System.Drawing.Point(14, 205)
        Me.LblPorductimageshow.Name = "LblPorductimageshow"
        Me.LblPorductimageshow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPorductimageshow.Size = New System.Drawing.Size(0, 16)
        Me.LblPorductimageshow.TabIndex = 325
        Me.LblPorductimageshow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.LblPorductimageshow, "Full Product Name Show")
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.chkshow)
        Me.Panel13.Controls.Add(Me.Label78)
        Me.Panel13.Controls.Add(Me.Command17)
        Me.Panel13.Controls.Add(Me.Label77)
        Me.Panel13.Controls.Add(Me.Picture1)
        Me.Panel13.Location = New System.Drawing.Point(229, 5)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(144, 190)
        Me.Panel13.TabIndex = 1
        Me.chkshow.BackColor = System.Drawing.Color.Transparent
        Me.chkshow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkshow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkshow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkshow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkshow.Location = New System.Drawing.Point(65, 5)
        Me.chkshow.Name = "chkshow"
        Me.chkshow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkshow.Size = New System.Drawing.Size(115, 19)
        Me.chkshow.TabIndex = 326
        Me.chkshow.Text = " Saved Image Path"
        Me.chkshow.UseVisualStyleBackColor = False
        Me.chkshow.Visible = False
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(4, 4)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(62, 20)
        Me.Label78.TabIndex = 329
        Me.Label78.Text = "Images"
        Me.Command17.BackColor = System.Drawing.Color.Lime
        Me.Command17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command17.Location = New System.Drawing.Point(5, 162)
        Me.Command17.Name = "Command17"
        Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command17.Size = New System.Drawing.Size(124, 23)
        Me.Command17.TabIndex = 289
        Me.Command17.Text = "BROWSE"
        Me.Command17.UseVisualStyleBackColor = False
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(255, 192, 192)
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(5, 30)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(125, 15)
        Me.Label77.TabIndex = 290
        Me.Label77.Text = "Product Image"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Controls.Add(Me.Image3)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(5, 48)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(125, 111)
        Me.Picture1.TabIndex = 291
        Me.Picture1.TabStop = True
        Me.Image3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Image3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Image3.Location = New System.Drawing.Point(0, 0)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(123, 109)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image3.TabIndex = 330
        Me.Image3.TabStop = False
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.Label76)
        Me.Panel12.Controls.Add(Me.txtindex)
        Me.Panel12.Controls.Add(Me.txtCompno)
        Me.Panel12.Controls.Add(Me.txtComposition)
        Me.Panel12.Controls.Add(Me.dgComposition)
        Me.Panel12.Controls.Add(Me.Command15)
        Me.Panel12.Controls.Add(Me._Label56_6)
        Me.Panel12.Controls.Add(Me.Combo4)
        Me.Panel12.Location = New System.Drawing.Point(3, 5)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(222, 190)
        Me.Panel12.TabIndex = 0
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(4, 4)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(97, 20)
        Me.Label76.TabIndex = 328
        Me.Label76.Text = "Composition"
        Me.txtindex.Location = New System.Drawing.Point(93, 28)
        Me.txtindex.Name = "txtindex"
        Me.txtindex.Size = New System.Drawing.Size(23, 20)
        Me.txtindex.TabIndex = 327
        Me.txtindex.Visible = False
        Me.txtCompno.Location = New System.Drawing.Point(130, 28)
        Me.txtCompno.Name = "txtCompno"
        Me.txtCompno.Size = New System.Drawing.Size(34, 20)
        Me.txtCompno.TabIndex = 326
        Me.txtCompno.Visible = False
        Me.txtComposition.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.txtComposition.Location = New System.Drawing.Point(88, 34)
        Me.txtComposition.Name = "txtComposition"
        Me.txtComposition.Size = New System.Drawing.Size(106, 20)
        Me.txtComposition.TabIndex = 1
        Me.dgComposition.AllowUserToAddRows = False
        Me.dgComposition.AllowUserToResizeColumns = False
        Me.dgComposition.AllowUserToResizeRows = False
        Me.dgComposition.BackgroundColor = System.Drawing.Color.White
        Me.dgComposition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgComposition.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgComposition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgComposition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgComposition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.composition, Me.compno})
        Me.dgComposition.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgComposition.EnableHeadersVisualStyles = False
        Me.dgComposition.GridColor = System.Drawing.Color.Black
        Me.dgComposition.Location = New System.Drawing.Point(5, 60)
        Me.dgComposition.Name = "dgComposition"
        Me.dgComposition.RowHeadersVisible = False
        Me.dgComposition.Size = New System.Drawing.Size(208, 122)
        Me.dgComposition.TabIndex = 2
        Me.composition.HeaderText = "Composition"
        Me.composition.Name = "composition"
        Me.composition.Width = 165
        Me.compno.HeaderText = "Comp. No."
        Me.compno.Name = "compno"
        Me.compno.Visible = False
        Me.compno.Width = 85
        Me.Command15.BackColor = System.Drawing.Color.Lime
        Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command15.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command15.Location = New System.Drawing.Point(195, 32)
        Me.Command15.Name = "Command15"
        Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command15.Size = New System.Drawing.Size(18, 20)
        Me.Command15.TabIndex = 323
        Me.Command15.TabStop = False
        Me.Command15.Text = "2"
        Me.Command15.UseVisualStyleBackColor = False
        Me._Label56_6.AutoSize = True
        Me._Label56_6.BackColor = System.Drawing.Color.Transparent
        Me._Label56_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label56_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_6.Location = New System.Drawing.Point(3, 33)
        Me._Label56_6.Name = "_Label56_6"
        Me._Label56_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_6.Size = New System.Drawing.Size(83, 16)
        Me._Label56_6.TabIndex = 0
        Me._Label56_6.Text = "Composition"
        Me.Combo4.BackColor = System.Drawing.SystemColors.Window
        Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo4.DropDownHeight = 200
        Me.Combo4.DropDownWidth = 250
        Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo4.IntegralHeight = False
        Me.Combo4.Location = New System.Drawing.Point(92, 34)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo4.Size = New System.Drawing.Size(91, 22)
        Me.Combo4.Sorted = True
        Me.Combo4.TabIndex = 329
        Me.Combo4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Combo4, "Press Enter Key To Add In The List. Tab For The Next Field.")
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.chkViewOnly)
        Me.Panel11.Controls.Add(Me.Check4)
        Me.Panel11.Controls.Add(Me.ChkProductImage)
        Me.Panel11.Controls.Add(Me.chkShowOnline)
        Me.Panel11.Controls.Add(Me.Chkdeemedexport)
        Me.Panel11.Controls.Add(Me.ChkNoDisPrd)
        Me.Panel11.Controls.Add(Me.Label74)
        Me.Panel11.Location = New System.Drawing.Point(378, 69)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(363, 126)
        Me.Panel11.TabIndex = 3
        Me.chkViewOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkViewOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkViewOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkViewOnly.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkViewOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkViewOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkViewOnly.Location = New System.Drawing.Point(154, 98)
        Me.chkViewOnly.Name = "chkViewOnly"
        Me.chkViewOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkViewOnly.Size = New System.Drawing.Size(98, 22)
        Me.chkViewOnly.TabIndex = 284
        Me.chkViewOnly.Text = "View Only"
        Me.ToolTip2.SetToolTip(Me.chkViewOnly, "if checked on the product will be show but cannot be ordered")
        Me.chkViewOnly.UseVisualStyleBackColor = False
        Me.Check4.BackColor = System.Drawing.Color.Transparent
        Me.Check4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(9, 30)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(136, 20)
        Me.Check4.TabIndex = 278
        Me.Check4.Text = "Billing Blocked"
        Me.Check4.UseVisualStyleBackColor = False
        Me.ChkProductImage.BackColor = System.Drawing.Color.Transparent
        Me.ChkProductImage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkProductImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkProductImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkProductImage.Location = New System.Drawing.Point(230, 30)
        Me.ChkProductImage.Name = "ChkProductImage"
        Me.ChkProductImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProductImage.Size = New System.Drawing.Size(105, 19)
        Me.ChkProductImage.TabIndex = 283
        Me.ChkProductImage.Text = "View P. Image"
        Me.ChkProductImage.UseVisualStyleBackColor = False
        Me.chkShowOnline.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOnline.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowOnline.Checked = True
        Me.chkShowOnline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowOnline.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowOnline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowOnline.Location = New System.Drawing.Point(9, 100)
        Me.chkShowOnline.Name = "chkShowOnline"
        Me.chkShowOnline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowOnline.Size = New System.Drawing.Size(136, 20)
        Me.chkShowOnline.TabIndex = 281
        Me.chkShowOnline.Text = "Show Online"
        Me.chkShowOnline.UseVisualStyleBackColor = False
        Me.Chkdeemedexport.BackColor = System.Drawing.Color.Transparent
        Me.Chkdeemedexport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkdeemedexport.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkdeemedexport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Chkdeemedexport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkdeemedexport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chkdeemedexport.Location = New System.Drawing.Point(9, 79)
        Me.Chkdeemedexport.Name = "Chkdeemedexport"
        Me.Chkdeemedexport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkdeemedexport.Size = New System.Drawing.Size(136, 20)
        Me.Chkdeemedexport.TabIndex = 280
        Me.Chkdeemedexport.Text = "Deemed Export"
        Me.Chkdeemedexport.UseVisualStyleBackColor = False
        Me.ChkNoDisPrd.BackColor = System.Drawing.Color.Transparent
        Me.ChkNoDisPrd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNoDisPrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNoDisPrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkNoDisPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNoDisPrd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkNoDisPrd.Location = New System.Drawing.Point(9, 54)
        Me.ChkNoDisPrd.Name = "ChkNoDisPrd"
        Me.ChkNoDisPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNoDisPrd.Size = New System.Drawing.Size(136, 20)
        Me.ChkNoDisPrd.TabIndex = 279
        Me.ChkNoDisPrd.Text = "No Discount Prod"
        Me.ChkNoDisPrd.UseVisualStyleBackColor = False
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(4, 4)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(112, 20)
        Me.Label74.TabIndex = 3
        Me.Label74.Text = "Other Settings"
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.Frame6)
        Me.Panel10.Controls.Add(Me.Check3)
        Me.Panel10.Controls.Add(Me.Label64)
        Me.Panel10.Location = New System.Drawing.Point(378, 5)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(362, 62)
        Me.Panel10.TabIndex = 2
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Frame6.Controls.Add(Me.Label69)
        Me.Frame6.Controls.Add(Me.Text37)
        Me.Frame6.Controls.Add(Me.Check2)
        Me.Frame6.Controls.Add(Me.Text46)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(85, 21)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(273, 36)
        Me.Frame6.TabIndex = 286
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Sample Frame"
        Me.Frame6.Visible = False
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(109, 12)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(115, 18)
        Me.Label69.TabIndex = 188
        Me.Label69.Text = "Sample Conversion Factor"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text37.AcceptsReturn = True
        Me.Text37.BackColor = System.Drawing.SystemColors.Window
        Me.Text37.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text37.Location = New System.Drawing.Point(229, 12)
        Me.Text37.MaxLength = 4
        Me.Text37.Name = "Text37"
        Me.Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text37.Size = New System.Drawing.Size(40, 22)
        Me.Text37.TabIndex = 30
        Me.Check2.BackColor = System.Drawing.Color.Transparent
        Me.Check2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(8, 14)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(59, 19)
        Me.Check2.TabIndex = 28
        Me.Check2.Text = "Saleable"
        Me.Check2.UseVisualStyleBackColor = False
        Me.Text46.AcceptsReturn = True
        Me.Text46.BackColor = System.Drawing.SystemColors.Window
        Me.Text46.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text46.Location = New System.Drawing.Point(69, 13)
        Me.Text46.MaxLength = 0
        Me.Text46.Name = "Text46"
        Me.Text46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text46.Size = New System.Drawing.Size(36, 22)
        Me.Text46.TabIndex = 29
        Me.Check3.BackColor = System.Drawing.Color.Transparent
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(7, 32)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(80, 19)
        Me.Check3.TabIndex = 285
        Me.Check3.Text = "Sample Detail"
        Me.Check3.UseVisualStyleBackColor = False
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(4, 4)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(116, 20)
        Me.Label64.TabIndex = 2
        Me.Label64.Text = "Sample Details"
        Me.txtStripBoxLocation.AcceptsReturn = True
        Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(130, 297)
        Me.txtStripBoxLocation.MaxLength = 14
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(17, 21)
        Me.txtStripBoxLocation.TabIndex = 3903
        Me.txtStripBoxLocation.TabStop = False
        Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        Me.txtStripBoxLocation.Visible = False
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(239, 253, 215)
        Me.Frame2.Controls.Add(Me.Command3)
        Me.Frame2.Controls.Add(Me.TxtEditable)
        Me.Frame2.Controls.Add(Me.TxtGridIndex)
        Me.Frame2.Controls.Add(Me.txtGodown)
        Me.Frame2.Controls.Add(Me.DataGridView1)
        Me.Frame2.Controls.Add(Me.CmbToutTax)
        Me.Frame2.Controls.Add(Me.CmbSaLeTax)
        Me.Frame2.Controls.Add(Me.Command16)
    End Sub
End Class
