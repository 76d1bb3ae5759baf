Option Strict Off
Option Explicit On

''' <summary>
''' The multi-unit quantity panel as a dialog (pmsClsMultiUnit_UC.dmLoadMultiUnitPanel shows it
''' with ShowDialog): it holds a pmsUCMultiUnit and gives its controls under the same names;
''' it closes when the panel finishes its entry.
''' </summary>
Public Class pmsFrmMultiUnit
    Inherits System.Windows.Forms.Form

    Private WithEvents Unit As New pmsUCMultiUnit

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "Multi Unit"
        Me.ClientSize = Unit.Size
        Unit.Dock = DockStyle.Fill
        Me.Controls.Add(Unit)
        Unit.Visible = True
    End Sub

    Private Sub pmsFrmMultiUnit_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Unit.Visible = True
        Unit.dg.Focus()
    End Sub

    Private Sub Unit_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Unit.VisibleChanged
        If Not Unit.Visible AndAlso Me.Visible Then Me.Hide()
    End Sub

    Public ReadOnly Property dg As DataGridView
        Get
            Return Unit.dg
        End Get
    End Property
    Public ReadOnly Property txtTotalQty As TextBox
        Get
            Return Unit.txtTotalQty
        End Get
    End Property
    Public ReadOnly Property txtQty As TextBox
        Get
            Return Unit.txtQty
        End Get
    End Property
    Public ReadOnly Property txtFree As TextBox
        Get
            Return Unit.txtFree
        End Get
    End Property
    Public ReadOnly Property txtMRpl As TextBox
        Get
            Return Unit.txtMRpl
        End Get
    End Property
    Public ReadOnly Property txtPack As TextBox
        Get
            Return Unit.txtPack
        End Get
    End Property
    Public ReadOnly Property lblPno1 As Label
        Get
            Return Unit.lblPno1
        End Get
    End Property
    Public ReadOnly Property lblBatchNo As Label
        Get
            Return Unit.lblBatchNo
        End Get
    End Property
    Public ReadOnly Property lblPrimaryUnit As Label
        Get
            Return Unit.lblPrimaryUnit
        End Get
    End Property
    Public ReadOnly Property lblFactor As Label
        Get
            Return Unit.lblFactor
        End Get
    End Property
    Public ReadOnly Property chkBatchFactor As CheckBox
        Get
            Return Unit.chkBatchFactor
        End Get
    End Property
    Public ReadOnly Property chkUsePackFactor As CheckBox
        Get
            Return Unit.chkUsePackFactor
        End Get
    End Property
    Public ReadOnly Property chkRetail As CheckBox
        Get
            Return Unit.chkRetail
        End Get
    End Property
End Class
