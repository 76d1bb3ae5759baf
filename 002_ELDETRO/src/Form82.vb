' Edits one inventory record for a party and a month: a number in Text1, a month in Text3, a party
' in Combo1 with its city in Text9, and product lines with running totals. Party and product
' combos show "name  code" text. The code after the last space is looked up with Seek on the
' shared mytable3 and mytable8 tables. Product lines are built in the editor fields and added by
' Command3 to six list boxes whose rows must stay aligned by index. Sale and transfer invoice
' numbers are collected in List7 and List8, and Text10_Enter sums their quantities for the current
' product into Text11. Saving, deleting and reloading go through InventoryAdd with the codes 2081,
' 2082 or 2083 and through InventoryRead, InventoryClear and InventoryLoad; Menu82 holds the same
' codes to switch some checks on.
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class Form82
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to this computer's name in Form82_Load and cleared in Form82_FormClosing. It is passed
    ''' to every inventory-number reservation check and appears in the "Reserved By" warning.
    ''' </summary>
    Dim P_Cl As String = String.Empty
    Dim dorlelioFrmOtherInfoinventory As New JK_FrmSaleOtherInfo
    ''' <summary>
    ''' Shows the selected party's city. The party code is the number after the last space in the
    ''' combo text. For "ABC  42" the last space is at position 5, so pp = 6, Mid gives "42" and Val
    ''' gives 42, which is sought on the party1 index. A null city blanks Text9; a code with no
    ''' match leaves Text9 as it was.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        On Error GoTo err_combo1

        Dim temp1 As Integer
        Dim pp As Integer

        Dim Str1 As String = String.Empty
        ' DAO Seek searches the table's current index, so the index has to be set before Seek is
        ' called.
        mytable3.Index = "party1"

        Str1 = Combo1.Text
        ' An empty combo has no code to parse, so nothing is looked up.
        If Str1 = "" Then Exit Sub
        pp = InStrRev(Str1, " ") + 1
        temp1 = Val(Mid(Combo1.Text, pp))
        mytable3.Seek("=", (temp1))
        If Not mytable3.NoMatch Then
            If Not IsDBNull(mytable3.Fields("city").Value) Then
                Text9.Text = mytable3.Fields("city").Value
            Else
                Text9.Text = ""
            End If
        End If
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing

        Exit Sub
' Every runtime error in this handler jumps here and ends it silently, leaving Text9 unchanged.
err_combo1:

    End Sub
    ''' <summary>
    ''' Fills Combo1 with account-type-1 parties when the combo gets focus, opens its drop-down and
    ''' preselects the first entry if nothing is chosen.
    ''' </summary>
    Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
        On Error GoTo errhand
        Dim dd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim i As Integer
        Dim nn As Integer = 0
        Dim mj As String
        Dim Str2 As String = String.Empty
        nn = 0
        ' The count query returns a single row whose field pp holds the number of matching
        ' parties.
        mj = "select count (*) as pp from party where accounttype = 1"
        dd = Db.OpenRecordset(mj)
        nn = dd.Fields("pp").Value
        Str2 = "select party.*  from party where accounttype = 1"
        dd = Db.OpenRecordset(Str2)

        ' The list is rebuilt only when its item count differs from that number, so focusing the
        ' combo again does not re-read the whole table.
        If Combo1.Items.Count = nn Then
        Else
            If dd.RecordCount > 0 Then dd.MoveFirst()

            Combo1.Items.Clear()
            Do While dd.EOF <> True
                ' Each item is the name, two spaces, then the code passed through Val, so "007" is
                ' shown as 7. Every handler that parses the code depends on it being the text
                ' after the last space.
                Combo1.Items.Add((dd.Fields("pname").Value & "  " & Val(dd.Fields("pcode").Value.ToString.Trim)).ToString)
                dd.MoveNext()
            Loop
        End If

        ELDETRO.DropCombo(Combo1)
        ' If the list is empty, setting SelectedIndex to 0 raises an error, and the handler jumps
        ' to errhand.
        If Combo1.Text.Trim = "" Then Combo1.SelectedIndex = 0
        dd = Nothing
        i = Nothing
        nn = Nothing
        mj = Nothing
        Str2 = Nothing
        Exit Sub
errhand:

    End Sub
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' When Combo1 loses focus in mode 2081, warns if this party already has an inventory dated in
    ''' the month entered in Text3. The warning only moves focus to Text3; it does not stop the user
    ''' from leaving.
    ''' </summary>
    Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
        On Error GoTo err_com1
        Dim dd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim monthno As String = String.Empty
        Dim temp1 As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        Dim xstr As String
        If Menu82 = 2081 Then
            Str1 = Combo1.Text
            pp = InStrRev(Str1, " ") + 1
            temp1 = Val(Mid(Str1, pp))
            ' Month returns the month number of the parsed Text3 date. Because it is concatenated
            ' into the SQL below, it must be numeric.
            monthno = Month(CDate(Text3.Text))

            ' The party code and the month number go into the query as plain numbers, so neither
            ' is quoted.
            xstr = "select inventory.* from inventory" & " where pcode = " & temp1.ToString.Trim & " and month(dateofinventory) = " & monthno.Trim
            dd = Db.OpenRecordset(xstr)
            If dd.RecordCount > 0 Then MsgBox("Duplicate for Same Month Not Allowed") : Text3.Focus()
        End If
        dd = Nothing
        monthno = Nothing
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing
        xstr = Nothing
        Exit Sub
err_com1:

    End Sub
    ''' <summary>
    ''' Rejects a party code that is not in the party table. It also rejects a party that already
    ''' has an inventory in the same month and year as Text3, unless that inventory is the one whose
    ''' number is in Text1.
    ''' </summary>
    Private Sub Combo1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
        On Error GoTo err_com
        Dim dd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim flg As Integer
        Dim temp1 As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        Dim temp2 As Integer
        Dim qq As Integer
        Dim Str2 As String = String.Empty
        Dim t3Str As String = String.Empty
        mytable3.Index = "party1"
        ' The check runs only once an inventory number has been entered. Until then, any party
        ' text passes validation.
        If Text1.Text.Trim.Length > 0 Then
            Str1 = Combo1.Text
            If Str1 = "" Then Exit Sub
            pp = InStrRev(Str1, " ") + 1
            temp1 = Val(Mid(Str1, pp))
            mytable3.Seek("=", (temp1))
            If mytable3.NoMatch = True Then
                MsgBox("Invalid Entry")
                ' Cancel keeps focus on Combo1 until a known party code is entered.
                eventArgs.Cancel = True
            Else
                Str2 = Combo1.Text
                qq = InStrRev(Str2, " ") + 1
                temp2 = Val(Mid(Str2, qq))
                ' Reads every inventory of the party. The same-month test is done row by row below
                ' instead of in the SQL.
                t3Str = "select inventory.* from inventory" & " where pcode = " & Val(temp1)
                dd = Db.OpenRecordset(t3Str)
                If dd.RecordCount > 0 Then
                    dd.MoveFirst()
                    Do While dd.EOF = False
                        ' Both dates are formatted to month and year text and compared. A matching
                        ' row raises flg; if that row also carries the number in Text1, it is the
                        ' record being edited and flg is cleared.
                        If Format(CDate(Text3.Text), "MM/YYYY") = Format(dd.Fields("dateofinventory").Value, "MM/YYYY") Then
                            flg = 1
                            If Val(Text1.Text) = dd.Fields("inventoryno").Value Then
                                flg = 0
                            End If
                        End If
                        dd.MoveNext()
                    Loop
                    ' flg keeps the value set by the last matching row. When it is 1, the field
                    ' stays invalid.
                    If flg = 1 Then
                        MsgBox("Duplicate Inventory For This Party Not Allowed ")
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        flg = Nothing
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing
        temp2 = Nothing
        qq = Nothing
        Str2 = Nothing
        t3Str = Nothing
        dd = Nothing
        Exit Sub
err_com:

    End Sub
    ''' <summary>
    ''' In modes 2082 and 2083, choosing in Combo2 clears the form and reads the record again
    ''' through the shared Inventory routines.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If Menu82 = 2082 Or Menu82 = 2083 Then
            InventoryClear(Me)
            InventoryRead(Me)
        End If
    End Sub
    ''' <summary>
    ''' In mode 2083, Enter jumps straight to Command1; in other modes, Enter is passed to KeyF. All
    ''' other keys pass through unchanged.
    ''' </summary>
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            If Menu82 = 2083 Then
                Command1.Focus()
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies one rate of the chosen product into Text5. Combo4 selects the rate column. For
    ''' example, "TradeRate" reads the traderate field and "MRP" reads the mrp field. Any other
    ''' Combo4 text leaves Text5 unchanged.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        On Error GoTo err_raea
        Dim pp As Integer
        Dim ww As Integer
        Dim ll As String = String.Empty
        ' Seek searches the product1 index, so the code parsed from the combo must be the value
        ' that index is keyed on.
        mytable8.Index = "product1"
        ll = Combo3.Text
        If ll = "" Then Exit Sub
        ww = InStrRev(ll, " ") + 1
        pp = Val(Mid(ll, ww))
        mytable8.Seek("=", (pp))
        If Not mytable8.NoMatch Then
            If Combo4.Text = "PurchaseRate" Then
                ' DecimalUpto24Num is applied to every column read here before the value is put
                ' into Text5 as text.
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("purchaserate").Value))
            ElseIf Combo4.Text = "TradeRate" Then
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("traderate").Value))
            ElseIf Combo4.Text = "SaleRate" Then
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("salerate").Value))
            ElseIf Combo4.Text = "MSRRate" Then
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("msrrate").Value))
            ElseIf Combo4.Text = "InstRate" Then
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("instrate").Value))
            ElseIf Combo4.Text = "MRP" Then
                Text5.Text = CStr(DecimalUpto24Num(mytable8.Fields("mrp").Value))
            End If

        End If
        ww = Nothing
        pp = Nothing
        ll = Nothing
        Exit Sub
err_raea:

    End Sub
    ''' <summary>
    ''' Fills Combo3 from the shared product table mytable8 when its item count differs from the
    ''' table's record count. It then opens the drop-down and picks the first product if none is
    ''' chosen.
    ''' </summary>
    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error GoTo errhand

        If Combo3.Items.Count = mytable8.RecordCount Then
        Else
            ' The fill loop leaves mytable8 positioned at EOF. The Seek calls in other handlers
            ' reposition it, so nothing here restores the cursor.
            If mytable8.RecordCount > 0 Then mytable8.MoveFirst()
            Combo3.Items.Clear()
            Do While mytable8.EOF <> True
                ' Items are the product name, two spaces and the pno1 code.
                ' Combo3_SelectedIndexChanged and Combo3_Validating read back the text after the
                ' last space.
                Combo3.Items.Add(CStr(mytable8.Fields("pname").Value & "  " & mytable8.Fields("pno1").Value.ToString.Trim))
                mytable8.MoveNext()
            Loop
        End If
        Combo3.DroppedDown = True
        If Combo3.Text.Trim = "" Then Combo3.SelectedIndex = 0
        Exit Sub
errhand:

    End Sub
    ''' <summary>
    ''' Enter on an empty product box goes to Command1 when at least one line has been added, so the
    ''' user can finish the record. Otherwise Enter is sent on as Tab to move to the next field.
    ''' </summary>
    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Dim i As String = String.Empty
        If KeyAscii = 13 Then
            i = Combo3.Text
            If i = "" And List1.Items.Count <> 0 Then
                Command1.Focus()
            Else
                ' SendKeys queues a Tab keystroke, which moves focus along the form's tab order.
                System.Windows.Forms.SendKeys.Send("{tab}")
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        i = Nothing
    End Sub
    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        On Error Resume Next
        Dim dummy As Integer

        ' ProductShowPno1PNameFind is run for Combo3 and its return value is discarded.
        dummy = ProductShowPno1PNameFind(Combo3)
        dummy = 0
    End Sub
    ''' <summary>
    ''' Checks that the code at the end of the product text exists on product1. A blank box passes,
    ''' so the user can leave Combo3 empty when no more lines are needed.
    ''' </summary>
    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error GoTo err_vali
        Dim ptemp As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        Dim ftemp As Integer
        Dim aStr1 As String = String.Empty
        ' ProductShowPno1PNameFind runs on Combo3 first, and the text is parsed only after it
        ' returns.
        ftemp = ProductShowPno1PNameFind(Combo3)
        mytable8.Index = "product1"
        Str1 = Combo3.Text
        If Str1 = "" Then
        Else
            pp = InStrRev(Str1, " ") + 1
            ptemp = Val(Mid(Str1, pp))
            mytable8.Seek("=", (ptemp))
            If mytable8.NoMatch = True Then
                MsgBox("Product Not Found")
                ' Cancel keeps focus in Combo3 until a known product is given.
                eventArgs.Cancel = True
            End If
        End If
        ptemp = Nothing
        pp = Nothing
        Str1 = Nothing
        ftemp = Nothing
        aStr1 = Nothing
        Exit Sub
err_vali:

    End Sub
    ''' <summary>
    ''' Opens Combo4's list on focus and picks the first rate type when the box is blank.
    ''' </summary>
    Private Sub Combo4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.Enter
        On Error Resume Next

        ELDETRO.DropCombo(Combo4)
        If Combo4.Text.Trim = "" Then Combo4.SelectedIndex = 0
    End Sub
    Private Sub Combo4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts Combo4 only when its text equals one of its items exactly. Typed text that matches
    ''' no item cancels validation, which keeps the rate-column choice in
    ''' Combo3_SelectedIndexChanged meaningful.
    ''' </summary>
    Private Sub Combo4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo4.Validating
        On Error Resume Next
        Dim Temp As Integer
        Dim icnt As Integer
        icnt = 0

        For Temp = 0 To Combo4.Items.Count - 1
            If Combo4.Text = VB6.GetItemString(Combo4, Temp) Then
                icnt = 1
                Exit For
            End If
        Next Temp

        If icnt = 0 Then eventArgs.Cancel = True
        Temp = Nothing
        icnt = Nothing
    End Sub
    ''' <summary>
    ''' Lists the sale invoice numbers of the chosen party in Combo5. It requires an inventory date
    ''' and a party first; if either is missing, it warns, moves focus there and exits.
    ''' </summary>
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error GoTo err_13_enter
        Dim tempstr As String = String.Empty
        Dim temp2 As String = String.Empty
        Dim temp1 As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        Dim myqry As String = String.Empty
        Dim dbRec1 As Microsoft.Office.Interop.Access.Dao.Recordset

        If DateFormatDll.IsMaskDateBlankExp(Text3) = True Then MsgBox("Please Enter the Inventory Date") : Text3.Focus() : Exit Sub

        If Combo1.Text.Trim.Length > 0 Then
            Str1 = Combo1.Text
            If Str1 = "" Then Exit Sub

            pp = InStrRev(Str1, " ") + 1
            temp1 = Val(Mid(Str1, pp))
            temp2 = Format(CDate(Text3.Text), "MM/yyyy")
            tempstr = Text12.Text.Trim
            ' The sale query filters on the party code only. The month in temp2 is formatted but
            ' does not reach the SQL.
            myqry = "select sale.invno from sale" & " where pcode=" & Val(temp1)

            dbRec1 = Db.OpenRecordset(myqry)
            ' The list is cleared before filling, so invoices of a previously chosen party do not
            ' stay listed.
            Combo5.Items.Clear()
            If dbRec1.RecordCount > 0 Then dbRec1.MoveFirst()
            Do While dbRec1.EOF = False
                Combo5.Items.Add(dbRec1.Fields("invno").Value.ToString.Trim)
                dbRec1.MoveNext()
            Loop
        Else
            MsgBox("Please Select The Party Name") : Combo1.Focus() : Exit Sub
        End If
        dbRec1 = Nothing
        myqry = Nothing
        tempstr = Nothing
        temp2 = Nothing
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing

        Exit Sub
err_13_enter:

    End Sub
    ''' <summary>
    ''' Enter on an empty Combo5 moves on to Text13. Otherwise Enter appends the typed or chosen
    ''' invoice to List7. Repeats are not checked, so an invoice entered twice is summed twice in
    ''' Text10_Enter.
    ''' </summary>
    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Dim i As String = String.Empty
        i = Combo5.Text
        If KeyAscii = 13 And i = "" Then
            Text13.Focus()

        ElseIf KeyAscii = 13 Then
            List7.Items.Add(Combo5.Text)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        i = Nothing
    End Sub
    ''' <summary>
    ''' Lists the transfer-out invoice numbers of the chosen party in Combo6, in invno order. Like
    ''' Combo5_Enter, it needs an inventory date and a party first.
    ''' </summary>
    Private Sub Combo6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.Enter
        On Error GoTo err_14_enter
        Dim dddd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim i As Integer
        Dim tempstr As String = String.Empty
        Dim temp3 As String = String.Empty
        Dim temp1 As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        Dim myqry As String = String.Empty

        If DateFormatDll.IsMaskDateBlankExp(Text3) = True Then MsgBox("Please Enter the Inventory Date") : Text3.Focus() : Exit Sub

        If Combo1.Text.Trim.Length > 0 Then
            Str1 = Combo1.Text
            If Str1 = "" Then Exit Sub

            pp = InStrRev(Str1, " ") + 1
            temp1 = Val(Mid(Str1, pp))
            ' temp3 is the Text3 date formatted as MM/yyyy; the query below slices it by position.
            temp3 = Format(CDate(Text3.Text), "MM/yyyy")
            i = Val(Text13.Text)
            ' Mid(temp3,1,2) takes the month and Mid(temp3,4,4) the year, so MM/yyyy text becomes
            ' the Access literal #MM-yyyy#. Both bounds of BETWEEN are built from that same text.
            ' The party code is appended as an unquoted number.
            myqry = "select transferout.invno from transferout" & " where (invdate between #" & Mid(temp3, 1, 2) & "-" & Mid(temp3, 4, 4) & "# and #" & Mid(temp3, 1, 2) & "-" & Mid(temp3, 4, 4) & "#) and pcode=" & (temp1.ToString.Trim) & " order by invno"

            dddd = Db.OpenRecordset(myqry)

            Combo6.Items.Clear()
            If dddd.RecordCount > 0 Then dddd.MoveFirst()
            Do While dddd.EOF <> True
                Combo6.Items.Add(dddd.Fields("invno").Value.ToString.Trim)
                dddd.MoveNext()
            Loop
            Combo6.Focus()
        Else
            MsgBox("Please Select The Party Name") : Combo1.Focus() : Exit Sub
        End If
        dddd = Nothing
        i = Nothing
        tempstr = Nothing
        temp3 = Nothing
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing
        myqry = Nothing
        Exit Sub
err_14_enter:

    End Sub
    ''' <summary>
    ''' Enter on an empty Combo6 moves to Combo3. Otherwise the value is passed through Val and
    ''' added to List8. For example, "0012" is stored as "12", which Text10_Enter later puts
    ''' unquoted into SQL.
    ''' </summary>
    Private Sub Combo6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Dim i As String = String.Empty
        i = Combo6.Text

        If KeyAscii = 13 And i = "" Then
            Combo3.Focus()
        ElseIf KeyAscii = 13 Then
            List8.Items.Add(Val(Combo6.Text).ToString())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        i = Nothing
    End Sub
    ''' <summary>
    ''' Saves the record after InventoryCheck passes and the user confirms. The caption chooses the
    ''' mode: "&amp;Accept" saves with code 2081 and then calls InventoryLoad; any other caption
    ''' saves with 2082 and then reloads the same number.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        On Error GoTo err_comm1
        Dim kk As String = String.Empty
        Dim resp As MsgBoxResult
        Dim Clmn As String = String.Empty
        Dim Msg As String = String.Empty
        Dim ptytprorstype As MsgBoxStyle
        Dim temp As Integer

        temp = InventoryCheck(Me)
        ' InventoryCheck returning 0 stops the save before the user is prompted.
        If temp = 0 Then Exit Sub
        ptytprorstype = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        Clmn = Command1.Text.Trim
        ' Mid from position 2 drops the first character of the caption, so "&Accept" is shown as
        ' "Accept". Chr(13) puts the question on a new line.
        Msg = Space(4) & Mid(Clmn, 2, Len(Clmn)) & " !!! " & Chr(13) & "Are You Sure ?"

        resp = MsgBox(Msg, ptytprorstype)
        If resp = MsgBoxResult.Yes Then
            kk = Text1.Text
            ' The user log gets the form title and the inventory number before InventoryAdd runs.
            PmsUtl.WriteUserlog(Me.Text, kk)
            If Command1.Text = "&Accept" Then
                InventoryAdd(Me, 2081)
            Else
                InventoryAdd(Me, 2082)
            End If

            If Command1.Text = "&Accept" Then
                InventoryLoad(Me)
            Else
                ' The number is written back and Text1_TextChanged is called directly, so the
                ' saved record is read again and shown.
                Text1.Text = kk
                Text1_TextChanged(Text1, New System.EventArgs())
                Text1.Focus()
            End If
        End If
        kk = Nothing
        resp = Nothing
        Clmn = Nothing
        Msg = Nothing
        ptytprorstype = Nothing
        temp = Nothing

        Exit Sub
err_comm1:

    End Sub
    ''' <summary>
    ''' Closes the form after OK. Before closing, automatic validation is turned off so that a field
    ''' whose Validating handler cancels cannot block the close.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim ress As MsgBoxResult
        Dim Msg As String = String.Empty
        Dim Clmn As String = String.Empty
        Dim ptytprorstype As MsgBoxStyle

        ptytprorstype = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        Clmn = Command2.Text.Trim
        Msg = Space(4) & Mid(Clmn, 2, Len(Clmn)) & " !!! " & Chr(13) & "Close This Window."

        ress = MsgBox(Msg, ptytprorstype)
        If ress = MsgBoxResult.Ok Then
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        ress = Nothing
        Msg = Nothing
        Clmn = Nothing
        ptytprorstype = Nothing
    End Sub
    ''' <summary>
    ''' Adds the line in the editor fields to the six parallel lists and updates the totals.
    ''' InvenCal runs first so derived fields are current. Then the product, Text10, Text4 and Text5
    ''' are checked in that order, and the first failure focuses its field and adds nothing.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error GoTo err_com3

        InvenCal(Me)
        If Combo3.Text = "" Then
            MsgBox("Please Select Product")
            Combo3.Focus()
            Exit Sub
        ElseIf CDbl(Text10.Text) = 0 Then
            MsgBox("Please Check Qty")
            Text10.Focus()
            Exit Sub
        ElseIf Val(Text4.Text) = 0 Then
            MsgBox("Please Check Qty.")
            Text4.Focus()
            Exit Sub
        ElseIf Val(Text5.Text) = 0 Then
            MsgBox("Please Check Value")
            Text5.Focus()
            Exit Sub
        Else
            ' Row i of List1 to List6 together form one line: product, quantity Text4, rate Text5,
            ' amount Text2, Text10 and Text11. Every add and remove must touch all six lists at
            ' the same index.
            List1.Items.Add(Combo3.Text)
            List2.Items.Add(Val(Text4.Text).ToString)
            List5.Items.Add(Val(Text10.Text).ToString)
            List6.Items.Add(Val(Text11.Text).ToString)
            List3.Items.Add((DecimalUpto24(Text5)))
            List4.Items.Add(Format(Val(Text2.Text), "########0.00"))
            ' Running totals: Text6 counts lines, Text7 sums quantities and Text8 sums amounts to
            ' two decimals. For example, a line with quantity 5 and amount 250 adds 1, 5 and
            ' 250.00.
            Text6.Text = (Val(Text6.Text) + 1).ToString
            Text7.Text = (Val(Text7.Text) + Val(Text4.Text)).ToString
            Text8.Text = Format(Val(Text8.Text) + Val(Text2.Text), "########0.00")
            ' The editor fields are reset to 0 and focus returns to Combo3, ready for the next
            ' product.
            Combo3.Text = ""
            Text4.Text = "0"
            Text5.Text = "0"
            Text2.Text = "0"
            Text10.Text = "0"
            Text11.Text = "0"
            Combo3.Focus()
        End If
        Exit Sub
err_com3:

    End Sub
    ''' <summary>
    ''' Works like Command1_Click, but keyed on the caption "Accept &amp;Print": that caption saves
    ''' with 2081 and calls InventoryLoad, and any other caption saves with 2082 and reloads the
    ''' record.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

        On Error GoTo err_comm4
        Dim kk As String = String.Empty
        Dim resp As MsgBoxResult
        Dim Clmn As String = String.Empty
        Dim Msg As String = String.Empty
        Dim ptytprorstype As MsgBoxStyle
        Dim temp As Integer
        temp = InventoryCheck(Me)
        If temp = 0 Then Exit Sub
        ptytprorstype = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        Clmn = Command4.Text.Trim
        ' Mid from position 1 keeps the whole caption, so "Accept &Print" appears in the prompt
        ' with its ampersand.
        Msg = Space(4) & Mid(Clmn, 1, Len(Clmn)) & " !!! " & Chr(13) & " Are You Sure ?"

        resp = MsgBox(Msg, ptytprorstype)
        If resp = MsgBoxResult.Yes Then
            kk = Text1.Text
            PmsUtl.WriteUserlog(Me.Text, kk)

            If Command4.Text = "Accept &Print" Then
                InventoryAdd(Me, 2081)
            Else
                InventoryAdd(Me, 2082)
            End If

            If Command4.Text = "Accept &Print" Then
                InventoryLoad(Me)
            Else
                Text1.Text = kk
                Text1_TextChanged(Text1, New System.EventArgs())
                Text1.Focus()
            End If
        End If
        kk = Nothing
        resp = Nothing
        Clmn = Nothing
        Msg = Nothing
        ptytprorstype = Nothing
        temp = Nothing

        Exit Sub
err_comm4:
    End Sub
    ''' <summary>
    ''' Records the computer name for the reservation checks and calls asResizeForm on the form.
    ''' </summary>
    Private Sub Form82_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        P_Cl = My.Computer.Name.ToString
        ' With validation off for Command2, clicking the close button does not first raise
        ' Validating on the field being left.
        Command2.CausesValidation = False
        asResizeForm(Me)

    End Sub
    ''' <summary>
    ''' Moves the selected line back into the editor fields so it can be changed. The line's values
    ''' are taken out of the totals and the row is removed from all six lists.
    ''' </summary>
    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        Dim pp As Integer
        On Error GoTo err_List1

        ' With no row selected, pp is -1 and List1.Text is empty, so nothing happens.
        pp = List1.SelectedIndex
        If List1.Text.Trim.Length > 0 Then
            List1.SelectedIndex = pp
            List2.SelectedIndex = pp
            List3.SelectedIndex = pp
            List4.SelectedIndex = pp
            List5.SelectedIndex = pp
            List6.SelectedIndex = pp

            Combo3.Text = List1.Text
            Text4.Text = List2.Text
            Text5.Text = List3.Text
            Text2.Text = List4.Text
            Text10.Text = List5.Text
            Text11.Text = List6.Text
            ' Totals are reduced by the same amounts Command3 added, but Text8 is written without
            ' the two-decimal format Command3 uses.
            Text6.Text = Val(Text6.Text) - 1
            Text7.Text = Val(Text7.Text) - Val(Text4.Text)
            Text8.Text = Val(Text8.Text) - Val(Text2.Text)

            ' Each list is removed at the same index pp, which keeps the rows of the six lists
            ' aligned.
            List1.Items.RemoveAt(pp)
            List2.Items.RemoveAt(pp)
            List4.Items.RemoveAt(pp)
            List3.Items.RemoveAt(pp)
            List5.Items.RemoveAt(pp)
            List6.Items.RemoveAt(pp)
            Text10.Focus()
        End If
        pp = Nothing
        Exit Sub
err_List1:

    End Sub
    ''' <summary>
    ''' Keeps the other five lists' selections in step with List1 on Up and Down, and sends Ctrl+A
    ''' to Combo3.
    ''' </summary>
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The modifier bits in KeyData sit above the key code. Dividing by &H10000 brings them
        ' down, so Control (&H20000) becomes 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error GoTo err_movedown
        Dim pp As Integer

        ' KeyDown fires before List1 moves its own selection, so pp is the old row and pp + 1 or
        ' pp - 1 is the row it moves to. On the last or first row, the out-of-range index raises
        ' an error and the handler exits.
        If KeyCode = System.Windows.Forms.Keys.Down Then
            pp = List1.SelectedIndex
            List5.SelectedIndex = pp + 1
            List6.SelectedIndex = pp + 1
            List2.SelectedIndex = pp + 1
            List3.SelectedIndex = pp + 1
            List4.SelectedIndex = pp + 1
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            pp = List1.SelectedIndex
            List5.SelectedIndex = pp - 1
            List6.SelectedIndex = pp - 1
            List2.SelectedIndex = pp - 1
            List3.SelectedIndex = pp - 1
            List4.SelectedIndex = pp - 1
        End If
        If Shift = 2 And KeyCode = System.Windows.Forms.Keys.A Then
            Combo3.Focus()
        End If

        pp = Nothing
        Exit Sub
err_movedown:

    End Sub
    ''' <summary>
    ''' Enter does what List1_DoubleClick does: it moves the selected line back into the editor and
    ''' removes it from all six lists. Focus stays on List1.
    ''' </summary>
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim pp As Integer
        On Error GoTo err_List1

        If KeyAscii = 13 Then
            pp = List1.SelectedIndex
            If List1.Text.Trim.Length > 0 Then
                List1.SelectedIndex = pp
                List2.SelectedIndex = pp
                List3.SelectedIndex = pp
                List4.SelectedIndex = pp
                List5.SelectedIndex = pp
                List6.SelectedIndex = pp
                Combo3.Text = List1.Text
                Text4.Text = List2.Text
                Text5.Text = List3.Text
                Text2.Text = List4.Text
                Text10.Text = List5.Text
                Text11.Text = List6.Text
                Text6.Text = Val(Text6.Text) - 1
                Text7.Text = Val(Text7.Text) - Val(Text4.Text)
                Text8.Text = Val(Text8.Text) - Val(Text2.Text)
                List1.Items.RemoveAt(pp)
                List2.Items.RemoveAt(pp)
                List3.Items.RemoveAt(pp)
                List4.Items.RemoveAt(pp)
                List5.Items.RemoveAt(pp)
                List6.Items.RemoveAt(pp)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        pp = Nothing
        Exit Sub
err_List1:

    End Sub
    ''' <summary>
    ''' Puts the double-clicked sale invoice back into Combo5 and removes it from List7, so it is no
    ''' longer counted in Text10_Enter.
    ''' </summary>
    Private Sub List7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List7.DoubleClick
        On Error GoTo err_List7
        Dim pp As Integer

        pp = List7.SelectedIndex
        If List7.Text.Trim.Length > 0 Then
            List7.SelectedIndex = pp
            Combo5.Text = List7.Text
            List7.Items.RemoveAt(pp)
        End If
        pp = Nothing
        Exit Sub
err_List7:

    End Sub
    ''' <summary>
    ''' Puts the double-clicked transfer invoice back into Combo6 and removes it from List8.
    ''' </summary>
    Private Sub List8_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List8.DoubleClick
        On Error GoTo err_list8
        Dim pp As Integer

        pp = List8.SelectedIndex
        If List8.Text.Trim.Length > 0 Then
            List8.SelectedIndex = pp
            Combo6.Text = List8.Text
            List8.Items.RemoveAt(pp)
        End If
        pp = Nothing
        Exit Sub
err_list8:

    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        TextSelect(Text1)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts the inventory number only if this computer may use it and it can be stored through
    ''' SK_SavemultiStrSnoDAO. If Check5 is ticked, the record is then reloaded and Check5 is
    ''' cleared. Non-numeric text is rejected last.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error GoTo err_valid

        ' The reservation check gets this computer's name, and a refusal keeps focus in Text1.
        If Not Sk_MultiIntNoCreatableDAO(Text1, "inventoryno", "", "inventory", Db, P_Cl) Then
            MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            Exit Sub
        End If

        Dim retval As Object
        ' The result is held as Object and compared with False, so any value that compares equal
        ' to False cancels validation.
        retval = SK_SavemultiStrSnoDAO(Text1, "inventoryno", "inventory", Db)
        If retval = False Then
            eventArgs.Cancel = True
            Exit Sub
        Else
            If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then
                InventoryClear(Me)
                InventoryRead(Me)
                Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        ' The index is set so that later Seek calls on mytable82 use inventory1.
        mytable82.Index = "inventory1"
        If IsNumeric(Text1.Text) = False Then
            eventArgs.Cancel = True
        End If

        Exit Sub
err_valid:

    End Sub
    ''' <summary>
    ''' Totals quantity plus free quantity of the current product over the sale invoices in List7
    ''' and the transfer invoices in List8, and puts the sum in Text11. Example: two sale invoices
    ''' summing 10 and 4 and one transfer summing 3 give 17.
    ''' </summary>
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error GoTo err_raea
        Dim tmpDatqry1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim dbsaledetailRec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim myqty As Double
        Dim i As Integer
        Dim j As Integer
        Dim pp As Integer
        Dim ww As Integer
        Dim ll As String = String.Empty
        Dim mytablerec1 As String = String.Empty
        Dim mytablerec11 As String = String.Empty
        Dim txninv As String
        TextSelect(Text10)
        j = List7.Items.Count
        txninv = String.Empty
        ll = Combo3.Text
        ' Without a product there is no pno1 code to filter on, so Text11 is left unchanged.
        If ll = "" Then Exit Sub
        ww = InStrRev(ll, " ") + 1
        pp = Val(Mid(ll, ww))
        i = 0
        myqty = 0
        If i < j Then
            Do While i < j
                ' Each invoice is read by selecting its row, so List7's selection ends on the last
                ' row.
                List7.SelectedIndex = i
                txninv = List7.Text
                ' Sale invoice numbers are quoted as text with embedded quotes doubled. For
                ' example, O'1 becomes 'O''1'.
                mytablerec1 = "select sum(quantity+freequantity) as mytempaa from saledetail where invno='" & txninv.Trim.Replace("'", "''") & "' and pno1=" & pp.ToString.Trim
                tmpDatqry1 = Db.OpenRecordset(mytablerec1)
                ' A sum over no rows is null. Its ToString is empty and Val gives 0, so that
                ' invoice adds nothing.
                If Val(tmpDatqry1.Fields("mytempAA").Value.ToString) > 0 Then myqty = myqty + Val(tmpDatqry1.Fields("mytempAA").Value.ToString)
                i = i + 1
            Loop
        End If
        j = List8.Items.Count
        i = 0
        If i < j Then
            Do While i < j
                List8.SelectedIndex = i
                txninv = Val(List8.Text).ToString
                ' Transfer invoice numbers were stored through Val, so they are put into the SQL
                ' unquoted, as numbers.
                mytablerec11 = "select sum(quantity+freequantity) as mytempaa from transferoutdetail where invno=" & (txninv.Trim) & " and pno1=" & Val(pp)
                dbsaledetailRec = Db.OpenRecordset(mytablerec11)
                If dbsaledetailRec.Fields("mytempAA").Value > 0 Then
                    myqty = myqty + dbsaledetailRec.Fields("mytempAA").Value
                End If
                i = i + 1
            Loop
        End If
        ' The total shown here is what Command3_Click later copies into List6.
        Text11.Text = (myqty)
        tmpDatqry1 = Nothing
        dbsaledetailRec = Nothing
        myqty = Nothing
        i = Nothing
        j = Nothing
        pp = Nothing
        ww = Nothing
        ll = Nothing
        mytablerec1 = Nothing
        mytablerec11 = Nothing
        txninv = Nothing
        Exit Sub
err_raea:
    End Sub
    ''' <summary>
    ''' The key goes to KeyF, then KeyChar is replaced with the result of KeyValidate on the code
    ''' captured at entry. The same pattern is used in Text11, Text4 and Text5.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Chr(KeyValidate(KeyAscii))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Recalculates the line through InvenCal whenever Text10 loses focus. Text2 and Text5 do the
    ''' same.
    ''' </summary>
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        InvenCal(Me)

    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Text11)
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Chr(KeyValidate(KeyAscii))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        TextSelect(Text12)
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        InvenCal(Me)
    End Sub
    ''' <summary>
    ''' Blank text is allowed; non-numeric text cancels. Unlike Text4 and Text5, negative amounts
    ''' pass.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        If IsNumeric(Text2.Text) = False Then
            If Text2.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        TextSelect(Text4)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Chr(KeyValidate(KeyAscii))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The amount is rate times quantity. For example, 12.5 × 4 puts 50 into Text2, unformatted.
    ''' </summary>
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text2.Text = Val(Text5.Text) * Val(Text4.Text)
    End Sub
    ''' <summary>
    ''' Blank text is allowed. Non-numeric text or a negative quantity keeps focus in Text4.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If IsNumeric(Text4.Text) = False Then
            If Text4.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        Else
            If Val(Text4.Text) < 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        TextSelect(Text5)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Chr(KeyValidate(KeyAscii))
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        InvenCal(Me)
    End Sub
    ''' <summary>
    ''' Blank text is allowed and non-numeric or negative rates cancel. A valid rate is rewritten
    ''' through DecimalUpto24, the same step Command3 applies before listing it.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        If IsNumeric(Text5.Text) = False Then
            If Text5.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text5.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text5.Text = DecimalUpto24(Text5)
            End If
        End If
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        TextSelect(Text9)
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Public so that Command1_Click and Command4_Click can call it to reload a number after
    ''' saving. Each change of Text1 runs the reservation check and save for the number, then clears
    ''' the form and reads the record for that number.
    ''' </summary>
    Public Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_CheckMultiIntSnoDAO(Text1, Text78, "inventoryno", "", "inventory", Db)
        SK_SavemultiIntSnoDAO(Text1, "inventoryno", "inventory", Db)
        InventoryClear(Me)
        InventoryRead(Me)
    End Sub

    ''' <summary>
    ''' F2 runs SK_PrevMultiIntSnoDAO and then opens a picker of existing inventories that writes
    ''' the chosen number into Text1. Insert puts the current month into Text3 as MM/yyyy.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        ' The second On Error replaces the first, so errors go to err_KeyUp.
        On Error GoTo err_KeyUp
        Dim qry As String = String.Empty

        If e.KeyCode = Keys.F2 Then
            SK_PrevMultiIntSnoDAO(e, Text1, "inventoryno", "", "inventory", Db, Text3.Text, "dateofinventory")
        End If

        Dim aStrHelp As String = String.Empty
        Dim aStrHead As String = String.Empty
        Dim aStrPer As String = String.Empty
        Dim aStrWid As String = String.Empty
        If e.KeyCode = Keys.F2 Then
            ' The header, width and format lists each have five comma-separated entries, one per
            ' selected column, in the SELECT's column order.
            aStrHead = "INVNO,DATE ,AMOUNT,NO. OF ITEMS,CALCULATION ON"
            aStrWid = "2000,2000,2000,2000,2000"
            aStrPer = "1,1,7,7,1"
            ' The comboascdsc parameter chooses ascending or descending order by number and date.
            If GetParameterDataTable("comboascdsc") = True Then
                qry = "SELECT inventory.inventoryno, inventory.dateofinventory, format(inventory.amount,'#########0.00'), inventory.noofitem, inventory.calculationon FROM inventory Order By inventoryno,dateofinventory"
            Else
                qry = "SELECT inventory.inventoryno, inventory.dateofinventory, format(inventory.amount,'#########0.00'), inventory.noofitem, inventory.calculationon FROM inventory Order By inventoryno desc,dateofinventory desc"
            End If
            Sk_MultiColSelectionWindow(Text1, qry, G_Con, Text3, aStrHead, aStrWid, aStrPer, , , , "INVENTORY EXISTING RECORDS", 1, 1, , , , , , , , , 1, False, "MS Sans Serif;10;0;0;0;1")
            ' After a pick, the number is checked again against reservations by this computer's
            ' name, and a refusal returns focus to Text1.
            If Not Sk_MultiIntNoCreatableDAO(Text1, "inventoryno", "", "inventory", Db, P_Cl) Then
                MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            End If
        End If

        ' This call runs for every key released in Text1, after the F2 block.
        SK_PrevMultiIntSnoDAO(e, Text1, "inventoryno", "", "inventory", Db, Text3.Text, "dateofinventory")

        If e.KeyCode = Keys.Insert Then
            ' Text3 is blanked first so that setting the current month is always a change, even
            ' when the text was the same.
            Text3.Text = ""
            Text3.Text = Format(Today, "MM/yyyy")

        End If
        aStrHelp = Nothing
        aStrHead = Nothing
        aStrPer = Nothing
        aStrWid = Nothing
        qry = Nothing

        Exit Sub
err_KeyUp:

    End Sub

    ''' <summary>
    ''' Escape confirms the number when it is not reserved elsewhere and saves it. If Check3 is
    ''' ticked, the record is reloaded. Focus then goes to Combo3 to start entering lines.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error GoTo err_KeyDown

        If e.KeyCode = Keys.Escape Then
            If Not Sk_MultiIntNoCreatableDAO(Text1, "inventoryno", "", "inventory", Db, P_Cl) Then
                MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiIntSnoDAO(Text1, "inventoryno", "inventory", Db) = True Then
                    If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                        InventoryClear(Me)
                        InventoryRead(Me)
                        Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    Combo3.Focus()
                End If
            End If
        End If

        Exit Sub
err_KeyDown:

    End Sub

    ''' <summary>
    ''' Deletes the record with code 2083 after confirmation, then clears the form. The log entry is
    ''' written after the delete with the number captured beforehand, because InventoryClear runs
    ''' first.
    ''' </summary>
    Private Sub btndelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btndelete.Click
        On Error GoTo err_Com
        Dim kk As String = String.Empty
        Dim resp As MsgBoxResult
        Dim Clmn As String = String.Empty
        Dim Msg As String = String.Empty
        Dim ptytprorstype As MsgBoxStyle

        ptytprorstype = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        Clmn = btndelete.Text.Trim
        ' As in Command1, the first character of the caption, normally the "&", is dropped from
        ' the prompt.
        Msg = Space(4) & Mid(Clmn, 2, Len(Clmn)) & " !!! " & Chr(13) & "Are You Sure ?"
        resp = MsgBox(Msg, ptytprorstype)
        If resp = MsgBoxResult.Yes Then
            kk = Text1.Text
            InventoryAdd(Me, 2083)
            InventoryClear(Me)
            PmsUtl.WriteUserlog(Me.Text, kk)
        End If
        kk = Nothing
        resp = Nothing
        Clmn = Nothing
        Msg = Nothing
        ptytprorstype = Nothing
        Exit Sub
err_Com:

    End Sub

    ''' <summary>
    ''' Whenever Text9 changes and Combo1 holds a known party, the party's city is written back.
    ''' Setting the same text raises TextChanged once more, which stops because the text no longer
    ''' changes.
    ''' </summary>
    Private Sub Text9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text9.TextChanged
        On Error GoTo err_11_change
        Dim temp1 As Integer
        Dim pp As Integer
        Dim Str1 As String = String.Empty
        mytable3.Index = "party1"
        Str1 = Combo1.Text
        If Str1 = "" Then Exit Sub
        pp = InStrRev(Str1, " ") + 1
        temp1 = Val(Mid(Combo1.Text, pp))
        mytable3.Seek("=", (temp1))
        If mytable3.NoMatch = False Then Text9.Text = mytable3.Fields("city").Value
        temp1 = Nothing
        pp = Nothing
        Str1 = Nothing
        Exit Sub
err_11_change:

    End Sub

    ''' <summary>
    ''' Focus colouring: input fields turn lime while focused and white after; the buttons below
    ''' turn red while focused and lime otherwise.
    ''' </summary>
    Private Sub Text1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.GotFocus
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = Color.Lime
    End Sub
    Private Sub Text1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.LostFocus
        On Error Resume Next
        Text1.BackColor = Color.White
    End Sub
    Private Sub Combo1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo1.GotFocus
        Combo1.BackColor = Color.Lime
    End Sub
    Private Sub Combo1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo1.LostFocus
        Combo1.BackColor = Color.White
    End Sub

    Private Sub Text9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text9.GotFocus
        Text9.BackColor = Color.Lime
    End Sub
    Private Sub Text9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text9.LostFocus
        Text9.BackColor = Color.White
    End Sub
    Private Sub Combo4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo4.GotFocus
        Combo4.BackColor = Color.Lime
    End Sub
    Private Sub Combo4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo4.LostFocus
        Combo4.BackColor = Color.White
    End Sub
    Private Sub Combo5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo5.GotFocus
        Combo5.BackColor = Color.Lime
    End Sub
    Private Sub Combo5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo5.LostFocus
        Combo5.BackColor = Color.White
    End Sub
    Private Sub Combo6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo6.GotFocus
        Combo6.BackColor = Color.Lime
    End Sub
    Private Sub Combo6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo6.LostFocus
        Combo6.BackColor = Color.White
    End Sub
    Private Sub Combo3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo3.GotFocus
        Combo3.BackColor = Color.Lime
    End Sub
    Private Sub Combo3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo3.LostFocus
        Combo3.BackColor = Color.White
    End Sub
    Private Sub Text10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text10.GotFocus
        Text10.BackColor = Color.Lime
    End Sub
    Private Sub Text10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text10.LostFocus
        Text10.BackColor = Color.White
    End Sub
    Private Sub Text11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text11.GotFocus
        Text11.BackColor = Color.Lime
    End Sub
    Private Sub Text11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text11.LostFocus
        Text11.BackColor = Color.White
    End Sub
    Private Sub Text4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.GotFocus
        Text4.BackColor = Color.Lime
    End Sub
    Private Sub Text4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.LostFocus
        Text4.BackColor = Color.White
    End Sub
    Private Sub Text5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5.GotFocus
        Text5.BackColor = Color.Lime
    End Sub
    Private Sub Text5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5.LostFocus
        Text5.BackColor = Color.White
    End Sub
    Private Sub Text2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.GotFocus
        Text2.BackColor = Color.Lime
    End Sub
    Private Sub Text2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.LostFocus
        Text2.BackColor = Color.White
    End Sub
    Private Sub Command3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command3.GotFocus
        Command3.BackColor = Color.Red
    End Sub
    Private Sub Command3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command3.LostFocus
        Command3.BackColor = Color.Lime
    End Sub
    Private Sub Command1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.GotFocus
        Command1.BackColor = Color.Red
    End Sub
    Private Sub Command1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.LostFocus
        Command1.BackColor = Color.Lime
    End Sub
    Private Sub Command4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.GotFocus
        Command4.BackColor = Color.Red
    End Sub
    Private Sub Command4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.LostFocus
        Command4.BackColor = Color.Lime
    End Sub
    Private Sub btndelete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete.GotFocus
        btndelete.BackColor = Color.Red
    End Sub
    Private Sub btndelete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete.LostFocus
        btndelete.BackColor = Color.Lime
    End Sub
    Private Sub Command2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.GotFocus
        Command2.BackColor = Color.Red
    End Sub
    Private Sub Command2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.LostFocus
        Command2.BackColor = Color.Lime
    End Sub
    Private Sub Text12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text12.GotFocus
        Text12.BackColor = Color.Lime
    End Sub
    Private Sub Text12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text12.LostFocus
        Text12.BackColor = Color.White
    End Sub
    Private Sub Text13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text13.GotFocus
        Text13.BackColor = Color.Lime
    End Sub
    Private Sub Text13_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text13.LostFocus
        Text13.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' On closing, SK_CheckMultiStrSno is called once more for the number in Text1, with G_Con.
    ''' Then the computer name is cleared and a garbage collection is forced.
    ''' </summary>
    Private Sub Form82_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        SK_CheckMultiStrSno(Text1, Text1, "inventoryno", "", "inventory", G_Con)
        P_Cl = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Escape with the drop-down closed leaves the line editor: focus goes to Command1 when lines
    ''' exist, otherwise to Command2. Any other key closes the drop-down. Ctrl+A jumps to List1 and
    ''' selects its first row.
    ''' </summary>
    Private Sub Combo3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape And Combo3.DroppedDown = False Then
            List1.Focus()
            If List1.Items.Count > 0 Then
                Command1.Focus()
            Else
                Command2.Focus()
            End If
        Else
            Combo3.DroppedDown = False
        End If
        ' With List1 empty, SetSelected(0) raises an error; Resume Next skips past it.
        If e.Control = True And e.KeyCode = Keys.A Then
            List1.Focus()
            List1.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Escape on a button sends focus back to the inventory number.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Alt+R or Alt+F3 runs the same close prompt as Command2.
    ''' </summary>
    Private Sub Form82_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        If e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3) Then
            Command2_Click(Command2, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Text3 holds MM/yyyy, so "01/" is prepended to make a full date for IsDate. An invalid
    ''' non-blank value cancels validation; a blank mask passes. A valid value is passed to
    ''' Sk_ValidMSKDateMMYY.
    ''' </summary>
    Private Sub Text3_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim adate As String = String.Empty
        adate = "01/" & Text3.Text
        If Not IsDate(adate) Then
            If IsMaskDateBlankExp(Text3) Then
            Else
                e.Cancel = True
                Text3.Focus()
            End If
            Exit Sub
        End If
        PmsUtl.Sk_ValidMSKDateMMYY(Text3)
    End Sub

    Private Sub Text3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next

        KeyF(e)
    End Sub

    Private Sub Text3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        TextSelect(Text3)
        Text3.SelectAll()
        Text3.BackColor = Color.Lime
    End Sub

    Private Sub Text3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.LostFocus
        On Error Resume Next
        Text3.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Key-down handling for the month box is delegated to Keyb.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


End Class
