' Declares the controls of a mail-compose window and sets up the window when it loads. The fields
' cover the To, CC and BCC address boxes with the buttons btnto, btncc and btnbcc, the subject and
' footer boxes with a footer checkbox, and a send button. They also include a status strip with a
' progress bar and a panel of contact boxes with save and close buttons. Declaring each field
' WithEvents lets handlers bind to that control's events through Handles clauses. On load, the
' form writes its caption into the skin's title label, puts the caret in the To box and then
' starts LateCalling.
Partial Public Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents JK_FormSkin1 As ELDETRO.JK_FormSkin
    Friend WithEvents lblTotalFiles As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanBody As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtto As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtbcc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtcc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtcemsetting As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtsubject As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtcemail As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chefooter As System.Windows.Forms.CheckBox

    Friend WithEvents btnsend As System.Windows.Forms.Button
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspInterNet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtfooter As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtcemsettingNo As System.Windows.Forms.TextBox
    Friend WithEvents txtPcodeBCC As System.Windows.Forms.TextBox
    Friend WithEvents txtPcodeCC As System.Windows.Forms.TextBox
    Friend WithEvents txtPcode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This field is Public while every other field is Friend, so code outside this assembly can
    ''' also reach this label.
    ''' </summary>
    Public WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripProgressBar is a strip item, so it is shown inside a tool or status strip rather
    ''' than placed directly on the form.
    ''' </summary>
    Friend WithEvents tProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PnlContactList As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtcpcity As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtcpmobile As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtcpname As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtcpmailid As System.Windows.Forms.TextBox
    Friend WithEvents btnclose As Button
    Friend WithEvents btnsave As Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtsno As System.Windows.Forms.TextBox
    Friend WithEvents btnto As Button
    Friend WithEvents btnbcc As Button
    Friend WithEvents btncc As Button
    Friend WithEvents Label8 As System.Windows.Forms.Label

    Private Sub JK_ToolBarMailBox_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' When a statement below fails, execution continues with the next one. A failing title
        ' assignment therefore still lets the focus and start calls run, and no error reaches the
        ' caller.
        On Error Resume Next
        JK_FormSkin1.lblTitle.Text = " Compose Mail"
        txtto.Focus()
        ' This call runs last, after the title and focus are set. Under the same error
        ' suppression, a failure here ends the load without notice.
        LateCalling.Start()
    End Sub

End Class
