Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Data.SqlClient


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    Friend WithEvents EditableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreezeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnSTotal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUMRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUMColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MaxRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaxColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MinRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBtnClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ToolStripBtnPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBtnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator290 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator300 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator310 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator320 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator330 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDDButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel

    Public WithEvents MenuSaveMakeDefaultSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuOverwriteSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ColReportSavedBox As System.Windows.Forms.ToolStripComboBox
    Public WithEvents SettingMakeDefault As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DelSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SettingBox As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ComboSavedBox As System.Windows.Forms.ToolStripComboBox

    ''' <summary>
    ''' Walks the whole drop-down tree under a menu and attaches the favourite handlers to every
    ''' menu item in it. The parent menu passed in is not itself wired, only its descendants.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(mnu As ToolStripMenuItem)
        For Each rowMnu In mnu.DropDownItems
            Try
                ' Separators, labels and combo boxes in a drop-down are not ToolStripMenuItem, so
                ' they are skipped along with their children.
                If TypeOf rowMnu Is ToolStripMenuItem Then
                    Dim mnuItem = CType(rowMnu, ToolStripMenuItem)
                    ' Removing before adding keeps this method safe to run more than once on the
                    ' same menu: each item ends up with exactly one MouseDown handler, not one per
                    ' call. RemoveHandler does nothing when the handler is not attached yet.
                    RemoveHandler mnuItem.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler mnuItem.MouseDown, AddressOf SendToFavoritemnu_Click

                    ' Click gets its own handler beside MouseDown. The same remove-then-add order
                    ' keeps it from being attached twice.
                    RemoveHandler mnuItem.Click, AddressOf SendToFavoritemnuClick
                    AddHandler mnuItem.Click, AddressOf SendToFavoritemnuClick
                    ' This recurses into the item's own drop-down, so nested submenus at any depth
                    ' are wired too. Leaf items have no drop-down items, so the recursion stops
                    ' there.
                    AddHandlerForMouseClick(rowMnu)
                End If
            Catch ex As Exception

            End Try

        Next
    End Sub

End Class
