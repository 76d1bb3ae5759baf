' Backs the product master form: it checks which of eight tax selections is zero-rated, opens
' lookup lists when key fields are entered empty, runs type-ahead search in grids, and runs
' one-time data steps kept by flags in the parameter tables. Lookups use the DAO database pms.Db,
' the connections pms.G_Con and pms.G_OleCon, and the in-memory product table
' KbModCommonForAll.Product. After each flag write, the parameter rows are read again through
' GetParameter2DataTable with its refresh argument set, so the next check sees the new value. Most
' handlers run under On Error Resume Next, so a failing call moves on to the next statement
' instead of stopping the form.
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the type-ahead text for DataGridView1; each key press changes it and the grid search
    ''' runs on the whole string.
    ''' </summary>
    Public WithEvents lblgrdSearch As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows the product names found by productSearch; Enter in it copies the chosen name into
    ''' Text2.
    ''' </summary>
    Public WithEvents dgvProductSearch As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Tests the eight tax names in a fixed order (purchase, sale, tax-in, tax-out, then the four
    ''' second-set taxes) and stops at the first one that has a taxplan row with percent 0. It
    ''' returns its position 1 to 8, the caption of its label and the name of its combo. For
    ''' example, if only sTax is zero-rated, the result is {2, Label18.Text, "Combo7"}. Single
    ''' quotes in each name are doubled so the name stays inside the SQL literal.
    ''' </summary>
    Public Function taxplancheck(ByVal pTax As String, ByVal sTax As String, ByVal tinTax As String, ByVal toutTax As String, ByVal pTaxI As String, ByVal sTaxI As String, ByVal tinTaxI As String, ByVal toutTaxI As String) As ArrayList
        On Error Resume Next
        Dim tmpArray As New ArrayList, sql As String = String.Empty, tmp As String = String.Empty, rsd As DAO.Recordset
        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(pTax, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' Any record at all means this tax name is zero-rated; the percent value itself is never
        ' read.
        If rsd.RecordCount > 0 Then
            tmpArray.Add(1)
            tmpArray.Add(_Label16_0.Text)
            tmpArray.Add(Combo5.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(sTax, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(2)
            tmpArray.Add(Label18.Text)
            tmpArray.Add(Combo7.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(tinTax, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(3)
            tmpArray.Add(_Label63_0.Text)
            tmpArray.Add(Combo11.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(toutTax, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(4)
            tmpArray.Add(_Label64_0.Text)
            tmpArray.Add(Combo14.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(pTaxI, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(5)
            tmpArray.Add(_Label16_1.Text)
            tmpArray.Add(Combo19.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(sTaxI, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(6)
            tmpArray.Add(Label40.Text)
            tmpArray.Add(Combo16.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(tinTaxI, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(7)
            tmpArray.Add(_Label63_1.Text)
            tmpArray.Add(Combo20.Name)
            Return tmpArray
        End If

        sql = "select taxplan.percent from taxplan where taxplan.taxname='" & Replace(toutTaxI, "'", "''") & "' and taxplan.percent = 0 "
        rsd = pms.Db.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsd.RecordCount > 0 Then
            tmpArray.Add(8)
            tmpArray.Add(_Label64_1.Text)
            tmpArray.Add(Combo21.Name)
            Return tmpArray
        End If
        ' The list is empty when no tax is zero-rated, so callers can tell "none" from a match by
        ' its Count.
        Return tmpArray
    End Function

    ''' <summary>
    ''' Only an empty group box opens the list, so a field that is already filled keeps its value
    ''' when focus returns to it. After the pick, SK_Strvalidate is given txtgno and the
    ''' gno/groupname columns, which ties the chosen name to its group number.
    ''' </summary>
    Private Sub txtGroupName_GotFocus(sender As Object, e As EventArgs) Handles txtGroupName.Enter
        On Error Resume Next
        If (txtGroupName.Text.Trim = "") Then
            Dim Sql As String = String.Empty
            ' GROUP is a reserved word in Access SQL, so the table name must stay in brackets.
            Sql = "Select p.groupname from [group] as p Order By p.groupname"
            Call Sk_Selectionwindow(txtGroupName, Sql, "PRODUCT GROUP", pms.G_Con, txtUnit, 0)
            Call SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", pms.G_Con, "")
            Sql = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the group box, with txtUnitNo taking the unitno column for the chosen
    ''' unit name.
    ''' </summary>
    Private Sub txtUnit_GotFocus(sender As Object, e As EventArgs) Handles txtUnit.Enter
        On Error Resume Next
        If (txtUnit.Text.Trim = "") Then
            Dim Sql As String = String.Empty
            Sql = "Select p.unitname,p.unitno from [unit] as p Order By p.unitname"
            Call Sk_Selectionwindow(txtUnit, Sql, "Unit Name", pms.G_Con, Text6, 0)
            Call SK_Strvalidate(txtUnit, txtUnitNo, "unitno", "unitname", "[unit]", pms.G_Con, "")
            Sql = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Offers only taxplan rows with applicablefor=2 and orderby=1. After a pick,
    ''' dmAutoFillTaxFromPurchaseTax runs on the chosen value.
    ''' </summary>
    Private Sub Combo5_Enter(sender As Object, e As EventArgs) Handles Combo5.Enter
        On Error Resume Next
        If (Combo5.Text.Trim = "") Then
            Dim Sql As String = String.Empty
            Sql = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            Call Sk_Selectionwindow(Combo5, Sql, "Purchase Tax", pms.G_Con, Combo7, 0)
            dmAutoFillTaxFromPurchaseTax()
            Sql = Nothing
        End If
    End Sub

    Private Sub Combo7_Enter(sender As Object, e As EventArgs) Handles Combo7.Enter
        On Error Resume Next
        ' The auto-fill runs before the emptiness check, so a sale tax filled from the purchase
        ' tax stops the sale-tax list from opening.
        dmAutoFillTaxFromPurchaseTax()

        If (Combo7.Text.Trim = "") Then
            Dim Sql As String = String.Empty
            Sql = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call Sk_Selectionwindow(Combo7, Sql, "Sale Tax", pms.G_Con, Combo11, 0)
            ' Combo7_Leave is called directly with a Nothing event argument, so its leave handling
            ' runs right after the pick.
            Call Combo7_Leave(sender, Nothing)
            Sql = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Keeps the search text in lblgrdSearch. Backspace removes its last character; any other key
    ''' adds the upper-case character. The grid is then searched in the current cell's column, so
    ''' typing "a" then "b" searches for "AB".
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim ln As Integer
        Dim tmpSeachStr As String = String.Empty

        If e.KeyChar = Chr(8) Then
            ' Clearing the key character stops the grid from acting on the backspace itself.
            e.KeyChar = Chr(0)
            ln = Len(lblgrdSearch.Text)
            If ln > 0 Then
            Else
                ' With an empty search text, a backspace does nothing and no search runs.
                Exit Sub
            End If
            ln = Len(lblgrdSearch.Text) - 1
            tmpSeachStr = Mid(Trim(lblgrdSearch.Text), 1, ln)
            lblgrdSearch.Text = Trim(tmpSeachStr)
        End If
        lblgrdSearch.Text = lblgrdSearch.Text & UCase(e.KeyChar)
        Call JKSearchInDataGrid(DataGridView1, lblgrdSearch, DataGridView1.CurrentCell.ColumnIndex)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim strmsg As String = String.Empty, Msg As String = String.Empty, intMsg As MsgBoxResult
        Dim def As MsgBoxStyle
        Msg = Button1.Text.Trim
        ' The caption's first character is dropped, so a caption "&Close" gives "    Close !!! "
        ' followed by "Close This Window." on a new line.
        strmsg = Space(4) & Mid(Msg, 2, Msg.Length) & " !!! " + vbCr + "Close This Window."
        def = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
        intMsg = MsgBox(strmsg, def)
        If intMsg = MsgBoxResult.Ok Then
            ' The form closes only after OK; Cancel leaves it open.
            dmCloseProductFormNow()
        End If

        intMsg = 0
        Msg = Nothing
        def = 0
        strmsg = Nothing
    End Sub

    ''' <summary>
    ''' Turns on the USECOMPOUNDUNIT parameter once the current unit has rows in unitdetail. It
    ''' returns at once for sector 5 or when the setting is already on.
    ''' </summary>
    Public Sub dmEnableMultiunitParameter()
        If pms.sectorId = 5 Or useMultiUnit = 1 Then Exit Sub
        Dim strMultiu As String = String.Empty
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        ' An insert is used when no parameter row exists and an update otherwise, so the table
        ' never holds two USECOMPOUNDUNIT rows.
        If dr.Length = 0 Then
            strMultiu = "insert into parameter2 (FieldName1,FieldValue1) values ('USECOMPOUNDUNIT',1)"
        Else
            strMultiu = "update parameter2  set FieldValue1 = 1 where FieldName1='USECOMPOUNDUNIT'"
        End If

        ' Val gives 0 for an empty or non-numeric unit number, so the query then looks up unitno
        ' 0.
        Dim da As New OleDbDataAdapter("select unitno from unitdetail where unitno=" & Val(txtUnitNo.Text), G_OleCon)
        Dim dt As New DataTable
        da.Fill(dt)
        ' A unit with no detail rows leaves the parameter unchanged.
        If dt.Rows.Count = 0 Then Exit Sub

        Dim cmd As New OleDbCommand(strMultiu, G_OleCon)
        Try
            cmd.ExecuteNonQuery()
            ' The parameter is read again with refresh so that useMultiUnit becomes 1 and later
            ' calls return early.
            dr = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", True, 1000, False)
            If dr.Length > 0 Then useMultiUnit = Val(dr(0).Item("FieldValue1").ToString)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' First, if prodopng_main.gif exists, it replaces prodopng.gif and is shown in its place.
    ''' After the rename that file is gone, so the swap happens only once. Then the comparison with
    ''' the old data file starts if the company record links one.
    ''' </summary>
    Private Sub pbOpng_Click(sender As Object, e As EventArgs) Handles pbOpng.Click
        Try
            If IO.File.Exists(Application.StartupPath & "\impImg\prodopng_main.gif") = True Then
                ' Image.FromFile keeps its file locked, so the shown image must be released before
                ' the file can be deleted.
                pbOpng.Image.Dispose()
                IO.File.Delete(Application.StartupPath & "\impImg\prodopng.gif")
                My.Computer.FileSystem.RenameFile(Application.StartupPath & "\impImg\prodopng_main.gif", "prodopng.gif")
                pbOpng.Image = Image.FromFile(Application.StartupPath & "\impImg\prodopng.gif")
            End If
        Catch ex As Exception

        End Try
        Try
            Dim dt As New DataTable
            Dim da As New OleDbDataAdapter
            Dim con As New OleDbConnection

            con.ConnectionString = ADOStrcnn
            con.Open()

            Dim bln As Boolean = False

            da = New OleDbDataAdapter("Select * from company", con)
            da.Fill(dt)
            da.Dispose()
            con.Close()
            If dt.Rows.Count > 0 Then
                ' Only the first company row is checked. An empty OldDataFile means there is no
                ' earlier data to compare, and the message below is shown.
                If dt.Rows(0).Item("OldDataFile").ToString <> "" Then
                    bln = True
                    Dim ob As New pmsClosing.clsClosingMain
                    ob.pmsOpenCompare(pms.fileName, pms.File2, pms.LoginOperator, Me)
                End If
            End If
            If bln = False Then
                MsgBox("No Previous Data Link Found. Can Not Start.", MsgBoxStyle.Information, "Update")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' By default it matches names that start with the text; with anySearch it matches names
    ''' containing the text anywhere. For example, "PARA" finds "PARACETAMOL", and with anySearch it
    ''' also finds "XPARA". It returns True only when the grid was filled. An empty product table
    ''' falls through the If and gives the Function's default, False.
    ''' </summary>
    Public Function productSearch(ByVal searchText As String, Optional ByVal anySearch As Boolean = False) As Boolean
        If searchText = "" Then
            Return False
        ElseIf ActiveForm.Name.ToUpper = "SK_FRMMULTICOLSELECTION" Then
            ' No search is done while the multi-column selection window is the active form.
            Return False
        Else
            Try
                If KbModCommonForAll.Product.Rows.Count > 0 Then
                    Dim drFound() As DataRow
                    Dim dtFound As New DataTable
                    ' Only pname is copied into a new one-column table, so the grid shows names
                    ' alone.
                    dtFound.Columns.Add("pname")
                    If Not anySearch Then
                        drFound = KbModCommonForAll.Product.Select("pname like '" & searchText & "%'")
                    Else
                        drFound = KbModCommonForAll.Product.Select("pname like '%" & searchText & "%'")
                    End If
                    If drFound.Length > 0 Then
                        For Each row As DataRow In drFound
                            dtFound.Rows.Add(row("pname"))
                        Next
                        dgvProductSearch.DataSource = dtFound
                        dgvProductSearch.Columns(0).Width = dgvProductSearch.Width
                        Return True
                    End If
                    ' The grid is unbound when nothing matches, so old results do not stay on
                    ' screen.
                    dgvProductSearch.DataSource = Nothing
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    Private Sub dgvProductSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductSearch.KeyDown
        If e.KeyCode = Keys.Return Then
            Text2.Text = CStr(dgvProductSearch(0, dgvProductSearch.CurrentCell.RowIndex).Value)
            Text2.Focus()
            pnlProductSearch.Visible = False
            ' Right arrow goes to Text2, which has just been given focus.
            SendKeys.Send("{RIGHT}")
        End If
        ' Escape hides the panel and leaves Text2 as it was.
        If e.KeyCode = Keys.Escape Then
            Text2.Focus()
            pnlProductSearch.Visible = False
        End If
    End Sub

    Private Sub txtPGrading_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPGrading.KeyPress
        On Error Resume Next
        ' Lower-case a to z (codes 97 to 122) become capitals, so grading is always stored in
        ' upper case.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
        Dim KeyAscii As Integer
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            KeyAscii = Asc(e.KeyChar) - 32
        End If
        ' Enter is turned into Tab and moves focus to the next control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 44 Or Asc(e.KeyChar) = 96 Then
            KeyAscii = 0
        End If
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub txtPGrading_Enter(sender As Object, e As EventArgs) Handles txtPGrading.Enter
        On Error Resume Next
        ' The lime colour marks the active box, and Leave sets it back to white.
        txtPGrading.BackColor = Color.Lime
        txtPGrading.SelectAll()
    End Sub

    Private Sub txtPGrading_Leave(sender As Object, e As EventArgs) Handles txtPGrading.Leave
        txtPGrading.BackColor = Color.White
    End Sub

    Private Sub txtPGrading_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPGrading.KeyDown
        ' Keyb runs on every key first. VB's And binds tighter than Or, so each key pair below is
        ' a separate condition. Ctrl+Shift+F2 matches both the GetNMaster test (F2 with Ctrl) and
        ' the Shift+F2 test, so it runs both calls.
        Keyb(e)
        If e.KeyCode = Keys.F2 And Not e.Shift Or e.KeyCode = Keys.F2 And e.Control Or e.KeyCode = Keys.F2 And e.Alt Or e.KeyCode = Keys.Insert And Not e.Shift Or e.KeyCode = Keys.D And e.Control Then
            Call GetNMaster(e.KeyCode, e, Me, txtPGrading)
        End If
        If e.KeyCode = Keys.F2 And e.Shift Then
            ' Shift+F2 opens the narration list for the ProductGrading column of product. The
            ' length of the selected text is passed along.
            Call SK_GetNarration_PMS("product", "ProductGrading", TxtProdGetup, Len(txtPGrading.SelectedText), 0)
        End If
    End Sub

    Private Sub ChkNoDisPrd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkNoDisPrd.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Double-click and Validating run the same check. A non-empty code that is not in HSNMaster
    ''' opens the list of all HSN codes. An empty code is allowed through.
    ''' </summary>
    Private Sub Text38_DoubleClick(sender As Object, e As EventArgs) Handles Text38.DoubleClick
        On Error Resume Next
        Dim Sql As String = String.Empty
        If Text38.Text.Trim <> "" And Not SK_SNamevalidate(Text38, "HSNNo", "HSNMaster", pms.G_Con) Then
            Sql = "Select HSNMaster.HSNNo From HSNMaster"
            Call Sk_Selectionwindow(Text38, Sql, "HSN/SAC", pms.G_Con, txtproducttype, 0)
            Call SK_Strvalidate(Text38, Text38, "HSNNo", "", "HSNMaster", pms.G_Con, "")
        End If
    End Sub

    Private Sub Text38_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text38.Validating
        On Error Resume Next
        Dim Sql As String = String.Empty
        If Text38.Text.Trim <> "" And Not SK_SNamevalidate(Text38, "HSNNo", "HSNMaster", pms.G_Con) Then
            Sql = "Select HSNMaster.HSNNo From HSNMaster"
            Call Sk_Selectionwindow(Text38, Sql, "HSN/SAC", pms.G_Con, txtproducttype, 0)
            Call SK_Strvalidate(Text38, Text38, "HSNNo", "", "HSNMaster", pms.G_Con, "")
        End If
    End Sub

    ''' <summary>
    ''' Copies every distinct non-empty ProdPack value from the product table into HSNMaster once.
    ''' An AddHsnMasterFromProduct row in InternalPara records that the copy is done. When that row
    ''' already exists, only blnAdded is set. For example, ProdPack values "3004", "3004", "" and
    ''' "1234", with "3004" already in the master, add only "1234".
    ''' </summary>
    Private Function dmAddHsnFromProductMasterToHsnMaster() As Object
        On Error Resume Next
        Dim strMsg As Object, intMsg As Object
        Dim dr() As DataRow
        Dim blnAdded As Boolean
        Dim cmd As OleDbCommand
        Dim dv As New DataView
        Dim dtHsn As New DataTable
        Dim strSql As String = String.Empty
        Dim cnt As Long
        dr = GetParameter2DataTable("fieldname1='AddHsnMasterFromProduct'", False, 0, True)
        If dr.Length > 0 Then
            blnAdded = Val(dr(0)("FieldValue1").ToString) <> 0
        Else
            If pms.G_OleCon.State = ConnectionState.Closed Then
                pms.G_OleCon.Open()
            End If
            strMsg = "HSN/SAC MASTER: Now, You Can Add Description Of HSN Through HSN Master." & vbCrLf & "(Menu: Master Creation->Product->HSN/SAC Entry)." & vbCrLf & "Gather All HSN From Product Master To HSN Master. Then You Can Able To Select HSN In Product Master."
            Dim dtHsnMaster As DataTable
            intMsg = ShowCustomeMsgBoxJK(strMsg, " &OK", "HSN/SAC Master.", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            JK_ShowProgressbar("HSN/SAC Data Preparing For New System.", "Please Wait...", Me, 0, 0, "", False)
            ' The product table is loaded first if it is empty, so the distinct list is not built
            ' from an empty cache.
            If KbModCommonForAll.Product.Rows.Count = 0 Then
                JKProductThreadTsk(KbModCommonForAll.Product, "", Nothing, "")
            End If
            dv = KbModCommonForAll.Product.DefaultView
            ' ToTable with True removes duplicate codes, so each code is checked only once even
            ' though dtHsnMaster is not refreshed after inserts.
            dtHsn = dv.ToTable(True, "ProdPack")
            dtHsnMaster = pmsFillDataTable("Select HSNNo from HSNMaster", pms.G_OleCon.ConnectionString)
            For Each row As DataRow In dtHsn.Rows
                ' The counter also counts skipped blank rows, so the progress bar reaches the
                ' total row count.
                cnt = cnt + 1
                If row("ProdPack").ToString = "" Then
                    Continue For
                End If
                Dim drHsn() As DataRow = dtHsnMaster.Select("HSNNo='" & Replace(row("ProdPack").ToString, "'", "''") & "'")
                If drHsn.Length = 0 Then
                    strSql = "insert into HSNMaster (HSNNo) values('" & Replace(row("ProdPack").ToString, "'", "''") & "')"
                    cmd = New OleDbCommand(strSql, pms.G_OleCon)
                    cmd.ExecuteNonQuery()
                End If
                If JK_ReSetProgressbar("", "Updating HSN/SAC Record From Product...", dtHsn.Rows.Count, cnt, "", -1) Then
                End If
            Next
            ' The flag row makes later calls skip the copy. It is read back with refresh so the
            ' cached parameters show it at once.
            cmd = New OleDbCommand("Insert  into InternalPara (FieldName1,FieldValue1) values('AddHsnMasterFromProduct',1)", pms.G_OleCon)
            cmd.ExecuteNonQuery()
            dr = GetParameter2DataTable("fieldname1='AddHsnMasterFromProduct'", True, 2000, True)
            JK_CloseProgressbar()
        End If
    End Function

    ''' <summary>
    ''' Opens the HSN/SAC master form linked to Text38.
    ''' </summary>
    Private Sub BtnHsnSac_Click(sender As Object, e As EventArgs) Handles BtnHsnSac.Click
        On Error Resume Next
        Dim frm As Object = New Sk_FrmHsnSac
        Call SK_MasterForm(Text38, frm, 0)
    End Sub

    ''' <summary>
    ''' Shows the Schedule H1 notice while the ScheduleHShiftedToProduct flag is 1. The first button
    ''' ("Got It! Ok", result 1) sets the flag to 2 so the notice stops. Ignore leaves it at 1, so
    ''' the notice shows again on the next call.
    ''' </summary>
    Public Function ScheduleHShiftedAlert() As Object
        On Error Resume Next
        Dim cmd As OleDbCommand
        Dim dr() As DataRow
        Dim strMsg As String = String.Empty
        dr = GetParameter2DataTable("fieldname1='ScheduleHShiftedToProduct'", False, 0, True)
        If dr.Length > 0 Then
            If Val(dr(0)("FieldValue1").ToString) = 1 Then
                strMsg = "To Maintain The Schedule H1 Product List In Your Software : Pl Go To Product Master->Others->Schedule H Drug And Check It. Now You Can See All The Reports And Activity Related To Schedule H1."
                Dim intMsg As Integer
                intMsg = ShowCustomeMsgBoxJK(strMsg, " &Got It! Ok,&Ignore Msg", "Schedule H Product Info.", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                If intMsg = 1 Then
                    cmd = New OleDbCommand("Update  InternalPara set FieldValue1 =2 where fieldname1='ScheduleHShiftedToProduct'", pms.G_OleCon)
                    cmd.ExecuteNonQuery()
                    ' The flag is read again with refresh so the cached value matches the update
                    ' just written.
                    dr = GetParameter2DataTable("fieldname1='ScheduleHShiftedToProduct'", True, 2000, True)
                End If
            End If
        End If
    End Function

End Class
