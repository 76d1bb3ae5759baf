Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Management
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Net.Http
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ServiceProcess
Imports ICSharpCode.SharpZipLib.Zip
Imports Ionic.Zip
Imports System.DateTime
Imports System.Drawing.Printing
Imports ELDETRO.ClsData

Partial Module PmsUtl
    ''' <summary>
    ''' Searches only the grid's current column (Col), always returns Nothing, and marks the found
    ''' cell green through FromOle(&amp;HFF00) unless jkNobgColor is nonzero.
    ''' </summary>
    Public Function SK_Resetgridtext(ByRef Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef tx As Object, Optional ByRef NoSort As Object = 0, Optional ByRef jkNobgColor As Object = 0) As Object
        ' Any failing grid call is skipped, so a bad column or row index leaves the grid partly
        ' updated instead of raising an error.
        On Error Resume Next
        'Entry ::
        'Tgt=> Sk_Id Of Flex Grid Named As
        'Tx =>Search TextBox Text
        Dim tmpText As String = String.Empty
        Dim tmpSrcText As String = String.Empty
        Dim tmpSrc As String = String.Empty
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        If tx <> "" Then
            If jkNobgColor = 0 Then
                ' Restores the background of the previously selected cell before the selection
                ' moves, so only one cell stays highlighted.
                Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            End If
            If NoSort = 0 Then
                ' Sort = 1 sorts ascending before searching, so the match found is the first in
                ' sorted order; NoSort nonzero searches the rows as displayed.
                Tgt.Sort = 1
            End If
            Tgt.Refresh()
            L = Tgt.Rows
            K = Tgt.Col
            ' Starts at 1 to skip the fixed header row; L - 1 is the last data row index.
            For J = 1 To L - 1
                ' Prefix match: tx "ab" gives I = 2; cell "Abcd" gives Left "Ab", and both
                ' upper-case to "AB", so that row is chosen and the loop ends at the first hit.
                I = Len(Trim(tx))
                tmpSrc = Tgt.TextMatrix(J, K)
                tmpSrcText = CStr(tx)
                tmpText = Microsoft.VisualBasic.Left(tmpSrc, I)
                If UCase(tmpSrcText) = UCase(tmpText) Then
                    ' TopRow scrolls the hit into view; setting Row and Col makes it the current
                    ' cell, which the following CellBackColor then paints.
                    Tgt.TopRow = J
                    Tgt.Row = J
                    Tgt.Col = K
                    If jkNobgColor = 0 Then
                        Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
                    End If
                    Exit For
                End If
            Next J
        Else
            If jkNobgColor = 0 Then
                Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            End If
            ' With blank text the sort is cleared and reapplied (unless NoSort), then the
            ' selection returns to the first data row.
            Tgt.Sort = 0
            Tgt.Refresh()
            If NoSort = 0 Then
                Tgt.Sort = 1
            End If
            Tgt.Refresh()
            Tgt.TopRow = 1
            Tgt.Row = 1
            If jkNobgColor = 0 Then
                Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
            End If
        End If

        tmpText = Nothing
        tmpSrcText = Nothing
        tmpSrc = Nothing
        I = Nothing
        J = Nothing
        K = Nothing
        L = Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Does the same as the flex grid version for a DataGridView: the search column is the current
    ''' cell's column, or 0 when no cell is current, and data rows start at index 0 because there is
    ''' no fixed header row.
    ''' </summary>
    Public Function SK_Resetgridtext(ByRef Tgt As System.Windows.Forms.DataGridView, ByRef tx As Object, Optional ByRef NoSort As Object = 0, Optional ByRef jkNobgColor As Object = 0) As Object
        On Error Resume Next
        Dim TmpText As String = String.Empty
        Dim TmpSrcText As String = String.Empty
        Dim TmpSrc As String = String.Empty

        ' Without columns, Columns(K) below would fail, so the grid is left untouched.
        If Tgt Is Nothing OrElse Tgt.Columns.Count = 0 Then Return Nothing

        Dim I As Integer ' Use .text property length for search  track
        Dim J As Integer ' Row track variable
        Dim K As Integer ' Col track variable
        K = If(Tgt.CurrentCell IsNot Nothing, Tgt.CurrentCell.ColumnIndex, 0) 'Assign current cell for track
        Dim L As Integer = Tgt.Rows.Count ' Use Row count variable

        If jkNobgColor = 0 AndAlso Tgt.CurrentCell IsNot Nothing Then
            Tgt.CurrentCell.Style.BackColor = ColorTranslator.FromOle(&H80000005)
        End If
        'Sk_ sort set
        If NoSort = 0 Then
            ' Tgt.Sort needs a sort mode other than NotSortable, so Programmatic is set first;
            ' this sort runs for both the search and the blank-text paths.
            Tgt.Columns(K).SortMode = DataGridViewColumnSortMode.Programmatic
            Tgt.Sort(Tgt.Columns(K), System.ComponentModel.ListSortDirection.Ascending)
        End If

        Tgt.Refresh()
        If tx IsNot Nothing AndAlso tx.ToString() <> "" Then
            'Calculate Text Length by Search Data
            I = Len(Trim(tx.ToString))
            TmpSrcText = tx.ToString()
            For J = 0 To L - 1
                ' Skips the placeholder row for new entries, which has no real data.
                If Tgt.AllowUserToAddRows AndAlso Tgt.Rows(J).IsNewRow Then Continue For
                ' A Nothing cell becomes "", so it matches only when the trimmed search text is
                ' empty; String.Compare with ignoreCase True gives 0 for "RA" against "ra".
                Dim cellVal = Tgt.Rows(J).Cells(K).Value
                TmpSrc = If(cellVal Is Nothing, "", cellVal.ToString())
                'Checking Data
                TmpText = Microsoft.VisualBasic.Left(TmpSrc, I)
                'Cmp set
                If String.Compare(TmpSrcText, TmpText, True) = 0 Then
                    If J >= 0 AndAlso J < Tgt.RowCount Then
                        Tgt.CurrentCell = Tgt.Rows(J).Cells(K)
                        ' Scrolls so the matched row is the first one shown.
                        Tgt.FirstDisplayedScrollingRowIndex = Math.Max(0, J)
                    End If
                    If jkNobgColor = 0 AndAlso Tgt.CurrentCell IsNot Nothing Then
                        Tgt.CurrentCell.Style.BackColor = ColorTranslator.FromOle(&HFF00)
                    End If
                    Exit For
                End If
            Next
        Else
            ' when tx is blank
            If jkNobgColor = 0 AndAlso Tgt.CurrentCell IsNot Nothing Then
                Tgt.CurrentCell.Style.BackColor = ColorTranslator.FromOle(&H80000005)
            End If
            'Sort property set
            If NoSort = 0 Then
                ' For a DataTable or DataView source, clearing the view's Sort string puts the
                ' rows back in source order and undoes the sort above; any other source is sorted
                ' ascending by column K again.
                If TypeOf Tgt.DataSource Is DataTable Then
                    Dim dtSource As Object = CType(Tgt.DataSource, DataTable)
                    If dtSource IsNot Nothing Then
                        dtSource.DefaultView.Sort = ""
                    End If
                ElseIf TypeOf Tgt.DataSource Is DataView Then
                    Dim dvSource As Object = CType(Tgt.DataSource, DataView)
                    If dvSource IsNot Nothing Then
                        dvSource.Sort = ""
                    End If
                Else
                    Tgt.Columns(K).SortMode = DataGridViewColumnSortMode.Programmatic
                    Tgt.Sort(Tgt.Columns(K), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If

            Tgt.Refresh()
            If Tgt.Rows.Count > 0 Then
                Dim targetRow As Integer = 0
                ' If row 0 is the new-entry placeholder and another row exists, row 1 is selected
                ' instead, so the highlight lands on real data.
                If Tgt.AllowUserToAddRows AndAlso Tgt.Rows(0).IsNewRow AndAlso Tgt.Rows.Count > 1 Then
                    targetRow = 1
                End If
                If targetRow >= 0 AndAlso targetRow < Tgt.Rows.Count AndAlso K < Tgt.Columns.Count Then
                    Tgt.CurrentCell = Tgt.Rows(targetRow).Cells(K)
                    Tgt.FirstDisplayedScrollingRowIndex = 0
                    If jkNobgColor = 0 AndAlso Tgt.CurrentCell IsNot Nothing Then
                        Tgt.CurrentCell.Style.BackColor = ColorTranslator.FromOle(&HFF00)
                    End If
                End If
            End If
        End If

        TmpText = Nothing
        TmpSrcText = Nothing
        TmpSrc = Nothing
        Return Nothing
    End Function
    ''' <summary>
    ''' Blanks the four entry boxes that K_Operator_Change reads: Text1 holds the user name, Text2
    ''' the current password, Text3 the new password and Text4 its repeat.
    ''' </summary>
    Public Sub K_Form_Clear()
        On Error Resume Next

        With kfrmoperator
            .Text1.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' O_Type 0 lists groups 0 to 3, O_Type 1 lists groups 1 to 3, and any other value lists only
    ''' the logged-in operator; nothing is shown unless pms.LoginOperator is found in the username
    ''' index.
    ''' </summary>
    Public Sub K_Operator_List(ByVal O_Type As Short)

        On Error Resume Next

        Dim CountRow As Integer
        Dim strSql As String = String.Empty
        Dim RsOtp, Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' A table-type recordset is required for Index and Seek.
        Rs = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        With Rs
            .Index = "username"
            .Seek("=", pms.LoginOperator)
            If Not .NoMatch Then
                'Load Filter data in grid
                If O_Type = 0 Then
                    strSql = "select operator.username,operator.password from operator where operator.group in(0,1,2,3)"
                ElseIf O_Type = 1 Then
                    strSql = "select operator.username,operator.password from operator where operator.group in(1,2,3)"
                Else
                    ' Doubling single quotes keeps the login name a literal inside the SQL string.
                    strSql = "select operator.username,operator.password from operator where operator.username ='" & Replace(pms.LoginOperator, "'", "''") & "'"
                End If
                RsOtp = pms.Db.OpenRecordset(strSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                If RsOtp.RecordCount > 0 Then
                    ' A DAO dynaset counts only the records it has visited, so MoveLast fills
                    ' RecordCount before it sizes the grid, and MoveFirst returns to the start;
                    ' the extra row is the header.
                    RsOtp.MoveLast()
                    kfrmoperator.MSHFlexGrid1.Rows = RsOtp.RecordCount + 1
                    RsOtp.MoveFirst()
                    'Set Grid Caption and column width
                    kfrmoperator.MSHFlexGrid1.Cols = 2
                    kfrmoperator.MSHFlexGrid1.ColWidth(0) = 2500
                    kfrmoperator.MSHFlexGrid1.ColWidth(1) = 2500
                    kfrmoperator.MSHFlexGrid1.FixedRows = 1
                    kfrmoperator.MSHFlexGrid1.FixedCols = 0
                    kfrmoperator.MSHFlexGrid1.TextMatrix(0, 0) = "User Name"
                    kfrmoperator.MSHFlexGrid1.TextMatrix(0, 1) = "Password"
                    While Not RsOtp.EOF
                        ' CountRow starts at 0, so the first record goes to grid row 1, under the
                        ' captions.
                        CountRow = CountRow + 1

                        kfrmoperator.MSHFlexGrid1.TextMatrix(CountRow, 0) = RsOtp.Fields("username").Value
                        kfrmoperator.MSHFlexGrid1.TextMatrix(CountRow, 1) = RsOtp.Fields("password").Value
                        RsOtp.MoveNext()
                    End While
                    If Not Rs Is Nothing Then Rs.Close()
                    ' The frame holding the list is shown only when at least one record was
                    ' loaded.
                    kfrmoperator.Frame3.Visible = True
                    kfrmoperator.MSHFlexGrid1.Focus()
                End If
            End If
        End With

        CountRow = Nothing
        strSql = Nothing
        Rs = Nothing
        RsOtp = Nothing
    End Sub
    ''' <summary>
    ''' optname is the operator making the change, and their group decides whose password in Text1
    ''' may change: group 0 (or a null group) may change any user in groups 0 to 3, group 1 users in
    ''' groups 1 to 3, and groups 2 and 3 only their own name, compared without case. Every path
    ''' also requires Text2 to equal the stored password; other group values do nothing.
    ''' </summary>
    Public Sub K_Operator_Change(ByRef optname As String)
        On Error Resume Next

        Dim usr As Integer
        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The match check runs first, so two blank new-password boxes pass it and are caught by
        ' the blank check below.
        If kfrmoperator.Text3.Text <> kfrmoperator.Text4.Text Then
            MsgBox("New/Re-Enter Password Not Match")
            kfrmoperator.Text4.Text = ""
            kfrmoperator.Text4.Focus()
            Exit Sub
        ElseIf Trim(kfrmoperator.Text1.Text) = "" Or Trim(kfrmoperator.Text2.Text) = "" Or Trim(kfrmoperator.Text3.Text) = "" Or Trim(kfrmoperator.Text4.Text) = "" Then
            MsgBox("Entry can not Blank")
            kfrmoperator.Text1.Focus()
            Exit Sub
        End If
        ' Table-type recordset so Seek on the username index can be used; the same recordset then
        ' moves from the caller's row to the target user's row.
        Rs = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        With Rs

            .Index = "username"
            .Seek("=", optname)
            If Not .NoMatch Then
                ' A null group is treated as group 0.
                If Not IsDBNull(.Fields("group").Value) Then
                    usr = .Fields("group").Value
                Else
                    usr = 0
                End If
                If usr = 0 Then
                    .Seek("=", kfrmoperator.Text1.Text)
                    If Not .NoMatch Then
                        If .Fields("group").Value = 1 Or .Fields("group").Value = 2 Or .Fields("group").Value = 3 Or .Fields("group").Value = 0 Then
                            If kfrmoperator.Text2.Text = .Fields("password").Value Then
                                ' Edit and Update write Text3 into the target user's row, the
                                ' current record after the second Seek.
                                .Edit()
                                .Fields("password").Value = kfrmoperator.Text3.Text
                                .Update()
                                MsgBox("Password Change Successfull !!")
                            Else
                                MsgBox("Invalid Password")
                                kfrmoperator.Text2.Focus()
                            End If
                        Else
                            MsgBox("Permission Not Allowed")
                            kfrmoperator.Text1.Focus()
                        End If
                    Else
                        MsgBox("Operator Not Found")
                        kfrmoperator.Text1.Focus()
                    End If


                ElseIf usr = 2 Or usr = 3 Then
                    .Seek("=", kfrmoperator.Text1.Text)
                    If Not .NoMatch Then
                        If UCase(optname) = UCase(.Fields("username").Value) Then
                            If kfrmoperator.Text2.Text = .Fields("password").Value Then
                                .Edit()
                                .Fields("password").Value = kfrmoperator.Text3.Text
                                .Update()
                                MsgBox("Password Change Successfull !!")
                            Else
                                MsgBox("Invalid Password")
                                kfrmoperator.Text2.Focus()
                                Exit Sub
                            End If
                        Else
                            MsgBox("Permission Not Allowed")
                            kfrmoperator.Text1.Focus()
                        End If
                    Else
                        MsgBox("Operator Not Found")
                        kfrmoperator.Text1.Focus()
                    End If
                ElseIf usr = 1 Then
                    .Seek("=", kfrmoperator.Text1.Text)
                    If Not .NoMatch Then
                        If .Fields("group").Value = 1 Or .Fields("group").Value = 2 Or .Fields("group").Value = 3 Then
                            If kfrmoperator.Text2.Text = .Fields("password").Value Then
                                .Edit()
                                .Fields("password").Value = kfrmoperator.Text3.Text
                                .Update()
                                MsgBox("Password Change Successfull !!")
                            Else
                                MsgBox("Invalid Password")
                                kfrmoperator.Text2.Focus()
                            End If
                        Else
                            MsgBox("Permission Not Allowed")
                            kfrmoperator.Text1.Focus()
                        End If
                    Else
                        MsgBox("Operator Not Found")
                        kfrmoperator.Text1.Focus()
                    End If
                End If
            Else
                ' When optname is not in the operator table, no password is changed.
                MsgBox("Unsecure Login")
            End If
        End With
        db = Nothing
        Rs = Nothing
    End Sub
End Module
