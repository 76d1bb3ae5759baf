' Drives the import-plan screen on SK_FrmImportExData and runs those plans. The plans copy records
' from FoxPro tables, Excel sheets or Access files into a table reached through the shared G_Con
' connection. A plan is one IMPEXDATA header row keyed by Sno, plus IMPEXDATADETAIL rows. While a
' plan is being edited, its detail rows live in the eight-column grid MSHFlexGrid1, which the
' save, load and import routines index by column position. Sk_OpenExTblConStr and the two
' field-list routines prepare a source; the grid routines add and take back detail rows;
' Sk_AcceptIMPPlanno and Sk_GetIMPPlanno save and load a plan by the serial in Text1; the two
' import routines read the grid row by row for every source record. Nearly every routine resumes
' at the next statement after a runtime error, so a failed step does not stop the steps after it.
Imports Microsoft.Office.Interop.Access

Module Sk_ModImportExData
    ''' <summary>
    ''' Holds the last value returned by Sk_SetProgress during the FoxPro import. A value above zero
    ''' makes that import close its recordsets and return early. It is kept at module level, so it
    ''' survives between calls.
    ''' </summary>
    Dim P_Proc As Object
    ''' <summary>
    ''' Fills Text14 with the names of the plain tables in P_Db, puts a fresh plan serial in Text1,
    ''' and shows the form at the screen's top-left corner.
    ''' </summary>
    Public Function Sk_OpenExDataImport(ByRef P_Db As Dao.Database)
        On Error GoTo L1
        ' This handler replaces the one set just above it. An error therefore jumps to L0, which
        ' clears the locals and leaves without showing the form.
        On Error GoTo L0
        Dim ll_tableDefAttributes As Integer
        Dim i As Integer
        Dim S As String = String.Empty
        With SK_FrmImportExData
            .Text14.Text = ""
            For i = 0 To P_Db.TableDefs.Count - 1
                ll_tableDefAttributes = P_Db.TableDefs(i).Attributes
                ' Only tables with an Attributes value of exactly 0 are listed, so DAO tables
                ' carrying any attribute flag, such as system or linked tables, are left out. For
                ' example, tables Items and Party give the text "ITEMS,PARTY".
                If ll_tableDefAttributes = 0 Then
                    S = P_Db.TableDefs(i).Name.ToUpper
                    ' The comma goes in only when the box already holds text, so the list has no
                    ' leading separator.
                    If .Text14.Text = "" Then
                        .Text14.Text = S
                    Else
                        .Text14.Text = .Text14.Text & "," & S
                    End If
                End If
            Next i
            ' Asks SK_NewMultiIntSNo for the next Sno of IMPEXDATA over G_Con. Sk_AcceptIMPPlanno
            ' calls the same helper again after saving a new plan.
            .Text1.Text = SK_NewMultiIntSNo("Sno", "IMPEXDATA", G_Con, Nothing, "")
            .Left = 0
            .Top = 0
            .Show()
            .BringToFront()
        End With
        Exit Function
L0:
        S = Nothing
        ll_tableDefAttributes = Nothing
        i = Nothing
        Exit Function
L1:
        Resume Next
    End Function
    ''' <summary>
    ''' Shows P_Cmd starting in WArea and returns the chosen file path. If the dialog is not
    ''' confirmed, the return value stays unset and the caller receives Nothing.
    ''' </summary>
    Public Function Sk_GetExDataDir(ByRef P_Cmd As System.Windows.Forms.OpenFileDialog, ByRef P_DType As String) As String
        On Error Resume Next
        With SK_FrmImportExData
            P_Cmd.InitialDirectory = WArea
            ' The order of the filter entries fixes the 1-based FilterIndex values picked below: 1
            ' selects dbf, 2 selects xls and 3 selects mdb.
            P_Cmd.Filter = "MS-FOXPRO (*.dbf)|*.dbf|MS-EXCEL FILES (*.xls)|*.xls|MS-ACCESS (*.mdb)|*.mdb"
            ' A P_DType that matches none of the three names leaves FilterIndex at whatever value
            ' the dialog already had.
            If P_DType = "MS-FOXPRO" Then
                P_Cmd.FilterIndex = 1
            End If
            If P_DType = "MS-EXCEL" Then
                P_Cmd.FilterIndex = 2
            End If
            If P_DType = "MS-ACCESS" Then
                P_Cmd.FilterIndex = 3
            End If
            If P_Cmd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Sk_GetExDataDir = P_Cmd.FileName
                ' The focus choice reads the data type shown in Text10, not P_DType. For Access,
                ' the table name box Text5 is next; for the other types, the target box Text6 is
                ' next.
                If .Text10.Text = "MS-ACCESS" Then
                    .Text5.Focus()
                Else
                    .Text6.Focus()
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Returns an ADO connection string for the file path held in P_Nbox. When P_EType is 1, the
    ''' string is for a FoxPro table through ODBC; any other value gives an ACE OLE DB string for
    ''' the file itself.
    ''' </summary>
    Public Function Sk_OpenExTblConStr(ByRef P_Nbox As System.Windows.Forms.TextBox, Optional ByRef P_EType As Integer = 0)
        On Error GoTo L0
        Dim ConStr As Object
        Dim TblName As String = String.Empty
        Dim DbfName As String = String.Empty
        Dim DbPath As String = String.Empty
        Dim TPath As String = String.Empty
        Dim strrt As String = String.Empty
        Dim NameParts() As String
        Dim tt As Integer
        Dim qq As String = String.Empty
        With SK_FrmImportExData
            ' The FoxPro driver opens a folder of DBF files, so the path must be split into a
            ' folder and a file name.
            If P_EType = 1 Then
                ' qq receives the trimmed length as text, and the loop turns it back into a
                ' number. The scan runs from the last character backwards, so it stops at the
                ' final backslash.
                qq = P_Nbox.Text.Trim.Length
                ' Example: for "C:\Data\ITEM.DBF" (16 characters), the backslash is found at
                ' position 8. DbPath becomes "C:\Data" and TPath becomes the right 8 characters,
                ' "ITEM.DBF".
                For tt = qq To 1 Step -1
                    strrt = Mid(P_Nbox.Text, tt, 1)
                    If strrt = "\" Then
                        DbPath = Left(P_Nbox.Text, tt - 1)
                        TPath = Right(P_Nbox.Text, qq - tt)
                        Exit For
                    End If
                Next
                ' "ITEM.DBF" splits into "ITEM" and "DBF". A name without a dot has no second
                ' part, so that index raises an error and execution resumes with TblName still
                ' empty.
                NameParts = Split(TPath, ".")
                DbfName = NameParts(0)
                TblName = NameParts(1)
                ' SourceDB takes the folder, not the file. The table itself is later named in the
                ' SELECT issued by Sk_GetExTblFields or the import routine.
                ConStr = "Provider=MSDASQL.1;Persist Security Info=False;Extended Properties=DSN=Visual FoxPro Tables;" & _
                         "UID=;SourceDB=" & DbPath & ";SourceType=DBF;" & _
                         "Exclusive=No;BackgroundFetch=Yes;Collate=Machine;"
                ' Text5 shows the table name without its extension, and Sk_AcceptIMPPlanno stores
                ' it as ExtTable.
                .Text5.Text = DbfName
                Sk_OpenExTblConStr = ConStr
            Else
                ' Here the whole file path is the data source. This branch has no step that fills
                ' Text5.
                ConStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
               "Data Source=" & P_Nbox.Text & ";Persist Security Info=False"
                Sk_OpenExTblConStr = ConStr
            End If
        End With

        ConStr = Nothing
        TblName = Nothing
        DbfName = Nothing
        DbPath = Nothing
        TPath = Nothing
        NameParts = Nothing
        tt = Nothing
        strrt = Nothing
        qq = Nothing
        Exit Function
L0:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns the source table's column names in upper case, joined by commas. Only field metadata
    ''' is read: the rows are opened but never visited.
    ''' </summary>
    Public Function Sk_GetExTblFields(ByRef P_Tbl As Object, ByRef P_Con As ADODB.Connection)
        On Error Resume Next
        Dim I As Integer
        Dim SqlStr As String = String.Empty
        Dim AllFlds As String = String.Empty
        Dim TmpF As String = String.Empty
        Dim Rs As ADODB.Recordset
        ' A blank table name skips everything, and the function returns Nothing.
        If P_Tbl.trim <> "" Then
            Rs = New ADODB.Recordset
            ' The brackets let table names that contain spaces pass through the SELECT.
            SqlStr = "Select * From [" & P_Tbl & "]"
            Rs.Open(SqlStr, P_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Example: columns Code and Name give "CODE,NAME".
            For I = 0 To Rs.Fields.Count - 1
                TmpF = Rs.Fields(I).Name.ToUpper
                If AllFlds = "" Then
                    AllFlds = TmpF
                Else
                    AllFlds = AllFlds & "," & TmpF
                End If
            Next
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            Sk_GetExTblFields = AllFlds
        End If
        AllFlds = Nothing
        TmpF = Nothing
        I = Nothing
        Rs = Nothing
        SqlStr = Nothing
    End Function
    ''' <summary>
    ''' Opens the workbook P_FIle in a hidden Excel instance through COM and reads the header row of
    ''' the active sheet. It returns the non-blank headers joined by commas and writes the workbook
    ''' name without its extension into P_Nbox.
    ''' </summary>
    Public Function Sk_GetExTblFieldsExcel(ByRef P_FIle As Object, ByRef P_Nbox As System.Windows.Forms.TextBox)
        On Error Resume Next
        Dim AllFlds As String = String.Empty
        Dim TmpF As String = String.Empty
        Dim SCol As Integer
        Dim DbfName As String = String.Empty
        Dim I As Integer
        Dim xlapp As Object
        ' Late binding through CreateObject means no Excel type library is referenced. Every
        ' member call below is resolved at run time.
        xlapp = CreateObject("Excel.Application")
        xlapp.Visible = False
        xlapp.Workbooks.Open(P_FIle)
        ' The loop runs over every column of the sheet, not just the used range, so a wide sheet
        ' makes it long. Blank header cells are skipped rather than kept as empty entries.
        For I = 1 To xlapp.Columns.Count
            ' The Text property gives the cell as displayed, so numeric headers arrive in their
            ' formatted form.
            TmpF = xlapp.cells(1, I).Text
            If TmpF.Trim <> "" Then
                If AllFlds = "" Then
                    AllFlds = TmpF
                Else
                    AllFlds = AllFlds & "," & TmpF
                End If
            End If
        Next
        Sk_GetExTblFieldsExcel = AllFlds
        ' Example: workbook "stock.xls" becomes "STOCK.XLS", which is 9 characters. Dropping the
        ' last 4 leaves "STOCK". The cut assumes a three-letter extension.
        DbfName = xlapp.ActiveWorkbook.Name
        DbfName = DbfName.ToUpper
        SCol = DbfName.Trim.Length
        P_Nbox.Text = Left(DbfName, SCol - 4)
        ' Both the active workbook and the workbook collection are closed before xlapp is
        ' released.
        xlapp.ActiveWorkbook.close()
        xlapp.Workbooks.close()

        SCol = Nothing
        DbfName = Nothing
        TmpF = Nothing
        AllFlds = Nothing
        I = Nothing
        xlapp = Nothing

    End Function
    ''' <summary>
    ''' Empties MSHFlexGrid1 and rebuilds its header row for the eight plan-detail columns. Column
    ''' indices 0 to 7 must stay in this order, because saving, loading and both imports read the
    ''' cells by position.
    ''' </summary>
    Public Sub Sk_ResizeIMPPlandetailgrid()
        On Error GoTo L0
        With SK_FrmImportExData
            .MSHFlexGrid1.Clear()
            ' A second row exists only while the headers and the fixed row are set up. It is
            ' removed at the end, so a grid with no detail rows has Rows equal to 1.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 8
            ' Column 0 holds the destination column in the target table, and column 1 holds the
            ' mode: SFIELD, FIXED, AUTOINC or RELATION.
            .MSHFlexGrid1.set_TextMatrix(0, 0, "TARGET COL")
            .MSHFlexGrid1.set_ColWidth(0, 1700)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "IMP TYPE")
            .MSHFlexGrid1.set_ColWidth(1, 1400)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            ' The meaning of column 2 depends on the mode: a source column name, a constant value,
            ' or the starting number of an AUTOINC counter.
            .MSHFlexGrid1.set_TextMatrix(0, 2, "SOURCE COL")
            .MSHFlexGrid1.set_ColWidth(2, 1800)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            ' Column 3 holds a "Table.Column" pair used by RELATION rows. Column 4 holds
            ' "SourceColumn=KeyColumn" for the same lookup.
            .MSHFlexGrid1.set_TextMatrix(0, 3, "OTHER TABLE")
            .MSHFlexGrid1.set_ColWidth(3, 2000)
            .MSHFlexGrid1.set_ColAlignment(3, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 4, "RELATION(S=T)")
            .MSHFlexGrid1.set_ColWidth(4, 2100)
            .MSHFlexGrid1.set_ColAlignment(4, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

            ' Column 5 holds "YES" for columns that take part in the duplicate check during
            ' import. ADD1 and ADD2 are stored with the plan.
            .MSHFlexGrid1.set_TextMatrix(0, 5, "NO DUPL")
            .MSHFlexGrid1.set_ColWidth(5, 1250)
            .MSHFlexGrid1.set_ColAlignment(5, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 6, "ADD1")
            .MSHFlexGrid1.set_ColWidth(6, 1300)
            .MSHFlexGrid1.set_ColAlignment(6, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 7, "ADD2")
            .MSHFlexGrid1.set_ColWidth(7, 1400)
            .MSHFlexGrid1.set_ColAlignment(7, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)

            .MSHFlexGrid1.FixedCols = 0
            .MSHFlexGrid1.FixedRows = 1
            ' Dropping the temporary row leaves only the header, which Sk_AcceptIMPPlanno treats
            ' as an empty plan.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
        End With
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks the entry boxes and appends one detail row to the end of the grid. It then clears
    ''' most of the boxes for the next entry.
    ''' </summary>
    Public Sub SK_FillIMPPlandetail()
        On Error Resume Next
        Dim R As Integer
        With SK_FrmImportExData
            ' Target column, mode and source column are required. Other table, relation, NO DUPL
            ' and the ADD values may be blank.
            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter Target Col ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            If .Text4.Text.Trim = "" Then
                MsgBox("Please Enter IMP Type ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If .Text7.Text.Trim = "" Then
                MsgBox("Please Enter Source Col ???", MsgBoxStyle.Information)
                .Text7.Focus()
                Exit Sub
            End If
            ' The new row index equals the old row count. Example: with only the header, Rows is
            ' 1, so R is 1 and Rows becomes 2.
            R = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = R + 1
            .MSHFlexGrid1.set_TextMatrix(R, 0, (.Text3.Text.Trim))
            .MSHFlexGrid1.set_TextMatrix(R, 1, (.Text4.Text.Trim))
            .MSHFlexGrid1.set_TextMatrix(R, 2, (.Text7.Text.Trim))
            .MSHFlexGrid1.set_TextMatrix(R, 3, (.Text8.Text.Trim))
            .MSHFlexGrid1.set_TextMatrix(R, 4, (.Text9.Text.Trim))
            ' An unchecked box leaves cell 5 empty rather than writing "NO". The save routine
            ' tests only for "YES".
            If .Check3.Checked = True Then
                .MSHFlexGrid1.set_TextMatrix(R, 5, "YES")
            End If
            ' Text19 and Text20 are not cleared afterwards, so their values carry over into the
            ' next row entered.
            .MSHFlexGrid1.set_TextMatrix(R, 6, (.Text19.Text.Trim))
            .MSHFlexGrid1.set_TextMatrix(R, 7, (.Text20.Text.Trim))
            ' Re-setting FixedRows keeps the header fixed once a data row exists.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
            .Text3.Text = ""
            .Text4.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Check3.Checked = False
            .Text3.Focus()
        End With
        R = Nothing
    End Sub
    ''' <summary>
    ''' Copies the selected grid row back into the entry boxes and removes it from the grid. An edit
    ''' is therefore a removal followed by SK_FillIMPPlandetail, which appends, so the edited row
    ''' ends up last.
    ''' </summary>
    Public Sub SK_RemoveIMPPlandetailItem()
        On Error Resume Next
        Dim R As Integer
        With SK_FrmImportExData
            R = .MSHFlexGrid1.Row
            ' Row 0 is the header, so selecting it does nothing.
            If R > 0 Then
                .Text3.Text = .MSHFlexGrid1.get_TextMatrix(R, 0)
                .Text4.Text = .MSHFlexGrid1.get_TextMatrix(R, 1)
                .Text7.Text = .MSHFlexGrid1.get_TextMatrix(R, 2)
                .Text8.Text = .MSHFlexGrid1.get_TextMatrix(R, 3)
                .Text9.Text = .MSHFlexGrid1.get_TextMatrix(R, 4)
                If .MSHFlexGrid1.get_TextMatrix(R, 5) = "YES" Then
                    .Check3.Checked = True
                Else
                    .Check3.Checked = False
                End If
                .Text19.Text = .MSHFlexGrid1.get_TextMatrix(R, 6)
                .Text20.Text = .MSHFlexGrid1.get_TextMatrix(R, 7)
                ' Moving the row to the last position lets the shrink of Rows below delete exactly
                ' that row and keep the others in order.
                .MSHFlexGrid1.set_RowPosition(R, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .Text3.Focus()
            End If
        End With
        R = Nothing
    End Sub
    ''' <summary>
    ''' Saves the plan shown on the form. It first replaces every IMPEXDATADETAIL row for the serial
    ''' in Text1 with the grid rows, then inserts or updates the single IMPEXDATA header row for
    ''' that serial.
    ''' </summary>
    Public Sub Sk_AcceptIMPPlanno()
        On Error GoTo L0
        ' This replaces the GoTo handler set on the line above, so errors resume at the next
        ' statement instead of jumping to L0.
        On Error Resume Next
        Dim FindExRec As Integer
        Dim R As Integer
        Dim Rs As ADODB.Recordset
        Dim sql As String = String.Empty
        Dim SqlStr As String = String.Empty
        Dim FindExRecStr As String = String.Empty
        With SK_FrmImportExData
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Serial No ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' Val turns non-numeric text into 0, so a serial such as "abc" is also rejected here.
            If Val(.Text1.Text) = "0" Then
                MsgBox("Serial No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text11.Text.Trim = "" Then
                MsgBox("Please Enter Plan Name ???", MsgBoxStyle.Information)
                .Text11.Focus()
                Exit Sub
            End If
            If .Text10.Text.Trim = "" Then
                MsgBox("Please Enter Ex. Data Type ???", MsgBoxStyle.Information)
                .Text10.Focus()
                Exit Sub
            End If
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Import From ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If .Text6.Text.Trim = "" Then
                MsgBox("Please Enter Import To ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If
            ' A grid with only its header row has no detail rows to save.
            If .MSHFlexGrid1.Rows = 1 Then

                MsgBox("Please Enter Imp-Plan Detail ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            Rs = New ADODB.Recordset
            ' Removing all old detail rows first means a re-save never leaves stale or duplicated
            ' details behind.
            sql = "Delete * From IMPEXDATADETAIL Where Sno = " & "(" & Val(.Text1.Text) & ")"
            ' A DELETE returns no rows, so the recordset stays closed after Open and can be
            ' reopened in the loop below.
            Rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For R = 1 To .MSHFlexGrid1.Rows - 1
                SqlStr = "Select * From IMPEXDATADETAIL"
                ' The table is reopened for each grid row, and the recordset is closed after each
                ' Update, so every detail row is written on its own.
                Rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Rs.AddNew()
                Rs.Fields("Sno").Value = Val(.Text1.Text)
                ' Blank cells are not assigned, so those columns keep whatever the table gives a
                ' new row by default.
                If .MSHFlexGrid1.get_TextMatrix(R, 0).Trim <> "" Then
                    Rs.Fields("TargetCol").Value = (.MSHFlexGrid1.get_TextMatrix(R, 0)).Trim
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 1).Trim <> "" Then
                    Rs.Fields("ImpType").Value = (.MSHFlexGrid1.get_TextMatrix(R, 1)).Trim
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 2).Trim <> "" Then
                    Rs.Fields("SourceCol").Value = (.MSHFlexGrid1.get_TextMatrix(R, 2)).Trim
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 3).Trim <> "" Then
                    Rs.Fields("OtherTable").Value = (.MSHFlexGrid1.get_TextMatrix(R, 3)).Trim
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 4).Trim <> "" Then
                    Rs.Fields("Relation").Value = (.MSHFlexGrid1.get_TextMatrix(R, 4)).Trim
                End If
                ' Only "YES" sets NoDuplicate; any other cell content leaves the column
                ' unassigned.
                If .MSHFlexGrid1.get_TextMatrix(R, 5).Trim = "YES" Then
                    Rs.Fields("NoDuplicate").Value = True
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 6).Trim <> "" Then
                    Rs.Fields("Add1").Value = (.MSHFlexGrid1.get_TextMatrix(R, 6)).Trim
                End If
                If .MSHFlexGrid1.get_TextMatrix(R, 7).Trim <> "" Then
                    Rs.Fields("Add2").Value = (.MSHFlexGrid1.get_TextMatrix(R, 7)).Trim
                End If
                Rs.Update()
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
            Next

            ' A static cursor gives an exact RecordCount, which decides between adding a new
            ' header row and changing the existing one.
            FindExRecStr = "Select * From IMPEXDATA Where Sno = " & "(" & Val(.Text1.Text) & ")"
            Rs.Open(FindExRecStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            FindExRec = Rs.RecordCount
            If FindExRec = 0 Then
                Rs.AddNew()
            End If
            If FindExRec = 0 Then
                ' The serial is written from the box text only when the row is new. An existing
                ' row keeps its Sno.
                Rs.Fields("Sno").Value = .Text1.Text
            End If
            ' A blank box skips its column, so clearing a box while modifying leaves the stored
            ' value unchanged.
            If .Text11.Text.Trim <> "" Then
                Rs.Fields("Sname").Value = (.Text11.Text.Trim)
            End If
            If .Text10.Text.Trim <> "" Then
                Rs.Fields("ExdataType").Value = (.Text10.Text.Trim)
            End If
            If .Text2.Text.Trim <> "" Then
                Rs.Fields("ImportFrom").Value = (.Text2.Text.Trim)
            End If
            If .Text5.Text.Trim <> "" Then
                Rs.Fields("ExtTable").Value = (.Text5.Text.Trim)
            End If
            If .Text6.Text.Trim <> "" Then
                Rs.Fields("ImportTo").Value = (.Text6.Text.Trim)
            End If
            If .Text12.Text.Trim <> "" Then
                Rs.Fields("SourceTbl").Value = (.Text12.Text.Trim)
            End If
            If .Text14.Text.Trim <> "" Then
                Rs.Fields("SourceTblFields").Value = (.Text14.Text.Trim)
            End If
            If .Text22.Text.Trim <> "" Then
                ' Planno is stored as a number; Val turns non-numeric text into 0.
                Rs.Fields("Planno").Value = (Val(.Text22.Text.Trim))
            End If

            ' A new row is committed with Update. An existing row is written with UpdateBatch,
            ' limited to the current record.
            If FindExRec = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If FindExRec = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            ' Command5 shows "&Accept" when Sk_GetIMPPlanno found no header for the serial. After
            ' a new plan is saved, Text1 gets the next free serial so another plan can be entered
            ' straight away.
            If .Command5.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("Sno", "IMPEXDATA", G_Con, Nothing, "")
                .Text11.Focus()
            Else
                .Text1.Focus()
            End If
        End With
        R = Nothing
        FindExRec = Nothing
        Rs = Nothing
        sql = Nothing
        SqlStr = Nothing
        FindExRecStr = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' After a Yes confirmation, deletes the plan whose serial is in Text1: all of its detail rows
    ''' first, then its header row if one exists.
    ''' </summary>
    Public Sub Sk_DeleteIMPPlanno()
        On Error Resume Next
        Dim CtrlDel As String = String.Empty
        Dim FindExRec As Integer
        Dim Ans As MsgBoxResult
        Dim Rs As ADODB.Recordset
        Dim SqlStr As String = String.Empty
        Dim FindExRecStr As String = String.Empty
        With SK_FrmImportExData
            Ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Ans = MsgBoxResult.Yes Then
                Rs = New ADODB.Recordset
                ' As in the save routine, the DELETE leaves the recordset closed, so the same
                ' object can open the header query next.
                SqlStr = "Delete * From IMPEXDATADETAIL Where Sno = " & "(" & Val(.Text1.Text) & ")"
                Rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                FindExRecStr = "Select * From IMPEXDATA Where Sno = " & "(" & Val(.Text1.Text) & ")"
                Rs.Open(FindExRecStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                ' A serial with no header row deletes only whatever detail rows it had.
                FindExRec = Rs.RecordCount
                If FindExRec > 0 Then
                    Rs.Delete()
                End If
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
                ' Setting Text1 to empty and then back to the old serial changes the text twice.
                ' Its text-changed event is raised even though the final value is the same as
                ' before.
                CtrlDel = .Text1.Text
                .Text1.Text = ""
                .Text1.Text = CtrlDel
                .Text1.Focus()
            End If
        End With
        CtrlDel = Nothing
        FindExRec = Nothing
        Ans = Nothing
        Rs = Nothing
        SqlStr = Nothing
        FindExRecStr = Nothing
    End Sub
    ''' <summary>
    ''' Loads the plan for the serial in Text1. It clears the entry boxes, refills the grid from
    ''' IMPEXDATADETAIL, copies the IMPEXDATA header fields into the boxes, and sets the Command5
    ''' caption that Sk_AcceptIMPPlanno reads.
    ''' </summary>
    Public Sub Sk_GetIMPPlanno()
        On Error GoTo L0
        Dim FindExRec As Integer
        Dim R As Integer
        Dim Rs As ADODB.Recordset
        Dim SqlStr As String = String.Empty
        Dim FindExRecStr As String = String.Empty
        With SK_FrmImportExData
            .Text19.Text = ""
            .Text20.Text = ""
            .Text10.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text11.Text = ""
            .Text6.Text = ""
            .Text12.Text = ""
            .Text13.Text = ""
            .Check1.Checked = False
            ' The grid is reset to just its header, so the rows loaded below replace any rows
            ' shown before.
            Call Sk_ResizeIMPPlandetailgrid()
            Rs = New ADODB.Recordset
            SqlStr = "Select * From IMPEXDATADETAIL Where Sno = " & "(" & Val(.Text1.Text) & ")"
            Rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Each detail row becomes one grid row, appended at index Rows in the same way as
            ' SK_FillIMPPlandetail.
            Do While Rs.EOF = False
                R = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = R + 1
                ' Null and empty values both become empty cells. This matches how blank cells were
                ' skipped when the plan was saved.
                If IsDBNull(Rs.Fields("TargetCol").Value) = False Then
                    If (Rs.Fields("TargetCol").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 0, Rs.Fields("TargetCol").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 0, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 0, "")
                End If

                If IsDBNull(Rs.Fields("ImpType").Value) = False Then
                    If (Rs.Fields("ImpType").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 1, Rs.Fields("ImpType").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 1, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 1, "")
                End If

                If IsDBNull(Rs.Fields("SourceCol").Value) = False Then
                    If (Rs.Fields("SourceCol").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 2, Rs.Fields("SourceCol").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 2, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 2, "")
                End If

                If IsDBNull(Rs.Fields("OtherTable").Value) = False Then
                    If (Rs.Fields("OtherTable").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 3, Rs.Fields("OtherTable").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 3, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 3, "")
                End If

                If IsDBNull(Rs.Fields("Relation").Value) = False Then
                    If (Rs.Fields("Relation").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 4, Rs.Fields("Relation").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 4, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 4, "")
                End If

                ' Only a stored True puts "YES" in column 5; any other value leaves the cell
                ' empty.
                If Rs.Fields("NoDuplicate").Value = True Then
                    .MSHFlexGrid1.set_TextMatrix(R, 5, "YES")
                End If

                If IsDBNull(Rs.Fields("add1").Value) = False Then
                    If (Rs.Fields("add1").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 6, Rs.Fields("add1").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 6, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 6, "")
                End If

                If IsDBNull(Rs.Fields("add2").Value) = False Then
                    If (Rs.Fields("add2").Value).ToString <> "" Then
                        .MSHFlexGrid1.set_TextMatrix(R, 7, Rs.Fields("add2").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(R, 7, "")
                    End If
                Else
                    .MSHFlexGrid1.set_TextMatrix(R, 7, "")
                End If
                Rs.MoveNext()
            Loop
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            ' Re-setting FixedRows keeps the header fixed once detail rows have been added.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If

            Rs = New ADODB.Recordset
            FindExRecStr = "Select * From IMPEXDATA Where Sno = " & "(" & Val(.Text1.Text) & ")"
            ' The static cursor gives an exact RecordCount, used to tell whether a header row
            ' exists.
            Rs.Open(FindExRecStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            FindExRec = Rs.RecordCount
            If FindExRec > 0 Then
                If IsDBNull(Rs.Fields("Sname").Value) = False Then
                    If (Rs.Fields("Sname").Value).ToString <> "" Then
                        .Text11.Text = Rs.Fields("Sname").Value
                    Else
                        .Text11.Text = ""
                    End If
                Else
                    .Text11.Text = ""
                End If

                If IsDBNull(Rs.Fields("ExdataType").Value) = False Then
                    If (Rs.Fields("ExdataType").Value).ToString <> "" Then
                        .Text10.Text = Rs.Fields("ExdataType").Value
                    Else
                        .Text10.Text = ""
                    End If
                Else
                    .Text10.Text = ""
                End If

                If IsDBNull(Rs.Fields("ImportFrom").Value) = False Then
                    If (Rs.Fields("ImportFrom").Value).ToString <> "" Then
                        .Text2.Text = Rs.Fields("ImportFrom").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    .Text2.Text = ""
                End If

                If IsDBNull(Rs.Fields("ImportTo").Value) = False Then
                    If (Rs.Fields("ImportTo").Value).ToString <> "" Then
                        .Text6.Text = Rs.Fields("ImportTo").Value
                    Else
                        .Text6.Text = ""
                    End If
                Else
                    .Text6.Text = ""
                End If
                If IsDBNull(Rs.Fields("SourceTbl").Value) = False Then
                    If (Rs.Fields("SourceTbl").Value).ToString <> "" Then
                        .Text12.Text = Rs.Fields("SourceTbl").Value
                    Else
                        .Text12.Text = ""
                    End If
                Else
                    .Text12.Text = ""
                End If

                If IsDBNull(Rs.Fields("SourceTblFields").Value) = False Then
                    If (Rs.Fields("SourceTblFields").Value).ToString <> "" Then
                        .Text14.Text = Rs.Fields("SourceTblFields").Value
                    Else
                        .Text14.Text = ""
                    End If
                Else
                    .Text14.Text = ""
                End If
                ' "&Modify" marks an existing plan, so a later save updates the header row.
                ' "&Accept" marks a new serial, so a later save inserts a header row and then
                ' moves on to the next free serial.
                .Command5.Text = "&Modify"
            Else
                .Command5.Text = "&Accept"
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
        End With
        R = Nothing
        FindExRec = Nothing
        Rs = Nothing
        SqlStr = Nothing
        FindExRecStr = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Suggests the first number for an auto-increment column. It takes the largest numeric value
    ''' in the target column named in Text3 of the target table named in Text6 and adds 1. The
    ''' import routines read an AUTOINC row's source cell as its first number, so this value fits
    ''' there.
    ''' </summary>
    Public Function Sk_GetImpAutoIncStartNo()
        On Error Resume Next
        Dim Sno As Integer
        Dim SFIELD As String = String.Empty
        Dim STBLF As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim SqlStr As String = String.Empty
        With SK_FrmImportExData
            STBLF = .Text6.Text
            SFIELD = .Text3.Text
            ' If either box is blank, no query runs, Sno stays 0, and the result is 1.
            If STBLF.Trim <> "" And SFIELD.Trim <> "" Then
                Rs = New ADODB.Recordset
                ' The Val inside the SQL turns text values into numbers before Max is taken.
                ' Example: values "7", "12" and "x" become 7, 12 and 0, so Maxno is 12 and the
                ' result is 13.
                SqlStr = "Select Max(Val(" & SFIELD & ")) As Maxno From [" & STBLF & "]"
                Rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' An empty table gives a null Maxno, which is treated as 0, so the result is 1.
                If IsDBNull(Rs.Fields("Maxno").Value) = False Then
                    If (Rs.Fields("Maxno").Value).ToString <> "" Then
                        Sno = Rs.Fields("Maxno").Value
                    Else
                        Sno = 0
                    End If
                Else
                    Sno = 0
                End If
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
            End If
            Sk_GetImpAutoIncStartNo = Val(Sno) + 1
        End With
        Sno = Nothing
        SFIELD = Nothing
        STBLF = Nothing
        Rs = Nothing
        SqlStr = Nothing
    End Function
    ''' <summary>
    ''' Copies each record of the FoxPro table P_SourceTbl into P_TargetTbl over G_Con, following
    ''' the plan rows in grid P_Tgt. Records that match an existing target row on any NO DUPL column
    ''' are skipped. It shows a progress window, can be stopped through Sk_SetProgress, and reports
    ''' how many rows were inserted.
    ''' </summary>
    Public Function Sk_ImportExDataFromDBF1(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_SourceTbl As Object, ByRef P_TargetTbl As Object, ByRef P_ExCon As ADODB.Connection)
        Dim Sno As Integer
        Dim I As Integer
        On Error GoTo L1
        Dim SMainID As String = String.Empty
        Dim SFLD As String = String.Empty
        Dim ExSFLD As String = String.Empty
        Dim SREL1 As String = String.Empty
        Dim RR() As String
        Dim RSS As Integer
        Dim SNMV As String = String.Empty
        Dim SCMV As String = String.Empty
        Dim SFMV As String = String.Empty
        Dim SREL2 As String = String.Empty
        Dim SDVal() As String
        Dim SADV1 As String = String.Empty
        Dim SADV2 As String = String.Empty
        Dim STT As String = String.Empty
        Dim SFCT As String = String.Empty
        Dim SCL As String = String.Empty
        Dim Z() As String
        Dim q() As String
        Dim i1 As Integer
        Dim BM As String = String.Empty
        Dim TR As Integer
        Dim DFSTR As String = String.Empty
        Dim NewAddedInAdd1 As String = String.Empty
        Dim NewAddedInAdd2 As String = String.Empty
        Dim FCnt As Integer
        Dim ADOrs As New ADODB.Recordset
        Dim ADOrsExt As New ADODB.Recordset
        Dim ADOrsInsert As New ADODB.Recordset
        Dim ExTbl As String = String.Empty
        Dim TargetTbl As String = String.Empty
        Dim ExtSearch As String = String.Empty
        Dim InsSearch As String = String.Empty
        Dim STVal As String = String.Empty
        Dim DNVAL As String = String.Empty
        Dim DFVAL As String = String.Empty
        Dim ExtTblStr As String = String.Empty
        Dim PTotal As Integer
        Dim PStep As Integer
        ExtTblStr = "Select * From [" & P_SourceTbl & "]"
        ' Source rows are read through the caller's connection P_ExCon, typically built from the
        ' Sk_OpenExTblConStr string, while target rows go through G_Con.
        ADOrsExt.Open(ExtTblStr, P_ExCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        TargetTbl = "Select * From [" & P_TargetTbl & "]"
        ' One target recordset stays open for the whole run, and each new row is added and updated
        ' on it.
        ADOrsInsert.Open(TargetTbl, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        TR = ADOrsExt.RecordCount

        ' The progress total is the source row count plus 5, and it advances by 1 for each source
        ' record, whether that record is inserted or skipped.
        PTotal = TR + 5
        PStep = 1
        Sk_ShowProgressWnd(PTotal, PStep, "Please Wait !!! Importing Data", Nothing, Nothing, True, 1, 6, "&H8000000F")
        ' Gathers two matching comma lists from the grid rows marked "YES": SCL holds source
        ' columns and STT holds target columns. Entry n of one list pairs with entry n of the
        ' other in the duplicate check.
        For I = 1 To P_Tgt.Rows - 1
            If P_Tgt.get_TextMatrix(I, 5) = "YES" Then
                NewAddedInAdd1 = P_Tgt.get_TextMatrix(I, 2)
                NewAddedInAdd2 = P_Tgt.get_TextMatrix(I, 0)
                If SCL = "" Then
                    SCL = NewAddedInAdd1
                Else
                    SCL = SCL & "," & NewAddedInAdd1
                End If
                If STT = "" Then
                    STT = NewAddedInAdd2
                Else
                    STT = STT & "," & NewAddedInAdd2
                End If
            End If
        Next

        If TR > 0 Then

            Do While ADOrsExt.EOF = False
                DFSTR = ""
                DNVAL = ""
                SFMV = ""
                DFVAL = ""
                RSS = 0
                SFCT = ""
                ' Builds one WHERE clause joined with OR for this record. Example: pairs CODE to
                ' ITEMCODE and NAME to ITEMNAME with values A1 and Bolt give "ITEMCODE = 'A1' OR
                ' ITEMNAME = 'Bolt'". A match on any single column is enough to skip the record.
                If SCL.Trim <> "" And STT.Trim <> "" Then
                    Z = Split(SCL, ",")
                    q = Split(STT, ",")
                    For I = LBound(Z) To UBound(Z)
                        DNVAL = Z(I)
                        SFMV = q(I)
                        ' An empty source value is searched for as the literal BLANK, which is
                        ' also the text the SFIELD branch can store for NO DUPL columns.
                        If ADOrsExt.Fields("" & DNVAL & "").Value <> "" Then
                            DFVAL = (ADOrsExt.Fields("" & DNVAL & "").Value).ToString.Trim
                        Else
                            DFVAL = "BLANK"
                        End If
                        If DFVAL <> "" Then
                            ' Single quotes are stripped from the value so it cannot end the
                            ' quoted literal early. O'Neil is therefore compared and stored as
                            ' ONeil.
                            DFVAL = Replace(DFVAL, "'", "")
                            If DFSTR = "" Then
                                DFSTR = "" & SFMV & " = '" & DFVAL & "'"
                            Else
                                DFSTR = DFSTR & " OR " & SFMV & " = '" & DFVAL & "'"
                            End If
                        End If
                    Next

                End If
                ' With no NO DUPL rows, no check runs, RSS stays 0, and every source record is
                ' inserted.
                If DFSTR <> "" Then
                    TargetTbl = "Select * From [" & P_TargetTbl & "]" & " Where " & DFSTR & ""
                    ADOrs.Open(TargetTbl, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    RSS = ADOrs.RecordCount
                    If Not ADOrs Is Nothing Then
                        ADOrs.Close()
                    End If
                End If
                If RSS = 0 Then
                    ADOrsInsert.AddNew()
                    ' Every grid row fills one target column of the new record, according to its
                    ' mode in column 1. Rows with an unknown mode are ignored.
                    For I = 1 To P_Tgt.Rows - 1
                        SFLD = P_Tgt.get_TextMatrix(I, 0)
                        SADV1 = P_Tgt.get_TextMatrix(I, 1)
                        ExSFLD = P_Tgt.get_TextMatrix(I, 2)
                        SREL2 = P_Tgt.get_TextMatrix(I, 3)
                        SREL1 = P_Tgt.get_TextMatrix(I, 4)

                        ' Column 4 "S=T" splits into ExTbl, the source column whose value is
                        ' looked up, and SMainID, the key column searched in the other table.
                        If SREL1.Trim <> "" Then
                            RR = Split(SREL1, "=")
                            ExTbl = RR(0)
                            SMainID = RR(1)
                        End If
                        ' SFIELD copies the named source column. A value made only of spaces or
                        ' quotes becomes BLANK when the row is flagged NO DUPL, and otherwise the
                        ' column is left unassigned.
                        If SADV1 = "SFIELD" Then
                            If ADOrsExt.Fields("" & ExSFLD & "").Value <> "" Then
                                SNMV = (ADOrsExt.Fields("" & ExSFLD & "").Value).ToString.Trim
                                SNMV = Replace(SNMV, "'", "")
                                If SNMV.Trim = "" Then
                                    If P_Tgt.get_TextMatrix(I, 5) = "YES" Then
                                        SNMV = "BLANK"
                                    End If
                                End If
                                If SNMV.Trim <> "" Then
                                    FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                    BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                    ' Target fields whose ADO type code is 17 or less receive the
                                    ' text as it is. Higher codes are cut to DefinedSize
                                    ' characters: for example, a size of 10 turns "HEXAGON BOLT
                                    ' M8" into "HEXAGON BO".
                                    If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                        ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                    Else
                                        If SNMV.Length > Val(FCnt) Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                        Else
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf SADV1 = "FIXED" Then
                            ' FIXED stores the text typed in the source column cell itself as a
                            ' constant, the same for every imported record.
                            If ExSFLD.Trim <> "" Then
                                SNMV = ExSFLD.Trim
                                SNMV = Replace(SNMV, "'", "")
                                If SNMV.Trim <> "" Then
                                    FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                    BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                    If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                        ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                    Else
                                        If SNMV.Length > Val(FCnt) Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                        Else
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf SADV1 = "AUTOINC" Then
                            ' i1 is a single counter for the whole run. It starts at the value in
                            ' the source cell, or at 1 when that is zero or blank, and grows by 1
                            ' each time it is used. Example: start 500 gives 500, 501 and so on
                            ' for each inserted record. Two AUTOINC rows would share the counter
                            ' and take consecutive numbers.
                            If Val(i1) = 0 Then
                                i1 = Val(ExSFLD)
                            End If
                            If Val(i1) = 0 Then
                                i1 = 1
                            End If
                            ADOrsInsert.Fields("" & SFLD & "").Value = Val(i1)
                            i1 = Val(i1) + 1
                        ElseIf SADV1 = "RELATION" Then
                            ' Column 3 "PARTY.PARTYNAME" gives the lookup table PARTY. The whole
                            ' pair is selected as STV.
                            SDVal = Split(SREL2, ".")
                            SADV2 = SDVal(0)
                            If ADOrsExt.Fields("" & ExTbl & "").Value <> "" Then
                                SCMV = (ADOrsExt.Fields("" & ExTbl & "").Value)
                            Else
                                SCMV = ""
                            End If
                            If SCMV.Trim <> "" And SADV2.Trim <> "" And SMainID.Trim <> "" Then
                                SCMV = Replace(SCMV, "'", "")
                                ' Example: with relation "PCODE=PARTYID" and source PCODE "17",
                                ' this query asks for PARTY.PARTYNAME where PARTYID = '17'.
                                ExtSearch = "Select " & SREL2 & " As STV From " & SADV2 & " Where " & SMainID & " = '" & SCMV & "'"
                                ADOrs.Open(ExtSearch, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                                If IsDBNull(ADOrs.Fields("STV").Value) = False Then
                                    If (ADOrs.Fields("STV").Value).ToString <> "" Then
                                        STVal = ADOrs.Fields("STV").Value
                                    Else
                                        STVal = ""
                                    End If
                                Else
                                    STVal = ""
                                End If
                                If Not ADOrs Is Nothing Then
                                    ADOrs.Close()
                                End If
                                ' If the text comparison yields nothing, the lookup is repeated
                                ' against the numeric value, as PARTYID = (17), which covers
                                ' number-typed key columns.
                                If STVal.Trim = "" Then
                                    InsSearch = "Select " & SREL2 & " As STV From " & SADV2 & " Where " & SMainID & " = " & "(" & Val(SCMV) & ")"
                                    ADOrs.Open(InsSearch, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                                    If IsDBNull(ADOrs.Fields("STV").Value) = False Then
                                        If (ADOrs.Fields("STV").Value).ToString <> "" Then
                                            STVal = ADOrs.Fields("STV").Value
                                        Else
                                            STVal = ""
                                        End If
                                    Else
                                        STVal = ""
                                    End If
                                    If Not ADOrs Is Nothing Then
                                        ADOrs.Close()
                                    End If
                                End If
                                ' A found value goes through the same quote stripping and length
                                ' cut as SFIELD values. When nothing is found, the target column
                                ' is left unassigned.
                                If STVal.Trim <> "" Then
                                    SNMV = STVal.Trim
                                    SNMV = Replace(SNMV, "'", "")
                                    If SNMV.Trim <> "" Then
                                        FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                        BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                        If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        Else
                                            If SNMV.Length > Val(FCnt) Then
                                                ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                            Else
                                                ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Each record is committed on its own, and Sno counts only the inserted
                    ' records, not the skipped ones.
                    ADOrsInsert.Update()
                    Sno = Val(Sno) + 1
                End If
                ' A positive result from Sk_SetProgress stops the import after the current record.
                ' Rows already updated stay in the target table.
                P_Proc = Sk_SetProgress("", PTotal, PStep, True)
                If Val(P_Proc) > 0 Then
                    If Not ADOrsExt Is Nothing Then
                        ADOrsExt.Close()
                    End If
                    If Not ADOrsInsert Is Nothing Then
                        ADOrsInsert.Close()
                    End If
                    Sk_HideProgressWnd()
                    Exit Function
                End If
                ADOrsExt.MoveNext()
            Loop
            Sk_HideProgressWnd()
            ' The summary appears only when at least one row was inserted.
            If Val(Sno) > 0 Then
                MsgBox(Val(Sno) & " Data Imported Successfully !!!")
            End If
        End If
        Sno = Nothing
        SFLD = Nothing
        ExSFLD = Nothing
        SREL1 = Nothing
        RR = Nothing
        RSS = Nothing
        SNMV = Nothing
        SCMV = Nothing
        SFMV = Nothing
        SREL2 = Nothing
        SDVal = Nothing
        SADV1 = Nothing
        SADV2 = Nothing
        STT = Nothing
        SFCT = Nothing
        SCL = Nothing
        Z = Nothing
        q = Nothing
        i1 = Nothing
        BM = Nothing
        TR = Nothing
        DFSTR = Nothing
        NewAddedInAdd1 = Nothing
        NewAddedInAdd2 = Nothing
        FCnt = Nothing
        ADOrs = Nothing
        ADOrsExt = Nothing
        ADOrsInsert = Nothing
        ExTbl = Nothing
        TargetTbl = Nothing
        ExtSearch = Nothing
        InsSearch = Nothing
        I = Nothing
        STVal = Nothing
        SMainID = Nothing
        DNVAL = Nothing
        DFVAL = Nothing
        PTotal = Nothing
        PStep = Nothing
        ExtTblStr = Nothing
        Exit Function
L1:
        Resume Next
    End Function
    ''' <summary>
    ''' Works like Sk_ImportExDataFromDBF1, but reads the sheet of workbook P_FIle through hidden
    ''' Excel. Columns are found by matching the header text in row 1, ignoring case and surrounding
    ''' spaces, and data starts on row 2. A fully blank row asks the user whether to go on.
    ''' </summary>
    Public Function Sk_ImportExDataFromEXCEL(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_FIle As Object, ByRef P_TargetTbl As Object)
        Dim Sno As Integer
        Dim i1 As Integer
        On Error GoTo L0
        Dim ANS As MsgBoxResult
        Dim I As Integer
        Dim SMainID As String = String.Empty
        Dim SFLD As String = String.Empty
        Dim ExSFLD As String = String.Empty
        Dim SREL1 As String = String.Empty
        Dim RR() As String
        Dim RSS As Integer
        Dim SNMV As String = String.Empty
        Dim SCMV As String = String.Empty
        Dim SFMV As String = String.Empty
        Dim SREL2 As String = String.Empty
        Dim SDVal() As String
        Dim SADV1 As String = String.Empty
        Dim SADV2 As String = String.Empty
        Dim STT As String = String.Empty
        Dim SFCT As String
        Dim SCL As String = String.Empty
        Dim Z() As String
        Dim q() As String
        Dim BM As String = String.Empty
        Dim TR As Double
        Dim DFSTR As String = String.Empty
        Dim NewAddedInAdd1 As String = String.Empty
        Dim NewAddedInAdd2 As String = String.Empty
        Dim FCnt As Integer
        Dim ADOrs As New ADODB.Recordset
        Dim ADOrsInsert As New ADODB.Recordset
        Dim xlapp As Object
        Dim TargetTbl As String = String.Empty
        Dim CL As Integer
        Dim PStep As Integer
        Dim N, M As Integer
        Dim SV As String = String.Empty
        Dim sc As Double
        Dim ExtSearch As String = String.Empty
        Dim InsSearch As String = String.Empty
        Dim tname As String = String.Empty
        Dim ExTbl As String = String.Empty
        Dim STVal As String = String.Empty
        Dim SHV As String = String.Empty
        Dim DFVAL As String = String.Empty
        Dim DNVAL As String = String.Empty
        xlapp = CreateObject("Excel.Application")
        xlapp.Visible = False
        xlapp.Workbooks.Open(P_FIle)
        CL = xlapp.rows.Count + 5
        TR = 0
        sc = 0
        ' Counts data rows for the progress bar only, by looking at column 1 from row 2. Six blank
        ' cells in a row end the count. Example: rows 2 to 4 filled and rows 5 to 10 blank give TR
        ' = 3, and the count stops at row 10.
        For N = 2 To xlapp.rows.Count
            SV = xlapp.cells(N, 1).Text
            If SV <> "" Then
                TR = TR + 1
                sc = 0
            Else
                sc = sc + 1
                If sc > 5 Then
                    Exit For
                End If
            End If
        Next
        PStep = 1
        ' The progress bar gets TR + 5 as its total.
        Call JK_ShowProgressbar("Import External Data", "Please Wait !!! Importing Data", Nothing, (TR + 5), PStep, "", False)
        ' Builds the same paired NO DUPL lists as the FoxPro import: SCL holds header names and
        ' STT holds target columns.
        For I = 1 To P_Tgt.Rows - 1
            If P_Tgt.get_TextMatrix(I, 5) = "YES" Then
                NewAddedInAdd1 = P_Tgt.get_TextMatrix(I, 2)
                NewAddedInAdd2 = P_Tgt.get_TextMatrix(I, 0)
                If SCL = "" Then
                    SCL = NewAddedInAdd1
                Else
                    SCL = SCL & "," & NewAddedInAdd1
                End If
                If STT = "" Then
                    STT = NewAddedInAdd2
                Else
                    STT = STT & "," & NewAddedInAdd2
                End If
            End If
        Next
        TargetTbl = "Select * From [" & P_TargetTbl & "]"
        ADOrsInsert.Open(TargetTbl, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' The loop covers every row of the sheet; it ends early only when the user answers No at a
        ' blank row.
        For N = 2 To xlapp.rows.Count
            SV = ""
            ' A row counts as blank only if no column holds visible text. The scan stops at the
            ' first non-blank cell.
            For M = 1 To xlapp.Columns.Count
                SV = xlapp.cells(N, M).Text
                If SV.Trim.ToUpper <> "" Then
                    Exit For
                End If
            Next

            If SV.Trim <> "" Then
                ' The bar is moved to the count of rows inserted so far, out of TR.
                Call JK_ReSetProgressbar("Import External Data", "Please Wait !!! Importing Data", TR, Sno, "", -1)
                DFSTR = ""
                DNVAL = ""
                SFMV = ""
                DFVAL = ""
                RSS = 0
                SFCT = ""
                If SCL.Trim <> "" And STT.Trim <> "" Then
                    Z = Split(SCL, ",")
                    q = Split(STT, ",")
                    DFVAL = ""
                    ' Each NO DUPL source name is matched against the header row to find its
                    ' column. An empty cell becomes BLANK, the same value that SFIELD stores for
                    ' flagged empty cells.
                    For I = LBound(Z) To UBound(Z)
                        DNVAL = Z(I)
                        SFMV = q(I)
                        For M = 1 To xlapp.Columns.Count
                            SHV = xlapp.cells(1, M).Text
                            If SHV.Trim.ToUpper = DNVAL.Trim.ToUpper Then
                                DFVAL = xlapp.cells(N, M).Text
                                If DFVAL.Trim = "" Then
                                    DFVAL = "BLANK"
                                End If
                                Exit For
                            End If
                        Next M
                        If DFVAL <> "" Then
                            DFVAL = Replace(DFVAL, "'", "")
                            If DFSTR = "" Then
                                DFSTR = "" & SFMV & " = '" & DFVAL & "'"
                            Else
                                DFSTR = DFSTR & " OR " & SFMV & " = '" & DFVAL & "'"
                            End If
                        End If
                    Next I

                End If
                ' As in the FoxPro import, a match on any one NO DUPL column skips the row.
                If DFSTR <> "" Then
                    tname = "Select * From [" & P_TargetTbl & "]" & " Where " & DFSTR & ""
                    ADOrs.Open(tname, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    RSS = ADOrs.RecordCount
                    If Not ADOrs Is Nothing Then
                        ADOrs.Close()
                    End If
                End If
                If RSS = 0 Then
                    ADOrsInsert.AddNew()
                    For I = 1 To P_Tgt.Rows - 1
                        SFLD = P_Tgt.get_TextMatrix(I, 0)
                        SADV1 = P_Tgt.get_TextMatrix(I, 1)
                        ExSFLD = P_Tgt.get_TextMatrix(I, 2)
                        SREL2 = P_Tgt.get_TextMatrix(I, 3)
                        SREL1 = P_Tgt.get_TextMatrix(I, 4)

                        If SREL1.Trim <> "" Then
                            RR = Split(SREL1, "=")
                            ExTbl = RR(0)
                            SMainID = RR(1)
                        End If

                        ' Unlike the FoxPro import, an empty cell also becomes BLANK here when the
                        ' row is flagged NO DUPL. An unflagged empty cell leaves the column
                        ' unassigned.
                        If SADV1 = "SFIELD" Then
                            SNMV = ""
                            SHV = ""
                            For M = 1 To xlapp.Columns.Count
                                SHV = xlapp.cells(1, M).Text
                                If SHV.Trim.ToUpper = ExSFLD.Trim.ToUpper Then
                                    SNMV = xlapp.cells(N, M).Text
                                    Exit For
                                End If
                            Next
                            If SNMV.Trim = "" Then
                                If P_Tgt.get_TextMatrix(I, 5) = "YES" Then
                                    SNMV = "BLANK"
                                End If
                            End If
                            If SNMV.Trim <> "" Then
                                SNMV = Replace(SNMV, "'", "")
                                If SNMV.Trim <> "" Then
                                    FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                    BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                    ' Type codes of 17 or less get the text as it is; higher codes
                                    ' are cut to the field's DefinedSize.
                                    If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                        ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                    Else
                                        If SNMV.Length > Val(FCnt) Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                        Else
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf SADV1 = "FIXED" Then
                            ' The constant comes from the source column cell, with quotes removed.
                            If ExSFLD.Trim <> "" Then
                                SNMV = ExSFLD.Trim
                                SNMV = Replace(SNMV, "'", "")
                                If SNMV.Trim <> "" Then
                                    FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                    BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                    If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                        ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                    Else
                                        If SNMV.Length > Val(FCnt) Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                        Else
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf SADV1 = "AUTOINC" Then
                            ' The counter starts once at the source cell value, or at 1, and
                            ' continues across all inserted rows of this run.
                            If Val(i1) = 0 Then
                                i1 = Val(ExSFLD)
                            End If
                            If Val(i1) = 0 Then
                                i1 = 1
                            End If
                            ADOrsInsert.Fields("" & SFLD & "").Value = Val(i1)
                            i1 = Val(i1) + 1
                        ElseIf SADV1 = "RELATION" Then
                            SDVal = Split(SREL2, ".")
                            SADV2 = SDVal(0)
                            SCMV = ""
                            ' The relation's source column is also found by header name. A missing
                            ' header or an empty cell becomes BLANK, so the lookup still runs.
                            For M = 1 To xlapp.Columns.Count
                                SHV = xlapp.cells(1, M).Text
                                If SHV.Trim.ToUpper = ExTbl.Trim.ToUpper Then
                                    SCMV = xlapp.cells(N, M).Text
                                    Exit For
                                End If
                            Next
                            If SCMV = "" Then
                                SCMV = "BLANK"
                            End If
                            If SCMV.Trim <> "" And SADV2.Trim <> "" And SMainID.Trim <> "" Then
                                SCMV = Replace(SCMV, "'", "")
                                ' The text lookup comes first; the numeric retry below runs only
                                ' if it returns nothing.
                                ExtSearch = "Select " & SREL2 & " AS STV " & " From " & SADV2 & " Where " & SMainID & " = " & "'" & SCMV & "'"
                                ADOrs.Open(ExtSearch, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                                If IsDBNull(ADOrs.Fields("STV").Value) = False Then
                                    If (ADOrs.Fields("STV").Value).ToString <> "" Then
                                        STVal = ADOrs.Fields("STV").Value
                                    Else
                                        STVal = ""
                                    End If
                                Else
                                    STVal = ""
                                End If
                                If Not ADOrs Is Nothing Then
                                    ADOrs.Close()
                                End If

                                If STVal.Trim = "" Then
                                    InsSearch = "Select " & SREL2 & " As STV From " & SADV2 & " Where " & SMainID & " = " & "(" & Val(SCMV) & ")"
                                    ADOrs.Open(InsSearch, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                                    If IsDBNull(ADOrs.Fields("STV").Value) = False Then
                                        If (ADOrs.Fields("STV").Value).ToString <> "" Then
                                            STVal = ADOrs.Fields("STV").Value
                                        Else
                                            STVal = ""
                                        End If
                                    Else
                                        STVal = ""
                                    End If
                                    If Not ADOrs Is Nothing Then
                                        ADOrs.Close()
                                    End If
                                End If

                                If STVal.Trim <> "" Then
                                    SNMV = STVal.Trim
                                    SNMV = Replace(SNMV, "'", "")
                                    If SNMV.Trim <> "" Then
                                        FCnt = ADOrsInsert.Fields("" & SFLD & "").DefinedSize
                                        BM = ADOrsInsert.Fields("" & SFLD & "").Type
                                        If ADOrsInsert.Fields("" & SFLD & "").Type <= 17 Then
                                            ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                        Else
                                            If SNMV.Length > Val(FCnt) Then
                                                ADOrsInsert.Fields("" & SFLD & "").Value = (Left(SNMV, Val(FCnt)))
                                            Else
                                                ADOrsInsert.Fields("" & SFLD & "").Value = SNMV
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next I
                    ' Sno counts inserted rows and also feeds the progress bar position.
                    ADOrsInsert.Update()
                    Sno = Val(Sno) + 1
                End If
            Else
                ' Answering Yes goes on to the next row, so each later blank row asks again until
                ' the user answers No or the sheet ends.
                ANS = MsgBox("Continue After Blank Row ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ANS = MsgBoxResult.No Then
                    Exit For
                End If
            End If
        Next
        Call JK_CloseProgressbar()
        ' The workbooks are closed before the summary is shown.
        xlapp.ActiveWorkbook.close()
        xlapp.Workbooks.close()

        If Val(Sno) > 0 Then
            MsgBox(Val(Sno) & " Data Imported Successfully !!!")
        End If
        ANS = Nothing
        Sno = Nothing
        SFLD = Nothing
        ExSFLD = Nothing
        SREL1 = Nothing
        RR = Nothing
        RSS = Nothing
        SNMV = Nothing
        SCMV = Nothing
        SFMV = Nothing
        SREL2 = Nothing
        SDVal = Nothing
        SADV1 = Nothing
        SADV2 = Nothing
        STT = Nothing
        SFCT = Nothing
        SCL = Nothing
        Z = Nothing
        q = Nothing
        i1 = Nothing
        BM = Nothing
        DFSTR = Nothing
        NewAddedInAdd1 = Nothing
        NewAddedInAdd2 = Nothing
        FCnt = Nothing
        ADOrs = Nothing
        ADOrsInsert = Nothing
        xlapp = Nothing
        TargetTbl = Nothing
        CL = Nothing
        N = Nothing
        M = Nothing
        SV = Nothing
        ExtSearch = Nothing
        InsSearch = Nothing
        I = Nothing
        STVal = Nothing
        SMainID = Nothing
        ExTbl = Nothing
        SHV = Nothing
        DFVAL = Nothing
        DNVAL = Nothing
        tname = Nothing
        PStep = Nothing
        Exit Function
L0:
        ' Any error closes the progress bar and then resumes at the next statement, so the import
        ' continues after the failed step.
        Call JK_CloseProgressbar()
        Resume Next
    End Function
End Module
