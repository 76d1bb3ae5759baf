Option Strict Off
Option Explicit On

' The account group head window of the multi journal voucher: the voucher amount spread over the
' account group heads (ACCOUNTGROUPHEAD), kept per voucher in ACCOUNTGROUPHEADDETAILS by
' mdlAcGroupHeadSelection.
Namespace Global.pmsCommonNet4v2

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class frmAcGroupHead
        Inherits System.Windows.Forms.Form

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer
        Friend WithEvents DG As System.Windows.Forms.DataGridView
        Friend WithEvents colSno As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents colHead As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents lblGross As System.Windows.Forms.Label
        Friend WithEvents lblSales As System.Windows.Forms.Label
        Friend WithEvents lblPurchase As System.Windows.Forms.Label
        Friend WithEvents lblTotal As System.Windows.Forms.Label
        Friend WithEvents cmdOK As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.DG = New System.Windows.Forms.DataGridView
            Me.colSno = New System.Windows.Forms.DataGridViewTextBoxColumn
            Me.colHead = New System.Windows.Forms.DataGridViewTextBoxColumn
            Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
            Me.lblGross = New System.Windows.Forms.Label
            Me.lblSales = New System.Windows.Forms.Label
            Me.lblPurchase = New System.Windows.Forms.Label
            Me.lblTotal = New System.Windows.Forms.Label
            Me.cmdOK = New System.Windows.Forms.Button
            CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'DG
            '
            Me.DG.AllowUserToAddRows = False
            Me.DG.AllowUserToDeleteRows = False
            Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSno, Me.colHead, Me.colAmount})
            Me.DG.Location = New System.Drawing.Point(8, 40)
            Me.DG.Name = "DG"
            Me.DG.RowHeadersVisible = False
            Me.DG.Size = New System.Drawing.Size(440, 280)
            Me.DG.TabIndex = 0
            '
            'colSno
            '
            Me.colSno.HeaderText = "Sno"
            Me.colSno.Name = "colSno"
            Me.colSno.Visible = False
            '
            'colHead
            '
            Me.colHead.HeaderText = "Account Group Head"
            Me.colHead.Name = "colHead"
            Me.colHead.ReadOnly = True
            Me.colHead.Width = 290
            '
            'colAmount
            '
            Me.colAmount.HeaderText = "Amount"
            Me.colAmount.Name = "colAmount"
            Me.colAmount.Width = 130
            '
            'lblGross
            '
            Me.lblGross.Location = New System.Drawing.Point(8, 10)
            Me.lblGross.Name = "lblGross"
            Me.lblGross.Size = New System.Drawing.Size(150, 20)
            '
            'lblSales
            '
            Me.lblSales.Location = New System.Drawing.Point(160, 10)
            Me.lblSales.Name = "lblSales"
            Me.lblSales.Size = New System.Drawing.Size(140, 20)
            '
            'lblPurchase
            '
            Me.lblPurchase.Location = New System.Drawing.Point(305, 10)
            Me.lblPurchase.Name = "lblPurchase"
            Me.lblPurchase.Size = New System.Drawing.Size(145, 20)
            '
            'lblTotal
            '
            Me.lblTotal.Location = New System.Drawing.Point(8, 330)
            Me.lblTotal.Name = "lblTotal"
            Me.lblTotal.Size = New System.Drawing.Size(300, 20)
            '
            'cmdOK
            '
            Me.cmdOK.BackColor = System.Drawing.Color.Lime
            Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.cmdOK.Location = New System.Drawing.Point(358, 326)
            Me.cmdOK.Name = "cmdOK"
            Me.cmdOK.Size = New System.Drawing.Size(90, 28)
            Me.cmdOK.TabIndex = 1
            Me.cmdOK.Text = "&OK"
            Me.cmdOK.UseVisualStyleBackColor = False
            '
            'frmAcGroupHead
            '
            Me.AcceptButton = Me.cmdOK
            Me.ClientSize = New System.Drawing.Size(456, 362)
            Me.Controls.Add(Me.DG)
            Me.Controls.Add(Me.lblGross)
            Me.Controls.Add(Me.lblSales)
            Me.Controls.Add(Me.lblPurchase)
            Me.Controls.Add(Me.lblTotal)
            Me.Controls.Add(Me.cmdOK)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmAcGroupHead"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Account Group Head"
            CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
        End Sub

    End Class

    Partial Public Class frmAcGroupHead

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub DG_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG.CellEndEdit
            ShowTotal()
        End Sub

        Friend Sub ShowTotal()
            Dim t As Double = 0
            For Each r As DataGridViewRow In DG.Rows
                t += Val(Convert.ToString(r.Cells(2).Value))
            Next
            lblTotal.Text = "Total: " & Format(t, "0.00")
        End Sub

    End Class

End Namespace
