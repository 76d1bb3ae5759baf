' Declares the controls, dialogs, menu items and two Short fields that make up a Windows Forms
' form. The DesignerGenerated attribute marks the class as managed by the Visual Studio designer.
' Fields declared WithEvents can have their events handled by methods with Handles clauses. Fields
' declared without WithEvents need AddHandler to receive events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds components that the form tracks as a group; it is Private, so only code inside this
    ''' class can reach it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declared WithEvents so a method can handle its Tick event with a Handles clause.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Combo2 As System.Windows.Forms.ComboBox
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' These five dialog fields are Public and lack WithEvents, so code outside the form can open
    ''' them directly, but none of their events can be bound with Handles.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents _Label8_3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A VB6 compatibility LabelArray groups labels under one name, keyed by a Short index, and
    ''' passes that index to a single shared event handler.
    ''' </summary>
    Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents mnurptsalesstockstatdetail As ToolStripMenuItem
    Friend WithEvents mnulist As ToolStripMenuItem
    Friend WithEvents PopupMenuUnfreeze As ToolStripMenuItem
    Friend WithEvents PopupMenuChangeDate As ToolStripMenuItem
    Friend WithEvents MainMenu1 As MenuStrip
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As ToolStripSeparator
    Friend WithEvents ToolStripDDButton As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents btnOption As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator46 As ToolStripSeparator
    ''' <summary>
    ''' Declared with Dim, so it is Private and not WithEvents; its Click events reach a handler
    ''' only through AddHandler.
    ''' </summary>
    Dim Mymenujk As ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OtherReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FinalStatementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CompanyWiseBillWiseReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PurchaseAndSaleReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents MonthlyExpenseReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductionToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ProductionLedgerEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductionPlanningToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ReleaseOrderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProdCompostionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProtocolMfgProcedureDetailToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Public Short, so other forms can read or set it; it holds values from -32768 to 32767.
    ''' </summary>
    Public intDragColumn As Short
    ''' <summary>
    ''' Private Short field, so only code inside this class can change it.
    ''' </summary>
    Dim NewWinFlag As Short
End Class
