' Maintains a three-level territory hierarchy of states, areas and districts. The hierarchy lives
' in the State, Area and District tables and is shown in TreeView1, the text boxes and
' MSHFlexGrid1 of SK_FrmSADRM. Tree node keys are the level letter S, A or D followed by the
' record number, and most routines build or parse such keys to move between the tree, the text
' boxes and the tables. Lookups fill the name boxes from a typed number. The Accept routines
' insert or update rows level by level, and the Permission routines decide how many parent levels
' must be saved along with the child. Every query runs on the shared connection G_Con, and most
' routines share the same lock-retry error handler.
Option Strict Off
Option Explicit On
Module SK_Modstateateadist1

    ''' <summary>
    ''' Rebuilds the whole tree from the database, nesting districts under areas and areas under
    ''' states, each level ordered by name. It runs one Area query per state and one District query
    ''' per area, so the number of queries grows with the number of states plus areas.
    ''' </summary>
    Public Sub SK_GetStateAreaDist()
        ' An error jumps to ERR1, which either retries the failing statement or skips it and
        ' continues the nested loops.
        On Error GoTo ERR1

        Dim strDistname As String = String.Empty, intCode3 As Integer
        Dim strArea As String = String.Empty, intCode2 As Integer, intCode32 As Integer
        Dim strState As String = String.Empty, intCode1 As Integer, intCode31 As Integer
        Dim mcRec As Object
        ' The three recordsets are each reused across loop passes. rsArea and rsDist must be
        ' closed before they are opened again for the next parent, which the Close calls after
        ' each inner loop do.
        Dim rsState As New ADODB.Recordset
        Dim rsArea As New ADODB.Recordset
        Dim rsDist As New ADODB.Recordset
        Dim clsNodes As System.Windows.Forms.TreeNode()
        Dim StrTree As String = String.Empty
        Dim StrArTree As String = String.Empty
        Dim StrDistrctTree As String = String.Empty

        With SK_FrmSADRM
            ' Clears the tree first so that repeated calls rebuild it rather than adding duplicate
            ' nodes.
            .TreeView1.Nodes.Clear()
            'Load State

            StrTree = "Select statename , Stateno From State order by statename"
            ' The states are opened ordered by name, which fixes the top-level order of the tree.
            rsState.Open(StrTree, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            intCode1 = rsState.RecordCount()
            If intCode1 > 0 Then
                Do While Not rsState.EOF
                    ' The state key is "S" plus the state number, so state 4 gets key "S4". The
                    ' lookup and delete routines rebuild this exact string to find the node again.
                    strState = "S" & rsState.Fields(1).Value
                    If Not IsDBNull(rsState.Fields(1).Value) Then
                        intCode31 = rsState.Fields(1).Value
                    Else
                        intCode31 = ""
                    End If
                    ' Adds a root node whose key is the built code and whose text is the state
                    ' name from field 0.
                    mcRec = .TreeView1.Nodes.Add(strState, rsState.Fields(0).Value)
                    'Find Area
                    StrArTree = "Select areaname , areano From Area Where Val(stateno) = '" & intCode31 & "' order by areaname"
                    ' Selects only the areas whose stateno evaluates through Val to the current
                    ' state number. The number is compared as quoted text in the SQL.
                    rsArea.Open(StrArTree, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode2 = rsArea.RecordCount()
                    If intCode2 > 0 Then
                        Do While Not rsArea.EOF
                            ' Area keys use the prefix "A" so that an area and a state with the
                            ' same number, such as "S4" and "A4", still get distinct keys.
                            strArea = "A" & rsArea.Fields(1).Value
                            If Not IsDBNull(rsArea.Fields(1).Value) Then
                                intCode32 = rsArea.Fields(1).Value
                            Else
                                intCode32 = ""
                            End If
                            ' Looks up the parent state node by its key in the root collection and
                            ' adds the area as its child.
                            mcRec = .TreeView1.Nodes(strState).Nodes.Add(strArea, rsArea.Fields(0).Value)
                            ' Find with searchAllChildren True walks the whole tree for nodes
                            ' keyed strArea. Districts are then attached to the first match, so
                            ' area keys must be unique across all states for districts to land
                            ' under the right area.
                            clsNodes = .TreeView1.Nodes.Find(strArea, True)
                            StrDistrctTree = "Select districtname , districtno From District Where Val(Areano) = '" & intCode32 & "' order by Districtname"
                            ' Selects the districts of the current area in name order.
                            rsDist.Open(StrDistrctTree, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            intCode3 = rsDist.RecordCount()
                            If intCode3 > 0 Then
                                Do While Not rsDist.EOF
                                    strDistname = "D" & rsDist.Fields(1).Value
                                    ' District keys are "D" plus the district number, and the
                                    ' district name is the node text.
                                    clsNodes(0).Nodes.Add(strDistname, rsDist.Fields(0).Value)
                                    rsDist.MoveNext()
                                Loop
                            End If
                            ' Closing here lets rsDist be reopened for the next area on the next
                            ' pass of the area loop.
                            If rsDist IsNot Nothing Then rsDist.Close()
                            rsArea.MoveNext()
                        Loop
                    End If
                    ' Closes the area set so it can be reopened for the next state.
                    If rsArea IsNot Nothing Then rsArea.Close()
                    rsState.MoveNext()
                Loop
            End If
            If rsState IsNot Nothing Then rsState.Close()
        End With
        Exit Sub
ERR1:
        ' Shared handler. If the error text mentions a locked record or a failed update, it waits
        ' two seconds and Resume re-runs the failing statement, repeating while that error recurs.
        ' Any other error is passed over with Resume Next, so execution continues at the following
        ' statement with whatever values are already set.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Looks up the state whose number is typed in Text1. It shows the state name in Text2, enables
    ''' Command1 only when the state exists, and brings the matching tree node into view.
    ''' </summary>
    Public Sub SK_GetStateno()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim rs As New ADODB.Recordset
        Dim StrSelect As String = String.Empty

        With SK_FrmSADRM
            ' Clears the name box first, so a number with no matching row leaves Text2 empty.
            .Text2.Text = ""
            ' The number is trimmed and its quotes are doubled by SK_SqlText before being placed
            ' inside the quoted SQL literal.
            StrSelect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
            rs.Open(StrSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            intCode = rs.RecordCount()
            If intCode > 0 Then
                ' Command1 is enabled only while Text1 names an existing state; it is disabled in
                ' the not-found branch.
                .Command1.Enabled = True
                If Not IsDBNull(rs.Fields(1).Value) Then
                    .Text2.Text = rs.Fields(1).Value
                Else
                    .Text2.Text = ""
                End If
                ' Rebuilds the tree key from Text1 as typed, for example "S7" for state 7.
                strTag = "S" & .Text1.Text
                ' Expands, scrolls to and selects the node, so the tree follows the number typed
                ' in the box.
                .TreeView1.Nodes(strTag).Expanded = True
                .TreeView1.Nodes(strTag).EnsureVisible()
                .TreeView1.Nodes(strTag).Selected = True
            Else
                .Command1.Enabled = False
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Does the same for areas: it looks up the area numbered in Text4, fills the area name into
    ''' Text3 and the owning state number into Text1, and toggles Command5.
    ''' </summary>
    Public Sub SK_GetAreano()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim rs As New ADODB.Recordset
        Dim StrSelect As String = String.Empty

        With SK_FrmSADRM
            .Text3.Text = ""
            StrSelect = "Select Areano ,Areaname , Stateno from Area where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
            rs.Open(StrSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            intCode = rs.RecordCount()
            If intCode > 0 Then
                .Command5.Enabled = True
                If Not IsDBNull(rs.Fields(1).Value) Then
                    .Text3.Text = rs.Fields(1).Value
                Else
                    .Text3.Text = ""
                End If
                ' Copying the area's Stateno into Text1 keeps the state box in step with the area
                ' that was looked up.
                If Not IsDBNull(rs.Fields(2).Value) Then
                    .Text1.Text = rs.Fields(2).Value
                Else
                    .Text1.Text = ""
                End If
                strTag = "A" & .Text4.Text
                .TreeView1.Nodes(strTag).Expanded = True
                .TreeView1.Nodes(strTag).EnsureVisible()
                .TreeView1.Nodes(strTag).Selected = True
            Else
                ' A missing area disables Command5, so the action tied to that button cannot run
                ' on an unknown number.
                .Command5.Enabled = False
            End If
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Does the same for districts: it looks up the district in Text6, fills its name into Text5
    ''' and its area number into Text4, and toggles Command8.
    ''' </summary>
    Public Sub SK_GetDistrictno()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim rs As New ADODB.Recordset
        Dim StrSelect As String = String.Empty

        With SK_FrmSADRM
            .Text5.Text = ""
            StrSelect = "Select districtno ,districtname ,Areano from District where val(districtno) = '" & SK_SqlText(.Text6.Text.Trim) & "'"
            rs.Open(StrSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            intCode = rs.RecordCount()
            If intCode > 0 Then
                .Command8.Enabled = True
                If Not IsDBNull(rs.Fields(1).Value) Then
                    .Text5.Text = rs.Fields(1).Value
                Else
                    .Text5.Text = ""
                End If
                ' The district's area number goes into Text4, which ties the area boxes to the
                ' district's parent.
                If Not IsDBNull(rs.Fields(2).Value) Then
                    .Text4.Text = rs.Fields(2).Value
                Else
                    .Text4.Text = ""
                End If
                strTag = "D" & .Text6.Text
                .TreeView1.Nodes(strTag).Expanded = True
                .TreeView1.Nodes(strTag).EnsureVisible()
                .TreeView1.Nodes(strTag).Selected = True
            Else
                .Command8.Enabled = False
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the number part of the selected node's key into the text box for that node's level.
    ''' This is how clicking the tree feeds the number boxes that the lookups read.
    ''' </summary>
    Public Sub SK_GetTreeviewItemdetail()
        On Error GoTo ERR1
        Dim strTag As String = String.Empty
        Dim ImgType As String = String.Empty


        With SK_FrmSADRM
            Dim intlen As Integer, tmpImage
            tmpImage = .TreeView1.SelectedImageKey()
            ' This overwrites the image key read just above, so only the node's Name (its key) is
            ' parsed.
            tmpImage = .TreeView1.SelectedNode.Name
            intlen = tmpImage.ToString.Trim.Length
            ' The first character gives the level and the rest is the number, so key "A23" gives
            ' level "A" and number "23", which goes into Text4.
            ImgType = Left(tmpImage.Trim, 1)
            strTag = Right(tmpImage.Trim, intlen - 1)
            ' A key whose first letter is not S, A or D leaves every box unchanged.
            Select Case ImgType
                Case "S"
                    .Text1.Text = strTag
                Case "A"
                    .Text4.Text = strTag
                Case "D"
                    .Text6.Text = strTag

            End Select

        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the state typed in Text1 and Text2. An existing number updates the name and date, and
    ''' a new number inserts a row. It then logs the change, adds the tree node and offers a fresh
    ''' number for the next entry.
    ''' </summary>
    Public Sub SK_AcceptNewStateno()
        On Error GoTo ERR1

        Dim strTag As String = String.Empty
        Dim Reply As MsgBoxResult, intCode As Integer
        Dim rscmd As New ADODB.Recordset
        Dim Strselect As String = String.Empty

        'EVERY STATE NO ENTRY SHOULD BE CHECKED FOR DUPLICACY
        With SK_FrmSADRM
            ' Checks run in a fixed order: number present, number positive, name present, then
            ' duplicates. Focus moves to the box that failed.
            If .Text1.Text = "" Then
                MsgBox("Please Enter State No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' Val reads the leading number of the text, and the string "0" is converted to a
            ' number for the comparison. So "abc" (Val 0) and "-4" are rejected, while "7x" passes
            ' as 7.
            If Val(.Text1.Text) <= "0" Then
                MsgBox("State No. Cannot be Zero or Less Than Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text2.Text = "" Then
                MsgBox("Please Enter State Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' SK_DuplicateRecord receives the number and name columns, the table and both typed
            ' values. A True result stops the save before anything is written.
            If SK_DuplicateRecord("Stateno", "Statename", "State", .Text1.Text, .Text2.Text) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' Nothing is written unless the user answers Yes.
            Reply = MsgBox("Accept State ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then
                ' Reselects the row by number to decide between update and insert. The three
                ' fields are opened in the order number, name, creation date, which the
                ' index-based writes below depend on.
                Strselect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()
                ' An existing row keeps its number and gets the new name and today's creation
                ' date.
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    ' The creation date is stored as text using the dd/MM/yyyy pattern, not as a
                    ' date value.
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.UpdateBatch()
                Else
                    ' A new row gets all three fields: number, name and creation date.
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text1.Text.Trim
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Update()
                End If
                ' The log entry is labelled as an edit or an entry, and flagged as updated or new,
                ' using the same RecordCount test that chose between update and insert.
                Call WriteUserlog(IIf(intCode > 0, "Territory State Edit", "Territory State Entry"), .Text1.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)

                strTag = "S" & .Text1.Text.Trim
                ' An empty parent key is passed so the state node is added at the root, keyed "S"
                ' plus the number.
                Call SK_AddTviewNode(.TreeView1, "", .Text2.Text, strTag, 1, 2)
                ' After a save, Text1 is refilled with a new number from SKP_NewIntTempNo and
                ' focus moves to the name box, ready for the next state.
                .Text1.Text = SKP_NewIntTempNo("stateno", "state")
                .Text2.Focus()
            End If

        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Deletes the state numbered in Text1, but only when no Area row refers to it. After a Yes
    ''' answer it removes the row if present, logs it, drops its tree node and refills Text1 with a
    ''' new number.
    ''' </summary>
    Public Sub SK_DeletePrevStateno()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim Reply As MsgBoxResult, Count As Integer
        Dim rscmd As New ADODB.Recordset, rs As New ADODB.Recordset
        Dim Strselect As String = String.Empty, Strselect2 As String = String.Empty

        With SK_FrmSADRM
            ' Counts the areas whose stateno matches. Any count above zero blocks the delete.
            Strselect = "Select * from Area where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
            rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Count = rscmd.RecordCount()
            ' The delete branch runs only when the state has no areas, which keeps every area
            ' pointing at an existing state.
            If Count = 0 Then
                Reply = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If Reply = MsgBoxResult.Yes Then
                    ' Reopens the state itself by number, so the row deleted is exactly the one
                    ' typed.
                    Strselect2 = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
                    rs.Open(Strselect2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode = rs.RecordCount()
                    If intCode > 0 Then
                        ' Delete acts on the current row, which is the first row matching the
                        ' number.
                        rs.Delete()
                        ' Only an actual delete is logged. A number with no row skips the log but
                        ' still clears any node with that key.
                        Call WriteUserlog("Territory State Delete", .Text1.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, pms.AuditLogOpr.opr_Deleted, 0)
                    End If
                    'Remove
                    strTag = "S" & .Text1.Text
                    ' Find with searchAllChildren True returns every node keyed "S" plus the
                    ' number, and each one is removed.
                    For Each delNode As System.Windows.Forms.TreeNode In .TreeView1.Nodes.Find(strTag, True)
                        delNode.Remove()
                    Next
                    .Text1.Text = ""

                    ' The blank assignment just before is immediately replaced by a fresh number,
                    ' so the box never stays empty.
                    .Text1.Text = SKP_NewIntTempNo("stateno", "state")
                    .Text2.Focus()
                End If
            Else
                'Error That Area Code is there hence cant remove
                MsgBox("Cannot Remove , Area Under This Exists !!!", MsgBoxStyle.Information)
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the area typed in Text4 and Text3 under the state in Text1. It assumes the state row
    ''' already exists, which SK_AcceptAreaPermission checks before calling it.
    ''' </summary>
    Public Sub SK_AcceptNewAreano()
        On Error GoTo ERR1

        Dim rscmd As New ADODB.Recordset
        Dim strTag As String = String.Empty
        Dim Reply As MsgBoxResult, intCode As Integer
        Dim Strselect As String = String.Empty


        With SK_FrmSADRM
            If .Text4.Text = "" Then
                MsgBox("Please Enter Area No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If Val(.Text4.Text) <= "0" Then
                MsgBox("Area No. Cannot be Zero or Less Than Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If .Text3.Text = "" Then
                MsgBox("Please Enter Area Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            ' The state number and name are also required, because the area row stores Text1 as
            ' its Stateno and the tree node is placed under that state.
            If .Text1.Text = "" Then
                MsgBox("Please Enter State No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text1.Text) <= "0" Then
                MsgBox("State No. Cannot be Zero or Less Than Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("Please Enter State Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If


            ' Only the area is checked for duplicates here; the state is not written by this
            ' routine.
            If SK_DuplicateRecord("Areano", "Areaname", "Area", .Text4.Text, .Text3.Text) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            Reply = MsgBox("Accept Area ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then
                ' Fields are selected as number, name, creation date and state number, matching
                ' the index-based writes below.
                Strselect = "Select Areano ,Areaname ,creationdate , Stateno from Area where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' An update also rewrites Stateno, so saving an existing area with a different
                    ' Text1 moves it to that state.
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text4.Text.Trim
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.Update()
                End If

                ' Logs an area edit or an area entry, chosen by whether the row already existed.
                Call WriteUserlog(IIf(intCode > 0, "Territory Area Edit", "Territory Area Entry"), .Text4.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)

                Reply = "S" & .Text1.Text
                strTag = "A" & .Text4.Text
                Call SK_AddTviewNode(.TreeView1, Reply, .Text3.Text, strTag, 1, 2)
                ' Text4 gets a new area number and focus goes to the area name, ready for the next
                ' area under the same state.
                .Text4.Text = SKP_NewIntTempNo("areano", "Area")
                .Text3.Focus()
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Saves a state and an area in one confirmation, writing the state row first and then the area
    ''' row. SK_AcceptAreaPermission uses it when the state number in Text1 has no row yet.
    ''' </summary>
    Public Sub SK_AcceptNewAreano1()
        On Error GoTo ERR1

        Dim rscmd As New ADODB.Recordset
        Dim strTag As String = String.Empty
        Dim Reply As MsgBoxResult, intCode As Integer
        Dim Strselect, strselect1 As String

        With SK_FrmSADRM
            If .Text4.Text = "" Then
                MsgBox("Area No. Not Entered")
                .Text4.Focus()
                Exit Sub
            End If
            If Val(.Text4.Text) <= "0" Then
                MsgBox("Area No. Cannot be Zero or less then Zero")
                .Text4.Focus()
                Exit Sub
            End If
            If .Text3.Text = "" Then
                MsgBox("Area Name Not Entered")
                .Text3.Focus()
                Exit Sub
            End If

            If .Text1.Text = "" Then
                MsgBox("State No. Not Entered")
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text1.Text) <= "0" Then
                MsgBox("State No. Cannot be Zero or less then Zero")
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("State Name Not Entered")
                .Text2.Focus()
                Exit Sub
            End If

            ' Both the state and the area pass the duplicate check before any row is written, so a
            ' rejected area does not leave a new state behind.
            If SK_DuplicateRecord("Stateno", "Statename", "State", .Text1.Text, .Text2.Text) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If SK_DuplicateRecord("Areano", "Areaname", "Area", .Text4.Text, .Text3.Text) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            Reply = MsgBox("Accept State & Area ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then
                ' The state is upserted first, so the area written next refers to a state row that
                ' exists.
                Strselect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()

                'Now State Add
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text1.Text.Trim
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory State Edit", "Territory State Entry"), .Text1.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)

                ' Resets the count so the area step's update-or-insert decision does not reuse the
                ' state result.
                intCode = 0
                ' LTrim(RTrim()) trims the same way Trim does in the other queries.
                strselect1 = "Select Areano ,Areaname ,creationdate , Stateno from Area where val(areano) = '" & SK_SqlText(LTrim(RTrim(.Text4.Text))) & "'"
                rscmd.Open(strselect1, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text4.Text.Trim
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory Area Edit", "Territory Area Entry"), .Text4.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)


                Reply = "S" & .Text1.Text
                Call SK_AddTviewNode(.TreeView1, "", .Text2.Text, Reply, 1, 2)
                strTag = "A" & .Text4.Text
                Call SK_AddTviewNode(.TreeView1, Reply, .Text3.Text, strTag, 1, 2)
                ' Only the area number box is refilled; the state boxes keep their values for
                ' further areas.
                .Text4.Text = SKP_NewIntTempNo("areano", "Area")
                .Text3.Focus()

            End If
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Deletes the area in Text4 when no district refers to it, after a Yes answer, and removes its
    ''' node from the tree.
    ''' </summary>
    Public Sub SK_DeletePrevAreano()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim Reply As MsgBoxResult, Count As Integer
        Dim rscmd As New ADODB.Recordset
        Dim Strselect As String = String.Empty, strselect2 As String = String.Empty

        With SK_FrmSADRM
            Strselect = "Select * from District where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
            rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Count = rscmd.RecordCount()
            ' The count is read first, then the recordset is closed so the same object can be
            ' reopened on the Area table.
            rscmd.Close()
            If Count = 0 Then
                Reply = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If Reply = MsgBoxResult.Yes Then
                    strselect2 = "Select Areano ,Areaname ,creationdate , Stateno from Area where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
                    rscmd.Open(strselect2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode = rscmd.RecordCount()
                    If intCode > 0 Then
                        ' Removes the matching area row and logs the delete only when the row
                        ' exists.
                        rscmd.Delete()
                        Call WriteUserlog("Territory Area Delete", .Text4.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, pms.AuditLogOpr.opr_Deleted, 0)
                    End If
                    'Remove
                    strTag = "A" & .Text4.Text
                    ' Every node keyed "A" plus the number is removed, wherever it sits in the
                    ' tree.
                    For Each delNode As System.Windows.Forms.TreeNode In .TreeView1.Nodes.Find(strTag, True)
                        delNode.Remove()
                    Next
                    .Text4.Text = ""

                    .Text4.Text = SKP_NewIntTempNo("areano", "Area")
                    .Text4.Focus()
                End If
            Else
                MsgBox("Cannot Remove , District Under This Area Exists !!!", MsgBoxStyle.Information)
            End If
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Saves the district in Text6 and Text5 under the area in Text4. SK_AcceptDistrictPermission
    ''' calls it only when that area already exists.
    ''' </summary>
    Public Sub SK_AcceptNewDistrictno()
        On Error GoTo ERR1

        Dim strTag As String = String.Empty
        Dim Reply As MsgBoxResult, intCode As Integer
        Dim rscmd As New ADODB.Recordset
        Dim Strselect As String = String.Empty

        With SK_FrmSADRM
            If .Text6.Text = "" Then
                MsgBox("Please Enter District No. ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If
            If Val(.Text6.Text) <= "0" Then
                MsgBox("District No. Cannot be Zero or Less then Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If .Text5.Text = "" Then
                MsgBox("Please Enter District Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If
            ' The parent area's number and name must be filled in, because the district row stores
            ' Text4 as its areano.
            If .Text4.Text = "" Then
                MsgBox("Please Enter Area No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If Val(.Text4.Text) <= "0" Then
                MsgBox("Area No. Cannot be Zero or Less then Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If .Text3.Text = "" Then
                MsgBox("Please Enter Area Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If


            If SK_DuplicateRecord("Districtno", "Districtname", "District", .Text6.Text, .Text5.Text) = True Then
                MsgBox("Duplicate District Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If


            Reply = MsgBox("Accept District ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then

                ' Fields are opened as number, name, creation date and area number, matching the
                ' index-based writes.
                Strselect = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(.Text6.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' Updating an existing district also reassigns it to the area currently in
                    ' Text4.
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text6.Text.Trim
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.Update()
                End If
                ' Logs a district edit or entry, chosen by whether the row already existed.
                Call WriteUserlog(IIf(intCode > 0, "Territory District Edit", "Territory District Entry"), .Text6.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)
                Reply = "A" & .Text4.Text
                strTag = "D" & .Text6.Text
                Call SK_AddTviewNode(.TreeView1, Reply, .Text5.Text, strTag, 1, 2)
                ' A fresh district number is placed in Text6 so the next district can be typed
                ' under the same area.
                .Text6.Text = SKP_NewIntTempNo("districtno", "District")
                .Text5.Focus()
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Saves an area and a district together: the area is written first under the state in Text1,
    ''' then the district under that area. SK_AcceptDistrictPermission uses it when the area is new
    ''' but the state already has a row.
    ''' </summary>
    Public Sub SK_AcceptNewDistrictno1()
        On Error GoTo ERR1

        Dim rscmd As New ADODB.Recordset
        Dim Reply As String = String.Empty, strTag As String = String.Empty, intCode As Integer
        Dim Reply1 As String = String.Empty
        Dim Strselect As String = String.Empty, Strselect2 As String = String.Empty


        With SK_FrmSADRM
            If .Text6.Text = "" Then
                MsgBox("Please Enter District No. ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If
            If Val(.Text6.Text) <= "0" Then
                MsgBox("District No. Cannot be Zero or Less Than Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If .Text5.Text = "" Then
                MsgBox("Please Enter District Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Area No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If Val(.Text4.Text) <= "0" Then
                MsgBox("Area No. Cannot be Zero or less then Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If .Text3.Text = "" Then
                MsgBox("Please Enter Area Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            ' The area and the district are both checked for duplicates before either row is
            ' written.
            If SK_DuplicateRecord("Areano", "Areaname", "Area", .Text4.Text, .Text3.Text) = True Then
                MsgBox("Duplicate Area Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            If SK_DuplicateRecord("Districtno", "Districtname", "District", .Text6.Text, .Text5.Text) = True Then
                MsgBox("Duplicate District Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            Reply1 = MsgBox("Accept Area & District ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply1 = vbYes Then

                ' Upserts the area first so the district row written afterwards points at an
                ' existing area.
                Strselect = "Select Areano ,Areaname ,creationdate , Stateno from Area where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' Text1 is not validated in this routine; the caller reaches it only after
                    ' finding a state row for Text1.
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text4.Text.Trim
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory Area Edit", "Territory Area Entry"), .Text4.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)

                ' The district step reopens the same recordset object on the District table.
                Strselect2 = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(.Text6.Text.Trim) & "'"
                rscmd.Open(Strselect2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text6.Text.Trim
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory District Edit", "Territory District Entry"), .Text6.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)


                ' Adds the area node under "S" plus Text1 first, then the district node under that
                ' area key, so the parent node exists before its child.
                strTag = "S" & .Text1.Text
                Reply1 = "A" & .Text4.Text
                Call SK_AddTviewNode(.TreeView1, strTag, .Text3.Text, Reply1, 1, 2)
                Reply = "D" & .Text6.Text
                Call SK_AddTviewNode(.TreeView1, Reply1, .Text5.Text, Reply, 1, 2)
                .Text6.Text = SKP_NewIntTempNo("districtno", "District")
                .Text5.Focus()
            End If
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Saves a new state, area and district in one confirmation, in parent-to-child order.
    ''' SK_AcceptDistrictPermission uses it when neither the area nor the state exists yet.
    ''' </summary>
    Public Sub SK_AcceptNewDistrictno2()
        On Error GoTo ERR1

        Dim strTag As String = String.Empty, Reply As MsgBoxResult, intCode As Integer
        Dim strDistTag As String = String.Empty
        Dim rscmd As New ADODB.Recordset
        Dim Strstateselect As String = String.Empty, strareaselect As String = String.Empty, strDistselect As String = String.Empty

        With SK_FrmSADRM
            If .Text6.Text = "" Then
                MsgBox("Please Enter District No. ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If
            If Val(.Text6.Text) <= "0" Then
                MsgBox("District No. Cannot be Zero or less then Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If .Text5.Text = "" Then
                MsgBox("Please Enter District Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Area No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If Val(.Text4.Text) <= "0" Then
                MsgBox("Area No. Cannot be Zero or less then Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If .Text3.Text = "" Then
                MsgBox("Please Enter Area Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            If .Text1.Text = "" Then
                MsgBox("Please Enter State No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text1.Text) <= "0" Then
                MsgBox("State No. Cannot be Zero or less then Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("Please Enter State Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' All three levels are checked for duplicates before any write, so a rejection leaves
            ' the tables untouched.
            If SK_DuplicateRecord("Stateno", "Statename", "State", .Text1.Text, .Text2.Text) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If SK_DuplicateRecord("Areano", "Areaname", "Area", .Text4.Text, .Text3.Text) = True Then
                MsgBox("Duplicate Area Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            If SK_DuplicateRecord("Districtno", "Districtname", "District", .Text6.Text, .Text5.Text) = True Then
                MsgBox("Duplicate District Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            Reply = MsgBox("Accept State , Area & District ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then
                ' State first, so the area row's Stateno refers to a saved state.
                Strstateselect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
                rscmd.Open(Strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount
                'Now State Add
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text1.Text.Trim
                    rscmd.Fields(1).Value = .Text2.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory State Edit", "Territory State Entry"), .Text1.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)
                ' Each step closes the recordset before the next level reopens the same object.
                If rscmd IsNot Nothing Then
                    rscmd.Close()
                End If
                '------------------------------------------------------------------------------
                strareaselect = "Select Areano ,Areaname ,creationdate , Stateno from Area where val(areano) = '" & SK_SqlText(LTrim(RTrim(.Text4.Text))) & "'"
                ' The area row is linked to the state through Text1 and then saved.
                rscmd.Open(strareaselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text4.Text.Trim
                    rscmd.Fields(1).Value = .Text3.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text1.Text.Trim
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory Area Edit", "Territory Area Entry"), .Text4.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)
                If rscmd IsNot Nothing Then
                    rscmd.Close()
                End If
                '------------------------------------------------------------------------------
                strDistselect = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(.Text6.Text.Trim) & "'"
                ' The district row is linked to the area through Text4 and then saved.
                rscmd.Open(strDistselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount
                If intCode > 0 Then
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.UpdateBatch()
                    rscmd.UpdateBatch()
                Else
                    rscmd.AddNew()
                    rscmd.Fields(0).Value = .Text6.Text.Trim
                    rscmd.Fields(1).Value = .Text5.Text.Trim
                    rscmd.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rscmd.Fields(3).Value = .Text4.Text.Trim
                    rscmd.Update()
                End If
                Call WriteUserlog(IIf(intCode > 0, "Territory District Edit", "Territory District Entry"), .Text6.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, IIf(intCode > 0, pms.AuditLogOpr.opr_Updated, pms.AuditLogOpr.opr_new), 0)
                If rscmd IsNot Nothing Then
                    rscmd.Close()
                End If
                ' The three nodes are added root to leaf: the state at the root, the area under
                ' "S" plus the number, and the district under the area key.
                strTag = "S" & .Text1.Text
                Call SK_AddTviewNode(.TreeView1, "", .Text2.Text, strTag, 1, 2)
                Reply = "A" & .Text4.Text
                Call SK_AddTviewNode(.TreeView1, strTag, .Text3.Text, Reply, 1, 2)
                strDistTag = "D" & .Text6.Text
                Call SK_AddTviewNode(.TreeView1, Reply, .Text5.Text, strDistTag, 1, 2)
                .Text6.Text = SKP_NewIntTempNo("districtno", "District")
                .Text5.Focus()
            End If
        End With

        Exit Sub
ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Deletes the district in Text6 after a Yes answer. Districts are the lowest level, so no
    ''' child check is made.
    ''' </summary>
    Public Sub SK_DeletePrevDistrictno()
        On Error GoTo ERR1

        Dim strTag As Object, intCode As Integer
        Dim Reply As MsgBoxResult
        Dim rscmd As New ADODB.Recordset
        Dim Strselect As String = String.Empty

        With SK_FrmSADRM
            ' The confirmation comes before any lookup, so No leaves both the table and the tree
            ' unchanged.
            Reply = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Reply = MsgBoxResult.Yes Then
                Strselect = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(.Text6.Text.Trim) & "'"
                rscmd.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                intCode = rscmd.RecordCount()
                ' The row is deleted and logged only when it exists. The tree nodes are removed
                ' either way.
                If intCode > 0 Then
                    rscmd.Delete()
                    Call WriteUserlog("Territory District Delete", .Text6.Text.Trim, "ACCOUNTS", "", "", "", "", "", Nothing, pms.AuditLogOpr.opr_Deleted, 0)
                End If
                ' All nodes keyed "D" plus the number are found across the whole tree and removed.
                strTag = "D" & .Text6.Text
                For Each delNode As System.Windows.Forms.TreeNode In .TreeView1.Nodes.Find(strTag, True)
                    delNode.Remove()
                Next
                .Text6.Text = ""
                .Text6.Text = SKP_NewIntTempNo("districtno", "District")
                .Text6.Focus()
            End If
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Decides how to save an area. If the state numbered in Text1 exists, only the area is saved
    ''' through SK_AcceptNewAreano; otherwise SK_AcceptNewAreano1 saves both the state and the area.
    ''' </summary>
    Public Sub SK_AcceptAreaPermission()

        ' Errors here are passed over silently, without the lock retry the other routines use.
        On Error Resume Next

        Dim result As Integer
        Dim rscmd As New ADODB.Recordset
        Dim strstateselect As String = String.Empty

        With SK_FrmSADRM
            ' Accept State and Area

            strstateselect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
            ' Only the state's existence is checked here. Validation and duplicate checks are left
            ' to the routine that is called.
            rscmd.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            result = rscmd.RecordCount

            ' A positive RecordCount means the state row exists.
            If result > 0 Then
                Call SK_AcceptNewAreano()
            Else
                Call SK_AcceptNewAreano1()
            End If

            ' The probe recordset is closed after the chosen save routine has returned.
            If rscmd IsNot Nothing Then
                rscmd.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Chooses between three save paths by which parents already exist. If the area exists, only
    ''' the district is saved. If only the state exists, the area and the district are saved. If
    ''' neither exists, the state, the area and the district are all saved.
    ''' </summary>
    Public Sub SK_AcceptDistrictPermission()
        On Error Resume Next

        Dim strareaselect As String = String.Empty
        Dim result1 As Integer, result2 As Integer
        Dim rscmd1, rscmd2 As New ADODB.Recordset
        Dim Strstateselect As String = String.Empty

        With SK_FrmSADRM
            ' The area is checked first because an existing area implies the district can be
            ' attached without touching higher levels.
            strareaselect = "Select Areano ,Areaname , Stateno from Area where val(areano) = '" & SK_SqlText(.Text4.Text.Trim) & "'"
            rscmd1.Open(strareaselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            result2 = rscmd1.RecordCount
            ' An existing area sends control to SK_AcceptNewDistrictno, and the state is not
            ' checked at all.
            If result2 > 0 Then
                Call SK_AcceptNewDistrictno()
            Else
                Strstateselect = "Select stateno ,statename ,creationdate from state where val(stateno) = '" & SK_SqlText(.Text1.Text.Trim) & "'"
                rscmd2.Open(Strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                result1 = rscmd2.RecordCount
                ' Reached only when the area is missing. The state's existence then picks between
                ' the two-level and three-level saves.
                If result1 > 0 Then
                    Call SK_AcceptNewDistrictno1()
                Else
                    Call SK_AcceptNewDistrictno2()
                End If
                ' rscmd2 is opened only in this branch, so it is closed here, while rscmd1 is
                ' closed at the end either way.
                If rscmd2 IsNot Nothing Then
                    rscmd2.Close()
                End If
            End If

            If rscmd1 IsNot Nothing Then
                rscmd1.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creates a new state from a name the user types. It takes the next number from
    ''' SKP_NewIntTempNo, adds a root tree node, then appends the row.
    ''' </summary>
    Public Sub Sk_InsertNstate()
        On Error GoTo ERR1

        Dim strTag As String = String.Empty
        Dim strTree As String = String.Empty
        Dim StrMsgbox As String = String.Empty
        Dim newstateno As String = String.Empty
        Dim newNode As Object
        Dim rsstate As New ADODB.Recordset
        Dim strstateselect As String = String.Empty

        With SK_FrmSADRM
            ' An empty result from SK_Massagebox is treated as cancel and ends the routine before
            ' anything changes.
            StrMsgbox = SK_Massagebox("Enter New State Name", "State")
            If StrMsgbox = "" Then Exit Sub

            ' The number is generated rather than typed. The generated number and the typed name
            ' are then checked with SK_DuplicateRecord before anything is added.
            newstateno = SKP_NewIntTempNo("stateno", "state")

            'EVERY STATE NO ENTRY SHOULD BE CHECKED FOR DUPLICACY
            If SK_DuplicateRecord("Stateno", "Statename", "State", newstateno, StrMsgbox) = True Then
                MsgBox("Duplicate State Name Not Allowed ???", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The node key follows the tree's convention: "S" plus the new number.
            strTag = "S" & newstateno
            strTree = StrMsgbox

            ' The tree node is added before the row is written to the table.
            newNode = .TreeView1.Nodes.Add(strTag, strTree)
            newNode.Image = 1
            newNode.ExpandedImage = 2
            newNode.EnsureVisible()
            newNode.Selected = True

            ' The table is opened unfiltered only to obtain a recordset to append to; no existing
            ' row is read.
            strstateselect = "Select stateno ,statename ,creationdate from state"
            rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' The new row gets the generated number, the typed name and today's date as dd/MM/yyyy
            ' text.
            rsstate.AddNew()
            rsstate.Fields(0).Value = newstateno
            rsstate.Fields(1).Value = StrMsgbox
            rsstate.Fields(2).Value = Format(Today, "dd/MM/yyyy")
            rsstate.Update()
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Appends a new area next to a tree node. Source is a node key: a state key makes the new area
    ''' that state's child, and an area key adds a sibling under the same state.
    ''' </summary>
    Public Sub SK_InsertNewArea(ByRef Source)
        On Error GoTo ERR1

        Dim strTag As String = String.Empty
        Dim strTree As String = String.Empty
        Dim StrMsgbox As String = String.Empty
        Dim ILev As Integer
        Dim strstateno As String = String.Empty
        Dim intAreano As String = String.Empty
        Dim strareano As String = String.Empty
        Dim strareasel As String = String.Empty
        Dim stateselect As String = String.Empty
        Dim rsstate As New ADODB.Recordset
        Dim strstateselect As String = String.Empty

        Dim newNode As Object

        With SK_FrmSADRM
            ' An empty answer cancels before the node key is examined.
            StrMsgbox = SK_Massagebox("Enter New Area Name", "Area")
            If StrMsgbox = "" Then Exit Sub

            ' Only the first letter of the trimmed key is examined, and keys starting with D or
            ' any other letter do nothing.
            Select Case Left(Trim(Source), 1)
                Case "S"
                    ILev = Source.Trim.ToString.Length
                    ' For Source "S3", ILev is 2 and Right takes one character, giving state
                    ' number "3".
                    strstateno = Right(Source.Trim, ILev - 1)
                    strTag = Source
                    ' The new area number comes from SKP_NewIntTempNo and is checked for
                    ' duplicates together with the typed name.
                    stateselect = SKP_NewIntTempNo("areano", "area")
                    If SK_DuplicateRecord("Areano", "Areaname", "Area", stateselect, StrMsgbox) = True Then
                        MsgBox("Duplicate Area Name Not Allowed ???", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    strTree = "A" & stateselect
                    strareano = StrMsgbox

                    newNode.Image = 1
                    newNode.ExpandedImage = 2
                    newNode.EnsureVisible()
                    newNode.Selected = True
                    ' Opens the whole Area table to append the new row.
                    strstateselect = "Select Areano ,Areaname ,creationdate , Stateno from Area"
                    rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsstate.AddNew()
                    rsstate.Fields(0).Value = stateselect
                    rsstate.Fields(1).Value = StrMsgbox
                    rsstate.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' Stateno is stored as the numeric Val of the number taken from the key.
                    rsstate.Fields(3).Value = Val(strstateno)
                    rsstate.Update()

                Case "A"

                    ' For an area key such as "A7", the number "7" is taken and used to look up
                    ' that area's state.
                    ILev = Source.ToString.Trim.Length                                      'Total length
                    intAreano = Right(Trim(Source), ILev - 1)
                    strareasel = "Select Areano ,Areaname ,creationdate , Stateno from Area Where Val(Areano) = '" & SK_SqlText(intAreano) & "'"
                    rsstate.Open(strareasel, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' Field 3 is Stateno, so the new area inherits the state of the area that was
                    ' selected.
                    strstateno = rsstate.Fields(3).Value
                    ' Rebuilds the parent state's key, for example "S3", from the looked-up
                    ' number.
                    strTag = "S" & strstateno       'Combine S With The State No
                    stateselect = SKP_NewIntTempNo("areano", "area")
                    If SK_DuplicateRecord("Areano", "Areaname", "Area", stateselect, StrMsgbox) = True Then
                        MsgBox("Duplicate Area Name Not Allowed ???", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    strTree = "A" & stateselect
                    strareano = StrMsgbox
                    newNode.Image = 1
                    newNode.ExpandedImage = 2
                    newNode.EnsureVisible()
                    newNode.Selected = True
                    ' State 1 means the recordset is open. It is closed so the object can be
                    ' reopened on the whole table for the append.
                    If rsstate.State = 1 Then
                        If rsstate IsNot Nothing Then rsstate.Close()
                    End If
                    strstateselect = "Select Areano ,Areaname ,creationdate , Stateno from Area"
                    rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsstate.AddNew()
                    rsstate.Fields(0).Value = stateselect
                    rsstate.Fields(1).Value = StrMsgbox
                    rsstate.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rsstate.Fields(3).Value = Val(strstateno)
                    rsstate.Update()

            End Select
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Appends a new district beside a tree node. An area key makes it that area's child, and a
    ''' district key adds a sibling under the same area.
    ''' </summary>
    Public Sub SK_InsertNewDistrict(ByRef Source)
        On Error GoTo ERR1

        Dim strdist As String = String.Empty
        Dim strTree As String = String.Empty
        Dim StrMsgbox As String = String.Empty
        Dim ILev As Integer, strareano, strdistrictno As String
        Dim strstateno As String = String.Empty
        Dim rsstate As New ADODB.Recordset
        Dim strstateselect As String = String.Empty
        Dim strdist1 As String = String.Empty

        Dim newNode As Object


        With SK_FrmSADRM
            StrMsgbox = SK_Massagebox("Enter New District Name", "DiStrict")

            If StrMsgbox = "" Then Exit Sub
            ' Only A and D keys are handled, so selecting a state adds no district.
            Select Case Left(Trim(Source), 1)
                Case "A"
                    ILev = Source.ToString.Trim.Length
                    ' For Source "A5", the area number "5" is the part after the letter.
                    strareano = Right(Trim(Source), ILev - 1)
                    strdist = Source
                    ' The new district number comes from SKP_NewIntTempNo and is checked for
                    ' duplicates with the typed name before the insert.
                    strdistrictno = SKP_NewIntTempNo("districtno", "District")

                    If SK_DuplicateRecord("districtno", "districtname", "district", strdistrictno, StrMsgbox) = True Then
                        MsgBox("Duplicate District Name Not Allowed ???", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    strTree = "D" & strdistrictno
                    strstateno = StrMsgbox
                    newNode.Image = 3
                    newNode.ExpandedImage = 3
                    newNode.EnsureVisible()
                    newNode.Selected = True
                    strstateselect = "Select districtno ,districtname ,creationdate , areano from District "
                    rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsstate.AddNew()
                    rsstate.Fields(0).Value = strdistrictno
                    rsstate.Fields(1).Value = StrMsgbox
                    rsstate.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' The district's areano is stored as the numeric Val of the area number.
                    rsstate.Fields(3).Value = Val(strareano)
                    rsstate.Update()
                Case "D"

                    ILev = Source.ToString.Trim.Length                   'Total Len
                    ' Here the number taken from the key is a district number, even though it is
                    ' held in strareano.
                    strareano = Right(Trim(Source), ILev - 1)
                    strstateselect = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(strareano) & "'"
                    rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' The looked-up district's areano replaces it, so the new district shares that
                    ' district's area.
                    strareano = rsstate.Fields(3).Value                  'Them Find Area By District Code
                    'Add A For Difference
                    strdist1 = "A" & strareano

                    strdistrictno = SKP_NewIntTempNo("districtno", "District")

                    If SK_DuplicateRecord("districtno", "districtname", "district", strdistrictno, StrMsgbox) = True Then
                        MsgBox("Duplicate District Name Not Allowed ???", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    strTree = "D" & strdistrictno
                    strstateno = StrMsgbox
                    newNode.Image = 3
                    newNode.ExpandedImage = 3
                    newNode.EnsureVisible()
                    newNode.Selected = True

                    ' The lookup recordset is closed before being reopened on the whole table for
                    ' the append.
                    If rsstate.State = 1 Then
                        If rsstate IsNot Nothing Then rsstate.Close()
                    End If


                    strstateselect = "Select districtno ,districtname ,creationdate , areano from District"
                    rsstate.Open(strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsstate.AddNew()
                    rsstate.Fields(0).Value = strdistrictno
                    rsstate.Fields(1).Value = StrMsgbox
                    rsstate.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    rsstate.Fields(3).Value = Val(strareano)
                    rsstate.Update()
            End Select
        End With
        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Deletes the record behind the selected tree entry. A state is removed only when it has no
    ''' areas and an area only when it has no districts, while a district is removed directly.
    ''' </summary>
    Public Sub RemoveStateareaDist()
        On Error GoTo ERR1

        Dim strCode As String = String.Empty, intCode As Integer
        Dim intCode1 As Integer, intLength As Integer, strTag As Object, NodeImg As Object
        Dim rs As New ADODB.Recordset, rsstate As New ADODB.Recordset
        Dim Strselect As String = String.Empty, Strstateselect As String = String.Empty
        Dim Strareaselect As String = String.Empty, StrDistselect As String = String.Empty, strDisselect As String = String.Empty

        With SK_FrmSADRM
            ' Both the selected image index and the selected image key are read from the tree; the
            ' key is parsed and the index is used to address the node.
            NodeImg = .TreeView1.SelectedImageIndex
            strTag = .TreeView1.SelectedImageKey
            intLength = strTag.ToString.Trim.Length
            intCode1 = Left(Trim(strTag), 1)

            ' Takes everything after the level letter as the record number, so "D15" gives "15".
            strCode = Right(Trim(strTag), intLength - 1)
            '------------------------------------------------------------------------------------------------------------------
            Select Case intCode1
                ' A state is removed only when no area refers to it; otherwise the message reports
                ' how many areas it has.
                Case "S"
                    Strselect = "Select Areano ,Areaname ,creationdate , Stateno from Area Where Val(Stateno) = '" & SK_SqlText(strCode) & "'"
                    rs.Open(Strselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode = rs.RecordCount
                    ' A zero area count is the only path that deletes the state row.
                    If intCode = 0 Then
                        Strstateselect = "Select stateno ,statename ,creationdate from state Where Val(Stateno) = '" & SK_SqlText(strCode) & "'"
                        rsstate.Open(Strstateselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        intCode1 = rsstate.RecordCount
                        ' Deletes the state row only if one matched.
                        If intCode1 > 0 Then
                            rsstate.Delete()
                        End If
                        'Remove
                        .TreeView1.Nodes.Remove(NodeImg)
                    Else
                        'Error That Area Code is there hence cant remove
                        MsgBox("Cannot Remove , It has " & intCode & " Areas", MsgBoxStyle.OkOnly)
                        .TreeView1.Nodes(NodeImg).Selected = True
                        .TreeView1.Nodes(NodeImg).EnsureVisible()
                    End If

                ' An area is removed only when no district refers to it; otherwise the district
                ' count is shown.
                Case "A"
                    StrDistselect = "Select districtno ,districtname ,creationdate , areano from District where val(Areano) = '" & SK_SqlText(strCode) & "'"
                    rs.Open(StrDistselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode = rs.RecordCount
                    ' With no districts, the same recordset is reopened on the Area table to find
                    ' the area row.
                    If intCode = 0 Then
                        Strareaselect = "Select Areano ,Areaname ,creationdate , Stateno from Area Where Val(Areano) = '" & SK_SqlText(strCode) & "'"
                        rs.Open(Strareaselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        intCode1 = rs.RecordCount
                        If intCode1 > 0 Then
                            rs.Delete()
                        End If
                        'Remove
                        .TreeView1.Nodes.Remove(NodeImg)
                    Else
                        'Error That District Code is there hence cant remove
                        MsgBox("Cannot Remove , It has " & intCode & " District", MsgBoxStyle.OkOnly)
                        .TreeView1.Nodes(NodeImg).Selected = True
                        .TreeView1.Nodes(NodeImg).EnsureVisible()
                    End If

                ' Districts have no children, so the row is deleted without a count check.
                Case "D"
                    strDisselect = "Select districtno ,districtname ,creationdate , areano from District where val(Districtno) = '" & SK_SqlText(strCode) & "'"
                    rs.Open(strDisselect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    intCode = rs.RecordCount
                    If intCode > 0 Then
                        rs.Delete()
                    End If
                    'Remove
                    .TreeView1.Nodes.Remove(NodeImg)
            End Select
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Routes an insert request by the first letter of the tree's selected image key: S adds a root
    ''' state, A adds an area, D adds a district. The key is passed on so the new node's parent can
    ''' be worked out.
    ''' </summary>
    Public Sub SK_InsertSTARDST()
        On Error Resume Next

        With SK_FrmSADRM
            ' Any other leading letter matches no case and nothing is inserted.
            Select Case Left(Trim(.TreeView1.SelectedImageKey), 1)
                Case "S"
                    Call Sk_InsertNstate()
                Case "A"
                    Call SK_InsertNewArea(.TreeView1.SelectedImageKey)
                Case "D"
                    Call SK_InsertNewDistrict(.TreeView1.SelectedImageKey)
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Fills MSHFlexGrid1 with every state (number, name, creation date), shows Frame10 and sorts
    ''' the rows by name.
    ''' </summary>
    Public Sub Sk_StateGrid()
        On Error GoTo ERR1

        Dim GridRows As Integer
        Dim AddRows As Integer
        Dim TotalRows As Integer
        Dim counter As Integer
        Dim rsstate As New ADODB.Recordset
        Dim StateSelect As String = String.Empty

        With SK_FrmSADRM
            .Label1.Text = ""
            ' Text10 is set to "S" to mark that the grid now holds states; the area and district
            ' grids set "A" and "D".
            .Text10.Text = "S"
            ' Setting Rows and Cols to 0 empties the grid before it is rebuilt with the new
            ' layout.
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Cols = 0
            .MSHFlexGrid1.Sort = 0
            ' Two rows give the header plus one spare row, so FixedRows can be set to 1. The spare
            ' row is trimmed after filling.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3
            .MSHFlexGrid1.ColWidth(0) = 500
            .MSHFlexGrid1.ColWidth(1) = 2500
            ' A width of 1 leaves the creation date column in the grid but too narrow to read.
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 0) = "No."
            .MSHFlexGrid1.TextMatrix(0, 1) = "State Name"
            .MSHFlexGrid1.TextMatrix(0, 2) = "Creation Date"
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.ColAlignment(0) = 2

            StateSelect = "Select stateno , statename , creationdate from state"
            rsstate.Open(StateSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TotalRows = rsstate.RecordCount
            If TotalRows > 0 Then
                'A recordset object is loaded to StateSelect
                GridRows = .MSHFlexGrid1.Rows
                AddRows = rsstate.RecordCount
                ' Rows grows by the record count. With the two starting rows and three records,
                ' Rows becomes 5, that is, rows 0 to 4.
                counter = GridRows + AddRows
                .MSHFlexGrid1.Rows = counter

                ' GridRows drops to 0 and is incremented before each write, so the three records
                ' go into rows 1, 2 and 3 just below the header.
                GridRows = GridRows - 2
                Do While Not rsstate.EOF

                    GridRows = GridRows + 1
                    .MSHFlexGrid1.TextMatrix(GridRows, 0) = rsstate.Fields(0).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 1) = rsstate.Fields(1).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 2) = rsstate.Fields(2).Value

                    rsstate.MoveNext()
                Loop
            End If

            ' Frame10, which holds the grid, is moved to a fixed position and size and made
            ' visible.
            With .Frame10
                .Height = 445
                .Left = 532
                .Top = 10
                .Width = 241
                .Visible = True
            End With

            ' Drops the spare last row. With three records the grid had an empty row 4 and now
            ' ends at row 3. With no records Rows goes from 2 to 1, leaving only the header.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            ' Col 1 marks the name column, so the sort that follows orders the rows by name.
            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Sort = 1 'SortShow
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Lists every area with its number, name, hidden creation date and owning state name, using
    ''' the same grid layout and row arithmetic as the state grid.
    ''' </summary>
    Public Sub Sk_AreaGrid()
        On Error GoTo ERR1

        Dim GridRows As Integer
        Dim AddRows As Integer
        Dim TotalRows As Integer
        Dim counter As Integer
        Dim rsState As New ADODB.Recordset
        Dim AreaSelect As String = String.Empty

        With SK_FrmSADRM
            .Label1.Text = ""
            .Text10.Text = "A"
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Cols = 0
            .MSHFlexGrid1.Sort = 0
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 4
            .MSHFlexGrid1.ColWidth(0) = 500
            .MSHFlexGrid1.ColWidth(1) = 2000
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColWidth(3) = 2000
            .MSHFlexGrid1.TextMatrix(0, 0) = "No."
            .MSHFlexGrid1.TextMatrix(0, 1) = "Area Name"
            .MSHFlexGrid1.TextMatrix(0, 2) = "Creation Date"
            .MSHFlexGrid1.TextMatrix(0, 3) = "State"
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.ColAlignment(0) = 2

            ' The INNER JOIN keeps only areas whose Stateno matches a State row, so an area
            ' without a matching state does not appear.
            AreaSelect = "Select Area.areano , Area.areaname , Area.creationdate , State.Statename from Area INNER Join State On Area.Stateno = State.Stateno"

            rsState.Open(AreaSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TotalRows = rsState.RecordCount
            If TotalRows > 0 Then
                'A recordset object is loaded to StateSelect
                GridRows = .MSHFlexGrid1.Rows
                AddRows = rsState.RecordCount
                counter = GridRows + AddRows
                .MSHFlexGrid1.Rows = counter

                ' As in the state grid, the record rows start at row 1 and the spare row is
                ' removed afterwards.
                GridRows = GridRows - 2
                Do While Not rsState.EOF

                    GridRows = GridRows + 1
                    .MSHFlexGrid1.TextMatrix(GridRows, 0) = rsState.Fields(0).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 1) = rsState.Fields(1).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 2) = rsState.Fields(2).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 3) = rsState.Fields(3).Value

                    rsState.MoveNext()
                Loop
            End If
            '-------------------------------------------------------------------------------

            With .Frame10
                .Height = 445
                .Left = 532
                .Top = 10
                .Width = 241
                .Visible = True
            End With

            ' Removes the one unused row left after filling.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Sort = 1 'SortShow
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        Exit Sub

ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Lists every district with its number, its name, its area's name and that area's state name,
    ''' reusing the same fill and trim steps.
    ''' </summary>
    Public Sub Sk_DistrictGrid()
        On Error GoTo ERR1

        Dim GridRows As Integer
        Dim AddRows As Integer
        Dim TotalRows As Integer
        Dim counter As Integer
        Dim rsState As New ADODB.Recordset
        Dim DistSelect As String = String.Empty

        With SK_FrmSADRM
            .Label1.Text = ""
            .Text10.Text = "D"
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Cols = 0
            .MSHFlexGrid1.Sort = 0
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 4
            .MSHFlexGrid1.ColWidth(0) = 500
            .MSHFlexGrid1.ColWidth(1) = 2000
            .MSHFlexGrid1.ColWidth(2) = 2000
            .MSHFlexGrid1.ColWidth(3) = 2000
            .MSHFlexGrid1.TextMatrix(0, 0) = "No."
            .MSHFlexGrid1.TextMatrix(0, 1) = "District Name"
            .MSHFlexGrid1.TextMatrix(0, 2) = "Area"
            .MSHFlexGrid1.TextMatrix(0, 3) = "State"
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.ColAlignment(0) = 2
            ' The nested INNER JOIN keeps only districts whose area exists and whose area's state
            ' exists; any other district is left out of the list.
            DistSelect = "Select District.districtno , District.districtname , Area.Areaname , State.statename from District INNER Join (Area INNER JOIN State On Area.Stateno = State.Stateno) On District.areano = Area.areano"

            rsState.Open(DistSelect, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TotalRows = rsState.RecordCount
            If TotalRows > 0 Then
                'A recordset object is loaded to StateSelect
                GridRows = .MSHFlexGrid1.Rows
                AddRows = rsState.RecordCount
                counter = GridRows + AddRows
                .MSHFlexGrid1.Rows = counter

                GridRows = GridRows - 2
                Do While Not rsState.EOF

                    GridRows = GridRows + 1
                    .MSHFlexGrid1.TextMatrix(GridRows, 0) = rsState.Fields(0).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 1) = rsState.Fields(1).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 2) = rsState.Fields(2).Value
                    .MSHFlexGrid1.TextMatrix(GridRows, 3) = rsState.Fields(3).Value

                    rsState.MoveNext()
                Loop
            End If

            With .Frame10
                .Height = 445
                .Left = 532
                .Top = 10
                .Width = 241
                .Visible = True
            End With

            ' Removes the unused last row, as in the other two grids.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Sort = 1 'SortShow
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        Exit Sub
ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000) : Resume
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b, and a value without quotes is returned unchanged.
    ''' </summary>
    Private Function SK_SqlText(ByVal strValue As String) As String
        Return Replace(strValue, "'", "''")
    End Function

End Module
