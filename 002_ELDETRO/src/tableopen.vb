' Lets the user pick an Access .accdb file, lists its tables in Combo1 and shows the chosen table
' in DBGrid1 for direct editing. The grid is bound to a DataTable copy, but each edit, insert and
' delete is written back through the ADO recordset rs on the connection jcon, matched to grid rows
' by position. While the form is open, the main form's timers and Picture1 are switched off. On
' closing, jcon is closed, pms.Dbopen is called and the saved timer and Picture1 states are handed
' back. The allowadd flag ties the grid's new-row events to one pending rs.AddNew.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB
Partial Friend Class Tableopen
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Full path of the database whose tables are listed. Load_Click sets it from pms.fileName and
    ''' Command1_Click sets it from the picked file; every later open uses it.
    ''' </summary>
    Private m As String = String.Empty
    ''' <summary>
    ''' tm1 to tm8 and pic1State hold the states of the main form's Timer1 to Timer7, TimerSaver and
    ''' Picture1, captured in Tableopen_Load and passed back in that order on closing.
    ''' </summary>
    Private tm1 As Boolean
    Private tm2 As Boolean
    Private tm3 As Boolean
    Private tm4 As Boolean
    Private tm5 As Boolean
    Private tm6 As Boolean
    Private tm7 As Boolean
    Private tm8 As Boolean
    Private pic1State As Boolean
    Private adapter As OleDbDataAdapter 'For Selecting Data from Specific Table.
    Private dt As DataTable ' For Binding Data with Datagrid.
    Private rs As Recordset 'For Updating  Through the ado connection of Datagrid while working on it.
    ''' <summary>
    ''' ADO connection on m through the ACE OLE DB provider. rs is opened on it, and it is closed
    ''' when the form closes.
    ''' </summary>
    Private jcon As New ADODB.Connection
    ''' <summary>
    ''' True while rs holds a record begun with AddNew and not yet saved or cancelled. Cell edits
    ''' then go into that record instead of repositioning rs.
    ''' </summary>
    Dim allowadd As Boolean = False
    ''' <summary>
    ''' Set when a row header is clicked, so SelectionChanged leaves the F2 edit mode in place.
    ''' Arrow keys clear it.
    ''' </summary>
    Dim RowHeaderMouseClick As Boolean = False

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        On Error Resume Next
        Dim s As String = String.Empty
        Dim wsp As Microsoft.Office.Interop.Access.Dao.Workspace
        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        Dim rds As Microsoft.Office.Interop.Access.Dao.Recordset
        wsp = DAODBEngine_definst.Workspaces(0)
        ' Opens the chosen table through DAO as well, with the database password appended as
        ' ";pwd=".
        db = wsp.OpenDatabase(m, False, False, (";pwd=" & pms.D_pwd))
        rds = db.OpenRecordset(Combo1.Text)

        '! Connection Change of datagrid Updating
        If jcon.State = 0 Then
        Else
            ' State 0 is adStateClosed, so only an already open connection is replaced with a
            ' fresh one on m before the table is read.
            jcon.Close()
            jcon = New ADODB.Connection()
            jcon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & m & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd & ""
            jcon.Open()
        End If
        rs.Close()
        rs = New ADODB.Recordset
        ' The brackets let table names with spaces open. Cursor type 1 and lock type 3 are ADO's
        ' keyset cursor and optimistic locking, which support the Move, Update and UpdateBatch
        ' calls made by the grid handlers.
        rs.Open("[" & Combo1.Text & "]", jcon, 1, 3)
        adapter = New OleDbDataAdapter
        dt = New DataTable()
        ' The grid binds to this DataTable copy, not to rs, so grid row N must stay the Nth record
        ' of rs, and grid column N the Nth field, for the position-based writes to reach the right
        ' record.
        adapter.Fill(dt, rs)
        adapter.Dispose()
        DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
        DBGrid1.DataSource = dt
        If Combo1.Text.Trim.ToUpper = "DISTRIBUTIONPARAMETER" Then

        End If
        rds = Nothing
        wsp = Nothing
        db = Nothing
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim s As String = String.Empty
        ' Presetting FileName to the mask makes a cancelled dialog detectable: ShowDialog then
        ' leaves FileName unchanged, so m still equals "*.accdb" and the handler returns.
        CommonDialog1Open.Filter = "accdb|*.accdb"
        CommonDialog1Open.InitialDirectory = WArea
        CommonDialog1Open.FileName = "*.accdb"
        CommonDialog1Open.ShowDialog()
        m = CommonDialog1Open.FileName

        If m = "*.accdb" Then
            Exit Sub
        Else
            labsource.Text = m
            ' Before switching files, the shared database objects in pms and both DAO workspaces
            ' are closed, and DAODBEngine_definst is replaced by a new DBEngine, which the open
            ' below then uses.
            pms.Mytable900.Index = "distributionparameter1"
            pms.Db.Close()
            pms.G_Con.Close()
            pms.G_Con2.Close()
            DAODBEngine_definst.Workspaces(0).Close()
            pms.AccessApplication_definst.Workspaces(0).Close()
            DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        End If

        Dim r As Integer
        Dim i As Integer
        Dim wsp As Microsoft.Office.Interop.Access.Dao.Workspace
        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        Dim tbd As Microsoft.Office.Interop.Access.Dao.TableDef
        Dim fld As Microsoft.Office.Interop.Access.Dao.Field
        Dim a As Short
        Dim t As Object
        Dim k As String = String.Empty

' Retry point: the error handler jumps back here after calling VerPass for either of its two error
' numbers.
AGAIN6:
        wsp = DAODBEngine_definst.Workspaces(0)
        db = wsp.OpenDatabase(m, False, False, (";pwd=" & pms.D_pwd))
        i = db.TableDefs.Count
        Combo1.Items.Clear()

        ' Lists every table except those whose name starts with MSys in any letter case and the
        ' five named tables. For example, "MSysObjects" and "Operator" are skipped while
        ' "Readings" is added.
        For r = 0 To i - 1
            s = db.TableDefs(r).Name
            If VB.Left(s, 4).ToUpper = "MSYS" Then
            Else
                If s.ToUpper = "CONFIG" Or s.ToUpper = "OPERATOR" Or s.ToUpper = "OPERATORRIGHT" Or s.ToUpper = "OPERATORGROUP" Or s.ToUpper = "OPERATORGROUPRIGHT" Then
                Else
                    Combo1.Items.Add(s)
                End If
            End If
        Next r

        ' Both branches end with a new open connection on m; an already open one is closed first.
        If jcon.State = 0 Then
            jcon = New ADODB.Connection()
            jcon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & m & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd & ""
            jcon.Open()
        Else
            jcon.Close()
            jcon = New ADODB.Connection()
            jcon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & m & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd & ""
            jcon.Open()
        End If

        s = Nothing
        r = Nothing
        i = Nothing
        wsp = Nothing
        db = Nothing
        tbd = Nothing
        fld = Nothing
        a = Nothing
        k = Nothing
        Exit Sub

ErrHand:
        ' For either of these two error numbers, VerPass is called with t = 0 and the open is
        ' retried from AGAIN6. Any other error resumes at the statement after the one that failed.
        Select Case Err.Number
            Case -2147217843
                t = 0
                VerPass(t, "ACCDB")
                GoTo AGAIN6
            Case 3031
                t = 0
                VerPass(t, "ACCDB")
                GoTo AGAIN6
        End Select

        Resume Next
    End Sub


    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub Tableopen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The main form's Picture1 and timer states are saved before being switched off, so
        ' FormClosing can restore exactly what was running.
        pic1State = pms.MDIForm1.Picture1.Visible
        tm1 = pms.MDIForm1.Timer1.Enabled
        tm2 = pms.MDIForm1.Timer2.Enabled
        tm3 = pms.MDIForm1.Timer3.Enabled
        tm4 = pms.MDIForm1.Timer4.Enabled
        tm5 = pms.MDIForm1.Timer5.Enabled
        tm6 = pms.MDIForm1.Timer6.Enabled
        tm7 = pms.MDIForm1.Timer7.Enabled
        tm8 = pms.MDIForm1.TimerSaver.Enabled
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False
        ' Lets Close run from Command2 without first validating the control that has focus.
        Command2.CausesValidation = False
        CommonDialog1Open.Filter = "accdb|*.accdb"
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False

        ' Fills the table list for the program's current database and opens jcon on it.
        Load_Click()
        DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
    End Sub

    Private Sub DBGrid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DBGrid1.CellValueChanged
        Try
            ' Outside an add, rs is moved to the edited row by position and the one field is
            ' written at once. For example, row 3, column 2 runs MoveFirst and Move(3) to reach
            ' the fourth record, sets Fields(2), and calls UpdateBatch for that record only.
            If Not allowadd Then
                rs.MoveFirst()
                rs.Move(e.RowIndex)
                rs.Fields(e.ColumnIndex).Value = DBGrid1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                rs.UpdateBatch(AffectEnum.adAffectCurrent)
            Else
                ' During an add, the value goes into the pending AddNew record, which RowLeave or
                ' RowStateChanged saves later.
                If allowadd Then rs.Fields(e.ColumnIndex).Value = DBGrid1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
        Catch ex As Exception
            ' On a failed write, the change is discarded in rs and the message shown; the grid
            ' cell is not reset here.
            rs.CancelBatch(AffectEnum.adAffectCurrent)
            rs.CancelUpdate()
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub DBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DBGrid1.KeyDown
        Try
            Try 'handle issues when changing cells with partially selected cell contents
                'pressing down arrow key to exit a cell could trigger this issue without the try/catch
                If TypeOf (sender) Is TextBox Then
                    If e.KeyData = Keys.Left Then
                        ' Left or Right with the whole text selected moves to the neighbouring
                        ' cell instead of moving the caret. In the first or last column the index
                        ' is out of range, and the inner Catch swallows the error.
                        If sender.SelectedText.Length = sender.Text.Length Then
                            e.Handled = True
                            DBGrid1.CurrentCell = DBGrid1.CurrentRow.Cells(DBGrid1.CurrentCell.ColumnIndex - 1)
                        End If
                    ElseIf e.KeyData = Keys.Right Then
                        If sender.SelectedText.Length = sender.Text.Length Then
                            e.Handled = True
                            DBGrid1.CurrentCell = DBGrid1.CurrentRow.Cells(DBGrid1.CurrentCell.ColumnIndex + 1)
                        End If
                    ElseIf e.KeyData = Keys.F2 Then
                        'allow Left and Right to traverse the cell contents
                        e.Handled = True
                        sender.SelectionLength = 0 'cause no selected text
                    ElseIf e.KeyData = Keys.Escape Then
                        'escape should clear a partial selection first, then exit edit mode but not reject a pending new row
                        If sender.SelectedText.Length <> sender.Text.Length Then
                            e.Handled = True
                            sender.SelectAll()
                            ' Because allowadd is set here, the Escape check below also cancels
                            ' rs's pending add and batch in this same call.
                            allowadd = True
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Arrow navigation ends row-header mode, letting SelectionChanged restore EditOnEnter.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
                RowHeaderMouseClick = False
            End If

            ' Escape either abandons a pending add or, with none pending, sends focus to Combo1.
            If e.KeyCode = Keys.Escape And allowadd Then
                rs.CancelUpdate()
                rs.CancelBatch(AffectEnum.adAffectAll)
                allowadd = False
            ElseIf e.KeyCode = Keys.Escape Then
                Combo1.Focus()
            End If
        Catch ex As Exception
            ' Any other failure discards rs's pending changes for the current record.
            rs.CancelUpdate()
            rs.CancelBatch(AffectEnum.adAffectCurrent)

        End Try
    End Sub

    Private Sub DBGrid1_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DBGrid1.UserAddedRow
        On Error Resume Next
        ' An add starts only when e.Row.Index - 1 lies past rs's last record. For example, with
        ' RecordCount 5 and e.Row.Index 6, the test 4 < 5 holds, so rs moves to the last record,
        ' AddNew begins a new one and allowadd flags it.
        If e.Row.IsNewRow Then
            If rs.RecordCount - 1 < e.Row.Index - 1 Then
                rs.MoveLast()
                allowadd = True
                rs.AddNew()
            End If
        End If
    End Sub

    Private Sub Tableopen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Edits or adds still pending in rs are discarded, not saved, when the form closes.
            If Not rs Is Nothing Then
                rs.CancelUpdate()
                rs.CancelBatch(AffectEnum.adAffectAll)
            End If
        Catch ex As Exception
        End Try
        ' After jcon is closed, pms.Dbopen is called and the saved states go to asSetTimerSetting
        ' in the order they were captured.
        jcon.Close()
        pms.Dbopen()
        pms.asSetTimerSetting(tm1, tm2, tm3, tm4, tm5, tm6, tm7, tm8, pic1State)
    End Sub

    Private Sub DBGrid1_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DBGrid1.UserDeletingRow
        Try
            ' Deletes the matching record at once by position; the placeholder new row has no
            ' record. Any error is swallowed without setting e.Cancel, so the grid still removes
            ' the row.
            If Not e.Row.IsNewRow Then
                rs.MoveFirst()
                rs.Move(e.Row.Index)
                rs.Delete()
            End If
        Catch
        End Try
    End Sub

    Private Sub DBGrid1_RowStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowStateChangedEventArgs) Handles DBGrid1.RowStateChanged
        On Error Resume Next
        ' With an add pending, a change on a row reporting index -1 with state exactly Visible
        ' cancels the add. A change on a real row whose state is exactly Visible plus Displayed
        ' saves it. The flags are distinct bits, so their sum equals their Or, and rows that are
        ' also Selected or Frozen match neither case.
        If allowadd And e.Row.Index = -1 And e.Row.State = DataGridViewElementStates.Visible Then
            allowadd = False
            rs.CancelUpdate()
            rs.CancelBatch()
        Else
            If allowadd And e.Row.Index > -1 And e.Row.State = DataGridViewElementStates.Visible + DataGridViewElementStates.Displayed Then
                rs.Update()
                allowadd = False
                rs.UpdateBatch()
            End If
        End If
    End Sub

    Private Sub DBGrid1_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DBGrid1.RowLeave
        On Error Resume Next
        ' Leaving a real row with an add pending saves the new record, then clears the flag before
        ' flushing the batch.
        If allowadd And e.RowIndex > -1 Then
            rs.Update()
            allowadd = False
            rs.UpdateBatch()
        End If
    End Sub

    Private Sub Combo1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyDown
        On Error Resume Next
        ' Escape moves focus back to the grid, pairing with the grid's Escape, which moves it to
        ' Combo1.
        If e.KeyCode = Keys.Escape Then DBGrid1.Focus()
    End Sub

    Private Sub DBGrid1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DBGrid1.EditingControlShowing
        On Error Resume Next
        ' For text cells, the editing box is made multiline and its KeyDown is routed to
        ' DBGrid1_KeyDown with the TextBox as sender.
        If TypeOf e.Control Is System.Windows.Forms.DataGridViewTextBoxEditingControl Then
            Dim t As TextBox = DirectCast(e.Control, TextBox)
            t.Multiline = True
            RemoveHandler t.KeyDown, AddressOf Me.DBGrid1_KeyDown
            'needed or you get multiple calls to KeyDown and your cursor flys
            AddHandler t.KeyDown, AddressOf Me.DBGrid1_KeyDown
        End If
    End Sub

    Private Sub DBGrid1_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DBGrid1.DataBindingComplete
        On Error Resume Next
        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim dgvc As System.Collections.IEnumerator = dgv.Columns.GetEnumerator()
        While (dgvc.MoveNext())
            Dim dgvct As DataGridViewColumn = CType(dgvc.Current, DataGridViewColumn)
            ' Columns holding value types such as numbers and dates are right-aligned; string
            ' columns keep the default alignment.
            If (dgvct.ValueType.IsValueType) Then
                dgvct.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End While

        If TypeOf (dgvc) Is IDisposable Then
            CType(dgvc, IDisposable).Dispose()
        End If
    End Sub


    Private Sub Load_Click()
        On Error Resume Next

        Dim s As String = String.Empty
        pms.Mytable900.Index = "distributionparameter1"
        Dim r As Integer
        Dim i As Integer
        Dim wsp As Microsoft.Office.Interop.Access.Dao.Workspace
        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        Dim tbd As Microsoft.Office.Interop.Access.Dao.TableDef
        Dim fld As Microsoft.Office.Interop.Access.Dao.Field
        Dim a As Short
        Dim t As Object
        Dim k As String = String.Empty

AGAIN6:
        ' The database path is pms.fileName with ".accdb" appended, shown in labsource before the
        ' open.
        m = pms.fileName & ".accdb"
        labsource.Text = m
        labsource.Text = m
        wsp = DAODBEngine_definst.Workspaces(0)
        db = wsp.OpenDatabase(m, False, False, (";pwd=" & pms.D_pwd))

        i = db.TableDefs.Count

        Combo1.Items.Clear()


        ' Uses the same table filter as Command1_Click, so both ways of opening a file list the
        ' same tables.
        For r = 0 To i - 1
            s = db.TableDefs(r).Name
            If VB.Left(s, 4).ToUpper = "MSYS" Then
            Else
                If s.ToUpper = "CONFIG" Or s.ToUpper = "OPERATOR" Or s.ToUpper = "OPERATORRIGHT" Or s.ToUpper = "OPERATORGROUP" Or s.ToUpper = "OPERATORGROUPRIGHT" Then
                Else
                    Combo1.Items.Add(s)
                End If
            End If
        Next r


        If jcon.State = 0 Then
            jcon = New ADODB.Connection()
            jcon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & m & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd & ""
            jcon.Open()
        Else
            jcon.Close()
            jcon = New ADODB.Connection()
            jcon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & m & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd & ""
            jcon.Open()
        End If

        s = Nothing
        r = Nothing
        i = Nothing
        wsp = Nothing
        db = Nothing
        tbd = Nothing
        fld = Nothing
        a = Nothing
        k = Nothing
        Exit Sub

ErrHand:
        ' Same retry rule as in Command1_Click: for the two numbers VerPass is called and the open
        ' retried from AGAIN6; any other error resumes.
        Select Case Err.Number
            Case -2147217843
                t = 0
                VerPass(t, "ACCDB")
                GoTo AGAIN6
            Case 3031
                t = 0
                VerPass(t, "ACCDB")
                GoTo AGAIN6
        End Select

        Resume Next
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click


    End Sub


    Private Sub DBGrid1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DBGrid1.RowHeaderMouseClick
        On Error Resume Next
        ' Switching to EditOnF2 lets a header click select the whole row without opening an
        ' editor. Focusing Combo1 and then DBGrid1 moves focus off the grid and back, and the flag
        ' keeps SelectionChanged from undoing the mode.
        If DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter Then
            DBGrid1.EditMode = DataGridViewEditMode.EditOnF2
            RowHeaderMouseClick = True
            Combo1.Focus()
            DBGrid1.Focus()
        End If

    End Sub


    Private Sub DBGrid1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DBGrid1.CellClick
        On Error Resume Next
        ' A cell click returns the grid to EditOnEnter, as do the start of an edit and a row
        ' removal below.
        If DBGrid1.EditMode = DataGridViewEditMode.EditOnF2 Then
            DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
        End If
    End Sub

    Private Sub DBGrid1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DBGrid1.CellBeginEdit
        On Error Resume Next
        ' Entering edit from F2 mode restores EditOnEnter for the following cells.
        If DBGrid1.EditMode = DataGridViewEditMode.EditOnF2 Then
            DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
        End If
    End Sub

    Private Sub DBGrid1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DBGrid1.RowsRemoved
        On Error Resume Next
        ' After a row is removed, EditOnEnter is restored.
        If DBGrid1.EditMode = DataGridViewEditMode.EditOnF2 Then
            DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
        End If
    End Sub

    Private Sub DBGrid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBGrid1.SelectionChanged
        On Error Resume Next

        ' While row-header mode is active, selection changes are ignored. Otherwise F2 mode is
        ' undone and the current cell is reselected.
        If RowHeaderMouseClick Then Exit Sub
        If DBGrid1.EditMode = DataGridViewEditMode.EditOnF2 Then
            DBGrid1.EditMode = DataGridViewEditMode.EditOnEnter
            DBGrid1.CurrentCell.Selected = True
        End If
    End Sub
End Class
