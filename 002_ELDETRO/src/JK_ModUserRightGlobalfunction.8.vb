' Brings the OperatorRight table into line with the menu tree of a Form111New instance, then
' records in parameter2 that this has been done. VerifyListOfMenuOnForm111 walks every MenuStrip
' on the form's top tool strip panel depth first, down to seven levels. For each item it builds a
' backslash path of display texts and a matching path of control names, both starting with the
' form's Name. Once an item's submenus have been walked, every OperatorRight row whose MenuName
' equals that item's own Name gets the text path and the form name. All reads and writes go
' through the shared connection G_Con, and the flag written at the end makes later calls return
' early.
Partial Module JK_ModUserRightGlobalfunction
    ''' <summary>
    ''' P_Frm supplies both the menus to walk and the FormName stored on each matched row. Only
    ''' menus on its ToolStripContainer1 top panel are seen, so menus docked in other panels are not
    ''' synchronised.
    ''' </summary>
    Public Sub VerifyListOfMenuOnForm111(ByVal P_Frm As Form111New)
        ' Any runtime error, such as a late-bound member missing on a menu item or a failed
        ' database call, is swallowed here. Execution continues with the following statement, so
        ' no exception from this method ever reaches the caller.
        On Error Resume Next
        Dim aitem As Object
        Dim L1_Item As Object
        Dim selectedMenu As Object
        Dim L2_Item As Object
        Dim L3_Item As Object
        Dim L4_Item As Object
        Dim L5_Item As Object
        Dim L6_Item As Object
        Dim L7_Item As Object
        Dim b1 As Object
        Dim fldName As Object
        ' B_PMenuName holds the current non-separator item at whichever depth is being handled. It
        ' is read late bound for Text and Name, so the same variable serves every level.
        Dim B_PMenuName As Object
        ' Each pair of LN_PMenuText and LN_PMenuName holds the full path of the item currently
        ' open at depth N. Every depth builds on its parent's pair, so the pairs act as a stack
        ' with one slot per level; the Prev pairs only hold scratch copies of the parent path.
        Dim L1_PMenuText As String = String.Empty
        Dim L1_PMenuName As String = String.Empty
        Dim L2_PMenuName As String = String.Empty
        Dim L2_PMenuText As String = String.Empty
        Dim L3_PMenuName As String = String.Empty
        Dim L3_PMenuText As String = String.Empty
        Dim L4_PMenuName As String = String.Empty
        Dim L4_PMenuText As String = String.Empty
        Dim L5_PMenuName As String = String.Empty
        Dim L5_PMenuText As String = String.Empty
        Dim L6_PMenuName As String = String.Empty
        Dim L6_PMenuText As String = String.Empty
        Dim L7_PMenuName As String = String.Empty
        Dim L7_PMenuText As String = String.Empty
        Dim L1_PrevName As String = String.Empty
        Dim L1_PrevText As String = String.Empty
        Dim L2_PrevName As String = String.Empty
        Dim L2_PrevText As String = String.Empty
        Dim L3_PrevName As String = String.Empty
        Dim L3_PrevText As String = String.Empty
        Dim L4_PrevName As String = String.Empty
        Dim L4_PrevText As String = String.Empty
        Dim L5_PrevName As String = String.Empty
        Dim L5_PrevText As String = String.Empty
        Dim L6_PrevName As String = String.Empty
        Dim L6_PrevText As String = String.Empty
        Dim L7_PrevName As String = String.Empty
        Dim L7_PrevText As String = String.Empty
        ' The form name is captured once and written to every matched OperatorRight row.
        Dim FormName As String = P_Frm.Name
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim cntRow As Integer = 0
        ' The filter asks for parameter2 rows named VERIFIEDMENURIGHT_TMR, compared in upper case,
        ' whose FieldValue1 is above zero, which is the state the end of this method leaves
        ' behind.
        Dim rowData() As System.Data.DataRow = GetParameter2DataTable("UCASE(FieldName1)='VERIFIEDMENURIGHT_TMR' AND FieldValue1>0", False, 0, False)

        cntRow = rowData.Length
        ' Only exactly one matching row skips the work; with zero rows, or with two or more, the
        ' whole walk runs again. Example: after a first run the flag row holds 1, cntRow is 1, and
        ' the method returns before touching OperatorRight.
        If cntRow = 1 Then Exit Sub

        ' Only MenuStrip children of the top panel are walked, and any other tool strips there are
        ' ignored.
        For Each aitem In P_Frm.ToolStripContainer1.TopToolStripPanel.Controls
            If TypeOf aitem Is MenuStrip Then
                selectedMenu = CType(aitem, MenuStrip)
                ' Separators are passed over at every level: they get no path and no database
                ' update, and nothing under them is visited.
                For Each L1_Item In selectedMenu.Items
                    If TypeOf L1_Item Is ToolStripSeparator Then
                        b1 = L1_Item
                    Else
                        ' Both level-1 paths are reset to the form name for each top item because
                        ' the lines below extend them in place. Without the reset, paths would
                        ' keep growing from one top-level menu to the next.
                        L1_PMenuText = P_Frm.Name
                        L1_PMenuName = P_Frm.Name
                        fldName = ""
                        B_PMenuName = L1_Item
                        fldName = B_PMenuName.Name
                        '================ FOR MENU LEVEL 1 ===========================

                        L1_PrevText = L1_PMenuText
                        L1_PrevName = L1_PMenuName
                        ' Example: on form FrmMain, a top item with Text "&File" and Name
                        ' "mnuFile" gives the text path "FrmMain\&File" and the name path
                        ' "FrmMain\mnuFile". The text keeps any ampersand mnemonic exactly as it
                        ' appears in Text.
                        L1_PMenuText = (L1_PrevText) & "\" & (B_PMenuName.Text)
                        L1_PMenuName = (L1_PrevName) & "\" & (B_PMenuName.Name)

                        ' DropDownItems is read late bound, so the item must be a kind that has
                        ' drop-down items. Each deeper level repeats this pattern, building on its
                        ' parent level's paths.
                        For Each L2_Item In L1_Item.DropDownItems
                            If TypeOf L2_Item Is ToolStripSeparator Then
                                b1 = L2_Item
                            Else
                                B_PMenuName = L2_Item
                                fldName = ""

                                fldName = B_PMenuName.Name
                                '================ FOR MENU LEVEL 2 ===========================

                                L2_PrevText = L1_PMenuText
                                L2_PrevName = L1_PMenuName
                                ' Continuing the example, a child with Text "Open" and Name
                                ' "mnuOpen" gives "FrmMain\&File\Open" and
                                ' "FrmMain\mnuFile\mnuOpen".
                                L2_PMenuText = (L2_PrevText) & "\" & (B_PMenuName.Text)
                                L2_PMenuName = (L2_PrevName) & "\" & (B_PMenuName.Name)

                                For Each L3_Item In L2_Item.DropDownItems
                                    If TypeOf L3_Item Is ToolStripSeparator Then
                                        b1 = L3_Item
                                    Else
                                        B_PMenuName = L3_Item
                                        fldName = ""

                                        fldName = B_PMenuName.Name
                                        '================ FOR MENU LEVEL 3 ===========================

                                        L3_PrevText = L2_PMenuText
                                        L3_PrevName = L2_PMenuName
                                        L3_PMenuText = (L3_PrevText) & "\" & (B_PMenuName.Text)
                                        L3_PMenuName = (L3_PrevName) & "\" & (B_PMenuName.Name)

                                        For Each L4_Item In L3_Item.DropDownItems
                                            If TypeOf L4_Item Is ToolStripSeparator Then
                                                b1 = L4_Item
                                            Else
                                                B_PMenuName = L4_Item
                                                fldName = ""

                                                fldName = B_PMenuName.Name
                                                '================ FOR MENU LEVEL 4 ===========================

                                                L4_PrevText = L3_PMenuText
                                                L4_PrevName = L3_PMenuName
                                                L4_PMenuText = (L4_PrevText) & "\" & (B_PMenuName.Text)
                                                L4_PMenuName = (L4_PrevName) & "\" & (B_PMenuName.Name)

                                                For Each L5_Item In L4_Item.DropDownItems
                                                    If TypeOf L5_Item Is ToolStripSeparator Then
                                                        b1 = L5_Item
                                                    Else
                                                        B_PMenuName = L5_Item
                                                        fldName = ""

                                                        fldName = B_PMenuName.Name
                                                        '================ FOR MENU LEVEL 5 ===========================

                                                        L5_PrevText = L4_PMenuText
                                                        L5_PrevName = L4_PMenuName
                                                        L5_PMenuText = (L5_PrevText) & "\" & (B_PMenuName.Text)
                                                        L5_PMenuName = (L5_PrevName) & "\" & (B_PMenuName.Name)

                                                        For Each L6_Item In L5_Item.DropDownItems
                                                            If TypeOf L6_Item Is ToolStripSeparator Then
                                                                b1 = L6_Item
                                                            Else
                                                                B_PMenuName = L6_Item
                                                                fldName = ""

                                                                fldName = B_PMenuName.Name
                                                                '================ FOR MENU LEVEL 6 ===========================

                                                                L6_PrevText = L5_PMenuText
                                                                L6_PrevName = L5_PMenuName
                                                                L6_PMenuText = (L6_PrevText) & "\" & (B_PMenuName.Text)
                                                                L6_PMenuName = (L6_PrevName) & "\" & (B_PMenuName.Name)

                                                                ' Seventh-level items get their paths built, but
                                                                ' unlike levels one to six, no OperatorRight update
                                                                ' follows. Rights at this depth are never written,
                                                                ' and items deeper than seven levels are not visited
                                                                ' at all.
                                                                For Each L7_Item In L6_Item.DropDownItems
                                                                    If TypeOf L7_Item Is ToolStripSeparator Then
                                                                        b1 = L7_Item
                                                                    Else
                                                                        B_PMenuName = L7_Item
                                                                        fldName = ""

                                                                        fldName = B_PMenuName.Name
                                                                        '================ FOR MENU LEVEL 7 ===========================

                                                                        L7_PrevText = L6_PMenuText
                                                                        L7_PrevName = L6_PMenuName
                                                                        L7_PMenuText = (L7_PrevText) & "\" & (B_PMenuName.Text)
                                                                        L7_PMenuName = (L7_PrevName) & "\" & (B_PMenuName.Name)

                                                                    End If

                                                                Next

                                                                ' Each level's update runs after that item's
                                                                ' children have been walked, so rows are written
                                                                ' deepest items first. The item's own paths are
                                                                ' still intact at this point because children only
                                                                ' change the variables of deeper levels.
                                                                rs = New ADODB.Recordset
                                                                ' The MenuName filter uses only the last segment of
                                                                ' the name path, which is the item's own Name:
                                                                ' "FrmMain\mnuFile\mnuOpen" yields "mnuOpen". Single
                                                                ' quotes are doubled so the name stays inside the
                                                                ' SQL literal. Matching is by Name alone, so a
                                                                ' same-named row for another form or branch is also
                                                                ' overwritten.
                                                                rs.Open("select * from OperatorRight where MenuName='" & L6_PMenuName.Substring(L6_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                                cntRow = 0
                                                                ' A static cursor reports the true row count, so
                                                                ' when no row matches, the update loop is skipped.
                                                                cntRow = rs.RecordCount
                                                                If cntRow > 0 Then
                                                                    While (Not rs.EOF)
                                                                        ' Rights receives the full display-text path of the
                                                                        ' item, not a permission value.
                                                                        rs.Fields("Rights").Value = (L6_PMenuText)
                                                                        rs.Fields("FormName").Value = (FormName)
                                                                        ' Each row is written as it is visited;
                                                                        ' adAffectCurrent limits the batch update to the
                                                                        ' current row.
                                                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                        rs.MoveNext()
                                                                    End While
                                                                End If
                                                                ' The recordset is closed before the next item
                                                                ' reopens rs, and a new Recordset object is created
                                                                ' for each query.
                                                                rs.Close()
                                                            End If
                                                        Next

                                                        rs = New ADODB.Recordset
                                                        ' Level-five items get the same name lookup and
                                                        ' update, using their own level's paths.
                                                        rs.Open("select * from OperatorRight where MenuName='" & L5_PMenuName.Substring(L5_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                        cntRow = 0
                                                        cntRow = rs.RecordCount
                                                        If cntRow > 0 Then
                                                            While (Not rs.EOF)
                                                                ' Continuing the example, a fifth-level item would
                                                                ' receive a Rights value with six
                                                                ' backslash-separated parts, the form name followed
                                                                ' by five texts.
                                                                rs.Fields("Rights").Value = (L5_PMenuText)
                                                                rs.Fields("FormName").Value = (FormName)
                                                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                rs.MoveNext()
                                                            End While
                                                        End If
                                                        rs.Close()
                                                    End If

                                                Next

                                                rs = New ADODB.Recordset
                                                ' Level-four items are updated only after all of
                                                ' their fifth-level children, and those children's
                                                ' subtrees, have been written.
                                                rs.Open("select * from OperatorRight where MenuName='" & L4_PMenuName.Substring(L4_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                cntRow = 0
                                                cntRow = rs.RecordCount
                                                If cntRow > 0 Then
                                                    While (Not rs.EOF)
                                                        rs.Fields("Rights").Value = (L4_PMenuText)
                                                        rs.Fields("FormName").Value = (FormName)
                                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                        rs.MoveNext()
                                                    End While
                                                End If
                                                rs.Close()
                                            End If
                                        Next

                                        rs = New ADODB.Recordset
                                        ' Level three follows the same pattern, with its name
                                        ' taken from the last segment of L3_PMenuName.
                                        rs.Open("select * from OperatorRight where MenuName='" & L3_PMenuName.Substring(L3_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                        cntRow = 0
                                        cntRow = rs.RecordCount
                                        If cntRow > 0 Then
                                            While (Not rs.EOF)
                                                rs.Fields("Rights").Value = (L3_PMenuText)
                                                rs.Fields("FormName").Value = (FormName)
                                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                rs.MoveNext()
                                            End While
                                        End If
                                        rs.Close()
                                    End If
                                Next

                                rs = New ADODB.Recordset
                                ' Second-level items such as "mnuOpen" from the example are
                                ' written here, with Rights set to "FrmMain\&File\Open".
                                rs.Open("select * from OperatorRight where MenuName='" & L2_PMenuName.Substring(L2_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                cntRow = 0
                                cntRow = rs.RecordCount
                                If cntRow > 0 Then
                                    While (Not rs.EOF)
                                        rs.Fields("Rights").Value = (L2_PMenuText)
                                        rs.Fields("FormName").Value = (FormName)
                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        rs.MoveNext()
                                    End While
                                End If
                                rs.Close()

                            End If
                        Next

                        rs = New ADODB.Recordset
                        ' Level-one items are updated last, after all their submenus, with Rights
                        ' set to paths such as "FrmMain\&File".
                        rs.Open("select * from OperatorRight where MenuName='" & L1_PMenuName.Substring(L1_PMenuName.LastIndexOf("\") + 1).Replace("'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        cntRow = 0
                        cntRow = rs.RecordCount
                        If cntRow > 0 Then
                            While (Not rs.EOF)
                                rs.Fields("Rights").Value = (L1_PMenuText)
                                rs.Fields("FormName").Value = (FormName)
                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                rs.MoveNext()
                            End While
                        End If
                        rs.Close()

                    End If
                Next
            End If
        Next
        ' This step is reached once every menu has been walked, even if some earlier statements
        ' failed, because errors are passed over.
        rs = New ADODB.Recordset
        ' The flag row is looked up by name without any FieldValue1 condition. An existing row
        ' holding 0 is therefore reused rather than a second row being added.
        rs.Open("select * from parameter2 where UCASE(FieldName1)='VERIFIEDMENURIGHT_TMR'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        cntRow = 0
        cntRow = rs.RecordCount
        ' A new row is added only when none exists; otherwise the first returned row is the one
        ' changed.
        If cntRow = 0 Then
            rs.AddNew()
        End If
        rs.Fields("FieldName1").Value = ("VERIFIEDMENURIGHT_TMR")
        ' FieldValue1 becomes 1, which satisfies the "FieldValue1>0" check, so the next call
        ' returns early while this is the only flag row.
        rs.Fields("FieldValue1").Value = ("1")
        ' Update commits the changed or newly added row before the recordset is closed.
        rs.Update()
        rs.Close()
    End Sub
End Module
