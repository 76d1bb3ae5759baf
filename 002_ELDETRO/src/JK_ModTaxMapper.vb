' Drives a modal mapping grid on the JK_FrmTaxMapper form. JK_Display builds two DISTINCT queries
' and calls Jk_MultiColMultiSelectionWindow, which loads the first query into the flexgrid, hands
' the second query and connection to the form, shows it modally, and returns the form's Text1 text
' and BRs recordset through ByRef parameters. JK_MultiSelection and
' Jk_ResetMultiColMultiSelectionWnd are key handlers that toggle row flags or requery the grid,
' and JK_MultiColSelStrWithNewLine turns grid rows into a comma string and a recordset of pairs.
' All of them share one grid layout: a picture marker in column 0, a hidden "0"/"1" flag in column
' 1, and data from column 2 on. Every function uses On Error Resume Next, so a failing step is
' skipped and the next line runs.
Imports Microsoft.VisualBasic.Compatibility.VB6

Module JK_ModTaxMapper
    ''' <summary>
    ''' Fills and shows the selection form, then passes results back only through P_Nbox and Ors;
    ''' the return value is never assigned, so it is Nothing.
    ''' </summary>
    Function Jk_MultiColMultiSelectionWindow( _
 ByRef P_Nbox As String, ByRef P_Sql As Object, _
 ByRef P_Sql2 As Object, _
 ByRef P_Con As ADODB.Connection, _
 ByRef P_Con2 As ADODB.Connection, _
 Optional ByRef P_Colheading As String = "", _
 Optional ByRef P_ColWidth As String = "", _
 Optional ByRef P_ColAlignment As String = "", _
 Optional ByRef P_FocusCol As Integer = 0, _
 Optional ByRef P_ReturnCol As Integer = 0, _
 Optional ByRef P_MSQL As String = "", _
 Optional ByRef Ors As ADODB.Recordset = Nothing)

        On Error Resume Next
        Dim i As Integer
        Dim Jk_frm As JK_FrmTaxMapper = JK_FrmTaxMapper
        Dim TEMPARRAY() As String
        Dim CWIDTH() As String
        Dim CALL_POS() As String

        Dim TWIDTH As Object
        Dim THEIGHT As Object
        Dim LEFT_POS As Object
        Dim RIGHT_POS As Object
        Dim TOP_POS As Object
        Dim BOTTOM_POS As Object
        Dim rs As ADODB.Recordset
        Dim ur As RECT 'RECTANGLE STRUCTURE TO HOLD RESULTANT RECTANGLE
        'Code Start Here...
        Jk_frm.Sql2 = P_Sql2
        Jk_frm.P_Con2 = P_Con2
        Jk_frm.Text1.Text = "" 'Description
        Jk_frm.Text2.Text = ""
        Jk_frm.Label1.Text = P_Nbox 'Connection string
        Jk_frm.MSHFlexGrid1.Tag = P_Sql 'Field String/ sql
        Jk_frm.Label10.Text = "" 'Checking the datarefreshing function
        Jk_frm.Label10.Text = P_MSQL 'Updatechecking of recordset

        ' The rectangle's pixels become twips, and if the form would run past the right or bottom
        ' screen edge it is anchored to the rectangle's right or bottom edge instead.
        TOP_POS = ur.Top * TwipsPerPixelY()
        LEFT_POS = ur.Left * TwipsPerPixelX()
        BOTTOM_POS = ur.bottom * TwipsPerPixelX()
        RIGHT_POS = ur.Right * TwipsPerPixelX()
        TWIDTH = LEFT_POS + Jk_frm.Width
        THEIGHT = TOP_POS + Jk_frm.Height
        If TWIDTH > (PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)) Then LEFT_POS = RIGHT_POS - Jk_frm.Width
        If THEIGHT > (PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)) Then TOP_POS = BOTTOM_POS - (JK_FrmTaxMapper.Height)
        Jk_frm.Top = TOP_POS
        Jk_frm.Left = LEFT_POS
        '------------------------------------------------------------------------
        Jk_frm.MSHFlexGrid1.Rows = 2
        Jk_frm.MSHFlexGrid1.Cols = 10
        Jk_frm.MSHFlexGrid1.FixedRows = 1
        Jk_frm.MSHFlexGrid1.FixedCols = 2
        rs = New ADODB.Recordset
        rs.Open(P_Sql, P_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs.EOF = False Then Jk_frm.MSHFlexGrid1.Recordset = rs
        ' rs is closed straight after the assignment and is not read again.
        If Not rs Is Nothing Then rs.Close()
        ' With FillStyle 1, cell properties apply to the whole Row..RowSel by Col..ColSel range,
        ' so these steps mark column 0 of every data row with Image1 and write 0 into column 1 of
        ' every row, leaving all rows unselected.
        Jk_frm.MSHFlexGrid1.FillStyle = 1
        Jk_frm.MSHFlexGrid1.Row = 1
        Jk_frm.MSHFlexGrid1.Col = 0
        Jk_frm.MSHFlexGrid1.RowSel = Jk_frm.MSHFlexGrid1.Rows - 1
        Jk_frm.MSHFlexGrid1.ColSel = 0
        Jk_frm.MSHFlexGrid1.CellPicture = Jk_frm.Image1.Image 'Used to assign the picture
        Jk_frm.MSHFlexGrid1.CellPictureAlignment = 4
        Jk_frm.MSHFlexGrid1.CellBackColor = Jk_frm.MSHFlexGrid1.BackColorFixed
        Jk_frm.MSHFlexGrid1.Row = 1
        Jk_frm.MSHFlexGrid1.Col = 1
        Jk_frm.MSHFlexGrid1.RowSel = Jk_frm.MSHFlexGrid1.Rows - 1
        Jk_frm.MSHFlexGrid1.ColSel = 1
        Jk_frm.MSHFlexGrid1.Text = 0
        Jk_frm.MSHFlexGrid1.Row = 1
        Jk_frm.MSHFlexGrid1.Col = 2
        ' FillStyle goes back to 0 so later cell edits touch only the current cell.
        Jk_frm.MSHFlexGrid1.FillStyle = 0
        Jk_frm.MSHFlexGrid1.ColWidth(0) = 300
        Jk_frm.MSHFlexGrid1.ColAlignmentFixed(0) = 4
        Jk_frm.MSHFlexGrid1.ColAlignment(0) = 1
        ' A width of 1 twip keeps the flag column effectively hidden while its text is still
        ' readable.
        Jk_frm.MSHFlexGrid1.ColWidth(1) = 1
        For i = 2 To Jk_frm.MSHFlexGrid1.Cols - 1
            Jk_frm.MSHFlexGrid1.ColWidth(i) = 1200
            Jk_frm.MSHFlexGrid1.ColAlignmentFixed(i) = 1
        Next
        'Once, recordset is open, now we set the entire grid looks
        If P_Colheading.Trim() <> "" Then
            TEMPARRAY = Split(P_Colheading, ",")
        End If
        If P_ColWidth.Trim() <> "" Then
            CWIDTH = Split(P_ColWidth, ",")
        End If
        If P_ColAlignment.Trim() <> "" Then
            CALL_POS = Split(P_ColAlignment, ",")
        End If
        ' List items map by position from column 2 on, so headings "Tax Code,Map To" land in
        ' columns 2 and 3; widths are in twips.
        For i = LBound(TEMPARRAY) To UBound(TEMPARRAY)
            Jk_frm.MSHFlexGrid1.TextMatrix(0, i + 2) = TEMPARRAY(i)
        Next
        For i = LBound(CWIDTH) To UBound(CWIDTH)
            Jk_frm.MSHFlexGrid1.ColWidth(i + 2) = CWIDTH(i)
        Next
        For i = LBound(CALL_POS) To UBound(CALL_POS)
            Jk_frm.MSHFlexGrid1.ColAlignment(i + 2) = CALL_POS(i)
        Next
        ' The return column is kept on the form as Label9's text for the form's own use.
        Jk_frm.MSHFlexGrid1.Col = P_FocusCol
        Jk_frm.Label9.Text = P_ReturnCol
        SK_Resetgridtext(JK_FrmTaxMapper.MSHFlexGrid1, JK_FrmTaxMapper.Label1.Text, 0, 0)
        ' Label8 holds the data row count, for example 6 grid rows give "5".
        Jk_frm.Label8.Text = Jk_frm.MSHFlexGrid1.Rows - 1
        'Setting completed for the grid
        Jk_frm.TopMost = True
        ' ShowDialog blocks here until the form is closed or hidden, so the reads below see the
        ' user's final state.
        Jk_frm.ShowDialog()
        'Returning the values from the query resault by reference this
        'Function that why use of Ref key during defining the variable is mendatory
        P_Nbox = Jk_frm.Text1.Text
        Ors = Jk_frm.BRs
        Jk_frm.Close()
recrod_not_found:
        Jk_frm = Nothing
        TEMPARRAY = Nothing
        CWIDTH = Nothing
        CALL_POS = Nothing
        i = 0
        TWIDTH = Nothing
        THEIGHT = Nothing
        LEFT_POS = Nothing
        RIGHT_POS = Nothing
        TOP_POS = Nothing
        BOTTOM_POS = Nothing
        rs = Nothing
        ur = Nothing
    End Function
    ''' <summary>
    ''' Key handler for the grid: Space toggles the current row, F3 toggles every row, and any key
    ''' ends with the current cell painted green and the grid focused.
    ''' </summary>
    Function JK_MultiSelection(ByRef P_Frm As Object, ByRef KeyCode As Object, _
             ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error Resume Next
        Dim ROW As Integer
        Dim COL As Integer
        'Used to remember the row
        ROW = P_Tgt.Row
        COL = P_Tgt.Col
        Select Case KeyCode
            Case Keys.Space
                ' Val gives 0 for blank or non-numeric text, so such rows count as unselected and
                ' Space marks them selected with Image2 and red.
                If Val(P_Tgt.TextMatrix(ROW, 1)) = 0 Then
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Image
                    P_Tgt.CellBackColor = Color.Red
                    P_Tgt.TextMatrix(ROW, 1) = 1
                Else
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Image
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.TextMatrix(ROW, 1) = 0
                End If
                P_Frm.Text1.Focus()
            Case Keys.F3 'F3 Used for selected all the column record
                ROW = P_Tgt.Row
                COL = P_Tgt.Col
                ' ColData(0) is the whole-grid flag: 0 means the next F3 selects all rows, 1 means
                ' it clears all. Space does not update it, so F3 follows this flag even after
                ' single rows were toggled.
                If P_Tgt.ColData(0) = 0 Then  'If not selected, we will set all the row to selected
                    'By clicking F3 we will select all the record
                    P_Tgt.FillStyle = 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Image
                    P_Tgt.CellPictureAlignment = 4
                    P_Tgt.CellBackColor = Color.Red
                    P_Tgt.Row = 1
                    P_Tgt.Col = 1
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 1
                    P_Tgt.Text = "1"
                    P_Tgt.Row = 1
                    P_Tgt.Col = 2
                    P_Tgt.FillStyle = 0
                    P_Tgt.ColData(0) = 1
                Else 'If some of the row or all are already selected 
                    'For this check happen at the time of the move
                    P_Tgt.FillStyle = 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Image
                    P_Tgt.CellPictureAlignment = 4
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.Row = 1
                    P_Tgt.Col = 1
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 1
                    P_Tgt.Text = "0"
                    P_Tgt.Row = 1
                    P_Tgt.Col = 2
                    P_Tgt.FillStyle = 0
                    P_Tgt.ColData(0) = 0
                End If
                P_Frm.Text1.Focus()
        End Select
        P_Tgt.Row = ROW
        P_Tgt.Col = COL
        'Changing the back colour of the current cell
        P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00) 'Changing the back color to green on the exit
        ' To activate the Msflexgrid when double click on it
        P_Tgt.Focus()
        COL = Nothing
        ROW = Nothing

    End Function
    ''' <summary>
    ''' Alt+F2 requeries the grid and keeps its headings, widths and alignments; other keys only
    ''' reset locals.
    ''' </summary>
    Function Jk_ResetMultiColMultiSelectionWnd(ByRef Shift As Object, _
ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, _
ByRef P_Sql As Object, ByRef P_IMG As PictureBox)


        On Error Resume Next

        Dim I As Integer, J As Integer, RECCount As Integer, TC As Integer, TR As Integer
        Dim RS As ADODB.Recordset
        Dim ColHead() As String
        Dim ColWidth() As String
        Dim ColAlign() As String
        Dim ColAlignf() As String

        If KeyCode = Keys.F2 Then
            RS = New ADODB.Recordset
            'F2 pressed
            RECCount = 0
            TC = P_Tgt.Col
            ' A Shift value of 4 is the Alt bit alone, so Shift+Alt (5) or Ctrl+Alt (6) do nothing
            ' here.
            If Shift = 4 Then 'Alt key is being held down during the F2 presses
                If P_Sql.ToString.Trim() <> "" Then
                    'Re-quering the grid
                    ReDim ColHead(P_Tgt.Cols - 1)
                    ReDim ColWidth(P_Tgt.Cols - 1)
                    ReDim ColAlign(P_Tgt.Cols - 1)
                    ReDim ColAlignf(P_Tgt.Cols - 1)
                    For J = 0 To P_Tgt.Cols - 1
                        ColHead(J) = P_Tgt.TextMatrix(0, J)
                        ColWidth(J) = P_Tgt.ColWidth(J)
                        ColAlign(J) = P_Tgt.ColAlignment(J)
                        ColAlignf(J) = P_Tgt.ColAlignmentFixed(J)
                    Next J
                    P_Tgt.Clear()
                    P_Tgt.Rows = 2
                    P_Tgt.FixedRows = 1
                    P_Tgt.FixedCols = 2
                    ' The requery runs on pms.G_Con, not on the connection the window was opened
                    ' with.
                    RS.Open(P_Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    If RS.EOF = False Then
                        P_Tgt.Recordset = RS
                        RECCount = 5
                    End If
                    ' Restoring loops over the column count after rebinding, which can differ from
                    ' the saved arrays' size.
                    For J = 0 To P_Tgt.Cols - 1
                        P_Tgt.TextMatrix(0, J) = ColHead(J)
                        P_Tgt.ColWidth(J) = ColWidth(J)
                        P_Tgt.ColAlignment(J) = ColAlign(J)
                        P_Tgt.ColAlignmentFixed(J) = ColAlignf(J)
                    Next J
                    ' Every row is reset to unselected with P_IMG and flag "0"; ColData(0) is left
                    ' as it was.
                    P_Tgt.FillStyle = 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_IMG.Image
                    P_Tgt.CellPictureAlignment = 4
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.Row = 1
                    P_Tgt.Col = 1
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 1
                    P_Tgt.Text = "0"
                    P_Tgt.Row = 1
                    P_Tgt.Col = 2
                    P_Tgt.FillStyle = 0
                    'Column Disply Setting
                    P_Tgt.ColWidth(0) = 300
                    P_Tgt.ColAlignmentFixed(0) = 4
                    P_Tgt.ColAlignment(0) = 1
                    P_Tgt.ColWidth(1) = 1
                    ' The cursor returns to the column saved in TC, on the first data row.
                    P_Tgt.Col = TC
                    P_Tgt.Row = 1
                    'Back to orignal position
                    P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00) 'Changing the back color to green on the exit
                    ' To activate the Msflexgrid when double click on it
                    P_Tgt.Focus()
                End If
            End If
        End If
        J = 0
        TC = 0
        TR = 0
        RECCount = 0
        RS = Nothing
        ColHead = Nothing
        ColWidth = Nothing
        ColAlign = Nothing
        ColAlignf = Nothing
    End Function
    ''' <summary>
    ''' Builds a "sources-targets" string and a recordset of pairs from the grid's rows, taking
    ''' source text from column P_Col and target text from column 3.
    ''' </summary>
    Function JK_MultiColSelStrWithNewLine(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, _
            ByRef P_Col As Object, ByRef Ors As ADODB.Recordset)

        On Error Resume Next

        Dim I As Integer
        Dim VALUE As String = String.Empty
        Dim temp As String = String.Empty
        Dim TempField As String = String.Empty
        ' A fresh recordset replaces whatever the caller passed, and the caller gets it back
        ' through the ByRef parameter.
        Ors = New ADODB.Recordset
        'Recordset Modification
        'Before storing the value we have to initialise the array
        Ors.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        Ors.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        Ors.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        With Ors.Fields
            ' Both fields are nullable text of up to 20 characters.
            .Append("FField", ADODB.DataTypeEnum.adVarChar, 20, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Append("ToField", ADODB.DataTypeEnum.adVarChar, 20, ADODB.FieldAttributeEnum.adFldIsNullable)
        End With
        ' Open with no source gives an in-memory recordset built from the appended fields.
        Ors.Open()
        'This loop will take a time depend upon the no of selection
        TempField = ""
        temp = ""
        VALUE = ""
        For I = 1 To P_Tgt.Rows - 1
            'ahnd over here we have to take all the selected name from the grid
            If Val(P_Tgt.TextMatrix(I, 1)) = 1 Or Val(P_Tgt.TextMatrix(I, 1)) = 0 Then
                ' A comma goes in only once a value exists, so if the first row's two values are
                ' both blank the next row starts the lists without a leading comma.
                If temp = "" And VALUE = "" Then
                    temp = P_Tgt.TextMatrix(I, P_Col).Trim()
                    VALUE = P_Tgt.TextMatrix(I, 3).Trim()
                Else
                    temp = temp & "," & P_Tgt.TextMatrix(I, P_Col).Trim()
                    VALUE = VALUE & "," & P_Tgt.TextMatrix(I, 3).Trim()
                End If
                'Recordset Updattion 
                Ors.AddNew()
                Ors("FField").Value = P_Tgt.TextMatrix(I, P_Col).Trim()
                Ors("ToField").Value = P_Tgt.TextMatrix(I, 3).Trim()
                Ors.Update()
            End If
        Next I
        'Extra for tally
        TempField = temp & "-" & VALUE
        JK_MultiColSelStrWithNewLine = TempField
        I = Nothing
        VALUE = Nothing
        temp = Nothing
        TempField = Nothing

    End Function
    ''' <summary>
    ''' Opens the selection window over two tables and returns the form's Text1 text, with the
    ''' chosen rows coming back in Ors1.
    ''' </summary>
    Function JK_Display(ByRef FField As String, ByRef FDField As String, _
        ByRef FTb As String, ByRef ToField As String, ByRef ToDField As String, _
        ByRef ToTb As String, ByRef F_con As ADODB.Connection, ByRef To_con As ADODB.Connection, ByRef Ors1 As ADODB.Recordset, _
        Optional ByRef AppFor As Short = 0)

        On Error Resume Next
        Dim Sql_From As String = String.Empty
        Dim sql_To As String = String.Empty
        Dim Temp As String = String.Empty
        Ors1 = New ADODB.Recordset
        Dim GridCaption As String = String.Empty
        Dim GridWidhth As String = String.Empty
        Dim Call_Pos As String = String.Empty
        Dim Title As String = String.Empty
        'This function will activate the selection box
        'This returing field is very important for the Select 
        'Function
        'First make a field list for shownig on the selection window
        GridCaption = FDField & "," & ToDField
        ' Two 3000-twip columns, both with alignment 1.
        GridWidhth = "3000,3000"
        Call_Pos = "1,1"
        ' For FField "code", FDField "Tax Code" and FTb "taxes" this yields "SELECT DISTINCT code
        ' as TaxCode,'' as MapTo FROM taxes" when ToDField is "Map To", so grid column 3 starts
        ' blank.
        Sql_From = "SELECT DISTINCT " & FField & " as " & Replace(FDField, " ", "") & ",'' " & "as " & Replace(ToDField, " ", "") & " FROM " & FTb
        ' Target rows are limited to those whose applicablefor equals AppFor, which defaults to 0.
        sql_To = "SELECT DISTINCT " & ToField & " as " & Replace(ToDField, " ", "") & " FROM " & ToTb & " Where applicablefor = " & CStr(AppFor)
        ' Focus goes to column 3, the blank target column; column 2 is passed as the return
        ' column; the empty Title becomes P_MSQL, so Label10 ends up empty.
        Jk_MultiColMultiSelectionWindow(Temp, Sql_From, sql_To, F_con, To_con, GridCaption, GridWidhth, Call_Pos, 3, 2, Title, Ors1)
        'Recordset returning after completing search operation
        'Returning the record which is selected by true conditon
        JK_Display = Temp
        sql_To = Nothing
        Sql_From = Nothing
        Temp = Nothing
        GridCaption = Nothing
        GridWidhth = Nothing
        Call_Pos = Nothing
        Title = Nothing
    End Function

End Module
