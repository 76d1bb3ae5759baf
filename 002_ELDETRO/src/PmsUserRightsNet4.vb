Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Windows.Forms

' Operator menu rights. A row in OperatorRight (Sno = operator) or OperatorGroupRight (Sno = the
' operator's group) names a menu path the operator may not use: Rights holds the path built from
' the form name and the menu captions ("MDIFormNew\&Sale\&Invoice"), MenuName the menu item's name
' and FormName the form (see VerifyListOfMenuOnMDI and K_Group_Menu_Search). Rows one level below a
' menu path ("…\&Invoice\Modify") take single actions (Entry, Modify, Delete) off the screen the
' menu opens.
Namespace Global.PmsUserRightsNet4

    Public Module Sk_ModOperator

        ''' <summary>
        ''' Applies the logged-in operator's rights for menuItem to the screen it opens. The barred
        ''' actions ("Entry", "Modify", "Delete") become the Tag of the screen's Accept, Modify,
        ''' Delete and Print buttons and its grids inside the top-level panels and frames, where
        ''' JK_SetModifyRights and JK_RightsKeyValidate read them. Returns the same text.
        ''' </summary>
        Public Function Sk_GetMenuRight(ByVal menuItem As Object, ByVal frm As Object, Optional ByVal P_Type As Object = 0, Optional ByVal P_Mode As Object = 0) As String
            Dim barred As String = BarredActions(menuItem, OperatorDeniedRights(Global.ELDETRO.pms.LoginOperator))
            Dim screen As Control = TryCast(frm, Control)
            If screen Is Nothing Then Return barred
            For Each outer As Control In screen.Controls
                If TypeOf outer Is Panel OrElse TypeOf outer Is GroupBox Then
                    For Each c As Control In outer.Controls
                        If IsRightsHolder(c) Then c.Tag = barred
                    Next
                End If
            Next
            Return barred
        End Function

        ''' <summary>
        ''' Takes the menus the operator may not use off the form's menu bar: each barred item is
        ''' hidden and disabled, so neither a click nor its shortcut opens it.
        ''' </summary>
        Public Sub SK_LoadOperatorMenu(ByVal operatorName As Object, ByVal frm As Object, Optional ByVal con As Object = Nothing)
            Dim form As Form = TryCast(frm, Form)
            If form Is Nothing Then Exit Sub
            Dim denied As List(Of DeniedRight) = OperatorDeniedRights(Convert.ToString(operatorName))
            If denied.Count = 0 Then Exit Sub
            For Each strip As MenuStrip In Sk_ModOperatorGroup.MenuStripsOf(form)
                For Each item As ToolStripItem In strip.Items
                    ApplyMenu(item, form.Name, denied)
                Next
            Next
        End Sub

        ''' <summary>
        ''' The screens whose F5 return is locked for the operator, from Operator.LockF5Return:
        ''' bit 1 SALE, bit 2 T-OUT. The names are added to text, separated by commas.
        ''' </summary>
        Public Function getf5ReturnValue(ByVal text As String, ByVal lockFlags As Integer) As String
            Dim names As New List(Of String)
            If Not String.IsNullOrEmpty(text) Then names.Add(text)
            If (lockFlags And 1) <> 0 Then names.Add("SALE")
            If (lockFlags And 2) <> 0 Then names.Add("T-OUT")
            Return String.Join(",", names)
        End Function

#Region "rights data"

        Friend Class DeniedRight
            Public Path As String
            Public MenuName As String
            Public FormName As String
        End Class

        ''' <summary>
        ''' The operator's own rows and, when the operator belongs to a group, the group's rows.
        ''' </summary>
        Friend Function OperatorDeniedRights(ByVal operatorName As String) As List(Of DeniedRight)
            Dim result As New List(Of DeniedRight)
            If String.IsNullOrEmpty(operatorName) Then Return result
            Try
                Using cn As New OleDbConnection(Global.ELDETRO.pms.ADOStrcnn)
                    cn.Open()
                    Dim operatorNo As Integer = -1, groupNo As Integer = 0
                    Using cmd As New OleDbCommand("select sno, [group] from Operator where UserName = ?", cn)
                        cmd.Parameters.AddWithValue("?", operatorName.Trim())
                        Using dr As OleDbDataReader = cmd.ExecuteReader()
                            If dr.Read() Then
                                operatorNo = CInt(Val(Convert.ToString(dr(0))))
                                groupNo = CInt(Val(Convert.ToString(dr(1))))
                            End If
                        End Using
                    End Using
                    If operatorNo < 0 Then Return result
                    ReadRights(cn, "OperatorRight", operatorNo, result)
                    If groupNo <> 0 Then ReadRights(cn, "OperatorGroupRight", groupNo, result)
                End Using
            Catch ex As Exception
                Debug.WriteLine("Operator rights not read: " & ex.Message)
            End Try
            Return result
        End Function

        Private Sub ReadRights(ByVal cn As OleDbConnection, ByVal table As String, ByVal sno As Integer, ByVal result As List(Of DeniedRight))
            Using cmd As New OleDbCommand("select * from " & table & " where sno = ?", cn)
                cmd.Parameters.AddWithValue("?", sno)
                Using dr As OleDbDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        result.Add(New DeniedRight With {
                            .Path = ColumnText(dr, "Rights"),
                            .MenuName = ColumnText(dr, "MenuName"),
                            .FormName = ColumnText(dr, "FormName")})
                    End While
                End Using
            End Using
        End Sub

        Private Function ColumnText(ByVal dr As OleDbDataReader, ByVal name As String) As String
            For i As Integer = 0 To dr.FieldCount - 1
                If String.Equals(dr.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then
                    Return If(dr.IsDBNull(i), "", Convert.ToString(dr(i)).Trim())
                End If
            Next
            Return ""
        End Function

#End Region

#Region "menus"

        Private Sub ApplyMenu(ByVal item As ToolStripItem, ByVal parentPath As String, ByVal denied As List(Of DeniedRight))
            If TypeOf item Is ToolStripSeparator Then Exit Sub
            Dim path As String = parentPath & "\" & item.Text
            If IsDenied(path, item.Name, FormOfPath(parentPath), denied) Then
                item.Visible = False
                item.Enabled = False
                Exit Sub
            End If
            Dim dropDown As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
            If dropDown Is Nothing Then Exit Sub
            For Each child As ToolStripItem In dropDown.DropDownItems
                ApplyMenu(child, path, denied)
            Next
        End Sub

        Private Function FormOfPath(ByVal path As String) As String
            Dim p As Integer = path.IndexOf("\"c)
            Return If(p < 0, path, path.Substring(0, p))
        End Function

        Private Function IsDenied(ByVal path As String, ByVal menuName As String, ByVal formName As String, ByVal denied As List(Of DeniedRight)) As Boolean
            For Each d As DeniedRight In denied
                If String.Equals(d.Path, path, StringComparison.OrdinalIgnoreCase) Then Return True
                ' A row kept under an older menu layout still names the item by MenuName and ends
                ' with its caption.
                If d.MenuName <> "" AndAlso String.Equals(d.MenuName, menuName, StringComparison.OrdinalIgnoreCase) AndAlso
                   (d.FormName = "" OrElse String.Equals(d.FormName, formName, StringComparison.OrdinalIgnoreCase)) AndAlso
                   d.Path.IndexOf("\"c) >= 0 AndAlso
                   String.Equals(d.Path.Substring(d.Path.LastIndexOf("\"c) + 1), path.Substring(path.LastIndexOf("\"c) + 1), StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' The path of a menu item as the rights tables hold it: form name, then each caption.
        ''' </summary>
        Friend Function RightsPathOfMenu(ByVal menuItem As Object) As String
            Dim item As ToolStripItem = TryCast(menuItem, ToolStripItem)
            If item Is Nothing Then Return ""
            Dim parts As New List(Of String)
            Dim top As ToolStripItem = item
            Do
                parts.Insert(0, top.Text)
                If top.OwnerItem Is Nothing Then Exit Do
                top = top.OwnerItem
            Loop
            Dim formName As String = ""
            If top.Owner IsNot Nothing AndAlso top.Owner.FindForm() IsNot Nothing Then formName = top.Owner.FindForm().Name
            parts.Insert(0, formName)
            Return String.Join("\", parts)
        End Function

        ''' <summary>
        ''' "Entry Modify Delete" for a barred menu; otherwise the barred actions listed under it.
        ''' </summary>
        Private Function BarredActions(ByVal menuItem As Object, ByVal denied As List(Of DeniedRight)) As String
            Dim path As String = RightsPathOfMenu(menuItem)
            If path = "" Then Return ""
            Dim name As String = If(TryCast(menuItem, ToolStripItem) Is Nothing, "", DirectCast(menuItem, ToolStripItem).Name)
            If IsDenied(path, name, FormOfPath(path), denied) Then Return "Entry Modify Delete"
            Dim actions As New List(Of String)
            For Each d As DeniedRight In denied
                If d.Path.StartsWith(path & "\", StringComparison.OrdinalIgnoreCase) Then
                    Dim action As String = d.Path.Substring(path.Length + 1).Replace("&", "")
                    If Not actions.Contains(action) Then actions.Add(action)
                End If
            Next
            Return String.Join(" ", actions)
        End Function

        Private Function IsRightsHolder(ByVal c As Control) As Boolean
            If TypeOf c Is Button Then
                Dim t As String = c.Text.Replace("&", "").ToUpperInvariant()
                Return t.StartsWith("ACCEPT") OrElse t.StartsWith("MODIFY") OrElse t.StartsWith("OK") OrElse t.Contains("DELETE") OrElse t.Contains("PRINT")
            End If
            ' The flex grids that JK_SetModifyRights locks.
            Return c.GetType().Name = "AxMSHFlexGrid" OrElse c.GetType().Name = "MSHFlexGrid"
        End Function

#End Region

    End Module

    ''' <summary>
    ''' The menu tree the rights are kept against: one root node per form (its Name), a node per
    ''' menu item (Text = caption, Name and Tag = the item's name); with "\" as separator a node's
    ''' FullPath is the path OperatorRight.Rights holds.
    ''' </summary>
    Public Module Sk_ModOperatorGroup

        ''' <summary>Adds the form's menus as a new root node of the tree.</summary>
        Public Function SK_AddFormMenuList(ByVal tree As TreeView, ByVal frm As Object, Optional ByVal ownerForm As Object = Nothing) As TreeNode
            tree.PathSeparator = "\"
            Dim form As Form = TryCast(frm, Form)
            If form Is Nothing Then Return Nothing
            Dim root As TreeNode = tree.Nodes.Add(form.Name, form.Name)
            root.Tag = form.Name
            For Each strip As MenuStrip In MenuStripsOf(form)
                For Each item As ToolStripItem In strip.Items
                    AddMenuNode(root.Nodes, item)
                Next
            Next
            Return root
        End Function

        Private Sub AddMenuNode(ByVal nodes As TreeNodeCollection, ByVal item As ToolStripItem)
            If TypeOf item Is ToolStripSeparator Then Exit Sub
            Dim node As TreeNode = nodes.Add(item.Name, item.Text)
            node.Tag = item.Name
            Dim dropDown As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
            If dropDown Is Nothing Then Exit Sub
            For Each child As ToolStripItem In dropDown.DropDownItems
                AddMenuNode(node.Nodes, child)
            Next
        End Sub

        Friend Function MenuStripsOf(ByVal form As Form) As List(Of MenuStrip)
            Dim result As New List(Of MenuStrip)
            If form.MainMenuStrip IsNot Nothing Then result.Add(form.MainMenuStrip)
            For Each c As Control In form.Controls
                If TypeOf c Is MenuStrip AndAlso Not result.Contains(DirectCast(c, MenuStrip)) Then result.Add(DirectCast(c, MenuStrip))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Marks (checks) the node a stored rights path stands for: the node with that full path or,
        ''' for a path stored under an older menu layout, the node with the same last caption.
        ''' Returns the node, or Nothing.
        ''' </summary>
        Public Function JK_GetOperatorRightNode(ByVal root As TreeNode, ByVal rights As Object) As TreeNode
            Dim path As String = Convert.ToString(rights).Trim()
            If root Is Nothing OrElse path = "" Then Return Nothing
            Dim found As TreeNode = FindNode(root, Function(n) String.Equals(n.FullPath, path, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then found = FindNode(root, Function(n) n.Parent IsNot Nothing AndAlso String.Equals(n.Text, LastPart(path), StringComparison.OrdinalIgnoreCase))
            If found IsNot Nothing Then found.Checked = True
            Return found
        End Function

        ''' <summary>
        ''' Rewrites each rights row (an open, updatable recordset) whose path names a marked node
        ''' under root with that node's current full path and form.
        ''' </summary>
        Public Sub JK_GetFullpathOfNode(ByVal root As TreeNode, ByVal rs As Object)
            If root Is Nothing OrElse rs Is Nothing Then Exit Sub
            If rs.RecordCount = 0 Then Exit Sub
            rs.MoveFirst()
            Do While Not rs.EOF
                Dim path As String = Convert.ToString(rs.Fields("Rights").Value).Trim()
                Dim node As TreeNode = FindNode(root, Function(n) n.Checked AndAlso n.Parent IsNot Nothing AndAlso String.Equals(n.Text, LastPart(path), StringComparison.OrdinalIgnoreCase))
                If node IsNot Nothing AndAlso Not String.Equals(node.FullPath, path, StringComparison.OrdinalIgnoreCase) Then
                    rs.Fields("Rights").Value = node.FullPath
                    rs.Fields("FormName").Value = root.Text
                    rs.Update()
                End If
                rs.MoveNext()
            Loop
        End Sub

        Friend Function FindNode(ByVal node As TreeNode, ByVal match As Func(Of TreeNode, Boolean)) As TreeNode
            If match(node) Then Return node
            For Each child As TreeNode In node.Nodes
                Dim found As TreeNode = FindNode(child, match)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Private Function LastPart(ByVal path As String) As String
            Dim p As Integer = path.LastIndexOf("\"c)
            Return If(p < 0, path, path.Substring(p + 1))
        End Function

    End Module

    ''' <summary>
    ''' The rights object the main window keeps (JK_ModUserRightGlobalfunction.pmsuser).
    ''' </summary>
    Public Class Main

        ''' <summary>The company connection the rights are read through.</summary>
        Public Property G_conJK As Object

        ''' <summary>The logged-in operator's barred menu paths, read by LoadMain.</summary>
        Public ReadOnly Property DeniedMenuPaths As List(Of String)
            Get
                Return _denied
            End Get
        End Property
        Private _denied As New List(Of String)

        ''' <summary>
        ''' Keeps the connection and reads the logged-in operator's barred menus.
        ''' </summary>
        Public Sub LoadMain(ByVal con As Object)
            G_conJK = con
            _denied = Sk_ModOperator.OperatorDeniedRights(Global.ELDETRO.pms.LoginOperator).
                Select(Function(d) d.Path).Where(Function(p) p <> "").ToList()
        End Sub

        ''' <summary>
        ''' The operator account window: pick or type an operator, set password and group, and
        ''' untick the menus of the given forms the operator may not use. Saving writes the
        ''' Operator row and one OperatorRight row per unticked menu.
        ''' </summary>
        Public Sub ShowOperatorEntry(ByVal con As Object, ByVal loginOperator As String, ByVal ParamArray forms() As Object)
            G_conJK = con
            Using dlg As New OperatorEntryForm(forms)
                dlg.ShowDialog()
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Window of Main.ShowOperatorEntry.
    ''' </summary>
    Friend Class OperatorEntryForm
        Inherits Form

        Private ReadOnly cboUser As New ComboBox With {.Left = 90, .Top = 10, .Width = 200}
        Private ReadOnly txtPassword As New TextBox With {.Left = 90, .Top = 40, .Width = 200, .UseSystemPasswordChar = True}
        Private ReadOnly txtGroup As New TextBox With {.Left = 90, .Top = 70, .Width = 60, .Text = "0"}
        Private ReadOnly tree As New TreeView With {.Left = 10, .Top = 100, .Width = 400, .Height = 330, .CheckBoxes = True}
        Private ReadOnly btnSave As New Button With {.Text = "&Accept", .Left = 250, .Top = 440, .Width = 75}
        Private ReadOnly btnClose As New Button With {.Text = "&Close", .Left = 335, .Top = 440, .Width = 75, .DialogResult = DialogResult.Cancel}

        Public Sub New(ByVal forms() As Object)
            Text = "Operator"
            StartPosition = FormStartPosition.CenterScreen
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False : MaximizeBox = False
            ClientSize = New Drawing.Size(420, 475)
            Controls.AddRange(New Control() {
                New Label With {.Text = "Operator", .Left = 10, .Top = 13, .AutoSize = True}, cboUser,
                New Label With {.Text = "Password", .Left = 10, .Top = 43, .AutoSize = True}, txtPassword,
                New Label With {.Text = "Group", .Left = 10, .Top = 73, .AutoSize = True}, txtGroup, tree, btnSave, btnClose})
            CancelButton = btnClose
            For Each f As Object In forms
                Dim root As TreeNode = Sk_ModOperatorGroup.SK_AddFormMenuList(tree, f)
                If root IsNot Nothing Then SetChecked(root, True)
            Next
            For Each row As DataRow In Query("select UserName from Operator order by UserName").Rows
                cboUser.Items.Add(Convert.ToString(row(0)))
            Next
            AddHandler cboUser.SelectedIndexChanged, Sub() LoadOperator(cboUser.Text)
            AddHandler tree.AfterCheck, Sub(s, e)
                                            If e.Action <> TreeViewAction.Unknown Then SetChecked(e.Node, e.Node.Checked)
                                        End Sub
            AddHandler btnSave.Click, Sub() SaveOperator()
        End Sub

        Private Shared Sub SetChecked(ByVal node As TreeNode, ByVal value As Boolean)
            node.Checked = value
            For Each child As TreeNode In node.Nodes
                SetChecked(child, value)
            Next
        End Sub

        Private Sub LoadOperator(ByVal name As String)
            Dim op As DataTable = Query("select sno, password, [group] from Operator where UserName = ?", name)
            If op.Rows.Count = 0 Then Exit Sub
            txtPassword.Text = Convert.ToString(op.Rows(0)(1))
            txtGroup.Text = CStr(Val(Convert.ToString(op.Rows(0)(2))))
            For Each root As TreeNode In tree.Nodes
                SetChecked(root, True)
            Next
            For Each row As DataRow In Query("select Rights from OperatorRight where sno = ?", CInt(Val(Convert.ToString(op.Rows(0)(0))))).Rows
                Dim path As String = Convert.ToString(row(0))
                For Each root As TreeNode In tree.Nodes
                    Dim node As TreeNode = Sk_ModOperatorGroup.FindNode(root, Function(n) String.Equals(n.FullPath, path, StringComparison.OrdinalIgnoreCase))
                    If node IsNot Nothing Then SetChecked(node, False)
                Next
            Next
        End Sub

        Private Sub SaveOperator()
            Dim name As String = cboUser.Text.Trim()
            If name = "" Then MessageBox.Show(Me, "Enter the operator name.", Text) : Exit Sub
            Using cn As New OleDbConnection(Global.ELDETRO.pms.ADOStrcnn)
                cn.Open()
                Dim sno As Integer
                Using cmd As New OleDbCommand("select sno from Operator where UserName = ?", cn)
                    cmd.Parameters.AddWithValue("?", name)
                    Dim v As Object = cmd.ExecuteScalar()
                    If v Is Nothing OrElse IsDBNull(v) Then
                        Using nextNo As New OleDbCommand("select max(sno) from Operator", cn)
                            Dim m As Object = nextNo.ExecuteScalar()
                            sno = If(m Is Nothing OrElse IsDBNull(m), 0, CInt(m)) + 1
                        End Using
                        Using ins As New OleDbCommand("insert into [Operator] ([Sno], [Date], [UserName], [password], [group]) values (?, ?, ?, ?, ?)", cn)
                            ins.Parameters.AddWithValue("?", sno)
                            ins.Parameters.AddWithValue("?", Today)
                            ins.Parameters.AddWithValue("?", name)
                            ins.Parameters.AddWithValue("?", txtPassword.Text)
                            ins.Parameters.AddWithValue("?", CInt(Val(txtGroup.Text)))
                            ins.ExecuteNonQuery()
                        End Using
                    Else
                        sno = CInt(v)
                        Using upd As New OleDbCommand("update [Operator] set [password] = ?, [group] = ? where sno = ?", cn)
                            upd.Parameters.AddWithValue("?", txtPassword.Text)
                            upd.Parameters.AddWithValue("?", CInt(Val(txtGroup.Text)))
                            upd.Parameters.AddWithValue("?", sno)
                            upd.ExecuteNonQuery()
                        End Using
                    End If
                End Using
                Using del As New OleDbCommand("delete from OperatorRight where sno = ?", cn)
                    del.Parameters.AddWithValue("?", sno)
                    del.ExecuteNonQuery()
                End Using
                For Each root As TreeNode In tree.Nodes
                    SaveDenied(cn, sno, root, root.Text)
                Next
            End Using
            If Not cboUser.Items.Contains(name) Then cboUser.Items.Add(name)
            MessageBox.Show(Me, "Operator " & name & " saved.", Text)
        End Sub

        ''' <summary>An unticked node is stored once; the menus under it are barred with it.</summary>
        Private Sub SaveDenied(ByVal cn As OleDbConnection, ByVal sno As Integer, ByVal node As TreeNode, ByVal formName As String)
            If Not node.Checked AndAlso node.Parent IsNot Nothing Then
                Using ins As New OleDbCommand("insert into OperatorRight (sno, MenuName, Rights, FormName) values (?, ?, ?, ?)", cn)
                    ins.Parameters.AddWithValue("?", sno)
                    ins.Parameters.AddWithValue("?", Convert.ToString(node.Tag))
                    ins.Parameters.AddWithValue("?", node.FullPath)
                    ins.Parameters.AddWithValue("?", formName)
                    ins.ExecuteNonQuery()
                End Using
                Exit Sub
            End If
            For Each child As TreeNode In node.Nodes
                SaveDenied(cn, sno, child, formName)
            Next
        End Sub

        Private Shared Function Query(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Try
                Using da As New OleDbDataAdapter(sql, Global.ELDETRO.pms.ADOStrcnn)
                    For Each a As Object In args
                        da.SelectCommand.Parameters.AddWithValue("?", a)
                    Next
                    da.Fill(dt)
                End Using
            Catch ex As Exception
                MessageBox.Show("Operator data cannot be read: " & ex.Message, "Operator")
            End Try
            Return dt
        End Function

    End Class

End Namespace
