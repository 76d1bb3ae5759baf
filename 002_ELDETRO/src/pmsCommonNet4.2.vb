Option Strict Off
Option Explicit On

Imports System.Data.OleDb

' The EMI entry of pmsCommonNet4.xmlUtility: an EMI (table EMI) with its monthly instalments
' (EMIDETAIL: month number, month, paid), for an invoice's balance or for a party alone.
Namespace Global.pmsCommonNet4

    Partial Public Class xmlUtility

        ''' <summary>
        ''' EMI for the balance of an invoice. Returns "emino:isjrl"; no journal is made here, so
        ''' isjrl is 0, and the EMI number is 0 when the entry is cancelled.
        ''' </summary>
        Public Function pmsOpenEMIEntry(ByVal conStr As String, ByVal docType As String, ByVal invNo As String, ByVal partyCode As String,
                                        ByVal mobile As String, ByVal amount As String, ByVal registrationNo As String) As String
            Using frm As New FrmEMIEntry(conStr)
                frm.lblInvoice.Text = docType & " " & invNo
                frm.Tag = New String() {docType, invNo}
                frm.SetParty(Val(partyCode))
                frm.txtMobile.Text = mobile
                frm.txtLoan.Text = Format(Val(amount), "0.00")
                frm.ShowDialog()
                Return frm.EmiNo.ToString() & ":0"
            End Using
        End Function

        ''' <summary>EMI for a party chosen on the screen, without an invoice.</summary>
        Public Sub pmsOpenEMIEntryNormal(ByVal conStr As String, ByVal registrationNo As String, ByVal owner As Object)
            Using frm As New FrmEMIEntry(conStr)
                frm.Tag = New String() {"", ""}
                frm.ShowDialog(TryCast(owner, Form))
            End Using
        End Sub

    End Class

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class FrmEMIEntry
        Inherits System.Windows.Forms.Form

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer
        Friend WithEvents lblInvoice As System.Windows.Forms.Label
        Friend WithEvents cboParty As System.Windows.Forms.ComboBox
        Friend WithEvents txtMobile As System.Windows.Forms.TextBox
        Friend WithEvents txtLoan As System.Windows.Forms.TextBox
        Friend WithEvents txtFee As System.Windows.Forms.TextBox
        Friend WithEvents txtNos As System.Windows.Forms.TextBox
        Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
        Friend WithEvents txtDueDay As System.Windows.Forms.TextBox
        Friend WithEvents lblMonthly As System.Windows.Forms.Label
        Friend WithEvents cmdSave As System.Windows.Forms.Button
        Friend WithEvents cmdCancel As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.lblInvoice = New System.Windows.Forms.Label
            Me.cboParty = New System.Windows.Forms.ComboBox
            Me.txtMobile = New System.Windows.Forms.TextBox
            Me.txtLoan = New System.Windows.Forms.TextBox
            Me.txtFee = New System.Windows.Forms.TextBox
            Me.txtNos = New System.Windows.Forms.TextBox
            Me.dtpStart = New System.Windows.Forms.DateTimePicker
            Me.txtDueDay = New System.Windows.Forms.TextBox
            Me.lblMonthly = New System.Windows.Forms.Label
            Me.cmdSave = New System.Windows.Forms.Button
            Me.cmdCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            Dim captions() As String = {"Invoice", "Party", "Mobile No.", "Loan Amount", "Processing Fee", "No. Of EMI", "EMI Start Month", "EMI Due Day", "EMI Per Month"}
            Dim fields() As System.Windows.Forms.Control = {Me.lblInvoice, Me.cboParty, Me.txtMobile, Me.txtLoan, Me.txtFee, Me.txtNos, Me.dtpStart, Me.txtDueDay, Me.lblMonthly}
            For i As Integer = 0 To fields.Length - 1
                Me.Controls.Add(New System.Windows.Forms.Label With {.Text = captions(i), .Location = New System.Drawing.Point(12, 15 + i * 30), .Size = New System.Drawing.Size(120, 20)})
                fields(i).Location = New System.Drawing.Point(140, 12 + i * 30)
                fields(i).Size = New System.Drawing.Size(220, 22)
                fields(i).TabIndex = i
                Me.Controls.Add(fields(i))
            Next
            Me.cboParty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.dtpStart.CustomFormat = "MM/yyyy"
            Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.txtFee.Text = "0"
            Me.txtNos.Text = "1"
            Me.txtDueDay.Text = "1"
            '
            'cmdSave
            '
            Me.cmdSave.BackColor = System.Drawing.Color.Lime
            Me.cmdSave.Location = New System.Drawing.Point(174, 288)
            Me.cmdSave.Size = New System.Drawing.Size(90, 28)
            Me.cmdSave.TabIndex = 10
            Me.cmdSave.Text = "&Save"
            Me.cmdSave.UseVisualStyleBackColor = False
            '
            'cmdCancel
            '
            Me.cmdCancel.BackColor = System.Drawing.Color.Lime
            Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.cmdCancel.Location = New System.Drawing.Point(270, 288)
            Me.cmdCancel.Size = New System.Drawing.Size(90, 28)
            Me.cmdCancel.TabIndex = 11
            Me.cmdCancel.Text = "&Cancel"
            Me.cmdCancel.UseVisualStyleBackColor = False
            '
            'FrmEMIEntry
            '
            Me.CancelButton = Me.cmdCancel
            Me.ClientSize = New System.Drawing.Size(376, 328)
            Me.Controls.Add(Me.cmdSave)
            Me.Controls.Add(Me.cmdCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FrmEMIEntry"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "EMI Entry"
            Me.ResumeLayout(False)
        End Sub

    End Class

    Partial Public Class FrmEMIEntry

        Private ReadOnly _conStr As String
        ''' <summary>The EMI number saved, 0 until saved.</summary>
        Public EmiNo As Long

        Public Sub New(ByVal conStr As String)
            InitializeComponent()
            _conStr = conStr
            Dim dt As New DataTable
            Using da As New OleDbDataAdapter("select pcode, pname from party order by pname", conStr)
                da.Fill(dt)
            End Using
            cboParty.DisplayMember = "pname"
            cboParty.ValueMember = "pcode"
            cboParty.DataSource = dt
        End Sub

        ''' <summary>Fixes the party to the invoice's.</summary>
        Friend Sub SetParty(ByVal pcode As Double)
            cboParty.SelectedValue = pcode
            cboParty.Enabled = False
        End Sub

        Private Function Monthly() As Double
            Dim n As Double = Val(txtNos.Text)
            Return If(n > 0, Math.Round(Val(txtLoan.Text) / n, 2), 0)
        End Function

        Private Sub Amounts_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtLoan.TextChanged, txtNos.TextChanged
            lblMonthly.Text = Format(Monthly(), "0.00")
        End Sub

        Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
            Try
                Dim n As Integer = CInt(Val(txtNos.Text))
                If cboParty.SelectedValue Is Nothing OrElse n < 1 OrElse Val(txtLoan.Text) <= 0 Then
                    MsgBox("Party, Loan Amount And No. Of EMI Are Required.")
                    Exit Sub
                End If
                Dim inv() As String = CType(Me.Tag, String())
                Dim start As New Date(dtpStart.Value.Year, dtpStart.Value.Month, 1)
                Using cn As New OleDbConnection(_conStr)
                    cn.Open()
                    Using cmd As New OleDbCommand("select max(EMINO) from EMI", cn)
                        EmiNo = CLng(Val(Convert.ToString(cmd.ExecuteScalar()))) + 1
                    End Using
                    Using cmd As New OleDbCommand("insert into EMI (EMINO, CREATEDATE, INVTYPE, INVNO, PARTYNAME, MOBILENO, PCODE, EMIDUEDATEDAY, EMISTARTDATE, NOIFEMI, LOANAMOUNT, PROCESSINGFEE, TOTALEMIAMOUNT, EMIAMOUNTMONTHLY) values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", cn)
                        For Each v As Object In New Object() {EmiNo, Date.Today, inv(0), inv(1), cboParty.Text, txtMobile.Text.Trim, cboParty.SelectedValue, Val(txtDueDay.Text), start, n,
                                                              Val(txtLoan.Text), Val(txtFee.Text), Monthly() * n + Val(txtFee.Text), Monthly()}
                            cmd.Parameters.AddWithValue("?", v)
                        Next
                        cmd.ExecuteNonQuery()
                    End Using
                    For i As Integer = 1 To n
                        Using cmd As New OleDbCommand("insert into EMIDETAIL (EMINO, MONTHNO, EMIMONTH, PAID) values (?, ?, ?, 0)", cn)
                            cmd.Parameters.AddWithValue("?", EmiNo)
                            cmd.Parameters.AddWithValue("?", i)
                            cmd.Parameters.AddWithValue("?", start.AddMonths(i - 1))
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                End Using
                Me.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

    End Class

End Namespace
