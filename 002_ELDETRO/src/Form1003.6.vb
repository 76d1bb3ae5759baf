' Event handlers for a product-entry form. They check a group name against the product table and
' offer product pickers for up to two free products, each with a quantity. They also resize panels
' and frames when the two free-product check boxes change, keep a row of parallel list boxes
' selected on the same index, and check a from-date box. Most database work goes through the
' shared ADODB connection G_Con; the product boxes use the Sk_ModSelection and
' Sk_Mod_Req_Globalfunction helpers to show the picker and fill the matching number box. The Leave
' handlers instead seek in Mytable8 for the packing text. Each free-product box is paired with its
' own quantity box and number box, but both write to the same packing and detail boxes (Text15,
' Text4 to Text7). Every handler starts with On Error Resume Next, so a failing step is skipped
' and the rest of the handler still runs.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class Form1003
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Escape sends focus to Text3. Ctrl+A or Shift+F9 selects row 0 in each of the six visible
    ''' lists and focuses List1, but only when List1 has rows, since SetSelected(0) on an empty list
    ''' raises an out-of-range error.
    ''' </summary>
    Private Sub Txtgroup_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtgroup.KeyDown
        On Error Resume Next
        ' Keyb sees every key first, before the form's own Escape and select-all checks.
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Text3.Focus()
        End If
        ' Comparison binds tighter than And, so each half reads Control And (KeyCode = A). And and
        ' Or here evaluate both sides.
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A) Or (eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9) Then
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
    ''' Returns True when the typed group, product name and product number match a row already in
    ''' the lists. The key is the group (upper-cased, trimmed), then the product name (upper-cased,
    ''' trimmed), two spaces, then the trimmed textprdno. For example, group "Soap", product "Lux"
    ''' and number "12" give "SOAPLUX  12". Each ListBox1 item is joined with the List1 item at the
    ''' same index, so the two lists must stay row-aligned.
    ''' </summary>
    Public Function RkCheckDupgroup() As Boolean
        On Error Resume Next
        Dim i As Integer
        Dim dupgroup As String
        Dim dupPno As String
        Dim chkdup As String
        ' Starts as False, so an empty ListBox1 reports no duplicate.
        RkCheckDupgroup = False
        Dim asCtrlvalue As String = String.Empty
        asCtrlvalue = Txtgroup.Text.Trim
        dupgroup = asCtrlvalue

        dupPno = TextPrd.Text.Trim
        chkdup = dupgroup.ToUpper.Trim & dupPno.ToUpper.Trim & "  " & textprdno.Text.Trim
        ' Stops at the first matching row; later rows are not checked.
        For i = 0 To ListBox1.Items.Count - 1
            Dim Instring As String = String.Empty
            Instring = ListBox1.Items.Item(i).ToString.ToUpper.Trim & List1.Items.Item(i).ToString.ToUpper.Trim
            If chkdup = Instring Then
                RkCheckDupgroup = True
                Exit For
            End If
        Next i
        dupPno = Nothing
        chkdup = Nothing
        i = 0
    End Function
    ''' <summary>
    ''' Looks up product rows that carry the typed group name. If none are found, TextPrd is
    ''' cleared. If rows exist and the group is not blank, the first row's pno1 is compared with the
    ''' number in textprdno, and TextPrd is cleared when they differ. Validation is never cancelled
    ''' here.
    ''' </summary>
    Private Sub Txtgroup_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txtgroup.Validating
        On Error Resume Next
        Dim Strgroup As String = String.Empty
        Dim lngPrdno As Integer
        Dim strSql As String = String.Empty
        Dim rs As New Recordset
        Strgroup = Txtgroup.Text.Trim
        ' Val reads leading digits only, so "12abc" gives 12 and an empty box gives 0.
        lngPrdno = Val(textprdno.Text)
        ' Doubling single quotes keeps a group name such as O'Neil inside the SQL string literal.
        strSql = "select groupname,pno1 from product where groupname='" & Replace(Strgroup, "'", "''") & "'"
        ' A static cursor is used so that RecordCount holds the real row count for the test below.
        rs.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            If Strgroup <> "" Then
                Dim tempstr As String = String.Empty
                ' A null pno1 becomes an empty string. Only the first returned row is examined.
                tempstr = IIf(IsDBNull(rs.Fields("pno1").Value), "", rs.Fields("pno1").Value)
                If CStr(tempstr) <> lngPrdno Then
                    TextPrd.Text = ""
                End If
            End If
        Else
            TextPrd.Text = ""
        End If
        ' Closes the recordset whether or not any row was found.
        If Not rs Is Nothing Then
            rs.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clearing the first free product resets its number box to 0 and empties the packing box
    ''' Text15 and Text4 to Text7.
    ''' </summary>
    Private Sub Product1Free_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product1Free.TextChanged
        On Error Resume Next
        If Trim(Product1Free.Text) = "" Then
            txtproduct1freeno.Text = 0
            Text15.Text = ""
            Text4.Text = ""
            Text5.Text = ""
            Text6.Text = ""
            Text7.Text = ""
        End If
    End Sub
    Private Sub Product1Free_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Product1Free.Validating
        On Error Resume Next
        ' The helper's return value is ignored here, so leaving the box never blocks focus.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product1Free, txtproduct1freeno, "Pno1", "Pname", "Product", G_Con, "")
    End Sub
    ''' <summary>
    ''' Double-click lists every product, with no group filter (unlike the Enter path). It then
    ''' re-runs the validation so the number box matches the name that was picked.
    ''' </summary>
    Private Sub Product1Free_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product1Free.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim Dispcolhead As String = String.Empty
        Dim Dispcolwid As String = String.Empty
        Dim Align As String = String.Empty

        ' Headings, widths and alignments are comma lists in the same order as the ten columns the
        ' SELECT returns; keep all four in step when adding a column.
        Dispcolhead = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
        Dispcolwid = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
        Align = "1,1,1,1,1,1,1,1,1,1"
        ' Left joins keep products that have no matching company or unit. PACKING is built as
        ' "pack1 X pack2", so 12 and 6 give "12 X 6".
        SqlStr = "SELECT product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase  FROM ((product left join party on product.company =party.pcode)   left join unit on product.unit=unit.unitno) order by product.pname"
        ' txtqty1 is passed with the product box, tying this picker to the first quantity box.
        Sk_ModSelection.Sk_MultiColSelectionWindow(Product1Free, SqlStr, G_Con, txtqty1, Dispcolhead, Dispcolwid, Align, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Runs after the picker returns, so txtproduct1freeno reflects the chosen name.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product1Free, txtproduct1freeno, "Pno1", "Pname", "Product", G_Con, "")
        SqlStr = Nothing
        Dispcolhead = Nothing
        Dispcolwid = Nothing
        Align = Nothing
    End Sub
    Private Sub Product1Free_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Product1Free.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Text3.Focus()
        End If
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A) Or (eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9) Then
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
    ''' Only Enter (code 13) acts. When the text is non-empty and does not validate as a product, a
    ''' picker opens, filtered to the current group if one is typed. Otherwise the key goes to KeyF.
    ''' Because And evaluates both sides, SK_Strvalidate runs even when the box is blank.
    ''' </summary>
    Private Sub Product1Free_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Product1Free.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim Dispcolhead As String = String.Empty
        Dim Dispcolwid As String = String.Empty
        Dim Align As String = String.Empty
        Dim aswhere As String = String.Empty
        ' The filter is built before the key test, on every keystroke; it stays empty when no
        ' group is typed, and then the picker lists all products.
        If Trim(Txtgroup.Text) <> "" Then aswhere = " where groupname ='" & Replace(Trim(Txtgroup.Text), "'", "''") & "' "

        If Asc(eventArgs.KeyChar) = 13 Then
            If Trim(Product1Free.Text) <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product1Free, txtproduct1freeno, "Pno1", "Pname", "Product", G_Con, "") = False Then
                Dispcolhead = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
                Dispcolwid = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
                Align = "1,1,1,1,1,1,1,1,1,1"
                ' aswhere is placed between the joins and ORDER BY, so it must start with a space
                ' and the word where.
                SqlStr = "Select product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase  FROM ((product left join party on product.company =party.pcode)   left join unit on product.unit=unit.unitno) " & aswhere & "  order by product.pname"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Product1Free, SqlStr, G_Con, txtqty1, Dispcolhead, Dispcolwid, Align, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product1Free, txtproduct1freeno, "Pno1", "Pname", "Product", G_Con, "")
            Else
                ' A valid or blank entry passes the Enter key to KeyF.
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        SqlStr = Nothing
        Dispcolhead = Nothing
        Dispcolwid = Nothing
        Align = Nothing
        aswhere = Nothing
    End Sub
    ''' <summary>
    ''' Converts the box text with Val and seeks it on Mytable8's Product1 index. On a match, Text15
    ''' is filled with the packing. A name with no leading digits gives 0.
    ''' </summary>
    Private Sub Product1Free_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product1Free.Leave
        On Error Resume Next
        Dim tmp As Integer
        tmp = Val(Product1Free.Text)
        ' Seek searches the current index, so the index is set before every seek.
        Mytable8.Index = "Product1"
        Mytable8.Seek("=", tmp)
        ' When there is no match, Text15 keeps its previous text.
        If Not Mytable8.NoMatch Then
            Text15.Text = Trim(Mytable8.Fields("pack1").Value.ToString) & " X " & Trim(Mytable8.Fields("pack2").Value.ToString)
        End If
    End Sub
    ''' <summary>
    ''' The quantity box turns lime on entry and back to white on Leave.
    ''' </summary>
    Private Sub txtqty1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtqty1.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtqty1)
        txtqty1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtqty1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtqty1.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtqty1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtqty1.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txtqty1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtqty1.Leave
        On Error Resume Next
        txtqty1.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Blocks leaving when the text is non-empty and not numeric, or when it is negative. For
    ''' example, "" and "0" pass, while "abc" and "-2" are held.
    ''' </summary>
    Private Sub txtqty1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtqty1.Validating
        ' Cancel is read before error trapping starts, so a cancel already set by another handler
        ' is kept.
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not IsNumeric(txtqty1.Text) Then
            If Trim(txtqty1.Text).Length > 0 Then Cancel = True
        Else
            If Val(txtqty1.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Mirrors the first free product but clears the same shared boxes, Text15 and Text4 to Text7,
    ''' so clearing either product blanks both products' details.
    ''' </summary>
    Private Sub Product2Free_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product2Free.TextChanged
        On Error Resume Next
        If Trim(Product2Free.Text) = "" Then
            txtproduct2freeno.Text = 0
            Text15.Text = ""
            Text4.Text = ""
            Text5.Text = ""
            Text6.Text = ""
            Text7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same unfiltered picker as the first product, tied to Txtqty2.
    ''' </summary>
    Private Sub Product2Free_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product2Free.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim Dispcolhead As String = String.Empty
        Dim Dispcolwid As String = String.Empty
        Dim Align As String = String.Empty

        Dispcolhead = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
        Dispcolwid = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
        Align = "1,1,1,1,1,1,1,1,1,1"
        SqlStr = "SELECT product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase  FROM ((product left join party on product.company =party.pcode)   left join unit on product.unit=unit.unitno) order by product.pname"
        Sk_ModSelection.Sk_MultiColSelectionWindow(Product2Free, SqlStr, G_Con, Txtqty2, Dispcolhead, Dispcolwid, Align, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product2Free, txtproduct2freeno, "Pno1", "Pname", "Product", G_Con, "")
    End Sub
    Private Sub Product2Free_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Product2Free.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Text3.Focus()
        End If
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A) Or (eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9) Then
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
    ''' Enter handling matches the first free product; the group filter comes from the same
    ''' Txtgroup.
    ''' </summary>
    Private Sub Product2Free_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Product2Free.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim Dispcolhead As String = String.Empty
        Dim Dispcolwid As String = String.Empty
        Dim Align As String = String.Empty
        Dim aswhere As String = String.Empty
        If Trim(Txtgroup.Text) <> "" Then aswhere = " where groupname ='" & Replace(Trim(Txtgroup.Text), "'", "''") & "' "

        If Asc(eventArgs.KeyChar) = 13 Then
            If Trim(Product2Free.Text) <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product2Free, txtproduct2freeno, "Pno1", "Pname", "Product", G_Con, "") = False Then
                Dispcolhead = "PNO1,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,UNIT,P.TAX,S.TAX,CASES"
                Dispcolwid = "1000,3000,1000,1500,2000,1500,1500,1500,1500,1000"
                Align = "1,1,1,1,1,1,1,1,1,1"
                SqlStr = "Select product.Pno1,product.pname,product.Pno,LTrim(RTrim(Str(product.Pack1))) +' X ' + LTrim(RTrim(Str(product.Pack2))) AS PACKING,party.pname as companyname,product.groupname,unit.unitname,product.purchasetax as Ptax, product.saletax as Stax,product.noofcase  FROM ((product left join party on product.company =party.pcode)   left join unit on product.unit=unit.unitno) " & aswhere & "  order by product.pname"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Product2Free, SqlStr, G_Con, Txtqty2, Dispcolhead, Dispcolwid, Align, 1, 0, Nothing, "LIST OF PRODUCTS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product2Free, txtproduct2freeno, "Pno1", "Pname", "Product", G_Con, "")
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the packing into Text15, the same box used by the first free product.
    ''' </summary>
    Private Sub Product2Free_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Product2Free.Leave
        On Error Resume Next
        Dim tmp As Integer
        tmp = Val(Product2Free.Text)
        Mytable8.Index = "Product1"
        Mytable8.Seek("=", tmp)
        If Not Mytable8.NoMatch Then
            Text15.Text = Trim(Mytable8.Fields("pack1").Value.ToString) & " X " & Trim(Mytable8.Fields("pack2").Value.ToString)
        End If
    End Sub
    Private Sub Product2Free_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Product2Free.Validating
        On Error Resume Next
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Product2Free, txtproduct2freeno, "Pno1", "Pname", "Product", G_Con, "")
    End Sub
    Private Sub Txtqty2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtqty2.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Txtqty2)
        Txtqty2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Txtqty2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtqty2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Txtqty2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtqty2.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Txtqty2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtqty2.Leave
        On Error Resume Next
        Txtqty2.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same rule as txtqty1: blank or non-negative numeric text passes.
    ''' </summary>
    Private Sub Txtqty2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txtqty2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not IsNumeric(Txtqty2.Text) Then
            If Trim(Txtqty2.Text).Length > 0 Then Cancel = True
        Else
            If Val(Txtqty2.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Returns True when the list is empty or every item's text is blank. It returns False at the
    ''' first non-blank item; for example, items "", " " and "Lux" give False.
    ''' </summary>
    Public Function asCheckItemsInFreeProduct(ByVal lst As ListBox) As Boolean
        Dim i As Integer
        asCheckItemsInFreeProduct = True
        For i = 0 To lst.Items.Count - 1
            If lst.GetItemText(lst.Items(i)).Trim <> "" Then
                asCheckItemsInFreeProduct = False
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Checking expands Panel2 to show the first free product and quantity and clears them. It
    ''' resets and hides the second product, shows a collapsed Panel1 for CheckBox2 and widens the
    ''' four frames to 1120. Unchecking collapses Panel2, hides both products and Panel1, moves
    ''' Panel3 next to Panel2 and narrows the frames to 960.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error Resume Next
        If CheckBox1.Checked = True Then
            Panel2.Width = 198
            Panel2.Height = 168
            ' Panel2 sits 3 pixels to the right of List3.
            Panel2.Left = List3.Right + 3
            Product1Free.Text = ""
            txtqty1.Text = ""
            Product1Free.Visible = True
            txtqty1.Visible = True
            ' If CheckBox2 was checked, unchecking it here runs its CheckedChanged handler first.
            ' The lines that follow then fix the final layout.
            CheckBox2.Checked = False
            Panel1.Visible = True
            Panel1.Size = New System.Drawing.Size(113, 25)
            Product2Free.Text = ""
            Txtqty2.Text = ""
            Product2Free.Visible = False
            Txtqty2.Visible = False
            ' Panels are chained with 2-pixel gaps. If Panel2 is at 500 with width 198, Panel1
            ' goes to 700 and Panel3 to 700 + 113 + 2 = 815.
            Panel1.Left = Panel2.Left + Panel2.Width + 2
            Panel3.Left = Panel1.Left + Panel1.Width + 2
            Frame1.Width = 1120
            Frame2.Width = 1120
            Frame3.Width = 1120
            Frame4.Width = 1120
            Product1Free.Focus()
        Else
            Panel2.Size = New System.Drawing.Size(113, 25)
            Product1Free.Text = ""
            txtqty1.Text = ""
            Product1Free.Visible = False
            txtqty1.Visible = False
            Panel1.Size = New System.Drawing.Size(113, 25)
            Panel1.Left = Panel2.Left + Panel2.Width + 2
            Product2Free.Text = ""
            Txtqty2.Text = ""
            Product2Free.Visible = False
            Txtqty2.Visible = False
            Panel1.Visible = False
            Panel3.Left = Panel2.Left + Panel2.Width + 2
            Frame1.Width = 960
            Frame2.Width = 960
            Frame3.Width = 960
            Frame4.Width = 960
        End If
    End Sub
    ''' <summary>
    ''' Checking expands Panel1 to show the second free product and widens the frames to 1220.
    ''' Unchecking collapses Panel1, hides the second product and returns the frames to 1120, the
    ''' width used while only CheckBox1 is on.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox2.CheckedChanged
        On Error Resume Next
        Dim ptTextPos As New System.Drawing.Point
        If CheckBox2.Checked = True Then
            Panel1.Size = New System.Drawing.Size(198, 168)
            Product2Free.Text = ""
            Txtqty2.Text = ""
            Product2Free.Visible = True
            Txtqty2.Visible = True
            ' Panel1 is placed after Panel2, and Panel3 follows Panel1.
            Panel1.Left = Panel2.Left + Panel2.Width + 2
            Panel3.Left = Panel1.Left + Panel2.Width + 2
            Product2Free.Focus()
            Frame1.Width = 1220
            Frame2.Width = 1220
            Frame3.Width = 1220
            Frame4.Width = 1220
        Else
            ' Panel1 keeps its position; only its size shrinks, and Panel3 is pulled back beside
            ' it.
            Panel1.Size = New System.Drawing.Size(113, 25)
            Product2Free.Text = ""
            Txtqty2.Text = ""
            Product2Free.Visible = False
            Txtqty2.Visible = False
            Panel3.Left = Panel1.Left + Panel1.Width + 2
            Frame1.Width = 1120
            Frame2.Width = 1120
            Frame3.Width = 1120
            Frame4.Width = 1120
        End If
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub CheckBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Copies List1's selected index to the ten other lists, so one row is highlighted across every
    ''' column. With nothing selected, row 0 is selected everywhere. An index that is out of range
    ''' in one list raises an error; Resume Next skips it, and the remaining lists still update.
    ''' </summary>
    Private Sub List1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Click
        On Error Resume Next
        If List1.SelectedIndex <> -1 Then
            List1.SetSelected(List1.SelectedIndex, True)
            List6.SetSelected(List1.SelectedIndex, True)
            List2.SetSelected(List1.SelectedIndex, True)
            List3.SetSelected(List1.SelectedIndex, True)
            List4.SetSelected(List1.SelectedIndex, True)
            List5.SetSelected(List1.SelectedIndex, True)
            ListBox1.SetSelected(List1.SelectedIndex, True)
            Lstproduct1free.SetSelected(List1.SelectedIndex, True)
            Lstqty1.SetSelected(List1.SelectedIndex, True)
            Lstproduct2free.SetSelected(List1.SelectedIndex, True)
            Lstqty2.SetSelected(List1.SelectedIndex, True)
        Else
                List1.SetSelected(0, True)
                List6.SetSelected(0, True)
                List2.SetSelected(0, True)
                List3.SetSelected(0, True)
                List4.SetSelected(0, True)
                List5.SetSelected(0, True)
            ListBox1.SetSelected(0, True)
            Lstproduct1free.SetSelected(0, True)
            Lstqty1.SetSelected(0, True)
            Lstproduct2free.SetSelected(0, True)
            Lstqty2.SetSelected(0, True)
        End If
    End Sub
    ''' <summary>
    ''' The tooltip shows the date in long form as the user types.
    ''' </summary>
    Private Sub txtfdate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfdate.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(txtfdate, VB.Format(txtfdate.Text, "long date"))
    End Sub
    Private Sub txtfdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfdate.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtfdate)
        txtfdate.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Selects all text on GotFocus as well as through TextSelect in Enter.
    ''' </summary>
    Private Sub txtfdate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfdate.GotFocus
        On Error Resume Next
        txtfdate.SelectAll()
    End Sub
    Private Sub txtfdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtfdate.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtfdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtfdate.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txtfdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtfdate.Leave
        On Error Resume Next
        txtfdate.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Converts the masked input to a date string first. Text that is not a date blocks leaving
    ''' unless the mask is blank, so an empty date is allowed. A real date is checked with
    ''' pms.DateCheck and then rewritten in pms.DateFormat's form.
    ''' </summary>
    Private Sub txtfdate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtfdate.Validating
        On Error Resume Next
        Dim Datechk As Boolean
        Dim Blankdate As Boolean
        ' Runs before IsDate so that IsDate tests the converted text, not the raw mask characters.
        txtfdate.Text = PmsUtl.Sk_MaskDateConversion(txtfdate.Text)
        If Not IsDate(txtfdate.Text) Then
            Blankdate = DateFormatDll.Module1.IsMaskDateBlank(txtfdate)
            If Not Blankdate Then
                eventArgs.Cancel = True
                txtfdate.Focus()
            End If
        Else
            Datechk = CBool(pms.DateCheck(txtfdate))
            If Datechk = 1 Then
                eventArgs.Cancel = True
            End If
            ' The reformat runs whether or not validation was cancelled.
            txtfdate.Text = pms.DateFormat(txtfdate)
        End If
    End Sub
    ''' <summary>
    ''' The to-date box gets the same select-on-enter and lime highlight as the from-date box.
    ''' </summary>
    Private Sub txttdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttdate.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txttdate)
        txttdate.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txttdate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttdate.GotFocus
        On Error Resume Next
        txttdate.SelectAll()
    End Sub

End Class
