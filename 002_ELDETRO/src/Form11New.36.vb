' Handles a double-click on a grid cell by treating the cell's text as a lookup key and opening
' the matching drill-down window. The text is tried first as a group name in groupaccount, then as
' a party name in party. If neither matches, it is split at its first dash into a prefix and a
' number, and the prefix picks the entry form to open. Each branch that acts pushes a row onto the
' shared DispStack/DispRecord arrays (label, form, the two period dates, a key) and sets the
' shared drildownvar flag. On Error Resume Next lets execution continue past any failing
' statement.
Imports ADODB

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

    ''' <summary>
    ''' The cell is read from the grid's current Row and Col. The selection must therefore already
    ''' be on the target cell when the event fires. The handler returns nothing; its effects are the
    ''' new forms and the pushed stack row.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' Any runtime error skips only the failing statement, and execution continues with the
        ' next one. A failed connection, query or form call therefore does not stop the later
        ' steps from running.
        On Error Resume Next
        ' These locals are declared As Object, so the string functions and comparisons applied to
        ' them below are late bound.
        Dim Trantype, colval, colt1 As Object
        Dim I As Object

        ' A fresh connection is opened on each double-click from the shared ADOStrcnn string. It
        ' is used only for the groupaccount and party lookups.
        Dim cnn As New ADODB.Connection
        cnn.Open(ADOStrcnn)
        Dim rsgc As New ADODB.Recordset
        Dim rsac As New ADODB.Recordset
        ' The flags are reset before routing. drildownvar ends True only in the party and
        ' prefixed-document branches, and it stays False when the text matches a group or nothing
        ' at all.
        Trantype = False
        drildownvar = False
        chkvar = False

        ' The raw cell text drives all routing. It may be a group name, a party name, or a
        ' reference such as 'SALE-125' whose part before the dash selects the form.
        colval = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)
        ' This captures the text of the active control's parent. ff starts as that same parent
        ' object, and it is what the document branches later store in column 1 of their stack row.
        colt1 = Me.ActiveControl.Parent.Text

        Dim ff As Object = Me.ActiveControl.Parent
        ' Single quotes are doubled so the SQL literal stays closed: a name A'B is sent as A''B.
        ' The match on groupname is exact.
        Dim Sele As Object = "select * from groupaccount where groupname='" & Replace(CStr(colval), "'", "''") & "'"
        ' A static cursor is used so RecordCount reports the actual row count. A forward-only
        ' cursor can return -1 instead.
        rsgc.Open(Sele, cnn, CursorTypeEnum.adOpenStatic)
        ' The group lookup comes first. A text that names both a group and a party is treated as a
        ' group.
        If rsgc.RecordCount > 0 Then
            ' A new Form11New replaces ff and is recorded in the stack row with the label
            ' 'TrailBalance '. This handler only creates and records it; nothing here shows or
            ' fills it.
            ff = New Form11New
            ' DispStack is incremented before writing, so row DispStack of DispRecord is the row
            ' just pushed. Column 0 is the label, 1 the form, 2 and 3 the cdt1/cdt2 dates and 4 a
            ' key.
            DispStack = DispStack + 1
            DispRecord(DispStack, 0) = "TrailBalance "
            DispRecord(DispStack, 1) = ff
            DispRecord(DispStack, 2) = CStr(cdt1)
            DispRecord(DispStack, 3) = CStr(cdt2)

            ' Str puts a leading space before a non-negative number, so a groupaccno of 12 is
            ' stored as ' 12'. The same holds for pcode in the party branch.
            DispRecord(DispStack, 4) = Str(rsgc.Fields("groupaccno").Value)
            drildownvar = False
        Else
            ' This is reached only when no group row matched. The same quote doubling is applied
            ' before matching party.pname exactly.
            Sele = "select * from party where pname='" & Replace(CStr(colval), "'", "''") & "'"
            rsac.Open(Sele, cnn, CursorTypeEnum.adOpenStatic)
            ' A party match pushes a 'Ledger ' row keyed by pcode. It then hands Ledger the new
            ' form, the same cdt1/cdt2 range, the pcode and a final argument of 0.
            If rsac.RecordCount > 0 Then
                Dim frm11 As Form11New
                frm11 = New Form11New
                DispStack = DispStack + 1
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = frm11
                DispRecord(DispStack, 2) = CStr(cdt1)
                DispRecord(DispStack, 3) = CStr(cdt2)
                DispRecord(DispStack, 4) = Str(rsac.Fields("pcode").Value)
                ' The flag is raised before Ledger is called, so it is already True while that
                ' call runs.
                drildownvar = True
                Ledger(frm11, cdt1, cdt2, rsac.Fields("pcode").Value, 0)
            Else
                I = InStr(colval, "-")
                If I > 0 Then
                    Dim colr1, colr2 As Object
                    ' This is the text before the first dash, trimmed on both sides: 'SALE - 125'
                    ' gives colr1 'SALE'.
                    colr1 = LTrim(RTrim(Mid(colval, 1, I - 1)))
                    ' This is everything after the first dash, trimmed. 'TMR-4-A' gives I = 4 and
                    ' colr2 '4-A', and colr2 is what each branch passes on as the document number.
                    colr2 = LTrim(RTrim(Mid(colval, I + 1)))

                    ' The prefix comparison is case-insensitive because colr1 is upper-cased, and
                    ' the constant side is already upper case. The branches are tested in order,
                    ' the first match wins, and an unknown prefix does nothing.
                    If LTrim(UCase(colr1)) = LTrim(RTrim(UCase("JRL"))) Then
                        ' Document rows store ff (the grid's parent) in column 1 rather than the
                        ' form being opened. Column 4 holds I, the dash position: for 'JRL-77'
                        ' that is 4.
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Journal Modify"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        ' UseMultiWindow is a shared setting and is set True just before the test.
                        ' That means the New branch runs and each drill-down gets its own form
                        ' instance. The value stays True after this handler returns.
                        UseMultiWindow = True
                        Dim frm888 As Form888
                        If UseMultiWindow = True Then
                            frm888 = New Form888
                        Else
                            frm888 = Form888
                        End If
                        drildownvar = True
                        upstackmodify = False
                        ' Each branch passes the rights check a specific menu item of pms.MDIForm1
                        ' together with the new form. The two trailing arguments are 0 in every
                        ' branch.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuaccjouent, frm888, 0, 0)
                        ' This branch does not show frm888 itself. JournalLoad receives colr2 as
                        ' its third argument, with 0 and Nothing for the others.
                        JournalLoad(0, Nothing, colr2, Nothing)

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("VHR"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Voucher Modify"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm7jk As Form7JK
                        If UseMultiWindow = True Then
                            frm7jk = New Form7JK
                        Else
                            frm7jk = Form7JK
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuvocmainent, frm7jk, 0, 0)
                        ' The voucher is opened through jkShowVoucherEntry with the shared G_Con
                        ' connection, LoginOperator, this form and colr2. frm7jk is used here only
                        ' in the rights check.
                        jkShowVoucherEntry(G_Con, LoginOperator, Me, colr2)

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("MRT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Receipt Modify"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm8 As Form8
                        If UseMultiWindow = True Then
                            frm8 = New Form8
                        Else
                            frm8 = Form8
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuaccmoneyent, frm8, 0, 0)
                        ' Show runs before Text1 is filled and ShowMoney is called, so the form
                        ' has loaded before the number is placed and the money data is shown.
                        frm8.Show()
                        frm8.Text1.Text = colr2
                        ShowMoney(frm8, 0, colr2)

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("SALE"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Sale Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3 As Form3
                        If UseMultiWindow = True Then
                            frm3 = New Form3
                        Else
                            frm3 = Form3
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusaleent, frm3, 0, 0)
                        frm3.Show()
                        ' Form3_Shown is called directly after Show, and Combo17 is then disabled.
                        ' DoEvents lets pending window messages run before Text5 receives the
                        ' number, so the number is written after that setup.
                        frm3.Form3_Shown()
                        frm3.Combo17.Enabled = False
                        Application.DoEvents()
                        frm3.Text5.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("PUR"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Purchase Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm2 As Form2
                        If UseMultiWindow = True Then
                            frm2 = New Form2
                        Else
                            frm2 = Form2
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnupurent, frm2, 0, 0)
                        frm2.Show()
                        ' The Tag is reset to 0 before the Text assignment, so it already holds 0
                        ' when Text26 changes.
                        frm2.Text26.Tag = 0
                        frm2.Text26.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("CDT"))) Then
                        ' The remaining prefixes follow one sequence: push a row, create the form,
                        ' check rights against a menu item, Show, then write colr2. The text box
                        ' that receives colr2 differs per form (Text5, Text6 or Text26). Showing
                        ' first guarantees the form has loaded before its controls are set.
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Credit Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm12 As Form12
                        If UseMultiWindow = True Then
                            frm12 = New Form12
                        Else
                            frm12 = Form12
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuacccreent, frm12, 0, 0)
                        frm12.Show()
                        frm12.Text6.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("DBT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Debit Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm1300 As Form1300
                        If UseMultiWindow = True Then
                            frm1300 = New Form1300
                        Else
                            frm1300 = Form1300
                        End If
                        drildownvar = True
                        upstackmodify = False
                        ' For DBT the rights check uses the mnusettret menu item, so this form's
                        ' access follows that item's permissions.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusettret, frm1300, 0, 0)
                        frm1300.Show()
                        frm1300.Text6.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("TOUT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "T.Sale Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm1101 As Form1101
                        If UseMultiWindow = True Then
                            frm1101 = New Form1101
                        Else
                            frm1101 = Form1101
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetttraoutent, frm1101, 0, 0)
                        frm1101.Show()
                        frm1101.Text5.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("TIN"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "T.Purchase Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm1201 As Form1201
                        If UseMultiWindow = True Then
                            frm1201 = New Form1201
                        Else
                            frm1201 = Form1201
                        End If
                        drildownvar = True
                        upstackmodify = False
                        ' For TIN the number goes into Text26 of Form1201, not Text5, which
                        ' matches the box used for PUR on Form2.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetstockinent, frm1201, 0, 0)
                        frm1201.Show()
                        frm1201.Text26.Text = colr2

                    ElseIf LTrim(UCase(colr1)) = LTrim(RTrim(UCase("SCHA"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Approval/Slip Edit"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm333 As Form333
                        If UseMultiWindow = True Then
                            frm333 = New Form333
                        Else
                            frm333 = Form333
                        End If
                        drildownvar = True
                        upstackmodify = False
                        ' SCHA and PACK both open Form333 and check rights against
                        ' mnusalepackingent. The two prefixes therefore reach the same entry
                        ' screen with different stack labels.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusalepackingent, frm333, 0, 0)
                        frm333.Show()
                        frm333.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("RPLIN")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Replacement IN"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm4101 As Form4101
                        If UseMultiWindow = True Then
                            frm4101 = New Form4101
                        Else
                            frm4101 = Form4101
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetreplin, frm4101, 0, 0)
                        frm4101.Show()
                        frm4101.Text6.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("RPLOUT")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Replacement OUT"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm4103 As Form4103
                        If UseMultiWindow = True Then
                            frm4103 = New Form4103
                        Else
                            frm4103 = Form4103
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetreplout, frm4103, 0, 0)
                        frm4103.Show()
                        frm4103.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("MJRL")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Multi Journal"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        ' Each Dim inside an ElseIf block is local to that block. This frm4103,
                        ' like the later frm33, therefore does not clash with the variable of the
                        ' same name in another branch.
                        Dim frm4103 As Form4103
                        If UseMultiWindow = True Then
                            frm4103 = New Form4103
                        Else
                            frm4103 = Form4103
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuaccmultivoucher, frm4103, 0, 0)
                        frm4103.Show()
                        frm4103.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("CHA")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Challan"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm21 As Form21
                        If UseMultiWindow = True Then
                            frm21 = New Form21
                        Else
                            frm21 = Form21
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnupurchallan, frm21, 0, 0)
                        frm21.Show()
                        frm21.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("SRT")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Shortage"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3105 As Form3105
                        If UseMultiWindow = True Then
                            frm3105 = New Form3105
                        Else
                            frm3105 = Form3105
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetsht, frm3105, 0, 0)
                        frm3105.Show()
                        frm3105.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("SUR")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Stock Surplus"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3103 As Form3103
                        If UseMultiWindow = True Then
                            frm3103 = New Form3103
                        Else
                            frm3103 = Form3103
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetsur, frm3103, 0, 0)
                        frm3103.Show()
                        frm3103.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("HLD")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Stock Hold"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3107 As Form3107
                        If UseMultiWindow = True Then
                            frm3107 = New Form3107
                        Else
                            frm3107 = Form3107
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusethold, frm3107, 0, 0)
                        frm3107.Show()
                        frm3107.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("REL")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Stock Release"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3109 As Form3109
                        If UseMultiWindow = True Then
                            frm3109 = New Form3109
                        Else
                            frm3109 = Form3109
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnurptstockrelease, frm3109, 0, 0)
                        frm3109.Show()
                        frm3109.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("QUO")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Quotation"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm33 As Form33
                        If UseMultiWindow = True Then
                            frm33 = New Form33
                        Else
                            frm33 = Form33
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetquotation, frm33, 0, 0)
                        frm33.Show()
                        frm33.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("BREK")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Breakage / Expiry"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm3101 As Form3101
                        If UseMultiWindow = True Then
                            frm3101 = New Form3101
                        Else
                            frm3101 = Form3101
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusetgod, frm3101, 0, 0)
                        frm3101.Show()
                        frm3101.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("SAMP")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Sample Distribution"
                        DispRecord(DispStack, 1) = ff
                        ' Unlike the other branches, the dates are stored here without CStr.
                        ' Columns 2 and 3 of this row hold cdt1 and cdt2 in whatever type those
                        ' values have.
                        DispRecord(DispStack, 2) = cdt1
                        DispRecord(DispStack, 3) = cdt2
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        Dim frm305 As Form305
                        If UseMultiWindow = True Then
                            frm305 = New Form305
                        Else
                            frm305 = Form305
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusalesample, frm305, 0, 0)
                        frm305.Show()
                        frm305.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("PACK")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Packing Slip / Challan"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        UseMultiWindow = True
                        ' frm33 here is typed Form333, not the Form33 used by QUO above. Block
                        ' scoping keeps the two separate.
                        Dim frm33 As Form333
                        If UseMultiWindow = True Then
                            frm33 = New Form333
                        Else
                            frm33 = Form333
                        End If
                        drildownvar = True
                        upstackmodify = False
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusalepackingent, frm33, 0, 0)
                        frm33.Show()
                        frm33.Text5.Text = colr2

                    ElseIf Trim(UCase(colr1)) = Trim(UCase("TMR")) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Multi Voucher / M Journal"
                        DispRecord(DispStack, 1) = ff
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = I
                        ' TMR is the only prefix that does not set UseMultiWindow itself. Whether
                        ' a new SK_FrmMultiVoucher or the default instance is used depends on the
                        ' shared flag's current value.
                        Dim frmmov As SK_FrmMultiVoucher

                        ' Any earlier prefixed drill-down has left UseMultiWindow True, and in
                        ' that case this branch also creates a new instance.
                        If UseMultiWindow = True Then
                            frmmov = New SK_FrmMultiVoucher
                        Else
                            frmmov = SK_FrmMultiVoucher
                        End If
                        drildownvar = True
                        upstackmodify = False
                        ' TMR checks rights against the same mnuaccmultivoucher item as MJRL, but
                        ' it opens SK_FrmMultiVoucher and writes the number into its Text5.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnuaccmultivoucher, frmmov, 0, 0)
                        frmmov.Show()
                        frmmov.Text5.Text = colr2
                    End If
                End If
            End If
        End If
    End Sub
End Class
