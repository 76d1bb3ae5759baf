' Runs a scheme entry screen where a supplier, a product group and a product are picked through
' lookup windows and edited in text boxes, next to eleven list boxes that hold pending rows. The
' list boxes are parallel: an item at index i in each belongs to the same row. ListBox1 holds the
' group, List1 holds "name number" for the product, and Lstproduct1free and Lstproduct2free hold
' the same for the two free products. Selecting a row in ListBox1 copies it back into the text
' boxes, removes it from every list and lowers the counters in Text8 and Text9. Closing the form
' runs the serial check and stack upload, then returns to the drill-down stack.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class Form1003
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs on every close, whatever the reason. Errors are swallowed, so a failing step does not
    ''' stop the ones after it.
    ''' </summary>
    Private Sub Form1003_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Passes the current Text1/txtno pair against the companyscheme table's sno column before
        ' the stack upload.
        Sk_ModGlobalForDAO.SK_CheckMultiIntSnoDAO(Text1, txtno, "sno", "", "companyscheme", pms.Db, "")
        ' UpLoadStack is called here on every close, and again below when upstackmodify is set, so
        ' on that path it runs twice.
        PmsUtl.UpLoadStack()
        If pms.drildownvar = True Then
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
            ' Inside the outer test drildownvar is already True, so the ElseIf branch runs
            ' whenever upstackmodify is False.
            If pms.upstackmodify = True Then
                pms.checkUpLoadStack = PmsUtl.UpLoadStack
                pms.chkvar = True

            ElseIf pms.drildownvar = True Then
                ' Steps the display stack back one slot and brings the form stored there to the
                ' front. For example, a DispStack of 3 becomes 2, and DispRecord(2, 1) is
                ' maximised.
                pms.DispStack = pms.DispStack - 1
                With pms.DispRecord(pms.DispStack, 1)
                    .BringToFront()
                    .WindowState = FormWindowState.Maximized
                End With

                pms.chkvar = True

            End If
        End If

    End Sub
    ''' <summary>
    ''' Keyb gets every key first. Escape then sends focus back to Text1, the start of the entry.
    ''' </summary>
    Private Sub Delete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Delete.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Text1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Leave
        On Error Resume Next

        Text1.BackColor = Color.White
        ' Text2 must hold a date. If CDate cannot convert it, the error is raised while arguments
        ' are built, and On Error Resume Next skips the whole JK_PrevMultiIntSno call.
        JK_PrevMultiIntSno(0, Text1, "sno", "pcode", "companyscheme", pms.G_Con, CDate(Text2.Text), "date", 0)
    End Sub
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Text7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub
    Private Sub Text6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub

    Private Sub Text5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub
    Private Sub Text4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub
    Private Sub Text15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub
    ''' <summary>
    ''' KeyPress handler for the supplier box. It upper-cases letters as typed and opens the
    ''' supplier picker on Enter.
    ''' </summary>
    Private Sub TxtCompany_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCompany.KeyPress
        On Error Resume Next
        Dim strsql As String = String.Empty
        ' Only ASCII 97 to 122 (a to z) are rewritten. Digits, punctuation and capitals pass
        ' through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar.ToString.ToUpper))
        End If
        Dim HDNGS As String = String.Empty
        Dim CHARS As String = String.Empty
        Dim ALGN As String = String.Empty

        If Asc(e.KeyChar) = 13 Then
            ' The picker opens when the box is blank or SK_Strvalidate returns False for the typed
            ' name. Because Or does not short-circuit, SK_Strvalidate also runs when the box is
            ' blank.
            If TxtCompany.Text.Trim = "" Or SK_Strvalidate(TxtCompany, txtcompanyno, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then
                ' The headings, widths and alignments are comma lists with seven entries each, one
                ' per column of the query below. Adding a column to the SELECT needs an entry in
                ' all three.
                HDNGS = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                CHARS = "1000,3000,3000,3000,2000,2000,2000"
                ALGN = "1,1,1,1,1,1,1"

                ' accounttype = 2 limits the list to the parties shown under the "LIST OF
                ' SUPPLIERS" title. The LEFT JOIN keeps parties that have no matching group,
                ' leaving GROUP UNDER empty.
                strsql = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.accounttype = 2 Order By party.pname"

                Sk_MultiColSelectionWindow(TxtCompany, strsql, pms.G_Con, Combo3, HDNGS, CHARS, ALGN, 1, 0, Nothing, "LIST OF SUPPLIERS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Runs again once the picker returns, against whatever TxtCompany now holds.
                SK_Strvalidate(TxtCompany, txtcompanyno, "Pcode", "Pname", "Party", pms.G_Con, "")

            Else
                ' A name that already matches goes to KeyF instead of reopening the list.
                KeyF(e)

            End If
        End If
        HDNGS = String.Empty : CHARS = String.Empty : ALGN = String.Empty : strsql = String.Empty
    End Sub

    Private Sub TxtCompany_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtCompany.Validating
        On Error Resume Next

        ' Setting e.Cancel keeps focus in the supplier box until SK_Strvalidate returns True for
        ' its text.
        If SK_Strvalidate(TxtCompany, txtcompanyno, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then e.Cancel = True

    End Sub
    Private Sub TxtCompany_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCompany.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            ' Escape moves focus to the product box.
            TextPrd.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Double-click opens the same supplier list as Enter, but does not check what is already
    ''' typed.
    ''' </summary>
    Private Sub TxtCompany_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompany.DoubleClick
        On Error Resume Next
        Dim HDNGS As String = String.Empty
        Dim CHARS As String = String.Empty
        Dim ALGN As String = String.Empty
        Dim strsql As String = String.Empty
        HDNGS = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        CHARS = "1000,3000,3000,3000,2000,2000,2000"
        ALGN = "1,1,1,1,1,1,1"
        strsql = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.accounttype = 2 Order By party.pname"
        Sk_MultiColSelectionWindow(TxtCompany, strsql, pms.G_Con, Combo3, HDNGS, CHARS, ALGN, 1, 0, Nothing, "LIST OF SUPPLIERS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        SK_Strvalidate(TxtCompany, txtcompanyno, "Pcode", "Pname", "Party", pms.G_Con, "")
        HDNGS = String.Empty : CHARS = String.Empty : ALGN = String.Empty : strsql = String.Empty
    End Sub
    Private Sub TextPrd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        ' The result is not checked and e.Cancel is never set, so focus can leave the product box
        ' even when the name does not match.
        SK_Strvalidate(TextPrd, textprdno, "Pno1", "Pname", "Product", pms.G_Con, "")
    End Sub
    ''' <summary>
    ''' Fills the packing text from the product table by product number. pack1 10 and pack2 15 give
    ''' "10 X 15".
    ''' </summary>
    Private Sub TextPrd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.Leave
        On Error Resume Next
        Dim pcode As Integer
        pcode = Val(textprdno.Text)
        ' On this table-style recordset, the Index must be named before Seek. Seek then looks up
        ' pcode on the Product1 index.
        pms.Mytable8.Index = "Product1"
        pms.Mytable8.Seek("=", pcode)
        ' When no product matches, Text15 keeps its earlier text.
        If pms.Mytable8.NoMatch = False Then
            Text15.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim
        End If
        pcode = 0
    End Sub
    Private Sub TextPrd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim HDNGS As String = String.Empty
        Dim CHARS As String = String.Empty
        Dim ALGN As String = String.Empty
        Dim SQLWHERE As String = String.Empty
        ' A non-blank group narrows the product list to that group. Doubling single quotes keeps a
        ' name such as O'NEIL from ending the SQL string early.
        If Not Trim(Txtgroup.Text) = "" Then SQLWHERE = " where groupname ='" & Txtgroup.Text.Trim.Replace("'", "''") & "' "

        If Asc(e.KeyChar) = 13 Then
            If TextPrd.Text.Trim = "" Or SK_Strvalidate(TextPrd, textprdno, "Pno1", "Pname", "Product", pms.G_Con, "") = False Then


                HDNGS = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
                CHARS = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
                ALGN = "1,1,1,1,1,1,1,1,1,1"
                ' The PACKING column is built in SQL so it reads like Text15. Str pads numbers
                ' with a leading space, which LTrim/RTrim remove, and + joins the parts, so 10 and
                ' 15 become "10 X 15". The ten columns match the ten entries in HDNGS, CHARS and
                ' ALGN.
                strsql = "Select product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase " & _
                     " FROM ((product left join party on product.company =party.pcode)  " & _
                     " left join unit on product.unit=unit.unitno) " & SQLWHERE & _
                     "  order by product.pname"
                Sk_MultiColSelectionWindow(TextPrd, strsql, pms.G_Con, Text4, HDNGS, CHARS, ALGN, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(TextPrd, textprdno, "Pno1", "Pname", "Product", pms.G_Con, "")
            Else

                KeyF(e)
            End If
        End If
        strsql = String.Empty : HDNGS = String.Empty : CHARS = String.Empty : ALGN = String.Empty : SQLWHERE = String.Empty
    End Sub
    Private Sub TextPrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        Keyb(e)
        ' Escape moves focus back to Text3.
        If e.KeyCode = Keys.Escape Then
            Text3.Focus()
        End If
        ' Ctrl+A or Shift+F9 jumps into the pending rows. It selects row 0 in List1 to List6 only,
        ' not in ListBox1 or the free-product and quantity lists, then focuses List1.
        If (e.Control And e.KeyCode = Keys.A) Or (e.Shift And e.KeyCode = Keys.F9) Then
            If List1.Items.Count > 0 Then
                List1.SetSelected(0, True)
                List6.SetSelected(0, True)
                List2.SetSelected(0, True)
                List3.SetSelected(0, True)
                List4.SetSelected(0, True)
                List5.SetSelected(0, True)
                List1.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Enter path, the double-click list ignores Txtgroup and shows every product.
    ''' </summary>
    Private Sub TextPrd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim HDNGS As String = String.Empty
        Dim CHARS As String = String.Empty
        Dim ALGN As String = String.Empty
        HDNGS = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
        CHARS = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
        ALGN = "1,1,1,1,1,1,1,1,1,1"
        strsql = "SELECT product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase " & _
             " FROM ((product left join party on product.company =party.pcode)  " & _
             " left join unit on product.unit=unit.unitno) order by product.pname"
        Sk_MultiColSelectionWindow(TextPrd, strsql, pms.G_Con, Text4, HDNGS, CHARS, ALGN, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        SK_Strvalidate(TextPrd, textprdno, "Pno1", "Pname", "Product", pms.G_Con, "")
        strsql = String.Empty : HDNGS = String.Empty : CHARS = String.Empty : ALGN = String.Empty
    End Sub
    ''' <summary>
    ''' Does the same packing lookup as TextPrd_Leave, so Text15 also updates when the number is set
    ''' in code, as the row recall below does.
    ''' </summary>
    Private Sub textprdno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textprdno.TextChanged
        On Error Resume Next
        Dim pcode As Integer
        pcode = Val(textprdno.Text)
        pms.Mytable8.Index = "Product1"
        pms.Mytable8.Seek("=", pcode)
        If pms.Mytable8.NoMatch = False Then
            Text15.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim
        End If
        pcode = 0
    End Sub
    Private Sub TextPrd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        ' Clearing the product name resets its number and the detail boxes. textprdno is set first
        ' and Text15 is cleared after it, so the lookup fired by that change cannot leave an old
        ' packing behind.
        If TextPrd.Text.Trim = "" Then
            textprdno.Text = 0
            Text15.Text = ""
            Text4.Text = ""
            Text5.Text = ""
            Text6.Text = ""
            Text7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Each time the supplier box is entered, Text1 and Text2 are put back into the tab order.
    ''' Under Option Strict Off, the 1 converts to True.
    ''' </summary>
    Private Sub TxtCompany_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompany.Enter
        On Error Resume Next
        If Text1.TabStop = False Then
            Text1.TabStop = 1
        End If
        If Text2.TabStop = False Then
            Text2.TabStop = 1
        End If
    End Sub
    Private Sub TxtCompany_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCompany.KeyUp
        On Error Resume Next

        ' Keys reach Keyb here on KeyUp, not on KeyDown as in the other boxes.
        Keyb(e)
    End Sub
    Private Sub Txtgroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtgroup.KeyPress

        On Error Resume Next


        ' Same a to z upper-casing as the supplier box, done with CChar.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If

        If Asc(e.KeyChar) = 13 Then
            ' A blank or unmatched group opens the single-column group list, which returns focus
            ' toward TextPrd. Or does not short-circuit, so SK_SNamevalidate runs even when the
            ' box is blank.
            If Txtgroup.Text.Trim = "" Or SK_SNamevalidate(Txtgroup, "groupname", "group", pms.G_Con) = False Then
                Dim strsql As String = String.Empty
                ' A new SK_FrmSelection is assigned before each list is shown, so every lookup
                ' starts from a fresh instance.
                SK_FrmSelection = New SK_FrmSelection
                ' The table name group is in brackets because GROUP is an SQL keyword.
                strsql = "Select p.groupname from [group] as p Order By p.groupname"
                Sk_Selectionwindow(Txtgroup, strsql, "PRODUCT GROUP", pms.G_Con, TextPrd, 0)
            Else
                KeyF(e)
            End If
        End If
    End Sub

    Private Sub Txtgroup_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtgroup.DoubleClick
        On Error Resume Next
        Dim strsql As String = String.Empty
        SK_FrmSelection = New SK_FrmSelection
        strsql = "Select p.groupname from [group] as p Order By p.groupname asc"
        Sk_Selectionwindow(Txtgroup, strsql, "PRODUCT GROUP", pms.G_Con, TextPrd, 0)
        strsql = String.Empty
    End Sub

    Private Sub Txtgroup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtgroup.GotFocus
        On Error Resume Next
        Txtgroup.SelectAll()
        ' Lime marks the box that has focus, and LostFocus restores its normal color.
        Txtgroup.BackColor = Color.Lime
    End Sub

    Private Sub Txtgroup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtgroup.LostFocus
        On Error Resume Next
        ' FromOle reads the value in blue-green-red byte order, not as RGB.
        Txtgroup.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Moves a pending row back into the edit fields and deletes it from all eleven lists. The
    ''' caller can then change the row and add it again.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        On Error Resume Next


        Dim pcd As String = String.Empty
        Dim pproductname As String = String.Empty
        Dim iidx As Integer
        Dim ttmp, jj As Integer
        Dim mIndx As Integer

        ' The row index is captured once and applied to every list, so each list's Text reads the
        ' same row. All lists must hold the same number of items in the same order, or these
        ' assignments and the removals below break.
        mIndx = ListBox1.SelectedIndex

        If ListBox1.Text.Trim.Length > 0 Then

            List1.SelectedIndex = mIndx
            List2.SelectedIndex = mIndx
            List3.SelectedIndex = mIndx
            List4.SelectedIndex = mIndx
            List5.SelectedIndex = mIndx
            List6.SelectedIndex = mIndx
            ListBox1.SelectedIndex = mIndx
            Lstproduct1free.SelectedIndex = mIndx
            Lstqty1.SelectedIndex = mIndx
            Lstproduct2free.SelectedIndex = mIndx
            Lstqty2.SelectedIndex = mIndx

            ' Each free-product item is "name number". The loop walks back to the last space, Mid
            ' keeps the text before it as the name, and Substring after it gives the number. For
            ' "ABC TAB 42", jj stops at 8, giving "ABC TAB" and "42". Names may contain spaces
            ' because only the last space counts.
            pcd = Trim(Lstproduct1free.Text)
            ttmp = Len(pcd)

            For jj = ttmp To 1 Step -1
                If Mid(pcd, jj, 1) = " " Then
                    Exit For
                End If
            Next
            pproductname = Trim(Mid(pcd, 1, jj - 1))
            mm = pcd.LastIndexOf(" ") + 1
            iidx = pcd.Substring(mm)
            Product1Free.Text = pproductname
            txtproduct1freeno.Text = iidx

            pcd = Trim(Lstproduct2free.Text)
            ttmp = Len(pcd)

            For jj = ttmp To 1 Step -1
                If Mid(pcd, jj, 1) = " " Then
                    Exit For
                End If
            Next
            pproductname = Trim(Mid(pcd, 1, jj - 1))
            mm = pcd.LastIndexOf(" ") + 1
            iidx = pcd.Substring(mm)
            Product2Free.Text = pproductname
            txtproduct2freeno.Text = iidx

            ' Free quantities are copied as shown in the lists, with no conversion.
            txtqty1.Text = Lstqty1.Text
            Txtqty2.Text = Lstqty2.Text

            pcd = Trim(List1.Text)
            ttmp = Len(pcd)

            For jj = ttmp To 1 Step -1
                If Mid(pcd, jj, 1) = " " Then
                    Exit For
                End If
            Next
            pproductname = Trim(Mid(pcd, 1, jj - 1))
            ' LastIndexOfAny with the one-character string " " finds the same position as
            ' LastIndexOf(" ").
            mm = pcd.LastIndexOfAny(" ") + 1
            iidx = pcd.Substring(mm)
            TextPrd.Text = pproductname
            ' Only the main product number goes through Val. Setting it fires
            ' textprdno_TextChanged, which refills Text15 before it is overwritten from List6 just
            ' after.
            textprdno.Text = Val(iidx)
            Text4.Text = List2.Text
            Text5.Text = List3.Text
            Text6.Text = List4.Text
            Text7.Text = List5.Text
            Text15.Text = List6.Text
            Txtgroup.Text = ListBox1.Text

            ' Taking a row out lowers Text8 by one and Text9 by that row's Text4 value. For
            ' example, 5 rows and 120 with Text4 = 20 become 4 and 100.
            Text8.Text = Val(Text8.Text) - 1
            Text9.Text = Val(Text9.Text) - Val(Text4.Text)


            ' Items are removed only after every value has been read. Removing earlier would shift
            ' the later items and make each list's Text point at another row.
            List1.Items.RemoveAt(mIndx)
            List2.Items.RemoveAt(mIndx)
            List3.Items.RemoveAt(mIndx)
            List4.Items.RemoveAt(mIndx)
            List5.Items.RemoveAt(mIndx)
            List6.Items.RemoveAt(mIndx)
            ListBox1.Items.RemoveAt(mIndx)
            Lstproduct1free.Items.RemoveAt(mIndx)
            Lstqty1.Items.RemoveAt(mIndx)
            Lstproduct2free.Items.RemoveAt(mIndx)
            Lstqty2.Items.RemoveAt(mIndx)

        End If

        pcd = Nothing
        pproductname = Nothing
        iidx = 0
        ttmp = 0
        mIndx = 0


    End Sub

    ''' <summary>
    ''' Enter on ListBox1 does the same recall and removal as the double-click handler.
    ''' </summary>
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        On Error Resume Next


        Dim pcd As String = String.Empty
        Dim pproductname As String = String.Empty
        Dim iidx As Integer
        Dim ttmp, jj As Integer
        Dim mIndx As Integer

        If Asc(e.KeyChar) = 13 Then
            ' The selected index is read only on Enter. Other keys go on to the cleanup below
            ' without touching the lists.
            mIndx = ListBox1.SelectedIndex
            If ListBox1.Text.Trim.Length > 0 Then

                List1.SelectedIndex = mIndx
                List2.SelectedIndex = mIndx
                List3.SelectedIndex = mIndx
                List4.SelectedIndex = mIndx
                List5.SelectedIndex = mIndx
                List6.SelectedIndex = mIndx
                ListBox1.SelectedIndex = mIndx
                Lstproduct1free.SelectedIndex = mIndx
                Lstqty1.SelectedIndex = mIndx
                Lstproduct2free.SelectedIndex = mIndx
                Lstqty2.SelectedIndex = mIndx

                ' The same last-space split as in the double-click handler, applied to the first
                ' free product.
                pcd = Trim(Lstproduct1free.Text)
                ttmp = Len(pcd)

                For jj = ttmp To 1 Step -1
                    If Mid(pcd, jj, 1) = " " Then
                        Exit For
                    End If
                Next
                pproductname = Trim(Mid(pcd, 1, jj - 1))
                mm = pcd.LastIndexOf(" ") + 1
                iidx = pcd.Substring(mm)
                Product1Free.Text = pproductname
                txtproduct1freeno.Text = iidx

                ' The same split is applied to the second free product.
                pcd = Trim(Lstproduct2free.Text)
                ttmp = Len(pcd)

                For jj = ttmp To 1 Step -1
                    If Mid(pcd, jj, 1) = " " Then
                        Exit For
                    End If
                Next
                pproductname = Trim(Mid(pcd, 1, jj - 1))
                mm = pcd.LastIndexOf(" ") + 1
                iidx = pcd.Substring(mm)
                Product2Free.Text = pproductname
                txtproduct2freeno.Text = iidx

                txtqty1.Text = Lstqty1.Text
                Txtqty2.Text = Lstqty2.Text

                ' The main product item uses the same format. Here LastIndexOf is used where the
                ' double-click handler uses LastIndexOfAny, and both find the same position.
                pcd = Trim(List1.Text)
                ttmp = Len(pcd)

                For jj = ttmp To 1 Step -1
                    If Mid(pcd, jj, 1) = " " Then
                        Exit For
                    End If
                Next
                pproductname = Trim(Mid(pcd, 1, jj - 1))
                mm = pcd.LastIndexOf(" ") + 1
                iidx = pcd.Substring(mm)
                TextPrd.Text = pproductname
                textprdno.Text = Val(iidx)
                Text4.Text = List2.Text
                Text5.Text = List3.Text
                Text6.Text = List4.Text
                Text7.Text = List5.Text
                Text15.Text = List6.Text
                Txtgroup.Text = ListBox1.Text

                ' The counters are adjusted here just as on double-click, so Text8 and Text9
                ' change the same way whichever key recalls the row.
                Text8.Text = Val(Text8.Text) - 1
                Text9.Text = Val(Text9.Text) - Val(Text4.Text)


                List1.Items.RemoveAt(mIndx)
                List2.Items.RemoveAt(mIndx)
                List3.Items.RemoveAt(mIndx)
                List4.Items.RemoveAt(mIndx)
                List5.Items.RemoveAt(mIndx)
                List6.Items.RemoveAt(mIndx)
                ListBox1.Items.RemoveAt(mIndx)
                Lstproduct1free.Items.RemoveAt(mIndx)
                Lstqty1.Items.RemoveAt(mIndx)
                Lstproduct2free.Items.RemoveAt(mIndx)
                Lstqty2.Items.RemoveAt(mIndx)

                ' Unlike the double-click path, Enter also returns focus to the product box so the
                ' recalled row can be edited right away.
                TextPrd.Focus()

            End If
        End If
        pcd = Nothing
        pproductname = Nothing
        iidx = 0
        ttmp = 0
        mIndx = 0
    End Sub
End Class
