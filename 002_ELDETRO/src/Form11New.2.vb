' Recursively attaches the favorite-sending MouseDown and Click handlers to every
' ToolStripMenuItem beneath a menu, at any depth.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Data.SqlClient


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form



    Private Sub AddHandlerForMouseClick(mnu As ToolStripMenuItem)
        For Each rowMnu In mnu.DropDownItems
            Try
                If TypeOf rowMnu Is ToolStripMenuItem Then
                    Dim mnuItem = CType(rowMnu, ToolStripMenuItem)
                    ' Removing before adding leaves each handler attached once, even when this
                    ' runs repeatedly on the same menu.
                    RemoveHandler mnuItem.MouseDown, AddressOf SendToFavoritemnu_Click
                    AddHandler mnuItem.MouseDown, AddressOf SendToFavoritemnu_Click

                    RemoveHandler mnuItem.Click, AddressOf SendToFavoritemnuClick
                    AddHandler mnuItem.Click, AddressOf SendToFavoritemnuClick
                    ' Recursion covers nested drop-downs and stops at items with no children.
                    AddHandlerForMouseClick(rowMnu)
                End If
            Catch ex As Exception

            End Try

        Next
    End Sub

End Class
