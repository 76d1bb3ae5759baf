' Keeps the form's favourites menu in step with the user. SendToFavorite saves the current menu
' item's full caption, its name and the form name, then rebuilds the favourite menu.
' fav_DropDownClosed strips an "Add To Favorite" entry from a closing drop-down and shows it
' again.
Imports PmsPartyModificationNet4v2
Imports pmsClosing
Imports System.Windows.Forms
Imports PmsGstValidationDll
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports PmsEssacNet4v2
Imports Ionic.Zip

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public WithEvents PopupMenuForm11 As ContextMenuStrip
    Public WithEvents PopupMenuOpenNew As ToolStripMenuItem
    Public WithEvents PopupMenuUnfreeze As ToolStripMenuItem
    Public WithEvents PopupMenuChangeDate As ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As ToolStripMenuItem

    Private Sub SendToFavorite(eventSender As Object, eventArgs As EventArgs)
        Dim menupath As String = Me.Mymenujk.Text
        ' The item's own text is only the seed; the stored path is the full caption derived from
        ' Mymenujk.
        menupath = JK_GetFullMenuCaption(Mymenujk, menupath)
        WriteFavouriteMenuJK(menupath, Mymenujk.Name, Me.Name)
        ' Called after the write, so the favourite menu is rebuilt once the new entry has been
        ' recorded.
        MakeFavoriteMenujk(Me.mnuFavorite, Me.mnuFav1, Me)
    End Sub

    Private Sub fav_DropDownClosed(sender As Object, e As EventArgs)
        Try
            Dim contextmenu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If contextmenu.HasDropDownItems = True Then
                Dim k As Integer = 0
                For k = 0 To contextmenu.DropDownItems.Count - 1
                    ' Matching is on the exact caption text, case and spacing included.
                    If contextmenu.DropDownItems(k).Text = "Add To Favorite" Then
                        Dim dummy As New ToolStripMenuItem
                        dummy = contextmenu.DropDownItems(k)
                        contextmenu.DropDownItems.Remove(dummy)
                        ' Reopens the drop-down so it stays visible without the removed entry.
                        contextmenu.ShowDropDown()
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub


End Class
