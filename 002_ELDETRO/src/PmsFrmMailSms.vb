' Declares, as one part of a partial Windows Forms class, the controls of a tabbed form: five tab
' pages, group boxes and panels, many labels, text and rich-text boxes, check boxes, radio
' buttons, combo boxes, buttons, picture boxes, and standard open, save, font, colour and print
' dialogs. Each control is a field, so every other part of the same partial class can read and
' change it directly. Fields marked WithEvents can be bound to handlers through Handles clauses,
' while the tooltip and dialogs are plain Public fields and cannot. Three private integers at the
' end hold state shared by all parts of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Public without WithEvents, so no method can use a Handles clause for it. Because
    ''' the class itself is Friend, outside code reaches it only from within the same assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents means that assigning a different PictureBox to this field detaches the
    ''' Handles-bound methods from the old instance and attaches them to the new one. Setting it to
    ''' Nothing leaves them bound to no control.
    ''' </summary>
    Friend WithEvents Image3 As System.Windows.Forms.PictureBox
    Friend WithEvents Image2 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame12 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A plain field, so callers must call ShowDialog and test the returned DialogResult before
    ''' reading the chosen file, rather than reacting to events.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents cmbTo As System.Windows.Forms.ComboBox
    Friend WithEvents CmdConvertHindi As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtPAcGroupNo As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Option4 As System.Windows.Forms.RadioButton
    Friend WithEvents Option3 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Text15 As System.Windows.Forms.TextBox
    Friend WithEvents Image4 As System.Windows.Forms.PictureBox
    Friend WithEvents Image5 As System.Windows.Forms.PictureBox
    Friend WithEvents Image7 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A page of the tabbed layout; the pages here are numbered 0 to 4, and other code refers to
    ''' them by these exact names.
    ''' </summary>
    Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents txtSMSProviderUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' Line2 and Line1 are declared as Label controls, so any code using them gets only Label
    ''' members such as BackColor, Size and Location.
    ''' </summary>
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Picture3 As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These three defaults are true RichTextBox controls and expose Rtf and selection formatting.
    ''' They are separate from the similarly named controls declared further down.
    ''' </summary>
    Friend WithEvents defaultfooterRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents defaultmailRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents defaultsubjectRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents Option6 As System.Windows.Forms.RadioButton
    Friend WithEvents Option5 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    ''' <summary>
    ''' Unlike every other label here, this one is an ActiveX interop wrapper rather than a
    ''' System.Windows.Forms.Label. Its properties follow the wrapped COM control, and creating the
    ''' form needs that control registered on the machine.
    ''' </summary>
    Friend WithEvents Label42 As AxMicrosoft.Vbe.Interop.Forms.AxLabel
    Friend WithEvents Picture5 As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents recordNameCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Despite their names, these three fields are plain TextBox controls, so they have no Rtf,
    ''' SelectionFont or SelectionColor members. Text assigned to them is kept as unformatted
    ''' characters.
    ''' </summary>
    Friend WithEvents footerRichTextBox As System.Windows.Forms.TextBox
    Friend WithEvents matterRichTextBox As System.Windows.Forms.TextBox
    Friend WithEvents subjectRichTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A second set of standard dialogs, again plain Public fields. Each returns a DialogResult
    ''' from ShowDialog, and its chosen file, font, colour or printer settings are read back from
    ''' the dialog's properties afterwards.
    ''' </summary>
    Public CommonDialog2Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog2Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog2Font As System.Windows.Forms.FontDialog
    Public CommonDialog2Color As System.Windows.Forms.ColorDialog
    Public CommonDialog2Print As System.Windows.Forms.PrintDialog
    Friend WithEvents mailAccept As System.Windows.Forms.Button
    Friend WithEvents footerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents activeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents attachmentCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These names end in 1 and, unlike the TextBox fields above, are real RichTextBox controls.
    ''' Code that copies between the two sets must go through Text, because the plain boxes cannot
    ''' hold formatting.
    ''' </summary>
    Friend WithEvents footerRichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents matterRichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents subjectRichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents mailoptionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents invoicetypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents Line3 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Frame9 and Frame6 are Panels rather than GroupBoxes, so they draw no caption or border text
    ''' of their own.
    ''' </summary>
    Friend WithEvents Frame9 As System.Windows.Forms.Panel
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Frame6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Declared as a PictureBox, so code using MSComm1 has only PictureBox members available
    ''' through this field.
    ''' </summary>
    Friend WithEvents MSComm1 As System.Windows.Forms.PictureBox
    Friend WithEvents RichTextBox13 As System.Windows.Forms.RichTextBox
    Friend WithEvents copyRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox12 As System.Windows.Forms.RichTextBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Dim inside a class makes these fields Private to the form instance. They start at zero for
    ''' each new form, and every part of the partial class shares the same three values.
    ''' </summary>
    Dim curRow, curCol, curPos As Integer

End Class
