' Event handlers for the product entry form check typed values against DAO tables (tax plans,
' compositions, products, parties), steer keyboard focus between fields and tabs, and warn about
' mismatched or exempted tax plans. Lookups use Seek on named indexes of recordsets shared with
' the rest of the form (Mytable70, Mytable310, Mytable8, Mytable3 and the Db connection).
' Mytable310, Mytable8 and Mytable3 must already be open before these handlers run; only the tax
' plan handler opens its own table. A Validating handler sets e.Cancel to keep focus in a field
' until its entry is accepted.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll

Partial Friend Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden each time the product code box gains focus.
    ''' </summary>
    Public WithEvents pnlProductSearch As System.Windows.Forms.Panel
    ''' <summary>
    ''' Its Enter key moves focus on to Check1, continuing the chain that starts at _txtsubgroup_0.
    ''' </summary>
    Public WithEvents chkScheduleH As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Accepts an empty box; otherwise the trimmed text must exactly match a key of the taxplan1
    ''' index, or focus is held in the box.
    ''' </summary>
    Private Sub txtTaxSample_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTaxSample.Validating
        On Error Resume Next
        Dim s As String = String.Empty
        Dim tablename As String = String.Empty
        tablename = "taxplan"
        ' The taxplan table is reopened on every validation, so Mytable70 always points at a fresh
        ' table-type recordset that Seek can use.
        Mytable70 = Db.OpenRecordset(tablename, Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable70.Index = "taxplan1"
        s = txtTaxSample.Text.Trim()
        If s = "" Then Exit Sub
        Mytable70.Seek("=", s)
        If Mytable70.NoMatch = True Then
            MsgBox("Invalid Entry")
            e.Cancel = True
        End If
        s = Nothing
        tablename = Nothing
    End Sub

    Private Sub txtComposition_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtComposition.Validating
        On Error Resume Next
        Dim s As String = String.Empty
        Dim c As Integer
        Dim lastspace As Integer
        ' Mytable310 is not opened here and must already be an open table-type recordset, or Seek
        ' cannot run.
        Mytable310.Index = "composition1"

        s = txtComposition.Text.Trim()
        If s = "" Then Exit Sub
        ' LastIndexOf gives -1 when there is no space, so lastspace becomes 0 and the whole text
        ' is used; for "Paracetamol 500" the space is at 11, lastspace is 12 and "500" is sought.
        lastspace = s.LastIndexOf(" ") + 1
        ' With Option Strict Off the last word is converted implicitly to the Integer key that
        ' Seek searches for.
        c = s.Substring(lastspace)
        Mytable310.Seek("=", c)
        If Mytable310.NoMatch = True Then
            MsgBox("Invalid Entry")
            e.Cancel = True
        End If
        s = Nothing
        c = Nothing
        lastspace = Nothing
    End Sub

    Private Sub txtComposition_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtComposition.KeyDown
        On Error Resume Next
        ' And binds tighter than Or, so this fires on F9 alone or on Ctrl+A; the same pair sends
        ' focus back from the grid.
        If e.KeyCode = 120 Or e.Control = True And e.KeyCode = 65 Then
            dgComposition.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter pulls the selected row out of the grid for editing: its row index goes to txtindex,
    ''' columns 0 and 1 go to the composition and number boxes, and the row is then deleted.
    ''' </summary>
    Private Sub dgComposition_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgComposition.KeyDown
        On Error Resume Next
        Dim tempindex As Integer
        If e.KeyCode = 13 Then
            tempindex = dgComposition.CurrentRow.Index
            txtindex.Text = ""
            txtindex.Text = tempindex
            txtComposition.Text = dgComposition.Item(0, tempindex).Value
            txtCompno.Text = dgComposition.Item(1, tempindex).Value
            ' The row is removed only after its values have been copied, because deleting it first
            ' would move CurrentRow to another row.
            dgComposition.Rows.RemoveAt(tempindex)
            tempindex = 0
        End If
        If e.KeyCode = 120 Or e.Control = True And e.KeyCode = 65 Then
            txtComposition.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A double-click records the row index and deletes the row without copying its values back
    ''' into the boxes.
    ''' </summary>
    Private Sub dgComposition_DoubleClick(sender As Object, e As System.EventArgs) Handles dgComposition.DoubleClick
        On Error Resume Next
        Dim tempindex As Integer
        tempindex = dgComposition.CurrentRow.Index
        txtindex.Text = ""
        txtindex.Text = tempindex
        dgComposition.Rows.RemoveAt(tempindex)
        tempindex = 0
    End Sub

    Private Sub txtCode_Enter(sender As Object, e As System.EventArgs) Handles txtCode.Enter
        On Error Resume Next
        txtCode.BackColor = System.Drawing.Color.Lime
        txtCode.SelectAll()
        pnlProductSearch.Visible = False
    End Sub

    Private Sub txtCode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCode.KeyDown
        On Error Resume Next
        If e.KeyCode = 38 Then Text2.Focus()
        ' Up arrow goes back to the name box; F2 without Shift, F2 with Ctrl or Alt, Insert
        ' without Shift, and Ctrl+D all pass the key to GetNMaster together with this form and
        ' box.
        If (e.KeyCode = 113 And e.Shift = 0) Or (e.KeyCode = 113 And e.Control = True) Or (e.KeyCode = 113 And e.Alt = True) Or (e.KeyCode = 45 And e.Shift = 0) Or (e.KeyCode = 68 And e.Control = True) Then
            GetNMaster(e.KeyCode, e, Me, txtCode)
        End If
    End Sub

    Private Sub txtCode_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        On Error Resume Next
        ' Letters a to z (97 to 122) are turned into capitals, and double quote, apostrophe, comma
        ' and backtick are dropped, so codes never hold these characters.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar.ToString.ToUpper))
        If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 44 Or Asc(e.KeyChar) = 96 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then
            txtGroupName.Focus()
        ElseIf Asc(e.KeyChar) = 27 Then
            If Check1.CheckState = 1 Then
                txtCode.Focus()
            Else
                If txtCode.Text.Trim.Length > 0 Then
                    Command1.Focus()
                Else
                    Command2.Focus()
                End If
            End If
        End If
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub txtCode_Leave(sender As Object, e As System.EventArgs) Handles txtCode.Leave
        On Error Resume Next
        txtCode.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Checks that the typed product code is not already used by another product; any runtime error
    ''' jumps to step1, which resumes at the next statement.
    ''' </summary>
    Private Sub txtCode_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCode.Validating
        On Error GoTo step1
        Dim pno1 As Integer
        Dim pno As Integer
        Dim mprodname As String = String.Empty
        Dim pn As String = String.Empty
        Dim tblta As Dao.Recordset
        Dim mpno As String = String.Empty
        Dim pnoold As String = String.Empty
        Dim querystring As String = String.Empty

        ' When RkCheckduplicatePno returns 1, this branch only sets e.Cancel to False and never
        ' rejects the code.
        If RkCheckduplicatePno() = 1 Then
            Mytable8.Index = "product3"
            mprodname = Text2.Text.Trim

            pn = txtCode.Text.Trim
            ' Looks up the current product by its name on index product3, then compares the stored
            ' pno1 with the number in Text7 to be sure it is the same record.
            Mytable8.Seek("=", mprodname)
            If Mytable8.NoMatch = False Then
                pno1 = Val(Text7.Text)
                ''record exists
                Dim pn1 As String = String.Empty
                pn1 = IIf(IsDBNull(Mytable8.Fields("pno1").Value), "", Mytable8.Fields("pno1").Value)
                If pn1 = pno1 Then
                    If IsDBNull(Mytable8.Fields("pno").Value) Then
                        pnoold = ""
                    Else
                        pnoold = Mytable8.Fields("pno").Value
                    End If
                    ' Apostrophes are doubled so that a code holding one still forms a valid SQL
                    ' string literal.
                    querystring = "select pno,pno1 from product where pno='" + Replace(pn, "'", "''") + "'"
                    tblta = Db.OpenRecordset(querystring, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' Straight after a dynaset opens, RecordCount shows only whether at least one
                    ' row matched, which is all that is tested here.
                    If tblta.RecordCount > 0 Then
                        '' record exist
                        If pn <> "" Then
                            Dim ppno As String = String.Empty
                            ppno = IIf(IsDBNull(tblta.Fields("pno").Value), "", tblta.Fields("pno").Value)
                            If ppno <> pnoold Then
                                '' duplicate record
                            Else
                                e.Cancel = False
                            End If
                            ppno = Nothing
                        End If

                    End If
                    pn1 = Nothing
                Else
                    e.Cancel = False
                End If
            Else

            End If
        Else
            ''duplicate prohibited
            pn = txtCode.Text.Trim
            pno1 = Val(Text7.Text)
            ' In this branch the code is rejected when it is already stored on a row whose pno1
            ' differs from Text7; for example, with Text7 = 15, a row with pno1 = 15 is the same
            ' product and is accepted, while pno1 = 22 is refused.
            querystring = "select pno,pno1 from product where pno='" + Replace(pn, "'", "''") + "'"
            tblta = Db.OpenRecordset(querystring, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If tblta.RecordCount > 0 Then
                '' record exist
                If pn <> "" Then
                    Dim pn1 As String = String.Empty
                    pn1 = IIf(IsDBNull(tblta.Fields("pno1").Value), "", tblta.Fields("pno1").Value)
                    If pn1 <> pno1 Then
                        '' duplicate record
                        MsgBox("Duplicate Not Allowed")
                        e.Cancel = True
                    Else
                        e.Cancel = False
                    End If
                    pn1 = Nothing
                End If

            End If
            ' Sets Mytable8 back to the product1 index, which is set only in this branch.
            Mytable8.Index = "product1"
        End If
        tblta = Nothing
        pno1 = Nothing
        pno = Nothing
        mprodname = Nothing
        pn = Nothing
        mpno = Nothing
        pnoold = Nothing
        querystring = Nothing
        Exit Sub
step1:
        Resume Next
    End Sub

    Private Sub Combo20_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo20.KeyDown
        On Error Resume Next
        ' Each of these combo boxes hands its key events to the shared Keyb routine.
        Keyb(e)
    End Sub

    Private Sub combo11_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo11.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Combo21_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo21.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Combo14_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo14.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Combo16_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo16.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Combo7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo7.KeyDown
        Keyb(e)
    End Sub

    Private Sub Combo19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo19.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Combo5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Combo5.KeyDown
        On Error Resume Next
        If e.KeyCode = 38 Then Text31.Focus()

    End Sub

    Private Sub txtUnit_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtUnit.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Closing is never blocked; preparation for closing without validation runs before the close
    ''' cleanup.
    ''' </summary>
    Private Sub Form4_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        e.Cancel = False
        dmPrepareCloseWithoutValidation()
        dmRunProductCloseCleanup()
    End Sub


    Private Sub dmReleaseProductFormDbLocks()
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Clearing the selection here, on LostFocus and after a new data source leaves no row shown as
    ''' selected while the grid is not in use.
    ''' </summary>
    Private Sub DataGridView1_Leave(sender As Object, e As System.EventArgs) Handles DataGridView1.Leave
        On Error Resume Next
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_DataSourceChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.DataSourceChanged
        On Error Resume Next
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_LostFocus(sender As Object, e As System.EventArgs) Handles DataGridView1.LostFocus
        On Error Resume Next
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Text22_GotFocus(sender As Object, e As System.EventArgs) Handles Text22.GotFocus
        On Error Resume Next
        ' The purchase rate mode chooses the action: mode 0 asks about net rate calculation unless
        ' that prompt is to be skipped for this opening of the form, mode 3 runs the mode-2
        ' prompt, and any other mode runs the calculation for that mode.
        If dmGetPurchaseRateCalMode() = 0 Then
            If dmSkipProductNetRateChoiceForThisOpen Then Exit Sub
            dmPromptProductNetRateCalculationChoice()
        ElseIf dmGetPurchaseRateCalMode() = 3 Then
            dmPromptMode2NetRateOnFocus()
        Else
            dmRunPurchaseRateCalByMode()
        End If
        Exit Sub
    End Sub

    Private Sub txtGroupName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtGroupName.KeyDown
        On Error Resume Next
        If e.KeyCode = 27 Then Command2.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the company name also resets TextBox1, the party code sought in party1, to 0.
    ''' </summary>
    Private Sub txtCompany_TextChanged(sender As Object, e As System.EventArgs) Handles txtCompany.TextChanged
        If txtCompany.Text.Trim = "" Then
            TextBox1.Text = 0
        End If
    End Sub

    Private Sub txtCompany_Enter(sender As Object, e As System.EventArgs) Handles txtCompany.Enter
        On Error Resume Next
        txtCompany.SelectAll()
        ' A party just created from the master screen is placed into the box once; the shared name
        ' and code are cleared so a later entry does not reuse them.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            TextBox1.Text = NewPartyCodeFromMasterCalling
            txtCompany.Text = NewPartyNameRplInOutFromMasterCalling
            txtCompany.Tag = 1
            NewPartyNameRplInOutFromMasterCalling = ""
            NewPartyCodeFromMasterCalling = 0
        End If
        ' Tag 1 marks a party filled in by the step above: focus skips ahead to Text31 and the
        ' mark is cleared so the next entry behaves normally.
        If txtCompany.Tag IsNot Nothing Then
            If Val(txtCompany.Tag) = 1 Then
                Text31.Focus()
                txtCompany.Tag = ""
                Exit Sub
            End If
        End If
        ' With no company chosen, the company list is loaded, and Text31 is filled with the pname
        ' of the party whose code is in TextBox1, unless Text31 already holds text.
        If txtCompany.Text.Trim = "" Then
            dmLoadCompanyListForProduct()

            Mytable3.Index = "party1"

            If Text31.Text.Trim.Length > 0 Then Exit Sub

            Dim cd As Integer
            cd = Val(TextBox1.Text)
            Mytable3.Seek("=", cd)

            If Mytable3.NoMatch = False Then
                If IsDBNull(Mytable3.Fields("pname").Value) Then
                    Text31.Text = ""
                Else
                    Text31.Text = Mytable3.Fields("pname").Value
                End If
            End If
        End If
    End Sub

    Private Sub _txtsubgroup_0_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _txtsubgroup_0.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then Me.chkScheduleH.Focus()

    End Sub

    Private Sub chkScheduleH_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkScheduleH.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Check1.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub SSTab1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next

        ' Each tab sends focus to its first field; on tab 1 the field depends on whether Label39
        ' is shown.
        If SSTab1.SelectedIndex = 0 Then
            Text2.Focus()
        ElseIf SSTab1.SelectedIndex = 1 Then
            If Label39.Visible = True Then
                Text33.Focus()
            Else
                _txtsubgroup_2.Focus()
            End If
        ElseIf SSTab1.SelectedIndex = 2 Then
            txtComposition.Focus()
        End If
    End Sub

    Private Sub Combo7_Leave(sender As Object, e As System.EventArgs) Handles Combo7.Leave
        On Error Resume Next
        Dim t1 As String = String.Empty
        Dim t2 As String = String.Empty
        Dim x1 As String = String.Empty
        Dim x2 As String = String.Empty

        ' Only the last three characters of the purchase and sale tax plans are compared; for "PUR
        ' 012" and "SAL 012" both give "012" and no warning is shown, while "SAL 018" raises the
        ' warning.
        t1 = Combo5.Text
        x1 = VB.Right(t1, 3)
        t1 = x1


        t2 = Combo7.Text
        x2 = VB.Right(t2, 3)
        t2 = x2


        If t1 = t2 Then
        Else
            MsgBox("There is a difference between Purchase and Sale Tax Plan !!!!!")
        End If
    End Sub

    Private Sub txtProdCategory_Leave(sender As Object, e As System.EventArgs) Handles txtProdCategory.Leave
        On Error Resume Next
        Dim arrtaxplancheck As New ArrayList
        Dim flag As String = String.Empty
        Dim messg As String = String.Empty
        flag = txtProdCategory.Text
        ' taxplancheck receives all eight tax plan combos; an empty result means nothing needs
        ' confirming.
        arrtaxplancheck = taxplancheck(Combo5.Text, Combo7.Text, Combo11.Text, Combo14.Text, Combo19.Text, Combo16.Text, Combo20.Text, Combo21.Text)
        If arrtaxplancheck.Count = 0 Then
            Exit Sub
        End If
        ' For the "GST APPLICABLE" category the warning names the second item of the result, so
        ' the list must hold at least two entries to reach this point.
        If flag = "GST APPLICABLE" Then
            messg = "You have Selected Exempted  Tax Plan of " & arrtaxplancheck.Item(1) & " !" & vbCrLf & vbCrLf & _
                    "Do You Want To Continue ?"
            Dim ans As MsgBoxResult = MsgBox(messg, MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, "")
            If ans = MsgBoxResult.No Then
                Exit Sub
            ElseIf ans = MsgBoxResult.Cancel Then
                txtProdCategory.Focus()
                Exit Sub
            ElseIf ans = MsgBoxResult.Yes Then
                _Txtstatus_0.Focus()
            End If

        Else
            ' For any other category a Yes/No prompt defaults to No, and No sends focus back to
            ' the category box.
            messg = "You have Selected Non-Exempted Tax Plan !!!" + vbCr + vbCr + _
             "Do You Want To Continue ?"
            If (MsgBox(messg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "")) = MsgBoxResult.No Then
                txtProdCategory.Focus()
            End If
        End If
    End Sub

End Class
