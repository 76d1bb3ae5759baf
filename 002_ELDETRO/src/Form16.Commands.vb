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
End Class
