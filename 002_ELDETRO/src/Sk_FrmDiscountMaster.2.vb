' Handles keyboard, focus and validation events for the lookup and numeric entry boxes on the
' discount master form. Text3, Text4 and Text5 take a product, a group and a company name, each
' paired with a companion code box (Text16, Text17, Text18); SK_Strvalidate checks them with the
' table and column names given. Pressing Enter on a blank or unmatched name opens a pick list, and
' the pick is validated again straight away. Once a product is picked, its nodiscount column
' enables or disables the discount inputs. Numeric boxes filter keystrokes through rKeyValidate or
' KeyValidate and are rewritten through Val when focus leaves them.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Friend Class SK_FrmDiscountMaster
	Inherits System.Windows.Forms.Form

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        ' This handler replaces the Resume Next line above, and L0 resumes at the next statement,
        ' so a failing statement is skipped rather than stopping the handler.
        On Error GoTo L0
        ' With Option Strict Off, eventArgs.Shift (a Boolean) converts to -1 when True, and -1 And
        ' 2 is 2, so this flag is set while Shift is held; False gives 0 And 2 = 0.
        Dim AltPress = (eventArgs.Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If AltPress Then
                ' The jump to the grid happens only when the grid has a data row below its header
                ' and the product box is blank or validates; it lands on row 1, column 0 and marks
                ' that cell yellow.
                If MSHFlexGrid1.Rows > 1 Then
                    If Text3.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") Then
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.CellBackColor = Color.Yellow
                    End If
                End If
            End If
        End If
        ' The shared Keyb handler runs before the local Escape check, so this box reacts to Escape
        ' only after whatever Keyb does with the key.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape leaves for Text6 only if the product box is empty or holds a valid name;
            ' otherwise focus stays put.
            If Text3.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") Then
                Text6.Focus()
            End If
        End If
        AltPress = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        Dim Temp_Rs As Recordset
        On Error GoTo L0
        Dim sql, g_VarHeading, g_fieldwidth, g_Fieldformat As String
        Dim temp As String
        sql = String.Empty : temp = String.Empty
        ' Codes 97 to 122 are the ASCII lowercase letters, so typing 'b' (98) enters 'B'; other
        ' characters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        g_VarHeading = String.Empty : g_fieldwidth = String.Empty : g_Fieldformat = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The picker opens only when the box is blank or the name fails validation; Enter on a
            ' valid name goes to KeyF instead.
            If Text3.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") = False Then
                g_VarHeading = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
                g_fieldwidth = "1000,3500,2000,1000,2000,3000"
                g_Fieldformat = "1,1,1,7,1,1"
                ' The LEFT JOIN keeps products that have no matching company, with an empty
                ' Company column. Access's Str puts a leading space before positive numbers, so
                ' Pack1 10 and Pack2 12 show as " 10 X  12".
                sql = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
                Call Sk_MultiColSelectionWindow(Text3, sql, G_Con, Text4, g_VarHeading, g_fieldwidth, g_Fieldformat, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' The pick is validated again here, and the nodiscount query below reads its
                ' product number from Text16, so this call has to come first.
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno")
                ' Val turns a blank or non-numeric Text16 into 0, so the query always gets a
                ' numeric pno1.
                temp = "select product.nodiscount from product where pno1 = " & Val(Text16.Text.Trim)
                Temp_Rs = Db.OpenRecordset(temp, RecordsetTypeEnum.dbOpenDynaset)
                ' A nodiscount value above 0 disables all ten discount inputs; a value of 0 or
                ' less enables all of them again, so picking another product undoes an earlier
                ' lock.
                If Temp_Rs.Fields("nodiscount").Value > 0 Then
                    Text6.Enabled = False
                    txtCash2.Enabled = False
                    Text7.Enabled = False
                    Text8.Enabled = False
                    Text9.Enabled = False
                    Text10.Enabled = False
                    Text11.Enabled = False
                    Text12.Enabled = False
                    Text13.Enabled = False
                    Text14.Enabled = False
                Else
                    Text6.Enabled = True
                    txtCash2.Enabled = True
                    Text7.Enabled = True
                    Text8.Enabled = True
                    Text9.Enabled = True
                    Text10.Enabled = True
                    Text11.Enabled = True
                    Text12.Enabled = True
                    Text13.Enabled = True
                    Text14.Enabled = True
                End If
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        sql = Nothing : g_VarHeading = Nothing : g_fieldwidth = Nothing : g_Fieldformat = Nothing
        ' Temp_Rs is opened only on the picker branch, so it is closed only when it was actually
        ' set.
        If Not Temp_Rs Is Nothing Then Temp_Rs.Close()
        Temp_Rs = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        ' Cancelling keeps focus in the product box until SK_Strvalidate returns True for its
        ' text.
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno") Then
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ' Clearing the group name resets its code box to "0", so an earlier group's code does not
        ' stay behind.
        If Text4.Text.Trim = "" Then Text17.Text = "0"
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error GoTo L0
        Dim AltPress = (eventArgs.Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If AltPress Then
                If MSHFlexGrid1.Rows > 1 Then
                    ' Group names are checked against the [Group] table; the brackets are needed
                    ' because Group is a reserved word in SQL.
                    If Text4.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") Then
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.CellBackColor = Color.Yellow
                    End If
                End If
            End If
        End If
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text4.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") Then
                Text6.Focus()
            End If
        End If
        ' F3 shows the subgroup frame and moves to its first box; Text5_Enter hides the frame
        ' again.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            FrameSubgroup.Visible = True
            txtlabel1.Focus()
        End If
        AltPress = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error GoTo L0
        Dim sql As String
        sql = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text4.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") = False Then
                ' The group list is built from the distinct non-null groupname values found in
                ' Product, not from the [Group] table used for validation.
                sql = "Select Distinct groupname As B From Product Where Groupname Is Not Null Order By Groupname "
                Call Sk_Selectionwindow(Text4, sql, "GROUP LIST", G_Con, Text5, 0)
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        sql = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "") Then
            eventArgs.Cancel = True
        End If
        ' Assigning Cancel to itself changes nothing, so the outcome is the one set by the check
        ' above.
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Text5.Text.Trim = "" Then
            Text18.Text = "0"
        End If
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
        ' Entering the company box restores Text2's tab stop if it had been switched off.
        If Text2.TabStop = False Then Text2.TabStop = True
        ' NewPartyNameRplInOutFromMasterCalling is a one-time handoff: a non-empty value fills the
        ' box and is cleared at once, so a later Enter does not apply it again.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then Text5.Text = NewPartyNameRplInOutFromMasterCalling
        NewPartyNameRplInOutFromMasterCalling = ""
        FrameSubgroup.Visible = False
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        On Error GoTo L0
        Dim AltPress = (eventArgs.Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If AltPress Then
                If MSHFlexGrid1.Rows > 1 Then
                    If Text5.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") Then
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.CellBackColor = Color.Yellow
                    End If
                End If
            End If
        End If
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text5.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") Then
                Text6.Focus()
            End If
        End If
        AltPress = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        On Error GoTo L0
        Dim sql, g_VarHeading, g_fieldwidth, g_Fieldformat As String
        sql = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        g_fieldwidth = String.Empty : g_VarHeading = String.Empty : g_Fieldformat = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text5.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") = False Then
                g_VarHeading = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                g_fieldwidth = "1000,3000,3000,3000,2000,2000,2000"
                g_Fieldformat = "1,1,1,1,1,1,1"
                ' Only companies that at least one product refers to are listed, and DISTINCT
                ' shows each of them once. The second LEFT JOIN adds the company's account group
                ' name, and rows with no party name are dropped.
                sql = "SELECT Distinct Product.Company, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM (Product LEFT JOIN Party On Product.Company = Party.Pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Pname is Not Null"
                Call Sk_MultiColSelectionWindow(Text5, sql, G_Con, Text20, g_VarHeading, g_fieldwidth, g_Fieldformat, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        sql = Nothing : g_VarHeading = Nothing : g_fieldwidth = Nothing : g_Fieldformat = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text5, Text18, "Pcode", "Pname", "Party", G_Con, "") Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        ' Escape from the first discount box moves on to Text7, skipping txtCash2.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text7.Focus()
        End If
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' Enter moves focus to txtCash2 and is replaced with character 0 so it is not typed into
        ' the box; any other key goes through KeyF and then the numeric filter.
        If Asc(eventArgs.KeyChar) = 13 Then
            txtCash2.Focus()
            eventArgs.KeyChar = Chr(0)
        Else
            Call KeyF(eventArgs)
            ' rKeyValidate returns 0 for a disallowed key, so the character becomes Chr(0) and no
            ' visible character is typed.
            eventArgs.KeyChar = ChrW(rKeyValidate(CShort(Asc(eventArgs.KeyChar))))
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        End If
    End Sub

    ''' <summary>
    ''' Filters one keystroke: the code is kept only if its character is a digit, '.', '-',
    ''' backspace (8) or Enter (13); any other code becomes 0. For example 53 ('5') comes back as 53
    ''' and 97 ('a') as 0. The parameter is changed too, but callers pass an expression, so only the
    ''' return value matters to them.
    ''' </summary>
    Public Function rKeyValidate(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim ValidateString As String
        ValidateString = String.Empty
        ValidateString = "0123456789.-" & Chr(8) & Chr(13)
        ' InStr returns 0 when the character is not in the allowed set, which is what triggers the
        ' reset.
        If InStr(ValidateString, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        rKeyValidate = Intkeyvalue
    End Function

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        ' Val rewrites the text as a number: "12.50abc" becomes "12.5" and an empty box becomes
        ' "0", so later code always finds a number here.
        Text6.Text = Val(Text6.Text)
        ' Numeric boxes go back to white on leaving, while the lookup boxes use a different
        ' background.
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtCash2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCash2.Enter
        On Error Resume Next
        txtCash2.SelectAll()
        txtCash2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtCash2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCash2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text7.Focus()
        End If
    End Sub

    Private Sub txtCash2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCash2.KeyPress
        On Error Resume Next
        ' Enter moves on to Text7 and is suppressed as in Text6; Escape from this box also goes to
        ' Text7.
        If Asc(eventArgs.KeyChar) = 13 Then
            Text7.Focus()
            eventArgs.KeyChar = Chr(0)
        Else
            Call KeyF(eventArgs)
            eventArgs.KeyChar = ChrW(rKeyValidate(CShort(Asc(eventArgs.KeyChar))))
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        End If
    End Sub

    Private Sub txtCash2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCash2.Leave
        On Error Resume Next
        txtCash2.Text = Val(txtCash2.Text)
        txtCash2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape from Text7, Text8 and Text9 goes to Text13, skipping the boxes in between.
            Text13.Focus()
        End If
    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        ' Text7 to Text9 have no Enter shortcut of their own; Enter (13) passes rKeyValidate, so
        ' what happens with it depends on KeyF.
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(rKeyValidate(CShort(Asc(eventArgs.KeyChar))))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        ' Same Val rewrite as Text6, so a blank box becomes "0" when focus leaves.
        Text7.Text = Val(Text7.Text)
        Text7.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text13.Focus()
        End If
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(rKeyValidate(CShort(Asc(eventArgs.KeyChar))))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.Text = Val(Text8.Text)
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text13.Focus()
        End If
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(rKeyValidate(CShort(Asc(eventArgs.KeyChar))))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.Text = Val(Text9.Text)
        Text9.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtFromQty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFromQty.Enter
        On Error Resume Next
        ' Unlike the other numeric boxes, entering this one does not select its text; it only
        ' changes the background.
        txtFromQty.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtFromQty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtFromQty.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape from the quantity box jumps straight to Command1.
            Command1.Focus()
        End If
    End Sub

    Private Sub txtFromQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFromQty.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' This box uses the module's KeyValidate instead of the form's rKeyValidate, so its
        ' allowed characters are set in that module.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(CShort(Asc(eventArgs.KeyChar))))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub txtFromQty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFromQty.Leave
        On Error Resume Next
        ' As with the discount boxes, a blank or partly numeric quantity is rewritten as its Val
        ' result when focus leaves.
        txtFromQty.Text = Val(txtFromQty.Text)
        txtFromQty.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtFromQty_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFromQty.Validating
        On Error Resume Next
        ' Assigning Cancel to itself leaves validation unchanged, so this box never blocks focus
        ' from leaving.
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub txtLabel1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel1.TextChanged
        On Error Resume Next
        ' A blank level-1 name resets its code box to 0, as the other lookup boxes do.
        If Trim(txtlabel1.Text) = "" Then txtlabel1No.Text = 0
    End Sub

    Private Sub txtlabel1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel1.DoubleClick
        On Error Resume Next
        Dim sql As String : sql = String.Empty
        ' The level-1 picker lists every ProdLevel1 row by name, and double-clicking opens it
        ' whatever the box holds.
        sql = "select Sname,Sno  from ProdLevel1 Order by Sname"
        Call Sk_Selectionwindow(txtlabel1, sql, "Lebel1 Name", G_Con, txtlabel2, 0)
        ' The pick is checked against ProdLevel1's Sno and Sname columns, with txtlabel1No as the
        ' companion code box.
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", G_Con, "")
        sql = Nothing
    End Sub

    Private Sub txtLabel1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel1.Enter
        On Error Resume Next
        ' Entering this box only selects its text; the background color is left as it is.
        txtlabel1.SelectAll()
    End Sub

End Class
