' Hooks every menu item below a given menu so it can be saved as a favorite or recorded as
' frequently used. A right click on an item with no children stores it in Mymenujk, adds a
' temporary "Add To Favorite" child and opens it. Choosing that child saves the item's full
' caption path as a favorite and rebuilds the favorites menu, and closing the drop-down removes
' the child again. A left mouse-down or Click on such an item records it as frequent, unless its
' top menu is report, service, utility, help or window or it is the exit item, then rebuilds the
' frequent menu. Captions and top parents are found by walking OwnerItem upward.
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public WithEvents mnurptotherreportdatewiseproductwisesales As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Each handler is removed before it is added, so running this again over the same menu leaves
    ''' one handler per item. Recursion reaches nested submenus, and items that are not
    ''' ToolStripMenuItem, such as separators, are skipped.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)

        For Each i In mnu.DropDownItems

            Try

                If TypeOf (i) Is ToolStripMenuItem Then
                    Dim child As ToolStripMenuItem = i

                    RemoveHandler child.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler child.MouseDown, AddressOf SendToFavoritemnu_Click


                    RemoveHandler child.Click, AddressOf SendToFavoritemnuClick
                    AddHandler child.Click, AddressOf SendToFavoritemnuClick

                    AddHandlerForMouseClick(i)

                End If
            Catch ex As Exception
            End Try

        Next
    End Sub
    Private Sub SendToFavoritemnu_Click(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Dim ss As ToolStripMenuItem = sender
            ' Mymenujk keeps the right-clicked item, because SendToFavorite receives the temporary
            ' child as sender, not this item.
            Mymenujk = ss

            Dim fav As New ToolStripMenuItem

            fav.Text = "Add To Favorite"
            fav.Image = My.Resources.favorite
            fav.BackColor = Color.Azure

            RemoveHandler fav.Click, AddressOf SendToFavorite
            RemoveHandler ss.MouseLeave, AddressOf fav_DropDownClosed
            AddHandler fav.Click, AddressOf SendToFavorite
            ' When this item's drop-down closes, fav_DropDownClosed takes the temporary child away
            ' again.
            AddHandler ss.DropDownClosed, AddressOf fav_DropDownClosed

            ' Only items without children get the favorite option, so real submenus are never
            ' given the extra entry.
            If ss.HasDropDownItems Then

            Else
                ss.DropDownItems.Add(fav)
                ss.ShowDropDown()
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim ss As ToolStripMenuItem = sender
            If Not ss.HasDropDownItems Then
                Dim ty = ""

                ty = JK_GetMenuTopParent(ss)

                ' Items under these top menus are not recorded, but the frequent menu is still
                ' rebuilt.
                If ty = "mnureport" Or ty = "mnuservice" Or ty = "mnuutl" Or ty = "mnuHelp" Or ty = "mnuWindow" Then
                    MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                    Exit Sub

                End If

                If ss.Name <> "mnupurexit" Then

                    Dim a As String = ss.Text
                    a = JK_GetFullMenuCaption(ss, a)
                    WriteFrequentMenuMenujk(a, ss.Name, Me.Name)
                End If
            End If
            MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)

        End If
    End Sub
    Private Sub SendToFavoritemnuClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim ss As ToolStripMenuItem = sender
        If Not ss.HasDropDownItems Then
            Dim ty = ""
            ty = JK_GetMenuTopParent(ss)

            If ty = "mnureport" Or ty = "mnuservice" Or ty = "mnuutl" Or ty = "mnuHelp" Or ty = "mnuWindow" Then
                MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                Exit Sub

            End If
            If ss.Name <> "mnupurexit" Then

                Dim a As String = ss.Text
                a = JK_GetFullMenuCaption(ss, a)
                WriteFrequentMenuMenujk(a, ss.Name, Me.Name)
            End If
        End If
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
    End Sub
    ''' <summary>
    ''' Climbs OwnerItem links and puts each parent's text and " &gt; " in front of the caption, for
    ''' example "Sales" under "Daily" under "Reports" becomes "Reports &gt; Daily &gt; Sales".
    ''' Because the caption is ByRef, each recursive call extends the same string. Any exception is
    ''' swallowed and the path built so far is returned.
    ''' </summary>
    Public Function JK_GetFullMenuCaption(ByVal mnu As ToolStripMenuItem, ByRef mnucaption As String)
        Try
            Dim num As ToolStripMenuItem = mnu.OwnerItem

            If IsNothing(num) Then
                Return mnucaption
            End If

            mnucaption = num.Text + " > " + mnucaption
            JK_GetFullMenuCaption(num, mnucaption)
        Catch ex As Exception

        End Try


        Return mnucaption

    End Function
    ''' <summary>
    ''' Follows OwnerItem to the item that has no owner and returns its Name. The ByRef name carries
    ''' the result back through the recursion, and a top-level item returns its own name.
    ''' </summary>
    Public Function JK_GetMenuTopParent(ByVal mnu As ToolStripMenuItem, Optional ByRef mnuName As String = "")
        Try
            mnuName = mnu.Name

            Dim abc As ToolStripMenuItem = mnu.OwnerItem

            If IsNothing(abc) Then
                Return mnuName
            End If

            mnuName = abc.Name

            JK_GetMenuTopParent(abc, mnuName)
        Catch ex As Exception

        End Try


        Return mnuName

    End Function
    Private Sub SendToFavorite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim a As String = Mymenujk.Text
        a = JK_GetFullMenuCaption(Mymenujk, a)
        WriteFavouriteMenuJK(a, Mymenujk.Name, Me.Name)
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)


    End Sub
    ''' <summary>
    ''' Finds the temporary "Add To Favorite" child by its text, removes it and reopens the
    ''' drop-down. Errors are ignored.
    ''' </summary>
    Private Sub fav_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim ss As ToolStripMenuItem = sender

            If ss.HasDropDownItems Then
                Dim abc As Integer = 0


                For abc = 0 To ss.DropDownItems.Count - 1
                    If ss.DropDownItems(abc).Text = "Add To Favorite" Then
                        Dim fav As New ToolStripMenuItem
                        fav = ss.DropDownItems(abc)
                        ss.DropDownItems.Remove(fav)

                        ss.ShowDropDown()
                    End If
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

    Public WithEvents InvoiceDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuForm11 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents PopupMenuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuUnfreeze As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuChangeDate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As System.Windows.Forms.ToolStripMenuItem
End Class
