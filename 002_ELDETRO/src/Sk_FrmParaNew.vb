' Declares, as one part of a partial Windows Forms form class, the fields that hold the form's
' component container, tooltip, common dialogs and controls. The DesignerGenerated attribute marks
' the class as maintained by the Windows Forms Designer, so changes to these declarations are best
' made through the designer. Fields declared WithEvents let methods in other parts of the partial
' class handle control events through Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These public fields lack WithEvents, so any code can read or replace these dialogs directly,
    ''' but no method can attach to their events through a Handles clause.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' From here on each control is Friend WithEvents: it is reachable anywhere in the assembly,
    ''' and assigning a new instance to the field moves any Handles-clause handlers onto that
    ''' instance.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ChkmessageboxonschemeRNI As System.Windows.Forms.CheckBox
    Friend WithEvents _SSTab1_TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents _Label39_0 As System.Windows.Forms.Label
    Friend WithEvents _ChkPartyPrintName_2 As System.Windows.Forms.CheckBox
    Friend WithEvents _Label2_3 As System.Windows.Forms.Label
    Friend WithEvents chkShSPurDetail As System.Windows.Forms.CheckBox
    Friend WithEvents lblExpiry As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox exposes its value only as text, so any code that uses it as a number of days has
    ''' to parse it first.
    ''' </summary>
    Friend WithEvents txtExpDays As System.Windows.Forms.TextBox
    Friend WithEvents Chkuseexpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Chkscrollexpiry As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fraScrlData As System.Windows.Forms.GroupBox
    Friend WithEvents optScrlData4 As System.Windows.Forms.RadioButton
    Friend WithEvents optScrlData3 As System.Windows.Forms.RadioButton
    Friend WithEvents optScrlData2 As System.Windows.Forms.RadioButton
    Friend WithEvents optScrlData1 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbCheckBatchPurDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ChkShowProdSearchOpt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkShowCompanyWiseProduct As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtProductColumnSize As System.Windows.Forms.TextBox
    Friend WithEvents ChkScheme As System.Windows.Forms.CheckBox
    Friend WithEvents TxtCheckMaxInvOfParty As System.Windows.Forms.TextBox
    Friend WithEvents CmbCheckMaxInvOfParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtPartyNameLength As System.Windows.Forms.TextBox
    Friend WithEvents ChkPartyNameLength As System.Windows.Forms.CheckBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblParty As System.Windows.Forms.Label
    Friend WithEvents lblMultiDiscount As System.Windows.Forms.Label
    Friend WithEvents ChkFrequentMenuMax As System.Windows.Forms.CheckBox
    Friend WithEvents ChkShowSaleOtherInfo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSaleFromShop As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMenuArrangement As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
End Class
