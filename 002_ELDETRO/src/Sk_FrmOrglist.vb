''' <summary>
''' The company (branch) list, the program's first window. It lists the master table of
''' WArea\pms.accdb through Sk_ModCompanyInfo.SK_ShowAllCompany, with the company picked last
''' (My.Settings.LastCompanyIndex, a company number) selected. Open (Enter / double-click) opens
''' that company and shows the login; New and Modify open the organisation form. With no company
''' yet, the first-run setup is offered. The form stays hidden while the main window runs and
''' closing it ends the program.
''' </summary>
Partial Class Sk_FrmOrglist

    Private _workAreaReady As Boolean = False

    Private Sub Sk_FrmOrglist_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _workAreaReady = ModBeforeStart.pmsPrepareWorkArea()
        If Not _workAreaReady Then Exit Sub
        Sk_Mod_Req_Globalfunction.JK_ResizeFormWithResolution(Me)
        pmsShowCompanies()
    End Sub

    Private Sub Sk_FrmOrglist_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Not _workAreaReady Then
            Me.Close()
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 Then pmsFirstRunSetup()
        DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Refills the list, selecting the company picked last (or the default company).
    ''' </summary>
    Public Sub pmsShowCompanies()
        Dim companyNo As Integer = My.Settings.LastCompanyIndex
        Sk_ModCompanyInfo.SK_ShowAllCompany(companyNo, True)
        Sk_ModCompanyInfo.SK_AutoResizeOrgList()
        Dim canOpen As Boolean = DataGridView1.Rows.Count > 0
        cmdOpen.Enabled = canOpen
        cmdModify.Enabled = canOpen
    End Sub

    ''' <summary>
    ''' With no company yet: the first-run wizard, then the organisation form that makes the
    ''' company from the templates (with the wizard's answers, or blank for the standard workflow).
    ''' </summary>
    Private Sub pmsFirstRunSetup()
        Dim answer As DialogResult
        Dim setup As FirstRunSetupData = Nothing
        Using wizard As New FirstRunSetupWizard()
            answer = wizard.ShowDialog(Me)
            If answer = DialogResult.OK Then setup = wizard.SetupData
        End Using
        If answer = DialogResult.OK Then
            Sk_ModCompanyInfo.Sk_PrepareComanyMasterForm(0, setup)
        ElseIf answer = DialogResult.Ignore Then
            Sk_ModCompanyInfo.Sk_PrepareComanyMasterForm(0)
        Else
            Exit Sub
        End If
        pmsShowCompanies()
    End Sub

    Private Function pmsSelectedCompanyNo() As Integer
        If DataGridView1.CurrentRow Is Nothing Then Return 0
        Dim cells As DataGridViewCellCollection = DataGridView1.CurrentRow.Cells
        ' The company number is the last column of SK_ShowAllCompany's grid.
        Return CInt(Val("" & cells(cells.Count - 1).Value))
    End Function

    ''' <summary>
    ''' Opens the selected company and hands over to the login.
    ''' </summary>
    Private Sub pmsOpenSelectedCompany()
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' Column 1 holds master.datafile without its leading "\".
        Dim dataFile As String = "" & DataGridView1.CurrentRow.Cells(1).Value
        Dim companyNo As Integer = pmsSelectedCompanyNo()

        Me.Cursor = Cursors.WaitCursor
        Dim opened As Boolean
        Try
            opened = ModBeforeStart.pmsOpenCompany(dataFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If Not opened Then Exit Sub

        Sk_Mod_Req_Globalfunction.SelCompanyIndex = companyNo
        My.Settings.LastCompanyIndex = companyNo
        My.Settings.Save()

        Me.Hide()
        frmLogin.Show()
        frmLogin.Activate()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then pmsOpenSelectedCompany()
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            pmsOpenSelectedCompany()
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        pmsOpenSelectedCompany()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNew.Click
        Sk_ModCompanyInfo.Sk_PrepareComanyMasterForm(0)
        pmsShowCompanies()
    End Sub

    Private Sub cmdModify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModify.Click
        Dim companyNo As Integer = pmsSelectedCompanyNo()
        If companyNo <= 0 Then Exit Sub
        Sk_ModCompanyInfo.Sk_PrepareComanyMasterForm(companyNo)
        pmsShowCompanies()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing the list by the user ends the program, hidden windows included.
    ''' </summary>
    Private Sub Sk_FrmOrglist_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.UserClosing Then Application.Exit()
    End Sub

End Class
