' Lets a user pick products from another Access database and copies them into the current
' location's database, together with the lookup rows they depend on. Sk_ImpProductFromExDb drives
' the flow. It resolves the source file path, either saved in the Parameter table or chosen
' through a dialog as Sk_BrowseForImpProdDb also does. It then shows SK_FrmImpProduct and, once
' the form closes, copies each grid row whose column 17 holds 1. SK_ShowImpProductList fills that
' form's grid and adds the picture and flag columns, and SK_ImpProductSel toggles the flags with
' Space and F3. The two list helpers keep the company filter list, whose item data becomes the IN
' list of the filtered query. Sk_ImpProdSameField supplies the shared column lists used when
' product, party, unit and tax plan rows are copied.
Imports ADODB
Imports pmsCommonv2
Imports Microsoft.VisualBasic.Compatibility.VB6

Module SK_ModImpProduct

    ''' <summary>
    ''' Loads products from P_Con into SK_FrmImpProduct.MSHFlexGrid1 using one of three queries.
    ''' P_Type 1 takes all products, and 2 takes only those whose Company is among the codes held as
    ''' item data in List1. Any other value takes only rows with Pno1 = 0. All three queries return
    ''' the same 16 columns in the same order, so one header block fits each of them. Errors jump to
    ''' ERR1, which reports them and leaves the grid cleared at two rows.
    ''' </summary>
    Function SK_ShowImpProductList(ByRef P_Type As Integer, ByRef P_Con As ADODB.Connection)
        On Error GoTo ERR1
        If SK_FrmImpProduct Is Nothing Then
            Exit Function
        End If
        ' Fetching the grid under Resume Next lets a failed lookup leave mGrid as Nothing, so the
        ' function exits quietly instead of reaching the error message.
        On Error Resume Next
        Dim J As Integer, d As ADODB.Recordset
        Dim mGrid As Object = SK_FrmImpProduct.MSHFlexGrid1
        On Error GoTo ERR1
        If mGrid Is Nothing Then Exit Function
        With SK_FrmImpProduct.MSHFlexGrid1
            ' A grid that cannot be cleared ends the call silently; the error is cleared first so
            ' it never reaches ERR1's message.
            On Error Resume Next : .Clear() : If Err.Number <> 0 Then Err.Clear() : Exit Function
            ' The starting layout is one fixed header row plus one blank data row. Binding a
            ' recordset replaces it, and an empty result removes the blank row further down.
            On Error GoTo ERR1 : .Rows = 2 : .Cols = 16 : .FixedRows = 1 : .FixedCols = 0
            d = New ADODB.Recordset
            Dim mTmpQ As String, K As Integer, p_pCode1 As Object, mFildCon As String, strQs As String, mVal As Integer
            If P_Type = 1 Then
                ' The LEFT JOINs keep products that have no matching company party or unit; such
                ' rows show empty company and unit cells.
                mTmpQ = "SELECT product.pname, unit.Unitname, product.pack1, product.pack2, product.mfg, product.PURCHASETAX, product.SALETAX,product.Rack,product.Minimum,product.Maximum,product.groupname, party.pname,product.pno,product.pno1,party.pcode,Unit.Unitno FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Unit On Unit.unitno = Product.Unit Order By Product.Pname"
                d.Open(mTmpQ, P_Con, CursorTypeEnum.adOpenDynamic)
            ElseIf P_Type = 2 Then
                mFildCon = "" '##8177
                ' Builds the IN list from List1's item data, as stored by SK_FillImpProdCompList.
                ' Non-numeric entries become empty strings and are dropped, and Str plus Trim turn
                ' a number into bare digits. Example: item data "x", 12, 7 gives strQs "", "12",
                ' "7". The first "" leaves mFildCon empty, so "12" becomes the first entry and the
                ' result is "12,7".
                For J = 0 To SK_FrmImpProduct.List1.Items.Count - 1
                    p_pCode1 = GetItemData(SK_FrmImpProduct.List1, J)
                    If IsNumeric(p_pCode1) Then
                        strQs = Trim(Str(CType(p_pCode1, Long)))
                    Else
                        strQs = ""
                    End If

                    If mFildCon = "" Then
                        mFildCon = strQs
                    Else
                        If strQs <> "" Then
                            mFildCon = mFildCon & "," & strQs
                        End If
                    End If
                Next J
                ' With no numeric code the query would end in "In ()", so the user is warned and
                ' the grid keeps its cleared two-row layout.
                If mFildCon = "" Then
                    MsgBox("Please add/select a valid company to import filtered products.", MsgBoxStyle.Exclamation)
                    Exit Function
                End If

                '##8118
                mTmpQ = "SELECT product.pname, unit.Unitname, product.pack1, product.pack2, product.mfg, product.PURCHASETAX, product.SALETAX,product.Rack,product.Minimum,product.Maximum,product.groupname, party.pname,product.pno,product.pno1,party.pcode,Unit.Unitno FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Unit On Unit.unitno = Product.Unit Where Product.Company In (" & mFildCon & ") Order By Product.Pname"
                d.Open(mTmpQ, P_Con, CursorTypeEnum.adOpenDynamic)
            Else
                ' Any other P_Type shows only products whose Pno1 equals 0.
                strQs = "SELECT product.pname, unit.Unitname, product.pack1, product.pack2, product.mfg, product.PURCHASETAX, product.SALETAX,product.Rack,product.Minimum,product.Maximum,product.groupname, party.pname,product.pno,product.pno1,party.pcode,Unit.Unitno FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Unit On Unit.unitno = Product.Unit Where Product.Pno1 = (0) Order By Product.Pname"
                d.Open(strQs, P_Con, CursorTypeEnum.adOpenDynamic)
            End If
            ' mVal = 5 only marks that a recordset was bound. The later block tests it to decide
            ' whether to add the picture and flag columns.
            If Not d.EOF Then
                .Recordset = d : mVal = 5
            Else
                ' With no rows the blank data row is dropped. The remaining header cells of row 0
                ' are then painted in the fixed colours.
                .Rows = .Rows - 1
                For J = 0 To .Cols - 1
                    .Row = 0 : .Col = J
                    .CellBackColor = .BackColorFixed
                    .CellForeColor = .ForeColorFixed
                Next J
            End If
            ' Header captions are written after binding so they replace whatever binding put into
            ' row 0. The recordset is closed once the grid holds its data.
            If d IsNot Nothing Then d.Close()
            .set_TextMatrix(0, 0, "Product Name") : .set_ColWidth(0, 3000) : .set_ColAlignment(0, 1) : .set_ColAlignmentFixed(0, 1)
            .set_TextMatrix(0, 1, "Unit") : .set_ColWidth(1, 1050) : .set_ColAlignment(1, 1) : .set_ColAlignmentFixed(1, 1)
            ' Both packing columns carry the caption "Packing". With free merging enabled on row 0
            ' below, the two adjacent cells show as one header spanning pack1 and pack2.
            .set_TextMatrix(0, 2, "Packing") : .set_ColWidth(2, 400) : .set_ColAlignment(2, 7) : .set_ColAlignmentFixed(2, 4)
            .set_TextMatrix(0, 3, "Packing") : .set_ColWidth(3, 500) : .set_ColAlignment(3, 7) : .set_ColAlignmentFixed(3, 4)         '##7177
            .set_TextMatrix(0, 4, "MFG") : .set_ColWidth(4, 2250) : .set_ColAlignment(4, 1) : .set_ColAlignmentFixed(4, 1)
            .set_TextMatrix(0, 5, "P.Tax") : .set_ColWidth(5, 1050) : .set_ColAlignment(5, 1) : .set_ColAlignmentFixed(5, 1)
            .set_TextMatrix(0, 6, "S.Tax") : .set_ColWidth(6, 1000) : .set_ColAlignment(6, 1) : .set_ColAlignmentFixed(6, 1)
            .set_TextMatrix(0, 7, "Rack") : .set_ColWidth(7, 850) : .set_ColAlignment(7, 1) : .set_ColAlignmentFixed(7, 1)
            .set_TextMatrix(0, 8, "Min") : .set_ColWidth(8, 500) : .set_ColAlignment(8, 1) : .set_ColAlignmentFixed(8, 1)
            .set_TextMatrix(0, 9, "Max") : .set_ColWidth(9, 500) : .set_ColAlignment(9, 1) : .set_ColAlignmentFixed(9, 1)
            .set_TextMatrix(0, 10, "Group Name") : .set_ColWidth(10, 2000) : .set_ColAlignment(10, 1) : .set_ColAlignmentFixed(10, 1)
            .set_TextMatrix(0, 11, "Company") : .set_ColWidth(11, 3000) : .set_ColAlignment(11, 1) : .set_ColAlignmentFixed(11, 1)
            .set_TextMatrix(0, 12, "Prod Code") : .set_ColWidth(12, 1500) : .set_ColAlignment(12, 1) : .set_ColAlignmentFixed(12, 1)
            .set_TextMatrix(0, 13, "Prod No") : .set_ColWidth(13, 1500) : .set_ColAlignment(13, 1) : .set_ColAlignmentFixed(13, 1)
            ' Widths of 1 keep the party code and unit number columns practically invisible, while
            ' the import can still read their values.
            .set_TextMatrix(0, 14, "PCode") : .set_ColWidth(14, 1)
            .set_TextMatrix(0, 15, "Unitno") : .set_ColWidth(15, 1)
            .MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree
            .set_MergeRow(0, True)
            If K > 0 Then
                .Row = 1 : .Col = 0
            End If
            If Val(mVal) > 0 Then
                ' The added column is moved to position 0, which shifts every data column right by
                ' one. The indexes become: 1 product name, 2 unit name, 3 and 4 packing, 5 MFG, 6
                ' purchase tax, 7 sale tax, 8 rack, 9 min, 10 max, 11 group, 12 company name, 13
                ' pno, 14 pno1, 15 party code, 16 unit number. Sk_ImpProductFromExDb reads rows by
                ' exactly these indexes.
                .Cols = .Cols + 1
                .set_ColPosition(.Cols - 1, 0)
                .FixedCols = 1
                ' The second added column lands at index 17 and holds the per-row selection flag:
                ' 1 for selected, otherwise 0 or blank. SK_ImpProductSel toggles this flag and the
                ' import tests it; width 1 keeps it out of sight.
                .Cols = .Cols + 1
                .set_TextMatrix(0, 0, "")
                .set_ColWidth(0, 300)
                .set_ColWidth(17, 1)
                .set_ColWidth(17, 1)
                ' In repeat fill mode the picture and colour assignments apply to the whole range,
                ' rows 1 to Rows-1 of column 0. Every data row thus gets the unselected image in
                ' one step, and single mode is restored so later edits touch one cell only.
                .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                .Row = 1 : .Col = 0 : .RowSel = .Rows - 1 : .ColSel = 0
                .CellPicture = SK_FrmImpProduct.Image1.Image : .CellPictureAlignment = 4
                .CellBackColor = .BackColorFixed
                .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle

                ' Leaves the cursor on the first data row's product name.
                .Row = 1 : .Col = 1
            End If
            K = Nothing : mVal = Nothing : mFildCon = Nothing : J = Nothing : d = Nothing
        End With
        Exit Function
ERR1:
        ' Shows the error number and text once, then closes the recordset if it is still open. It
        ' also resets the grid to a cleared two-row state, all under Resume Next so a failure
        ' during this cleanup is passed over.
        Dim mErrNo As String, mErrDesc As String
        If Err.Number <> 0 Then
            mErrNo = Err.Number : mErrDesc = Err.Description : Err.Clear()
            On Error Resume Next : MsgBox("Unable to load import product list. [" & mErrNo & "] " & mErrDesc, vbCritical)
        End If
        On Error Resume Next : If d IsNot Nothing Then If d.State <> 0 Then d.Close()
        With SK_FrmImpProduct
            If .MSHFlexGrid1 IsNot Nothing Then .MSHFlexGrid1.Clear() : .MSHFlexGrid1.Rows = 2
        End With
    End Function

    ''' <summary>
    ''' Appends the company name typed in P_Nbox to P_list and stores P_Sbox's text as that item's
    ''' data. SK_ShowImpProductList later turns numeric item data into the company filter. A blank
    ''' name shows P_MSG and a name already in the list is rejected, both returning focus to P_Nbox.
    ''' After a successful add both boxes are emptied for the next entry.
    ''' </summary>
    Function SK_FillImpProdCompList(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox, ByRef P_MSG As String)
        On Error Resume Next
        Dim I As Integer

        If P_Nbox.Text.Trim = "" Then
            MsgBox(P_MSG, MsgBoxStyle.Information) : P_Nbox.Focus() : Exit Function
        End If
        If SK_ExistsinList(P_Nbox.Text, P_list) = True Then
            MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information) : P_Nbox.Focus() : Exit Function
        End If
        I = P_list.Items.Count
        P_list.Items.Insert(I, P_Nbox.Text)
        SetItemData(P_list, I, P_Sbox.Text)
        P_Nbox.Text = ""
        P_Sbox.Text = ""
        P_Nbox.Focus()
        I = Nothing
    End Function

    ''' <summary>
    ''' Moves the selected entry back into the two text boxes, name and stored code, and removes it
    ''' from the list so it can be edited and added again. With nothing selected, SelectedIndex is
    ''' -1; RemoveAt then raises an error, which On Error Resume Next passes over.
    ''' </summary>
    Function SK_RemoveImpProdCompListItem(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox)
        On Error Resume Next
        Dim I As Integer
        I = P_list.SelectedIndex
        P_Nbox.Text = GetItemString(P_list, I) : P_Sbox.Text = GetItemData(P_list, I)
        P_list.Items.RemoveAt(I)
        P_Nbox.Focus()
        I = Nothing
    End Function

    ''' <summary>
    ''' Handles keys for the selection grid built by SK_ShowImpProductList. Space toggles the
    ''' current row's flag in column 17 between 0 and 1, and F3 sets or clears the flag on every
    ''' data row at once. Column 0 shows P_Frm.Image2 on red for selected rows and Image1 on the
    ''' fixed back colour otherwise. Row, column and focus are restored at the end, and any error
    ''' resumes at the next statement.
    ''' </summary>
    Function SK_ImpProductSel(ByRef P_Frm As Object, ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error Resume Next
        On Error GoTo ERR1
        Dim mRow As Integer, mCol As Integer
        With P_Tgt
            mRow = P_Tgt.Row : mCol = P_Tgt.Col
            Select Case KeyCode
                Case Keys.Space
                    ' A blank flag reads as 0 through Val, so a freshly loaded row becomes
                    ' selected on its first Space press. Only the current row's cell in column 0
                    ' changes, because .Row is still mRow.
                    If Val(.get_TextMatrix(mRow, 17)) = 0 Then
                        .Col = 0 : .CellPicture = P_Frm.Image2.Image
                        .CellBackColor = System.Drawing.Color.Red
                        .set_TextMatrix(mRow, 17, 1)
                    Else
                        .Col = 0 : .CellPicture = P_Frm.Image1.Image
                        .CellBackColor = .BackColorFixed
                        .set_TextMatrix(mRow, 17, 0)
                    End If
                ' Column 0's ColData remembers the last F3 state. A value of 0 means the next F3
                ' selects all rows and stores 1, while 1 means it clears all rows and stores 0.
                ' Rows toggled one by one with Space do not change this stored state.
                Case Keys.F3
                    mRow = .Row : mCol = .Col
                    If P_Tgt.get_ColData(0) = 0 Then
                        ' Repeat fill writes the flag into column 17, and the picture and colour
                        ' into column 0, across rows 1 to Rows-1 with one assignment each. Single
                        ' fill is restored afterwards.
                        .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                        .set_ColData(0, 1) : .Row = 1 : .Col = 17 : .RowSel = .Rows - 1 : .ColSel = 17 : .Text = 1
                        .Row = 1 : .Col = 0 : .RowSel = .Rows - 1 : .ColSel = 0 : .CellPicture = P_Frm.Image2.Image
                        .CellPictureAlignment = 4 : .CellBackColor = System.Drawing.Color.Red
                        .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                    Else
                        .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                        .set_ColData(0, 0) : .Row = 1 : .Col = 17 : .RowSel = .Rows - 1 : .ColSel = 17 : .Text = "0"
                        .Row = 1 : .Col = 0 : .RowSel = .Rows - 1 : .ColSel = 0 : .CellPicture = P_Frm.Image1.Image
                        .CellPictureAlignment = 4 : .CellBackColor = .BackColorFixed
                        .FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                    End If
            End Select
            ' Selecting ranges above moved the cursor, so the row and column saved at entry are
            ' put back.
            .Row = mRow : .Col = mCol : P_Tgt.Focus()

        End With
        mCol = Nothing : mRow = Nothing
        Exit Function
ERR1:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of column names found in P_Tbl1 (on P_Db) that also exist in
    ''' P_Tbl2 (on P_Db1) with the same name, ignoring case, and the same ADO field type. Names in
    ''' the comma-separated P_WithoutFld are skipped, compared trimmed and case-insensitively, and
    ''' the order follows P_Tbl1. Example: P_Tbl1 has Pcode, Pname and Addr, while P_Tbl2 has PCODE,
    ''' PNAME and an Addr of another type. With P_WithoutFld "Pcode" the result is "Pname". Errors
    ''' resume at the next statement.
    ''' </summary>
    Function Sk_ImpProdSameField(ByRef P_Tbl1 As String, ByRef P_Tbl2 As String, ByRef P_Db As Connection, ByRef P_Db1 As Connection, ByRef P_WithoutFld As Object) As Object
        On Error Resume Next
        On Error GoTo ERR1
        Dim M_Str As String, K1 As Integer, K2 As Integer, K3 As Integer, M_FldName As String, M_FldName2 As String, M_FldType As Double, M_FldType2 As Double, strArr() As String, m_check As Integer
        Dim d As New ADODB.Recordset, d1 As New ADODB.Recordset

        ' Both tables are opened with Select * only to read their Fields collections; no row data
        ' is used.
        d.Open("Select * From " & P_Tbl1 & "", P_Db, 3, 2)
        d1.Open("Select * From " & P_Tbl2 & "", P_Db1, 3, 2)
        For K1 = 0 To d.Fields.Count - 1
            M_FldName = d.Fields(K1).Name : M_FldType = d.Fields(K1).Type : m_check = 5
            ' Split runs again for each column of P_Tbl1, and m_check drops to 0 when the column
            ' appears in the exclusion list.
            strArr = Split(P_WithoutFld, ",")
            For K3 = LBound(strArr) To UBound(strArr)
                If strArr(K3).Trim.ToUpper = M_FldName.Trim.ToUpper Then
                    m_check = 0 : Exit For
                End If
            Next K3
            If m_check > 0 Then
                For K2 = 0 To d1.Fields.Count - 1
                    M_FldName2 = d1.Fields(K2).Name : M_FldType2 = d1.Fields(K2).Type
                    ' Exit For stops at the first name-and-type match in P_Tbl2, so each P_Tbl1
                    ' column is added at most once.
                    If M_FldName.ToUpper = M_FldName2.ToUpper Then
                        If Val(M_FldType) = Val(M_FldType2) Then
                            If M_Str = "" Then
                                M_Str = M_FldName
                            Else
                                M_Str = M_Str & "," & M_FldName
                            End If
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        ' The result is set before the recordsets are closed, so a failure during cleanup, passed
        ' over by Resume Next, does not change it.
        Sk_ImpProdSameField = M_Str

        If d IsNot Nothing Then If d.State <> 0 Then d.Close()
        If d1 IsNot Nothing Then If d1.State <> 0 Then d1.Close()
        M_Str = Nothing : K1 = Nothing : K2 = Nothing : K3 = Nothing : M_FldName = Nothing : M_FldName2 = Nothing : M_FldType = Nothing : M_FldType2 = Nothing
        strArr = Nothing : m_check = Nothing : d = Nothing : d1 = Nothing
        Exit Function
ERR1:
        Resume Next
    End Function

    ''' <summary>
    ''' Imports the products flagged in SK_FrmImpProduct's grid from a chosen Access file into the
    ''' current location's database. The source path comes from Parameter.Impproductpath when that
    ''' file exists and opens; otherwise a file dialog asks for one and saves the choice. After the
    ''' modal form closes with a nonzero Text2, each flagged product whose name is new locally gets
    ''' a new Pno1. It is copied with its group, tax plans, account parties, unit, company party and
    ''' composition tree. Existing local rows are matched by name, and new rows get max+1 keys.
    ''' Imported rows are appended to P_Tgt when it is a flex grid.
    ''' </summary>
    Function Sk_ImpProductFromExDb(ByRef P_Cmdg As OpenFileDialog, Optional ByRef P_Tgt As Object = Nothing)
        On Error Resume Next

        Dim M_Path As String, d3 As New ADODB.Recordset, fn As New IWshRuntimeLibrary.FileSystemObject, N As Integer, Str As String
        Dim mDbName As String = String.Empty : Str = String.Empty : Str = "Select * From Parameter"
        ' Opened only to read the saved import path. A DBNull or blank value leaves M_Path empty,
        ' so the dialog branch below is taken.
        d3.Open(Str, G_Con, 3, 3)
        M_Path = vbNullString
        If Not IsDBNull(d3.Fields("Impproductpath").Value) Then
            If d3.Fields("Impproductpath").Value.ToString <> "" Then
                M_Path = d3.Fields("Impproductpath").Value.ToString.Trim
            Else
                M_Path = ""
            End If
        Else : M_Path = ""
        End If

        If d3 IsNot Nothing Then d3.Close()

        If M_Path Is Nothing Then M_Path = ""
        Dim runtimeDbPassword5 As String = String.Empty
        Dim Conn5 As ADODB.Connection = Nothing
        ' A saved path is used only after a trial open succeeds; that connection is closed again
        ' at once, and the real source connection is opened later from mDbName. A failed open or a
        ' missing file clears M_Path, which sends control to the file dialog.
        If M_Path.Trim <> "" Then
            If fn.FileExists(M_Path) = True Then
                ' The password lookup result is used when it is not blank, with D_pwd as the
                ' fallback. Both connections opened later follow the same rule.
                runtimeDbPassword5 = JK_GetRuntimeAccdbPassword(M_Path, D_pwd)
                If String.IsNullOrWhiteSpace(runtimeDbPassword5) Then runtimeDbPassword5 = D_pwd
                On Error Resume Next
                Conn5 = New ADODB.Connection
                Conn5.Open("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & M_Path & ";Persist Security Info=False;Jet OLEDB:Database Password=" & runtimeDbPassword5)
                If Err.Number <> 0 Then
                    MsgBox("Unable to open import database with saved path. Please browse again.", MsgBoxStyle.Exclamation) : Err.Clear() : M_Path = ""
                Else
                    mDbName = M_Path
                End If
                If Conn5 IsNot Nothing Then
                    If Conn5.State = 1 Then Conn5.Close()
                    Conn5 = Nothing
                End If
                On Error Resume Next
            Else
                MsgBox("Import Product Path File Not Found ???", MsgBoxStyle.Information) : M_Path = ""
            End If
        End If

        ' Cancelling the dialog leaves FileName blank and ends the import before anything is
        ' written. A chosen file is stored in Parameter.Impproductpath so the next run can skip
        ' the dialog.
        If M_Path.Trim = "" Then
            P_Cmdg.InitialDirectory = WArea
            P_Cmdg.Filter = "Access Files (*.accdb)|*.accdb"
            P_Cmdg.FilterIndex = 2
            P_Cmdg.ShowDialog()
            mDbName = P_Cmdg.FileName.Trim
            If LTrim(RTrim(mDbName)) = "" Then Exit Function
            d3.Open("Select * From Parameter", G_Con, 3, 2)
            N = d3.RecordCount
            ' An empty Parameter table gets a new row. Otherwise the field is written on the first
            ' row, where the cursor stands after opening, and UpdateBatch(1) saves only that
            ' current record.
            If N = 0 Then d3.AddNew()
            d3.Fields("Impproductpath").Value = mDbName
            If N = 0 Then
                d3.Update()
            Else
                d3.UpdateBatch(1)
            End If
            If N = 0 Then d3.Update() Else d3.UpdateBatch(1)
            If d3 IsNot Nothing Then d3.Close()
        End If
        ' Text1 passes the source path to the form, and ShowDialog blocks until the form closes. A
        ' Text2 value of 0 is taken as cancellation: nothing is imported and the form is unloaded.
        SK_FrmImpProduct.Text1.Text = ""
        SK_FrmImpProduct.Text1.Text = mDbName

        SK_FrmImpProduct.ShowDialog()
        If Val(SK_FrmImpProduct.Text2.Text) = 0 Then
            SK_ModExtraReport_2.Unload(SK_FrmImpProduct) : Exit Function
        End If
        ' Text3 receives the value returned by SK_NewIntSNo for Product.Pno1 on G_Con before the
        ' copy starts.
        SK_FrmImpProduct.Text3.Text = SK_NewIntSNo("Pno1", "Product", G_Con)
        Dim CurLocMdb As String = pms.fileName & ".accdb"
        Dim ActMdbPass As String = G_Con.Properties(63).Value

        Dim Conn1, ConnCurLoc As ADODB.Connection
        ' Conn1 reads the source file mDbName, and ConnCurLoc works on the current location's
        ' file. Name lookups and every INSERT run on ConnCurLoc, which reaches source tables
        ' through the [MS Access;Database=...] external-table syntax. Reads of source keys and
        ' names use Conn1.
        Conn1 = New ADODB.Connection
        ConnCurLoc = New ADODB.Connection

        Dim runtimeDbPassword1 As String = JK_GetRuntimeAccdbPassword(mDbName, D_pwd)
        If String.IsNullOrWhiteSpace(runtimeDbPassword1) Then runtimeDbPassword1 = D_pwd

        Dim DbSource As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & mDbName & ";Persist Security Info=False;Jet OLEDB:Database Password=" & runtimeDbPassword1
        Conn1.Open(DbSource)

        Dim runtimeDbPasswordCurLoc1 As String = JK_GetRuntimeAccdbPassword(pms.fileName & ".accdb", D_pwd)
        If String.IsNullOrWhiteSpace(runtimeDbPasswordCurLoc1) Then runtimeDbPasswordCurLoc1 = D_pwd
        Dim CurLocSource As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & CurLocMdb & ";Persist Security Info=False;Jet OLEDB:Database Password=" & runtimeDbPasswordCurLoc1
        ConnCurLoc.Open(CurLocSource)

        Dim rsTmp1 As New ADODB.Recordset
        Dim rsCurLoc As New ADODB.Recordset
        Dim rsCurLoc1 As New ADODB.Recordset
        Dim rsCurLoc2 As New ADODB.Recordset
        Dim rsCurLoc4 As New ADODB.Recordset, mImpCount As Integer = 0
        Dim lTaxStr As String, lPartyStr As String, lUnitStr As String, lProdStr As String, mProdno As Integer, strGP As String, mUnitName As String
        Dim mTmpQ As String, mTmp3 As String, mTmp4 As String, mAC As Integer, mPartyName As String, mAccount As Integer, mCompNo As Integer, mchemsno, mdruggroupsno, mdiagnosissno, msno As String, mdrugchanged As Integer, mdiagnosis As String, mdruggroup As String
        Dim sTmpQ As String, mIn As Integer, mCp As Integer, lGp As Integer, lUnit As Integer, iCount As Integer, iUnitCount As Integer, iPartyCount As Integer
        Dim updPno1 As Double, mTaxName As String, mTaxAttr As Double, mOldUnit As Double, mCompanyName As String, mCompName As String, mNewCompNo As Integer, mOldSno As String, mDetName As String, mDiagSno As String, j As Integer, k As Integer
        ' The exclusion lists name the columns the import supplies itself. For Product, mTmp3
        ' provides Pno1 and, when the grid has them, Groupname, PurchaseTax, SaleTax, Unit and
        ' Company, so these stay out of lProdStr and each column appears once. Party and Unit drop
        ' only their key, which is replaced by a newly allocated number. Taxplan copies every
        ' shared column unchanged.
        lTaxStr = Sk_ImpProdSameField("Taxplan", "Taxplan", Conn1, ConnCurLoc, "")
        lProdStr = Sk_ImpProdSameField("Product", "Product", Conn1, ConnCurLoc, "Pno1,Company,Groupname,Unit,PurchaseTax,SaleTax")
        lPartyStr = Sk_ImpProdSameField("Party", "Party", Conn1, ConnCurLoc, "Pcode")
        lUnitStr = Sk_ImpProdSameField("Unit", "Unit", Conn1, ConnCurLoc, "Unitno")
        With SK_FrmImpProduct
            ' Row 0 is the header; only rows with a 1 in flag column 17 are processed.
            For iUnitCount = 1 To .MSHFlexGrid1.Rows - 1
                If Val(.MSHFlexGrid1.get_TextMatrix(iUnitCount, 17)) = 1 Then
                    sTmpQ = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 1) : lGp = 0
                    ' A product whose trimmed name already exists locally is skipped entirely: it
                    ' is not copied, not counted in mImpCount and not added to P_Tgt. Single
                    ' quotes in names are doubled so the SQL literal stays intact.
                    rsTmp1.Open("Select * From Product Where Ltrim(Rtrim(Pname)) = '" & sTmpQ.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                    lGp = rsTmp1.RecordCount
                    If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                    If Val(lGp) = 0 Then
                        ' New keys follow one pattern throughout: the local maximum of the numeric
                        ' value plus one, or 1 when that sum is not positive. In the one-line If,
                        ' both statements after Else belong to the Else branch. Example: local
                        ' Pno1 values up to 56 give mProdno 57.
                        rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select max(val(Pno1)) as sv From Product", ConnCurLoc, 3, 2)
                        mIn = rsTmp1.Fields(0).Value : mIn = mIn + 1
                        If mIn > 0 Then mProdno = mIn Else mIn = 1 : mProdno = mIn
                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                        ' The old Pno1 must be read before column 14 is overwritten with the new
                        ' number. It selects the source Product row and its composition links
                        ' later. mTmp3 starts the list of literal columns, for example "'57' As
                        ' Pno1".
                        updPno1 = Val(.MSHFlexGrid1.get_TextMatrix(iUnitCount, 14))
                        mTmp3 = "'" & mProdno & "' As Pno1"
                        .MSHFlexGrid1.set_TextMatrix(iUnitCount, 14, Val(mProdno))
                        strGP = ""
                        If .MSHFlexGrid1.get_TextMatrix(iUnitCount, 11).Trim <> "" Then
                            strGP = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 11)
                            ' The group name goes through a no-op update on ConnCurLoc. The source
                            ' group row is copied with SELECT * only when ConnCurLoc.Attributes
                            ' reads 0 afterwards. Either way, the new product's Groupname is the
                            ' grid text.
                            ConnCurLoc.Execute("Update [group] Set Groupname = Groupname Where Ltrim(Rtrim(Groupname)) = '" & strGP.Trim.Replace("'", "''") & "'")
                            mAC = ConnCurLoc.Attributes
                            If mAC = 0 Then mTmpQ = "INSERT INTO [group] SELECT * FROM [MS Access;Database=" & mDbName & ";].[group] aa Where Ltrim(Rtrim(Groupname)) = '" & strGP.Trim.Replace("'", "''") & "'" : ConnCurLoc.Execute(mTmpQ)
                            mTmp3 = mTmp3 & ",'" & strGP.Replace("'", "''") & "' As Groupname"
                        End If
                        ' The purchase tax plan row is copied under the same Attributes test,
                        ' after which its account party is resolved. A local party with the same
                        ' name is reused; otherwise the source party is copied under a new Pcode.
                        ' mTmp3 gets the tax name as PurchaseTax whether or not anything was
                        ' copied.
                        If .MSHFlexGrid1.get_TextMatrix(iUnitCount, 6).Trim <> "" Then 'pur
                            mTaxName = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 6)
                            ConnCurLoc.Execute("Update Taxplan Set Taxname = Taxname Where Ltrim(Rtrim(Taxname)) = '" & mTaxName.Trim.Replace("'", "''") & "'")
                            mTaxAttr = ConnCurLoc.Attributes
                            If mTaxAttr = 0 Then
                                mTmpQ = "INSERT INTO Taxplan SELECT " & lTaxStr & " FROM [MS Access;Database=" & mDbName & ";].[Taxplan] aa Where Ltrim(Rtrim(Taxname)) = '" & mTaxName.Trim.Replace("'", "''") & "'" : ConnCurLoc.Execute(mTmpQ)
                                ' The account code and party name come from the source, joined on
                                ' Taxplan.account = Party.Pcode. A null or blank value gives 0 or
                                ' an empty name, and an empty name skips the party step.
                                rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select Taxplan.Account As Account,Party.Pname As Party From Taxplan INNER JOIN Party On Taxplan.account = Party.Pcode Where Ltrim(Rtrim(Taxplan.Taxname)) = '" & mTaxName.Trim.Replace("'", "''") & "'", Conn1, 3, 2)
                                N = rsTmp1.RecordCount
                                If Not IsDBNull(rsTmp1.Fields("Account").Value) Then
                                    If CStr(rsTmp1.Fields("Account").Value) <> "" Then mAccount = rsTmp1.Fields("Account").Value Else mAccount = 0
                                Else
                                    mAccount = 0
                                End If
                                If Not IsDBNull(rsTmp1.Fields("Party").Value) Then
                                    If CStr(rsTmp1.Fields("Party").Value) <> "" Then mPartyName = rsTmp1.Fields("Party").Value Else mPartyName = ""
                                Else
                                    mPartyName = ""
                                End If
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                If mPartyName.Trim <> "" Then
                                    rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select * From Party Where Ltrim(Rtrim(Pname)) = '" & mPartyName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                    N = rsTmp1.RecordCount
                                    If N > 0 Then
                                        iPartyCount = rsTmp1.Fields("Pcode").Value
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                    Else
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                        rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select max(val(Pcode)) as sv From Party", ConnCurLoc, 3, 2)
                                        mIn = rsTmp1.Fields(0).Value : mIn = mIn + 1
                                        If mIn > 0 Then iPartyCount = mIn Else mIn = 1 : iPartyCount = mIn
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                        ' The copied party keeps every shared column except Pcode,
                                        ' which comes from iPartyCount. The source row is picked
                                        ' by its old code mAccount.
                                        ConnCurLoc.Execute("INSERT INTO Party SELECT " & iPartyCount & " As Pcode," & lPartyStr & " FROM [MS Access;Database=" & mDbName & ";].[Party] aa Where Pcode = (" & mAccount & ")")
                                    End If
                                End If
                            End If
                            mTmp3 = mTmp3 & ",'" & mTaxName.Replace("'", "''") & "' As PurchaseTax"
                        End If
                        ' Sale tax follows the same steps as purchase tax and ends by adding the
                        ' tax name as SaleTax.
                        If .MSHFlexGrid1.get_TextMatrix(iUnitCount, 7).Trim <> "" Then 'sale
                            mTaxName = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 7)
                            ConnCurLoc.Execute("Update Taxplan Set Taxname = Taxname Where Ltrim(Rtrim(Taxname)) = '" & mTaxName.Trim.Replace("'", "''") & "'")
                            mTaxAttr = ConnCurLoc.Attributes
                            If mTaxAttr = 0 Then
                                mTmpQ = "INSERT INTO Taxplan SELECT " & lTaxStr & " FROM [MS Access;Database=" & mDbName & ";].[Taxplan] aa Where Ltrim(Rtrim(Taxname)) = '" & mTaxName.Trim.Replace("'", "''") & "'" : ConnCurLoc.Execute(mTmpQ)
                                rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select Taxplan.Account As Account,Party.Pname As Party From Taxplan INNER JOIN Party On Taxplan.account = Party.Pcode Where Ltrim(Rtrim(Taxplan.Taxname)) = '" & LTrim(RTrim(mTaxName)).Replace("'", "''") & "'", Conn1, 3, 2)
                                If Not IsDBNull(rsTmp1.Fields("Account").Value) Then
                                    If CStr(rsTmp1.Fields("Account").Value) <> "" Then mAccount = rsTmp1.Fields("Account").Value Else mAccount = 0
                                Else
                                    mAccount = 0
                                End If
                                If Not IsDBNull(rsTmp1.Fields("Party").Value) Then
                                    If CStr(rsTmp1.Fields("Account").Value) <> "" Then mPartyName = rsTmp1.Fields("Party").Value Else mPartyName = ""
                                Else
                                    mPartyName = ""
                                End If
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                If mPartyName.Trim <> "" Then
                                    rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select * From Party Where Ltrim(Rtrim(Pname)) = '" & mPartyName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                    N = rsTmp1.RecordCount
                                    If N > 0 Then
                                        iPartyCount = rsTmp1.Fields("Pcode").Value
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                    Else
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                        rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select max(val(Pcode)) as sv From Party", ConnCurLoc, 3, 2)
                                        mIn = rsTmp1.Fields(0).Value : mIn = mIn + 1
                                        If mIn > 0 Then iPartyCount = mIn Else mIn = 1 : iPartyCount = mIn
                                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                        ConnCurLoc.Execute("INSERT INTO Party SELECT '" & iPartyCount & "' As Pcode," & lPartyStr & " FROM [MS Access;Database=" & mDbName & ";].[Party] aa Where Pcode = (" & mAccount & ")")
                                    End If
                                End If
                            End If
                            mTmp3 = mTmp3 & ",'" & mTaxName.Replace("'", "''") & "' As SaleTax"
                        End If
                        ' A local unit with the grid's unit name is reused. Otherwise a new Unitno
                        ' is allocated, and the source unit with the old number from column 16 is
                        ' copied under it. Column 16 then holds the local number, which P_Tgt
                        ' receives later.
                        If .MSHFlexGrid1.get_TextMatrix(iUnitCount, 2).Trim <> "" Then
                            mUnitName = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 2)
                            mOldUnit = Val(.MSHFlexGrid1.get_TextMatrix(iUnitCount, 16))
                            rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select * From Unit Where Ltrim(Rtrim(Unitname)) = '" & mUnitName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                            N = rsTmp1.RecordCount
                            If N > 0 Then
                                lUnit = rsTmp1.Fields("unitno").Value
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                            Else
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select max(val(Unitno)) as sv From Unit", ConnCurLoc, 3, 2)
                                mIn = rsTmp1.Fields(0).Value : mIn = mIn + 1
                                If mIn > 0 Then lUnit = mIn Else mIn = 1 : lUnit = mIn
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                ConnCurLoc.Execute("INSERT INTO [Unit] SELECT " & lUnit & " As Unitno," & lUnitStr & " FROM [MS Access;Database=" & mDbName & ";].[Unit] aa Where Unitno = (" & mOldUnit & ")")
                            End If
                            mTmp3 = mTmp3 & ",'" & lUnit & "' As Unit"
                            '##3774
                            .MSHFlexGrid1.set_TextMatrix(iUnitCount, 16, Val(lUnit))
                        End If
                        ' The company is matched by the party name in column 12. When no local
                        ' party has that name, the old code in column 15 picks the source row to
                        ' copy. Column 15 then holds the local code.
                        If .MSHFlexGrid1.get_TextMatrix(iUnitCount, 12).Trim <> "" Then
                            mCompanyName = .MSHFlexGrid1.get_TextMatrix(iUnitCount, 12)
                            mCompNo = Val(.MSHFlexGrid1.get_TextMatrix(iUnitCount, 15))
                            rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select * From Party Where Ltrim(Rtrim(Pname)) = '" & mCompanyName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                            N = rsTmp1.RecordCount
                            If N > 0 Then
                                iPartyCount = rsTmp1.Fields("Pcode").Value
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                            Else
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                rsTmp1 = New ADODB.Recordset : rsTmp1.Open("Select max(val(Pcode)) as sv From Party", ConnCurLoc, 3, 2)
                                mIn = rsTmp1.Fields(0).Value : mIn = mIn + 1
                                If mIn > 0 Then iPartyCount = mIn Else mIn = 1 : iPartyCount = mIn
                                If rsTmp1 IsNot Nothing Then rsTmp1.Close()
                                ConnCurLoc.Execute("INSERT INTO Party SELECT '" & iPartyCount & "' As Pcode," & lPartyStr & " FROM [MS Access;Database=" & mDbName & ";].[Party] aa Where Pcode = (" & mCompNo & ")")
                            End If
                            mTmp3 = mTmp3 & ",'" & iPartyCount & "' As Company"
                            .MSHFlexGrid1.set_TextMatrix(iUnitCount, 15, Val(iPartyCount))
                        End If
                        ' The product row is copied from the source row whose Pno1 is the old
                        ' number, with mTmp3's literal columns first and lProdStr after them.
                        ' Example: mTmp3 "'57' As Pno1,'3' As Unit" with lProdStr "Pname,Pack1"
                        ' selects '57', '3', Pname and Pack1.
                        ConnCurLoc.Execute("INSERT INTO Product SELECT " & mTmp3 & "," & lProdStr & " FROM [MS Access;Database=" & mDbName & ";].[Product] aa Where Pno1 = (" & updPno1 & ")")
                        mImpCount = mImpCount + 1

                        ' Each composition linked to the old product in the source is carried
                        ' over. A local composition with the same name is reused as is, so its
                        ' chemical details are not copied again.
                        mTmpQ = "Select [Comp].Compno As Compno,[Comp].Compname As Compname From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno  Where prodcompdetail.Pno = (" & updPno1 & ")"
                        rsTmp1 = New ADODB.Recordset : rsTmp1.Open(mTmpQ, Conn1, 3, 2)
                        N = rsTmp1.RecordCount
                        ' Inner lookups use rsCurLoc1, rsCurLoc2 and rsCurLoc4, so rsTmp1, which
                        ' drives this loop, stays open until MoveNext reaches EOF.
                        While rsTmp1.EOF = False
                            mCompNo = rsTmp1.Fields("Compno").Value
                            If Not IsDBNull(rsTmp1.Fields("Compname").Value) Then mCompName = rsTmp1.Fields("Compname").Value Else mCompName = ""
                            rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From [Comp] Where Ltrim(Rtrim(ComPname)) = '" & mCompName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                            N = rsCurLoc2.RecordCount
                            If N > 0 Then
                                mNewCompNo = rsCurLoc2.Fields("Compno").Value
                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                            Else
                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Compno)) as sv From [Comp]", ConnCurLoc, 3, 2)
                                mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                If mIn > 0 Then mNewCompNo = mIn Else mIn = 1 : mNewCompNo = mIn
                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()

                                ' A new composition's chemical key is read from the source Comp
                                ' row's CompChno column. The loop checks that the column exists
                                ' before reading it. A missing, null or blank value leaves k at 0,
                                ' and the composition is then copied without a chemical.
                                rsCurLoc4 = New ADODB.Recordset : rsCurLoc4.Open("Select * From [Comp] Where Compno = (" & mCompNo & ")", Conn1, 3, 2)
                                k = 0
                                For j = 0 To rsCurLoc4.Fields.Count - 1
                                    If UCase(rsCurLoc4.Fields(j).Name) = "COMPCHNO" Then
                                        If Not IsDBNull(rsCurLoc4.Fields("CompChno").Value) Then
                                            If rsCurLoc4.Fields("CompChno").Value.ToString <> "" Then k = rsCurLoc4.Fields("CompChno").Value Else k = 0
                                        Else
                                            k = 0
                                        End If
                                        Exit For
                                    End If
                                Next
                                If rsCurLoc4 IsNot Nothing Then rsCurLoc4.Close()
                                ' A local chemical with the same name is reused, and none of its
                                ' drug group or detail rows are copied. A new chemical gets a new
                                ' Sno and takes its drug group, and that group's diagnosis, from
                                ' same-name local rows or from copies made under new numbers. Only
                                ' then is the chemical itself inserted.
                                If Val(k) > 0 Then
                                    rsCurLoc4 = New ADODB.Recordset : rsCurLoc4.Open("Select * From CompChemical Where Sno = (" & k & ")", Conn1, 3, 2)

                                    If Not IsDBNull(rsCurLoc4.Fields("Chemicalname").Value) Then
                                        If rsCurLoc4.Fields("Chemicalname").Value.ToString <> "" Then mchemsno = rsCurLoc4.Fields("Chemicalname").Value Else mchemsno = ""
                                    Else
                                        mchemsno = ""
                                    End If
                                    If Not IsDBNull(rsCurLoc4.Fields("Druggroup").Value) Then
                                        If rsCurLoc4.Fields("Druggroup").Value.ToString <> "" Then mdruggroupsno = rsCurLoc4.Fields("Druggroup").Value Else mdruggroupsno = 0
                                    Else
                                        mdruggroupsno = 0
                                    End If

                                    If rsCurLoc4 IsNot Nothing Then rsCurLoc4.Close()

                                    ' A blank chemical name inserts the composition without
                                    ' CompChno, as in the k = 0 case.
                                    If Trim(mchemsno) <> "" Then
                                        rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompChemical Where Ltrim(Rtrim(Chemicalname)) = '" & mchemsno.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                        N = rsCurLoc2.RecordCount
                                        If N > 0 Then
                                            msno = rsCurLoc2.Fields("Sno").Value
                                            If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                        Else
                                            If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                            rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompChemical", ConnCurLoc, 3, 2)
                                            mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                            If mIn > 0 Then msno = mIn Else mIn = 1 : msno = mIn
                                            If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()

                                            rsCurLoc4 = New ADODB.Recordset
                                            '##7222
                                            rsCurLoc4.Open("Select * From CompDrugGroup Where Sno = (" & mdruggroupsno & ")", Conn1, 3, 2)
                                            If Not IsDBNull(rsCurLoc4.Fields("Druggroup").Value) Then
                                                If rsCurLoc4.Fields("Druggroup").Value.ToString <> "" Then mdruggroup = rsCurLoc4.Fields("Druggroup").Value Else mdruggroup = ""
                                            Else
                                                mdruggroup = ""
                                            End If
                                            If Not IsDBNull(rsCurLoc4.Fields("Diagnosis").Value) Then
                                                If rsCurLoc4.Fields("Diagnosis").Value.ToString <> "" Then mdiagnosissno = rsCurLoc4.Fields("Diagnosis").Value Else mdiagnosissno = ""
                                            Else
                                                mdiagnosissno = ""
                                            End If
                                            If rsCurLoc4 IsNot Nothing Then rsCurLoc4.Close()

                                            ' The drug group is matched by name. Only a new group
                                            ' resolves its diagnosis, matched by name or copied
                                            ' under a new Sno, and the group is inserted with the
                                            ' local diagnosis number mDiagSno.
                                            rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompDrugGroup Where Ltrim(Rtrim(Druggroup)) = '" & mdruggroup.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                            N = rsCurLoc2.RecordCount
                                            If N > 0 Then
                                                mdrugchanged = rsCurLoc2.Fields("Sno").Value
                                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                            Else
                                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompDrugGroup", ConnCurLoc, 3, 2)
                                                mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                If mIn > 0 Then mdrugchanged = mIn Else mIn = 1 : mdrugchanged = mIn
                                                If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                rsCurLoc4 = New ADODB.Recordset : rsCurLoc4.Open("Select * From CompDiagnosis Where Sno = (" & mdiagnosissno & ")", Conn1, 3, 2)

                                                If Not IsDBNull(rsCurLoc4.Fields("Diagnosisname").Value) Then
                                                    If rsCurLoc4.Fields("Diagnosisname").Value.ToString <> "" Then mdiagnosis = rsCurLoc4.Fields("Diagnosisname").Value Else mdiagnosis = ""
                                                Else
                                                    mdiagnosis = ""
                                                End If
                                                If rsCurLoc4 IsNot Nothing Then rsCurLoc4.Close()
                                                '##7222
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompDiagnosis Where Ltrim(Rtrim(Diagnosisname)) = '" & mdiagnosis.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                                N = rsCurLoc2.RecordCount
                                                If N > 0 Then
                                                    mDiagSno = rsCurLoc2.Fields("Sno").Value
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                Else
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompDiagnosis", ConnCurLoc, 3, 2)
                                                    mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                    If mIn > 0 Then mDiagSno = mIn Else mIn = 1 : mDiagSno = mIn
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    ConnCurLoc.Execute("INSERT INTO CompDiagnosis SELECT '" & mDiagSno & "' As Sno,Diagnosisname FROM [MS Access;Database=" & mDbName & ";].[CompDiagnosis] aa Where Sno = (" & mdiagnosissno & ")")
                                                End If
                                                ConnCurLoc.Execute("INSERT INTO CompDrugGroup SELECT '" & mdrugchanged & "' As Sno,'" & mdruggroup.Replace("'", "''") & "' As Druggroup,'" & mDiagSno & "' As Diagnosis FROM [MS Access;Database=" & mDbName & ";].[CompDrugGroup] aa Where Sno = (" & mdruggroupsno & ")")
                                            End If
                                            ' The chemical is inserted after its drug group so
                                            ' that its Druggroup column can hold the local number
                                            ' mdrugchanged.
                                            ConnCurLoc.Execute("INSERT INTO CompChemical SELECT '" & msno & "' As Sno,'" & mchemsno.Replace("'", "''") & "' As Chemicalname," & mdrugchanged & " As Druggroup FROM [MS Access;Database=" & mDbName & ";].[CompChemical] aa Where Sno = (" & k & ")")
                                            '##7222
                                            rsCurLoc1 = New ADODB.Recordset : mTmp4 = "Select CompContraInd.Sno As Sno,CompContraInd.Sname As Sname From CompChemicalContraInddetail INNER JOIN CompContraInd On CompChemicalContraInddetail.ContraIndication = CompContraInd.Sno  Where CompChemicalContraInddetail.Sno = (" & k & ")"
                                            rsCurLoc1.Open(mTmp4, Conn1, 3, 2)

                                            While rsCurLoc1.EOF = False
                                                mOldSno = rsCurLoc1.Fields("Sno").Value
                                                If Not IsDBNull(rsCurLoc1.Fields("Sname").Value) Then mDetName = rsCurLoc1.Fields("Sname").Value Else mDetName = ""
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompContraInd Where Ltrim(Rtrim(Sname)) = '" & mDetName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                                N = rsCurLoc2.RecordCount
                                                If N > 0 Then
                                                    mCp = rsCurLoc2.Fields("Sno").Value
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                Else
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompContraInd", ConnCurLoc, 3, 2)
                                                    mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                    If mIn > 0 Then mCp = mIn Else mIn = 1 : mCp = mIn
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    ConnCurLoc.Execute("INSERT INTO CompContraInd SELECT '" & mCp & "' As Sno,Sname FROM [MS Access;Database=" & mDbName & ";].[CompContraInd] aa Where Sno = (" & mOldSno & ")")
                                                End If
                                                ' The detail row is selected in the source by old
                                                ' chemical k and old lookup number mOldSno, and both
                                                ' keys are replaced by local ones.
                                                ConnCurLoc.Execute("INSERT INTO CompChemicalContraInddetail SELECT '" & msno & "' As Sno,'" & mCp & "' As ContraIndication FROM [MS Access;Database=" & mDbName & ";].[CompChemicalContraInddetail] aa Where Sno = (" & k & ") And ContraIndication = (" & mOldSno & ")")
                                                rsCurLoc1.MoveNext()
                                            End While
                                            If rsCurLoc1 IsNot Nothing Then rsCurLoc1.Close()


                                            rsCurLoc1 = New ADODB.Recordset : mTmp4 = "Select Compdosage.Sno As Sno,Compdosage.Sname As Sname From CompChemicalDosagedetail INNER JOIN Compdosage On CompChemicalDosagedetail.Dosage = Compdosage.Sno  Where CompChemicalDosagedetail.Sno = (" & k & ")"
                                            rsCurLoc1.Open(mTmp4, Conn1, 3, 2)

                                            While rsCurLoc1.EOF = False
                                                mOldSno = rsCurLoc1.Fields("Sno").Value
                                                If Not IsDBNull(rsCurLoc1.Fields("Sname").Value) Then mDetName = rsCurLoc1.Fields("Sname").Value Else mDetName = ""
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From Compdosage Where Ltrim(Rtrim(Sname)) = '" & mDetName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                                N = rsCurLoc2.RecordCount
                                                If N > 0 Then
                                                    mCp = rsCurLoc2.Fields("Sno").Value
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                Else
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From Compdosage", ConnCurLoc, 3, 2)
                                                    mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                    If mIn > 0 Then mCp = mIn Else mIn = 1 : mCp = mIn
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    ConnCurLoc.Execute("INSERT INTO Compdosage SELECT '" & mCp & "' As Sno,Sname FROM [MS Access;Database=" & mDbName & ";].[Compdosage] aa Where Sno = (" & mOldSno & ")")
                                                End If
                                                ConnCurLoc.Execute("INSERT INTO CompChemicalDosagedetail SELECT '" & msno & "' As Sno,'" & mCp & "' As Dosage FROM [MS Access;Database=" & mDbName & ";].[CompChemicalDosagedetail] aa Where Sno = (" & k & ") And Dosage = (" & mOldSno & ")")
                                                rsCurLoc1.MoveNext()
                                            End While
                                            If rsCurLoc1 IsNot Nothing Then rsCurLoc1.Close()

                                            rsCurLoc1 = New ADODB.Recordset : mTmp4 = "Select CompIndication.Sno As Sno,CompIndication.Sname As Sname From CompChemicalInddetail INNER JOIN CompIndication On CompChemicalInddetail.Indication = CompIndication.Sno  Where CompChemicalInddetail.Sno = (" & k & ")"
                                            rsCurLoc1.Open(mTmp4, Conn1, 3, 2)

                                            While rsCurLoc1.EOF = False
                                                mOldSno = rsCurLoc1.Fields("Sno").Value
                                                If Not IsDBNull(rsCurLoc1.Fields("Sname").Value) Then mDetName = rsCurLoc1.Fields("Sname").Value Else mDetName = ""
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompIndication Where Ltrim(Rtrim(Sname)) = '" & mDetName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                                N = rsCurLoc2.RecordCount
                                                If N > 0 Then
                                                    mCp = rsCurLoc2.Fields("Sno").Value
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                Else
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompIndication", ConnCurLoc, 3, 2)
                                                    mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                    If mIn > 0 Then mCp = mIn Else mIn = 1 : mCp = mIn
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    ConnCurLoc.Execute("INSERT INTO CompIndication SELECT '" & mCp & "' As Sno,Sname FROM [MS Access;Database=" & mDbName & ";].[CompIndication] aa Where Sno = (" & mOldSno & ")")
                                                End If
                                                ConnCurLoc.Execute("INSERT INTO CompChemicalInddetail SELECT '" & msno & "' As Sno,'" & mCp & "' As Indication FROM [MS Access;Database=" & mDbName & ";].[CompChemicalInddetail] aa Where Sno = (" & k & ") And Indication = (" & mOldSno & ")")
                                                rsCurLoc1.MoveNext()
                                            End While
                                            If rsCurLoc1 IsNot Nothing Then rsCurLoc1.Close()

                                            rsCurLoc1 = New ADODB.Recordset : mTmp4 = "Select CompSideeffect.Sno As Sno,CompSideeffect.Sname As Sname From CompChemicalSideeffectdetail INNER JOIN CompSideeffect On CompChemicalSideeffectdetail.Sideeffect = CompSideeffect.Sno  Where CompChemicalSideeffectdetail.Sno = (" & k & ")"
                                            rsCurLoc1.Open(mTmp4, Conn1, 3, 2)

                                            While rsCurLoc1.EOF = False
                                                mOldSno = rsCurLoc1.Fields("Sno").Value
                                                If Not IsDBNull(rsCurLoc1.Fields("Sname").Value) Then mDetName = rsCurLoc1.Fields("Sname").Value Else mDetName = ""
                                                rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select * From CompSideeffect Where Ltrim(Rtrim(Sname)) = '" & mDetName.Trim.Replace("'", "''") & "'", ConnCurLoc, 3, 2)
                                                N = rsCurLoc2.RecordCount
                                                If N > 0 Then
                                                    mCp = rsCurLoc2.Fields("Sno").Value
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                Else
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    rsCurLoc2 = New ADODB.Recordset : rsCurLoc2.Open("Select max(val(Sno)) as sv From CompSideeffect", ConnCurLoc, 3, 2)
                                                    mIn = rsCurLoc2.Fields(0).Value : mIn = mIn + 1
                                                    If mIn > 0 Then mCp = mIn Else mIn = 1 : mCp = mIn
                                                    If rsCurLoc2 IsNot Nothing Then rsCurLoc2.Close()
                                                    ConnCurLoc.Execute("INSERT INTO CompSideeffect SELECT '" & mCp & "' As Sno,Sname FROM [MS Access;Database=" & mDbName & ";].[CompSideeffect] aa Where Sno = (" & mOldSno & ")")
                                                End If
                                                ConnCurLoc.Execute("INSERT INTO CompChemicalSideeffectdetail SELECT '" & msno & "' As Sno,'" & mCp & "' As Sideeffect FROM [MS Access;Database=" & mDbName & ";].[CompChemicalSideeffectdetail] aa Where Sno = (" & k & ") And Sideeffect = (" & mOldSno & ")")
                                                rsCurLoc1.MoveNext()
                                            End While
                                            If rsCurLoc1 IsNot Nothing Then rsCurLoc1.Close()
                                        End If
                                        ' The composition is inserted with its new Compno and the
                                        ' local chemical number msno; the other two branches
                                        ' insert it without CompChno.
                                        ConnCurLoc.Execute("INSERT INTO Comp SELECT '" & mNewCompNo & "' As Compno,Compname," & msno & " As CompChno FROM [MS Access;Database=" & mDbName & ";].[Comp] aa Where Compno = (" & mCompNo & ")")
                                    Else
                                        ConnCurLoc.Execute("INSERT INTO Comp SELECT '" & mNewCompNo & "' As Compno,Compname FROM [MS Access;Database=" & mDbName & ";].[Comp] aa Where Compno = (" & mCompNo & ")")
                                    End If
                                Else
                                    ConnCurLoc.Execute("INSERT INTO Comp SELECT '" & mNewCompNo & "' As Compno,Compname FROM [MS Access;Database=" & mDbName & ";].[Comp] aa Where Compno = (" & mCompNo & ")")
                                End If
                            End If
                            ' Runs for reused and new compositions alike. It links the new product
                            ' mProdno to the local composition number through the source link row
                            ' selected by the old numbers.
                            ConnCurLoc.Execute("INSERT INTO Prodcompdetail SELECT '" & mProdno & "' As Pno,'" & mNewCompNo & "' As Compno FROM [MS Access;Database=" & mDbName & ";].[Prodcompdetail] aa Where Compno = (" & mCompNo & ") And pno = (" & updPno1 & ")")
                            rsTmp1.MoveNext()
                        End While
                        If rsTmp1 IsNot Nothing Then rsTmp1.Close()


                        ' P_Tgt defaults to Nothing, and TypeOf on Nothing is False, so rows are
                        ' mirrored only when a flex grid is passed. Target columns 13 to 15
                        ' receive the local Pno1, party code and unit number where these were
                        ' written into the selection grid above.
                        If TypeOf (P_Tgt) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                            ' Growing Rows by one and writing at the old count appends the product
                            ' after the last row.
                            iCount = P_Tgt.rows : P_Tgt.rows = iCount + 1
                            P_Tgt.set_TextMatrix(iCount, 0, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 1))
                            P_Tgt.set_TextMatrix(iCount, 1, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 3))
                            P_Tgt.set_TextMatrix(iCount, 2, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 4))
                            P_Tgt.set_TextMatrix(iCount, 3, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 12))
                            P_Tgt.set_TextMatrix(iCount, 4, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 5))
                            P_Tgt.set_TextMatrix(iCount, 5, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 8))
                            P_Tgt.set_TextMatrix(iCount, 6, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 9))
                            P_Tgt.set_TextMatrix(iCount, 7, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 10))
                            P_Tgt.set_TextMatrix(iCount, 8, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 6))  ' pur tax
                            P_Tgt.set_TextMatrix(iCount, 9, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 7))  ' sale tax
                            P_Tgt.set_TextMatrix(iCount, 10, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 11))  ' group
                            P_Tgt.set_TextMatrix(iCount, 11, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 2))  ' unit
                            P_Tgt.set_TextMatrix(iCount, 12, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 13))  ' pcode
                            P_Tgt.set_TextMatrix(iCount, 13, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 14))  ' pno
                            P_Tgt.set_TextMatrix(iCount, 14, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 15))  ' company
                            P_Tgt.set_TextMatrix(iCount, 15, .MSHFlexGrid1.get_TextMatrix(iUnitCount, 16))  ' unit no
                            ' Keeps the target's first row as a fixed header once a data row sits
                            ' below it.
                            If P_Tgt.rows > 1 Then P_Tgt.FixedRows = 1
                        End If
                    End If
                End If
            Next iUnitCount
        End With
        ' Both connections are closed before logging. The user log records only the number of
        ' products actually inserted, and the form is unloaded whether or not anything was
        ' imported.
        If ConnCurLoc.State = 1 Then ConnCurLoc.Close()
        If Conn1.State = 1 Then Conn1.Close()
        If mImpCount > 0 Then PmsUtl.WriteUserlog_Thread("Product Bulk Import Entry", mImpCount.ToString, "MASTERCREATION", "", "", "", "", "", Nothing, 1, 0) '## 0089
        SK_ModExtraReport_2.Unload(SK_FrmImpProduct)
        iCount = Nothing : mCp = Nothing : mDetName = Nothing : mOldSno = Nothing : mDiagSno = Nothing : mdiagnosis = Nothing : mdrugchanged = Nothing : mdiagnosissno = Nothing : mdruggroup = Nothing : msno = Nothing : mdruggroupsno = Nothing : mchemsno = Nothing
        j = Nothing : k = Nothing : mNewCompNo = Nothing : mCompName = Nothing : mCompNo = Nothing : mCompanyName = Nothing : lUnit = Nothing : mOldUnit = Nothing : mUnitName = Nothing : iPartyCount = Nothing : mPartyName = Nothing : mAccount = Nothing
        mTaxAttr = Nothing : mTaxName = Nothing : mAC = Nothing : strGP = Nothing : mTmp3 = Nothing : updPno1 = Nothing : mProdno = Nothing : mIn = Nothing : lGp = Nothing : sTmpQ = Nothing : iUnitCount = Nothing
        lUnitStr = Nothing : lPartyStr = Nothing : lProdStr = Nothing : lTaxStr = Nothing : ActMdbPass = Nothing : CurLocMdb = Nothing : N = Nothing : WArea = Nothing : mDbName = Nothing : M_Path = Nothing : d3 = Nothing : fn = Nothing
        ConnCurLoc = Nothing : DbSource = Nothing : CurLocSource = Nothing : rsTmp1 = Nothing : rsCurLoc2 = Nothing : rsCurLoc4 = Nothing : rsCurLoc1 = Nothing : rsCurLoc = Nothing : mTmpQ = Nothing
    End Function

    ''' <summary>
    ''' Asks for a source .accdb file and strips line breaks, tabs and surrounding double quotes
    ''' from the chosen path. It saves the path in Parameter.Impproductpath, which
    ''' Sk_ImpProductFromExDb reads on its next run, and returns the cleaned path. A cancelled or
    ''' blank choice returns without saving anything.
    ''' </summary>
    Function Sk_BrowseForImpProdDb(ByRef P_Cmdg As Object)
        On Error Resume Next
        P_Cmdg.InitialDirectory = WArea
        P_Cmdg.Filter = "Access Files (*.accdb)|*.accdb"
        P_Cmdg.FilterIndex = 2
        P_Cmdg.ShowDialog()
        Dim mDbName As String = P_Cmdg.FileName
        '#######8405
        mDbName = mDbName.Trim.Replace(vbLf, "").Replace(vbCr, "").Replace(vbTab, "")
        ' A path wrapped in double quote characters loses them at both ends, while quotes inside
        ' the path stay.
        mDbName = mDbName.Trim(ChrW(34))
        If mDbName.Trim = "" Then
            Exit Function
        End If
        Dim rsTmp1 As New ADODB.Recordset, N As Integer
        ' Saves the path the same way Sk_ImpProductFromExDb does: an empty Parameter table gets a
        ' new row, otherwise the first row's field is overwritten and saved with UpdateBatch(1).
        rsTmp1.Open("Select * From Parameter", G_Con, 3, 2)
        N = rsTmp1.RecordCount
        If N = 0 Then
            rsTmp1.AddNew()
        End If
        rsTmp1.Fields("Impproductpath").Value = mDbName
        If N = 0 Then
            rsTmp1.Update()
        Else
            rsTmp1.UpdateBatch(1)
        End If
        If N = 0 Then rsTmp1.Update() Else rsTmp1.UpdateBatch(1)
        If rsTmp1 IsNot Nothing Then rsTmp1.Close()
        Sk_BrowseForImpProdDb = mDbName

        N = Nothing : mDbName = Nothing : rsTmp1 = Nothing
    End Function

End Module
