' Declares the controls and private state of a Windows Forms window: a very large menu of report
' commands, a toolbar of grid commands (sort, export, search, settings, subtotals, row and column
' functions, print, mail, close), date and list selectors, common dialogs, and the fields behind
' an analytics panel. Every field starts as Nothing, or zero for the two Short fields, until
' something assigns it. A WithEvents field connects its object's events to any Handles clause that
' names it at the moment an object is assigned to it. Because the class implements
' IAnalyticsReportHost, each member of that interface must be implemented in this class for the
' build to succeed, and GstPayment is imported only when the PreBuildEvent constant equals "CAB".
Imports System
Imports System.Collections
Imports PmsGuidSource
#If PreBuildEvent = "CAB" Then
Imports GstPayment
#End If
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Windows.Forms

#Region "Form11Q"
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public, but the class itself is Friend, so this tooltip is still reachable only from inside
    ''' the same assembly. A ToolTip shows text only for controls registered through SetToolTip;
    ''' adding a new control to the form gives it no tip until it is registered the same way.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so a handler can touch controls directly
    ''' without Invoke. Ticks arrive only while Enabled is True, and Interval is in milliseconds:
    ''' 1000 gives about one Tick per second, and an Interval below 1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A Button's Click is also raised by PerformClick and by the Enter or Esc key when the button
    ''' is the form's AcceptButton or CancelButton. A handler therefore cannot assume the mouse was
    ''' used.
    ''' </summary>
    Friend WithEvents Command3 As System.Windows.Forms.Button
    ''' <summary>
    ''' Two separate objects carry the analytics name: this Button and the ToolStripBtnAnalytics
    ''' menu item further down. Each raises its own Click, so a change in analytics behaviour has to
    ''' reach both handlers, or one handler listing both in its Handles clause.
    ''' </summary>
    Friend WithEvents BtnAnalytics As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedIndex is -1 while nothing is chosen. SelectedIndexChanged also fires when code sets
    ''' SelectedIndex or reloads Items, so a handler runs during programmatic filling as well as on
    ''' user choice.
    ''' </summary>
    Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The value in Text depends on TextMaskFormat. If the mask were 00/00/0000 and only 12 had
    ''' been typed, IncludePromptAndLiterals would give "12/__/____" and ExcludePromptAndLiterals
    ''' would give "12". MaskCompleted would then be False, so parse this only after checking it.
    ''' </summary>
    Friend WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' This and UseDate2 are independent mask boxes, and neither control knows about the other. Any
    ''' rule that one value must come before the other, or that both must be filled in, has to be
    ''' checked in code before the two values are used together.
    ''' </summary>
    Friend WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' A Button whose Enabled is False raises no Click from the mouse or the keyboard. Disabling it
    ''' is therefore enough to block its command while inputs are incomplete.
    ''' </summary>
    Friend WithEvents Command2 As System.Windows.Forms.Button
    ''' <summary>
    ''' ItemCheck is raised before the check state changes, so CheckedItems still shows the old
    ''' state inside that handler. Use e.NewValue there, or defer the work, when counting the
    ''' checked entries.
    ''' </summary>
    Friend WithEvents List2 As System.Windows.Forms.CheckedListBox
    ''' <summary>
    ''' CheckOnClick is False by default on a CheckedListBox, so unless it is changed the first
    ''' click only selects an entry and a second click toggles its check. SelectedItems and
    ''' CheckedItems are separate collections and can disagree.
    ''' </summary>
    Friend WithEvents List1 As System.Windows.Forms.CheckedListBox
    ''' <summary>
    ''' If DropDownStyle allows typing, Text can hold a value that is not in Items, while
    ''' SelectedIndex stays -1. Code reading this box has to decide which of the two properties it
    ''' trusts.
    ''' </summary>
    Friend WithEvents Combo2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The number in this name says nothing about position or tab order. Where the button sits and
    ''' in what order focus reaches it are set by its Location and TabIndex, not by the field name.
    ''' </summary>
    Friend WithEvents Command7 As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons that share a parent container clear one another automatically while AutoCheck
    ''' is True. Moving one into a different container breaks that pairing.
    ''' </summary>
    Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' CheckedChanged fires twice on a switch: once for the button being cleared and once for the
    ''' one being set. Handlers must test Checked before acting, or the work runs twice with
    ''' opposite meanings.
    ''' </summary>
    Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Setting Visible or Enabled on a Panel applies to every control inside it. A child control
    ''' reports Visible as False while its parent panel is hidden, even if its own setting is True.
    ''' </summary>
    Friend WithEvents Frame2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Text holds plain characters and Rtf holds the formatted document. Assigning Text discards
    ''' existing formatting, while assigning Rtf with malformed content throws an ArgumentException.
    ''' </summary>
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms. FileName should be read only
    ''' after that result, because on Cancel it keeps whatever value it had before.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' OverwritePrompt is True by default, so the user is asked before an existing file is
    ''' replaced. The returned FileName can still point to a file that exists, and writing to it
    ''' replaces that file.
    ''' </summary>
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' The Font chosen is available only after ShowDialog returns OK. Assigning it to a control
    ''' shares the same Font object rather than making a separate copy for each control.
    ''' </summary>
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    ''' <summary>
    ''' The Color property holds the user's pick only after ShowDialog returns OK. On Cancel it
    ''' keeps the colour it held before the dialog opened.
    ''' </summary>
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Printer choices made in this dialog land in its PrinterSettings only when the user presses
    ''' OK. Code that prints must read them after that result, not before the dialog is shown.
    ''' </summary>
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Like Combo2 and Combo3, this box starts empty and with SelectedIndex at -1. Its selection is
    ''' meaningful only after code has filled Items.
    ''' </summary>
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Fields declared WithEvents can be named in a Handles clause. Renaming this field without
    ''' updating every Handles clause that names it stops the build, so a rename must change both
    ''' places together.
    ''' </summary>
    Friend WithEvents Command1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A label becomes part of the Label8 array below only when SetIndex registers it with an
    ''' index. Until that registration happens, this field and any Label8 entry are unrelated
    ''' objects.
    ''' </summary>
    Friend WithEvents _Label8_3 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Label cannot take focus. When UseMnemonic is True, an ampersand in its Text makes Alt plus
    ''' that letter move focus to the next focusable control in tab order, so changing TabIndex on
    ''' nearby controls changes where the shortcut lands.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Labels size to their text only when AutoSize is True. With AutoSize off, a longer caption
    ''' set from code is clipped rather than widening the label.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A VB6-style control array from the Microsoft.VisualBasic.Compatibility assembly, which the
    ''' project must reference. Events from any registered label arrive through the array with that
    ''' label as sender, and GetIndex(sender) returns the index it was registered under.
    ''' </summary>
    Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    ''' <summary>
    ''' The menu-item fields from here on are flat declarations. Which item sits under which parent
    ''' is decided by the DropDownItems collections they are added to, so reordering these lines
    ''' changes nothing on screen.
    ''' </summary>
    Friend WithEvents mnurptdailysalecomp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptdailyparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptdailycompanywise As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripMenuItem raises Click even when it has drop-down children. A handler attached to
    ''' a parent entry such as this one therefore also runs when the user opens its submenu by
    ''' clicking it.
    ''' </summary>
    Friend WithEvents mnurptdaily As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsaleproduct As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' One handler can serve many menu items by listing them in a single Handles clause. The sender
    ''' argument is then the only way to tell which item was chosen, so compare it by reference or
    ''' by Name.
    ''' </summary>
    Friend WithEvents mnuanalysisprofitcommission As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsaleall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalepartybill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalepartyproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalepartygroup As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Enabled set to False blocks both the click and the item's ShortcutKeys. Hiding an item or
    ''' disabling it is therefore enough to stop its command from running.
    ''' </summary>
    Friend WithEvents mnurptsaleparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptheadbill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptheadproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptheadproductcompanywise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisheadquarter As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' PerformClick raises Click as if the user had chosen the item. Code that re-runs a menu
    ''' command through PerformClick also triggers any other handlers attached to the same item.
    ''' </summary>
    Friend WithEvents mnurptsaleareabill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsaleareaprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptareaproductcompanywise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisarea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsaleprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalecomppartyprod As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Text can contain an ampersand to define an Alt mnemonic. Two sibling items with the same
    ''' mnemonic letter make the key cycle between them instead of running either one.
    ''' </summary>
    Friend WithEvents mnurptsale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupurrptall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurbillcopybycompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurbillcopybyproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurbillcopybyproductdetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurbillcopybyproductsingle As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An item can belong to only one ToolStrip or drop-down at a time. Adding it to another
    ''' DropDownItems collection removes it from the one it was in.
    ''' </summary>
    Friend WithEvents mnurptpurbillcopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurprodall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurprodcomp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurprodcompsuppprodpur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurproduct As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field and mnurptpur on the next line have similar names but are distinct objects. A
    ''' change made through one does not affect the other.
    ''' </summary>
    Friend WithEvents mnupurrpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpur As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field starts with "menu" while its neighbours start with "mnu". A search or rename by
    ''' prefix will miss it, and mnurptprice two lines down is a different object.
    ''' </summary>
    Friend WithEvents menurptprice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menurptpricelatest As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Checked is a plain flag on a menu item. Unless CheckOnClick is True, clicking does not
    ''' toggle it and code must set it.
    ''' </summary>
    Friend WithEvents mnurptprice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptdumplist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptdumpdetail As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Tag property can carry any object alongside a menu item. It is one way to tell items
    ''' apart in a shared handler without depending on their visible Text.
    ''' </summary>
    Friend WithEvents mnurptdump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptshortall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalesstockstatdetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptshortbyminmax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptshort As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The trailing digit separates this field from mnurptnear, declared further down. They are
    ''' separate items, each with its own Click.
    ''' </summary>
    Friend WithEvents mnurptnear1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpiryparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpiryreconall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpreconrpl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpiryprodcomp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexp As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Hiding a parent entry also hides its whole submenu from the user. The child items keep their
    ''' own Visible setting, so they reappear unchanged when the parent is shown again.
    ''' </summary>
    Friend WithEvents mnurpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisrate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitdatewise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitbillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitcustomerdatewise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitcustomerbillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitcustomerwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitproductdatewise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitproductwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitcompanywise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitgroupwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitbillwisedetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucollectionwiseprofitreport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' DropDownOpening fires just before a submenu appears. Filling or enabling children there
    ''' keeps a submenu current without rebuilding it on every form load.
    ''' </summary>
    Friend WithEvents mnuanalysisprofit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysispartyprodinv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisgroupbysalepur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysispartyledgerparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysispartyledgerhead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuledgerareawise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysispartyledger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysissingleparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysishead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisheadall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysiscollstatedetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysiscollectioncomp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysiscollectionpaymentdetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucompanywiseoutstanding1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupartylistcollection As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' mnuanalysis and mnuana on the next line are separate items despite their overlapping names.
    ''' Code that reaches one by name will not touch the other.
    ''' </summary>
    Friend WithEvents mnuanalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuana As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistaccgroupdetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccgrouplabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistingaccgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistaccall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistaccallCustomgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptlisthierarchy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptlistofopeningaccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistaccmaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistaccgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulistlog As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Removing a field like this from the class is not enough to take the item off screen while it
    ''' is still in a DropDownItems collection. Both the field and its collection entry have to go
    ''' together.
    ''' </summary>
    Friend WithEvents mnulist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookscash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookspurchaseR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookspurchase1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookspurchaseparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookscredit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksdebit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksexpense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksjournalregister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksroad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksdispatch As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Items in a submenu are drawn in the order of their parent's DropDownItems collection.
    ''' Inserting a new report entry at a given position means inserting it at that index in the
    ''' collection.
    ''' </summary>
    Friend WithEvents mnuaccountbooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountageoutstanding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountindividual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountsummary As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The spelling "detatil" is part of the identifier. Handles clauses must match it exactly, so
    ''' correcting the spelling means updating every clause that names it.
    ''' </summary>
    Friend WithEvents mnuaccountaccountledgerdetatil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountledgertrial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountledgerprofit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountledgerbalance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountledger As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ShortcutKeys on a menu item work only while the item belongs to a menu attached to the form.
    ''' They also work without the submenu being open.
    ''' </summary>
    Friend WithEvents mnuaccount As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These PopupMenu items belong to the context menu declared a few lines below. They act only
    ''' when that menu is shown.
    ''' </summary>
    Friend WithEvents PopupMenuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuUnfreeze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuChangeDate As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like the other popup entries, this item's Click runs while the context menu's SourceControl
    ''' still names the control that was right-clicked. Read it there if the action depends on where
    ''' the menu was opened.
    ''' </summary>
    Friend WithEvents PopupMenuCurrentReportPeriod As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip opens on right-click only for controls whose ContextMenuStrip property is
    ''' set to it. SourceControl reports which of those controls opened it.
    ''' </summary>
    Friend WithEvents PopupMenuForm11 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' A MenuStrip becomes the form's main menu for Alt-key activation and MDI merging when it is
    ''' assigned to the form's MainMenuStrip property.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SaleOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanbillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupurchaseorder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurchallan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurchallanbillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurchallanproductwise As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Designer-style names such as PendingToolStripMenuItem come from the item's caption at the
    ''' time it was created. Editing the caption later does not rename the field, so the name may
    ''' not match what the user sees.
    ''' </summary>
    Friend WithEvents PendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReconciliationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SimpleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutstandingAgeWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptoutbillwiseparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptoutbillwisehead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptoutbillwiseallpartyDueDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuoutstandingpaymentdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutallparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByDueDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyMonthWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateWiseOutstandingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisouthead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutarea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutsummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisoutallheadqtr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPartyProductDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCashCreditSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderPartyProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderProductSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderPartySummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderBillCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderVsSaleDifferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderVsSaleChallanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanheadqtrproduct As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnusalebillcopypackchallansalebillwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallansaleproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanvanloading As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallansaleproductbychallanhead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleChallanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanbill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanprodwise As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' PartyWiseToolStripMenuItem, PartyWiseToolStripMenuItem1 and PartyWiseToolStripMenuItem2 are
    ''' three unrelated objects. The numeric suffix only keeps the field names unique and says
    ''' nothing about menu order or meaning.
    ''' </summary>
    Friend WithEvents PartyWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuorderandchalan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitorderinrptpartysummarygenorder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyCompanyGroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupplierWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InDatePeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HeadQtrAreaWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgeWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DueDateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupurrptcomp As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Generic names such as ToolStripMenuItem1 carry no hint of purpose. The item's Text and its
    ''' place in the menus are the only way to identify it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptnear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyCounterExpiryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpiryreconcompany1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptsalebreakexpiryreconcompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebitNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptcreditrptall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptcreditrptbreakexp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptpurbillcopydebit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Several fields share the word All with different suffixes (AllToolStripMenuItem through
    ''' AllToolStripMenuItem7). Each sits in its own submenu and raises its own Click.
    ''' </summary>
    Friend WithEvents AllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RateDiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleOnDiffRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RateChangedSaleToutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleRateMrpChangedTodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountmonthlyLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountaccountmonthlygroupled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LedgerWithProdDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWisePartyBillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWisePartyBillSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyBillWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyBillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurhcaseProductDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemarksReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurhcaseReturnProdWiseCompToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemarksVerificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrencyCollectionReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AreaWiseCollectionReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashFlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VatINOUTRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its short name, this is a ToolStripMenuItem like its neighbours, not a separate data
    ''' type.
    ''' </summary>
    Friend WithEvents Commodity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QTRReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountsSpecialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartySummaryHeadQtrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyheadQtrAcSummaryDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupplierHeadQtrAcSummaryDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleRegisterMultiDiscToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWisePurchaseSupplierDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShortageSurplusRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShortageSurplusRegisterProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupplierWiseBillDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyWiseBillDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankChequeRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChequeIssueDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearDateReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyChekListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpenceMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordStatisticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterestCalculationEMIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankCopyReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankClearDateTransDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutstandingInterestCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseOutstandingInterestCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EMIListingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EMIDueListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditNoteRegisterMonthlyPartyWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditNoteRegisterDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebitNoteRegisterDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoneyReceiptDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyAccountRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoadPermitSaleRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoadPermitPurchaseRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditNoteRegisterPriceDiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebitNoteRegisterPriceDiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseStockSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanbillquotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplacementReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplacementInRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplacementInProdWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplacementOutRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplacementOutProdWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RplInRplOutRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RplInRplOutRegisterProdWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RplInRplOutRegisterPackingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RplInOutPartyProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebitPurRplReconToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillCopyStatusWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RplInOutRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalebillcopypackchallanproductquotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitinvoicehead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupCompanyCompositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseWithCompositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyWiseProductRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RcmPrroductListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockledger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockallbankreport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EvaluationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockdetailB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockReportDetailBatchwiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesStockStatementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalesstockstatementall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalesstockstatement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalesstockstatementcompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnudatewisestockstatement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusalesstockstatementfree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockallbatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockallonlybatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockcomp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockallbatchwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockallwithoutbatchwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockcompbatchwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptstockcompwithbatch As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripSeparator only draws a dividing line. Separators are not hidden automatically when
    ''' the items around them are, so hiding a whole group can leave two separators side by side or
    ''' one at the edge of a menu.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CommodityBillWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommodityWiseSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommodityWisePurchageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommodityWiseSaleRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommodityRegisterSupplierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockSummaryTransactedRateWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseProductStockSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockReportTAXWiseProductDetailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbooksbankreconciliation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleRegisterPartyDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseRegisterAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseRegisterSupplierDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyWiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfitOnIncToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Items whose names end in a digit, like this one, often sit beside an unsuffixed field with a
    ''' similar caption in another menu. Treat them as independent when changing captions or
    ''' handlers.
    ''' </summary>
    Friend WithEvents GraphicalReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesAnalysisMonthlyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeExpenceAnalysisToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriceListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LedgerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashBookToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LossToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuanalysisprofitlossproduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReceiptRegisterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VoucherRegisterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JournalRegisterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiVoucherRegisterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The identifier spells Trail rather than Trial. Handles clauses must use this exact spelling.
    ''' </summary>
    Friend WithEvents TrailBalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTodaysBusinessResultAccountBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailySaleSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlySummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlockedProductListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdditionalReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportantMeetingDateReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyBirthdayIMPDayReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvoicePrintReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiTypeVoucherRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterOutstandingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckReconclieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportCompanyHqtrPartySummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyHqtrPartyProductDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillWiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PendingOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LRReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotHavingLrReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesManGroupWiseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleTypeWiseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MostFastMovingSaleReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HQtrBillWiseSaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HQtrItemWiseSaleReportSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HQtrItemWiseSaleReportDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HqtrWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AllToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RackWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PotentialWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripContainer gives four edge panels plus a ContentPanel. ToolStrips placed in the
    ''' edge panels can be dragged by the user from one edge to another, so code should not assume a
    ''' fixed toolbar position.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' A ToolStrip holds ToolStripItems, not Controls, so items added to it are reached through its
    ''' Items collection rather than through Controls.
    ''' </summary>
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Despite the SplitBtn in its name, this is a plain ToolStripMenuItem. It has no separate
    ''' ButtonClick event, so one Click covers the whole item.
    ''' </summary>
    Friend WithEvents SplitBtnSort As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This item and the Descending item are not radio-grouped by the menu. Keeping exactly one of
    ''' them checked has to be done in code.
    ''' </summary>
    Friend WithEvents AscendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Typed as ToolStripMenuItem rather than ToolStripSplitButton, so its export choices are
    ''' reached only through its drop-down children. Clicking the parent item raises only its own
    ''' Click.
    ''' </summary>
    Friend WithEvents ToolStripSplitBtnExport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The export targets (Excel, Word, HTML, PDF, and further down Excel with header and CSV) are
    ''' separate items. Adding a new format means a new item and its own handler or Handles entry.
    ''' </summary>
    Friend WithEvents ToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToWordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This toolbar item and BtnAnalytics are separate objects. Their Enabled and Visible settings
    ''' must be kept in step by code if both are shown at once.
    ''' </summary>
    Friend WithEvents ToolStripBtnAnalytics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorAnalytics As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Find and Replace hang under this item as separate children. Each raises its own Click,
    ''' independent of the parent's.
    ''' </summary>
    Friend WithEvents ToolStripSplitBtnSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnSetting As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SaveDefaultColPos and GetDefaultColPos on the next line are paired commands but separate
    ''' items. Neither one enables or disables the other unless code does so.
    ''' </summary>
    Friend WithEvents SaveDefaultColPosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetDefaultColPosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnGrid As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' With CheckOnClick set to True, an item such as this flips Checked on each click before Click
    ''' is raised. A handler then sees the new state.
    ''' </summary>
    Friend WithEvents EditableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreezeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnSTotal As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SubTotal and ClearSubTotal are sibling items. Nothing in the menu itself stops ClearSubTotal
    ''' from being chosen before any subtotal exists.
    ''' </summary>
    Friend WithEvents SubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnFunction As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The row and column SUM, Max and Min items are six separate entries grouped under the
    ''' Function item. The separators declared beside them only divide them visually.
    ''' </summary>
    Friend WithEvents SUMRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUMColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MaxRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaxColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MinRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Three close-like commands exist: this menu item, the btnClose Button below and
    ''' ToolStripBtnExit. Each needs its own handler or shared Handles entry to behave the same way.
    ''' </summary>
    Friend WithEvents ToolStripBtnClose As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' If this Button is set as the form's CancelButton, pressing Esc raises its Click. Any cleanup
    ''' placed here then runs for keyboard dismissal as well.
    ''' </summary>
    Friend WithEvents btnClose As System.Windows.Forms.Button
    ''' <summary>
    ''' Printing is reached from this toolbar item. It is independent of the CommonDialog1Print
    ''' dialog field unless a handler connects the two.
    ''' </summary>
    Friend WithEvents ToolStripBtnPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBtnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator290 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator300 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator310 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator320 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator330 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Named like a drop-down button but typed as ToolStripMenuItem. Its children open as a
    ''' submenu, not as a ToolStripDropDownButton list.
    ''' </summary>
    Friend WithEvents ToolStripDDButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripLabel cannot take focus. It raises Click only when clicked, and behaves as a link
    ''' when IsLink is True.
    ''' </summary>
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' Despite the btn prefix, this is a ToolStripMenuItem. It behaves like any menu entry, not
    ''' like a Button.
    ''' </summary>
    Friend WithEvents btnOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MenuSaveMakeDefaultSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOverwriteSetting As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripComboBox wraps a real ComboBox, reachable through its ComboBox property.
    ''' SelectedIndexChanged is raised on the wrapper, which is what a Handles clause on this field
    ''' attaches to.
    ''' </summary>
    Friend WithEvents ColReportSavedBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SettingMakeDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelSetting As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Though named like a box, this is a second ToolStrip separate from ToolBar. Items placed on
    ''' it are reached through its own Items collection.
    ''' </summary>
    Friend WithEvents SettingBox As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This and ColReportSavedBox are independent combo boxes. Filling one does not fill the other.
    ''' </summary>
    Friend WithEvents ComboSavedBox As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' Private and without WithEvents, so this item cannot appear in a Handles clause. Its events
    ''' must be wired with AddHandler, and a handler added that way stays attached until
    ''' RemoveHandler is called.
    ''' </summary>
    Private Mymenujk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' GST menu entries appear in two sets, with and without the numeric suffix (for example
    ''' GSTInputOutputReportToolStripMenuItem and GSTInputOutputReportToolStripMenuItem1). Each copy
    ''' needs its own handler or a shared Handles list.
    ''' </summary>
    Friend WithEvents GSTInputOutputReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTIOOnSaleBasicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TaxStructureListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNWiseTaxListWithTaxPlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseChargeReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvanceReceiptReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancePaymentReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterIntraStateIOReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalStatementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseBillWiseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnureversecharge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyProductReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleWithoutOrderAndQuotationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseAndSaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DayWiseStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeAndExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MonthlySummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlySaleOutstandingReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleRegisterBillWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' mnuaccountbookssales and its children have twins ending in 2, declared further down.
    ''' Changing a caption or handler on one set does not change the other.
    ''' </summary>
    Friend WithEvents mnuaccountbookssales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalesdatewise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalesaccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalecreditregister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssaleparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdjustToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GSTLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCashLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Hiding this Panel hides the PictureBox and label inside it as well. Showing it again
    ''' restores them without touching their own Visible settings.
    ''' </summary>
    Friend WithEvents pnlMenuArrangement As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A Label raises Click like other controls. Using one as a clickable help link works, but it
    ''' takes no keyboard focus, so it cannot be reached with Tab.
    ''' </summary>
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Twin of mnuaccountbookssales above. Both can be shown at the same time and are distinct
    ''' objects.
    ''' </summary>
    Friend WithEvents mnuaccountbookssales2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalesdatewise2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalesaccount2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssalecreditregister2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuaccountbookssaleparty2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleRegisterBillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllPartyPendingReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalStatementToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseBillWiseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleWithoutOrderQuotationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseChargeReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyProductReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlySaleOutstandingReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseSaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LCRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyExpenseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MonthluSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTInputOutputReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTIOOnSaleBasicToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTLedgerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TaxStructureListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNWiseTaxListWithTaxPlanToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancePaymentReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdujustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvanceAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustedToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdjustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterIntraIOReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCashLedgerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Mail is reached from this toolbar item. Its Click does not depend on any of the export items
    ''' unless a handler calls them.
    ''' </summary>
    Friend WithEvents ToolStripBtnMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EMIProfitReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToExcelWithHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoadChallanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VanLoadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesManGroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyProductWiseDebitRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HQtrWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditReportBillCopyPartyDatewiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChallanBillCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillCopyCompanyGroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderVsDifferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyOrderHQtrSalesPersonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' mnuFavorite and mnuFrequent are parents, with mnuFav1 and mnuFre1 as the only declared child
    ''' fields. Entries added to their DropDownItems from code have no field and need AddHandler for
    ''' their events.
    ''' </summary>
    Friend WithEvents mnuFavorite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrequent As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This child item has WithEvents, so a Handles clause can attach to it. Items created at run
    ''' time beside it would not have that option.
    ''' </summary>
    Friend WithEvents mnuFre1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFav1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A second help panel, separate from pnlMenuArrangement. Showing one does not hide the other.
    ''' </summary>
    Friend WithEvents PnlHelpForWindowRpt As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblCallHelpForWindowRpt As System.Windows.Forms.Label
    ''' <summary>
    ''' From here down the types are written without a namespace and resolve through Imports
    ''' System.Windows.Forms at the top. Removing that import stops these lines from compiling.
    ''' </summary>
    Friend WithEvents PartyTargetAchievementReportToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The field name is used exactly as it stands. A Button's Visible and Enabled decide whether
    ''' this command can be reached.
    ''' </summary>
    Friend WithEvents shwupdt As Button
    Friend WithEvents BillGodownWiseReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripMenuItem
    Friend WithEvents EInvoiceBillWiseToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' CSV export sits as a separate item next to the other export formats. Its Click is
    ''' independent of theirs.
    ''' </summary>
    Friend WithEvents ToCSVToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ProductionConversonToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripMenuItem
    Friend WithEvents PartyWiseBillWiseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PartyWiseCustomIIToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The last designer field. New controls declared below the #End Region line are outside the
    ''' designer region and are not managed by the designer.
    ''' </summary>
    Friend WithEvents ByMinMaxWithStockValueToolStripMenuItem As ToolStripMenuItem
#End Region
    ''' <summary>
    ''' A Short holds -32,768 to 32,767. Storing 40,000 here raises an OverflowException under the
    ''' default overflow checking, so widen the type before it holds larger values.
    ''' </summary>
    Public intDragColumn As Short
    ''' <summary>
    ''' Private Short that starts at zero. Code reading it before anything assigns it sees 0, which
    ''' must be a valid meaning for whatever decision depends on it.
    ''' </summary>
    Private NewWinFlag As Short
    ''' <summary>
    ''' Starts as Nothing and has no WithEvents, so nothing listens to it until it is assigned. Any
    ''' member call made before that throws NullReferenceException.
    ''' </summary>
    Private _analyticsController As AnalyticsReportHostController
    ''' <summary>
    ''' Created without WithEvents, so its events must be wired with AddHandler. It shows nothing
    ''' until it is added to a Controls collection.
    ''' </summary>
    Private AnalyticsPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' A WebBrowser wraps a COM control and must be created on an STA thread, which the UI thread
    ''' of a Windows Forms app is. It should be disposed when no longer needed so its native
    ''' resources are released.
    ''' </summary>
    Private AnalyticsBrowser As System.Windows.Forms.WebBrowser
    ''' <summary>
    ''' Starts as Nothing, so String.IsNullOrEmpty is the safe check before the path is used. A
    ''' stale path can point to a file that no longer exists.
    ''' </summary>
    Private AnalyticsPdfPath As String
    ''' <summary>
    ''' Starts as Nothing, so calling Add before a New List is assigned throws
    ''' NullReferenceException. The list holds references to the controls in it, which keeps them
    ''' alive as long as the list refers to them.
    ''' </summary>
    Private AnalyticsHiddenControls As System.Collections.Generic.List(Of System.Windows.Forms.Control)

End Class
#End Region
