' Rebuilds the stored rights of a group operator, at most once per login name, so that they match
' the current menu layout. It first checks a marker row in parameter2, whose name is the login
' name in upper case plus _VRI. It then reads the operator's group and sno and builds a throwaway
' TreeView from the menus of four forms. Each OperatorRight Rights value marks nodes through
' JK_GetOperatorRightNode, the tree goes back through JK_GetFullpathOfNode on a pessimistically
' locked recordset, and the marker is finally set to 1. The tree must be built before the rights
' loop, and the loop must end before the write-back, because all three stages index the same four
' root nodes.
Imports PmsUserRightsNet4
Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsUserRightsNet4.Sk_ModOperatorGroup
Partial Module JK_ModUserRightGlobalfunction
    Public Sub RefreshOldRights(frm As frmLogin)
        ' Any failing statement is skipped and execution goes on with the next one, so an error
        ' part way through does not stop the later steps.
        On Error Resume Next
        Dim tmpString As Object
        Dim objMRI As TreeView = New TreeView
        Dim objNode As TreeNode
        Dim rstOpeRights As adodb.Recordset = New adodb.Recordset
        Dim flg1 As Integer
        Dim Msno As Integer
        Dim temp1 As Integer
        Dim temp2 As Integer
        Dim pcnt As Integer = 0
        ' Quotes in the login name are doubled so it stays inside the SQL literal; for login
        ' o'neil the value compared is 'O''NEIL_VRI'.
        rstOpeRights.Open("select * from parameter2 where UCASE(FieldName1)='" & Replace((LoginOperator).ToUpper, "'", "''") & "_VRI' And FieldValue1 > 0", G_Con, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockUnspecified)
        temp2 = rstOpeRights.RecordCount : rstOpeRights.Close()
        ' Only a count of exactly one ends the sub here; zero rows, or duplicate marker rows, let
        ' the refresh run again.
        If temp2 = 1 Then : Exit Sub : End If
        rstOpeRights = New adodb.Recordset : rstOpeRights.Open("Select * from Operator where UserName = '" & Replace(LoginOperator, "'", "''") & "'", G_Con, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockUnspecified)
        ' Operators whose group is 0 keep their rights as stored and are never refreshed.
        If rstOpeRights("group").Value = 0 Then : rstOpeRights.Close() : Exit Sub : End If
        ' sno is the key used to find this operator's rows in OperatorRight; the login form stays
        ' hidden while the progress window is shown.
        Msno = rstOpeRights("sno").Value : rstOpeRights.Close() : frm.Hide()
        JK_ShowProgressbar("User Account", "Refreshing user rights...", frm, 0, 0, "", False) : System.Threading.Thread.Sleep(400)
        rstOpeRights = New adodb.Recordset : rstOpeRights.Open("Select * From OperatorRight Where Sno = (" & Val(Msno) & ")", G_Con, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockUnspecified)
        ' With no OperatorRight rows there is nothing to rebuild, so the progress window is closed
        ' and no marker is written.
        temp1 = rstOpeRights.RecordCount : If temp1 <= 0 Then : If Not rstOpeRights Is Nothing Then : rstOpeRights.Close() : End If : JK_CloseProgressbar() : Exit Sub : End If
        objMRI.Nodes.Clear()
        ' A True return from JK_ReSetProgressbar ends the sub at once, before the marker is set,
        ' so the refresh is tried again at the next login.
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Initializing...", 0) Then : Exit Sub : End If
        ' The loops below read root nodes 0 to 3 in the order these four forms are added; only
        ' this first call passes Nothing where the others pass MDIFormOld.
        Sk_ModOperatorGroup.SK_AddFormMenuList(objMRI, MDIFormOld, Nothing)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Initializing...", 0) Then : Exit Sub : End If
        Sk_ModOperatorGroup.SK_AddFormMenuList(objMRI, Form11, MDIFormOld)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Initializing...", 0) Then : Exit Sub : End If
        Sk_ModOperatorGroup.SK_AddFormMenuList(objMRI, Extra1, MDIFormOld)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Initializing...", 0) Then : Exit Sub : End If
        Sk_ModOperatorGroup.SK_AddFormMenuList(objMRI, Form111, MDIFormOld)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Initializing...", 0) Then : Exit Sub : End If
        System.Threading.Thread.Sleep(400)
        While rstOpeRights.EOF = False
            ' The progress range runs from 0 to temp1 - 1, one step per rights row; for 5 rows the
            ' range is 0 to 4 and pcnt moves 0, 1, 2, 3, 4.
            If JK_ReSetProgressbar("", "Refreshing user rights...", temp1 - 1, pcnt, "Verifying...", -1) Then : Exit Sub : End If
            If pcnt = 0 Then : System.Threading.Thread.Sleep(400) : End If
            pcnt = pcnt + 1
            ' A null Rights value is passed on as an empty string.
            If IsDBNull(rstOpeRights("Rights").Value) Then : tmpString = "" : Else : tmpString = rstOpeRights("Rights").Value : End If
            ' Every row is applied to all four roots, so rights from several rows build up on the
            ' same tree.
            Call JK_GetOperatorRightNode(objMRI.Nodes(0), tmpString)
            Call JK_GetOperatorRightNode(objMRI.Nodes(1), tmpString)
            Call JK_GetOperatorRightNode(objMRI.Nodes(2), tmpString)
            Call JK_GetOperatorRightNode(objMRI.Nodes(3), tmpString)
            rstOpeRights.MoveNext()
        End While : If Not rstOpeRights Is Nothing Then : rstOpeRights.Close() : End If
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
        System.Threading.Thread.Sleep(400)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
        ' The same rows are opened again, this time with pessimistic locking, and this recordset
        ' is handed to JK_GetFullpathOfNode with each root node.
        rstOpeRights = New adodb.Recordset : rstOpeRights.Open("Select * from OperatorRight where Sno = (" & Val(Msno) & ")", G_Con, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockPessimistic)
        If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
        ' This guard skips the write-back if the menu tree came out empty.
        If objMRI.Nodes.Count > 0 Then
            Call JK_GetFullpathOfNode(objMRI.Nodes(0), rstOpeRights)
            If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
            Call JK_GetFullpathOfNode(objMRI.Nodes(1), rstOpeRights)
            If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
            Call JK_GetFullpathOfNode(objMRI.Nodes(2), rstOpeRights)
            If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Updating...", 0) Then : Exit Sub : End If
            Call JK_GetFullpathOfNode(objMRI.Nodes(3), rstOpeRights)
            If JK_ReSetProgressbar("", "Refreshing user rights...", 0, 0, "Completed.", 0) Then : Exit Sub : End If
            System.Threading.Thread.Sleep(400)
        End If
        If Not rstOpeRights Is Nothing Then : rstOpeRights.Close() : End If
        ' Unlike the first query, this one has no FieldValue1 filter, so an existing marker row
        ' with value 0 is reused rather than duplicated.
        rstOpeRights = New adodb.Recordset : rstOpeRights.Open("select * from parameter2 where UCASE(FieldName1)='" & Replace((LoginOperator).ToUpper, "'", "''") & "_VRI'", G_Con, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockPessimistic)
        ' With no marker row a new one is added; otherwise the first row found is overwritten.
        temp2 = 0 : temp2 = rstOpeRights.RecordCount : If temp2 = 0 Then : rstOpeRights.AddNew() : End If
        rstOpeRights("FieldName1").Value = (LoginOperator).ToUpper & "_VRI"
        ' A FieldValue1 of 1 makes the opening check match, so later logins as this operator skip
        ' the refresh.
        rstOpeRights("FieldValue1").Value = "1" : rstOpeRights.Update() : rstOpeRights.Close() : JK_CloseProgressbar() : System.Threading.Thread.Sleep(400)
        Resume Next
    End Sub
End Module
