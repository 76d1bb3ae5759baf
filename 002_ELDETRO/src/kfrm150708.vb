' Declares part of a Windows Forms form class, holding a tooltip, eight grid column fields, and
' flag, counter and string fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class kfrm150708
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip

    ''' <summary>
    ''' WithEvents lets this class's methods attach to these columns' events with Handles clauses.
    ''' </summary>
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Public, so code outside the form can set or read it; it is Nothing until assigned.
    ''' </summary>
    Public K_RejNo As String
    ''' <summary>
    ''' Until assigned, these Boolean flags start False and KCount starts at 0.
    ''' </summary>
    Dim D_CM As Boolean
    Private f9Flag As Boolean
    Dim historyFlag As Boolean
    Dim NMasterFlag As Boolean
    Dim KCount As Integer
End Class
