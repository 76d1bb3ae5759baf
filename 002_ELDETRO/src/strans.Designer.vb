<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class strans
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents LblAmount As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MsFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents txtcharge As System.Windows.Forms.TextBox
    Public WithEvents txtDrivername As System.Windows.Forms.TextBox
    Public WithEvents txtFarechargeQty As System.Windows.Forms.TextBox
    Public WithEvents txtJrnlNo As System.Windows.Forms.TextBox
    Public WithEvents txtlbamt As System.Windows.Forms.TextBox
    Public WithEvents txtlbcharge As System.Windows.Forms.TextBox
    Public WithEvents txtlbdrpcode As System.Windows.Forms.TextBox
    Public WithEvents txtlbjrno As System.Windows.Forms.TextBox
    Public WithEvents txtLorryNo As System.Windows.Forms.TextBox
    Public WithEvents txtlrpcode As System.Windows.Forms.TextBox
    Public WithEvents txtpcode As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents txtqtyfarechargeperqtyamt As System.Windows.Forms.TextBox
    Public WithEvents txtqtyG As System.Windows.Forms.TextBox
    Public WithEvents txtRemarks As System.Windows.Forms.TextBox
    Public WithEvents txttno As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LblAmount = New System.Windows.Forms.Label()
        Me.lblPack = New System.Windows.Forms.Label()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MsFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.txtcharge = New System.Windows.Forms.TextBox()
        Me.txtDrivername = New System.Windows.Forms.TextBox()
        Me.txtFarechargeQty = New System.Windows.Forms.TextBox()
        Me.txtJrnlNo = New System.Windows.Forms.TextBox()
        Me.txtlbamt = New System.Windows.Forms.TextBox()
        Me.txtlbcharge = New System.Windows.Forms.TextBox()
        Me.txtlbdrpcode = New System.Windows.Forms.TextBox()
        Me.txtlbjrno = New System.Windows.Forms.TextBox()
        Me.txtLorryNo = New System.Windows.Forms.TextBox()
        Me.txtlrpcode = New System.Windows.Forms.TextBox()
        Me.txtpcode = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.txtqtyfarechargeperqtyamt = New System.Windows.Forms.TextBox()
        Me.txtqtyG = New System.Windows.Forms.TextBox()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.txttno = New System.Windows.Forms.TextBox()
        CType(Me.MsFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Command2.Name = "Command2"
        Me.Label8.Name = "Label8"
        Me.LblAmount.Name = "LblAmount"
        Me.lblPack.Name = "lblPack"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MsFlexGrid2.Name = "MsFlexGrid2"
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.Text1.Name = "Text1"
        Me.Text2.Name = "Text2"
        Me.Text4.Name = "Text4"
        Me.Text6.Name = "Text6"
        Me.Text8.Name = "Text8"
        Me.Text10.Name = "Text10"
        Me.Text11.Name = "Text11"
        Me.Text14.Name = "Text14"
        Me.txtcharge.Name = "txtcharge"
        Me.txtDrivername.Name = "txtDrivername"
        Me.txtFarechargeQty.Name = "txtFarechargeQty"
        Me.txtJrnlNo.Name = "txtJrnlNo"
        Me.txtlbamt.Name = "txtlbamt"
        Me.txtlbcharge.Name = "txtlbcharge"
        Me.txtlbdrpcode.Name = "txtlbdrpcode"
        Me.txtlbjrno.Name = "txtlbjrno"
        Me.txtLorryNo.Name = "txtLorryNo"
        Me.txtlrpcode.Name = "txtlrpcode"
        Me.txtpcode.Name = "txtpcode"
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtqtyfarechargeperqtyamt.Name = "txtqtyfarechargeperqtyamt"
        Me.txtqtyG.Name = "txtqtyG"
        Me.txtRemarks.Name = "txtRemarks"
        Me.txttno.Name = "txttno"
        Me.PmsUCMultiUnit1.Visible = False
        ' Plain usable layout: the boxes a user fills, each under the caption of what Stra reads it as (header, the line
        ' over the transfer grid, the batch list of the from godown beside it); the boxes only the code fills are hidden.
        Dim entry() As System.Windows.Forms.Control = {Me.Command2, Me.Label8, Me.LblAmount, Me.lblPack, Me.MaskEdBox1, Me.PmsUCMultiUnit1, Me.Text1, Me.Text2, Me.Text4, Me.Text6, Me.Text8, Me.Text10, Me.Text11, Me.Text14, Me.txtcharge, Me.txtDrivername, Me.txtFarechargeQty, Me.txtJrnlNo, Me.txtlbamt, Me.txtlbcharge, Me.txtlbdrpcode, Me.txtlbjrno, Me.txtLorryNo, Me.txtlrpcode, Me.txtpcode, Me.txtProdPos, Me.txtqtyfarechargeperqtyamt, Me.txtqtyG, Me.txtRemarks, Me.txttno}
        Dim shown() As System.Windows.Forms.Control = {Me.txttno, Me.MaskEdBox1, Me.txtRemarks, Me.txtLorryNo, Me.txtDrivername, Me.Text10, Me.Text11, Me.Text6, Me.Text1, Me.Text8, Me.txtqtyG, Me.Command2}
        Dim captions() As String = {"Transfer No.", "Date", "Remarks", "Lorry No.", "Driver Name", "Product", "P.Code", "From Godown", "Batch No.", "To Godown", "Quantity", ""}
        Dim lefts() As Integer = {8, 118, 228, 478, 588, 8, 258, 328, 458, 568, 698, 798}
        Dim widths() As Integer = {100, 100, 240, 100, 140, 240, 60, 120, 100, 120, 90, 90}
        Dim tops() As Integer = {24, 24, 24, 24, 24, 70, 70, 70, 70, 70, 70, 70}
        For i As Integer = 0 To entry.Length - 1
            entry(i).Visible = False
            entry(i).TabStop = False
        Next
        For i As Integer = 0 To shown.Length - 1
            shown(i).SetBounds(lefts(i), tops(i), widths(i), 22)
            shown(i).TabIndex = i
            shown(i).TabStop = True
            shown(i).Visible = True
            If captions(i) <> "" Then Me.Controls.Add(New System.Windows.Forms.Label With {.Text = captions(i), .AutoSize = False, .Left = lefts(i), .Top = tops(i) - 17, .Width = widths(i), .Height = 16})
        Next
        Me.Command2.Text = "&Accept"
        Me.MSHFlexGrid1.SetBounds(8, 104, 890, 300)
        Me.MSHFlexGrid1.TabIndex = shown.Length + 1
        Me.MsFlexGrid2.SetBounds(908, 104, 300, 300)
        Me.MsFlexGrid2.TabIndex = shown.Length
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1216, 420)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.MsFlexGrid2)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.KeyPreview = True
        Me.Name = "strans"
        Me.Text = "Godown Stock Transfer"
        CType(Me.MsFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
