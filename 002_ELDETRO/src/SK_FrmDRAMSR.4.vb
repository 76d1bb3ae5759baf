Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class SK_FrmDRAMSR
    Inherits System.Windows.Forms.Form

    ' The tree of D.S.M / R.S.M / A.S.M / M.S.R and the next free number of each level (the serial
    ' boxes "Auto Increase"), each level then looked up so its Accept button reads "Accept".
    Private Sub SK_FrmDRAMSR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_GetDRASMMSR()
        Text1.Text = SK_NewMultiIntSNo("dsmno", "dsm", G_Con, MaskEdBox2.Text, "dateofjoin")
        Call SK_ModDSMRSMASM.SK_GetDSMno()
        Text4.Text = SK_NewMultiIntSNo("rsmno", "rsm", G_Con, MaskEdBox3.Text, "dateofjoin")
        Call SK_ModDSMRSMASM.SK_GetRSMno()
        Text6.Text = SK_NewMultiIntSNo("asmno", "asm", G_Con, MaskEdBox4.Text, "dateofjoin")
        Call SK_ModDSMRSMASM.SK_GetASMno()
        Text10.Text = SK_NewMultiIntSNo("msrno", "msr", G_Con, MaskEdBox5.Text, "dateofjoin")
        Call SK_ModDSMRSMASM.SK_GetMSRno()
    End Sub

    ' Accept of the D.S.M frame.
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_AcceptNewDSMNO(Me)
    End Sub

    ' The other frames' Accept and every frame's Delete, with the module routine of their level:
    ' R.S.M (Frame4: Command6, Command5), A.S.M (Frame5: Command9, Command8), M.S.R (Frame12:
    ' Command4, Command7); Command1 deletes the D.S.M.
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_AcceptNewRSMNO(Me)
    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_AcceptNewASMNO()
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_AcceptNewMSRNO()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_DeletePrevDSMNO(Me)
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_DeletePrevRSMNO(Me)
    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_DeletePrevASMNO()
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Call SK_ModDSMRSMASM.SK_DeletePrevMSRNO()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ' Close turns orange on focus and back to green, as Editable (Command10) does; under the mouse
    ' too, which the tree's and the form's MouseMove take off again.
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter, Command3.MouseMove
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ' The mouse on the form itself leaves the buttons green, as on the State / Area / District screen (SK_FrmSADRM).
    Private Sub SK_FrmDRAMSR_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ' The tree's right-click menu (Picture1, opened in TreeView1_MouseUp): 0 Insert New DSM,
    ' 1 Insert New RSM, 2 Insert New ASM, 3 Insert New MSR, 4 Remove Item; the new level hangs
    ' under the node clicked.
    Private Sub Label10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label10.Click
        On Error Resume Next
        Dim Index As Short = Label10.GetIndex(eventSender)
        Picture1.Visible = False
        Select Case Index
            Case 0
                Call SK_ModDSMRSMASM.Sk_InsertNDSM()
            Case 1
                Call SK_ModDSMRSMASM.SK_InsertNewRSM(Nodx.Key)
            Case 2
                Call SK_ModDSMRSMASM.SK_InsertNewASM(Nodx.Key)
            Case 3
                Call SK_ModDSMRSMASM.SK_InsertNewMSR(Nodx.Key)
            Case 4
                Call SK_ModDSMRSMASM.RemoveDSMRSMASMMSR()
        End Select
    End Sub

    ' The menu item under the mouse is underlined; Picture1_MouseMove takes the underline off.
    Private Sub Label10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseMove
        On Error Resume Next
        Dim Index As Short = Label10.GetIndex(eventSender)
        Label10(Index).Font = VB6.FontChangeUnderline(Label10(Index).Font, True)
    End Sub

End Class
