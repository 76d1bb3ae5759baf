' Lets the user enter adjustment amounts against bill dues listed in MSHFlexGrid1. Editing uses a
' floating text box, Text20, together with Picture3, which SK_SetcursorBillDues_040410 places over
' the current cell. Column 6 amounts are checked against column 4 and against Sk_InValidAdjAmt,
' totalled into Label4, and Label8 shows Label7 minus Label4. Row changes fill Label9 and Label11
' from grid columns 12 to 15, and Picture3.Tag remembers the last row shown so those labels are
' rebuilt only when the row really changes. The three buttons put 10, 0 or 20 into Text1 and hide
' the form rather than closing it, and the SHOWPREVADJJOURNAL row in parameter2 keeps the checkbox
' state between sessions.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Partial Friend Class Sk_FrmAdjustBillOle
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the checkbox state as a row in parameter2. Any existing SHOWPREVADJJOURNAL row is
    ''' always deleted first, and a row with value 1 is inserted only when the box is checked.
    ''' Unchecked therefore means no row at all, which mpReturnParameterValue reads back as 0.
    ''' </summary>
    Private Sub chkShowPrevAdjustment_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowPrevAdjustment.CheckStateChanged
        On Error Resume Next
        Dim mTempCheckValue As Integer
        Dim sqlstring As String = String.Empty
        Dim updatestring As String = String.Empty

        Dim sret As Object
        Const sPrgName As String = "chkShowPrevAdjustment_CheckStateChanged"
        ' CheckState.Checked is 1 and Indeterminate is 2, so an indeterminate box is treated like
        ' unchecked and is forced back to Unchecked below.
        mTempCheckValue = chkShowPrevAdjustment.CheckState
        Dim mfieldname As String = String.Empty
        mfieldname = "SHOWPREVADJJOURNAL"
        sqlstring = "select fieldvalue1 from parameter2 where Ucase(fieldname1)='" & UCase(mfieldname) & "'"
        updatestring = "delete * from parameter2  where Ucase(fieldname1)='" & UCase(mfieldname) & "'"
        ' Deleting before inserting keeps at most one row for this name, so the lookup in
        ' mpReturnParameterValue finds a single value. Ucase on both sides makes the match ignore
        ' the case the name was stored in.
        db.Execute(updatestring)
        If mTempCheckValue = 1 Then
            db.Execute("insert into parameter2(fieldname1,fieldvalue1) values('" & UCase(mfieldname) & "',1)")
            chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Each button writes its own code into Text1 (10 here, 0 for Command2, 20 for Command3) and
    ''' then hides the form. Hiding keeps the form object and Text1 alive after the dialog
    ''' disappears.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        Text1.Text = 10
        Me.Hide()

    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Escape on any of the three buttons sends focus back to the grid instead of triggering
        ' the button.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
            Exit Sub
        End If


    End Sub

    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Highlights the focused button with one colour, while Leave restores another. Text20 and
        ' Picture3 are hidden so the cell editor does not stay drawn over the grid while a button
        ' has focus.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
        Text20.Visible = False
        Picture3.Visible = False
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Text1.Text = 0
        Me.Hide()

    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
        Text20.Visible = False
        Picture3.Visible = False
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Text1.Text = 20
        Me.Hide()

    End Sub

    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
        Text20.Visible = False
        Picture3.Visible = False
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
    End Sub

    ''' <summary>
    ''' Only ever turns the box on: when the stored value is not 1, the designer's default state is
    ''' left as it is. Checking the box here raises CheckStateChanged, which deletes and re-inserts
    ''' the same parameter row.
    ''' </summary>
    Private Sub Sk_FrmAdjustBill_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim mymustset As Integer
        Dim myfieldname As String = "SHOWPREVADJJOURNAL"
        ' mpReturnParameterValue returns a string built by Str, for example " 1" with a leading
        ' space. With Option Strict Off this string converts back to the integer 1 for the
        ' comparison.
        mymustset = mpReturnParameterValue(myfieldname)
        If mymustset = 1 Then
            chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    Private Sub Label4_Change() Handles Label4.TextChanged
        On Error Resume Next
        ' Recomputed whenever either label changes. Val reads each formatted label, so Label7
        ' "1500.00" and Label4 "400.50" give Label8 "1099.50".
        Label8.Text = Format(Val(Label7.Text) - Val(Label4.Text), "########0.00")
    End Sub

    Private Sub Label7_Change() Handles Label7.TextChanged
        On Error Resume Next
        Label8.Text = Format(Val(Label7.Text) - Val(Label4.Text), "########0.00")

    End Sub

    ''' <summary>
    ''' Entering column 6 repositions the editor over the cell. The info labels are rebuilt only
    ''' when the row differs from the one cached in Picture3.Tag. The previous-adjustment grid is
    ''' refreshed for the current row on every cell entry.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next

        Dim Myrow As Integer
        Dim Mysales As String = String.Empty
        Dim Myremarks As String = String.Empty
        Dim MyInvDate As String = String.Empty
        Dim MyInvNo As String = String.Empty

        If MSHFlexGrid1.Col = 6 Then
            SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
        End If

        ' Picture3.Tag holds the last row whose details were shown, and Val turns it back into a
        ' number. Moving between columns in the same row skips the rebuild.
        If MSHFlexGrid1.Row <> Val(Picture3.Tag) Then
            Myrow = MSHFlexGrid1.Row
            MyInvNo = ""
            MyInvDate = ""
            Myremarks = ""

            Label9.Text = ""
            Mysales = ""

            Label11.Text = ""

            ' Columns 12 to 15 supply the invoice number, invoice date, remarks and salesperson
            ' shown under the grid. Blank values are left out of the labels.
            MyInvNo = MSHFlexGrid1.get_TextMatrix(Myrow, 12)
            MyInvDate = MSHFlexGrid1.get_TextMatrix(Myrow, 13)
            Myremarks = MSHFlexGrid1.get_TextMatrix(Myrow, 14)
            Mysales = MSHFlexGrid1.get_TextMatrix(Myrow, 15)

            If LTrim(RTrim(MyInvNo)) <> "" Then
                Label9.Text = Label9.Text & "INV NO: " & MyInvNo & "  "
            End If

            If LTrim(RTrim(MyInvDate)) <> "" Then
                ' CDate parses the stored date and the label shows it as dd/MM/yy. If parsing
                ' fails, On Error Resume Next skips just this statement and the date is omitted.
                Label9.Text = Label9.Text & "INV DATE: " & Format(CDate(MyInvDate), "dd/MM/yy") & "  "
            End If

            If LTrim(RTrim(Myremarks)) <> "" Then
                Label9.Text = Label9.Text & "REMARKS: " & Myremarks
            End If

            If LTrim(RTrim(Mysales)) <> "" Then
                Label11.Text = Label11.Text & "SALESPERSON: " & Mysales
            End If

            Picture3.Tag = MSHFlexGrid1.Row

        End If
        pmsShowPrevAdjustment_OLE(Me, MSHFlexGrid1, MSHFlexGrid1.Row, grdPrevAdjDetail, db)
    End Sub

    ''' <summary>
    ''' Does the same work as EnterCell, so the labels and grdPrevAdjDetail are filled when focus
    ''' reaches the grid without any cell change.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next

        Dim Myrow As Integer
        Dim Mysales As String = String.Empty
        Dim Myremarks As String = String.Empty
        Dim MyInvDate As String = String.Empty
        Dim MyInvNo As String = String.Empty

        If MSHFlexGrid1.Col = 6 Then
            SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
        End If

        If MSHFlexGrid1.Row <> Val(Picture3.Tag) Then
            Myrow = MSHFlexGrid1.Row
            MyInvNo = ""
            MyInvDate = ""
            Myremarks = ""

            Label9.Text = ""
            Mysales = ""

            Label11.Text = ""

            MyInvNo = MSHFlexGrid1.get_TextMatrix(Myrow, 12)
            MyInvDate = MSHFlexGrid1.get_TextMatrix(Myrow, 13)
            Myremarks = MSHFlexGrid1.get_TextMatrix(Myrow, 14)
            Mysales = MSHFlexGrid1.get_TextMatrix(Myrow, 15)

            If LTrim(RTrim(MyInvNo)) <> "" Then
                Label9.Text = Label9.Text & "INV NO: " & MyInvNo & "  "
            End If

            If LTrim(RTrim(MyInvDate)) <> "" Then
                Label9.Text = Label9.Text & "INV DATE: " & Format(CDate(MyInvDate), "dd/MM/yy") & "  "
            End If

            If LTrim(RTrim(Myremarks)) <> "" Then
                Label9.Text = Label9.Text & "REMARKS: " & Myremarks
            End If

            If LTrim(RTrim(Mysales)) <> "" Then
                Label11.Text = Label11.Text & "SALESPERSON: " & Mysales
            End If

            Picture3.Tag = MSHFlexGrid1.Row

        End If
        pmsShowPrevAdjustment_OLE(Me, MSHFlexGrid1, MSHFlexGrid1.Row, grdPrevAdjDetail, db)
    End Sub

    ''' <summary>
    ''' Looks up fieldvalue1 for a parameter name, ignoring case. It returns Str of the value, so no
    ''' matching row gives " 0". Single quotes in the name are doubled so they cannot end the SQL
    ''' string literal. This function has no error handler, so a failure here goes to the caller.
    ''' </summary>
    Function mpReturnParameterValue(ByRef fieldname1 As String) As String
        Dim rsParameter As Recordset
        Dim sqlstring As String = String.Empty
        Dim mValue As Integer
        sqlstring = "select fieldvalue1 from parameter2 where Ucase(fieldname1)='" & Replace(UCase(fieldname1), "'", "''") & "'"
        rsParameter = db.OpenRecordset(sqlstring, RecordsetTypeEnum.dbOpenDynaset)
        ' RecordCount is used only to test for an empty result. Only the first matching row's
        ' value is read.
        mValue = rsParameter.RecordCount
        If mValue > 0 Then
            mValue = 0
            mValue = rsParameter.Fields("fieldvalue1").Value
        Else
            mValue = 0
        End If
        rsParameter.Close()
        mpReturnParameterValue = Str(mValue)
    End Function

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        'to handle escape key

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim KeyAscii As Short = eventArgs.keyAscii
        ' Enter (13) on a column 6 cell opens the Text20 editor over it.
        If KeyAscii = 13 Then
            If MSHFlexGrid1.Col = 6 Then
                SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the info labels when the row changes but, unlike EnterCell and Enter, does not
    ''' refresh grdPrevAdjDetail.
    ''' </summary>
    Private Sub MSHFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.RowColChange
        On Error Resume Next

        Dim Myrow As Integer
        Dim Mysales As String = String.Empty
        Dim Myremarks As String = String.Empty
        Dim MyInvDate As String = String.Empty
        Dim MyInvNo As String = String.Empty

        If MSHFlexGrid1.Row <> Val(CStr(Picture3.Tag)) Then
            Myrow = MSHFlexGrid1.Row
            MyInvNo = ""
            MyInvDate = ""
            Myremarks = ""

            Label9.Text = ""
            Mysales = ""

            Label11.Text = ""

            MyInvNo = MSHFlexGrid1.get_TextMatrix(Myrow, 12)
            MyInvDate = MSHFlexGrid1.get_TextMatrix(Myrow, 13)
            Myremarks = MSHFlexGrid1.get_TextMatrix(Myrow, 14)
            Mysales = MSHFlexGrid1.get_TextMatrix(Myrow, 15)

            If LTrim(RTrim(MyInvNo)) <> "" Then
                Label9.Text = Label9.Text & "INV NO: " & MyInvNo & "  "
            End If

            If LTrim(RTrim(MyInvDate)) <> "" Then
                Label9.Text = Label9.Text & "INV DATE: " & Format(CDate(MyInvDate), "dd/MM/yy") & "  "
            End If

            If LTrim(RTrim(Myremarks)) <> "" Then
                Label9.Text = Label9.Text & "REMARKS: " & Myremarks
            End If

            If LTrim(RTrim(Mysales)) <> "" Then
                Label11.Text = Label11.Text & "SALESPERSON: " & Mysales
            End If

            Picture3.Tag = MSHFlexGrid1.Row

        End If
    End Sub

    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
        On Error Resume Next

        ' The editor is hidden on scroll. It reappears only when SK_SetcursorBillDues_040410 is
        ' called again.
        Text20.Visible = False
        Picture3.Visible = False

    End Sub

    ''' <summary>
    ''' Every keystroke in column 6 is written back to the grid cell as a two-decimal value, for
    ''' example "12.5" becomes "12.50". Label4 is then re-totalled, and its TextChanged handler
    ''' updates Label8 in turn.
    ''' </summary>
    Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
        On Error Resume Next

        If MSHFlexGrid1.Col = 6 Then
            MSHFlexGrid1.Text = Format(Val(Text20.Text), "########0.00")
        End If
        With Label4
            .Text = Format(Val(Sk_TotalAdjAmt(MSHFlexGrid1)), "########0.00")
        End With
    End Sub

    Private Sub Text20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick

        Dim MyAdjType As String = String.Empty

        ' Only column 7 offers a pick list: a fixed set of payment modes, with the choice written
        ' back into Text20.
        If MSHFlexGrid1.Col = 7 Then
            MyAdjType = "CASH,CHEQUE,DRAFT,ECS"
            Call Sk_SelectionwindowTx(Text20, MyAdjType, "MOP LIST", Text20)
        End If
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next

        ' Grid TabStop is off while editing so Tab does not jump back into the grid. Text20_Leave
        ' turns it back on.
        Text20.SelectAll()
        MSHFlexGrid1.TabStop = False
    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim Myrow As Integer
        Dim Mysales As String = String.Empty
        Dim Myremarks As String = String.Empty
        Dim MyInvDate As String = String.Empty
        Dim MyInvNo As String = String.Empty
        Dim MYAmt As String = String.Empty

        ' Up (38), Down (40), Escape (27), Left (37) and Right (39) first validate the typed
        ' amount. On a failure the amount is clamped, focus stays in the editor, and the key does
        ' nothing else.
        If KeyCode = 38 Or KeyCode = 40 Or KeyCode = 27 Or KeyCode = 37 Or KeyCode = 39 Then
            Myrow = MSHFlexGrid1.Row
            ' The check against column 4 applies only in column 6. For example, a column 4 value
            ' of 500 and an entry of 650 show the message and reset the text to "500.00". That
            ' reset, through TextChanged, also writes 500.00 into the cell.
            If (MSHFlexGrid1.Col = 6 And Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4))) Then
                MsgBox("Amount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00"), MsgBoxStyle.Information)
                Text20.Text = Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00")
                Text20.Focus()
            ElseIf (Sk_InValidAdjAmt(MSHFlexGrid1, Val(Text20.Text), MYAmt)) Then
                MsgBox("Amount Cannot Be More Than " & Format(Val(MYAmt), "########0.00"), MsgBoxStyle.Information)
                Text20.Text = Format(Val(MYAmt), "########0.00")
                Text20.Focus()
            Else
                If KeyCode = 38 Then
                    ' Never moves above row 1. Down is likewise limited to the last row, Rows - 1.
                    If MSHFlexGrid1.Row > 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                        SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
                    End If


                    ' This rebuild fills Label9 only. Label11 is not touched on this path.
                    If MSHFlexGrid1.Row <> Val(CStr(Picture3.Tag)) Then
                        Myrow = MSHFlexGrid1.Row
                        MyInvNo = ""
                        MyInvDate = ""
                        Myremarks = ""

                        Label9.Text = ""

                        MyInvNo = MSHFlexGrid1.get_TextMatrix(Myrow, 12)
                        MyInvDate = MSHFlexGrid1.get_TextMatrix(Myrow, 13)
                        Myremarks = MSHFlexGrid1.get_TextMatrix(Myrow, 14)

                        If LTrim(RTrim(MyInvNo)) <> "" Then
                            Label9.Text = Label9.Text & "INV NO: " & MyInvNo & "  "
                        End If

                        If LTrim(RTrim(MyInvDate)) <> "" Then
                            Label9.Text = Label9.Text & "INV DATE: " & Format(CDate(MyInvDate), "dd/MM/yy") & "  "
                        End If

                        If LTrim(RTrim(Myremarks)) <> "" Then
                            Label9.Text = Label9.Text & "REMARKS: " & Myremarks
                        End If


                        Picture3.Tag = MSHFlexGrid1.Row

                    End If
                ElseIf KeyCode = 40 Then
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
                    End If

                    If MSHFlexGrid1.Row <> Val(CStr(Picture3.Tag)) Then
                        Myrow = MSHFlexGrid1.Row
                        MyInvNo = ""
                        MyInvDate = ""
                        Myremarks = ""

                        Label9.Text = ""

                        MyInvNo = MSHFlexGrid1.get_TextMatrix(Myrow, 12)
                        MyInvDate = MSHFlexGrid1.get_TextMatrix(Myrow, 13)
                        Myremarks = MSHFlexGrid1.get_TextMatrix(Myrow, 14)

                        If LTrim(RTrim(MyInvNo)) <> "" Then
                            Label9.Text = Label9.Text & "INV NO: " & MyInvNo & "  "
                        End If

                        If LTrim(RTrim(MyInvDate)) <> "" Then
                            Label9.Text = Label9.Text & "INV DATE: " & Format(CDate(MyInvDate), "dd/MM/yy") & "  "
                        End If

                        If LTrim(RTrim(Myremarks)) <> "" Then
                            Label9.Text = Label9.Text & "REMARKS: " & Myremarks
                        End If

                        Picture3.Tag = MSHFlexGrid1.Row

                    End If

                ElseIf KeyCode = 37 Then

                    ' Left moves only from column 6 to column 5. It hides the editor and hands
                    ' focus back to the grid, which ends editing.
                    If MSHFlexGrid1.Col = 6 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                        Text20.Visible = False
                        Picture3.Visible = False
                        MSHFlexGrid1.Focus()
                        Exit Sub
                    End If

                ElseIf KeyCode = 39 Then
                    ' Right moves only from column 5 to column 6 and reopens the editor there.
                    If MSHFlexGrid1.Col = 5 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
                    End If
                ElseIf KeyCode = 27 Then
                    ' Escape closes the editor and moves to Command1 without changing the cell.
                    Picture3.Visible = False
                    Text20.Visible = False
                    Command1.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Dim Myrow As Integer
        Dim MYAmt As Double
        ' In column 5, each key goes through KeyValidate. In other columns, lowercase a to z are
        ' upper-cased, for example 'b' (98) becomes 'B' (66).
        If MSHFlexGrid1.Col = 5 Then
            KeyAscii = KeyValidate(KeyAscii)
        Else
            If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

        ' Enter in column 6 runs the same two checks as the arrow keys. When they pass, editing
        ' moves to column 6 of the next row, or on the last row closes the editor and focuses
        ' Command1.
        If KeyAscii = 13 Then
            If MSHFlexGrid1.Col = 6 Then
                Myrow = MSHFlexGrid1.Row
                If Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)) Then
                    MsgBox("Amount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00"), MsgBoxStyle.Information)
                    Text20.Text = Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00")
                    Text20.Focus()
                ElseIf (Sk_InValidAdjAmt(MSHFlexGrid1, Val(Text20.Text), MYAmt)) Then
                    MsgBox("Amount Cannot Be More Than " & Format(Val(MYAmt), "########0.00"), MsgBoxStyle.Information)
                    Text20.Text = Format(Val(MYAmt), "########0.00")
                    Text20.Focus()
                Else
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        MSHFlexGrid1.Col = 6
                        SK_SetcursorBillDues_040410(MSHFlexGrid1, Text20, Picture3)
                    Else
                        Picture3.Visible = False
                        Text20.Visible = False
                        Command1.Focus()
                    End If
                End If
            End If
        End If
        ' The possibly changed character is passed back to the control. A KeyAscii of 0, as
        ' KeyValidate may return, marks the key handled so nothing is typed.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        MSHFlexGrid1.TabStop = True
    End Sub

    ''' <summary>
    ''' Runs both amount checks whatever the column. Setting Cancel keeps focus in Text20 until the
    ''' amount is within limits. The value read from eventArgs is written back unchanged when both
    ''' checks pass.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim MYAmt As Double
        Dim Myrow As Integer
        Myrow = MSHFlexGrid1.Row
        If Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)) Then
            MsgBox("Amount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00"), MsgBoxStyle.Information)
            Text20.Text = Format(Val(MSHFlexGrid1.get_TextMatrix(Myrow, 4)), "########0.00")
            Text20.Focus()
            Cancel = True
        ElseIf (Sk_InValidAdjAmt(MSHFlexGrid1, Val(Text20.Text), MYAmt)) Then
            MsgBox("Amount Cannot Be More Than " & Format(Val(MYAmt), "########0.00"), MsgBoxStyle.Information)
            Text20.Text = Format(Val(MYAmt), "########0.00")
            Text20.Focus()
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

End Class
