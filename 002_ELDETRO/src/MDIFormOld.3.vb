' Declares, as part of the MDIFormOld form class, the menu entries and separators from which the
' form's tool strip menus are built. Every field is Public and WithEvents, so any method of the
' class with a matching Handles clause receives that item's events, and other code can reach the
' items directly. With Option Strict Off, late binding and implicit narrowing conversions compile
' in this file, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports PmsCommonNet4v2.Modules.Live
Imports PmsUserRightsNet4v2.Modules.Live
Imports pmsMarqueeNet4v2.Modules.Live
Imports PmsRmAppNet4V2.Modules.Live
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop
Imports System.ServiceProcess

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each WithEvents field acts as a property: assigning a new item detaches the Handles-bound
    ''' handlers from the old item and attaches them to the new one, and assigning Nothing leaves
    ''' those handlers attached to no item.
    ''' </summary>
    Public WithEvents mnuQuickAccessSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents IEInvoice As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Adminapp As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separator draws a dividing line between neighbouring entries rather than offering a
    ''' command, so it groups the items around it visually.
    ''' </summary>
    Public WithEvents mnubarmoresetting As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnumailandsmssetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuActivateSMS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuactivatemail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuactivateiemail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupmsclouddrive As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExecuteAwacsMTD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuexecuteemilan As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two share a name and differ only by a numeric suffix, but they are separate fields and
    ''' not an array, so code that picks one by number must name each field explicitly.
    ''' </summary>
    Public WithEvents _mnuAwacsEmilan_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuAwacsEmilan_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoresettings As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like the earlier separator, this one only splits the surrounding entries into visual groups.
    ''' </summary>
    Public WithEvents settingdevider2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuutlmessrema As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlcalc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlclaim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlrptanacommittment As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlfyear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlcommissionent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlcleardate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlmasterledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlmreceiptissue As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCardTypeMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChoiceMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrivilageCardEntry As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLoyalityPrivilageProgram As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurestart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MNUEMI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlOther As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlletterent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUtlSendLetter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlletter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutluser As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlchacomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlrptana As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuutlrptanareportff As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGSTService As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnureport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuemployeemanagement As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuempservice As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceopentable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicespara As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicesdpara As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceImport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceimportcust As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Field order here says nothing about menu order, because an item's position is set by the
    ''' order in which it is added to its parent's DropDownItems collection.
    ''' </summary>
    Public WithEvents mnuserviceimportgp As System.Windows.Forms.ToolStripMenuItem

End Class
