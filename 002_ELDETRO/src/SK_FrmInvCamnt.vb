<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblOldPaidAmount As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level declares a Private field. It starts False on every new instance of the
    ''' form.
    ''' </summary>
    Dim focusFlagCur As Boolean
    ''' <summary>
    ''' modinvamt is the payment logic the window runs on itself. class1_ holds Nothing until
    ''' assigned; calling a member before then throws NullReferenceException.
    ''' </summary>
    Dim modinvamt As New SK_ModInvAmnt
    Dim class1_ As DateFormatDll.Class1
    ''' <summary>
    ''' These fields lack WithEvents, so no Handles clause can bind to them. Handlers for these
    ''' controls must be attached with AddHandler, and a control assigned here later needs its
    ''' handlers attached again.
    ''' </summary>
    Private pnlUpiQr As Panel
    Private picUpiQr As PictureBox
    Private lblUpiQrInfo As Label
    Private btnSetUpiId As Button
    Private lblUpiQrRef As Label
    Private btnFormSettings As Button
    ''' <summary>
    ''' This starts False on each new form instance, like currencyBoxExpandedForAccountMaster below.
    ''' </summary>
    Private defaultBankAccountCreationPending As Boolean
    ''' <summary>
    ''' Rectangle is a structure, so until assigned this holds Rectangle.Empty rather than Nothing.
    ''' A null check cannot tell whether bounds were stored.
    ''' </summary>
    Private currencyBoxBoundsBeforeAccountMaster As Rectangle
    Private currencyBoxExpandedForAccountMaster As Boolean
End Class
