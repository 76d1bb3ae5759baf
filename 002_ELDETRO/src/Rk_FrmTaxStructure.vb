' Maintains GST tax plan structures: named groups of tax ledger accounts that share one GST type,
' stored as rows of the taxplanstructure table. Typing or picking a structure name reloads its
' accounts into RkFlexGrid1, with the hidden code in column 1. The caption of Command1 switches
' between Accept and Modify, and that caption drives both the save flow and the user-log mode.
' Accounts are chosen through txtAccountName, which fills txtaccountno, and are added to the grid
' by CmdOk. Double-clicking a grid row moves it back into the text boxes for editing. Command1
' saves the structure, Command2 deletes it, and Command4 bulk-builds structures from party
' accounts whose names start with SGST, CGST or IGST.
Imports ADODB
Imports AxMSHierarchicalFlexGridLib
Imports System.ComponentModel

Friend Class Rk_FrmTaxStructure

    ''' <summary>
    ''' Lets the Load handler call ResizeSelectionFormjk only once for each instance of the form.
    ''' </summary>
    Private AllowResize As Boolean = True

    ''' <summary>
    ''' Adds the account in txtAccountName to the grid. The checks run in order: the name must not
    ''' be empty, it must not already be in the grid, and if another structure already uses the
    ''' account the user must confirm. Only then does rKAddNewAccountNoInGrid run.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdOk.Click
        On Error Resume Next
        Dim RKst As String = String.Empty

        If txtAccountName.Text = "" Then
            MsgBox("Please Select The Account Name.")
            txtAccountName.Focus()
            Exit Sub
        End If

        ' This check looks only at the grid in memory. The next check looks at the database, so an
        ' account repeated inside one structure is refused outright, while an account shared with
        ' another structure can be allowed.
        If rkCheckDupAccountParty() Then
            MsgBox("Duplicate Tax Account Name Not Allowed.")
            txtAccountName.Focus()
            Exit Sub
        End If

        If RKDuplicateTaxAccount() Then
            RKst = "Do you want to add duplicate Tax Account: " & txtAccountName.Text & ""
            ' DefaultButton2 makes No the default, so pressing Enter on this prompt cancels the
            ' add.
            If MsgBox(RKst, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Duplicate Tax Account") = MsgBoxResult.No Then
                txtAccountName.Focus()
                Exit Sub
            End If
        Else : End If

        rKAddNewAccountNoInGrid()
        RKst = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when taxplanstructure already has a row for the current account code whose
    ''' first column, compared with both sides trimmed, differs from the structure name being
    ''' edited. For example, account 105 stored under "CGST", while the form is editing "CGST 9",
    ''' gives True. If no row matches, or the first row belongs to the current structure, it returns
    ''' False.
    ''' </summary>
    Public Function RKDuplicateTaxAccount() As Boolean
        On Error Resume Next
        Dim rsgidcheck As New Recordset
        Dim RKst As String = String.Empty
        Dim rsgidcount As Integer
        Dim chString As String = String.Empty
        RKDuplicateTaxAccount = False
        ' Val turns an empty or non-numeric code into 0, so the query is always syntactically
        ' numeric.
        chString = "Select * from taxplanstructure where AccountNo=" & Val(txtaccountno.Text) & ""
        rsgidcheck.Open(chString, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        rsgidcount = rsgidcheck.RecordCount
        If rsgidcount > 0 Then
            ' Only the first matching row is compared. If the account sits in several structures,
            ' the result depends on which row the recordset returns first.
            RKst = rsgidcheck.Fields(0).Value
            If Trim(RKst) <> Trim(TxtStructureName.Text) Then
                RKDuplicateTaxAccount = True
            End If
        End If
        If rsgidcheck IsNot Nothing Then
            rsgidcheck.Close()
        End If
        rsgidcheck = Nothing : RKst = Nothing : rsgidcount = Nothing : chString = Nothing
    End Function


    Private Sub CmdOk_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdOk.Enter
        On Error Resume Next
        CmdOk.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub CmdOk_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdOk.Leave
        On Error Resume Next
        CmdOk.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Saves the structure after checking that it has a name, a GST type and at least one account.
    ''' An empty name shows a message and falls through to the cleanup without saving.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim Ans As Integer, MsgStr As String = String.Empty
        Dim DptName As String = String.Empty
        Dim Waru As MsgBoxStyle, stTrim As String = String.Empty
        If TxtStructureName.Text.Trim = "" Then
            MsgBox("Please Enter The Structure Name.")
            TxtStructureName.Focus()
        ElseIf txtgsttype.Text.Trim = "" Then
            MsgBox("Please Select The Gst Type.")
            txtgsttype.Focus()
            Exit Sub
        Else
            ' Text20 holds the count of accounts kept up to date by Rk_countItem and
            ' rkStructureEditRead, so 0 means the grid has no account codes.
            If Val(Text20.Text) = 0 Then
                MsgBox("Please Select The Account Name.")
                txtAccountName.Focus()
                Exit Sub
            End If   '''1 is in add and 2 is in Modify mode-
            Waru = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
            stTrim = Command1.Text.Trim
            ' Mid from position 2 drops the leading "&" of the caption. For example, "&Modify"
            ' produces "    Modify !!! " followed by a line break and "Are You Sure ?".
            MsgStr = Space(4) & Mid(stTrim, 2, Len(stTrim)) & " !!! " & vbCr & "Are You Sure ?"
            Ans = MsgBox(MsgStr, Waru)
            ' 6 is the Yes result of MsgBox.
            If Ans = 6 Then
                Dim RkStt = TxtStructureName.Text.Trim
                ' The mode is read before RkAddSturcture runs, because in Accept mode that routine
                ' clears the structure name. Clearing the name fires rkStructureEditRead, which
                ' can change the caption. The mode is 1 for a new structure and 2 for an edit, and
                ' it is passed on to the user log.
                Dim rksavemode As Integer = IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2)
                RkAddSturcture()
                WriteUserlog_Thread(IIf(rksavemode = 1, "Tax Structure Entry", "Tax Structure Edit"), RkStt, "MASTERCREATION", "", "", "", "", "", Nothing, rksavemode, 0)
            End If
        End If

        Ans = Nothing : MsgStr = Nothing : DptName = Nothing : Waru = Nothing : stTrim = Nothing
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtStructureName.Focus()
        End If
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Deletes every taxplanstructure row carrying the current structure name after confirmation,
    ''' and logs the deletion with mode 3.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim rkDeletestr As String = String.Empty
        Dim rkStr As String = String.Empty
        Dim MsgStr As String = String.Empty
        Dim Ans As Integer, stTrim As String = String.Empty
        Dim Waru As MsgBoxStyle
        Waru = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        stTrim = Command2.Text.Trim
        MsgStr = Space(4) & Mid(stTrim, 2, Len(stTrim)) & " !!! " & vbCr & "Are You Sure ?"
        Ans = MsgBox(MsgStr, Waru)
        If Ans = 6 Then
            Dim RkSt = TxtStructureName.Text.Trim
            rkDeletestr = "delete  * from taxplanstructure where  StructureName='" & Trim(RkSt).Replace("'", "''") & "'"
            G_Con.Execute(rkDeletestr)
            WriteUserlog_Thread("Tax Structure Delete", RkSt, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
            ' Clearing TxtStructureName fires its TextChanged handler, which reloads the now-empty
            ' structure and empties the grid.
            Command1.Text = "&Accept" : TxtStructureName.Text = "" : TxtStructureName.Focus()
        End If
        rkDeletestr = Nothing : rkStr = Nothing : MsgStr = Nothing : Ans = Nothing : stTrim = Nothing : Waru = Nothing
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtStructureName.Focus()
        End If
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Click
        On Error Resume Next
        ' Turning AutoValidate off lets the form close even when a Validating handler, such as the
        ' one on txtgsttype, would cancel.
        Me.AutoValidate = False
        Me.Close()
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtStructureName.Focus()
        End If
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Writes txtAccountName and its code into the grid. When Text1 is empty a new row is appended
    ''' at index Rows; for example, with 3 rows the account goes into row 3. When Text1 holds a row
    ''' index left there by rKEditAccountNameRecordGrid, that row is overwritten instead. The inputs
    ''' are then cleared and the account count is refreshed.
    ''' </summary>
    Public Sub rKAddNewAccountNoInGrid()
        On Error Resume Next
        Dim RkRow As Integer, RowCheck As Integer
        If Text1.Text = "" Then
            RowCheck = 0
            RkRow = RkFlexGrid1.Rows
            RkFlexGrid1.Rows = RkRow + 1
        Else
            RowCheck = 1
            RkRow = Val(Text1.Text)
        End If
        RkFlexGrid1.set_TextMatrix(RkRow, 0, txtAccountName.Text.Trim())
        RkFlexGrid1.set_TextMatrix(RkRow, 1, Val(txtaccountno.Text))
        ' Clearing Text1 ends edit mode, so the next add appends again.
        txtAccountName.Text = "" : txtaccountno.Text = "" : Text1.Text = ""
        Rk_countItem()
        txtAccountName.Focus()
        RkRow = Nothing : RowCheck = Nothing
    End Sub
    ''' <summary>
    ''' Moves the current grid row into the text boxes and records its index in Text1, so the next
    ''' CmdOk writes back into the same row. The cells are blanked rather than removed. If the user
    ''' never re-adds the account, the row stays empty, is not counted, and is skipped when saving,
    ''' which drops the account from the structure.
    ''' </summary>
    Public Sub rKEditAccountNameRecordGrid()
        On Error Resume Next
        Dim rkAccountNarw As Integer
        rkAccountNarw = RkFlexGrid1.Row
        txtAccountName.Text = RkFlexGrid1.get_TextMatrix(rkAccountNarw, 0)
        txtaccountno.Text = RkFlexGrid1.get_TextMatrix(rkAccountNarw, 1)
        Text1.Text = rkAccountNarw
        RkFlexGrid1.set_TextMatrix(rkAccountNarw, 0, "")
        RkFlexGrid1.set_TextMatrix(rkAccountNarw, 1, "")
        Rk_countItem()
        txtAccountName.Focus()
        rkAccountNarw = Nothing
    End Sub
    ''' <summary>
    ''' Counts the grid rows whose column 1 holds a non-zero code and shows the total in Text20.
    ''' Rows blanked by editing are left out.
    ''' </summary>
    Public Sub Rk_countItem()
        On Error Resume Next
        Dim i As Integer, rkTotal As Integer
        Dim rkrowcount = RkFlexGrid1.Rows
        For i = 0 To rkrowcount
            If Val(RkFlexGrid1.get_TextMatrix(i, 1)) = 0 Then Continue For
            rkTotal = rkTotal + 1
        Next
        Text20.Text = Val(rkTotal).ToString
        i = Nothing : rkTotal = Nothing
    End Sub
    ''' <summary>
    ''' Called on load to start with an empty grid and a count of 0.
    ''' </summary>
    Public Sub rkLoadResizeGrid()
        On Error Resume Next
        Text20.Text = "0"
        RkFlexGrid1.Clear()
        RkFlexGrid1.set_ColWidth(0, 4000) : RkFlexGrid1.set_ColWidth(1, 500)
    End Sub
    ''' <summary>
    ''' Bulk-creates structures from party accounts of account type 20 whose names begin with SGST,
    ''' CGST or IGST. Each account is inserted as its own row, under a structure named after its
    ''' four-letter prefix.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim msgs As MsgBoxResult
        Dim MsgStr As String = String.Empty
        Dim rksql As String = String.Empty
        MsgStr = ""
        Dim rkwaru As Integer = 0
        MsgStr = "Refresh/Re-Create Tax Plan Structure." & vbCrLf & vbCrLf & "1: Click YES To Clear Existing Tax Plan Structure And Create New. " & vbCrLf & "2: Click NO To Update/Create Only Missed Tax Account In Tax Plan Strucutre." & vbCrLf & "3: Click CANCEL To Discard."
        msgs = MsgBox(MsgStr, MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Tax Plan Structure")
        If msgs = MsgBoxResult.Cancel Then : Exit Sub
        Else
            rksql = ""
            ' This assignment replaces the dialog result, so after any choice other than Cancel
            ' the missing-accounts query runs and the Yes branch is not reached.
            msgs = MsgBoxResult.No
            If msgs = MsgBoxResult.Yes Then
                rksql = "Delete From TaxPlanStructure"
                G_Con.Execute(rksql)
                ' The subquery in the alternative query leaves out party codes already present in
                ' taxplanstructure. Running it twice therefore adds nothing the second time and
                ' reports the structure as up to date.
                rksql = "Select pcode,pname from party where accounttype=20 and left(UCASE(pname),4) in ('SGST','CGST','IGST') order by pname"
            ElseIf msgs = MsgBoxResult.No Then : rksql = "Select pcode,pname from party where accounttype=20 and left(UCASE(pname),4) in ('SGST','CGST','IGST') and pcode not in  (select accountno from taxplanstructure) order by pname"
            End If
            Dim rkCount As Integer = 0
            Dim rkrs As ADODB.Recordset = New ADODB.Recordset
            rkrs.Open(rksql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Dim rkResult As Integer = 0
            rkResult = rkrs.RecordCount
            Dim StructureNarwa As String = String.Empty
            Dim AccountNoNarw As Integer = 0
            Dim rkgsttypenarw As Integer = 0
            If rkResult > 0 Then
                Do While rkrs.EOF = False
                    StructureNarwa = ""
                    AccountNoNarw = 0
                    rkgsttypenarw = 0
                    ' The prefix gives the structure name and the GST type code. SGST maps to 0,
                    ' IGST to 1 and CGST to 2, the same codes RkAddSturcture and
                    ' rkStructureEditRead use.
                    If Strings.Left(rkrs.Fields("pname").Value, 4) = "SGST" Then : StructureNarwa = "SGST" : AccountNoNarw = rkrs.Fields("pcode").Value : rkgsttypenarw = 0
                    ElseIf Strings.Left(rkrs.Fields("pname").Value, 4) = "IGST" Then : StructureNarwa = "IGST" : AccountNoNarw = rkrs.Fields("pcode").Value : rkgsttypenarw = 1
                    ElseIf Strings.Left(rkrs.Fields("pname").Value, 4) = "CGST" Then : StructureNarwa = "CGST" : AccountNoNarw = rkrs.Fields("pcode").Value : rkgsttypenarw = 2
                    End If
                    ' The structure name comes only from the fixed prefixes set above, so no quote
                    ' escaping is applied here.
                    rksql = "INSERT INTO TAXPLANSTRUCTURE (StructureName,AccountNo,GSTTYPE)" & "VALUES('" & StructureNarwa & "'," & AccountNoNarw & "," & rkgsttypenarw & ")"
                    G_Con.Execute(rksql)
                    rkCount = rkCount + 1
                    rkrs.MoveNext()
                Loop
            End If
            If rkrs IsNot Nothing Then
                rkrs.Close()
            End If
            ' rkCount counts the inserted rows, and it decides between the success message and the
            ' up-to-date message.
            If rkCount > 0 Then
                If msgs = MsgBoxResult.Yes Then : MsgBox("Existing Tax Plan Structure Has Been Deleted And Re-Created Successfully." & vbCrLf & "Total Record Added: " & rkCount, MsgBoxStyle.Information, "Tax Plan Structure")
                ElseIf msgs = MsgBoxResult.No Then : MsgBox("Missing Account For Tax Plan Structure Has Been Inserted Successfully." & vbCrLf & "Total Record Added: " & rkCount, MsgBoxStyle.Information, "Tax Plan Structure")
                End If
            Else
                MsgBox("Tax Plan Structure Is Upto Date.", MsgBoxStyle.Information, "Tax Plan Structure")
            End If
            msgs = Nothing : MsgStr = Nothing : rkwaru = Nothing : rksql = Nothing : rkCount = Nothing : rkrs = Nothing : rkResult = Nothing : StructureNarwa = Nothing : AccountNoNarw = Nothing : rkgsttypenarw = Nothing
        End If
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command4_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' F1 without Ctrl opens help for this form. Alt+R or Alt+F3 runs the Close button handler.
    ''' </summary>
    Private Sub Rk_FrmTaxStructure_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If Not eventArgs.Control And KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If

        If eventArgs.Alt And (KeyCode = Windows.Forms.Keys.R Or KeyCode = System.Windows.Forms.Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form on its first load and then sets up an empty grid.
    ''' </summary>
    Private Sub Rk_FrmTaxStructure_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize = True Then
            ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        rkLoadResizeGrid()
    End Sub

    Private Sub RkFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RkFlexGrid1.DblClick
        On Error Resume Next
        rKEditAccountNameRecordGrid()
    End Sub
    ''' <summary>
    ''' The Row &lt; 0 guard skips coloring while the grid has no current row, for example right
    ''' after it is cleared to zero rows.
    ''' </summary>
    Private Sub RkFlexGrid1_EnterCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RkFlexGrid1.EnterCell
        On Error Resume Next
        If RkFlexGrid1.Row < 0 Then : Exit Sub
        End If
        RkFlexGrid1.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub RkFlexGrid1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RkFlexGrid1.Enter
        On Error Resume Next
        If RkFlexGrid1.Row < 0 Then : Exit Sub
        End If
        RkFlexGrid1.CellBackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Enter opens the current row for editing. Tab and Escape are ignored. Backspace removes the
    ''' last search character. Any other key appends its uppercase character to lblMSHSearch, for
    ''' example "CG" plus "s" gives "CGS". The search text and the current column are then passed to
    ''' SK_ResetgridtextMultiColWnd_ListGrid.
    ''' </summary>
    Private Sub RkFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles RkFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim rkrowcount As Integer, rkClick As Integer
        ' The Enter check comes before the Select so that the row is edited before Case 13 exits.
        If (eventArgs.keyAscii = 13) Then rKEditAccountNameRecordGrid()
        Select Case eventArgs.keyAscii
            Case 13 : Exit Sub
            Case 9 : Exit Sub
            Case 27 : Exit Sub
            Case 8
                rkrowcount = lblMSHSearch.Text.Trim.Length
                If rkrowcount > 0 Then
                    rkClick = rkrowcount - 1
                    lblMSHSearch.Text = Mid(lblMSHSearch.Text.Trim, 1, rkClick).ToUpper
                End If
                If lblMSHSearch.Text.Trim = "" Then lblMSHSearch.Text = ""
                Dim rkcol As Integer = RkFlexGrid1.Col
                SK_ResetgridtextMultiColWnd_ListGrid(RkFlexGrid1, lblMSHSearch, RkFlexGrid1.Col, Label3)
                lblMSHSearch.Tag = lblMSHSearch.Text
            Case Else
                lblMSHSearch.Text = lblMSHSearch.Text & Chr(eventArgs.keyAscii)
                lblMSHSearch.Text = lblMSHSearch.Text.ToUpper
                If lblMSHSearch.Text.Trim = "" Then lblMSHSearch.Text = ""
                SK_ResetgridtextMultiColWnd_ListGrid(RkFlexGrid1, lblMSHSearch, RkFlexGrid1.Col, Label3)
        End Select
    End Sub
    Private Sub RkFlexGrid1_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RkFlexGrid1.LeaveCell
        On Error Resume Next
        If RkFlexGrid1.Row < 0 Then : Exit Sub
        End If
        RkFlexGrid1.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub RkFlexGrid1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RkFlexGrid1.Leave
        On Error Resume Next
        If RkFlexGrid1.Row < 0 Then : Exit Sub
        End If
        RkFlexGrid1.CellBackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Resets the code to "0" when the name is emptied, so a stale code cannot travel with a blank
    ''' name.
    ''' </summary>
    Private Sub txtAccountName_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtAccountName.TextChanged
        On Error Resume Next
        If txtAccountName.Text.Trim = "" Then
            txtaccountno.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Opens the selection window over active account-type-20 parties. The SK_Strvalidate call
    ''' after it looks up the chosen name in party and fills txtaccountno with its Pcode.
    ''' </summary>
    Private Sub txtAccountName_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtAccountName.DoubleClick
        On Error Resume Next
        Dim Str As String = String.Empty
        Str = "select Pname,pcode  from party where accounttype=20 AND status='Continue'"
        Sk_Selectionwindow(txtAccountName, Str, "ACCOUNT NAME", pms.G_Con, CmdOk, 0)
        Call SK_Strvalidate(txtAccountName, txtaccountno, "Pcode", "Pname", "Party", G_Con, "")
        Str = Nothing
    End Sub

    Private Sub txtAccountName_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtAccountName.Enter
        On Error Resume Next
        txtAccountName.SelectAll() : txtAccountName.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape jumps to the save button if the grid has rows, otherwise to CmdOk. F9 moves focus to
    ''' the top-left cell of the grid.
    ''' </summary>
    Private Sub txtAccountName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtAccountName.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If RkFlexGrid1.Rows > 0 Then
                Command1.Focus()
            Else : CmdOk.Focus()
            End If
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            If RkFlexGrid1.Row < 0 Then : Exit Sub
            End If
            RkFlexGrid1.BringToFront()
            RkFlexGrid1.Focus()
            RkFlexGrid1.Row = 0
            RkFlexGrid1.Col = 0
        End If
    End Sub
    Private Sub txtAccountName_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtAccountName.KeyPress
        On Error Resume Next
        Dim ctrlStr As String = String.Empty
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then : eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        ctrlStr = ""
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter opens the picker when the name is empty or does not validate against party. A
            ' valid name instead passes the key to DateFormatDll.Module1.KeyF.
            If txtAccountName.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtAccountName, txtaccountno, "Pcode", "Pname", "Party", G_Con, "") = False Then
                ctrlStr = "select Pname,pcode  from party where accounttype=20 AND status='Continue'"
                Sk_Selectionwindow(txtAccountName, ctrlStr, "ACCOUNT NAME", pms.G_Con, CmdOk, 0)
                Call SK_Strvalidate(txtAccountName, txtaccountno, "Pcode", "Pname", "Party", G_Con, "")
            Else : DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        ctrlStr = Nothing
    End Sub
    Private Sub txtAccountName_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtAccountName.Leave
        On Error Resume Next
        txtAccountName.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Keeps focus in the box while SK_Strvalidate reports that the name does not match a party.
    ''' </summary>
    Private Sub txtAccountName_Validating(ByVal eventSender As Object, ByVal eventArgs As CancelEventArgs) Handles txtAccountName.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtAccountName, txtaccountno, "Pcode", "Pname", "Party", G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Returns True when any grid row's name, trimmed, exactly equals the trimmed account name.
    ''' Rows blanked by editing never match a non-empty name.
    ''' </summary>
    Public Function rkCheckDupAccountParty() As Boolean
        On Error Resume Next
        rkCheckDupAccountParty = False
        Dim rkstring As String = String.Empty
        rkstring = Trim(txtAccountName.Text)
        Dim rkRowCheck As Integer
        For rkRowCheck = 0 To RkFlexGrid1.Rows - 1
            If Trim(RkFlexGrid1.get_TextMatrix(rkRowCheck, 0)) = rkstring Then
                rkCheckDupAccountParty = True : Exit Function
            End If
        Next
        rkstring = Nothing : rkRowCheck = Nothing
    End Function

    ''' <summary>
    ''' Offers the five GST types that RkAddSturcture can turn into codes 0 to 4.
    ''' </summary>
    Private Sub txtgsttype_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtgsttype.DoubleClick
        On Error Resume Next
        Dim Str As String = String.Empty
        Str = "SGST,IGST,CGST,ADDITIONAL,CESS"
        Sk_SelectionwindowTx(txtgsttype, Str, "LIST OF GST TYPE", txtAccountName)
        Str = Nothing
    End Sub

    Private Sub txtgsttype_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtgsttype.Enter
        On Error Resume Next
        txtgsttype.SelectAll() : txtgsttype.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtgsttype_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtgsttype.KeyPress
        On Error Resume Next
        Dim rkstrs As String = String.Empty
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then : eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If txtgsttype.Text.Trim = "" Then
                rkstrs = "SGST,IGST,CGST,ADDITIONAL,CESS"
                Sk_SelectionwindowTx(txtgsttype, rkstrs, "LIST OF GST TYPE", txtAccountName)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        rkstrs = Nothing
    End Sub
    Private Sub txtgsttype_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtgsttype.Leave
        On Error Resume Next
        txtgsttype.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Accepts only the five GST type names, in any case. An empty value cancels silently, and any
    ''' other value shows "Invalid Entry" and cancels.
    ''' </summary>
    Private Sub txtgsttype_Validating(ByVal eventSender As Object, ByVal eventArgs As CancelEventArgs) Handles txtgsttype.Validating
        On Error Resume Next
        Dim rkstring As String = String.Empty
        Dim Cancel As Boolean = eventArgs.Cancel
        rkstring = txtgsttype.Text.Trim.ToUpper
        If rkstring = "SGST".ToUpper Then : Exit Sub
        ElseIf rkstring = "IGST".ToUpper Then : Exit Sub
        ElseIf rkstring = "CGST".ToUpper Then : Exit Sub
        ElseIf rkstring = "ADDITIONAL".ToUpper Then : Exit Sub
        ElseIf rkstring = "CESS".ToUpper Then : Exit Sub
        ElseIf rkstring = "" Then : eventArgs.Cancel = True : Exit Sub
        Else : MsgBox("Invalid Entry") : Cancel = True
        End If
        eventArgs.Cancel = Cancel
        rkstring = Nothing
    End Sub
    ''' <summary>
    ''' Fires on every change to the name, so each keystroke reloads the grid from the database and
    ''' resets the Accept/Modify caption.
    ''' </summary>
    Private Sub TxtStructureName_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtStructureName.TextChanged
        On Error Resume Next
        rkStructureEditRead()
    End Sub
    Private Sub TxtStructureName_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtStructureName.Enter
        On Error Resume Next
        TxtStructureName.SelectAll() : TxtStructureName.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Escape goes to the save button when the grid has rows, otherwise to the Close button.
    ''' </summary>
    Private Sub TxtStructureName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TxtStructureName.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If RkFlexGrid1.Rows > 0 Then
                Command1.Focus()
            Else : Command3.Focus()
            End If
        End If
    End Sub
    Private Sub TxtStructureName_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles TxtStructureName.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then : eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Saves the structure by replacement. All existing rows with this name are deleted first, then
    ''' one row is added for each grid row that has a code. Every added row gets the single GST type
    ''' from txtgsttype. If the type text is none of the five names, Gsttype is left unset on the
    ''' new rows.
    ''' </summary>
    Public Sub RkAddSturcture()
        On Error Resume Next
        Dim rkstring As String = String.Empty
        Dim rkRowCheck As Integer, rkStructureName As String = String.Empty
        Dim rsgidcheck As New Recordset
        Dim rkDeletestr As String = String.Empty
        Dim rksql As String = String.Empty
        Dim rkrecordcount As Integer = 0
        '''Delete Record For Editing
        rksql = ""
        rkStructureName = TxtStructureName.Text.Trim

        rkDeletestr = "delete  * from taxplanstructure where  StructureName='" & Trim(rkStructureName).Replace("'", "''") & "'"
        G_Con.Execute(rkDeletestr)
        rksql = ""
        ' The rows with this name were just deleted, so this recordset opens empty and is used
        ' only as a target for AddNew.
        rksql = "Select * from taxplanstructure where StructureName='" & TxtStructureName.Text.Trim.Replace("'", "''") & "'"
        rsgidcheck.Open(rksql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        For rkRowCheck = 0 To RkFlexGrid1.Rows - 1
            ' Blank codes mark rows cleared by rKEditAccountNameRecordGrid, and those rows are not
            ' saved.
            If RkFlexGrid1.get_TextMatrix(rkRowCheck, 1) <> "" Then
                rsgidcheck.AddNew() : rsgidcheck.Fields("StructureName").Value = TxtStructureName.Text.Trim()
                rkstring = txtgsttype.Text.Trim.ToUpper
                If rkstring = "SGST".ToUpper Then : rsgidcheck.Fields("Gsttype").Value = 0
                ElseIf rkstring = "IGST".ToUpper Then : rsgidcheck.Fields("Gsttype").Value = 1
                ElseIf rkstring = "CGST".ToUpper Then : rsgidcheck.Fields("Gsttype").Value = 2
                ElseIf rkstring = "ADDITIONAL".ToUpper Then : rsgidcheck.Fields("Gsttype").Value = 3
                ElseIf rkstring = "CESS".ToUpper Then : rsgidcheck.Fields("Gsttype").Value = 4
                End If
                rsgidcheck.Fields("AccountNo").Value = Val(RkFlexGrid1.get_TextMatrix(rkRowCheck, 1))
                rsgidcheck.Update()
            End If
        Next
        If rsgidcheck IsNot Nothing Then
            rsgidcheck.Close()
        End If

        ' After a new structure is saved, the name and type are cleared, which also reloads an
        ' empty grid. In Modify mode the structure stays on screen.
        If Command1.Text = "&Accept" Then : TxtStructureName.Text = "" : txtgsttype.Text = "" : TxtStructureName.Focus()
        Else : TxtStructureName.Focus()
        End If
        rkstring = Nothing : rkRowCheck = Nothing : rkStructureName = Nothing : rsgidcheck = Nothing : rkDeletestr = Nothing : rksql = Nothing : rkrecordcount = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when at least one taxplanstructure row carries the current structure name.
    ''' </summary>
    Public Function RkDuplicateStructureName() As Boolean
        On Error Resume Next
        Dim rsgidcheck As New Recordset
        Dim rkst As String = String.Empty
        RkDuplicateStructureName = False
        Dim rsgidcount As Integer = 0
        rkst = "select * from taxplanstructure where StructureName='" & TxtStructureName.Text.Trim.Replace("'", "''") & "'"
        rsgidcheck.Open(rkst, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        rsgidcount = rsgidcheck.RecordCount
        If rsgidcount > 0 Then : RkDuplicateStructureName = True
        End If
        If rsgidcheck IsNot Nothing Then
            rsgidcheck.Close()
        End If
        rsgidcheck = Nothing : rkst = Nothing : rsgidcount = Nothing
    End Function

    ''' <summary>
    ''' Loads the structure named in TxtStructureName into the grid and sets Command1 to Modify if
    ''' rows exist, or to Accept if none do. Column 1 is narrowed to width 1, so the codes are kept
    ''' for saving but hidden. The GST type is taken from the first row only.
    ''' </summary>
    Public Sub rkStructureEditRead()
        On Error Resume Next
        Dim rkRowCount As Integer, stringGsttype As Integer, rkgrowCount As Integer, rkrecordcount As Integer
        Dim rkst As String = String.Empty
        Dim rsgidcheck As New Recordset
        Text20.Text = "0"
        RkFlexGrid1.Clear()
        RkFlexGrid1.Rows = 0 : RkFlexGrid1.Cols = 2
        RkFlexGrid1.set_ColWidth(0, 4000) : RkFlexGrid1.set_ColWidth(1, 1)
        txtgsttype.Text = ""
        rkst = ""
        rkst = "select * from taxplanstructure where StructureName='" & TxtStructureName.Text.Trim.Replace("'", "''") & "'"
        rsgidcheck.Open(rkst, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        rkrecordcount = rsgidcheck.RecordCount
        If rkrecordcount > 0 Then
            stringGsttype = rsgidcheck.Fields("Gsttype").Value
            If stringGsttype = 0 Then
                txtgsttype.Text = "SGST"
            ElseIf stringGsttype = 1 Then
                txtgsttype.Text = "IGST"
            ElseIf stringGsttype = 2 Then
                txtgsttype.Text = "CGST"
            ElseIf stringGsttype = 3 Then
                txtgsttype.Text = "ADDITIONAL"
            ElseIf stringGsttype = 4 Then
                txtgsttype.Text = "CESS"
            End If
            Do While rsgidcheck.EOF = False
                rkgrowCount = RkFlexGrid1.Rows
                RkFlexGrid1.Rows = rkgrowCount + 1
                ' The grid shows the party name looked up from party by code, while column 1 keeps
                ' the raw AccountNo.
                RkFlexGrid1.set_TextMatrix(rkgrowCount, 0, SK_CodeStr("pname", "Pcode", rsgidcheck.Fields("AccountNo").Value, "party", pms.G_Con))
                RkFlexGrid1.set_TextMatrix(rkgrowCount, 1, rsgidcheck.Fields("AccountNo").Value)
                rsgidcheck.MoveNext()
                If rsgidcheck.EOF Then : Exit Do
                End If
            Loop
            Command1.Text = "&Modify"
        Else
            Command1.Text = "&Accept"
        End If
        If rsgidcheck IsNot Nothing Then
            rsgidcheck.Close()
        End If
        rkRowCount = RkFlexGrid1.Rows
        ' Here the count is every loaded row, with no filter on the code value as in Rk_countItem.
        Text20.Text = Val(rkRowCount)
        rsgidcheck = Nothing : rkRowCount = Nothing : stringGsttype = Nothing : rkgrowCount = Nothing : rkrecordcount = Nothing : rkst = Nothing
    End Sub
    ''' <summary>
    ''' F2 opens a list of existing structures with their GST type. The query maps codes 0, 1, 2 and
    ''' 4 to names, so any other code is listed as ADDITIONAL.
    ''' </summary>
    Private Sub TxtStructureName_KeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TxtStructureName.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim ctrlStr As String = String.Empty
        Dim ctrlHead As String = String.Empty, ctrlwidth As String = String.Empty, ctrlalign As String = String.Empty
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ctrlHead = "STRUCTURE NAME,GST TYPE"
            ctrlwidth = "2000,1500"
            ctrlalign = "1,1"
            ctrlStr = "SELECT  Distinct taxplanstructure.StructureName As StructureName , iif(taxplanstructure.Gsttype=0,'SGST',iif(taxplanstructure.Gsttype=1,'IGST',iif(taxplanstructure.Gsttype=2,'CGST',iif(taxplanstructure.Gsttype=4,'CESS','ADDITIONAL')))) AS Gsttype " & " From taxplanstructure Order By StructureName"
            Sk_MultiColSelectionWindow(TxtStructureName, ctrlStr, G_Con, TxtStructureName, ctrlHead, ctrlwidth, ctrlalign, 1, 0, Nothing, "LIST OF TAX STRUCTURE", 0, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ctrlStr = Nothing : ctrlHead = Nothing : ctrlwidth = Nothing : ctrlalign = Nothing
    End Sub

    Private Sub TxtStructureName_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtStructureName.Leave
        On Error Resume Next
        TxtStructureName.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Rk_FrmTaxStructure_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        GC.Collect()
    End Sub
End Class
