' Walks the menu strips of the given MDI form and records, for each menu item, its full display
' path and the form name in the OperatorRight rows whose MenuName equals that item's Name. Before
' walking, it makes sure a SALEPERPRODUCTEXACTTAX row exists in PARAMETER2, and it returns early
' when the VERIFIEDMENURIGHT flag is already set. Nested loops, one per menu depth, build two
' paths in step. One path joins item Text values and is written to Rights; the other joins item
' Names and is used only for the lookup key. When the walk ends, a VERIFIEDMENURIGHT row in
' parameter2 is set to 1 so that later calls skip the walk.
Partial Module JK_ModUserRightGlobalfunction
    ''' <summary>
    ''' Adds the SALEPERPRODUCTEXACTTAX parameter row with value 0 when it is absent. It uses two
    ''' short-lived OleDb connections built from pms.ADOStrcnn, one for the existence check and one
    ''' for the insert.
    ''' </summary>
    Public Sub CheckInsertSALEPERPRODUCTEXACTTAX()
        Dim IsExist As Boolean = False
        ' Only the presence of a row matters here, so the query selects a constant and the
        ' existing FieldValue1 is never read or changed.
        Dim strQuery As String = "SELECT 1 FROM PARAMETER2 WHERE FieldName1 =?"
        Using oleCon As New OleDb.OleDbConnection(pms.ADOStrcnn)
            Using oleCmd As New OleDb.OleDbCommand(strQuery, oleCon)
                oleCmd.Parameters.AddWithValue("?", "SALEPERPRODUCTEXACTTAX")
                oleCon.Open()
                Dim rd As OleDb.OleDbDataReader = oleCmd.ExecuteReader()
                ' HasRows is true as soon as one matching row exists, so duplicate rows with this
                ' name also count as present.
                IsExist = rd.HasRows
            End Using
        End Using
        ' Returning here keeps repeated calls from inserting a second row for the same name.
        If IsExist Then Exit Sub

        ' The name and the default value 0 are literals in the statement, so this insert takes no
        ' parameters.
        Dim strInsert As String = "INSERT INTO PARAMETER2 (FIELDNAME1, FieldValue1) VALUES ('SALEPERPRODUCTEXACTTAX', 0)"
        Using oleCon As New OleDb.OleDbConnection(pms.ADOStrcnn)
            Using oleCmd As New OleDb.OleDbCommand(strInsert, oleCon)
                oleCmd.CommandType = CommandType.Text
                oleCon.Open()
                oleCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Each item at depths one to six is written after all of its children have been handled. The
    ''' per-depth path variables are what carry each item's own path past its children's loops.
    ''' </summary>
    Public Sub VerifyListOfMenuOnMDI(ByVal P_Frm As MDIFormNew)
        ' With Resume Next, any statement that raises an error is skipped and execution goes on
        ' with the next one. A failed Open or field write therefore does not stop the rest of the
        ' walk or the final flag update.
        On Error Resume Next
        Dim oCtrl, oMenuItem, oSubmenuitem, oSubSubMenu, oSubSubSubMenu, oSubSubSubSubMenu, oSubSubSubSubSubMenu, oSubSubSubSubSubSubMenu, oSubSubSubSubSubSubSubMenu, sb, sMenuName
        Dim sSubMenu As String = String.Empty
        Dim sSubSubMenu As String = String.Empty
        Dim sSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubSubSubSubSubMenu As String = String.Empty
        Dim sSubSubSubSubSubSubSubSubSubMenu As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubsubsubMenu As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubsubsubsubMenu As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubsubsubsubsubMenu As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubsubsubsubsubsubMenu As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubsubsubsubsubsubsubMenu As String = String.Empty
        Dim sSubName As String = String.Empty
        Dim sSubsubName As String = String.Empty
        Dim sSubsubsubName As String = String.Empty
        Dim sSubsubsubsubName As String = String.Empty
        Dim sSubsubsubsubsubName As String = String.Empty
        Dim sSubsubsubsubsubsubName As String = String.Empty
        Dim sSubsubsubsubsubsubsubName As String = String.Empty
        Dim sSubsubsubsubsubsubsubsubName As String = String.Empty
        Dim ssubsubsubsubsubsubsubsubsubName As String = String.Empty
        Dim SsubsubsubsubsubsubsubsubsubsubName As String = String.Empty
        Dim sssubsubsubsubsubsubsubsubsubsubsubName As String = String.Empty
        Dim ssubsubsubsubsubsubsubsubsubsubsubsubName As String = String.Empty
        Dim sssubsubsubsubsubsubsubsubsubsubsubsubsubName As String = String.Empty
        Dim ssubsubsubsubsubsubsubsubsubsubsubsubsubsubName As String = String.Empty
        ' The form's Name is copied into FormName on every OperatorRight row updated below, and it
        ' also becomes the first segment of both paths.
        Dim sForm As String = P_Frm.Name
        Dim Rst As New ADODB.Recordset
        Dim ictr As Integer = 0
        ' Runs on every call, before the early-exit check, so the parameter row is created even
        ' when the menu walk is skipped.
        CheckInsertSALEPERPRODUCTEXACTTAX()
        ' Fetches PARAMETER2 rows named VERIFIEDMENURIGHT whose FieldValue1 is above zero, meaning
        ' the walk has already been done.
        Dim dr() As DataRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='VERIFIEDMENURIGHT' AND FieldValue1>0", False, 0, False)
        ictr = dr.Length
        ' The skip needs exactly one matching row. With none, or with two or more, the whole menu
        ' tree is walked and written again.
        If ictr = 1 Then Exit Sub
        ' Only MenuStrip controls placed directly on the form are visited; any other kind of
        ' control is passed over.
        For Each oCtrl In P_Frm.Controls
            If TypeOf oCtrl Is MenuStrip Then
                With oCtrl
                    For Each oMenuItem In .Items
                        ' Separators have no meaningful Text or Name, so they are set aside and
                        ' get neither a path nor a database update.
                        If TypeOf oMenuItem Is ToolStripSeparator Then
                            sb = oMenuItem
                        Else
                            ' Both paths start from the form name for every top-level item, so a
                            ' path from one top-level branch never leaks into the next.
                            sSubMenu = P_Frm.Name
                            sSubName = P_Frm.Name
                            sMenuName = ""
                            oSubmenuitem = oMenuItem
                            sMenuName = oSubmenuitem.Name
                            ' Each depth copies its parent's path into a variable of its own
                            ' before appending a segment. Deeper loops write only to their own
                            ' variables, so the path for this depth stays intact until its update
                            ' runs after the child loop.
                            sSubSubSubSubSubSubSubSubMenu = sSubMenu
                            sSubsubsubsubsubsubsubsubName = sSubName
                            ' Example: a form named frmMain with a top item whose Text is File and
                            ' Name is mnuFile gives sSubMenu = "frmMain\File" and sSubName =
                            ' "frmMain\mnuFile".
                            sSubMenu = sSubSubSubSubSubSubSubSubMenu & "\" & oSubmenuitem.Text
                            sSubName = sSubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                            ' Second depth: under File, a child with Text Open and Name mnuOpen
                            ' gives "frmMain\File\Open" and "frmMain\mnuFile\mnuOpen".
                            For Each oSubSubMenu In oMenuItem.DropDownItems
                                If TypeOf oSubSubMenu Is ToolStripSeparator Then
                                    sb = oSubSubMenu
                                Else
                                    oSubmenuitem = oSubSubMenu
                                    sMenuName = ""
                                    sMenuName = oSubmenuitem.Name
                                    sSubSubSubSubSubSubSubSubSubMenu = sSubMenu
                                    ssubsubsubsubsubsubsubsubsubName = sSubName
                                    sSubSubMenu = sSubSubSubSubSubSubSubSubSubMenu & "\" & oSubmenuitem.Text
                                    sSubsubName = ssubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                    ' Depths three to six repeat the same pattern: copy the parent
                                    ' paths, append this item's Text and Name, recurse one level,
                                    ' then update the rows for this item.
                                    For Each oSubSubSubMenu In oSubSubMenu.DropDownItems
                                        If TypeOf oSubSubSubMenu Is ToolStripSeparator Then
                                            sb = oSubSubSubMenu
                                        Else
                                            oSubmenuitem = oSubSubSubMenu
                                            sMenuName = ""
                                            sMenuName = oSubmenuitem.Name
                                            sSubsubsubsubsubsubsubsubsubsubMenu = sSubSubMenu
                                            SsubsubsubsubsubsubsubsubsubsubName = sSubsubName
                                            sSubSubSubMenu = sSubsubsubsubsubsubsubsubsubsubMenu & "\" & oSubmenuitem.Text
                                            sSubsubsubName = SsubsubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                            For Each oSubSubSubSubMenu In oSubSubSubMenu.DropDownItems
                                                If TypeOf oSubSubSubSubMenu Is ToolStripSeparator Then
                                                    sb = oSubSubSubSubMenu
                                                Else
                                                    oSubmenuitem = oSubSubSubSubMenu
                                                    sMenuName = ""
                                                    sMenuName = oSubmenuitem.Name

                                                    sSubsubsubsubsubsubsubsubsubsubsubMenu = sSubSubSubMenu
                                                    sssubsubsubsubsubsubsubsubsubsubsubName = sSubsubsubName
                                                    sSubSubSubSubMenu = sSubsubsubsubsubsubsubsubsubsubsubMenu & "\" & oSubmenuitem.Text
                                                    sSubsubsubsubName = sssubsubsubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                                    For Each oSubSubSubSubSubMenu In oSubSubSubSubMenu.DropDownItems
                                                        If TypeOf oSubSubSubSubSubMenu Is ToolStripSeparator Then
                                                            sb = oSubSubSubSubSubMenu
                                                        Else
                                                            oSubmenuitem = oSubSubSubSubSubMenu
                                                            sMenuName = ""
                                                            sMenuName = oSubmenuitem.Name

                                                            sSubsubsubsubsubsubsubsubsubsubsubsubMenu = sSubSubSubSubMenu
                                                            ssubsubsubsubsubsubsubsubsubsubsubsubName = sSubsubsubsubName
                                                            sSubSubSubSubSubMenu = sSubsubsubsubsubsubsubsubsubsubsubsubMenu & "\" & oSubmenuitem.Text
                                                            sSubsubsubsubsubName = ssubsubsubsubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                                            For Each oSubSubSubSubSubSubMenu In oSubSubSubSubSubMenu.DropDownItems
                                                                If TypeOf oSubSubSubSubSubSubMenu Is ToolStripSeparator Then
                                                                    sb = oSubSubSubSubSubSubMenu
                                                                Else
                                                                    oSubmenuitem = oSubSubSubSubSubSubMenu
                                                                    sMenuName = ""
                                                                    sMenuName = oSubmenuitem.Name

                                                                    sSubsubsubsubsubsubsubsubsubsubsubsubsubMenu = sSubSubSubSubSubMenu
                                                                    sssubsubsubsubsubsubsubsubsubsubsubsubsubName = sSubsubsubsubsubName
                                                                    sSubSubSubSubSubSubMenu = sSubsubsubsubsubsubsubsubsubsubsubsubsubMenu & "\" & oSubmenuitem.Text
                                                                    sSubsubsubsubsubsubName = sssubsubsubsubsubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                                                    ' Seventh and deepest level visited. Paths are built
                                                                    ' for these items, but no OperatorRight update
                                                                    ' follows them, and nothing below this depth is
                                                                    ' walked.
                                                                    For Each oSubSubSubSubSubSubSubMenu In oSubSubSubSubSubSubMenu.DropDownItems
                                                                        If TypeOf oSubSubSubSubSubSubSubMenu Is ToolStripSeparator Then
                                                                            sb = oSubSubSubSubSubSubSubMenu
                                                                        Else
                                                                            oSubmenuitem = oSubSubSubSubSubSubSubMenu
                                                                            sMenuName = ""
                                                                            sMenuName = oSubmenuitem.Name

                                                                            sSubsubsubsubsubsubsubsubsubsubsubsubsubsubMenu = sSubSubSubSubSubSubMenu
                                                                            ssubsubsubsubsubsubsubsubsubsubsubsubsubsubName = sSubsubsubsubsubsubName
                                                                            sSubSubSubSubSubSubSubMenu = sSubsubsubsubsubsubsubsubsubsubsubsubsubsubMenu & "\" & oSubmenuitem.Text
                                                                            sSubsubsubsubsubsubsubName = ssubsubsubsubsubsubsubsubsubsubsubsubsubsubName & "\" & oSubmenuitem.Name
                                                                        End If
                                                                    Next oSubSubSubSubSubSubSubMenu
                                                                    ' A new Recordset is created for each lookup, so
                                                                    ' each depth's update starts from a fresh cursor.
                                                                    Rst = New ADODB.Recordset
                                                                    ' The key is the last segment of the name path; for
                                                                    ' "frmMain\mnuFile\mnuOpen" that is mnuOpen.
                                                                    ' Apostrophes are doubled so the quoted SQL literal
                                                                    ' stays closed. A static cursor is used on the
                                                                    ' shared pms.G_Con connection.
                                                                    Rst.Open("select * from OperatorRight where MenuName='" & sSubsubsubsubsubsubName.Substring(sSubsubsubsubsubsubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                                    ictr = 0
                                                                    ' A static cursor reports a usable RecordCount, and
                                                                    ' zero here means no OperatorRight row is named
                                                                    ' after this menu item.
                                                                    ictr = Rst.RecordCount
                                                                    If ictr > 0 Then
                                                                        ' Every row sharing this MenuName gets the same
                                                                        ' Rights path and FormName, so duplicate names from
                                                                        ' different branches overwrite one another, and the
                                                                        ' last item processed wins.
                                                                        Do While Rst.EOF = False
                                                                            Rst.Fields("Rights").Value = sSubSubSubSubSubSubMenu
                                                                            Rst.Fields("FormName").Value = sForm
                                                                            ' adAffectCurrent sends only the row under the
                                                                            ' cursor, and MoveNext then steps to the next
                                                                            ' matching row.
                                                                            Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                            Rst.MoveNext()
                                                                        Loop
                                                                    End If
                                                                    Rst.Close()
                                                                End If
                                                            Next oSubSubSubSubSubSubMenu
                                                            ' Fifth-depth item: its rows are updated after all
                                                            ' of its sixth-depth children, using the path kept
                                                            ' in sSubSubSubSubSubMenu.
                                                            Rst = New ADODB.Recordset
                                                            Rst.Open("select * from OperatorRight where MenuName='" & sSubsubsubsubsubName.Substring(sSubsubsubsubsubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                            ictr = 0
                                                            ictr = Rst.RecordCount
                                                            If ictr > 0 Then
                                                                Do While Rst.EOF = False
                                                                    Rst.Fields("Rights").Value = sSubSubSubSubSubMenu
                                                                    Rst.Fields("FormName").Value = sForm
                                                                    Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                    Rst.MoveNext()
                                                                Loop
                                                            End If
                                                            Rst.Close()
                                                        End If
                                                    Next oSubSubSubSubSubMenu
                                                    ' Fourth-depth item, updated after its children from
                                                    ' the variables of its own depth.
                                                    Rst = New ADODB.Recordset
                                                    Rst.Open("select * from OperatorRight where MenuName='" & sSubsubsubsubName.Substring(sSubsubsubsubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                    ictr = 0
                                                    ictr = Rst.RecordCount
                                                    If ictr > 0 Then
                                                        Do While Rst.EOF = False
                                                            Rst.Fields("Rights").Value = sSubSubSubSubMenu
                                                            Rst.Fields("FormName").Value = sForm
                                                            Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                            Rst.MoveNext()
                                                        Loop
                                                    End If
                                                    Rst.Close()
                                                End If
                                            Next oSubSubSubSubMenu
                                            ' Third-depth item, handled the same way using
                                            ' sSubSubSubMenu and the last segment of
                                            ' sSubsubsubName.
                                            Rst = New ADODB.Recordset
                                            Rst.Open("select * from OperatorRight where MenuName='" & sSubsubsubName.Substring(sSubsubsubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                            ictr = 0
                                            ictr = Rst.RecordCount
                                            If ictr > 0 Then
                                                Do While Rst.EOF = False
                                                    Rst.Fields("Rights").Value = sSubSubSubMenu
                                                    Rst.Fields("FormName").Value = sForm
                                                    Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                    Rst.MoveNext()
                                                Loop
                                            End If
                                            Rst.Close()
                                        End If
                                    Next oSubSubSubMenu
                                    ' Second-depth item, for example the key mnuOpen with Rights
                                    ' "frmMain\File\Open".
                                    Rst = New ADODB.Recordset
                                    Rst.Open("select * from OperatorRight where MenuName='" & sSubsubName.Substring(sSubsubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                    ictr = 0
                                    ictr = Rst.RecordCount
                                    If ictr > 0 Then
                                        Do While Rst.EOF = False
                                            Rst.Fields("Rights").Value = sSubSubMenu
                                            Rst.Fields("FormName").Value = sForm
                                            Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                            Rst.MoveNext()
                                        Loop
                                    End If
                                    Rst.Close()
                                End If
                            Next oSubSubMenu
                            ' The top-level item is updated last, after its whole subtree, for
                            ' example key mnuFile with Rights "frmMain\File".
                            Rst = New ADODB.Recordset
                            Rst.Open("select * from OperatorRight where MenuName='" & sSubName.Substring(sSubName.LastIndexOf("\") + 1).Replace("'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            ictr = 0
                            ictr = Rst.RecordCount
                            If ictr > 0 Then
                                Do While Rst.EOF = False
                                    Rst.Fields("Rights").Value = sSubMenu
                                    Rst.Fields("FormName").Value = sForm
                                    Rst.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                    Rst.MoveNext()
                                Loop
                            End If
                            Rst.Close()
                        End If
                    Next oMenuItem
                End With
            End If
        Next oCtrl
        ' Marks the walk as done so that the check near the top returns early on later calls.
        Rst = New ADODB.Recordset
        ' UCASE makes the name match case-insensitive, unlike the exact-match filter used for the
        ' early-exit check.
        Rst.Open("select * from parameter2 where UCASE(FieldName1)='VERIFIEDMENURIGHT'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ictr = 0
        ictr = Rst.RecordCount
        ' When no flag row exists, a new one is added. Otherwise the open cursor rests on the
        ' first matching row, and only that row is changed.
        If ictr = 0 Then
            Rst.AddNew()
        End If
        Rst.Fields("FieldName1").Value = "VERIFIEDMENURIGHT"
        ' The value is written as the text "1", which is expected to satisfy the FieldValue1>0
        ' filter on the next call.
        Rst.Fields("FieldValue1").Value = "1"
        Rst.Update()
        Rst.Close()
    End Sub
End Module
