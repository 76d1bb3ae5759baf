' Hooks every nested menu item under a menu so that right-clicking a leaf offers a temporary "Add
' To Favorite" entry, and left-clicking or clicking a leaf records it as frequently used before
' the frequent menu is rebuilt. AddHandlerForMouseClick must run on a menu before any of its items
' report these mouse actions. Two recursive helpers climb OwnerItem links: one builds a "Parent >
' Child" caption and the other finds the top-level item's name. Mymenujk holds the last
' right-clicked item at form level.
Imports System.Runtime.InteropServices
Partial Class Form111New
    Inherits System.Windows.Forms.Form

    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents RSMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ASMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MSRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HeirarchyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Walks the whole drop-down tree recursively and skips entries that are not menu items, such
    ''' as separators. Removing each handler before adding it keeps it attached only once if this
    ''' runs again on the same menu. An exception on one item is swallowed so the remaining items
    ''' are still hooked.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)
        For Each tmp In mnu.DropDownItems
            Try
                If TypeOf (tmp) Is ToolStripMenuItem Then
                    Dim mnutmp As ToolStripMenuItem = tmp
                    RemoveHandler mnutmp.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler mnutmp.MouseDown, AddressOf SendToFavoritemnu_Click
                    RemoveHandler mnutmp.Click, AddressOf SendToFavoritemnuClick
                    AddHandler mnutmp.Click, AddressOf SendToFavoritemnuClick
                    AddHandlerForMouseClick(tmp)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Sub SendToFavoritemnu_Click(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mnu As ToolStripMenuItem = sender
            Mymenujk = mnu
            Dim SamplemnuItem As New ToolStripMenuItem()
            SamplemnuItem.Text = "Add To Favorite"
            SamplemnuItem.Image = My.Resources.favorite
            SamplemnuItem.BackColor = Color.Azure

            RemoveHandler SamplemnuItem.Click, AddressOf SendToFavorite
            RemoveHandler mnu.DropDownClosed, AddressOf fav_DropDownClosed
            AddHandler SamplemnuItem.Click, AddressOf SendToFavorite
            AddHandler mnu.DropDownClosed, AddressOf fav_DropDownClosed

            ' Only leaf items get the temporary entry, and its drop-down is opened at once so it
            ' is visible; items that have children get nothing added.
            If mnu.HasDropDownItems Then
            Else
                mnu.DropDownItems.Add(SamplemnuItem)
                mnu.ShowDropDown()
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mnu As ToolStripMenuItem = sender
            Dim MyLevel As String
            If mnu.HasDropDownItems = False Then
                MyLevel = ""
                Dim MyTopParent As String = ""
                MyLevel = JK_GetMenuTopParent(mnu, MyTopParent)
                ' Leaves under these top-level menus are never recorded, but the frequent menu is
                ' still rebuilt before returning.
                If MyLevel = "mnureport" Or MyLevel = "mnuservice" Or MyLevel = "mnuutl" Or MyLevel = "mnuHelp" Or MyLevel = "mnuWindow" Then
                    MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)

                    Exit Sub
                Else

                    ' The exit item is never recorded.
                    If mnu.Name = "mnupurexit" Then
                    Else
                        Dim mnucap As String = mnu.Text
                        mnucap = JK_GetFullMenuCaption(mnu, mnucap)
                        WriteFrequentMenuMenujk(mnucap, mnu.Name, Me.Name)
                    End If

                End If
            End If
            MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
        End If
    End Sub

    Private Sub SendToFavoritemnuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem = sender
        Dim MyLevel As String
        If mnu.HasDropDownItems = False Then
            MyLevel = ""
            Dim MyTopParent As String = ""
            MyLevel = JK_GetMenuTopParent(mnu, MyTopParent)
            If MyLevel = "mnureport" Or MyLevel = "mnuservice" Or MyLevel = "mnuutl" Or MyLevel = "mnuHelp" Or MyLevel = "mnuWindow" Then
                MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                Exit Sub
            Else
                If mnu.Name = "mnupurexit" Then
                Else
                    Dim mnucap As String = mnu.Text
                    mnucap = JK_GetFullMenuCaption(mnu, mnucap)
                    WriteFrequentMenuMenujk(mnucap, mnu.Name, Me.Name)
                End If
            End If
        End If

        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
    End Sub
    ''' <summary>
    ''' Prepends each ancestor's text through the ByRef argument. For example, "Sales" owned by
    ''' "Reports", which is owned by "File", becomes "Reports &gt; Sales" and then "File &gt;
    ''' Reports &gt; Sales". The walk stops at the item with no owner. If an owner is not a menu
    ''' item, the cast throws and the caption built so far is returned.
    ''' </summary>
    Public Function JK_GetFullMenuCaption(ByVal mnu As ToolStripMenuItem, ByRef mnucaption As String)

        Try
            Dim topMenu As ToolStripMenuItem
            topMenu = mnu.OwnerItem
            If topMenu Is Nothing Then Return mnucaption

            mnucaption = topMenu.Text + " > " + mnucaption
            ' The recursive call's return value is ignored, because the result comes back through
            ' the ByRef caption.
            JK_GetFullMenuCaption(topMenu, mnucaption)
        Catch ex As Exception

        End Try
        Return mnucaption
    End Function

    ''' <summary>
    ''' Returns the name of the topmost menu item in the owner chain; for the same example it gives
    ''' "File". An item with no owner returns its own name.
    ''' </summary>
    Public Function JK_GetMenuTopParent(ByVal mnu As ToolStripMenuItem, Optional ByRef mnuName As String = "")
        Try
            Dim topMenu As ToolStripMenuItem
            mnuName = mnu.Name
            topMenu = mnu.OwnerItem
            If topMenu Is Nothing Then Return mnuName


            mnuName = topMenu.Name
            ' As with the caption helper, only the ByRef name carries the answer back up.
            JK_GetMenuTopParent(topMenu, mnuName)
        Catch ex As Exception

        End Try
        Return mnuName
    End Function
End Class
