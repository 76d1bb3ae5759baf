' Declares the designer half of a partial Windows Forms form: its controls, held in WithEvents
' fields so event handlers can bind to them, plus numeric, flag and string state fields. The
' constructor builds the controls first, then makes the form an MDI child of MDIForm1 and shows
' that parent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form888
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Text16 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label

    ''' <summary>
    ''' Both Doubles are declared in one statement and start at zero until assigned.
    ''' </summary>
    Public drvalue, crvalue As Double
    Dim l As Integer
    Public gross As Double
    Dim DrpCm As Boolean
    Dim ShowDRCR As Boolean
    Dim ShowpaymentType As Boolean
    Dim Showpcode As Boolean
    Dim Tb As String
    Dim P_Cl As String
    ''' <summary>
    ''' A field initializer creates this TextBox, so it already exists when the constructor body
    ''' runs.
    ''' </summary>
    Public lblJournalSno As New TextBox

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MDIForm1
        ' MDIForm1 must be an MDI container, or the MdiParent assignment above throws before this
        ' line.
        MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose, while the base call always runs.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
