Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Letter master. Module18 does the work: LetterMasterLoad prepares the mode in Menu1500 and shows
''' the form, LetterMasterRead fills it from the letter numbered in Text1, LetterMasterAdd saves
''' (1001 new, 1002 edit, 1003 delete) and LetterMasterClear empties it. Accept &amp; Print saves and
''' goes on to the send-letter run (showLetterFormat).
''' </summary>
Partial Friend Class Form1500
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = pms.MDIForm1
    End Sub

    Private Sub Form1500_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call mkm_Loadshortcode(Me)
        If pms.Menu1500 = 1001 Then
            Call NextLetterNo()
        End If
    End Sub

    ''' <summary>
    ''' A new letter takes the number after the last one stored (1 for the first).
    ''' </summary>
    Private Sub NextLetterNo()
        On Error Resume Next
        Dim no As Integer = 1
        pms.Mytable1500.Index = "LetterMaster1"
        If pms.Mytable1500.RecordCount > 0 Then
            pms.Mytable1500.MoveLast()
            no = Val(pms.Mytable1500.Fields("letterno").Value.ToString) + 1
        End If
        Text1.Text = no
    End Sub

    Private Sub Form1500_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            If Frame8.Visible Then
                Frame8.Visible = False
            Else
                Me.Close()
            End If
        ElseIf eventArgs.KeyCode = Keys.F2 Then
            Frame8.Visible = Not Frame8.Visible
            Frame8.BringToFront()
        End If
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Text4.Enter, Text6.Enter, Text8.Enter, Text10.Enter, Text12.Enter, Text13.Enter, Text14.Enter, accno_Text.Enter, Text20.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text4.KeyPress, Text6.KeyPress, Text8.KeyPress, Text10.KeyPress, Text12.KeyPress, Text13.KeyPress, Text14.KeyPress, accno_Text.KeyPress, Text20.KeyPress, Combo1.KeyPress, Combo2.KeyPress, Check1.KeyPress, Check2.KeyPress, Check3.KeyPress, Check4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' A stored number opens that letter for editing; an unknown one starts a new letter.
    ''' </summary>
    Private Sub Text1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Validated
        On Error Resume Next
        If Val(Text1.Text) = 0 Or pms.Menu1500 = 1003 Then Exit Sub
        pms.Mytable1500.Index = "LetterMaster1"
        pms.Mytable1500.Seek("=", CInt(Val(Text1.Text)))
        If pms.Mytable1500.NoMatch = False Then
            Call LetterMasterRead(Me)
        ElseIf pms.Menu1500 = 1002 Then
            Call LetterMasterClear(Me)
            pms.Menu1500 = 1001
            Command2.Text = "&Accept"
            Command4.Text = "Accept &Print"
            Me.Text = "Letter Master"
        End If
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        On Error Resume Next
        Text1.Text = Cutting(Combo1)
        Call LetterMasterRead(Me)
    End Sub

    ''' <summary>
    ''' accno_Text holds a comma list of account group numbers; Text14 shows their names.
    ''' </summary>
    Private Sub accno_Text_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles accno_Text.Validated
        On Error Resume Next
        Call mkm_lettermastergetpartyname(accno_Text.Text, Text14)
    End Sub

    Private Function SaveLetter() As Boolean
        On Error Resume Next
        If Val(Text1.Text) = 0 Then
            MsgBox("Letter No. Cannot Blank", MsgBoxStyle.Information)
            Text1.Focus()
            Return False
        End If
        If pms.Menu1500 <> 1003 AndAlso Text2.Text.Trim = "" Then
            MsgBox("Letter Name Cannot Blank", MsgBoxStyle.Information)
            Text2.Focus()
            Return False
        End If
        If pms.Menu1500 = 1003 AndAlso MsgBox("Delete  !!!" & vbCr & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Return False
        End If
        Call LetterMasterAdd(Me)
        Call LetterMasterClear(Me)
        If pms.Menu1500 = 1003 Then
            Call LetterMasterLoad(Me)
            Return True
        End If
        pms.Menu1500 = 1001
        Call LetterMasterLoad(Me)
        Call NextLetterNo()
        Return True
    End Function

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call SaveLetter()
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        If SaveLetter() Then
            Call showLetterFormat()
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A double-clicked short code is put into the letter part that last had the focus.
    ''' </summary>
    Private LastPart As RichTextBox
    Private Sub Part_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RichTextBox1.Enter, RichTextBox2.Enter, RichTextBox3.Enter, RichTextBox4.Enter, RichTextBox5.Enter
        LastPart = eventSender
    End Sub
    Private Sub dgSMSTag_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSMSTag.CellDoubleClick
        On Error Resume Next
        If LastPart Is Nothing Or eventArgs.RowIndex < 0 Then Exit Sub
        LastPart.SelectedText = dgSMSTag.Item(0, eventArgs.RowIndex).Value.ToString
        Frame8.Visible = False
        LastPart.Focus()
    End Sub
End Class
