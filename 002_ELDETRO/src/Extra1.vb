' Declares the fields of a Windows Forms window: buttons, two radio buttons, a group box, a rich
' text box, labels, a timer, file, font, color and print dialogs, many menu items and two small
' state fields. Controls are held WithEvents, so methods that name them in a Handles clause
' receive their events. The dialogs and the tooltip are plain Public fields, so no Handles clause
' can bind to them. Option Strict Off lets code in this class use late binding and implicit
' narrowing conversions without explicit casts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Being Public rather than Friend, the tooltip can be read or replaced from code outside this
    ''' assembly as well as from other forms.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' As a WithEvents field, Timer1 delivers Tick only to methods that list it in a Handles
    ''' clause. Assigning a new Timer to the field detaches those handlers from the old instance and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' These five dialog fields are Public and not WithEvents, so none of their events can be wired
    ''' through a Handles clause.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents _Label8_3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label8 uses the VB6 compatibility LabelArray type, which lets labels be addressed by an
    ''' index in the manner of a VB6 control array.
    ''' </summary>
    Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    ''' <summary>
    ''' Every menu item from here down is WithEvents, so its Click event reaches only methods that
    ''' name it in a Handles clause.
    ''' </summary>
    Friend WithEvents mnurptsalesmanwisebycompiled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwisebyproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwiseschemeledger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwiseschemeledgerbill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesman As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanbysalesman As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanbysalesmancollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumonthlycollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanbysalesmanoutstanding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanbysalesmancompanysale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanchallanformat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanchallanformatsalesexe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptallsalesmanchallanformatsalespanalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwisesaleshqtrpartyprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwisedailyreport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwiseroutebillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwiserouteoutstanding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwisecoll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesmanwisebillpay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchemeCircularToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoyaltyPartywiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LCRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTIOOnSaleBasisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DayWiseStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' DelSetting is a Button declared among the menu items, and it is wired the same way through
    ''' WithEvents.
    ''' </summary>
    Friend WithEvents DelSetting As System.Windows.Forms.Button
    Friend WithEvents HeadWiseLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HeadWisePaymentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HeadWiseReceiptReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleOutstandingReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseDetailReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeAndExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
    ''' <summary>
    ''' As a Short, intDragColumn can hold only values from -32768 to 32767. Being Public, it can
    ''' also be set from outside the form.
    ''' </summary>
    Public intDragColumn As Short
    ''' <summary>
    ''' Dim at class level makes NewWinFlag Private to this class, unlike the Public intDragColumn,
    ''' and it is also limited to the Short range.
    ''' </summary>
    Dim NewWinFlag As Short
End Class
