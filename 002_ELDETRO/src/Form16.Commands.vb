Option Strict Off
Option Explicit On
Partial Friend Class Form16

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Me.Close()
    End Sub
    ' The footer buttons move as Command1 does: Up to the previous control, Esc to the first field of the tab shown.
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        Command1_KeyDown(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Ok: the opening bill in the entry boxes goes into DgParty, back into the row it was taken from
    ''' (txtcindexparticular, set by rKOpningbancedetailAddUp) or into a new row, and the boxes are emptied.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim M As Integer
        If TxtType.Text.Trim = "" And Text15.Text.Trim = "" Then Exit Sub
        If txtcindexparticular.Text.Trim = "" Then
            M = DgParty.Rows.Add()
        Else
            M = CInt(Val(txtcindexparticular.Text))
        End If
        DgParty.Item(0, M).Value = TxtType.Text.Trim
        DgParty.Item(1, M).Value = Text15.Text.Trim
        DgParty.Item(2, M).Value = Text16.Text
        DgParty.Item(3, M).Value = Format(Val(Text21.Text), "########0.00")
        DgParty.Item(4, M).Value = Format(Val(Text20.Text), "########0.00")
        DgParty.Item(5, M).Value = Text24.Text
        DgParty.Item(6, M).Value = Text22.Text
        DgParty.Item(7, M).Value = TxtSalesPerson.Text
        DgParty.Item(8, M).Value = Text44.Text
        DgParty.Item(9, M).Value = Val(Txtsaleperno.Text)
        txtcindexparticular.Text = ""
        TxtType.Text = "" : Text15.Text = "" : Text16.Text = "" : Text21.Text = "" : Text20.Text = ""
        Text24.Text = "" : Text22.Text = "" : TxtSalesPerson.Text = "" : Text44.Text = "" : Txtsaleperno.Text = ""
        TxtType.Focus()
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ' The "2" buttons open the master of the box beside them, as Command10 to Command15 do.
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo2, SK_frmGroupAccountmaster, 1)
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        pms.PartyCre = 1
        pms.globalPartyCtr = TxtSalesPerson
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = TxtPartyWiseProduct
        pms.MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    ' A click on a setting's caption opens the inline editor over it for the admin group or the Programmer
    ' (as Form4's captions do); TxtEditable_KeyPress saves the caption MasCtrlName names.
    Private Sub Caption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label10.Click, Label11.Click,
            Label12.Click, Label13.Click, Label19.Click, Label26.Click, Label28.Click, Label29.Click, Label33.Click, Label39.Click,
            Label41.Click, Label46.Click
        On Error Resume Next
        Dim Lbl As Label = CType(eventSender, Label)
        If CStr(K_Return_Group(LoginOperator)).Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            If Not TxtEditable.Visible = True Then
                MasCtrlName = Lbl.Name
                TxtEditable.Parent = Lbl.Parent
                TxtEditable.SetBounds(Lbl.Left, Lbl.Top, Lbl.Width, Lbl.Height)
                TxtEditable.Visible = True
                TxtEditable.BringToFront()
                TxtEditable.Focus()
                TxtEditable.Text = Lbl.Text
            End If
        End If
    End Sub
    ' The "2" beside Head Qtr. opens the State / Area / District master, where head quarters are made.
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        SK_G_Mod_Globalfunction.SK_MasterForm(TxtHeadQtr, SK_FrmSADRM, 1)
    End Sub
End Class
