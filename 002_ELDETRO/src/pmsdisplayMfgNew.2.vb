' Manages the form's menu tracking for favorite and frequently used commands.
' AddHandlerForMouseClick walks a menu tree and attaches the MouseDown and Click handlers to every
' nested menu item. A left click on a leaf item records its full caption path as a frequent entry.
' A right click on a leaf item opens a temporary "Add To Favorite" entry, and choosing it saves
' the item as a favorite. Mymenujk carries the right-clicked item from the MouseDown handler to
' SendToFavorite, so the right click must come before the favorite is saved.
Partial Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These are declared WithEvents so that Handles clauses elsewhere in the partial class can
    ''' bind to their events.
    ''' </summary>
    Public WithEvents MenuSaveMakeDefaultSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuOverwriteSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ColReportSavedBox As System.Windows.Forms.ToolStripComboBox
    Public WithEvents SettingMakeDefault As ToolStripMenuItem
    Public WithEvents DelSetting As ToolStripMenuItem
    Public WithEvents SettingBox As ToolStrip
    Public WithEvents ComboSavedBox As ToolStripComboBox

    ''' <summary>
    ''' Recurses through the whole drop-down tree under mnu. Items that are not ToolStripMenuItem,
    ''' such as separators, are skipped, and an exception on one item is swallowed so the rest of
    ''' the loop still runs.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)
        For Each item As Object In mnu.DropDownItems
            Try
                If TypeOf item Is ToolStripMenuItem Then
                    Dim subMenu As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                    ' Removing each handler before adding it keeps a single subscription even when
                    ' this method runs again on the same menu.
                    RemoveHandler subMenu.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler subMenu.MouseDown, AddressOf SendToFavoritemnu_Click
                    RemoveHandler subMenu.Click, AddressOf SendToFavoritemnuClick
                    AddHandler subMenu.Click, AddressOf SendToFavoritemnuClick
                    AddHandlerForMouseClick(CType(item, ToolStripMenuItem))
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A left click raises both MouseDown and Click, so this left-button branch and
    ''' SendToFavoritemnuClick both run for the same click.
    ''' </summary>
    Private Sub SendToFavoritemnu_Click(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Kept for SendToFavorite, which runs later from the temporary item's Click and has no
            ' other way to know which menu was right-clicked.
            Mymenujk = mnu
            Dim favItem As New ToolStripMenuItem
            favItem.Text = "Add To Favorite"
            favItem.Image = My.Resources.favorite
            favItem.BackColor = Color.Azure
            RemoveHandler favItem.Click, AddressOf SendToFavorite
            RemoveHandler mnu.MouseLeave, AddressOf fav_DropDownClosed
            AddHandler favItem.Click, AddressOf SendToFavorite
            AddHandler mnu.DropDownClosed, AddressOf fav_DropDownClosed
            ' Only leaf items get the temporary entry. Right-clicking an item that already has a
            ' submenu does nothing.
            If mnu.HasDropDownItems Then
            Else
                mnu.DropDownItems.Add(favItem)
                mnu.ShowDropDown()
            End If
        ElseIf e.Button = MouseButtons.Left Then
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim topParent As String
            If Not mnu.HasDropDownItems Then
                topParent = ""
                topParent = CStr(JK_GetMenuTopParent(mnu))
                ' Leaf items under these top-level menus are not recorded. The frequent menu is
                ' only rebuilt.
                If topParent = "mnureport" Or topParent = "mnuservice" Or topParent = "mnuutl" Or topParent = "mnuHelp" Or topParent = "mnuWindow" Then
                    Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                    Return
                End If
                If mnu.Name <> "mnupurexit" Then
                    Dim caption As String = mnu.Text
                    caption = CStr(JK_GetFullMenuCaption(mnu, caption))
                    Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk(caption, mnu.Name, Me.Name)
                End If
            End If
            Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the left-button branch of the MouseDown handler: it records the leaf item
    ''' unless it is excluded, then rebuilds the frequent menu.
    ''' </summary>
    Private Sub SendToFavoritemnuClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim topParent As String
        If Not mnu.HasDropDownItems Then
            topParent = ""
            topParent = CStr(JK_GetMenuTopParent(mnu))
            If topParent = "mnureport" Or topParent = "mnuservice" Or topParent = "mnuutl" Or topParent = "mnuHelp" Or topParent = "mnuWindow" Then
                Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
                Return
            End If
            If mnu.Name <> "mnupurexit" Then
                Dim caption As String = mnu.Text
                caption = CStr(JK_GetFullMenuCaption(mnu, caption))
                Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk(caption, mnu.Name, Me.Name)
            End If
        End If
        Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, False, 0)
    End Sub

    ''' <summary>
    ''' Builds the caption through the ByRef argument by prepending each ancestor's Text. For
    ''' example, "HSN Summary" under "GST" under "Reports" becomes "Reports &gt; GST &gt; HSN
    ''' Summary". For a top-level item, OwnerItem is Nothing and the caption comes back unchanged.
    ''' If an owner is not a menu item, the cast throws and the partial path is returned.
    ''' </summary>
    Public Function JK_GetFullMenuCaption(ByVal mnu As ToolStripMenuItem, ByRef mnucaption As String) As Object
        Try
            Dim parentMenu As ToolStripMenuItem = CType(mnu.OwnerItem, ToolStripMenuItem)
            If parentMenu Is Nothing Then Return mnucaption
            mnucaption = parentMenu.Text & " > " & mnucaption
            JK_GetFullMenuCaption(parentMenu, mnucaption)
        Catch ex As Exception
        End Try
        Return mnucaption
    End Function

    ''' <summary>
    ''' Climbs OwnerItem links the same way and leaves mnuName holding the Name of the topmost menu
    ''' item. A top-level item returns its own Name.
    ''' </summary>
    Public Function JK_GetMenuTopParent(ByVal mnu As ToolStripMenuItem, Optional ByRef mnuName As String = "") As Object
        Try
            mnuName = mnu.Name
            Dim parentMenu As ToolStripMenuItem = CType(mnu.OwnerItem, ToolStripMenuItem)
            If parentMenu Is Nothing Then Return mnuName
            mnuName = parentMenu.Name
            JK_GetMenuTopParent(parentMenu, mnuName)
        Catch ex As Exception
        End Try
        Return mnuName
    End Function

    ''' <summary>
    ''' Depends on Mymenujk, which the right-button branch sets. It saves the item's full caption
    ''' path, then rebuilds the favorites menu.
    ''' </summary>
    Private Sub SendToFavorite(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim caption As String = Mymenujk.Text
        caption = CStr(JK_GetFullMenuCaption(Mymenujk, caption))
        Sk_Mod_Req_Globalfunction.WriteFavouriteMenuJK(caption, Mymenujk.Name, Me.Name)
        Sk_Mod_Req_Globalfunction.MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
    End Sub

    ''' <summary>
    ''' Runs when the right-clicked item's drop-down closes. It takes out the temporary "Add To
    ''' Favorite" entry by matching its text and swallows any exception.
    ''' </summary>
    Private Sub fav_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If mnu.HasDropDownItems Then
                Dim i As Integer = 0
                For i = 0 To mnu.DropDownItems.Count - 1
                    If mnu.DropDownItems(i).Text = "Add To Favorite" Then
                        Dim favItem As New ToolStripMenuItem
                        favItem = CType(mnu.DropDownItems(i), ToolStripMenuItem)
                        mnu.DropDownItems.Remove(favItem)
                        ' Reopens the drop-down after the removal.
                        mnu.ShowDropDown()
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These are declared WithEvents so that Handles clauses elsewhere in the partial class can
    ''' bind their Click events.
    ''' </summary>
    Public WithEvents GSTInputOutputReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents GSTIOOnSaleBasicToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HSNSummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HSNSummaryToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents HSNBillCopyDateWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HSNBillCopyDateWiseToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents TaxStructureListToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HSNWiseTaxListWithTaxPlanToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReverseChargeReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents AdvanceReceiptReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents AdvancePaymentReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents InterIntraStateIOReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnureversecharge As ToolStripMenuItem
    Public WithEvents DailyProductReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents SaleWithoutOrderAndQuotationToolStripMenuItem As ToolStripMenuItem
    Public WithEvents StockRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents DayWiseStockReportToolStripMenuItem As ToolStripMenuItem
End Class
