Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Tax plan master. P_ModTaxPlan does the work: TaxPlanLoad sets the defaults, TaxPlanRead loads
''' the plan named in Text1, TaxPlanListAdd / TaxPlanListAddUp move one line between the edit fields
''' and DgTaxPlan, TaxPlanAdd saves the grid and DeletetaxplanName removes the plan. Opened from a
''' transaction or product screen (NewTaxNameCre = 1) it hands the saved name back through
''' NewTaxNameFromMasterCalling and closes.
''' </summary>
Partial Friend Class Form19
    Inherits System.Windows.Forms.Form

    ' The fixed choices of the line and plan fields, in the words P_ModTaxPlan stores and reads.
    Private ReadOnly Choices As New Dictionary(Of TextBox, String())

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Choices(txtSurcharge) = New String() {"TAX", "SURCHARGE", "DISCOUNT"}
        Choices(txtDiscount) = New String() {"AFTER", "BEFORE"}
        Choices(txtReimbursable) = New String() {"TAX PAID", "TAXABLE", "VAT-2ND POINT", "EX CENVAT", "GST"}
        Choices(txtTaxOn) = New String() {"SALE RATE", "MRP", "MRP INC."}
        Choices(txtCalculateOn) = New String() {"SUB TOTAL", "BASE TOTAL", "1 ABOVE TOTAL"}
        Choices(txtSchemWiseTaxplan) = New String() {"USE INV RATE", "PRODUCT SALE RATE"}
        Choices(txtTaxInclusiveInMrp) = New String() {"", "TAX INCLUSIVE IN MRP", "TAX INCLUSIVE IN SALERATE"}
    End Sub

    Private Sub Form19_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        pms.menu19 = 801
        Call TaxPlanLoad(Me)
        Dim names As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select pname from party order by pname").Rows
            names.Add(r(0).ToString)
        Next
        For Each t As TextBox In New TextBox() {txtAccount, txtPostingIn}
            t.AutoCompleteCustomSource = names
            t.AutoCompleteSource = AutoCompleteSource.CustomSource
            t.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Next
        Dim plans As New AutoCompleteStringCollection
        For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select distinct taxname from taxplan").Rows
            plans.Add(r(0).ToString)
        Next
        Text1.AutoCompleteCustomSource = plans
        Text1.AutoCompleteSource = AutoCompleteSource.CustomSource
        Text1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    Private Sub Form19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Text3.Enter, Text4.Enter, Text5.Enter, txtAccount.Enter, txtInQty.Enter, txtPostingIn.Enter, txtSurcharge.Enter, txtDiscount.Enter, txtReimbursable.Enter, txtTaxOn.Enter, txtCalculateOn.Enter, txtSchemWiseTaxplan.Enter, txtTaxInclusiveInMrp.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text4.KeyPress, Text5.KeyPress, txtAccount.KeyPress, txtInQty.KeyPress, txtPostingIn.KeyPress, combo4.KeyPress, Check1.KeyPress, Check2.KeyPress, Check5.KeyPress, Check6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' The choice fields take no typing: Space, Up and Down step through their fixed words and
    ''' Enter moves on.
    ''' </summary>
    Private Sub Choice_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSurcharge.KeyDown, txtDiscount.KeyDown, txtReimbursable.KeyDown, txtTaxOn.KeyDown, txtCalculateOn.KeyDown, txtSchemWiseTaxplan.KeyDown, txtTaxInclusiveInMrp.KeyDown
        On Error Resume Next
        Dim box As TextBox = eventSender
        Dim list As String() = Choices(box)
        Dim at As Integer = Array.IndexOf(list, box.Text.Trim)
        Select Case eventArgs.KeyCode
            Case Keys.Space, Keys.Down
                box.Text = list((at + 1) Mod list.Length)
            Case Keys.Up
                box.Text = list(If(at <= 0, list.Length - 1, at - 1))
            Case Keys.Return
                KeyF(eventArgs)
                Exit Sub
            Case Else
                Exit Sub
        End Select
        eventArgs.Handled = True
        eventArgs.SuppressKeyPress = True
    End Sub

    Private Sub Choice_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSurcharge.KeyPress, txtDiscount.KeyPress, txtReimbursable.KeyPress, txtTaxOn.KeyPress, txtCalculateOn.KeyPress, txtSchemWiseTaxplan.KeyPress, txtTaxInclusiveInMrp.KeyPress
        eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' A typed plan name is looked up at once: an existing plan fills the form in modify mode, a
    ''' new name leaves it empty in accept mode.
    ''' </summary>
    Private Sub Text1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Validated
        On Error Resume Next
        If Text1.Text.Trim = "" Then Exit Sub
        Call TaxPlanClear(Me)
        Call TaxPlanRead(Me)
        If pms.menu19 = 801 AndAlso txtSurcharge.Text = "" Then
            txtSurcharge.Text = "TAX" : txtTaxOn.Text = "SALE RATE" : txtCalculateOn.Text = "SUB TOTAL"
            txtDiscount.Text = "AFTER" : txtReimbursable.Text = "TAX PAID" : txtSchemWiseTaxplan.Text = "USE INV RATE"
            If combo4.Text = "" Then combo4.Text = "SALE"
        End If
    End Sub

    ''' <summary>
    ''' An account name is turned into its code through the party name index.
    ''' </summary>
    Private Sub txtAccount_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccount.Validated, txtPostingIn.Validated
        On Error Resume Next
        Dim box As TextBox = eventSender
        Dim code As TextBox = If(box Is txtAccount, txtaccode, txtpostcode)
        code.Text = ""
        If box.Text.Trim = "" Then Exit Sub
        pms.Mytable3.Index = "party2"
        pms.Mytable3.Seek("=", box.Text.Trim)
        If pms.Mytable3.NoMatch = False Then
            code.Text = pms.Mytable3.Fields("pcode").Value
        End If
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If txtAccount.Text.Trim <> "" AndAlso Val(txtaccode.Text) = 0 Then
            MsgBox("Account not found !!!", MsgBoxStyle.OkOnly)
            txtAccount.Focus()
            Exit Sub
        End If
        Call TaxPlanListAdd(Me)
    End Sub

    Private Sub DgTaxPlan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DgTaxPlan.DoubleClick
        On Error Resume Next
        Call TaxPlanListAddUp(Me)
        txtAccount.Focus()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If TaxPlanCheck(Me) = 2 Then Exit Sub
        Call TaxPlanAdd(Me)
        If pms.NewTaxNameCre = 1 Then
            pms.NewTaxNameFromMasterCalling = Text1.Text.Trim
            Me.Close()
            Exit Sub
        End If
        Call TaxPlanClear(Me)
        Text1.Text = ""
        pms.menu19 = 801
        Command1.Text = "&Accept"
        Text1.Focus()
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        pms.menu19 = 802
        Call DeletetaxplanName(Me)
        If Text1.Text = "" Then
            Call TaxPlanClear(Me)
        End If
        pms.menu19 = If(Text1.Text = "", 801, 804)
        Command1.Text = If(pms.menu19 = 801, "&Accept", "&Modify")
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub
End Class
