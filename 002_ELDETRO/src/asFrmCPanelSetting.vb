' Lets the user arrange the control-panel items kept in the cpaneldata table, using the flex grid
' dg, which has seven columns: name, caption, image, status tick, and hidden status value, image
' number and menu name. On load the grid is filled from cpaneldata through G_Con, then rebuilt
' through the DAO database db with status ticks included. The user reorders rows, edits captions
' in the overlay text box txtMover, picks images from the Image1 array and toggles status. Saving
' rewrites the whole table from the grid in row order. Every handler uses On Error Resume Next, so
' a failing step is skipped silently and the handler continues.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll
Partial Friend Class asFrmCPanelSetting
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Saving asks for confirmation first and then replaces the stored table, so nothing is written
    ''' unless the user answers Yes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        asSaveData()
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Moves the selected row one place up by swapping it with the row above, then keeps the
    ''' selection on the moved row.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim selRow As Integer
        selRow = dg.Row
        If selRow > 0 And selRow <= dg.Rows - 1 Then
            ' Row 0 is the header, so row 1 cannot move up; for row 1, selRow - 1 is 0 and nothing
            ' happens.
            If selRow - 1 > 0 Then
                dg.set_RowPosition(selRow, selRow - 1)
                dg.Row = selRow - 1
            End If
        End If
        selRow = Nothing
    End Sub
    ''' <summary>
    ''' Moves the selected row one place down, for example from row 3 to row 4 when the grid has at
    ''' least 5 rows.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim selRow As Integer
        selRow = dg.Row
        ' The last data row is Rows - 1, and the strict less-than test stops it from moving past
        ' the end.
        If selRow > 0 And selRow < dg.Rows - 1 Then
            dg.set_RowPosition(selRow, selRow + 1)
            dg.Row = selRow + 1
        End If
        selRow = Nothing
    End Sub
    ''' <summary>
    ''' Opens the add-menu panel only if it is hidden, and disables the grid so rows cannot change
    ''' while the panel is open.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        If asFrmAddMenu.Visible = False Then
            asFrmAddMenu.Visible = True
            dg.Enabled = False
            txtItemName.Text = ""
            txtMenuName.Text = ""
            txtItemName.Focus()
        End If
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        asAddUpdateMenu()
    End Sub
    ''' <summary>
    ''' Cancels the add-menu panel, clears both inputs and enables the grid again, which undoes what
    ''' Command5 set.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        txtItemName.Text = ""
        txtMenuName.Text = ""
        asFrmAddMenu.Visible = False
        dg.Enabled = True
        Command5.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the table structure from cpanelmaster. It keeps only the rows whose menu names are
    ''' in the fixed list below.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        Dim msg As String = String.Empty
        Dim PcpaneldataInCurrentDB As String = String.Empty
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim strSql As String = String.Empty
        Dim recCount As Integer
        msg = "Are you sure?" & vbCr & "If you click Yes then all your previous setting will be deleted " & vbCr & "and a new structure will be displayed to make it againg."
        ' These menu names are the same set that dg_DblClick blocks from image changes. Their rows
        ' are neither deleted nor reinserted here.
        PcpaneldataInCurrentDB = "'mnusaleent','mnupurent','mnuprdent','mnupartyent','mnuaccmoneyent','mnuvocmainent','mnuaccjouent','mnuaccountacc','mnuutlrptana', " & _
                                 " 'mnuutlrptanareportff','mnurptdailysalecomp','mnuutlmessrema','mnuutlcalc','mnuutlchange','mnuutlrepair','mnuutldbcopy','mnuservicedatamaint','mnupurexit'"
        If MsgBox(msg, vbQuestion + vbYesNo + vbDefaultButton2, "Reload Structure") = vbYes Then
            ' Deletes every stored item outside the fixed list, so settings the user made for
            ' those items are lost.
            G_Con.Execute("delete * from cpaneldata where menuname not in(" & PcpaneldataInCurrentDB & ")")
            strSql = "select * from cpanelmaster where menuname not in(" & PcpaneldataInCurrentDB & ") order by itempos"
            rs.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            recCount = rs.RecordCount
            If recCount > 0 Then
                While Not rs.EOF
                    ' Each master row is copied with its caption set to the item name in proper
                    ' case, image number 1 and status 0. Single quotes are doubled to keep the SQL
                    ' literals valid.
                    strSql = "Insert into cpaneldata(itempos,itemname,itemcaption,imageno,itemstatus,menuname) " & _
                             "values(" & rs.Fields("itempos").Value & ",'" & Replace(rs.Fields("itemname").Value & "", "'", "''") & "','" & Replace(StrConv(rs.Fields("itemname").Value, VbStrConv.ProperCase), "'", "''") & "'," & _
                             "1,0,'" & Replace(rs.Fields("menuname").Value & "", "'", "''") & "')"
                    G_Con.Execute(strSql)
                    rs.MoveNext()
                End While
                Dim f As Boolean = False
                ' The grid is refilled only when the master query returned rows. If it returned
                ' none, the grid keeps its old rows even though the table was already cut down.
                asPrepairCPanelGrid(f)
            End If
        End If
        msg = Nothing
        PcpaneldataInCurrentDB = Nothing
        rs = Nothing
        strSql = Nothing
        recCount = Nothing
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        asPrepairNewMenu(MDIForm1)
    End Sub
    ''' <summary>
    ''' Double-click acts on column 2 (choose image) or column 3 (toggle status). Clicks in other
    ''' columns do nothing.
    ''' </summary>
    Private Sub dg_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.DblClick
        On Error Resume Next
        Dim selRow As Integer
        Dim selCol As Integer
        Dim menunm As String = String.Empty
        selRow = dg.Row
        selCol = dg.Col
        If selCol = 2 Then
            menunm = dg.get_TextMatrix(selRow, 6)
            ' The menu name comes from the hidden column 6. Items in this fixed list keep their
            ' image.
            If menunm = "mnusaleent" Or menunm = "mnupurent" Or _
            menunm = "mnuprdent" Or menunm = "mnupartyent" Or _
            menunm = "mnuaccmoneyent" Or menunm = "mnuvocmainent" Or _
            menunm = "mnuaccjouent" Or menunm = "mnuaccountacc" Or _
            menunm = "mnuutlrptana" Or menunm = "mnuutlrptanareportff" Or _
            menunm = "mnurptdailysalecomp" Or menunm = "mnuutlmessrema" Or _
            menunm = "mnuutlcalc" Or menunm = "mnuutlchange" Or _
            menunm = "mnuutlrepair" Or menunm = "mnuutldbcopy" Or _
            menunm = "mnuservicedatamaint" Or menunm = "mnupurexit" Then
                MsgBox("You Can Not Change Image Of This Item.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The clicked row and column are kept in lblRow and lblCol, because asSetImage later
            ' reads them to find the cell to update.
            selRow = dg.Row
            selCol = 2
            dg.Row = selRow
            dg.Col = selCol
            lblCol.Text = selCol
            lblRow.Text = selRow
            frmImage.Left = TwipsToPixelsX(dg.CellLeft - PixelsToTwipsX(frmImage.Width) + 1200)
            ' Grid positions are in twips and form positions are in pixels, so the picker's left
            ' edge is worked out in twips, 1600 to the right of the grid's left edge, and then
            ' converted back to pixels.
            frmImage.Left = TwipsToPixelsX(PixelsToTwipsX(dg.Left) + 1600)
            lblImageCaption.Text = "Choose Image : " & dg.get_TextMatrix(selRow, 0)
            frmImage.Visible = True
        ElseIf selCol = 3 Then
            dg.Row = selRow
            dg.Col = selCol
            ' Hidden column 4 holds the status value. A 0 becomes 1 and shows the tick picture
            ' from imgList1; a 1 becomes 0 and clears the picture. asSaveData stores this value as
            ' itemstatus.
            If Val(dg.get_TextMatrix(selRow, 4)) = 0 Then
                dg.CellPicture = imgList1.Images(0)
                dg.CellPictureAlignment = 3
                dg.set_TextMatrix(selRow, 4, 1)
                dg.CellPictureAlignment = 3
            Else
                dg.CellPicture = Nothing
                dg.set_TextMatrix(selRow, 4, 0)
            End If
        End If
        selRow = Nothing
        menunm = Nothing
        selCol = Nothing
    End Sub
    ''' <summary>
    ''' Highlights the name and caption cells of the row being entered (bold, size 15), then
    ''' restores the column the user entered.
    ''' </summary>
    Private Sub dg_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.EnterCell
        On Error Resume Next
        Dim selRow, selCol As Integer
        selRow = dg.Row
        selCol = dg.Col
        dg.Col = selCol
        dg.Row = selRow
        dg.CellFontBold = True
        dg.CellFontSize = 15
        dg.Col = 0
        dg.CellFontBold = True
        dg.CellFontSize = 15
        dg.Col = 1
        dg.CellFontBold = True
        dg.CellFontSize = 15
        dg.Col = selCol
        selRow = Nothing
        selCol = Nothing
    End Sub
    ''' <summary>
    ''' Enter (key code 13) highlights the current row and opens the caption editor.
    ''' </summary>
    Private Sub dg_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles dg.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            dg.Col = 0
            dg.Row = dg.Row
            dg.CellFontBold = True
            dg.Col = 1
            dg.CellFontBold = True
            ' Col was set to 1 just above, so the column check in the called method passes. Enter
            ' therefore always edits the caption column, whatever column was active.
            setTextBoxLocationSMSMsgSetting261113()
        End If
    End Sub
    ''' <summary>
    ''' Undoes the highlight from dg_EnterCell (size 10, not bold) and hides the image picker, so
    ''' the picker never stays attached to a row that is no longer current.
    ''' </summary>
    Private Sub dg_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.LeaveCell
        On Error Resume Next
        Dim selRow As Integer
        selRow = dg.Row
        dg.Col = 0
        dg.CellFontBold = False
        dg.CellFontSize = 10
        dg.Col = 1
        dg.CellFontBold = False
        dg.CellFontSize = 10
        frmImage.Visible = False
        selRow = Nothing
    End Sub
    Private Sub asFrmCPanelSetting_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            frmImage.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The first fill reads through G_Con. asReadData then clears the grid and reloads it through
    ''' db, this time with status ticks, but only when db returns at least one record.
    ''' </summary>
    Private Sub asFrmCPanelSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim f As Boolean = False
        asPrepairCPanelGrid(f)
        asReadData()
    End Sub
    ''' <summary>
    ''' Called from Image1_Click with the clicked picture and its index. It updates the cell
    ''' recorded in lblRow and lblCol by dg_DblClick and stores the index in hidden column 5, so
    ''' asSaveData persists it as imageno.
    ''' </summary>
    Sub asSetImage(ByRef img As System.Windows.Forms.PictureBox, ByVal imgINDEX As Short)
        On Error Resume Next
        dg.Row = Val(lblRow.Text)
        dg.Col = Val(lblCol.Text)
        dg.CellPicture = Nothing
        dg.CellPicture = img.Image
        dg.CellPictureAlignment = 3
        frmImage.Visible = False
        dg.set_TextMatrix(Val(lblRow.Text), 5, imgINDEX)
    End Sub
    ''' <summary>
    ''' Resets the grid to its header row and seven columns. Unless onlyHeader is True, it then
    ''' loads every cpaneldata row in itempos order without status ticks.
    ''' </summary>
    Private Sub asPrepairCPanelGrid(Optional ByRef onlyHeader As Boolean = False)
        On Error Resume Next
        Dim strSql As String = String.Empty
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        ' Setting Cols and Rows to 0 first drops all old cells and pictures before the layout is
        ' rebuilt.
        dg.Cols = 0
        dg.Rows = 0
        dg.Cols = 7
        dg.Rows = 1
        dg.set_TextMatrix(0, 0, "Item Name")
        dg.set_ColWidth(0, 4000)
        dg.set_TextMatrix(0, 1, "Item Caption")
        dg.set_ColWidth(1, 4000)
        dg.set_TextMatrix(0, 2, "Image")
        dg.set_ColWidth(2, 1000)
        dg.set_TextMatrix(0, 3, "Status")
        dg.set_TextMatrix(0, 4, "STATUS")
        dg.set_TextMatrix(0, 5, "IMGNO")
        dg.set_TextMatrix(0, 6, "MENU")
        ' Hidden columns 4 to 6 get a width of 1 so they stay in the grid as data without being
        ' seen.
        dg.set_ColWidth(4, 1)
        dg.set_ColWidth(5, 1)
        dg.set_ColWidth(6, 1)
        If onlyHeader = False Then
            strSql = "select * from cpaneldata order by itempos"
            rs.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            While rs.EOF = False
                dg.Rows = dg.Rows + 1
                dg.set_TextMatrix(dg.Rows - 1, 0, rs.Fields("itemname").Value)
                dg.set_TextMatrix(dg.Rows - 1, 1, rs.Fields("itemcaption").Value)
                dg.set_TextMatrix(dg.Rows - 1, 2, "")
                dg.set_TextMatrix(dg.Rows - 1, 3, "")
                dg.set_TextMatrix(dg.Rows - 1, 5, rs.Fields("imageno").Value)
                dg.set_TextMatrix(dg.Rows - 1, 6, rs.Fields("menuname").Value)
                dg.set_RowHeight(dg.Rows - 1, 490)
                dg.Row = dg.Rows - 1
                dg.Col = 2
                ' The stored image number is used directly as an index into the Image1 control
                ' array. A number with no matching control fails, and the error is skipped.
                dg.CellPicture = Image1(rs.Fields("imageno").Value).Image
                dg.CellPictureAlignment = 3
                rs.MoveNext()
            End While
            If rs Is Nothing Then
            Else
                rs.Close()
            End If
            ' The header is fixed only when data rows exist, because the grid needs at least one
            ' row that is not fixed.
            If dg.Rows > 1 Then
                dg.FixedRows = 1
            End If
        End If
        strSql = Nothing
        rs = Nothing
    End Sub
    ''' <summary>
    ''' Places txtMover exactly over the current caption cell so the caption can be edited in place.
    ''' It acts only when the grid's current column is 1.
    ''' </summary>
    Function setTextBoxLocationSMSMsgSetting261113()
        On Error Resume Next
        Dim selRow As Integer
        Dim f As System.Drawing.Font = New System.Drawing.Font("Arial", 15)
        Dim selCol As Integer = 1
        If dg.Col = 1 Then
            txtMover.MaxLength = 140
            txtMover.Font = f
            txtMover.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            selRow = dg.Row
            selCol = 1
            txtMover.Text = dg.get_TextMatrix(selRow, selCol)
            dg.Row = selRow
            txtMover.AutoSize = False
            ' Cell offsets are in twips and relative to the grid, so the grid's pixel position is
            ' converted to twips, added, and the sum converted back to pixels.
            txtMover.Top = TwipsToPixelsY(PixelsToTwipsY(dg.Top) + dg.CellTop)
            txtMover.Left = TwipsToPixelsX(dg.CellLeft + PixelsToTwipsX(dg.Left))
            txtMover.Height = TwipsToPixelsY(dg.CellHeight)
            txtMover.Width = TwipsToPixelsX(dg.CellWidth)
            txtMover.Visible = True
            txtMover.SelectionStart = 0
            txtMover.SelectionLength = Len(txtMover.Text)
            txtMover.BringToFront()
            txtMover.Focus()
        End If
        selRow = Nothing
        selCol = Nothing
        f = Nothing
    End Function
    ''' <summary>
    ''' GetIndex gives the array index of the clicked picture, and that index is both the picture to
    ''' show and the image number to store.
    ''' </summary>
    Private Sub Image1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image1.Click
        On Error Resume Next
        Dim Index As Short = Image1.GetIndex(eventSender)
        asSetImage(Image1(Index), Index)
        Index = Nothing
    End Sub
    Private Sub txtItemName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtItemName.DoubleClick
        asPrepairNewMenu(MDIForm1)
    End Sub
    ''' <summary>
    ''' With an empty item name, Enter calls asPrepairNewMenu; otherwise the key goes to KeyF.
    ''' </summary>
    Private Sub txtItemName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtItemName.KeyPress
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            If txtItemName.Text = "" Then asPrepairNewMenu(MDIForm1) Else KeyF(eventArgs)
        End If
    End Sub
    Private Sub txtMenuName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMenuName.KeyPress
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Keys in the caption editor. Escape drops the edit without writing it back. Down or Return
    ''' writes the text into the current cell (column 1) and moves down a row. Up writes it and
    ''' moves up a row.
    ''' </summary>
    Private Sub txtMover_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMover.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            dg.Focus()
            txtMover.Visible = False
        End If
        Dim selRow As Integer
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            selRow = dg.Row
            ' On the last row the text is still saved, but the selection stays put. For example,
            ' with 6 rows, Down on row 5 keeps row 5.
            If selRow < dg.Rows - 1 Then
                dg.Text = txtMover.Text
                dg.Col = 0
                dg.CellFontBold = False
                dg.CellFontSize = 10
                dg.Col = 1
                dg.CellFontBold = False
                dg.CellFontSize = 10
                ' Row is changed between removing the old highlight and adding the new one, so
                ' exactly one row stays highlighted.
                dg.Row = selRow + 1
                txtMover.Text = ""
                txtMover.Visible = False
                dg.Focus()
                dg.Col = 0
                dg.CellFontBold = True
                dg.CellFontSize = 15
                dg.Col = 1
                dg.CellFontBold = True
                dg.CellFontSize = 15
            Else
                dg.Text = txtMover.Text
                dg.Col = 0
                dg.CellFontBold = False
                dg.CellFontSize = 10
                dg.Col = 1
                dg.CellFontBold = False
                dg.CellFontSize = 10
                dg.Row = selRow
                txtMover.Text = ""
                txtMover.Visible = False
                dg.Focus()
                dg.Col = 0
                dg.CellFontBold = True
                dg.CellFontSize = 15
                dg.Col = 1
                dg.CellFontBold = True
                dg.CellFontSize = 15
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            selRow = dg.Row
            If selRow > 0 Then
                dg.Text = txtMover.Text
                dg.Col = 0
                dg.CellFontBold = False
                dg.CellFontSize = 10
                dg.Col = 1
                dg.CellFontBold = False
                dg.CellFontSize = 10
                dg.Row = selRow - 1
                txtMover.Text = ""
                txtMover.Visible = False
                dg.Focus()
                dg.Col = 0
                dg.CellFontBold = True
                dg.CellFontSize = 15
                dg.Col = 1
                dg.CellFontBold = True
                dg.CellFontSize = 15
            End If
        End If
        selRow = Nothing
    End Sub
    ''' <summary>
    ''' Rewrites cpaneldata from the grid. The default button is No, and answering No leaves the
    ''' table untouched.
    ''' </summary>
    Private Sub asSaveData()
        On Error Resume Next
        Dim msg As String = String.Empty
        Dim strSql As String = String.Empty
        Dim i As Integer
        msg = "Are you sure to Save current setting?" & vbCr & vbCr & _
        "Caution: If you changes current setting then the old setting will be lost." & vbCr & _
        "New changes will take effect only after next login!"
        If MsgBox(msg, vbQuestion + vbYesNo + vbDefaultButton2, "Save Changes") = vbNo Then Exit Sub
        ' Every row is deleted and then reinserted, so the table ends up with exactly the grid's
        ' data rows.
        strSql = "delete from cpaneldata"
        db.Execute(strSql)
        ' itempos is the grid row index, so the order on screen becomes the stored order. For
        ' example, a row moved to position 2 is saved with itempos 2.
        For i = 1 To dg.Rows - 1
            ' Val turns a blank image or status cell into 0. Quotes in names, captions and menu
            ' names are doubled, so the caption Sale's is stored from the literal 'Sale''s'.
            strSql = "insert into cpaneldata (itempos,itemname,itemcaption,imageno,itemstatus,menuname)" & _
            "values(" & i & ",'" & Replace(dg.get_TextMatrix(i, 0), "'", "''") & "','" & Replace(dg.get_TextMatrix(i, 1), "'", "''") & "'," & _
            Val(dg.get_TextMatrix(i, 5)) & "," & Val(dg.get_TextMatrix(i, 4)) & ",'" & Replace(dg.get_TextMatrix(i, 6), "'", "''") & "')"
            db.Execute(strSql)
        Next
        MsgBox("New setting has been saved!", MsgBoxStyle.Information, "C Panel Setting")
        msg = Nothing
        strSql = Nothing
        i = Nothing
    End Sub
    ''' <summary>
    ''' Reloads the grid from db with null-safe field reads, and also sets the status tick that
    ''' asPrepairCPanelGrid leaves out.
    ''' </summary>
    Private Sub asReadData()
        On Error Resume Next
        Dim strSql As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim recCount As Integer
        Dim rowCounter As Integer
        strSql = "select * from CPanelData order by itempos"
        rs = db.OpenRecordset(strSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        recCount = rs.RecordCount
        ' FillStyle 0 makes each picture and font change apply only to the current cell.
        dg.FillStyle = 0
        ' Only the test for more than zero matters here. When there are no records, the grid keeps
        ' whatever the earlier fill put in it.
        If recCount > 0 Then
            dg.Row = 0
            dg.Col = 0
            ' Clears the grid down to its header before rows are appended, so loading twice does
            ' not duplicate items.
            asPrepairCPanelGrid(True)
            While rs.EOF = False
                ' DoEvents lets the form repaint and respond while a long table loads.
                System.Windows.Forms.Application.DoEvents()
                dg.Rows = dg.Rows + 1
                rowCounter = dg.Rows - 1
                dg.set_RowHeight(rowCounter, 490)
                ' Null fields become empty cells, and a blank image number later becomes 0 through
                ' Val, which clears the picture.
                If IsDBNull(rs.Fields("itemname").Value) = False Then
                    dg.set_TextMatrix(rowCounter, 0, rs.Fields("itemname").Value)
                Else
                    dg.set_TextMatrix(rowCounter, 0, "")
                End If
                If IsDBNull(rs.Fields("itemcaption").Value) = False Then
                    dg.set_TextMatrix(rowCounter, 1, rs.Fields("itemcaption").Value)
                Else
                    dg.set_TextMatrix(rowCounter, 1, "")
                End If
                If IsDBNull(rs.Fields("imageno").Value) = False Then
                    dg.set_TextMatrix(rowCounter, 5, rs.Fields("imageno").Value)
                Else
                    dg.set_TextMatrix(rowCounter, 5, "")
                End If
                If IsDBNull(rs.Fields("menuname").Value) = False Then
                    dg.set_TextMatrix(rowCounter, 6, rs.Fields("menuname").Value)
                Else
                    dg.set_TextMatrix(rowCounter, 6, "")
                End If
                asSetImageInGrid(Val(dg.get_TextMatrix(rowCounter, 5)), rowCounter, 2)
                ' A status of 0 leaves column 3 blank and any other value shows the tick, while
                ' hidden column 4 is set to exactly 0 or 1.
                If rs.Fields("itemstatus").Value = 0 Then
                    dg.set_TextMatrix(rowCounter, 4, 0)
                    dg.Row = rowCounter
                    dg.Col = 3
                    dg.CellPicture = Nothing
                Else
                    dg.set_TextMatrix(rowCounter, 4, 1)
                    dg.Row = rowCounter
                    dg.Col = 3
                    dg.CellPicture = imgList1.Images(0)
                    dg.CellPictureAlignment = 3
                End If
                rs.MoveNext()
            End While
            If dg.Rows > 1 Then
                dg.FixedRows = 1
            End If
        End If
        strSql = Nothing
        rs = Nothing
        recCount = Nothing
        rowCounter = Nothing
    End Sub
    ''' <summary>
    ''' Sets or clears the picture in one grid cell. An index above 0 shows that Image1 picture; an
    ''' index of 0 or below removes the picture.
    ''' </summary>
    Private Sub asSetImageInGrid(ByRef imgInd As Short, ByRef Row As Short, ByRef Cell As Short)
        On Error Resume Next
        Dim TRow As Integer
        If imgInd > 0 Then
            dg.Row = Row
            dg.Col = Cell
            dg.CellPicture = Image1(imgInd).Image
            dg.CellPictureAlignment = 3
        Else
            dg.Row = Row
            dg.Col = Cell
            dg.CellPicture = Nothing
            dg.set_TextMatrix(TRow, 5, 0)
        End If
        TRow = Nothing
    End Sub
    ''' <summary>
    ''' Returns True only when the menu item's Tag compares equal to 1 under the late-bound
    ''' comparison allowed by Option Strict Off; any other Tag returns False.
    ''' </summary>
    Public Function asCheckIfMethodExist(ByRef menuItm As System.Windows.Forms.ToolStripMenuItem) As Boolean
        If menuItm.Tag = 1 Then
            asCheckIfMethodExist = True
        Else
            asCheckIfMethodExist = False
        End If
    End Function
End Class
