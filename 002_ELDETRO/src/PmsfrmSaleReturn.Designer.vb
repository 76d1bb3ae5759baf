<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PmsfrmSaleReturn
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

    Public WithEvents cbPosting As System.Windows.Forms.CheckBox
    Public WithEvents chkLimitedBatch As System.Windows.Forms.CheckBox
    Public WithEvents Grid2 As System.Windows.Forms.DataGridView
    Public WithEvents LblCallerForm As System.Windows.Forms.Label
    Public WithEvents LblCaptoinCheck As System.Windows.Forms.Label
    Public WithEvents LblInvNo As System.Windows.Forms.Label
    Public WithEvents LblInvoiceType As System.Windows.Forms.Label
    Public WithEvents LblPartyCode As System.Windows.Forms.Label
    Public WithEvents LblPartyName As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents rbmrpmr As System.Windows.Forms.RadioButton
    Public WithEvents Text69 As System.Windows.Forms.TextBox
    Public WithEvents Text73 As System.Windows.Forms.TextBox
    Public WithEvents txtamount As System.Windows.Forms.TextBox
    Public WithEvents txtamt As System.Windows.Forms.TextBox
    Public WithEvents txtbal As System.Windows.Forms.TextBox
    Public WithEvents txtbatch As System.Windows.Forms.TextBox
    Public WithEvents txtbatchtp As System.Windows.Forms.TextBox
    Public WithEvents txtcamt As System.Windows.Forms.TextBox
    Public WithEvents txtcindexparticularR As System.Windows.Forms.TextBox
    Public WithEvents txtcrate As System.Windows.Forms.TextBox
    Public WithEvents txtdescription As System.Windows.Forms.TextBox
    Public WithEvents txtdescriptionNo As System.Windows.Forms.TextBox
    Public WithEvents txtdisc As System.Windows.Forms.TextBox
    Public WithEvents txtfree As System.Windows.Forms.TextBox
    Public WithEvents txtgodown As System.Windows.Forms.TextBox
    Public WithEvents txtinvrate As System.Windows.Forms.TextBox
    Public WithEvents txtitem As System.Windows.Forms.TextBox
    Public WithEvents txtLimitedDays As System.Windows.Forms.TextBox
    Public WithEvents txtmrp As System.Windows.Forms.TextBox
    Public WithEvents txtmrpGS As System.Windows.Forms.TextBox
    Public WithEvents txtmrpVG As System.Windows.Forms.TextBox
    Public WithEvents txtMUnitShow As System.Windows.Forms.TextBox
    Public WithEvents txtnamt As System.Windows.Forms.TextBox
    Public WithEvents txtnrate As System.Windows.Forms.TextBox
    Public WithEvents txtpack As System.Windows.Forms.TextBox
    Public WithEvents txtpdisc As System.Windows.Forms.TextBox
    Public WithEvents txtprod As System.Windows.Forms.TextBox
    Public WithEvents txtProdPosR As System.Windows.Forms.TextBox
    Public WithEvents txtptax As System.Windows.Forms.TextBox
    Public WithEvents txtqty As System.Windows.Forms.TextBox
    Public WithEvents txtschm As System.Windows.Forms.TextBox
    Public WithEvents txtsman As System.Windows.Forms.TextBox
    Public WithEvents txtsmanNo As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents txttax As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cbPosting = New System.Windows.Forms.CheckBox()
        Me.chkLimitedBatch = New System.Windows.Forms.CheckBox()
        Me.Grid2 = New System.Windows.Forms.DataGridView()
        Me.LblCallerForm = New System.Windows.Forms.Label()
        Me.LblCaptoinCheck = New System.Windows.Forms.Label()
        Me.LblInvNo = New System.Windows.Forms.Label()
        Me.LblInvoiceType = New System.Windows.Forms.Label()
        Me.LblPartyCode = New System.Windows.Forms.Label()
        Me.LblPartyName = New System.Windows.Forms.Label()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.rbmrpmr = New System.Windows.Forms.RadioButton()
        Me.Text69 = New System.Windows.Forms.TextBox()
        Me.Text73 = New System.Windows.Forms.TextBox()
        Me.txtamount = New System.Windows.Forms.TextBox()
        Me.txtamt = New System.Windows.Forms.TextBox()
        Me.txtbal = New System.Windows.Forms.TextBox()
        Me.txtbatch = New System.Windows.Forms.TextBox()
        Me.txtbatchtp = New System.Windows.Forms.TextBox()
        Me.txtcamt = New System.Windows.Forms.TextBox()
        Me.txtcindexparticularR = New System.Windows.Forms.TextBox()
        Me.txtcrate = New System.Windows.Forms.TextBox()
        Me.txtdescription = New System.Windows.Forms.TextBox()
        Me.txtdescriptionNo = New System.Windows.Forms.TextBox()
        Me.txtdisc = New System.Windows.Forms.TextBox()
        Me.txtfree = New System.Windows.Forms.TextBox()
        Me.txtgodown = New System.Windows.Forms.TextBox()
        Me.txtinvrate = New System.Windows.Forms.TextBox()
        Me.txtitem = New System.Windows.Forms.TextBox()
        Me.txtLimitedDays = New System.Windows.Forms.TextBox()
        Me.txtmrp = New System.Windows.Forms.TextBox()
        Me.txtmrpGS = New System.Windows.Forms.TextBox()
        Me.txtmrpVG = New System.Windows.Forms.TextBox()
        Me.txtMUnitShow = New System.Windows.Forms.TextBox()
        Me.txtnamt = New System.Windows.Forms.TextBox()
        Me.txtnrate = New System.Windows.Forms.TextBox()
        Me.txtpack = New System.Windows.Forms.TextBox()
        Me.txtpdisc = New System.Windows.Forms.TextBox()
        Me.txtprod = New System.Windows.Forms.TextBox()
        Me.txtProdPosR = New System.Windows.Forms.TextBox()
        Me.txtptax = New System.Windows.Forms.TextBox()
        Me.txtqty = New System.Windows.Forms.TextBox()
        Me.txtschm = New System.Windows.Forms.TextBox()
        Me.txtsman = New System.Windows.Forms.TextBox()
        Me.txtsmanNo = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txttax = New System.Windows.Forms.TextBox()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cbPosting.Name = "cbPosting"
        Me.chkLimitedBatch.Name = "chkLimitedBatch"
        Me.Grid2.Name = "Grid2"
        Me.LblCallerForm.Name = "LblCallerForm"
        Me.LblCaptoinCheck.Name = "LblCaptoinCheck"
        Me.LblInvNo.Name = "LblInvNo"
        Me.LblInvoiceType.Name = "LblInvoiceType"
        Me.LblPartyCode.Name = "LblPartyCode"
        Me.LblPartyName.Name = "LblPartyName"
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.rbmrpmr.Name = "rbmrpmr"
        Me.Text69.Name = "Text69"
        Me.Text73.Name = "Text73"
        Me.txtamount.Name = "txtamount"
        Me.txtamt.Name = "txtamt"
        Me.txtbal.Name = "txtbal"
        Me.txtbatch.Name = "txtbatch"
        Me.txtbatchtp.Name = "txtbatchtp"
        Me.txtcamt.Name = "txtcamt"
        Me.txtcindexparticularR.Name = "txtcindexparticularR"
        Me.txtcrate.Name = "txtcrate"
        Me.txtdescription.Name = "txtdescription"
        Me.txtdescriptionNo.Name = "txtdescriptionNo"
        Me.txtdisc.Name = "txtdisc"
        Me.txtfree.Name = "txtfree"
        Me.txtgodown.Name = "txtgodown"
        Me.txtinvrate.Name = "txtinvrate"
        Me.txtitem.Name = "txtitem"
        Me.txtLimitedDays.Name = "txtLimitedDays"
        Me.txtmrp.Name = "txtmrp"
        Me.txtmrpGS.Name = "txtmrpGS"
        Me.txtmrpVG.Name = "txtmrpVG"
        Me.txtMUnitShow.Name = "txtMUnitShow"
        Me.txtnamt.Name = "txtnamt"
        Me.txtnrate.Name = "txtnrate"
        Me.txtpack.Name = "txtpack"
        Me.txtpdisc.Name = "txtpdisc"
        Me.txtprod.Name = "txtprod"
        Me.txtProdPosR.Name = "txtProdPosR"
        Me.txtptax.Name = "txtptax"
        Me.txtqty.Name = "txtqty"
        Me.txtschm.Name = "txtschm"
        Me.txtsman.Name = "txtsman"
        Me.txtsmanNo.Name = "txtsmanNo"
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txttax.Name = "txttax"
        Me.cbPosting.Text = "cbPosting"
        Me.chkLimitedBatch.Text = "chkLimitedBatch"
        Me.PmsUCMultiUnit1.Visible = False
        Me.rbmrpmr.Text = "rbmrpmr"
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.cbPosting, Me.chkLimitedBatch, Me.LblCallerForm, Me.LblCaptoinCheck, Me.LblInvNo, Me.LblInvoiceType, Me.LblPartyCode, Me.LblPartyName, Me.lblUnitNo, Me.MaskedTextBox1, Me.PmsUCMultiUnit1, Me.rbmrpmr, Me.Text69, Me.Text73, Me.txtamount, Me.txtamt, Me.txtbal, Me.txtbatch, Me.txtbatchtp, Me.txtcamt, Me.txtcindexparticularR, Me.txtcrate, Me.txtdescription, Me.txtdescriptionNo, Me.txtdisc, Me.txtfree, Me.txtgodown, Me.txtinvrate, Me.txtitem, Me.txtLimitedDays, Me.txtmrp, Me.txtmrpGS, Me.txtmrpVG, Me.txtMUnitShow, Me.txtnamt, Me.txtnrate, Me.txtpack, Me.txtpdisc, Me.txtprod, Me.txtProdPosR, Me.txtptax, Me.txtqty, Me.txtschm, Me.txtsman, Me.txtsmanNo, Me.txtStripBoxLocation, Me.txttax}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.Grid2.SetBounds(8, 216, 890, 180)
        Me.Grid2.TabIndex = 47
        Me.Grid2.ColumnCount = 23
        Me.Grid2.AllowUserToAddRows = False   ' lines come from the return entry (Rows.Add); an empty window reads the saved returns
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(910, 412)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.Grid2)
        Me.KeyPreview = True
        Me.Name = "PmsfrmSaleReturn"
        Me.Text = "Sale Return"
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
