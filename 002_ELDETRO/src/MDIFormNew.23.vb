Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hooks SendToFavoritemnu_Click to the mouse-down of every menu item under mnu, at any depth.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)
        For Each i In mnu.DropDownItems
            If TypeOf i Is ToolStripMenuItem Then
                Dim child As ToolStripMenuItem = i
                RemoveHandler child.MouseDown, AddressOf SendToFavoritemnu_Click
                AddHandler child.MouseDown, AddressOf SendToFavoritemnu_Click
                AddHandlerForMouseClick(child)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Right-click adds a temporary "Add To Favorite" entry to the clicked menu. Left-click records
    ''' the menu as frequently used and rebuilds the frequent list.
    ''' </summary>
    Private Sub SendToFavoritemnu_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mymenu As ToolStripMenuItem = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mymenujk = mymenu
            For Each it As ToolStripItem In mymenu.DropDownItems
                If it.Text = "Add To Favorite" Then Exit Sub
            Next
            Dim myitem As New ToolStripMenuItem
            myitem.Text = "Add To Favorite"
            myitem.Image = My.Resources.favorite
            myitem.BackColor = System.Drawing.Color.Azure
            AddHandler myitem.Click, AddressOf SendToFavorite
            RemoveHandler mymenu.DropDownClosed, AddressOf fav_DropDownClosed
            AddHandler mymenu.DropDownClosed, AddressOf fav_DropDownClosed
            mymenu.DropDownItems.Add(myitem)
            mymenu.ShowDropDown()
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk(FavouriteMenuText(mymenu), mymenu.Name, Me.Name)
            Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(Me.mnuFrequent, Me.mnuFre1, Me, False, 0)
        End If
    End Sub

    ' Purchase and sale entries are stored with one leading word, as the old window does.
    Private Function FavouriteMenuText(ByVal mymenu As ToolStripMenuItem) As String
        If mymenu.Name = "mnupurent" Then Return "Purchase " & Replace(mymenu.Text, "Purchase ", "")
        If mymenu.Name = "mnusaleent" Then Return "Sale " & Replace(mymenu.Text, "Sale ", "")
        Return mymenu.Text
    End Function

    Private Sub SendToFavorite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Sk_Mod_Req_Globalfunction.asWriteFavouriteMenu(FavouriteMenuText(Mymenujk), Mymenujk.Name, Me.Name)
    End Sub

    Private Sub fav_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mymenu As ToolStripMenuItem = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
        For k As Integer = mymenu.DropDownItems.Count - 1 To 0 Step -1
            If mymenu.DropDownItems(k).Text = "Add To Favorite" Then mymenu.DropDownItems.RemoveAt(k)
        Next k
    End Sub
End Class
