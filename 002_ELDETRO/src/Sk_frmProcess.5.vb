' Handles keyboard, mouse and validation events for the production process form's entry boxes:
' production start number (Text32), input product (Text33), output product (Text37), work manager
' (Text39) and Text4. Most boxes follow one pattern. Double-click, Enter on an empty or unmatched
' code, or a function key opens a multi-column picker built from a SQL string. SK_Strvalidate then
' checks the code against its table. The input-product path also calls ProcessGridAdd and qtyin.
' The pickers share the form-wide KSql, P_H, P_W and P_A variables, so each handler sets all four
' right before opening a picker.
Imports ADODB
Partial Class Sk_frmProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the Pname passed to SK_Strvalidate with Text39's PCode in the work manager
    ''' handlers.
    ''' </summary>
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, the input-product picker on double-click or Enter takes its SQL from
    ''' KbGetInSql(Text41) instead of the product-group filter.
    ''' </summary>
    Public WithEvents Option3 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Returns True when P_Prodno is not a positive number, since there is then nothing to look up.
    ''' Otherwise it returns True only if Prodstart holds a row whose Val(Sno) equals the value. For
    ''' example, "12" runs the query and "ABC" (Val 0) returns True at once. It opens its own
    ''' connection from PmsConMfg.
    ''' </summary>
    Function SK_RqProdstartvalidate(ByRef P_Prodno As Object, ByRef P_Cnn As Object) As Boolean
        ' With errors resumed, a failed open leaves L_RecCount at 0, so the function returns the
        ' default False.
        On Error Resume Next
        Dim L_FndMode As Boolean
        Dim L_AdoRs As New ADODB.Recordset
        Dim L_SqlStr As String = ""
        Dim L_RecCount As Integer
        Dim L_Cnn As New ADODB.Connection
        L_Cnn.Open(PmsConMfg)
        If Val(P_Prodno) > 0 Then
            ' Quotes are doubled before the value is placed inside the string literal, so a quote
            ' in the input cannot end the literal early.
            L_SqlStr = "Select * From Prodstart Where Val(Sno) = '" & Replace(P_Prodno, "'", "''") & "'"
            ' A static cursor is used because RecordCount gives the real row count only with such
            ' a cursor; forward-only cursors report -1.
            L_AdoRs.Open(L_SqlStr, L_Cnn, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            L_RecCount = L_AdoRs.RecordCount
            If L_RecCount > 0 Then
                L_FndMode = True
            Else
                L_FndMode = False
            End If
            L_AdoRs.Close()
            L_Cnn.Close()
        Else
            L_FndMode = True
        End If
        Return L_FndMode
    End Function

    ''' <summary>
    ''' Esc moves to the input product box. F2 opens the production start picker only when the box
    ''' is blank or its number is not found in Prodstart. F11 or Ctrl+D clears the form.
    ''' </summary>
    Private Sub Text32_KeyDown(sender As Object, e As KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        Dim brrSel As String = String.Empty
        If e.KeyCode = 27 Then 'ESC was pressed
            Text33.Focus()
        End If
        ' Shared key handling from DateFormatDll runs on every key before the F2/F11 checks.
        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = Keys.F2 Then
            If (Text32.Text.Trim() = "" Or Not SK_RqProdstartvalidate(Text32, G_Con1)) Then
                brrSel = Sk_ProdStartRSource(1)
                Sk_ProdStartSelectionwindow(Text32, brrSel, txtproddate, G_Con1, 0)
            End If
        ElseIf e.KeyCode = Keys.F11 Or e.KeyCode = Keys.D And e.Control Then
            ' The clear runs only while Command1's caption is "&Accept".
            If Command1.Text = ("&Accept") Then
                Call Sk_ModProcess.ClearProcessMfgConv(Me)
                Me.ActiveControl.TabStop = True
                ' If input rows still exist after clearing, Check1 is ticked.
                If dgIn.Rows.Count > 0 Then Check1.Checked = True
            End If
        End If
    End Sub

    Private Sub Text32_GotFocus(sender As Object, e As EventArgs) Handles Text32.GotFocus
        On Error Resume Next
        Text32.SelectAll()
        Text32.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Blanking the product code also blanks the dependent boxes, so details of the previous
    ''' product do not stay on screen.
    ''' </summary>
    Private Sub Text33_TextChanged(sender As Object, e As EventArgs) Handles Text33.TextChanged
        On Error Resume Next
        If Text33.Text.Trim = "" Then
            Text20.Text = ""
            Text31.Text = ""
            Text21.Text = ""
            Text3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the input product picker, then fills the product name and refreshes the grid and
    ''' quantities through ProcessGridAdd and qtyin.
    ''' </summary>
    Private Sub Text33_DoubleClick(sender As Object, e As EventArgs) Handles Text33.DoubleClick
        On Error Resume Next
        Dim brr As String
        Dim L_RepCnn As New ADODB.Connection
        L_RepCnn.Open(PmsConMfg)
        Dim adofind As New ADODB.Recordset
        Dim adofind1 As New ADODB.Recordset
        If Option3.Checked Then
            KSql = KbGetInSql(Text41)
        Else
            ' Collects every group name whose ProdGroupType Type is R or P, so only those products
            ' are listed.
            Dim RecTab0 As New ADODB.Recordset
            RecTab0.Open("select Groupname from ProdGroupType where Type in ('R','P')", L_RepCnn, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If RecTab0.RecordCount > 0 Then
                brr = ""
                While RecTab0.EOF = False
                    ' Builds a quoted, comma-separated IN list with each name's quotes doubled;
                    ' for example, groups A and B'C give 'A' , 'B''C'.
                    If brr = "" Then
                        brr = "'" & Replace(RecTab0("Groupname").Value & "", "'", "''") & "'"
                    Else
                        brr = brr & " , '" & Replace(RecTab0("Groupname").Value & "", "'", "''") & "'"
                    End If
                    RecTab0.MoveNext()
                End While
            End If
            RecTab0.Close()
            L_RepCnn.Close()
            ' The LEFT JOINs keep products with no matching company or unit, which then show
            ' blanks in those columns. The seven selected columns line up with the seven headers,
            ' widths and alignments set below.
            KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName FROM " & _
            "((product LEFT JOIN party ON product.company = party.pcode) " & _
             " LEFT JOIN unit ON product.unit = unit.unitno) " & _
            " Where product.groupname In ( " & brr & " )  Order By product.pname"
        End If
        ' P_H, P_W and P_A are the picker's column headings, widths and alignments. Each is a
        ' comma list that must have one entry per selected column.
        P_H = "Code, Product Name, PNo, Packing, Company, Product Group,Unit Name"
        P_W = "1500, 3000, 1500, 1500, 3000, 3000,1500"
        P_A = "1,1,1,1,1,1,1"
        Jk_AdittionalItemSelectionWindow(Text33, KSql, G_Con, Text20, P_H, P_W, P_A, 1, 0, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, Nothing, 0)
        Call SK_Strvalidate(Text33, Text35, "Pno1", "PName", "Product", G_Con, "")
        ProcessGridAdd(Me)
        qtyin(Me)
    End Sub

    ''' <summary>
    ''' PageDown goes to Text16, F10 to Text5 and Esc to Text16. F9 or Ctrl+A enters the input grid
    ''' only when it has rows. Ctrl+D opens the KbGetInSql picker whatever Option3 says.
    ''' </summary>
    Private Sub Text33_KeyDown(sender As Object, e As KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Next Then
            Text16.Focus()
        End If
        If e.KeyCode = Keys.F9 Then
            dgIn.Focus()
        End If
        If e.KeyCode = Keys.F10 Then
            Text5.Focus()
        End If
        ' Parsed as (Ctrl And A) Or F9, because And binds tighter than Or.
        If e.Control And e.KeyCode = Keys.A Or e.KeyCode = Keys.F9 Then
            If dgIn.Rows.Count > 0 Then
                dgIn.Focus()
                ' A raised cell border marks that the grid has taken keyboard focus.
                dgIn.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If
        If e.Control And e.KeyCode = Keys.D Then
            KSql = KbGetInSql(Text41)
            P_H = "Code, Product Name, PNo, Packing, Company, Product Group,Unit Name"
            P_W = "1500, 3000, 1500, 1500, 3000, 3000,1500"
            P_A = "1,1,1,1,1,1,1"
            ' Unlike the double-click and Enter paths, this picker is followed by qtyin only, not
            ' ProcessGridAdd.
            Sk_MultiColSelectionWindow(Text33, KSql, G_Con, Text20, P_H, P_W, P_A, 1, 0, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(Text33, Text35, "Pno1", "PName", "Product", G_Con, "")
            qtyin(Me)
        End If
        If e.KeyCode = 27 Then 'ESC was pressed
            Text16.Focus()
        End If
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub Text33_GotFocus(sender As Object, e As EventArgs) Handles Text33.GotFocus
        On Error Resume Next
        Text33.SelectAll()
        Text33.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Forces letters to upper case and, on Enter, either opens the same picker as a double-click
    ''' or moves on with Tab when the code is already valid.
    ''' </summary>
    Private Sub Text33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        Dim brr As String
        Dim L_RepCnn As New ADODB.Connection
        L_RepCnn.Open(PmsConMfg)
        ' ASCII 97 to 122 are a to z. Subtracting 32 gives the capital, for example p (112)
        ' becomes P (80).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32) 'Conv from Low to Up
        End If
        If Asc(e.KeyChar) = 13 Then
            ' The picker opens when the box is empty or SK_Strvalidate rejects the code; a valid
            ' code just moves focus on.
            If Text33.Text = "" Or Not SK_Strvalidate(Text33, Text35, "Pno1", "PName", "Product", G_Con, "") Then
                If Option3.Checked Then
                    KSql = KbGetInSql(Text41)
                Else
                    Dim RecTab0 As New ADODB.Recordset
                    RecTab0.Open("select Groupname from ProdGroupType where Type in ('R','P')", L_RepCnn, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    If RecTab0.RecordCount > 0 Then
                        brr = ""
                        While RecTab0.EOF = False
                            If brr = "" Then
                                brr = "'" & Replace(RecTab0("Groupname").Value & "", "'", "''") & "'"
                            Else
                                brr = brr & " , '" & Replace(RecTab0("Groupname").Value & "", "'", "''") & "'"
                            End If
                            RecTab0.MoveNext()
                        End While
                    End If
                    RecTab0.Close()
                    L_RepCnn.Close()
                    KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName FROM " & _
                    "((product LEFT JOIN party ON product.company = party.pcode) " & _
                     " LEFT JOIN unit ON product.unit = unit.unitno) " & _
                    " Where product.groupname In ( " & brr & " )  Order By product.pname"
                End If
                P_H = "Code, Product Name, PNo, Packing, Company, Product Group,Unit Name"
                P_W = "1500, 3000, 1500, 1500, 3000, 3000,1500"
                P_A = "1,1,1,1,1,1,1"
                Jk_AdittionalItemSelectionWindow(Text33, KSql, G_Con, Text20, P_H, P_W, P_A, 1, 0, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, Nothing, 0)
                Call SK_Strvalidate(Text33, Text35, "Pno1", "PName", "Product", G_Con, "")
                ProcessGridAdd(Me)
                qtyin(Me)
            Else
                ' SendKeys Tab moves focus to the next control in tab order, the same as the user
                ' pressing Tab.
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling holds focus in Text33 until SK_Strvalidate accepts the code against Product.Pno1.
    ''' </summary>
    Private Sub Text33_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text33.Validating
        On Error Resume Next
        If Not SK_Strvalidate(Text33, Text35, "Pno1", "PName", "Product", G_Con, "") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Opens the output product picker for Text37. If ProdGroupType has any rows, the list is
    ''' limited to groups of Type F; otherwise every product is listed.
    ''' </summary>
    Private Sub Text37_DoubleClick(sender As Object, e As EventArgs) Handles Text37.DoubleClick
        On Error Resume Next
        Dim L_Con As New ADODB.Connection
        L_Con.Open(PmsConMfg)
        Dim L_Rs As New ADODB.Recordset
        L_Rs.Open("select Groupname from ProdGroupType ", L_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If L_Rs.RecordCount > 0 Then
            Dim adorst As New ADODB.Recordset
            Dim brr As String
            adorst.Open("select Groupname from ProdGroupType where Type in ('F')", L_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If adorst.RecordCount > 0 Then
                brr = ""
                While adorst.EOF = False
                    If brr = "" Then
                        brr = "'" & Replace(adorst("Groupname").Value & "", "'", "''") & "'"
                    Else
                        brr = brr & " , '" & Replace(adorst("Groupname").Value & "", "'", "''") & "'"
                    End If
                    adorst.MoveNext()
                End While
            End If
            adorst.Close()
            ' Joining stock can give one row per stock entry, so GROUP BY on all the shown columns
            ' folds them back to one row per product.
            KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName FROM " & _
                "(((product LEFT JOIN party ON product.company = party.pcode)" & _
                " LEFT JOIN unit ON product.unit = unit.unitno)" & _
                " LEFT JOIN stock ON product.Pno1 = stock.pno1) Where product.groupname In ( " & brr & " )" & _
                " GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname,unit.unitname Order By product.pname"
        Else
            KSql = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname,unit.unitname as UnitName FROM " & _
                "(((product LEFT JOIN party ON product.company = party.pcode)" & _
                 " LEFT JOIN unit ON product.unit = unit.unitno)" & _
                 " LEFT JOIN stock ON product.Pno1 = stock.pno1)" & _
                " GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname,unit.unitname Order By product.pname"
        End If
        L_Rs.Close()
        P_H = "Code, Product Name, PNo, Packing, Company, Product Group,Unit Name"
        P_W = "1500, 3000, 1500, 1500, 3000, 3000,1500"
        P_A = "1,1,1,1,1,1,1"
        ' The picker also receives Text23. SK_Strvalidate is then called with Text36 and Product's
        ' Pno1 and PName.
        Sk_MultiColSelectionWindow(Text37, KSql, G_Con, Text23, P_H, P_W, P_A, 1, 0, Nothing, "Product Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text37, Text36, "Pno1", "PName", "Product", G_Con, "")
    End Sub

    ''' <summary>
    ''' Walks target1's rows and compares target's trimmed text with a value taken from each row's
    ''' item string. On the first match it shows a duplicate message and returns focus to target.
    ''' </summary>
    Function checkrepeat(ByRef target As Control, ByRef target1 As DataGridView) As Object
        On Error Resume Next
        Dim i As Integer
        Dim u As Integer
        Dim str As Object
        Dim colstr As String
        Dim t As Object
        Dim itemlist As Object
        For i = 0 To target1.RowCount - 1
            str = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(target1, i)
            ' A row with no item string ends the whole scan, not just that row.
            If IsNothing(str) Then Exit Function
            ' Scans the row string from its end to find its last space. u stays at that position,
            ' or becomes 0 if no space is found.
            For u = Len(str) To 1 Step -1
                colstr = Mid(str, u, 1)
                If colstr = " " Then
                    Exit For
                End If
            Next
            t = LTrim(RTrim(itemlist(str, u)))
            If Trim(target.Text) = t Then
                If dgIn.Visible Then
                Else
                    dgIn.Visible = False
                End If
                MsgBox("Duplicate Product Not Allowed")
                target.Focus()
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' After the duplicate check against the output grid, blank fields get defaults: Text23 from
    ''' Text11, Text22 from Text29, and Text4 from Text13.
    ''' </summary>
    Private Sub Text37_LostFocus(sender As Object, e As EventArgs) Handles Text37.LostFocus
        On Error Resume Next
        checkrepeat(Text37, dgOut)
        If Text23.Text.Trim.Length = 0 Then Text23.Text = Trim(Text11.Text)
        If Text22.Text.Trim.Length = 0 Then Text22.Text = Trim(Text29.Text)
        If Val(Text4.Text) = 0 Then
            If Val(Text16.Text) = 0 Then
                Text4.Text = Trim(Text13.Text)
            Else
                ' Applies Text16 as a percentage discount; for example, Text13 = 200 and Text16 =
                ' 10 give 200 - 200 * 10 / 100 = 180.
                Text4.Text = Val(Text13.Text) - Val(Text13.Text) * Val(Text16.Text) / 100
            End If
        End If
        Text37.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text37_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text37.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        If Not SK_Strvalidate(Text37, Text36, "Pno1", "PName", "Product", G_Con, "") Then Cancel = True
    End Sub


    ''' <summary>
    ''' Lists work managers, meaning parties with accounttype 30 and status 'Continue', sorted by
    ''' name.
    ''' </summary>
    Private Sub Text39_DoubleClick(sender As Object, e As EventArgs) Handles Text39.DoubleClick
        On Error Resume Next
        Dim SqlStr As String
        ' District RIGHT OUTER JOIN the Party block keeps parties with no matching district, which
        ' then show blank district names. The 19 columns match the 19 headers, widths and
        ' alignments below.
        SqlStr = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist, Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin, Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2, Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & _
            "From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno " & _
            " where accounttype = 30 and status ='Continue' Order By Party.Pname"
        Dim Psql As String = "Code, Manager Name, City, District, DlNo, Address, Address, State, PINCode, BST No, CST No, Prefered By, Phone, Phone, Phone, FAX No, EMail, Account Group, Contact Person"
        Dim Str1 As String
        Str1 = "800, 3000, 2500, 2500, 1500, 2000, 2000, 2500, 1500, 1500, 1500, 2500, 1500, 1500, 1500, 1500, 2500, 2000, 2500"
        Dim saty As String
        saty = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        Call Sk_MultiColSelectionWindow(Text39, SqlStr, G_Con, txtproddate, Psql, Str1, saty, 1, 0, Nothing, "Work Manager Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text39, Text38, "PCode", "Pname", "Party", G_Con, "")
    End Sub

    ''' <summary>
    ''' Highlights the box and stores Text41's trimmed text in plan.
    ''' </summary>
    Private Sub Text39_GotFocus(sender As Object, e As EventArgs) Handles Text39.GotFocus
        On Error Resume Next
        Text39.SelectAll()
        Text39.BackColor = Color.Lime
        Dim AdoRs As ADODB.Recordset
        Dim Sql1 As String = String.Empty
        Dim Sql2 As String = String.Empty
        plan = Text41.Text.Trim.ToString
        Sql1 = "select count (*) as pp from party where accounttype = 30"
        AdoRs.Open(Sql1, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        Sql2 = "select party.*  from party where accounttype = 30"
        AdoRs.Open(Sql2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
    End Sub

    ''' <summary>
    ''' Same uppercase and Enter behaviour as Text33_KeyPress, applied to the work manager code.
    ''' </summary>
    Private Sub Text39_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text39.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 13 Then
            ' The picker opens when the box is empty or the code is not found as a Party PCode;
            ' otherwise Tab moves on.
            If Text39.Text = "" Or Not SK_Strvalidate(Text39, Text38, "PCode", "Pname", "Party", G_Con, "") Then
                KSql = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist, " & _
                    "Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin, Party.bstno as Bstno," & _
                    "Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2, Party.Phone3 As Ph3,Party.faxno As fax," & _
                    "Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join" & _
                    " (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno " & _
                    " where accounttype = 30 and status ='Continue' Order By Party.Pname"
                P_H = "Code, Manager Name, City, District, DlNo, Address, Address, State, PINCode, BST No, CST No, Prefered By, Phone, Phone, Phone, FAX No, EMail, Account Group, Contact Person"
                P_W = "800, 3000, 2500, 2500, 1500, 2000, 2000, 2500, 1500, 1500, 1500, 2500, 1500, 1500, 1500, 1500, 2500, 2000, 2500"
                P_A = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
                Call Sk_MultiColSelectionWindow(Text39, KSql, G_Con, txtproddate, P_H, P_W, P_A, 1, 0, Nothing, "Work Manager Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text39, Text38, "PCode", "Pname", "Party", G_Con, "")
            Else
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Esc sends focus back to the input product box.
    ''' </summary>
    Private Sub Text39_KeyDown(sender As Object, e As KeyEventArgs) Handles Text39.KeyDown
        On Error Resume Next
        If e.KeyCode = 27 Then 'ESC was pressed
            Text33.Focus()
        End If
        Call DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' The lookup result is not used to cancel, so focus can leave Text39 even when the code is not
    ''' found.
    ''' </summary>
    Private Sub Text39_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text39.Validating
        On Error Resume Next
        Call SK_Strvalidate(Text39, Text38, "PCode", "Pname", "Party", G_Con, "")
    End Sub

    ''' <summary>
    ''' PageDown triggers cmdok2's click, after the shared key handling has run.
    ''' </summary>
    Private Sub Text4_KeyDown(sender As Object, e As KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = Keys.Next Then
            cmdok2.PerformClick()
        End If
    End Sub
End Class
