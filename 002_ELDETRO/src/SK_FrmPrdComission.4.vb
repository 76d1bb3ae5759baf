' Handlers for the lookup boxes and one numeric box on the commission form. Text20 picks a
' ProdLevel4 row, Text19 picks a party whose ACCOUNTTYPE is 1, and Text15 lists products filtered
' by the level, group (Text13) and company (Text14/Text8) already entered. Text2 takes a value
' from 0 to 100 and hands focus on to txtfromamt. Most boxes share one pattern: Enter opens a
' picker only when SK_Strvalidate returns False, and Validating cancels on that same False. Row
' count in MSHFlexGrid1 decides where the grid and Escape shortcuts send focus, and the shared
' JK_SelectTxt notices a changed level. Option Strict Off lets the Object-typed Shift flags join
' the And tests.
Option Strict Off
Option Explicit On
Partial Friend Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus target after Enter in Text2, reached by the Text2_KeyPress handler.
    ''' </summary>
    Public WithEvents txtfromamt As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Product lookup on Enter. A letter is uppercased first. If the current Text15 entry fails
    ''' SK_Strvalidate against Product, a six-column picker opens on a query built from whichever
    ''' filters are filled. Otherwise the key goes to KeyF.
    ''' </summary>
    Private Sub Text15_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error GoTo ErrHand
        Dim Rs As String = String.Empty
        ' ASCII 97–122 are 'a'..'z', so typing 'b' (98) becomes 'B' before anything else reads the
        ' key.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim RetStr As String = String.Empty
        Dim Fr_ColWid As String = String.Empty
        Dim Fr_ColAlg As String = String.Empty
        ' Keys.Return is 13, the code Enter produces as a KeyChar.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then

            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text15, Me.Text9, "Pno1", "Pname", "Product", pms.G_Con, "Pno") = False Then
                ' The six headers, widths and alignments line up one-to-one with the six columns
                ' each query below selects.
                RetStr = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
                Fr_ColWid = "1000,3000,2000,1000,2000,3000"
                Fr_ColAlg = "1,1,1,7,1,1"
                ' Branch order matters because later tests are subsets of earlier ones. Example:
                ' Text20 "X", Text13 blank, Text14 "Y" skips the first two and takes the
                ' level-plus-company query: WHERE ProdLevel4.Sno = Val(Text21) AND Product.Company
                ' = Val(Text8). Val of a blank box gives 0, so an empty Text21 filters on Sno = 0.
                If Text20.Text.Trim <> "" And Text13.Text.Trim <> "" And Text14.Text.Trim <> "" Then
                    ' Inner joins through LevelProducts keep only products linked to the chosen
                    ' level. The LEFT JOIN to Party keeps products with no matching company,
                    ' showing a blank Company. Quotes in the group name are doubled, so A'B is
                    ' sent as 'A''B'.
                    Rs = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company" & _
                                " FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode" & _
                                " WHERE ProdLevel4.Sno =" & Val(Text21.Text) & " and Product.Groupname ='" & Replace(Text13.Text, "'", "''") & "' and Product.Company = " & Val(Text8.Text) & "  ORDER BY Product.Pname"
                ElseIf Text20.Text.Trim <> "" And Text13.Text.Trim <> "" Then
                    Rs = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company" & _
                            " FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode" & _
                            " WHERE ProdLevel4.Sno =" & Val(Text21.Text) & " and Product.Groupname ='" & Replace(Text13.Text, "'", "''") & "' ORDER BY Product.Pname"
                ElseIf Text20.Text.Trim <> "" And Text14.Text.Trim <> "" Then
                    Rs = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company" & _
                                " FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode" & _
                                " WHERE ProdLevel4.Sno =" & Val(Text21.Text) & " and Product.Company = " & Val(Text8.Text) & "  ORDER BY Product.Pname"
                ElseIf Text20.Text.Trim <> "" Then
                    Rs = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company" & _
                       " FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode" & _
                       " WHERE ProdLevel4.Sno =" & Val(Text21.Text) & "  ORDER BY Product.Pname"
                Else
                    ' With no level entered, the filters in Text13/Text14 are ignored and every
                    ' product is listed.
                    Rs = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
                End If
                Sk_ModSelection.Sk_MultiColSelectionWindow(Me.Text15, Rs, pms.G_Con, Me.Text2, RetStr, Fr_ColWid, Fr_ColAlg, 1, 0, Nothing, "", 0, 0, "", CShort(0), Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Repeats the lookup on whatever the picker left in Text15.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text15, Me.Text9, "Pno1", "Pname", "Product", pms.G_Con, "Pno")
            Else
                ' Reached only when Text15 already passes SK_Strvalidate, so Enter on a known
                ' product goes straight to KeyF.
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        RetStr = Nothing
        Fr_ColWid = Nothing
        Fr_ColAlg = Nothing
        Rs = Nothing
        Exit Sub
' Any runtime error, such as a failing query, resumes at the next statement, so the handler always
' runs to its end.
ErrHand:
        Resume Next
    End Sub


    Private Sub Text15_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next

        ' OLE colours are BGR, so &HC0FFFF is red 255, green 255, blue 192: a light yellow shown
        ' when the box is left.
        Text15.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Keeps focus in Text15 while SK_Strvalidate returns False for its entry against Product.
    ''' </summary>
    Private Sub Text15_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error GoTo ErrHand
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text15, Me.Text9, "Pno1", "Pname", "Product", pms.G_Con, "Pno") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    ''' <summary>
    ''' Reloads through CommissionSnoGrid_BySalesMan only while the grid holds no more than one row.
    ''' Once data rows exist, edits to Text17 leave the grid alone.
    ''' </summary>
    Private Sub Text17_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text17.TextChanged
        On Error GoTo ErrHand
        If MSHFlexGrid1.Rows > 1 Then Exit Sub
        Dim varvalue As Object = Text17.Text
        Call CommissionSnoGrid_BySalesMan(varvalue)
        Text17.Text = varvalue
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    ''' <summary>
    ''' Clearing Text19 empties Text18 on the first test, but the second test then takes its Else.
    ''' Text18 therefore ends as "0" and the product fields are re-enabled. A party with no level
    ''' disables Text15, Text14 and Text13.
    ''' </summary>
    Private Sub Text19_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text19.TextChanged
        On Error Resume Next
        If Text19.Text.Trim = "" Then Text18.Text = ""
        If Text19.Text.Trim <> "" And Text20.Text.Trim = "" Then
            Text15.Enabled = False
            Text14.Enabled = False
            Text13.Enabled = False
        Else
            Text18.Text = "0"
            Text15.Enabled = True
            Text14.Enabled = True
            Text13.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Party picker on double-click. It lists parties with ACCOUNTTYPE 1 and their district name as
    ''' HEADQTR. The LEFT JOIN keeps parties with no district.
    ''' </summary>
    Private Sub Text19_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text19.DoubleClick
        On Error GoTo ErrHand
        Dim Rs As String = String.Empty
        Dim RetStr As String = String.Empty
        Dim Fr_ColWid As String = String.Empty
        Dim Fr_ColAlg As String = String.Empty
        RetStr = "NO,PARTY NAME,ADDRESS1,ADDRESS2,CITY,HEADQTR"
        Fr_ColWid = "1000,3000,3000,3000,2000,2000"
        Fr_ColAlg = "1,1,1,1,1,1"
        Rs = "SELECT PARTY.PCODE,PARTY.Pname ,ADDRESS1 ,ADDRESS2,CITY,DISTRICT.DISTRICTNAME As HEADQTR" & _
                " From PARTY LEFT JOIN DISTRICT On PARTY.partydistrict = DISTRICT.DISTRICTNO WHERE PARTY.ACCOUNTTYPE=1" & _
                " Order By PARTY.Pname"
        ' Text13 is passed only when a level is entered. Without one, Text19_TextChanged disables
        ' Text13, so Text2 is passed instead.
        If Text20.Text.Trim <> "" Then
            Sk_ModSelection.Sk_MultiColSelectionWindow(Me.Text19, Rs, pms.G_Con, Me.Text13, RetStr, Fr_ColWid, Fr_ColAlg, 1, 0, Nothing, "", 0, 0, "", CShort(0), Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Else
            Sk_ModSelection.Sk_MultiColSelectionWindow(Me.Text19, Rs, pms.G_Con, Me.Text2, RetStr, Fr_ColWid, Fr_ColAlg, 1, 0, Nothing, "", 0, 0, "", CShort(0), Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con)
        RetStr = Nothing
        Fr_ColWid = Nothing
        Fr_ColAlg = Nothing
        Rs = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text19_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Shift+A or F9 jumps into the grid, and Escape leaves for a command button. Both happen only
    ''' when Text19 is blank or passes its PARTY lookup.
    ''' </summary>
    Private Sub Text19_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error GoTo ErrHand
        ' eventArgs.Shift is Boolean. CInt(True) is -1, and -1 And 2 is 2, which is > 0, so Shift
        ' is True while the key is held.
        Dim Shift As Object = (CInt(eventArgs.Shift) And 2) > 0
        ' Comparison binds tighter than And, so this reads (KeyCode = A) And Shift, or F9 with
        ' Shift not held.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift) Then
            If MSHFlexGrid1.Rows > 1 Then
                If Text19.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con) = True Then
                    MSHFlexGrid1.Focus()
                    ' Row 0 is the header, so selection starts at the first data row, column 0,
                    ' marked yellow.
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If
        ' Keyb runs for every key, before the Escape test below.
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text19.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con) = True Then
                ' Command2 is chosen when the grid has data rows, and Command3 when it has only
                ' its header row.
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
        Shift = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    ''' <summary>
    ''' Same flow as Text15_KeyPress, but for parties. Enter opens the party picker only when the
    ''' entry fails SK_Strvalidate against PARTY, and otherwise passes the key to KeyF.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error GoTo ErrHand
        Dim Rs As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim RetStr As String = String.Empty
        Dim Fr_ColWid As String = String.Empty
        Dim Fr_ColAlg As String = String.Empty
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con) = False Then
                RetStr = "NO,PARTY NAME,ADDRESS1,ADDRESS2,CITY,HEADQTR"
                Fr_ColWid = "1000,3000,3000,3000,2000,2000"
                Fr_ColAlg = "1,1,1,1,1,1"
                Rs = "SELECT PARTY.PCODE,PARTY.Pname,ADDRESS1,ADDRESS2,CITY,DISTRICT.DISTRICTNAME As HEADQTR" & _
                        " From PARTY LEFT JOIN DISTRICT On PARTY.partydistrict = DISTRICT.DISTRICTNO WHERE PARTY.ACCOUNTTYPE=1" & _
                        " Order By PARTY.Pname"
                ' As in the double-click handler, the fourth argument follows whether Text13 is
                ' enabled, which depends on Text20.
                If Text20.Text.Trim <> "" Then
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Me.Text19, Rs, pms.G_Con, Me.Text13, RetStr, Fr_ColWid, Fr_ColAlg, 1, 0, Nothing, "", 0, 0, "", CShort(0), Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Else
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Me.Text19, Rs, pms.G_Con, Me.Text2, RetStr, Fr_ColWid, Fr_ColAlg, 1, 0, Nothing, "", 0, 0, "", CShort(0), Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                End If
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con)
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Rs = Nothing
        RetStr = Nothing
        Fr_ColWid = Nothing
        Fr_ColAlg = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text19_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Keeps focus in Text19 while its PARTY lookup returns False.
    ''' </summary>
    Private Sub Text19_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error GoTo ErrHand

        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text19, Me.Text18, "PCODE", "Pname", "PARTY", pms.G_Con) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter moves focus to txtfromamt before the keystroke is filtered. KeyValidate maps the key
    ''' code to the code that is actually accepted.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            txtfromamt.Focus()
        End If
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Normalises to two decimals on exit: "12.5" becomes "12.50", and text Val cannot read becomes
    ''' "0.00".
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.Text = Format(Val(Text2.Text), "########0.00")
        Text2.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Accepts blank or numbers from 0 to 100. "150" and "-5" cancel, "abc" cancels, and "" passes
    ''' because IsNumeric is False and the trimmed length is 0.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If IsNumeric(Text2.Text) = False Then
            If Len(Text2.Text.Trim) > 0 Then
                Cancel = True
            End If
        ElseIf Val(Text2.Text) < 0 Then
            Cancel = True
        ElseIf Val(Text2.Text) > 100 Then
            Cancel = True
        ElseIf Val(Text2.Text) < -100 Then
            Cancel = True
        Else
            If Len(Text2.Text.Trim) > 0 Then
            Else
                Text2.Text = Format(Val(Text2.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Clearing the level also clears its number, group, company, product and party. Blanking
    ''' Text19 here in turn runs Text19_TextChanged, which sets Text18 to "0" and re-enables the
    ''' product fields.
    ''' </summary>
    Private Sub Text20_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
        On Error Resume Next
        If Text20.Text.Trim <> "" Then
            Text15.Enabled = True
            Text14.Enabled = True
            Text13.Enabled = True
        End If
        If Text20.Text.Trim = "" Then
            Text21.Text = ""
            Text14.Text = ""
            Text13.Text = ""
            Text15.Text = ""
            Text19.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' The old level name is saved in JK_SelectTxt before the picker runs. If the name then
    ''' differs, the dependent group, company, product and party boxes are cleared so they cannot
    ''' carry values from another level.
    ''' </summary>
    Private Sub Text20_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick
        On Error GoTo ErrHand
        Dim Rs As String = String.Empty
        JK_SelectTxt = Text20.Text.Trim

        Rs = "Select Sname  As B From ProdLevel4 Order By Sname"

        ' A filled Text11 sends Text13 as the fourth argument, otherwise Text19.
        If Text11.Text.Trim <> "" Then
            Sk_ModSelection.Sk_Selectionwindow(Me.Text20, Rs, "PRODUCT LEVEL LIST", Pms.G_Con, Me.Text13, 0)
        Else
            Sk_ModSelection.Sk_Selectionwindow(Me.Text20, Rs, "PRODUCT LEVEL LIST", Pms.G_Con, Me.Text19, 0)
        End If
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con)
        If JK_SelectTxt <> Text20.Text.Trim Then
            Text14.Text = ""
            Text13.Text = ""
            Text15.Text = ""
            Text19.Text = ""
        End If

        Rs = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Me.Text20.SelectAll()
        Me.Text20.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Same grid and Escape shortcuts as Text19_KeyDown, gated on Text20 being blank or passing its
    ''' ProdLevel4 lookup.
    ''' </summary>
    Private Sub Text20_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error GoTo ErrHand
        Dim Shift As Object = (CInt(eventArgs.Shift) And 2) > 0
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift) Then
            If MSHFlexGrid1.Rows > 1 Then
                If Text20.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con) = True Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text20.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con) = True Then
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
        Shift = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    ''' <summary>
    ''' Enter with an unknown level opens the ProdLevel4 list, then clears dependent boxes if the
    ''' name changed. Enter on a known level passes the key to KeyF.
    ''' </summary>
    Private Sub Text20_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error GoTo ErrHand
        Dim Rs As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            ' Captured before lookup and picker so the comparison below sees the name as it was
            ' when Enter was pressed.
            JK_SelectTxt = Text20.Text.Trim
            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con) = False Then
                Rs = "Select Sname  As B From ProdLevel4 Order By Sname"
                If Text11.Text.Trim <> "" Then
                    Sk_ModSelection.Sk_Selectionwindow(Me.Text20, Rs, "PRODUCT LEVEL LIST", Pms.G_Con, Me.Text13, 0)
                Else
                    Sk_ModSelection.Sk_Selectionwindow(Me.Text20, Rs, "PRODUCT LEVEL LIST", Pms.G_Con, Me.Text19, 0)
                End If
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con)
                If JK_SelectTxt <> Text20.Text.Trim Then
                    Text14.Text = ""
                    Text13.Text = ""
                    Text15.Text = ""
                    Text19.Text = ""
                End If
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Rs = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Keeps focus in Text20 while its ProdLevel4 lookup returns False.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error GoTo ErrHand
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Me.Text20, Me.Text21, "Sno", "Sname", "[ProdLevel4]", Pms.G_Con) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
ErrHand:
        Resume Next
    End Sub

    Private Sub Text23_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        ' &HFF00 as an OLE colour is green 255 with red and blue 0.
        Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Text23.SelectAll()
    End Sub

    ''' <summary>
    ''' Keyb handles every key first; Escape then returns focus to Text20.
    ''' </summary>
    Private Sub Text23_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Text20.Focus()
        End If
    End Sub


End Class
