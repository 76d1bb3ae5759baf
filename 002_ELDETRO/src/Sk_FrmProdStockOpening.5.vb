' Handles keyboard, mouse and focus events for a form built around the grid MSHFlexGrid1, whose
' edit behaviour depends on three radio buttons: RdbProductModification, RdbAllowModification and
' RdbProductWithStock. Pressing Enter on a grid cell passes it to one of two shared cursor-edit
' helpers, with Text21, MaskEdBox2 or Picture2 as the editor. Other keys build an upper-case
' string in Label12 that is sent to SK_Resetgridtext, and SelChange clears that string. When
' asProjectType is "PMSR", edits to Text10 recompute Text16 through Sk_GetProdStockOpNetRate, and
' edits to Text2 reload batch details. Command5's caption acts as the mode for Picture1's
' double-click, which either browses for an image or clears it.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Class Sk_FrmProdStockOpening
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Cleared whenever Picture1's double-click runs in the "REMOVE" mode.
	''' </summary>
	Public WithEvents Text53 As System.Windows.Forms.TextBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	''' <summary>
	''' While checked, changes to Text10 leave Text16 alone under the PMSR project type.
	''' </summary>
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Text24 As System.Windows.Forms.TextBox
	Public WithEvents Text23 As System.Windows.Forms.TextBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text19 As System.Windows.Forms.TextBox
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Grid key handler: Enter opens an editor for the current cell if the radio-button mode allows
    ''' it, Escape does nothing, and Backspace and all other keys edit the text held in Label12.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim keyascii As Short = eventArgs.keyAscii
        ' H1 resumes at the next statement, so a failing step is skipped. For example, CInt on a
        ' blank cell leaves le unchanged and the handler carries on.
        On Error GoTo H1
        Dim i, le, rno As Integer
        Dim bno As String = String.Empty
        Select Case keyascii
            Case System.Windows.Forms.Keys.Enter
                If (RdbProductModification.Checked = True) Then
                    If (RdbAllowModification.Checked = True) Then

                        ' In product-modification mode with modification allowed, only these
                        ' columns open an editor. Columns 13 to 15, 29, 30, 32 and anything from
                        ' 35 up exit without editing.
                        If MSHFlexGrid1.Col = 0 Or MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 2 Or MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 8 Or MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 16 Or MSHFlexGrid1.Col = 17 Or MSHFlexGrid1.Col = 18 Or MSHFlexGrid1.Col = 19 Or MSHFlexGrid1.Col = 20 Or MSHFlexGrid1.Col = 21 Or MSHFlexGrid1.Col = 22 Or MSHFlexGrid1.Col = 23 Or MSHFlexGrid1.Col = 24 Or MSHFlexGrid1.Col = 25 Or MSHFlexGrid1.Col = 26 Or MSHFlexGrid1.Col = 27 Or MSHFlexGrid1.Col = 28 Or MSHFlexGrid1.Col = 31 Or MSHFlexGrid1.Col = 33 Or MSHFlexGrid1.Col = 34 Then
                            rno = Me.MSHFlexGrid1.Row
                            le = CInt(MSHFlexGrid1.TextMatrix(rno, 13))
                            RK_SetcursorForProdEdit(MSHFlexGrid1, Text21, Picture2)
                        Else
                            Exit Sub
                        End If
                    End If
                Else
                    ' Outside product-modification mode, Enter opens an editor only when
                    ' RdbAllowModification is checked. Otherwise the key falls through and nothing
                    ' happens.
                    If RdbAllowModification.Checked = True Then
                        If RdbProductWithStock.Checked = True Then

                            ' With RdbProductWithStock checked, the editable columns are 6 to 12,
                            ' 31 to 34 and 36 to 46. Every other column exits.
                            If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 8 Or MSHFlexGrid1.Col = 9 _
                            Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 31 _
                            Or MSHFlexGrid1.Col = 32 Or MSHFlexGrid1.Col = 33 Or MSHFlexGrid1.Col = 34 Or MSHFlexGrid1.Col = 36 _
                            Or MSHFlexGrid1.Col = 37 Or MSHFlexGrid1.Col = 38 Or MSHFlexGrid1.Col = 39 Or MSHFlexGrid1.Col = 40 _
                            Or MSHFlexGrid1.Col = 41 Or MSHFlexGrid1.Col = 42 Or MSHFlexGrid1.Col = 43 Or MSHFlexGrid1.Col = 44 _
                            Or MSHFlexGrid1.Col = 45 Or MSHFlexGrid1.Col = 46 Then

                                SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, Text21, Picture2, Text13, Text14)
                            Else
                                Exit Sub
                            End If
                        Else
                            ' Without stock, column 2 is edited through MaskEdBox2, and every
                            ' other column except column 1 is edited through Text21.
                            If MSHFlexGrid1.Col = 2 Then
                                SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, MaskEdBox2, Picture2, Text13, Text14)
                                Exit Sub
                            ElseIf MSHFlexGrid1.Col = 1 Then
                                ' Column 1 is checked with FindBatch, using the key in column 15
                                ' and the cell's batch text. If FindBatch returns 3, the message
                                ' appears and focus goes back to the grid. If it returns 0, the
                                ' Text21 editor opens.
                                rno = Me.MSHFlexGrid1.Row
                                le = CInt(MSHFlexGrid1.TextMatrix(rno, 15))
                                bno = CStr(MSHFlexGrid1.TextMatrix(rno, 1))
                                i = FindBatch(le, bno)
                                If i > 0 Then
                                    MsgBox("Cannot Modify The Batch No")
                                    MSHFlexGrid1.Focus()

                                Else
                                    SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, Text21, Picture2, Text13, Text14)
                                End If
                                Exit Sub
                            Else
                                SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, Text21, Picture2, Text13, Text14)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

            Case System.Windows.Forms.Keys.Escape
                Exit Sub
            ' Removes the last character of the trimmed Label12 text. For example, "ABC" gives i =
            ' 3 and le = 2, leaving "AB", which is then sent to SK_Resetgridtext. An empty label
            ' is left as it is.
            Case System.Windows.Forms.Keys.Back
                i = Me.Label12.Text.Trim.Length
                If i > 0 Then
                    le = i - 1
                    Me.Label12.Text = VB.Left(Trim(Label12.Text), le)
                    Me.Label12.Text = Me.Label12.Text.ToUpper
                    SK_Resetgridtext(MSHFlexGrid1, Me.Label12.Text, 0, 0)
                End If
            ' Appends the key and upper-cases the result, so "AB" followed by 'c' becomes "ABC".
            ' The text keeps growing until SelChange clears Label12.
            Case Else
                Me.Label12.Text = Me.Label12.Text & Chr(keyascii)
                Me.Label12.Text = Me.Label12.Text.ToUpper
                SK_Resetgridtext(MSHFlexGrid1, Me.Label12.Text, 0, 0)
        End Select

        Exit Sub
H1:
        Resume Next
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next

        ' Row 0 is never recoloured.
        If MSHFlexGrid1.Row > 0 Then

            ' Restores the cell background that SelChange replaced with &HFF00, so only the cell
            ' being worked on keeps that colour.
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

        End If

    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next

        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

        End If
    End Sub
    ''' <summary>
    ''' Column 36 pictures are redrawn on scroll only in product-modification mode, and
    ''' DisplayCheckBoxInProductModify does nothing unless the current column is 36.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
        On Error Resume Next
        If RdbProductModification.Checked = True Then
            DisplayCheckBoxInProductModify()
        End If
    End Sub

    ''' <summary>
    ''' Places one of two images in column 36, chosen by the column 32 value: Image2 when Val gives
    ''' 1, PictureBox1 otherwise. With enterCell it handles only the current row. Without it, it
    ''' handles a band of rows around the current one.
    ''' </summary>
    Private Sub DisplayCheckBoxInProductModify(Optional enterCell As Boolean = False)

        Dim ik As Long
        Dim begRow, endRow As Long


        If MSHFlexGrid1.Col = 36 Then

            Dim aRow As Long
            aRow = MSHFlexGrid1.Row
            ' Chooses the row band. With the current row at 50, rows 48 to 72 are handled. With
            ' the current row at 20 or below, rows 1 to 40 are handled. Rows past the grid's end
            ' raise an exception, which this method does not catch itself.
            If aRow > 20 Then
                begRow = aRow - 2
                endRow = aRow + 22
            Else

                begRow = 1
                endRow = 40
            End If
            MSHFlexGrid1.Col = 36
            ' The enterCell path updates only the current row and returns before the band loop.
            If (enterCell) Then
                If Val(MSHFlexGrid1.TextMatrix(aRow, 32).ToString) = 1 Then

                    MSHFlexGrid1.Row = aRow

                    MSHFlexGrid1.CellPictureAlignment = 3

                    ' A picture is set only on an empty cell, so a cell that already has one keeps
                    ' it even if column 32 has changed since.
                    If MSHFlexGrid1.CellPicture Is Nothing Then

                        MSHFlexGrid1.CellPicture = Image2.Image
                    End If

                Else

                    MSHFlexGrid1.Row = aRow

                    MSHFlexGrid1.CellPictureAlignment = 3
                    If MSHFlexGrid1.CellPicture Is Nothing Then


                        MSHFlexGrid1.CellPicture = PictureBox1.Image
                    End If
                End If

                Exit Sub

            End If


            ' Setting Row inside the loop moves the grid's current row, so afterwards the current
            ' row is the last one handled, not the row the user was on.
            For ik = begRow To endRow

                If Val(MSHFlexGrid1.TextMatrix(ik, 32).ToString) = 1 Then

                    MSHFlexGrid1.Row = ik

                    MSHFlexGrid1.CellPictureAlignment = 3

                    If MSHFlexGrid1.CellPicture Is Nothing Then

                        MSHFlexGrid1.CellPicture = Image2.Image
                    End If

                Else
                    MSHFlexGrid1.Row = ik

                    MSHFlexGrid1.CellPictureAlignment = 3
                    If MSHFlexGrid1.CellPicture Is Nothing Then


                        MSHFlexGrid1.CellPicture = PictureBox1.Image

                    End If
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Highlights the newly selected cell and clears the Label12 text, so typed text starts again
    ''' with each selection.
    ''' </summary>
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Label12.Text = ""
    End Sub
    ''' <summary>
    ''' Sets Command5's caption, which Picture1_DoubleClick reads as its mode: "BROWSER" when Val of
    ''' the background image is 0, "REMOVE" otherwise.
    ''' </summary>
    Private Sub Picture1_Change()
        On Error Resume Next
        Dim qch, qry As String
        qch = "BROWSER"
        qry = "REMOVE"

        If Val(Picture1.BackgroundImage) = 0 Then
            Command5.Text = qch
        Else
            Command5.Text = qry
        End If
    End Sub
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        On Error Resume Next
        Dim qch, qry As String
        qch = "BROWSER"
        qry = "REMOVE"
        ' In "BROWSER" mode, rKidWiseImageBrowsep loads into Image1. In "REMOVE" mode, Picture1
        ' and Image1 are emptied and Text53 is cleared. Any other caption does nothing.
        If (Command5.Text = qch) Then
            rKidWiseImageBrowsep(Image1, Me, Nothing)
        ElseIf (Command5.Text = qry) Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image1.Image = Nothing

            If Val(Picture1.BackgroundImage) = 0 Then
                Text53.Text = ""
            End If
            If Val(Image1.Image) = 0 Then
                Text53.Text = ""
            End If

        End If
    End Sub
    Private Sub Text1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.DoubleClick
        On Error Resume Next
        ' Opens the product selection helper with Text1, Text11, Text2 and the shared connection
        ' G_Con.
        Sk_ProdSelectionWindowUnv_Optional(Nothing, Text1, Text11, G_Con, Text2, 1)
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next

        Text1.SelectAll()
        ' NewProductNameFromMasterCalling is used once: it is copied into Text1 if it is non-empty
        ' and then reset, so later entries into Text1 keep what the user typed.
        If NewProductNameFromMasterCalling <> "" Then
            Text1.Text = NewProductNameFromMasterCalling
        End If
        NewProductNameFromMasterCalling = ""
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves the modifier bits. Ctrl+A gives &H20041, which
        ' divides to 2, so Shift And 2 is true. This tests the Control key, despite the name
        ' shiftkey.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim shiftkey As Object
        shiftkey = (Shift And 2) > 0

        If (KeyCode = System.Windows.Forms.Keys.A) Then
            If shiftkey Then
                If (Me.MSHFlexGrid1.Rows > 1) Then
                End If
            End If
        End If
        ' Passes the key to the shared Keyb routine, which every text box here also calls from
        ' KeyDown.
        DateFormatDll.Module1.Keyb(eventArgs)
        If KeyCode = 27 Then
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        If KeyAscii = 13 Then
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next

        ' Only the PMSR project type recomputes the rate, and a checked Check2 stops the
        ' recalculation.
        If asProjectType() = "PMSR" Then
            If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Else
                Exit Sub
            End If
            ' Rebuilds Text16 from the form's text fields, always passing "0" as the second
            ' argument.
            Text16.Text = CStr(Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, _
            Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, _
            Text5.Text, Text19.Text, Text23.Text, Text24.Text))
        End If

    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' KeyAscii was read before KeyF ran, so the final KeyChar is KeyValidate applied to the
        ' original key, replacing whatever KeyF set.
        DateFormatDll.Module1.KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        If asProjectType() = "PMSR" Then
            If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Text16.Text = CStr(Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, _
                Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, _
                Text5.Text, Text19.Text, Text23.Text, Text24.Text))
            End If
        End If
        ' Formats to at least one integer digit and two decimals, so "12.5" becomes "12.50" and
        ' blank text becomes "0.00". Assigning the text raises TextChanged again, so under PMSR
        ' the rate is recomputed from the formatted value.
        Text10.Text = VB.Format(Val(Text10.Text), "########0.00")
    End Sub
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next

        Text16.SelectAll()
    End Sub
    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        DateFormatDll.Module1.KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub
    Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        ' Same formatting as Text10, so non-numeric input becomes "0.00".
        Text16.Text = VB.Format(Val(Text16.Text), "########0.00")
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Each change to Text2 under PMSR reloads batch details through
        ' Sk_GetOpStockProductBatchDetail, passing the whole form.
        If asProjectType() = "PMSR" Then
            Sk_GetOpStockProductBatchDetail(Me)
        End If
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error GoTo DiaErr1
        Dim sql As String
        Text2.SelectAll()
        Dim q1 As New ADODB.Recordset
        Dim cdname As String = Text1.Text.Trim
        ' Val turns non-numeric or empty Text11 into 0, so the query always gets a number.
        Dim ptyno As Integer = Val(Text11.Text)
        If q1.State = 1 Then q1.Close()
        ' Sums the stock quantity for the product number taken from Text11, and the total is shown
        ' in LblCQty.
        sql = "select sum(quantity) as q1 from stock where pno1 = " + ptyno.ToString.Trim + ""
        ' A static cursor makes RecordCount available. The SUM query returns a single row even
        ' when no stock rows match.
        q1.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If q1.RecordCount > 0 Then
            ' When nothing matches, the sum is null and this assignment fails. DiaErr1 then
            ' resumes past it, so LblCQty keeps its previous value.
            LblCQty.Text = q1.Fields("q1").Value
        End If
        Exit Sub
DiaErr1:
        Resume Next
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Checks whether the typed key is a lower-case letter, codes 97 to 122, before passing the
        ' key on to KeyF.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar).ToString().ToUpper())
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

End Class
