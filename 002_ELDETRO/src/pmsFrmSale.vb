' Declares the controls and a few working fields of a Windows Forms window. The class is Partial,
' so these fields join with the other declarations of the same class. Each control field is Friend
' WithEvents, so any method in the class that names a control in a Handles clause is hooked to
' that control's events. Reassigning such a field moves those hooks to the new object. Apart from
' the controls, the class keeps three timestamps, a grid cell position and a total held as text,
' all private and starting at their type defaults.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only
    ''' code inside this form.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtPcode As System.Windows.Forms.TextBox
    Friend WithEvents Chkgrid As System.Windows.Forms.CheckBox
    Friend WithEvents BtnParty As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtGridno As System.Windows.Forms.TextBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Narration As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAcceptPrint As System.Windows.Forms.Button
    Friend WithEvents BtnDelete As System.Windows.Forms.Button
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMobileNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtProduct As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Column fields below are DataGridViewTextBoxColumn objects, whose cells are edited
    ''' through a text box.
    ''' </summary>
    Friend WithEvents dgCurrency As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A ToolTip holds its text per control, set through its SetToolTip method rather than through
    ''' a property on each control.
    ''' </summary>
    Friend WithEvents tt1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblSalesManName As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a Tick handler can read and change
    ''' these controls without marshalling calls across threads.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tsmi_SOA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Each ToolStripMenuItem raises Click when chosen, and because the fields are WithEvents, one
    ''' handler can list several items in its Handles clause to share a single routine.
    ''' </summary>
    Friend WithEvents tsmi_P_DiscountAmount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_P_TaxAmount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_P_NetRate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_P_NetAmount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_P_ProductCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_P_ProductPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_SICD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrd As System.Windows.Forms.TextBox
    Friend WithEvents lblTips As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' The single As clause types every name in the list, so all three are DateTime, not just t3.
    ''' Dim at class level makes them private fields, each holding DateTime.MinValue until assigned.
    ''' Subtracting one from another gives a TimeSpan.
    ''' </summary>
    Dim t1, t2, t3 As DateTime
    ''' <summary>
    ''' Both names are Integer and start at 0, which is also a valid first row and column index, so
    ''' a value of 0 alone cannot show that no cell was picked yet.
    ''' </summary>
    Dim RowIndex, ColumnIndex As Integer
    ''' <summary>
    ''' This String field starts as Nothing. Concatenation treats Nothing as no text, but calling a
    ''' method on it, such as Trim, throws a NullReferenceException.
    ''' </summary>
    Dim Total As String
End Class
