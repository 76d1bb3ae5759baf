Imports System.IO
''' <summary>
''' Advanced repair of the backup window: compacts the data file named in Text1 into
''' WArea\temp.accdb, keeps the original as b&lt;name&gt;a&lt;ddMMHHmmss&gt;.accdb beside it and puts the
''' compacted copy in its place, as the maintenance repair does for the open company.
''' </summary>
Partial Class asFrmCompactRepair
    Public Sub asCompactAndRepairtDatabase()
        Dim src As String = Text1.Text.Trim
        If src = "" OrElse Not File.Exists(src) Then
            MsgBox("Please select the database to repair.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Dim temp As String = WArea & "\temp.accdb"
        Try
            Cursor.Current = Cursors.WaitCursor
            If File.Exists(temp) Then File.Delete(temp)
            If Len(D_pwd) > 0 Then
                AccessApplication_definst.CompactDatabase(src, temp, ";pwd=" & D_pwd, , ";pwd=" & D_pwd)
            Else
                AccessApplication_definst.CompactDatabase(src, temp)
            End If
            Dim keep As String = Path.Combine(Path.GetDirectoryName(src), "b" & Path.GetFileNameWithoutExtension(src) & "a" & Format(Now, "ddMMHHmmss") & ".accdb")
            File.Move(src, keep)
            File.Move(temp, src)
            PmsUtl.WriteUserlog("REPAIR DB", Path.GetFileName(src), "", "", "", "", "", "", Nothing, 1, 0)
            MsgBox("DataBase Repaired Successfully.", MsgBoxStyle.Information, "PMS")
        Catch ex As Exception
            MsgBox("Unable to repair " & src & " : " & ex.Message, MsgBoxStyle.Critical, "PMS")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Using dlg As New OpenFileDialog With {.Filter = "Access Database (*.accdb)|*.accdb", .InitialDirectory = WArea}
            If dlg.ShowDialog(Me) = DialogResult.OK Then Text1.Text = dlg.FileName
        End Using
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        Command2.Enabled = False
        asCompactAndRepairtDatabase()
        Command2.Enabled = True
    End Sub
End Class
