' Lets a user pick an entry from the main MDI menu and register it as a control-panel item.
' asPrepairNewMenu walks the menu tree of pms.MDIForm1.MainMenu1 up to six levels deep. It writes
' a cleaned caption and control name for each qualifying item into the temp table, lists those
' rows in SK_FrmCusparty, and copies the ticked row into txtItemName (Text and Tag) and
' txtMenuName. asAddUpdateMenu then reads those values back, rejects duplicates, and inserts the
' item into cpanelmaster and cpaneldata at the next position. The pick step must come first,
' because txtItemName.Tag is only filled there and the add step stops when the Tag is empty.
Imports ADODB

Partial Class asFrmCPanelSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the item chosen by asPrepairNewMenu to the control panel: it validates the two values,
    ''' checks for duplicates, works out the next position, writes one row to each of the two tables
    ''' and then resets the inputs.
    ''' </summary>
    Private Sub asAddUpdateMenu()
        ' Under On Error Resume Next a failing statement is skipped and the next one runs, so a
        ' failed query does not stop the method before the inserts.
        On Error Resume Next

        Dim asItemName As String = String.Empty
        Dim asMenuName As String = String.Empty
        Dim asItemPos As Integer
        Dim mSql As String = String.Empty
        Dim asRs As New ADODB.Recordset

        ' The item name is trimmed and uppercased before the checks, so the duplicate query and
        ' the inserts compare and store the same form the user sees after the reset.
        asItemName = UCase(Trim(txtItemName.Text))
        ' The menu name is not read from txtMenuName. It is the control name that asPrepairNewMenu
        ' put into txtItemName.Tag from grid column 3; CStr turns a Tag of Nothing into an empty
        ' string.
        asMenuName = CStr(txtItemName.Tag)

        If asItemName = "" Then
            MsgBox("Sorry! Item Name is required!", MsgBoxStyle.Information, "New Menu")
            txtItemName.Focus()
            Exit Sub
        End If

        ' An empty Tag means no row was picked in asPrepairNewMenu, or the pick was cancelled,
        ' which also clears the Tag, so the method stops here.
        If asMenuName = "" Then
            MsgBox("Sorry! Item Name is required!", MsgBoxStyle.Information, "New Menu")
            txtMenuName.Focus()
            Exit Sub
        End If

        ' A match on either column blocks the add. An item whose caption is new but whose control
        ' name is already registered is refused too. Single quotes are doubled so names with
        ' apostrophes remain valid SQL literals.
        mSql = "select * from cpanelmaster where itemname='" & Replace(asItemName, "'", "''") & "' or menuname='" & Replace(asMenuName, "'", "''") & "'"
        ' A static cursor is used so RecordCount holds the real number of matching rows and can be
        ' tested against zero.
        asRs.Open(mSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If asRs.RecordCount > 0 Then
            MsgBox("Sorry! Item Name: " & asItemName & " allready exists! Can not add duplicate Item.", MsgBoxStyle.Information, "New Menu")
            txtItemName.Focus()
            txtItemName.SelectionStart = 0
            txtItemName.SelectionLength = Len(txtItemName.Text)
            Exit Sub
        End If
        ' The recordset is closed before it is replaced, so the same variable can open the next
        ' query.
        If Not asRs Is Nothing Then
            asRs.Close()
        End If

        ' The new item goes after the highest existing position: with a current maximum of 7 it is
        ' stored at 8.
        mSql = "select max(itempos) as tot from cpanelmaster"
        asRs = New ADODB.Recordset
        asRs.Open(mSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If asRs.RecordCount > 0 Then
            asItemPos = asRs.Fields("tot").Value + 1
        Else
            asItemPos = 1
        End If
        If Not asRs Is Nothing Then
            asRs.Close()
        End If

        ' cpanelmaster and cpaneldata both get the same itempos, itemname and menuname, which ties
        ' the two rows together by position and name.
        mSql = "Insert into cpanelmaster (itempos,itemname,menuname)values(" & asItemPos & ",'" & Replace(asItemName, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
        G_Con.Execute(mSql)

        ' The caption is the proper-case form of the item name, so "SALES ENTRY" is stored as
        ' "Sales Entry". The image number is fixed at 1 and the status at 0.
        mSql = "Insert into cpaneldata (itempos,itemname,itemcaption,imageno,itemstatus,menuname)values(" & asItemPos & ",'" & Replace(asItemName, "'", "''") & "','" & Replace(StrConv(asItemName, VbStrConv.ProperCase), "'", "''") & "',1,0,'" & Replace(asMenuName, "'", "''") & "')"
        G_Con.Execute(mSql)

        MsgBox("New Item Name: " & asItemName & " has been add successfully!", MsgBoxStyle.Information, "New Menu")
        ' The grid refresh is called only after both inserts have run.
        Call asPrepairCPanelGrid(False)
        ' Clearing the boxes means a second click adds nothing until a new item is picked, because
        ' the empty-name check fails first.
        txtItemName.Text = ""
        txtMenuName.Text = ""
        txtItemName.Focus()


        asItemName = Nothing
        asMenuName = Nothing
        asItemPos = Nothing
        mSql = Nothing
        asRs = Nothing

    End Sub


    ''' <summary>
    ''' Collects every menu item that qualifies into the temp table, shows them in a pick list and
    ''' loads the ticked one into the input boxes. The passed form supplies only its Name and takes
    ''' part in the close check below.
    ''' </summary>
    Public Function asPrepairNewMenu(ByVal asFrmName As System.Windows.Forms.Form)
        ' With On Error Resume Next, an item whose cast or property read fails is skipped and the
        ' walk continues with the next statement.
        On Error Resume Next

        Dim I As Integer
        Dim strMenuName As String = String.Empty
        Dim strMenuPath2 As String = String.Empty, strMenuPath3 As String = String.Empty, strMenuPath4 As String = String.Empty, strSupMenuPath As String = String.Empty, strMenuPath As String = String.Empty
        Dim strMenuPath1 As Object
        Dim MenuCaption As System.Windows.Forms.ToolStripItemCollection
        Dim MenuCaption01 As System.Windows.Forms.ToolStripItemCollection, MenuCaption02 As System.Windows.Forms.ToolStripItemCollection
        Dim MenuCaption2 As System.Windows.Forms.ToolStripItemCollection, MenuCaption3 As System.Windows.Forms.ToolStripItemCollection
        Dim asMenuCaption As String = String.Empty, asMenuName As String = String.Empty, asMenuName_a As String = String.Empty

        Dim C1 As Integer, C2 As Integer, C3 As Integer, C4 As Integer, C5 As Integer, C6 As Integer
        Dim C7 As Integer, C8 As Integer, C9 As Integer, C10 As Integer, C11 As Integer, C12 As Integer, t As Integer, mBlankMenu As Boolean

        Dim asMenuCaption0 As String = String.Empty, asMenuCaption1 As String = String.Empty
        Dim asMenuCaption2 As String = String.Empty, asMenuCaption3 As String = String.Empty
        Dim asMenuCaption4 As String = String.Empty

        Dim strMneuCaption_a As String = String.Empty
        Dim strMenuname_a As String = String.Empty

        Dim asCheckCaptionName() As String, asCheckMnuName() As String, asFrmCaption As Object, asFrmMnuName As String = String.Empty

        Dim aFoundSql As String = String.Empty

        Dim asFrmCount As Integer
        Dim asItemCount As Integer
        Dim FRM As Object
        Dim asMenuD As System.Windows.Forms.ToolStripMenuItem, asMenuA As System.Windows.Forms.ToolStripMenuItem, asMenuB As System.Windows.Forms.ToolStripMenuItem
        Dim asMenuC As System.Windows.Forms.ToolStripMenuItem, asMenuD1 As System.Windows.Forms.ToolStripMenuItem, asMenuE As System.Windows.Forms.ToolStripMenuItem

        ' First pass over the top-level items: each hidden one is made visible. Names and the
        ' numeric values of their AccessibleDescription are joined with ":$:" and then split into
        ' two parallel arrays.
        For Each FRM In pms.MDIForm1.MainMenu1.Items
            asItemCount = 0
            If FRM.Visible = False Then
                FRM.Visible = True
            End If

            strMenuName = FRM.Name
            ' Val turns the AccessibleDescription into a number (for example "S" gives 0) before
            ' it is stored as a string.
            asFrmMnuName = Val(FRM.AccessibleDescription)

            If strMenuname_a = "" Then
                strMenuname_a = strMenuName
            Else
                strMenuname_a = strMenuname_a & ":$:" & strMenuName
            End If

            If asMenuName_a = "" Then
                asMenuName_a = asFrmMnuName
            Else
                asMenuName_a = asMenuName_a & ":$:" & asFrmMnuName
            End If
        Next

        asCheckMnuName = Split(strMenuname_a, ":$:")
        asCheckCaptionName = Split(asMenuName_a, ":$:")

        I = 0
        asFrmCaption = asFrmName.Name

        C4 = pms.MDIForm1.MainMenu1.Items.Count
        mBlankMenu = False

        ' The temp table is emptied first, so the pick list holds only the items found in this
        ' scan and no rows left from an earlier call.
        aFoundSql = "delete * from temp "
        G_Con.Execute(aFoundSql)

        ' The nested loops below repeat the same steps at each depth: skip "S" items, skip blank
        ' captions, record the item if asCheckIfMethodExist returns True, then descend into its
        ' drop-down items. GoTo to the labels at the loop ends works as "continue".
        For C5 = 0 To C4 - 1
            ' A top-level item whose AccessibleDescription is exactly "S" is skipped with all of
            ' its children, before its caption is read.
            If pms.MDIForm1.MainMenu1.Items(C5).AccessibleDescription = "S" Then
                GoTo ASNxt
            End If
            asMenuD = CType(pms.MDIForm1.MainMenu1.Items(C5), System.Windows.Forms.ToolStripMenuItem)
            asMenuCaption = asMenuD.Text
            asMenuName = asMenuD.Name

            mBlankMenu = False
            ' An item is written to temp only when asCheckIfMethodExist returns True. Items that
            ' return False are still walked, so their children can qualify.
            mBlankMenu = asCheckIfMethodExist(asMenuD)
            If mBlankMenu = True Then
                ' The caption is uppercased, its "&" accelerator marks are removed, and any text
                ' from "CTRL" onward is cut along with the one character before it. For example,
                ' "&Print Ctrl+P" becomes "PRINT CTRL+P"; "CTRL" is found at position 7, and
                ' Left(…, 5) gives "PRINT".
                strMneuCaption_a = Replace(UCase(asMenuCaption), "&", "")
                t = InStr(strMneuCaption_a, "CTRL")
                If t > 0 Then
                    strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                End If
                ' Each temp row pairs the cleaned caption (dstring) with the control name
                ' (dstring1). These become the visible text and the hidden key of the pick list.
                aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                G_Con.Execute(aFoundSql)
            End If

            ' A top-level item with a blank caption is not searched further. It may already have
            ' been recorded above.
            If LTrim(RTrim(asMenuCaption)) = "" Then
                GoTo ASNxt
            End If

            ' At every depth, an item without drop-down items ends the walk along that branch.
            If asMenuD.HasDropDownItems Then
                MenuCaption = asMenuD.DropDownItems
            Else
                GoTo ASNxt
            End If

            C1 = MenuCaption.Count
            If Val(C1) > 0 Then
                strSupMenuPath = strMenuPath & "\" & asMenuName
                For C6 = 0 To C1 - 1
                    asMenuA = New System.Windows.Forms.ToolStripMenuItem()
                    ' A fresh ToolStripMenuItem is created on each pass, but it is replaced by the
                    ' real child before any use. "S" children are skipped before that happens.
                    If MenuCaption(C6).AccessibleDescription = "S" Then
                        GoTo S
                    End If
                    asMenuA = MenuCaption(C6)
                    asMenuCaption0 = asMenuA.Text
                    asMenuName = asMenuA.Name
                    If LTrim(RTrim(asMenuCaption0)) = "" Then
                        GoTo S
                    End If

                    mBlankMenu = False
                    mBlankMenu = asCheckIfMethodExist(asMenuA)
                    If mBlankMenu = True Then
                        strMneuCaption_a = ""
                        strMneuCaption_a = Replace(UCase(asMenuCaption0), "&", "")
                        t = InStr(strMneuCaption_a, "CTRL")
                        If t > 0 Then
                            strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                        End If
                        aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                        G_Con.Execute(aFoundSql)
                    End If

                    ' When the AccessibleDescription converts to 2, the item itself can still be
                    ' recorded, but its children are not searched.
                    If asMenuA.AccessibleDescription = 2 Then
                        GoTo S
                    End If

                    If asMenuA.HasDropDownItems Then
                        MenuCaption01 = asMenuA.DropDownItems
                    Else
                        GoTo S
                    End If
                    C2 = MenuCaption01.Count

                    If Val(C2) > 0 Then
                        strMenuPath1 = strSupMenuPath & "\" & asMenuName
                        For C7 = 0 To C2 - 1
                            asMenuB = New System.Windows.Forms.ToolStripMenuItem()
                            If MenuCaption01(C7).AccessibleDescription = "S" Then
                                GoTo S1
                            End If
                            asMenuB = MenuCaption01(C7)
                            asMenuCaption1 = asMenuB.Text
                            asMenuName = asMenuB.Name
                            If LTrim(RTrim(asMenuCaption1)) = "" Then
                                GoTo S1
                            End If

                            mBlankMenu = False
                            mBlankMenu = asCheckIfMethodExist(asMenuB)
                            If mBlankMenu = True Then
                                strMneuCaption_a = Replace(UCase(asMenuCaption1), "&", "")
                                t = InStr(strMneuCaption_a, "CTRL")
                                If t > 0 Then
                                    strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                                End If
                                ' From the third level down, the generic captions ENTRY, MODIFY,
                                ' DELETE and PRINT are prefixed with the uppercased parent
                                ' caption. Under a parent "Sales", the child "Entry" is listed as
                                ' "SALES ENTRY", so same-named actions under different parents can
                                ' be told apart.
                                If strMneuCaption_a = "ENTRY" Or strMneuCaption_a = "MODIFY" Or strMneuCaption_a = "DELETE" Or strMneuCaption_a = "PRINT" Then
                                    strMneuCaption_a = UCase(asMenuCaption0) & " " & strMneuCaption_a
                                End If
                                aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                                G_Con.Execute(aFoundSql)
                            End If


                            If asMenuB.AccessibleDescription = 2 Then
                                GoTo S1
                            End If

                            If asMenuB.HasDropDownItems Then
                                MenuCaption02 = asMenuB.DropDownItems
                            Else
                                GoTo S1
                            End If
                            C3 = MenuCaption02.Count

                            If Val(C3) > 0 Then
                                ' Each depth holds its own caption variable (asMenuCaption0 to
                                ' asMenuCaption3), so the prefix rule can reach the direct
                                ' parent's text.
                                strMenuPath2 = strMenuPath1 & "\" & asMenuName
                                For C8 = 0 To C3 - 1
                                    asMenuC = New System.Windows.Forms.ToolStripMenuItem()
                                    If MenuCaption02(C8).AccessibleDescription = "S" Then
                                        GoTo S2
                                    End If
                                    asMenuC = MenuCaption02(C8)
                                    asMenuCaption2 = asMenuC.Text
                                    asMenuName = asMenuC.Name
                                    If LTrim(RTrim(asMenuCaption2)) = "" Then
                                        GoTo S2
                                    End If

                                    mBlankMenu = False
                                    mBlankMenu = asCheckIfMethodExist(asMenuC)
                                    If mBlankMenu = True Then
                                        strMneuCaption_a = Replace(UCase(asMenuCaption2), "&", "")
                                        t = InStr(strMneuCaption_a, "CTRL")
                                        If t > 0 Then
                                            strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                                        End If
                                        ' The prefix comes from asMenuCaption1, the caption of the
                                        ' second-level item that owns this branch.
                                        If strMneuCaption_a = "ENTRY" Or strMneuCaption_a = "MODIFY" Or strMneuCaption_a = "DELETE" Or strMneuCaption_a = "PRINT" Then
                                            strMneuCaption_a = UCase(asMenuCaption1) & " " & strMneuCaption_a
                                        End If
                                        aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                                        G_Con.Execute(aFoundSql)
                                    End If
                                    If asMenuC.AccessibleDescription = 2 Then
                                        GoTo S2
                                    End If

                                    If asMenuC.HasDropDownItems Then
                                        MenuCaption2 = asMenuC.DropDownItems
                                    Else
                                        GoTo S2
                                    End If
                                    C11 = MenuCaption2.Count

                                    If Val(C11) > 0 Then
                                        strMenuPath3 = strMenuPath2 & "\" & asMenuName
                                        For C9 = 0 To C11 - 1
                                            asMenuD1 = New System.Windows.Forms.ToolStripMenuItem()
                                            If MenuCaption2(C9).AccessibleDescription = "S" Then
                                                GoTo S3
                                            End If
                                            asMenuD1 = MenuCaption2(C9)
                                            asMenuCaption3 = asMenuD1.Text
                                            asMenuName = asMenuD1.Name
                                            If LTrim(RTrim(asMenuCaption3)) = "" Then
                                                GoTo S3
                                            End If

                                            mBlankMenu = False
                                            mBlankMenu = asCheckIfMethodExist(asMenuD1)
                                            If mBlankMenu = True Then
                                                strMneuCaption_a = Replace(UCase(asMenuCaption3), "&", "")
                                                t = InStr(strMneuCaption_a, "CTRL")
                                                If t > 0 Then
                                                    strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                                                End If
                                                ' The prefix comes from asMenuCaption2, the parent
                                                ' at the fourth level.
                                                If strMneuCaption_a = "ENTRY" Or strMneuCaption_a = "MODIFY" Or strMneuCaption_a = "DELETE" Or strMneuCaption_a = "PRINT" Then
                                                    strMneuCaption_a = UCase(asMenuCaption2) & " " & strMneuCaption_a
                                                End If
                                                aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                                                G_Con.Execute(aFoundSql)
                                            End If

                                            If asMenuD1.AccessibleDescription = 2 Then
                                                GoTo S3
                                            End If

                                            If asMenuD1.HasDropDownItems Then
                                                MenuCaption3 = asMenuD1.DropDownItems
                                            Else
                                                GoTo S3
                                            End If
                                            C12 = MenuCaption3.Count

                                            If Val(C12) > 0 Then
                                                strMenuPath4 = strMenuPath3 & "\" & asMenuName
                                                ' This is the deepest level walked. Children of
                                                ' these items are never searched, whatever they
                                                ' contain.
                                                For C10 = 0 To C12 - 1
                                                    asMenuE = New System.Windows.Forms.ToolStripMenuItem()
                                                    If MenuCaption3(C10).AccessibleDescription = "S" Then
                                                        GoTo S4
                                                    End If
                                                    asMenuE = MenuCaption3(C10)
                                                    asMenuCaption4 = asMenuE.Text
                                                    asMenuName = asMenuE.Name
                                                    If LTrim(RTrim(asMenuCaption4)) = "" Then
                                                        GoTo S4
                                                    End If

                                                    mBlankMenu = False
                                                    mBlankMenu = asCheckIfMethodExist(asMenuE)
                                                    If mBlankMenu = True Then
                                                        strMneuCaption_a = Replace(UCase(asMenuCaption4), "&", "")
                                                        t = InStr(strMneuCaption_a, "CTRL")
                                                        If t > 0 Then
                                                            strMneuCaption_a = Microsoft.VisualBasic.Left(strMneuCaption_a, t - 2)
                                                        End If
                                                        ' The prefix comes from asMenuCaption3, the parent
                                                        ' of this innermost item.
                                                        If strMneuCaption_a = "ENTRY" Or strMneuCaption_a = "MODIFY" Or strMneuCaption_a = "DELETE" Or strMneuCaption_a = "PRINT" Then
                                                            strMneuCaption_a = UCase(asMenuCaption3) & " " & strMneuCaption_a
                                                        End If
                                                        aFoundSql = "Insert into temp(dstring,dstring1)values('" & Replace(strMneuCaption_a, "'", "''") & "','" & Replace(asMenuName, "'", "''") & "')"
                                                        G_Con.Execute(aFoundSql)
                                                    End If
' Each label sits just before its Next, so a GoTo skips the rest of that item and moves on to its
' next sibling.
S4:
                                                Next
                                            End If
S3:
                                        Next
                                    End If
S2:
                                Next
                            End If
S1:
                        Next
                    End If
S:
                Next
            End If
' After the last top-level item, temp holds one row per recorded menu item; there may be none.
ASNxt:
        Next

        If Not TypeOf asFrmName Is System.Windows.Forms.Form Then
            If Not asFrmName.MdiParent Is Nothing Then
                asFrmName.Close()
            End If
        End If

        Dim callShowFormResult As Boolean

        callShowFormResult = False
        ' Ordering by dstring lists the pick entries alphabetically by cleaned caption.
        aFoundSql = "select dstring, dstring1 from temp order by dstring "

        ' The list is shown by Sk_LoadCusparty, given the temp query, the title "QUICK ACCESS
        ' MENU" and the shared connection. The code that follows reads the result from
        ' SK_FrmCusparty.
        Call Sk_ModCusparty.Sk_LoadCusparty(aFoundSql, 0, "QUICK ACCESS MENU,", "5000,1", "1,1", 2, G_Con, 1, "", "",
            Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0,
            Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
            False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' The grid is read only when cbCheckReject is ticked. Otherwise the method falls through
        ' to the reset below.
        If SK_FrmCusparty.cbCheckReject.Checked Then
            ' The scan starts at grid row 1 and goes to the last row.
            For asFrmCount = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                ' A row counts as chosen when column 1 holds 1. If several rows are chosen, each
                ' one overwrites the boxes, so the last one wins.
                If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(asFrmCount, 1)) = 1 Then
                    callShowFormResult = True
                    ' Column 2 becomes the item name. Column 3 goes into the Tag, which is where
                    ' asAddUpdateMenu later reads the menu name.
                    txtItemName.Text = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(asFrmCount, 2)
                    txtItemName.Tag = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(asFrmCount, 3)
                    ' txtMenuName shows the proper-case form of the item name, fully selected, so
                    ' the user can retype it at once.
                    txtMenuName.Text = StrConv(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(asFrmCount, 2), VbStrConv.ProperCase)
                    txtMenuName.Focus()
                    txtMenuName.SelectionStart = 0
                    txtMenuName.SelectionLength = Len(txtMenuName.Text)
                End If
            Next asFrmCount
        End If
        ' The pick form is closed only after its grid has been read.
        SK_FrmCusparty.Close()

        ' If nothing was picked, the Tag is cleared too. This makes asAddUpdateMenu refuse the add
        ' instead of reusing an earlier pick.
        If callShowFormResult = False Then
            txtItemName.Text = ""
            txtItemName.Tag = ""
            txtMenuName.Text = ""
        End If

        ' Every local variable is reset before the function ends. No value is returned.
        asFrmCount = Nothing
        asMenuCaption4 = Nothing
        C10 = Nothing
        strMenuPath4 = Nothing
        C12 = Nothing
        asMenuCaption3 = Nothing
        C9 = Nothing
        mBlankMenu = False
        aFoundSql = Nothing
        strMenuPath3 = Nothing
        C11 = Nothing
        asMenuCaption2 = Nothing
        callShowFormResult = False
        C8 = Nothing
        strMenuPath2 = Nothing
        C3 = Nothing
        asMenuCaption1 = Nothing
        C7 = Nothing
        strMenuPath1 = Nothing
        C2 = Nothing
        asMenuCaption0 = Nothing
        C6 = Nothing
        strSupMenuPath = Nothing
        strMenuPath = Nothing
        C1 = Nothing
        asMenuName = Nothing
        t = Nothing
        strMneuCaption_a = Nothing
        asMenuCaption = Nothing
        C5 = Nothing
        C4 = Nothing
        asFrmCaption = Nothing
        I = Nothing
        asCheckCaptionName = Nothing
        asCheckMnuName = Nothing
        asMenuName_a = Nothing
        strMenuname_a = Nothing
        asFrmMnuName = Nothing
        strMenuName = Nothing
        asItemCount = Nothing
        FRM = Nothing
        asMenuD = Nothing
        MenuCaption = Nothing
        asMenuA = Nothing
        MenuCaption01 = Nothing
        asMenuB = Nothing
        MenuCaption02 = Nothing
        asMenuC = Nothing
        MenuCaption2 = Nothing
        asMenuD1 = Nothing
        MenuCaption3 = Nothing
        asMenuE = Nothing
    End Function

End Class
