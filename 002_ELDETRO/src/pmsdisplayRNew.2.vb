' Adds two behaviours to every nested item of this form's menus: a right-click "Add To Favorite"
' option and a left-click record of frequently used items. AddHandlerForMouseClick walks a menu's
' drop-down tree and attaches SendToFavoritemnu_Click to MouseDown and SendToFavoritemnuClick to
' Click. A right click stores the item in Mymenujk and adds a temporary "Add To Favorite" child.
' Clicking that child runs SendToFavorite, which saves the item's full "Parent > Child" caption as
' a favourite, and fav_DropDownClosed removes the child again. A left click on a leaf item records
' its full caption as frequent unless its top-level ancestor is excluded, then rebuilds the
' frequent menu.
Partial Friend Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form

    Public WithEvents MenuSaveMakeDefaultSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuOverwriteSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ColReportSavedBox As System.Windows.Forms.ToolStripComboBox
    Public WithEvents SettingMakeDefault As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DelSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SettingBox As System.Windows.Forms.ToolStrip
    Public WithEvents ComboSavedBox As System.Windows.Forms.ToolStripComboBox


    ''' <summary>
    ''' Recurses into every depth of the drop-down tree. Entries that are not ToolStripMenuItem,
    ''' such as separators or combo boxes, are skipped. An exception on one entry is swallowed so
    ''' that the remaining siblings are still wired.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)

        Dim childMnuObj As Object
        For Each childMnuObj In mnu.DropDownItems
            Try
                If TypeOf childMnuObj Is ToolStripMenuItem Then
                    Dim tmpMnu As ToolStripMenuItem = DirectCast(childMnuObj, ToolStripMenuItem)
                    ' Each handler is removed before it is added, so calling this again on the
                    ' same tree leaves one subscription per event instead of stacking duplicates.
                    RemoveHandler tmpMnu.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler tmpMnu.MouseDown, AddressOf SendToFavoritemnu_Click
                    RemoveHandler tmpMnu.Click, AddressOf SendToFavoritemnuClick
                    AddHandler tmpMnu.Click, AddressOf SendToFavoritemnuClick

                    Call AddHandlerForMouseClick(DirectCast(childMnuObj, ToolStripMenuItem))
                End If
            Catch ex As Exception

            End Try
        Next

    End Sub

    Private Sub SendToFavoritemnu_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ll As System.Windows.Forms.ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The right-clicked item is kept in Mymenujk because the Click event of the added
            ' child gives SendToFavorite no reference back to this item.
            Mymenujk = ll
            Dim ab As New ToolStripMenuItem
            ab.Text = "Add To Favorite"
            ab.Image = My.Resources.favorite
            ab.BackColor = Color.Azure
            RemoveHandler ab.Click, AddressOf SendToFavorite
            RemoveHandler ll.MouseLeave, AddressOf fav_DropDownClosed
            AddHandler ab.Click, AddressOf SendToFavorite
            AddHandler ll.DropDownClosed, AddressOf fav_DropDownClosed

            ' The temporary child is added only to leaf items. An item that already has children,
            ' including one still holding an earlier "Add To Favorite" entry, gets nothing new.
            If ll.HasDropDownItems Then 'First Time Not Show Then Second Time Show
            Else
                ll.DropDownItems.Add(ab)
                ll.ShowDropDown()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Dim ll As System.Windows.Forms.ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Only leaf items count as commands. Clicking a parent just opens its submenu and
            ' records nothing.
            If ll.HasDropDownItems = False Then
                Dim imnu As String = ""
                imnu = JK_GetMenuTopParent(ll)
                ' Items under these five top-level menus are never recorded. The frequent menu is
                ' still rebuilt before returning.
                If (imnu = "mnureport") Or (imnu = "mnuservice") Or (imnu = "mnuutl") Or (imnu = "mnuHelp") Or (imnu = "mnuWindow") Then
                    Call MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                    Exit Sub
                ElseIf ll.Name = "mnupurexit" Then
                Else
                    ' The caption is expanded through the owner chain. For example, "Daily" under
                    ' "Sales" under "Reports" becomes "Reports > Sales > Daily", and that is
                    ' stored with the item's Name and this form's Name.
                    Dim j As String = ll.Text
                    j = JK_GetFullMenuCaption(ll, j)
                    WriteFrequentMenuMenujk(j, ll.Name, Me.Name)
                End If
            End If 'If ll.HasDropDownItems = False Then
            ' The frequent menu is rebuilt after every left click, whether or not anything was
            ' written.
            Call MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
        End If 'If e.Button = Windows.Forms.MouseButtons.Right Then
    End Sub

    ''' <summary>
    ''' Applies the same leaf-only, exclusion-aware recording as the left-click branch of
    ''' SendToFavoritemnu_Click, but for the Click event.
    ''' </summary>
    Private Sub SendToFavoritemnuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ll As System.Windows.Forms.ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If ll.HasDropDownItems = False Then
            Dim imnu As String = ""
            imnu = JK_GetMenuTopParent(ll)
            If (imnu = "mnureport") Or (imnu = "mnuservice") Or (imnu = "mnuutl") Or (imnu = "mnuHelp") Or (imnu = "mnuWindow") Then
                Call MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                Exit Sub
            ElseIf ll.Name = "mnupurexit" Then
            Else
                Dim j As String = ll.Text
                j = JK_GetFullMenuCaption(ll, j)
                WriteFrequentMenuMenujk(j, ll.Name, Me.Name)
            End If
        End If 'If ll.HasDropDownItems = False Then
        Call MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)

    End Sub

    ''' <summary>
    ''' Walks up the OwnerItem chain and prepends each ancestor's Text with " &gt; ". Because
    ''' mnucaption is ByRef, each recursive call extends the same string, so the outer return holds
    ''' the whole path. The walk stops when OwnerItem is Nothing. If OwnerItem is not a
    ''' ToolStripMenuItem, the cast throws and the caption built so far is returned.
    ''' </summary>
    Public Function JK_GetFullMenuCaption(ByVal mnu As ToolStripMenuItem, ByRef mnucaption As String) As Object
        Try
            Dim parentMnu As ToolStripMenuItem = CType(mnu.OwnerItem, ToolStripMenuItem)
            If parentMnu Is Nothing Then Return mnucaption
            mnucaption = parentMnu.Text & " > " & mnucaption
            ' The return value is discarded because the ByRef argument has already been updated.
            JK_GetFullMenuCaption(parentMnu, mnucaption)
        Catch ex As Exception

        End Try
        Return mnucaption
    End Function

    ''' <summary>
    ''' Returns the Name of the outermost ToolStripMenuItem ancestor, or the item's own Name when it
    ''' has no owner item. This result is compared against the excluded top-level names in the click
    ''' handlers.
    ''' </summary>
    Public Function JK_GetMenuTopParent(ByVal mnu As ToolStripMenuItem, Optional ByRef mnuName As String = "") As Object
        Try
            mnuName = mnu.Name
            Dim parentMnu As ToolStripMenuItem = CType(mnu.OwnerItem, ToolStripMenuItem)
            If parentMnu Is Nothing Then Return mnuName
            mnuName = parentMnu.Name
            JK_GetMenuTopParent(parentMnu, mnuName)
        Catch ex As Exception

        End Try
        Return mnuName
    End Function

    ''' <summary>
    ''' Depends on Mymenujk having been set by the right click that showed this "Add To Favorite"
    ''' child. The favourites menu is rebuilt right after writing so the new entry appears
    ''' immediately.
    ''' </summary>
    Private Sub SendToFavorite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim fulltext As String = Mymenujk.Text
        fulltext = JK_GetFullMenuCaption(Mymenujk, fulltext)
        Call WriteFavouriteMenuJK(fulltext, Mymenujk.Name, Me.Name)
        Call MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
    End Sub

    ''' <summary>
    ''' Removes the temporary "Add To Favorite" child by matching its caption, so that the item
    ''' becomes a leaf again and the next right click can re-add the child. The drop-down is shown
    ''' again after each removal.
    ''' </summary>
    Private Sub fav_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim c As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim jk As Integer = 0
            If c.HasDropDownItems Then
                For jk = 0 To c.DropDownItems.Count - 1
                    If c.DropDownItems(jk).Text = "Add To Favorite" Then
                        Dim ab As New ToolStripMenuItem
                        ab = c.DropDownItems(jk)
                        c.DropDownItems.Remove(ab)
                        c.ShowDropDown()
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public WithEvents GSTInputOutputReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents GSTIOOnSaleBasicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HSNSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HSNSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HSNBillCopyDateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HSNBillCopyDateWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TaxStructureListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HSNWiseTaxListWithTaxPlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReverseChargeReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AdvanceReceiptReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AdvancePaymentReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents InterIntraStateIOReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnureversecharge As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyProductReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleWithoutOrderAndQuotationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StockRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DayWiseStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
