' Declares the child controls, a timer, a tooltip and a set of Boolean and integer state fields
' for a Windows Forms form. Each control is declared WithEvents, so any method of the class with a
' Handles clause naming one is wired to that control's events, and rewired if the field is
' reassigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Friend Partial Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An IContainer disposes every component added to it when it is itself disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
    Friend WithEvents Combo4 As System.Windows.Forms.ComboBox
    Friend WithEvents Textprddetail As System.Windows.Forms.TextBox
    Friend WithEvents ChkProductImage As System.Windows.Forms.CheckBox
    Friend WithEvents _txtsubgroup_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Text41 As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Friend WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Friend WithEvents pbOpng As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductShow As System.Windows.Forms.Label
    Friend WithEvents BtnHsnSac As System.Windows.Forms.Button
    Friend WithEvents chkshow As System.Windows.Forms.CheckBox
    Friend WithEvents LblPorductimageshow As System.Windows.Forms.Label
    Friend WithEvents txtSubGroupNoOld As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' 274 and 61536 equal the Win32 WM_SYSCOMMAND message and SC_CLOSE command codes (hex 0x0112
    ''' and 0xF060), the pair Windows sends when the user picks Close from the window menu or title
    ''' bar.
    ''' </summary>
    Private Const WM_SYSCOMMAND As Integer = 274
    Private Const SC_CLOSE As Integer = 61536
    Private DrpCm As Boolean
    Dim cf11 As Control

    Dim F11 As Control
    Dim prodPos As Integer
    Public useMultiUnit As Integer
    Dim Showpcode As Boolean

    ''' <summary>
    ''' Like every field here, these start False (integers 0) when the form is constructed, so any
    ''' state they hold must be set afterwards.
    ''' </summary>
    Private dmIsClosingProduct As Boolean
    Private dmCloseCleanupDone As Boolean
    Private dmText22PromptInProgress As Boolean
    Private dmMode2NetRtPromptHandled As Boolean
    Private dmSkipProductNetRateChoiceForThisOpen As Boolean
    Private chkGroup As Boolean

End Class
