' Handles keyboard, focus and validation for an entry form's product field (TextPrd), two numeric
' fields (Text8, Text9) and a rate-type field (Text3). The product number travels in Text70 and in
' TextPrd.AccessibleDescription: Text70_TextChanged copies it there and fills the unit and pack
' labels, and the TextPrd Leave and Validating handlers read it back to look up the Product table
' by pno1. Check8 and Check10 act as one-shot flags: the Enter handlers open a selection window
' only while their flag is unchecked, then check it, and other handlers clear them to re-arm the
' window. Each TextPrd handler opens its own Parameter recordset on G_Con and closes it before
' returning. Most handlers run under On Error Resume Next, so a failing statement is skipped and
' the rest still run.
Imports pmsCommonNet4v2.pms.pms
Imports pmsCommonNet4v2.pms
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports DateFormatDll

Partial Friend Class Form3109
    Inherits System.Windows.Forms.Form

    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Check9 As System.Windows.Forms.CheckBox
    Public WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' Read and reset only in TextPrd_KeyPress: while True, an Escape press just sets it back to
    ''' False instead of moving focus to Command2 or Command3.
    ''' </summary>
    Private DrpCm As Boolean

    ''' <summary>
    ''' Text70 holds the product number and is mirrored into TextPrd.AccessibleDescription, which
    ''' TextPrd_Leave and TextPrd_Validating read. This handler has no On Error Resume Next, so a
    ''' failing Open or Fill raises out of the event.
    ''' </summary>
    Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
        TextPrd.AccessibleDescription = Text70.Text

        Dim CnAdo As New OleDbConnection(pms.ADOStrcnn)
        CnAdo.Open()

        Dim dt As DataTable = New DataTable()
        Dim cnt As Integer = 0
        Dim adp As New OleDb.OleDbDataAdapter
        Dim sqlstring As String = String.Empty

        If Me.TextPrd.AccessibleDescription <> "" Then
            Me.Text70.Text = TextPrd.AccessibleDescription
        End If

        ' Val keeps only the leading number: "12" and "12abc" both query pno1=12, and an empty
        ' Text70 queries pno1=0.
        sqlstring = "select * from product where pno1=" & Val(Text70.Text)

        adp.SelectCommand = New OleDbCommand(sqlstring, CnAdo)
        adp.Fill(dt)
        cnt = dt.Rows.Count
        ' With no matching row the unit and pack labels keep whatever they showed before.
        If cnt > 0 Then
            lblUnitNo.Text = dt.Rows(0)("unit")
            ' Str puts a leading space before non-negative numbers, which the trims remove, so
            ' pack1 6 and pack2 10 display as "6 X 10".
            lblRelease.Text = LTrim(RTrim(Str(dt.Rows(0)("pack1").ToString()))) & " X " & LTrim(RTrim(Str(dt.Rows(0)("pack2").ToString())))
        End If
        adp.Dispose()
        CnAdo.Close()

    End Sub

    ''' <summary>
    ''' Highlights the whole value on entry so typing replaces it; Text8_Leave restores white.
    ''' </summary>
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        ' Keyb sees the key first; PageDown then runs Command1_Click as if the button had been
        ' pressed.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(eventSender, System.EventArgs.Empty)
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' KeyValidate receives the typed character's code, and whatever code it returns becomes
        ' the character the box receives.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        ' ReleaseCalTotal runs with the whole form on every exit from Text8, whether or not the
        ' value changed.
        Call ReleaseCalTotal(Me)
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        ' While the form is closing, validation is skipped so an invalid value cannot keep the
        ' form open.
        If (isFormClosing) Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        ' Blank passes, non-numeric text such as "abc" cancels, a negative such as "-3" cancels,
        ' and a non-negative number such as "5" is rewritten by DecimalUpto24 before focus leaves.
        If IsNumeric(Text8.Text) = False Then
            If Len(Text8.Text.Trim) > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text8.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text8.Text = DecimalUpto24(Text8)
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    ''' <summary>
    ''' Same entry behaviour as Text8, except that leaving Text9 triggers no recalculation.
    ''' </summary>
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(eventSender, System.EventArgs.Empty)

    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))


    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' Only non-numeric, non-blank text is rejected: unlike Text8 there is no closing bypass, no
    ''' negative check and no DecimalUpto24 rewrite, so "-2" passes unchanged.
    ''' </summary>
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next

        If IsNumeric(Text9.Text) = False Then
            If Len(Text9.Text.Trim) > 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    ''' <summary>
    ''' Double-click starts a fresh product pick: the text is cleared, the selection window opens,
    ''' and ReleaseGridAdd runs only when SK_Strvalidate accepts the chosen product against the
    ''' Product table.
    ''' </summary>
    Private Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim ValueTitle As Object
        Dim TitlePos, selectid As Integer
        Dim SqlStr As String = String.Empty
        Dim RsBoon As ADODB.Recordset = New ADODB.Recordset

        If RsBoon.State = 1 Then RsBoon.Close()
        SqlStr = "Select * from Parameter"
        RsBoon.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)


        TextPrd.Text = ""
        TitlePos = 1

        ' Reads prodselection from the first Parameter row; if the open or the read fails, On
        ' Error Resume Next skips this and selection still proceeds.
        selectid = RsBoon.Fields("prodselection").Value
        SA_ProductSelectionWindow_StockRelease(Me)
        ValueTitle = ProductShowPno1PNameFindTxt(TextPrd, False)
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)

        ' Checking Check8 keeps TextPrd_Enter from opening the selection window again on the next
        ' entry.
        Check8.CheckState = System.Windows.Forms.CheckState.Checked


        ValueTitle = vbNullString
        TitlePos = 0
        SqlStr = vbNullString
        If Not RsBoon Is Nothing Then
            RsBoon.Close()
        End If
        RsBoon = Nothing

    End Sub

    ''' <summary>
    ''' Each time focus enters TextPrd, the dependent fields Text13, Text21, Text43, Text23, Text8
    ''' and Text51 are cleared. The selection window opens automatically only once per arming of
    ''' Check8, and only when TextPrd is empty.
    ''' </summary>
    Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter

        On Error Resume Next
        Dim TitlePos, I As Integer
        Dim SqlStr, Str_TextPrd As String
        Dim RsBoon As ADODB.Recordset = New ADODB.Recordset

        Str_TextPrd = ""

        If Str_TextPrd <> "" Then
            TextPrd.Text = Str_TextPrd
        End If
        Str_TextPrd = ""


        If RsBoon.State = 1 Then RsBoon.Close()
        SqlStr = "Select * from Parameter"
        RsBoon.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        TextPrd.SelectAll()
        TextPrd.BackColor = System.Drawing.Color.Lime

        Text13.Text = ""
        Text21.Text = ""
        Text43.Text = ""
        Text23.Text = ""

        Text8.Text = ""
        Text51.Text = ""


        ' Check8 is checked before the selection window opens, so any re-entry into TextPrd while
        ' the window runs skips this block.
        If Check8.CheckState = System.Windows.Forms.CheckState.Unchecked Then

            Check8.CheckState = System.Windows.Forms.CheckState.Checked

            If Len(TextPrd.Text) = 0 Then

                SA_ProductSelectionWindow_StockRelease(Me)

                ' Both branches validate and add to the grid the same way; the unchecked branch
                ' also counts grid rows when Command2 reads "&Modify", and Check9 is then checked
                ' so later passes take the else branch.
                If Check9.CheckState = System.Windows.Forms.CheckState.Unchecked Then


                    If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)
                    If Command2.Text = "&Modify" Then
                        Dim k As Integer
                        Dim rsItem As Integer

                        rsItem = MSHFlexGrid2.Rows
                        With MSHFlexGrid2
                            k = 0
                            ' Row 0 is skipped, and k counts only rows whose first column has
                            ' text, so a grid of 5 rows with 3 filled data rows gives k = 3.
                            For I = 1 To MSHFlexGrid2.Rows - 1
                                If Len(.get_TextMatrix(I, 0)) > 0 Then
                                    k = k + 1
                                End If
                            Next I

                            If Val(k) > 0 Then
                            End If

                        End With
                    End If
                Else
                    If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)
                End If
                Check9.CheckState = System.Windows.Forms.CheckState.Checked

            End If
        End If

        TitlePos = 0
        I = 0
        SqlStr = vbNullString
        Str_TextPrd = vbNullString
        If Not RsBoon Is Nothing Then
            RsBoon.Close()
        End If
        RsBoon = Nothing

        Exit Sub
err1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next

        Dim ValueTitle As Object
        Dim TitlePos, selectid As Integer
        Dim SqlStr As String = String.Empty
        ' Keyb sees every key before the shortcut checks below.
        Call Keyb(eventArgs)

        ' F9 without Shift, or Ctrl+A, moves focus to ListGrid's first data cell (row 1, column
        ' 0), shows it in lime and brings the grid to the front.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift Then
            Me.ListGrid.Row = 1
            Me.ListGrid.Col = 0
            Me.ListGrid.CellBackColor = System.Drawing.Color.Lime
            Me.ListGrid.Focus()
            Me.ListGrid.BringToFront()
        End If

        If (eventArgs.Control = True) And (eventArgs.KeyCode = System.Windows.Forms.Keys.A) Then
            Me.ListGrid.Row = 1
            Me.ListGrid.Col = 0
            Me.ListGrid.CellBackColor = System.Drawing.Color.Lime
            Me.ListGrid.Focus()
            Me.ListGrid.BringToFront()
        End If

        Dim RsBoon As ADODB.Recordset = New ADODB.Recordset

        If RsBoon.State = 1 Then RsBoon.Close()
        SqlStr = "Select * from Parameter"
        RsBoon.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' Down arrow runs the same clear, select, validate and add sequence as a double-click, and
        ' then checks Check8 so the next entry does not reopen the window.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            TextPrd.Text = ""
            TitlePos = 1

            selectid = RsBoon.Fields("prodselection").Value



            SA_ProductSelectionWindow_StockRelease(Me)
            ValueTitle = ProductShowPno1PNameFindTxt(TextPrd, False)

            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)

            Check8.CheckState = System.Windows.Forms.CheckState.Checked


        End If

        ' ListGrid.Rows counts its header row, so Rows > 1 means at least one data row: Command2
        ' then gets focus, and an empty grid sends focus to Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If

        ValueTitle = vbNullString
        TitlePos = 0
        SqlStr = vbNullString
        If Not RsBoon Is Nothing Then
            RsBoon.Close()
        End If
        RsBoon = Nothing

    End Sub
    Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress

        On Error Resume Next
        Dim Value_Title As Object
        Dim TitlePos, selectid As Integer
        Dim SqlStr As String = String.Empty
        ' Lower-case letters become upper case as typed, so "q" enters as "Q"; digits and other
        ' characters are left alone.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Dim RsBoon As ADODB.Recordset = New ADODB.Recordset

        If RsBoon.State = 1 Then RsBoon.Close()
        SqlStr = "Select * from Parameter"
        RsBoon.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)


        ' Enter on a blank field opens the selection window first. Enter on typed text goes
        ' straight to lookup and validation, and ReleaseGridAdd runs only if SK_Strvalidate
        ' returns True.
        If Asc(eventArgs.KeyChar) = 13 Then
            If TextPrd.Text.Trim = "" Then
                TitlePos = 1

                selectid = RsBoon.Fields("prodselection").Value



                SA_ProductSelectionWindow_StockRelease(Me)
                Value_Title = ProductShowPno1PNameFindTxt(TextPrd, False)

                If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)

                Check8.CheckState = System.Windows.Forms.CheckState.Checked


            Else
                Value_Title = ProductShowPno1PNameFindTxt(TextPrd, False)
                If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = True Then Call ReleaseGridAdd(Me)
            End If

        End If

        ' Escape is also handled by TextPrd_KeyDown; when DrpCm is False both move focus to the
        ' same button.
        If Asc(eventArgs.KeyChar) = 27 Then
            If DrpCm = True Then
                DrpCm = False

            Else
                If ListGrid.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If


        Value_Title = vbNullString
        TitlePos = 0
        SqlStr = vbNullString
        If Not RsBoon Is Nothing Then
            RsBoon.Close()
        End If
        RsBoon = Nothing

    End Sub

    ''' <summary>
    ''' On exit the field and Label14 return to the same resting colour. Leave runs before
    ''' Validating, so when this handler clears an unaccepted product, TextPrd_Validating then sees
    ''' blank text and passes.
    ''' </summary>
    Private Sub TextPrd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave

        On Error Resume Next
        Dim RsPur, RsData As ADODB.Recordset
        Dim Cancel As Boolean
        Dim ValueTitle As Object
        Dim SqlStr As String = String.Empty
        Dim ValuePNo3 As String = String.Empty
        Dim PName As String = String.Empty
        Dim SqlstrTitle As String = String.Empty

        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        RsData = New ADODB.Recordset()
        RsPur = New ADODB.Recordset()


        If RsPur.State = 1 Then RsPur.Close()
        SqlstrTitle = "Select * from Parameter"
        RsPur.Open(SqlstrTitle, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        PName = TextPrd.Text
        ' A blank product name returns here, before the Product lookup and before the recordsets
        ' are closed.
        If PName = "" Then Exit Sub

        ValuePNo3 = TextPrd.AccessibleDescription

        If RsData.State = 1 Then RsData.Close()
        ' The product number comes from AccessibleDescription, set through Text70, not from the
        ' visible product name.
        SqlStr = "Select * from Product where pno1=" & Val(ValuePNo3) & ""
        RsData.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If Not RsData.EOF Then
            ' Text51 gets the same "pack1 X pack2" text that Text70_TextChanged puts in
            ' lblRelease.
            Text51.Text = RsData.Fields("pack1").Value.ToString.Trim & " X " & RsData.Fields("pack2").Value.ToString.Trim
        End If

        ValueTitle = ProductShowPno1PNameFindTxt(TextPrd, False)

        ' An unaccepted product clears both boxes. Clearing Text70 fires Text70_TextChanged, which
        ' blanks AccessibleDescription and queries pno1=0, and focus is sent back to TextPrd.
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = False Then
            Cancel = True
            TextPrd.Text = ""
            Text70.Text = ""
            TextPrd.Focus()
        End If


        Cancel = False
        ValueTitle = vbNullString
        SqlStr = vbNullString
        ValuePNo3 = vbNullString
        PName = vbNullString
        SqlstrTitle = vbNullString

        If Not RsData Is Nothing Then
            RsData.Close()
        End If
        RsData = Nothing

        If Not RsPur Is Nothing Then
            RsPur.Close()
        End If
        RsPur = Nothing
        Dim tmpCombo As Double

    End Sub
    ''' <summary>
    ''' Blank text passes. Non-blank text is refused, keeping focus in TextPrd, when no Product row
    ''' matches the stored number or when SK_Strvalidate rejects it; both checks run, so one entry
    ''' can fail both.
    ''' </summary>
    Private Sub TextPrd_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        Dim SqlstrData As String = String.Empty
        Dim Value1 As String = String.Empty
        Dim PName As String = String.Empty
        Dim ValuePNo3 As Object
        Dim SqlstrTitle As String = String.Empty

        If (isFormClosing) Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim RsData As ADODB.Recordset = New ADODB.Recordset
        Dim RsPur As ADODB.Recordset = New ADODB.Recordset

        If RsPur.State = 1 Then RsPur.Close()
        SqlstrTitle = "Select * from Parameter"
        RsPur.Open(SqlstrTitle, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' The find call runs before AccessibleDescription is read for the lookup below.
        ValuePNo3 = ProductShowPno1PNameFindTxt(TextPrd, False)

        PName = TextPrd.Text.Trim
        If PName <> "" Then

            Value1 = TextPrd.AccessibleDescription

            If (RsData.State = 1) Then RsData.Close()
            SqlstrData = "Select * from Product where pno1=" & Val(Value1) & ""
            RsData.Open(SqlstrData, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            If RsData.EOF Then
                ' The message appears only for a missing Product row; a rejection by
                ' SK_Strvalidate alone cancels silently.
                MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
                eventArgs.Cancel = True
            End If

            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(TextPrd, Text70, "PNo1", "PName", "Product", G_Con, "") = False Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel

        SqlstrData = vbNullString
        Value1 = vbNullString
        PName = vbNullString
        ValuePNo3 = vbNullString
        SqlstrTitle = vbNullString

        If Not RsData Is Nothing Then
            RsData.Close()
        End If
        RsData = Nothing

        If Not RsPur Is Nothing Then
            RsPur.Close()
        End If
        RsPur = Nothing

    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next

        ' Any edit to Text3 re-arms Check10, so the next entry into Text3 may open the rate-type
        ' list again.
        Check10.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next

        Dim CodeDesc As String = vbNullString


        ' Or evaluates both sides, so SK_Strvalidate is called even when Text3 is blank; the list
        ' opens when the field is blank or that check fails.
        If Text3.Text.Trim = "" Or (SK_Strvalidate(Text3, Text4, "", "", "", G_Con, "") = False) = True Then


            ' The rate-type list offers these seven comma-separated entries; the pick goes to
            ' Text3 and its companion Text4.
            CodeDesc = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"


            Sk_ModSelection.Sk_SelectionwindowTx(Me.Text3, CodeDesc, "RATE TYPE LIST", Me.Text4)

            SK_Strvalidate(Text3, Text4, "P_S", "", "", G_Con, "")
            TextPrd.Focus()
            ' Unchecking Check8 lets TextPrd_Enter open the product selection window once when
            ' focus lands on an empty TextPrd.
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked

        Else
            TextPrd.Focus()
            Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        CodeDesc = vbNullString

    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter

        On Error Resume Next

        Dim CodeDesc As String = vbNullString
        TextSelect(Text3)
        Text3.BackColor = System.Drawing.Color.Lime

        ' Check10 makes the automatic list a one-shot: it opens on the first entry after being
        ' re-armed, and not again until TextChanged or a non-Enter key press clears the flag.
        If Check10.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check10.CheckState = System.Windows.Forms.CheckState.Checked

            If Text3.Text.Trim = "" Then

                CodeDesc = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"


                Sk_ModSelection.Sk_SelectionwindowTx(Me.Text3, CodeDesc, "RATE TYPE LIST", Me.Text4)

                SK_Strvalidate(Text3, Text4, "P_S", "", "", G_Con, "")
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked

            Else
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        CodeDesc = vbNullString


    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape leaves Text3 for TextPrd only when it holds a value that SK_Strvalidate
            ' accepts; a blank field keeps focus in Text3.
            If Text3.Text.Trim = "" Or SK_Strvalidate(Text3, Text4, "", "", "", G_Con, "") = True Then
                If Text3.Text.Trim <> "" Then
                    TextPrd.Focus()
                Else

                    Me.Text3.Focus()

                End If
            End If
        End If
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress

        On Error Resume Next

        Dim CodeDesc As String = vbNullString
        ' Letters a to z (codes 97 to 122) become upper case, so "m" enters as "M".
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
        ' Digits 0 to 9 (codes 48 to 57) are replaced by Chr(0), so a typed "5" does not enter the
        ' box as 5.
        If Asc(eventArgs.KeyChar) <= 57 And Asc(eventArgs.KeyChar) >= 48 Then eventArgs.KeyChar = Chr(0)

        If Asc(eventArgs.KeyChar) = 13 Then
            If Text3.Text.Trim = "" Then

                CodeDesc = "PurchaseRate,NetRate,TradeRate,SaleRate,MSRRate,InstRate,MRP"


                Sk_ModSelection.Sk_SelectionwindowTx(Me.Text3, CodeDesc, "RATE TYPE LIST", Me.Text4)

                SK_Strvalidate(Text3, Text4, "P_S", "", "", G_Con, "")
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked


            Else
                TextPrd.Focus()
                Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
            ' Any key other than Enter keeps focus in Text3 and re-arms Check10 for the next
            ' entry.
            Me.Text3.Focus()
            Check10.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
        CodeDesc = vbNullString

    End Sub
End Class
