Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' The bulk-change window of the services menu. The menu sets Menu_Renamed and fills the lists
''' through pmsModServiceMenu before showing it: -3333 changes the tax plan of products
''' (ChangeTaxPlan), -3334 copies one rate into another (InterChangeRates), -3335 runs one
''' statement (SelectedStatement) and -3336 moves products to another group (ChangeProductGroup).
''' </summary>
Partial Friend Class Utility
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = pms.MDIForm1
    End Sub

    ''' <summary>
    ''' Shows the frame of the job and fills the lists the module leaves to the window: the tax
    ''' plans, the HSN codes and the products ("name   number").
    ''' </summary>
    Private Sub Utility_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim taxJob As Boolean = (pms.Menu_Renamed = -3333)
        Frame1.Visible = taxJob
        Button2.Visible = taxJob : Button3.Visible = taxJob : Button4.Visible = taxJob
        chkShowRates.Visible = taxJob
        grpLessTax.Visible = taxJob And chkShowRates.Checked
        Frame2.Visible = (pms.Menu_Renamed = -3334 Or pms.Menu_Renamed = -3336)
        Frame3.Visible = (pms.Menu_Renamed = -3335)
        Command2.Visible = Not taxJob
        If pms.Menu_Renamed = -3335 Then Me.Text = "Selected Statement"
        If pms.Menu_Renamed = -3336 Then Me.Text = "Change Product Group"
        If pms.Menu_Renamed = -3334 Then Me.Text = "Change Master Rate"
        If taxJob Then
            Me.Text = "Change Tax Plan"
            For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select distinct taxname from taxplan").Rows
                Combo3.Items.Add(r(0).ToString)
                Combo4.Items.Add(r(0).ToString)
            Next
            For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select distinct prodpack from product where prodpack <> ''").Rows
                hsnselect.Items.Add(r(0).ToString)
            Next
        End If
        If Frame2.Visible Then
            For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select pname, pno1 from product order by pname").Rows
                Combo8.Items.Add(r(0).ToString & "   " & r(1).ToString.Trim)
            Next
        End If
    End Sub

    Private Sub Utility_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Combo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress, Combo2.KeyPress, Combo3.KeyPress, Combo4.KeyPress, Combo5.KeyPress, hsnselect.KeyPress, Combo6.KeyPress, Combo7.KeyPress, Combo8.KeyPress, txtMRP.KeyPress, txtSaleRate.KeyPress, txtTradeRate.KeyPress, txtInstantRate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub chkShowRates_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowRates.CheckedChanged
        grpLessTax.Visible = chkShowRates.Checked
    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Call ChangeTaxPlan()
    End Sub

    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click
        txtMRP.Text = "" : txtSaleRate.Text = "" : txtTradeRate.Text = "" : txtInstantRate.Text = ""
        Combo3.Text = "" : Combo4.Text = "" : hsnselect.Text = ""
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If pms.Menu_Renamed = -3336 Then
            Call ChangeProductGroup()
        Else
            Call InterChangeRates()
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call SelectedStatement()
    End Sub

    Private Sub Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button4.Click, Command2.Click
        Me.Close()
    End Sub
End Class
