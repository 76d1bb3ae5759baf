' Handles events on a product master form: deleting a product, an F2 product lookup, select-all on
' focus and click for entry boxes, Enter-key lookups against the group, unit and party tables, and
' an opening-stock batch grid. The handlers share the mode code in pms.Menu4 (503 during delete,
' reset to 501 with the " -Entry" title, 502 checked in the batch grid) and the product number
' held in Text7. ProdOpeningGridAddUp copies the selected grid row into the edit fields and blanks
' that row. The grid handlers call it first and then decide which fields stay editable.
' ListOldBatch is addressed by the same index as the grid rows, so rows and list items are removed
' together.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports DateFormatDll
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' With On Error Resume Next, any step that fails is skipped and the rest of the delete still
    ''' runs. That includes the database calls, the user log and the form reset.
    ''' </summary>
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        On Error Resume Next
        Dim x As Integer
        Dim op As Object
        Dim enddate As String
        Dim fromdate As String
        Dim reccount As Integer
        Dim rs As ADODB.Recordset
        ' Mode is set to 503 before ProductCheck runs. If the check returns 2 the handler exits
        ' and Menu4 stays at 503.
        pms.Menu4 = 503
        x = Module20.ProductCheck(Me)
        If x = 2 Then Exit Sub

        ' This call runs before the confirmation prompt, so it happens even when the user answers
        ' No.
        pmsessgballProduct.SK_PrevMultiStrSnoDAOAll(Me, 0, Text7, "", "pno1", "", "product", pms.Db, Text60.Text, "Edate", 0, 0, 0, Txtpno1.Text, 0, "", Me.Handle.ToInt32.ToString, False)
        ' rKproductrecordeDelete fills this list, and WriteUserlog then receives it so the delete
        ' log carries those entries.
        Dim rkStockEntry As New List(Of PmsUtl.UserLogModel)
        op = MsgBox("Delete  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If op = MsgBoxResult.Yes Then
            ' JK_DeleteAll runs only when the button caption is not "&Accept". The same caption is
            ' set again at the end of a successful delete.
            If Command1.Text <> "&Accept" Then
                pmsessgballProduct.JK_DeleteAll(Text7.Text, "product", Me.Handle.ToInt32.ToString)
            End If
            rKproductrecordeDelete(Me, rkStockEntry)
            Call PmsUtl.WriteUserlog("Product Delete", Text7.Text, "MASTERCREATION", "", "", "", "", "", rkStockEntry, 3, 0)
            ' Multi-unit rows for the product are removed only in sector 5 or when multi-unit is
            ' switched on, matching the condition used when loading grid rows.
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                Dim obj As New pmsClsMultiUnit_UC
                obj.dmDeleteMultiUnit(dtMUnitPUR, Text7.Text, 4101, 2, False)
            End If
            ' Val turns a non-numeric product number into 0 rather than failing.
            Call SK_G_Mod_Globalfunction.pmsComputerProdActivity(Val(Text7.Text), "DEL")
            Dim pno As Integer
            ' Option Strict Off lets the text convert to Integer implicitly. Non-numeric text
            ' raises an error that Resume Next skips, leaving pno at 0, so both boxes below get
            ' "0".
            pno = Text7.Text
            ' Both number boxes are blanked and then set back to the same number, so the deleted
            ' product's number stays on screen after ProductClear.
            Txtpno1.Text = ""
            Text7.Text = ""
            Txtpno1.Text = pno
            Text7.Text = pno
            Call ProductClear(Me)
            txtCode.Text = ""
            Text2.Focus()
            pms.Menu4 = 501
            ' The " -Entry" suffix is appended only when the title is exactly "PRODUCT INFO.", so
            ' repeated deletes do not stack the suffix.
            If Me.Text = "PRODUCT INFO." Then
                Me.Text = Me.Text & " -Entry"
            Else
                Me.Text = Me.Text
            End If
            Command1.Text = "&Accept"
            pms.ISPRODALTER = True
            pno = 0
            SSTab1.SelectedIndex = 0
            Text2.Focus()
        End If
        x = 0
        op = Nothing
    End Sub
    ''' <summary>
    ''' F2 opens a product list and then resolves Text2 to a product number in two steps. It first
    ''' looks for an exact name match, then treats the text as a number.
    ''' </summary>
    Private Sub Text2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyUp
        On Error GoTo ERR1
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            Dim stSQL, Colhead, Colwidth, Colstype As String
            Dim Pack As String
            Dim Reccount As Integer
            Dim RsTmp As ADODB.Recordset
            Colhead = ""
            Colwidth = ""
            Colstype = ""
            Colhead = "NO,PRODUCT NAME ,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES,COMPOSITION,PROD.PRINTNAME,MFG"
            Colwidth = "1000,3500,1000,1000,3000,1500,1500,1500,1000,1,1,2000"
            Colstype = "1,1,1,7,1,1,1,1,1,1,1,1"
            ' Builds the packing column from the two pack fields. For example, Pack1 10 and Pack2
            ' 15 give "10 X 15"; LTrim and RTrim strip the padding that Str adds.
            Pack = "LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING"
            ' Products are listed from the highest pno1 down.
            stSQL = "SELECT a.Pno1,a.pname,a.Pno," & Pack & ",b.pname as companyname,a.groupname,a.purchasetax as Ptax,a.saletax as Stax,a.noofcase,'' AS COMPOSISTION,a.productprintname,a.mfg" & " FROM product as a left join party as b on a.company =b.pcode order by a.pno1 Desc"
            Sk_MultiColSelectionWindow(Text7, stSQL, pms.G_Con, txtCode, Colhead, Colwidth, Colstype, 1, 0, Nothing, "LIST OF PRODUCT", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Reccount = 0
            RsTmp = New ADODB.Recordset
            stSQL = ""
            ' Single quotes in the name are doubled so names containing an apostrophe still match
            ' as literal text.
            stSQL = "select pno1 from product where pname='" & Replace(Text2.Text.Trim, "'", "''") & "'"
            ' Cursor type 3 is a static ADO cursor, which makes RecordCount usable for the match
            ' test below.
            RsTmp.Open(stSQL, pms.G_Con, 3, 2)
            Reccount = RsTmp.RecordCount
            If Reccount > 0 Then
                ' On a name match only the number is filled; Text2 keeps the typed name.
                Text7.Text = Val(RsTmp.Fields("pno1").Value)
            Else
                If Not RsTmp Is Nothing Then
                    RsTmp.Close()
                End If
                ' Val reads leading digits only: "12abc" looks up 12, and a plain name looks up 0.
                stSQL = "select pname,pno1 from product where pno1=" & Val(Text2.Text) & ""
                RsTmp.Open(stSQL, pms.G_Con, 3, 2)
                Reccount = RsTmp.RecordCount
                If Reccount > 0 Then
                    Text7.Text = Val(RsTmp.Fields("pno1").Value)
                    If IsDBNull(RsTmp.Fields("pname").Value) Then
                        Text2.Text = ""
                    Else
                        ' On a number match the stored name replaces the typed number, and a null
                        ' name clears the box.
                        Text2.Text = RsTmp.Fields("pname").Value
                    End If
                End If
                If Not RsTmp Is Nothing Then
                    RsTmp.Close()
                End If
            End If
            If Not RsTmp Is Nothing Then
                RsTmp.Close()
            End If
            Text2.Focus()
            stSQL = Nothing
            Colhead = Nothing
            Colwidth = Nothing
            Colstype = Nothing
            Pack = Nothing
            Reccount = Nothing
            RsTmp = Nothing
        End If
        Exit Sub
' Any error resumes at the next statement, so a failed query or Close does not end the handler
' early.
ERR1:
        Resume Next
    End Sub
    Private Sub Text29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text29.GotFocus
        On Error Resume Next
        ' Today's date in dd/MM/yyyy form is filled in only when the box is empty, so an entered
        ' date is kept.
        If Text29.Text.Trim.Length = 0 Then Text29.Text = Format(Today, "dd/MM/yyyy")
        Text29.SelectAll()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Selecting all text on click as well as on focus lets the next keystroke replace the whole
    ''' value. The handler pairs below repeat this for the other entry boxes.
    ''' </summary>
    Private Sub Text29_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text29.MouseClick
        On Error Resume Next
        Text29.SelectAll()
        Exit Sub
    End Sub
    Private Sub MaskEdBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MaskEdBox1.MouseClick
        On Error Resume Next
        MaskEdBox1.SelectAll()
        Exit Sub
    End Sub

    Private Sub MaskEdBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text27.GotFocus
        On Error Resume Next
        Text27.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text27_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text27.MouseClick
        On Error Resume Next
        Text27.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text16_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text16.GotFocus
        On Error Resume Next
        Text16.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text16.MouseClick
        On Error Resume Next
        Text16.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text17.GotFocus
        On Error Resume Next
        Text17.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text17.MouseClick
        On Error Resume Next
        Text17.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.GotFocus
        On Error Resume Next
        Text19.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text19_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text19.MouseClick
        On Error Resume Next
        Text19.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text18.GotFocus
        On Error Resume Next

        Text18.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text18_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text18.MouseClick
        On Error Resume Next

        Text18.SelectAll()
        Exit Sub
    End Sub

    Private Sub Text101_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text101.GotFocus
        On Error Resume Next
        Text101.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text101_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text101.MouseClick
        On Error Resume Next
        Text101.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text102_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text102.GotFocus
        On Error Resume Next
        Text102.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text102_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text102.MouseClick
        On Error Resume Next
        Text102.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text60_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text60.GotFocus
        On Error Resume Next
        Text60.SelectAll()
        Exit Sub
    End Sub
    Private Sub Text60_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text60.MouseClick
        On Error Resume Next
        Text60.SelectAll()
        Exit Sub
    End Sub
    Private Sub Txtstatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txtstatus.KeyDown
        On Error Resume Next
        Dim Index As Integer
        ' Txtstatus is a control array; only element 0 passes its keys on to Keyb.
        Index = Txtstatus.GetIndex(sender)
        If Index = 0 Then
            Call Keyb(e)
        End If
        Index = 0
    End Sub
    Private Sub txtITC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtITC.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub txtproducttype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtproducttype.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub txtProdCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProdCategory.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub _txtsubgroup_0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _txtsubgroup_0.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub
    ''' <summary>
    ''' On Enter, an empty or unrecognised group name opens the group list. After the pick,
    ''' SK_Strvalidate runs again so txtgno matches the chosen name. A recognised name goes on to
    ''' KeyF instead.
    ''' </summary>
    Private Sub txtGroupName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGroupName.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If txtGroupName.Text.Trim = "" OrElse SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", pms.G_Con, "") = False Then
                Dim MyStr As String
                MyStr = ""
                MyStr = "Select p.groupname from [group] as p Order By p.groupname"
                Sk_Selectionwindow(txtGroupName, MyStr, "PRODUCT GROUP", pms.G_Con, txtUnit, 0)
                SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", pms.G_Con, "")
            Else
                Call KeyF(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same lookup runs when the box loses focus, but empty text is accepted here. Because And
    ''' does not short-circuit, SK_Strvalidate is still called when the box is empty.
    ''' </summary>
    Private Sub txtGroupName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGroupName.Validating
        On Error Resume Next
        If txtGroupName.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", pms.G_Con, "") = False Then
            Dim MyStr As String
            MyStr = ""
            MyStr = "Select p.groupname from [group] as p Order By p.groupname"
            Call Sk_Selectionwindow(txtGroupName, MyStr, "PRODUCT GROUP", pms.G_Con, txtUnit, 0)
            Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", pms.G_Con, "")
        End If
    End Sub
    ''' <summary>
    ''' Same Enter lookup as the group box, against the unit table with txtUnitNo as the paired
    ''' number box.
    ''' </summary>
    Private Sub txtUnit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnit.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If txtUnit.Text.Trim = "" OrElse SK_Strvalidate(txtUnit, txtUnitNo, "unitno", "unitname", "[unit]", pms.G_Con, "") = False Then
                Dim MyStr As String
                MyStr = ""
                MyStr = "Select p.unitname,p.unitno from [unit] as p Order By p.unitname"
                Call Sk_Selectionwindow(txtUnit, MyStr, "Unit Name", pms.G_Con, Text6, 0)
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtUnit, txtUnitNo, "unitno", "unitname", "[unit]", pms.G_Con, "")
                MyStr = Nothing
            Else
                Call KeyF(e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The row is loaded into the edit fields first, and then editability is decided. If
    ''' RkCheckUpdateExistingBatch returns 1, the batch, Text15 and Text24 all stay editable.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        On Error Resume Next
        ProdOpeningGridAddUp()

        If RkCheckUpdateExistingBatch() = 1 Then
            Text12.ReadOnly = False
            Text12.Focus()
            Text15.ReadOnly = False
            Text24.ReadOnly = False
        Else

            Dim pno1 As Object
            Dim batch As Object
            common.xx = FindBatch(pno1, batch)


            ' A batch that FindBatch reports as existing keeps its batch code read-only. Text15
            ' and Text24 are then locked only when RkCheckBatchAndQtyLock returns 1.
            If common.xx > 0 Then
                If RkCheckBatchAndQtyLock() = 1 Then
                    Text15.ReadOnly = True
                    Text24.ReadOnly = True
                Else
                    Text15.ReadOnly = False
                    Text24.ReadOnly = False
                End If
                Text27.Focus()
                Text12.ReadOnly = True
            Else
                ' If FindBatch finds nothing, only mode 502 consults the lock check. Every other
                ' mode leaves all three fields editable and focuses the batch box.
                If pms.Menu4 = 502 Then
                    If RkCheckBatchAndQtyLock() = 1 Then
                        Text27.Focus()
                        Text12.ReadOnly = True
                        Text15.ReadOnly = True
                        Text24.ReadOnly = True
                    Else
                        Text15.ReadOnly = False
                        Text24.ReadOnly = False
                        Text12.ReadOnly = False
                        Text12.Focus()
                    End If
                Else
                    Text15.ReadOnly = False
                    Text24.ReadOnly = False
                    Text12.ReadOnly = False
                    Text12.Focus()
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Copies the current grid row into the edit fields and blanks the row, so the batch is lifted
    ''' out for editing. In mode 501 a product name must be entered first.
    ''' </summary>
    Sub ProdOpeningGridAddUp()
        On Error Resume Next
        Dim Reccount, ctr, errctr, i As Integer
        Dim str As String
        Dim rrktempt1, rrktempt2 As Integer
        Dim pname As String
        If pms.Menu4 = 501 Then
            pname = ""
            pname = Text2.Text.Trim
            If pname = "" Then
                MsgBox("Product Name Not Found")
                Exit Sub
            End If
        End If
        Dim TAG As Integer
        TAG = DataGridView1.CurrentRow.Index
        TxtGridIndex.Text = ""
        ' The row index is kept in TxtGridIndex so later code, such as the multi-unit call below,
        ' knows which row is being edited.
        TxtGridIndex.Text = TAG
        Dim batchno As String
        batchno = ""
        batchno = DataGridView1(0, TAG).Value
        ' A row whose batch column is empty is treated as blank, so nothing is loaded or cleared.
        If batchno = "" Then
            Exit Sub
        End If
        ' Grid columns do not follow field order. For example, column 1 goes to Text27, column 17
        ' to MaskEdBox1 and column 18 to Text22.
        Text12.Text = DataGridView1(0, TAG).Value
        Text27.Text = DataGridView1(1, TAG).Value
        MaskEdBox1.Text = DataGridView1(17, TAG).Value
        Text15.Text = DataGridView1(2, TAG).Value
        Text21.Text = DataGridView1(6, TAG).Value
        Text20.Text = DataGridView1(9, TAG).Value
        Text23.Text = DataGridView1(5, TAG).Value
        Text24.Text = DataGridView1(3, TAG).Value
        Text39.Text = DataGridView1(4, TAG).Value
        Text26.Text = DataGridView1(8, TAG).Value
        Text28.Text = DataGridView1(7, TAG).Value
        CmbSaLeTax.Text = DataGridView1(10, TAG).Value
        CmbToutTax.Text = DataGridView1(11, TAG).Value
        txtGodown.Text = DataGridView1(14, TAG).Value
        Text25.Text = DataGridView1(16, TAG).Value
        Text44.Text = DataGridView1(12, TAG).Value
        Text45.Text = DataGridView1(13, TAG).Value
        Text29.Text = DataGridView1(15, TAG).Value
        Text22.Text = DataGridView1(18, TAG).Value
        ' ListOldBatch is selected at the same index, relying on it holding one item per grid row.
        ListOldBatch.SelectedIndex = TAG
        Text12.Focus()
        ' All 19 columns (0 to 18) are emptied; the row stays in the grid, and a later pass treats
        ' it as blank because of the empty batch column.
        For i = 0 To 18
            DataGridView1(i, TAG).Value = ""
        Next
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim avgpak As String
            ' Packing text such as "10X15" comes from Text5 and Text6. Empty boxes give "0X0"
            ' because Val returns 0.
            avgpak = Val(Text5.Text) & "X" & Val(Text6.Text)
            Dim obj As New pmsClsMultiUnit_UC
            obj.dmAddUpMultiUnitList(PmsUCMultiUnit1, Text15, dtMUnitPUR, Text7.Text, Val(TxtGridIndex.Text), Text12.Text.Trim, txtUnitNo.Text, txtStripBoxLocation, False, avgpak, False, Text24.Name, Text27.Name, Text15.Name, txtCompany)
        End If
        Reccount = 0
        ctr = 0
        errctr = 0
        i = 0
        str = Nothing
        TAG = 0
        batchno = Nothing
        rrktempt1 = 0
        rrktempt2 = 0
        pname = Nothing
    End Sub
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        On Error Resume Next
        Dim Mystr As String
        Dim ctr, pno1, errctr As Integer
        Dim strmessage, BatchNo As String
        Dim TAG, j As Integer

        ' Enter loads the row for editing. SuppressKeyPress keeps the grid from also moving to the
        ' next row.
        If e.KeyCode = Keys.Return Then
            ProdOpeningGridAddUp()
            e.SuppressKeyPress = True
        End If

        If e.KeyCode = Keys.Escape Then
            Command1.Focus()
        End If
        ' F9 or Ctrl+A moves to the batch box to start a new entry.
        If e.KeyCode = Keys.F9 Or (e.Control And e.KeyCode = Keys.A) Then
            Text12.Focus()
        End If
        ' This lock logic runs on every key pressed in the grid, not only after Enter. It follows
        ' the same branches as the double-click handler.
        If RkCheckUpdateExistingBatch() = 1 Then
            Text12.ReadOnly = False
            Text12.Focus()
            Text15.ReadOnly = False
            Text24.ReadOnly = False
        Else
            ctr = FindBatch(pno1, BatchNo)
            If ctr > 0 Then
                If RkCheckBatchAndQtyLock() = 1 Then
                    Text15.ReadOnly = True
                    Text24.ReadOnly = True
                Else
                    Text15.ReadOnly = False
                    Text24.ReadOnly = False
                End If
                Text27.Focus()
                Text12.ReadOnly = True
            Else
                If pms.Menu4 = 502 Then
                    If RkCheckBatchAndQtyLock() = 1 Then
                        Text27.Focus()
                        Text12.ReadOnly = True
                        Text15.ReadOnly = True
                        Text24.ReadOnly = True
                    Else
                        Text15.ReadOnly = False
                        Text24.ReadOnly = False
                        Text12.ReadOnly = False
                    End If
                Else
                    Text15.ReadOnly = False
                    Text24.ReadOnly = False
                    Text12.ReadOnly = False
                    Text12.Focus()
                End If
            End If
        End If
        ' Delete without Shift removes the current batch, after a prompt that defaults to No.
        If e.Shift = 0 And e.KeyCode = Keys.Delete Then
            cf11 = DataGridView1
            If pms.Menu4 = 501 Then
                rr = Text2.Text.Trim
                If rr = "" Then
                    MsgBox("Product Name Not Found")
                    Exit Sub
                End If
            ElseIf pms.Menu4 = 502 Then

            End If
            pno1 = Val(Text7.Text)
            TAG = DataGridView1.CurrentRow.Index
            If DataGridView1.Rows.Count = 0 Then Exit Sub
            BatchNo = DataGridView1(0, TAG).Value
            cf11.TabStop = True
            strmessage = MsgBox(" DELETE BATCH " & Chr(13) & " Are You Sure ? ", vbYesNo + vbQuestion + MsgBoxStyle.DefaultButton2, "PRODUCT")
            If strmessage = vbYes Then
                ' A batch that FindBatch reports refuses deletion. Otherwise the grid row and the
                ' ListOldBatch item at the same index are removed. Then the batch's rows in stock
                ' and prodstockopening are deleted for this product number.
                ctr = FindBatch(pno1, BatchNo)
                If ctr > 0 Then
                    DataGridView1.TabStop = True
                    MsgBox("Cannot Delete Batch ")
                    DataGridView1.Focus()
                    Exit Sub
                Else
                    ' The success message is shown before the two delete statements run, and
                    ' errors in them are skipped by Resume Next.
                    MsgBox("Batch Deleted !!!")
                    Dim intIndex As Integer
                    intIndex = TAG
                    DataGridView1.Rows.RemoveAt(intIndex)
                    ListOldBatch.Items.RemoveAt(intIndex)
                    DataGridView1.TabStop = True
                    ' Quotes in the batch number are doubled so the value stays a single SQL
                    ' string literal.
                    Mystr = "delete from stock" & " where pno1 = " & pno1.ToString.Trim & " and batchno = '" & Replace(BatchNo, "'", "''") & "'"
                    pms.Db.Execute(Mystr)
                    Mystr = "delete from prodstockopening" & " where pno1 = " & pno1.ToString.Trim & " and batchno = '" & Replace(BatchNo, "'", "''") & "'"
                    pms.Db.Execute(Mystr)
                    DataGridView1.Focus()
                End If
            Else
                cf11.Focus()
            End If
        End If
        Mystr = Nothing
        strmessage = Nothing
        BatchNo = Nothing
    End Sub
    Private Sub txtCompany_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCompany.KeyDown
        ' Unlike the other key handlers, this one has no error handler, so an error in Keyb is not
        ' suppressed here.
        Call Keyb(e)
    End Sub
    Private Sub txtCompany_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompany.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            ' A Tag of 1 acts as a one-time skip flag. Enter goes straight to Text31 and the tag
            ' is cleared, so the next Enter validates normally.
            If txtCompany.Tag IsNot Nothing Then
                If Val(txtCompany.Tag) = 1 Then
                    Text31.Focus()
                    txtCompany.Tag = ""
                    Exit Sub
                End If
            End If
            ' Or evaluates both sides, so SK_Strvalidate runs even for empty text. Empty or
            ' unmatched text opens the company list; a matched company moves focus to Text31.
            If (txtCompany.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtCompany, TextBox1, "pcode", "pname", "party", pms.G_Con, "") = False) Then
                dmLoadCompanyListForProduct()
            Else
                Text31.Focus()
            End If
        End If
    End Sub
End Class
