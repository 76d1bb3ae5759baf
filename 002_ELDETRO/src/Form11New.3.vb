' Menu clicks on this form feed two shortcut lists. A left click on an item with no children saves
' its full caption path to a frequent-menu list, and a right click on such an item shows a
' temporary "Add To Favorite" child that saves it to a favorites list. The field Mymenujk carries
' the right-clicked item from the right click to the favorite click. Two recursive helpers climb
' OwnerItem links to build the caption path and to find the top-level menu name.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    Private Sub SendToFavoritemnu_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' SendToFavorite receives the new fav item as its sender, so the original item is kept
            ' here to supply its text and name later.
            Mymenujk = mnu
            Dim fav As New ToolStripMenuItem
            fav.Text = "Add To Favorite"
            fav.Image = My.Resources.favorite
            fav.BackColor = Color.Azure
            RemoveHandler fav.Click, AddressOf SendToFavorite
            RemoveHandler mnu.MouseLeave, AddressOf fav_DropDownClosed
            AddHandler fav.Click, AddressOf SendToFavorite
            AddHandler mnu.DropDownClosed, AddressOf fav_DropDownClosed
            ' Only items with no children get the favorite entry. An item that still has a
            ' leftover entry also counts as having children, so it is left alone.
            If mnu.HasDropDownItems Then
            Else
                mnu.DropDownItems.Add(fav)
                mnu.ShowDropDown()
            End If
        ElseIf e.Button = MouseButtons.Left Then
            Dim mnu As ToolStripMenuItem = sender
            Dim str As String
            If mnu.HasDropDownItems = False Then
                str = ""
                str = JK_GetMenuTopParent(mnu)
                ' Items under these top-level menus are never recorded, but the frequent menu is
                ' still rebuilt before leaving.
                If str = "mnureport" Or str = "mnuservice" Or str = "mnuutl" Or str = "mnuHelp" Or str = "mnuWindow" Then
                    MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                    Exit Sub
                End If
                If mnu.Name <> "mnupurexit" Then
                    Dim str1 As String
                    str1 = mnu.Text
                    str1 = JK_GetFullMenuCaption(mnu, str1)
                    WriteFrequentMenuMenujk(str1, mnu.Name, Me.Name)
                End If
            End If
            MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
        End If
    End Sub
    ''' <summary>
    ''' Click handler that applies the same recording rules as the left-click branch above.
    ''' </summary>
    Private Sub SendToFavoritemnuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem = sender
        Dim str As String
        If mnu.HasDropDownItems = False Then
            str = ""
            str = JK_GetMenuTopParent(mnu)
            If str = "mnureport" Or str = "mnuservice" Or str = "mnuutl" Or str = "mnuHelp" Or str = "mnuWindow" Then
                MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                Exit Sub
            End If
            If mnu.Name <> "mnupurexit" Then
                Dim str1 As String
                str1 = mnu.Text
                str1 = JK_GetFullMenuCaption(mnu, str1)
                WriteFrequentMenuMenujk(str1, mnu.Name, Me.Name)
            End If
        End If
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
    End Sub

    ''' <summary>
    ''' The ByRef caption grows as each owner's text is put in front of it, so an item "Sales" under
    ''' "Reports" under "File" gives "File &gt; Reports &gt; Sales". Any exception is swallowed and
    ''' the caption built so far is returned.
    ''' </summary>
    Public Function JK_GetFullMenuCaption(ByVal mnu As ToolStripMenuItem, ByRef mnucaption As String)
        Try

            Dim mnuParent As ToolStripMenuItem = mnu.OwnerItem
            If mnuParent Is Nothing Then Return mnucaption
            mnucaption = mnuParent.Text & " > " & mnucaption
            JK_GetFullMenuCaption(mnuParent, mnucaption)
        Catch ex As Exception

        End Try
        Return mnucaption
    End Function
    ''' <summary>
    ''' The ByRef name is overwritten at each level, so after the recursion it holds the Name of the
    ''' topmost owner item.
    ''' </summary>
    Public Function JK_GetMenuTopParent(ByVal mnu As ToolStripMenuItem, Optional ByRef mnuName As String = "")
        Try
            mnuName = mnu.Name
            Dim mnuParent As ToolStripMenuItem = mnu.OwnerItem
            If mnuParent Is Nothing Then Return mnuName
            mnuName = mnuParent.Name
            JK_GetMenuTopParent(mnuParent, mnuName)
        Catch ex As Exception

        End Try
        Return mnuName
    End Function
    ''' <summary>
    ''' Saves the item captured in Mymenujk, not the clicked favorite entry, and then rebuilds the
    ''' favorites menu.
    ''' </summary>
    Private Sub SendToFavorite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim formtext As String = Mymenujk.Text
        formtext = JK_GetFullMenuCaption(Mymenujk, formtext)
        WriteFavouriteMenuJK(formtext, Mymenujk.Name, Me.Name)
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
    End Sub
    ''' <summary>
    ''' Removes the temporary "Add To Favorite" child when the drop-down closes and reopens the
    ''' drop-down. Errors are ignored.
    ''' </summary>
    Private Sub fav_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mnu As ToolStripMenuItem = sender
            If mnu.HasDropDownItems Then

                For i As Integer = 0 To mnu.DropDownItems.Count - 1
                    If mnu.DropDownItems.Item(i).Text = "Add To Favorite" Then
                        Dim f As New ToolStripMenuItem
                        f = mnu.DropDownItems.Item(i)
                        mnu.DropDownItems.Remove(f)
                        mnu.ShowDropDown()
                    End If
                Next
            Else

            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
