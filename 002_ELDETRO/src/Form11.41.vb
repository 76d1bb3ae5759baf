' Handles a double-click on a cell of this form's report grid by working out what the clicked text
' names and opening the matching view for it. The text is tried first as an account group name,
' then as a party name, and otherwise it is split at its first hyphen into a document prefix and a
' document number. Each match pushes a new entry onto the shared DispStack/DispRecord navigation
' stack, holding a label, a form, the report period cdt1 to cdt2 and a key. The shared flags
' drildownvar and upstackmodify are set before the target is opened. For a document prefix, the
' menu item for that document type is passed with a new editor to Sk_GetMenuRight, and the editor
' then receives the number through a text box or a loader module.
Option Strict Off
Option Explicit On
Imports PmsUserRightsNet4.Sk_ModOperator
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Reads the current grid cell and classifies its text against the groupaccount table, then the
	''' party table, then a fixed set of document prefixes, and acts on the first kind that matches.
	''' If the text matches no group and no party and has no hyphen or an unknown prefix, nothing is
	''' pushed and nothing is opened. The three flags reset at the start then stay False.
	''' </summary>
	Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' With On Error Resume Next, a runtime error in any statement below, such as a failed
        ' query, a missing field or a missing control, does not stop the handler. Execution
        ' carries on with the statement after the one that failed, so later steps of a branch
        ' still run after an earlier step has raised an error.
        On Error Resume Next
        ' These locals are late-bound Objects. nid first holds SQL text and is later reused for
        ' the prefix cut from the cell text. lid receives the document number after the hyphen,
        ' and pid the position of that hyphen. Id keeps the raw cell text throughout.
        Dim y As Object, Id As Object, nid As Object, Nd As Object, am As Object, lid As Object, pid As Object
        ' A fresh ADO connection is opened on every double-click from the shared connection string
        ' ADOStrcnn. Both lookups below run on this one connection.
        Dim a As New ADODB.Connection
        a.Open(ADOStrcnn)
        ' r1 holds the group lookup and r2 the party lookup. r2 is opened only when r1 returned no
        ' row, so each click runs at most two queries.
        Dim r1 As New ADODB.Recordset
        Dim r2 As New ADODB.Recordset
        y = False
        ' The flags are cleared before classification so that each click starts from the same
        ' state. The ledger branch and every document branch set drildownvar back to True. The
        ' group branch explicitly leaves it False.
        drildownvar = False
        chkvar = False
        ' Id is the text of the cell at the current row and column, so the column that was clicked
        ' decides what gets looked up. It can be a group name, a party name or a prefixed document
        ' reference such as 'SALE - 1024'.
        Id = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)
        Nd = Me.ActiveControl.Parent.Text
        ' myfm starts as the parent of the focused control, which after a grid double-click is the
        ' grid's container. Every document branch stores this container in column 1 of its stack
        ' entry. The group branch replaces myfm with a new Form11 before storing it.
        Dim myfm As Object = Me.ActiveControl.Parent
        ' Single quotes in the cell text are doubled before the text goes inside the SQL literal.
        ' A name containing an apostrophe therefore still forms one string literal; for example
        ' A'B is sent as 'A''B'.
        nid = "select * from groupaccount where groupname='" & Replace(CStr(Id), "'", "''") & "'"
        ' A static cursor is used because ADO reports a real RecordCount for it. A forward-only
        ' cursor would report -1, and the greater-than-zero test below could then never pass.
        r1.Open(nid, a, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Group names are checked before party names, so a text present in both the groupaccount
        ' and party tables is handled as a group. The party lookup never runs for it.
        If r1.RecordCount > 0 Then
            ' A new Form11 is created for the group and replaces the clicked container in myfm.
            ' The stack entry therefore refers to the new report window rather than to the window
            ' that was double-clicked.
            myfm = New Form11
            ' DispStack is the index of the top entry in the shared two-dimensional DispRecord
            ' table. It is raised by one before the entry is written, so each drill-down adds
            ' exactly one level on top of whatever is already on the stack.
            DispStack = DispStack + 1
            ' Each entry fills five columns: 0 a label naming the view, 1 the form, 2 and 3 the
            ' period bounds, and 4 a key. This label, like 'Ledger ' below, ends in a space, so
            ' any code that matches labels must use the same text, trailing space included.
            DispRecord(DispStack, 0) = "TrailBalance "
            DispRecord(DispStack, 1) = myfm
            ' The period of the current report is copied from cdt1 and cdt2 as strings. The pushed
            ' level therefore remembers the date range that was on screen when the user drilled
            ' down.
            DispRecord(DispStack, 2) = CStr(cdt1)
            DispRecord(DispStack, 3) = CStr(cdt2)
            ' The group key is groupaccno turned into text with Str. For a non-negative number Str
            ' puts a leading space before the digits, so 12 is stored as ' 12'.
            DispRecord(DispStack, 4) = Str(r1.Fields("groupaccno").Value)
            ' drildownvar stays False for a group, which is the only matched case that does not
            ' raise it.
            drildownvar = False
        Else
            ' This is reached only when no group matched. The same escaped text is then looked up
            ' as a party name in the party table.
            nid = "select * from party where pname='" & Replace(CStr(Id), "'", "''") & "'"
            r2.Open(nid, a, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' A matched party is shown as a ledger in a new Form11. The stack entry and the ledger
            ' call both use this same new form.
            If r2.RecordCount > 0 Then
                ' The ledger form goes into its own variable nfm, so myfm still holds the clicked
                ' container. nfm is what gets recorded in column 1 and filled by Ledger.
                Dim nfm As New Form11
                DispStack = DispStack + 1
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = nfm
                DispRecord(DispStack, 2) = CStr(cdt1)
                DispRecord(DispStack, 3) = CStr(cdt2)
                ' The party key pcode is stored through Str, as groupaccno is for groups. If pcode
                ' is numeric, the stored text carries the same leading space for non-negative
                ' values.
                DispRecord(DispStack, 4) = Str(r2.Fields("pcode").Value)
                ' drildownvar is raised before Ledger runs, so it is already True while the ledger
                ' is being built into nfm.
                drildownvar = True
                ' Ledger receives the new form, the current period cdt1 to cdt2, the raw pcode
                ' field value rather than the Str text pushed onto the stack, and 0 as its last
                ' argument.
                Ledger(nfm, cdt1, cdt2, r2.Fields("pcode").Value, 0)
            Else
                ' Text that is neither a group nor a party is treated as a document reference of
                ' the form PREFIX-NUMBER. InStr returns the 1-based position of the first hyphen,
                ' or 0 when there is none. With 0, the If below is skipped and nothing is opened.
                pid = InStr(Id, "-")
                If pid > 0 Then
                    ' For 'SALE - 1024', pid is 6. Mid(Id, 1, 5) gives 'SALE ', which trims to
                    ' 'SALE', and Mid(Id, 7) gives ' 1024', which trims to '1024'. For 'SALE-12-A'
                    ' only the first hyphen splits, so lid is '12-A'. A leading hyphen gives pid 1
                    ' and an empty prefix that matches no case.
                    nid = LTrim(RTrim(Mid(Id, 1, pid - 1)))
                    lid = LTrim(RTrim(Mid(Id, pid + 1)))
                    ' Each prefix is tested in its own Select Case nested inside the Case Else of
                    ' the one before. The tests run in the order JRL, VHR, MRT, SALE, PUR, CDT,
                    ' DBT, TOUT, TIN, SCHA, RPLIN, RPLOUT, MJRL, CHA, SRT, SUR, HLD, REL, QUO,
                    ' BREK, SAMP, PACK. An unknown prefix falls through all 22 levels without
                    ' effect. UCase makes the match case-insensitive, so 'jrl-5' matches JRL.
                    Select Case LTrim(UCase(nid))
                        ' The Case value is built from a literal, so it evaluates to the bare
                        ' upper-case prefix JRL. The selector only needs LTrim because nid was
                        ' already trimmed at both ends when it was split off.
                        Case LTrim(RTrim(UCase("JRL")))
                            ' A journal reference pushes a 'Journal Modify' level. Its form column
                            ' holds the clicked container from myfm, not the journal editor
                            ' created below.
                            DispStack = DispStack + 1
                            DispRecord(DispStack, 0) = "Journal Modify"
                            DispRecord(DispStack, 1) = myfm
                            DispRecord(DispStack, 2) = CStr(cdt1)
                            DispRecord(DispStack, 3) = CStr(cdt2)
                            ' Column 4 receives pid, the position of the hyphen in the cell text;
                            ' for 'JRL-125' that is 4. The number 125 itself travels to the loader
                            ' only through lid.
                            DispRecord(DispStack, 4) = pid
                            ' UseMultiWindow is set True immediately before the test. Creation
                            ' therefore takes the New branch, and each drill-down builds its own
                            ' Form888 rather than using the form's default instance.
                            UseMultiWindow = True
                            Dim mybox As Form888
                            If UseMultiWindow = True Then
                                mybox = New Form888
                            Else
                                mybox = Form888
                            End If
                            ' The flags are set before the journal is loaded. Any code that runs
                            ' during loading therefore already sees drildownvar True and
                            ' upstackmodify False.
                            drildownvar = True
                            upstackmodify = False
                            ' The journal-entry menu item is read from MDIForm1 into a local
                            ' variable. It is passed with the new Form888 to Sk_GetMenuRight, and
                            ' then assigned back, so whatever that call leaves in the variable
                            ' becomes MDIForm1's item.
                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnuaccjouent
                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                            MDIForm1.mnuaccjouent = mymenuitem

                            ' The journal is loaded by P_ModJournal.JournalLoad, with 0 first,
                            ' Nothing second, the document number lid third and vbNullString last.
                            ' For 'JRL-125', lid is '125'.
                            Call P_ModJournal.JournalLoad(0, Nothing, lid, vbNullString)
                        Case Else
                            Select Case LTrim(UCase(nid))
                                ' A voucher reference uses the same sequence with the label
                                ' 'Voucher Modify', a new Form7JK and the mnuvocmainent menu item.
                                ' For 'VHR-9', pid is 4 and lid is '9'.
                                Case LTrim(RTrim(UCase("VHR")))
                                    DispStack = DispStack + 1
                                    DispRecord(DispStack, 0) = "Voucher Modify"
                                    DispRecord(DispStack, 1) = myfm
                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                    DispRecord(DispStack, 4) = pid
                                    ' As in the journal branch, this assignment directly before
                                    ' the test makes each voucher drill-down build a separate
                                    ' Form7JK.
                                    UseMultiWindow = True
                                    Dim mybox As Form7JK
                                    If UseMultiWindow = True Then
                                        mybox = New Form7JK
                                    Else
                                        mybox = Form7JK
                                    End If
                                    drildownvar = True
                                    upstackmodify = False
                                    ' The voucher-entry menu item takes the same round trip
                                    ' through Sk_GetMenuRight with the new Form7JK, and the result
                                    ' is written back to MDIForm1.mnuvocmainent.
                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnuvocmainent
                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                    MDIForm1.mnuvocmainent = mymenuitem

                                    ' The voucher is opened by P_ModVoucher.jkShowVoucherEntry. It
                                    ' receives the shared connection G_Con, the logged-in
                                    ' operator, this report form as Me, and the voucher number
                                    ' lid.
                                    Call P_ModVoucher.jkShowVoucherEntry(G_Con, LoginOperator, Me, lid)
                                Case Else
                                    Select Case LTrim(UCase(nid))
                                        ' A receipt reference pushes 'Receipt Modify' and builds a
                                        ' new Form8, paired with the mnuaccmoneyent menu item. For
                                        ' 'MRT-300', pid is 4 and lid is '300'.
                                        Case LTrim(RTrim(UCase("MRT")))
                                            DispStack = DispStack + 1
                                            DispRecord(DispStack, 0) = "Receipt Modify"
                                            DispRecord(DispStack, 1) = myfm
                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                            DispRecord(DispStack, 4) = pid
                                            UseMultiWindow = True
                                            Dim mybox As Form8
                                            If UseMultiWindow = True Then
                                                mybox = New Form8
                                            Else
                                                mybox = Form8
                                            End If
                                            drildownvar = True
                                            upstackmodify = False
                                            ' The money-entry menu item goes through
                                            ' Sk_GetMenuRight with the new Form8 before the form
                                            ' is shown, and the returned item replaces
                                            ' MDIForm1.mnuaccmoneyent.
                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnuaccmoneyent
                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                            MDIForm1.mnuaccmoneyent = mymenuitem

                                            ' The form is shown first, then its Text1 receives the
                                            ' number, and only then is P_ModMoney.ShowMoney called
                                            ' with that same form, 0 and lid. ShowMoney therefore
                                            ' runs against a visible form whose Text1 already
                                            ' holds the receipt number.
                                            mybox.Show()
                                            mybox.Text1.Text = lid
                                            Call P_ModMoney.ShowMoney(mybox, 0, lid)
                                        Case Else
                                            Select Case LTrim(UCase(nid))
                                                ' A sale reference pushes 'Sale Edit' and builds a
                                                ' new Form3 under the mnusaleent menu item. For
                                                ' 'SALE-1024', pid is 5 and lid is '1024'.
                                                Case LTrim(RTrim(UCase("SALE")))
                                                    DispStack = DispStack + 1
                                                    DispRecord(DispStack, 0) = "Sale Edit"
                                                    DispRecord(DispStack, 1) = myfm
                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                    DispRecord(DispStack, 4) = pid
                                                    UseMultiWindow = True
                                                    Dim mybox As Form3
                                                    If UseMultiWindow = True Then
                                                        mybox = New Form3
                                                    Else
                                                        mybox = Form3
                                                    End If
                                                    drildownvar = True
                                                    upstackmodify = False
                                                    ' The sale-entry menu item makes the same round trip
                                                    ' through Sk_GetMenuRight with the new Form3 and is
                                                    ' written back to MDIForm1.mnusaleent.
                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusaleent
                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                    MDIForm1.mnusaleent = mymenuitem

                                                    ' After Show, the form's Form3_Shown routine is
                                                    ' called directly on this instance and Combo17 is
                                                    ' disabled. This setup is completed before the bill
                                                    ' number is written.
                                                    mybox.Show()
                                                    mybox.Form3_Shown()
                                                    mybox.Combo17.Enabled = False
                                                    ' DoEvents lets window messages queued by Show and
                                                    ' the setup above be processed before Text5 receives
                                                    ' the number. The number assignment is the last step
                                                    ' of this branch.
                                                    System.Windows.Forms.Application.DoEvents()
                                                    mybox.Text5.Text = lid
                                                Case Else
                                                    Select Case LTrim(UCase(nid))
                                                        ' A purchase reference pushes 'Purchase Edit' and
                                                        ' builds a new Form2 under mnupurent. For 'PUR-56',
                                                        ' pid is 4 and lid is '56'.
                                                        Case LTrim(RTrim(UCase("PUR")))
                                                            DispStack = DispStack + 1
                                                            DispRecord(DispStack, 0) = "Purchase Edit"
                                                            DispRecord(DispStack, 1) = myfm
                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                            DispRecord(DispStack, 4) = pid
                                                            UseMultiWindow = True
                                                            Dim mybox As Form2
                                                            If UseMultiWindow = True Then
                                                                mybox = New Form2
                                                            Else
                                                                mybox = Form2
                                                            End If
                                                            drildownvar = True
                                                            upstackmodify = False
                                                            ' The purchase-entry menu item goes through
                                                            ' Sk_GetMenuRight with the new Form2 and is written
                                                            ' back before the form is shown.
                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnupurent
                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                            MDIForm1.mnupurent = mymenuitem

                                                            mybox.Show()
                                                            ' Text26.Tag is set to 0 before the number is
                                                            ' written. Any handler on Text26 that reads Tag
                                                            ' while the text changes therefore sees 0. This form
                                                            ' takes the number in Text26, not Text5.
                                                            mybox.Text26.Tag = 0
                                                            mybox.Text26.Text = lid
                                                        Case Else
                                                            Select Case LTrim(UCase(nid))
                                                                ' A credit reference pushes 'Credit Edit' and builds
                                                                ' a new Form12 under mnuacccreent. For 'CDT-7', pid
                                                                ' is 4 and lid is '7'.
                                                                Case LTrim(RTrim(UCase("CDT")))
                                                                    DispStack = DispStack + 1
                                                                    DispRecord(DispStack, 0) = "Credit Edit"
                                                                    DispRecord(DispStack, 1) = myfm
                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                    DispRecord(DispStack, 4) = pid
                                                                    UseMultiWindow = True
                                                                    Dim mybox As Form12
                                                                    If UseMultiWindow = True Then
                                                                        mybox = New Form12
                                                                    Else
                                                                        mybox = Form12
                                                                    End If
                                                                    drildownvar = True
                                                                    upstackmodify = False
                                                                    ' The credit-entry menu item makes the same round
                                                                    ' trip through Sk_GetMenuRight with the new Form12
                                                                    ' and is written back to MDIForm1.
                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnuacccreent
                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                    MDIForm1.mnuacccreent = mymenuitem

                                                                    ' Form12 is shown before its Text6 receives the
                                                                    ' number. In this branch, Text6 is the only place
                                                                    ' the credit number is passed to the form.
                                                                    mybox.Show()
                                                                    mybox.Text6.Text = lid
                                                                Case Else
                                                                    Select Case LTrim(UCase(nid))
                                                                        ' A debit reference pushes 'Debit Edit' and builds a
                                                                        ' new Form1300, paired with the mnusettret menu
                                                                        ' item. For 'DBT-8', pid is 4 and lid is '8'.
                                                                        Case LTrim(RTrim(UCase("DBT")))
                                                                            DispStack = DispStack + 1
                                                                            DispRecord(DispStack, 0) = "Debit Edit"
                                                                            DispRecord(DispStack, 1) = myfm
                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                            DispRecord(DispStack, 4) = pid
                                                                            UseMultiWindow = True
                                                                            Dim mybox As Form1300
                                                                            If UseMultiWindow = True Then
                                                                                mybox = New Form1300
                                                                            Else
                                                                                mybox = Form1300
                                                                            End If
                                                                            drildownvar = True
                                                                            upstackmodify = False
                                                                            ' mnusettret goes through Sk_GetMenuRight with the
                                                                            ' new Form1300 before the form is shown, and the
                                                                            ' returned item replaces it on MDIForm1.
                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusettret
                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                            MDIForm1.mnusettret = mymenuitem

                                                                            ' Like the credit branch, the debit form takes the
                                                                            ' number in Text6 after it has been shown.
                                                                            mybox.Show()
                                                                            mybox.Text6.Text = lid
                                                                        Case Else
                                                                            Select Case LTrim(UCase(nid))
                                                                                ' A TOUT reference pushes 'T.Sale Edit' and builds a
                                                                                ' new Form1101 under mnusetttraoutent. For
                                                                                ' 'TOUT-77', pid is 5 and lid is '77'.
                                                                                Case LTrim(RTrim(UCase("TOUT")))
                                                                                    DispStack = DispStack + 1
                                                                                    DispRecord(DispStack, 0) = "T.Sale Edit"
                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                    DispRecord(DispStack, 4) = pid
                                                                                    UseMultiWindow = True
                                                                                    Dim mybox As Form1101
                                                                                    If UseMultiWindow = True Then
                                                                                        mybox = New Form1101
                                                                                    Else
                                                                                        mybox = Form1101
                                                                                    End If
                                                                                    drildownvar = True
                                                                                    upstackmodify = False
                                                                                    ' mnusetttraoutent makes the same round trip through
                                                                                    ' Sk_GetMenuRight with the new Form1101 and is
                                                                                    ' written back.
                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetttraoutent
                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                    MDIForm1.mnusetttraoutent = mymenuitem

                                                                                    ' Form1101 is shown first, then its Text5 receives
                                                                                    ' the number.
                                                                                    mybox.Show()
                                                                                    mybox.Text5.Text = lid
                                                                                Case Else
                                                                                    Select Case LTrim(UCase(nid))
                                                                                        ' A TIN reference pushes 'T.Purchase Edit' and
                                                                                        ' builds a new Form1201 under mnusetstockinent. For
                                                                                        ' 'TIN-31', pid is 4 and lid is '31'.
                                                                                        Case LTrim(RTrim(UCase("TIN")))
                                                                                            DispStack = DispStack + 1
                                                                                            DispRecord(DispStack, 0) = "T.Purchase Edit"
                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                            DispRecord(DispStack, 4) = pid
                                                                                            UseMultiWindow = True
                                                                                            Dim mybox As Form1201
                                                                                            If UseMultiWindow = True Then
                                                                                                mybox = New Form1201
                                                                                            Else
                                                                                                mybox = Form1201
                                                                                            End If
                                                                                            drildownvar = True
                                                                                            upstackmodify = False
                                                                                            ' mnusetstockinent goes through Sk_GetMenuRight with
                                                                                            ' the new Form1201 and is written back before the
                                                                                            ' form is shown.
                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetstockinent
                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                            MDIForm1.mnusetstockinent = mymenuitem

                                                                                            ' Like the purchase branch, this form takes the
                                                                                            ' number in Text26, but without first setting its
                                                                                            ' Tag.
                                                                                            mybox.Show()
                                                                                            mybox.Text26.Text = lid
                                                                                        Case Else
                                                                                            Select Case LTrim(UCase(nid))

                                                                                                ' A SCHA reference pushes 'Approval/Slip Edit' and
                                                                                                ' builds a new Form333 under mnusalepackingent. The
                                                                                                ' PACK branch further down uses the same form type
                                                                                                ' and menu item with a different label. For
                                                                                                ' 'SCHA-14', pid is 5 and lid is '14'.
                                                                                                Case LTrim(RTrim(UCase("SCHA")))
                                                                                                    DispStack = DispStack + 1
                                                                                                    DispRecord(DispStack, 0) = "Approval/Slip Edit"
                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                    UseMultiWindow = True
                                                                                                    Dim mybox As Form333
                                                                                                    If UseMultiWindow = True Then
                                                                                                        mybox = New Form333
                                                                                                    Else
                                                                                                        mybox = Form333
                                                                                                    End If
                                                                                                    drildownvar = True
                                                                                                    upstackmodify = False
                                                                                                    ' mnusalepackingent makes the same round trip
                                                                                                    ' through Sk_GetMenuRight with this new Form333 and
                                                                                                    ' is written back to MDIForm1.
                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusalepackingent
                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                    MDIForm1.mnusalepackingent = mymenuitem

                                                                                                    ' Form333 is shown before its Text5 receives the
                                                                                                    ' number.
                                                                                                    mybox.Show()
                                                                                                    mybox.Text5.Text = lid
                                                                                                Case Else
                                                                                                    ' From this level onward, the selector and the case
                                                                                                    ' values use Trim instead of LTrim and LTrim(RTrim).
                                                                                                    ' nid is already trimmed at both ends and the
                                                                                                    ' literals contain no spaces, so the comparisons
                                                                                                    ' give the same results.
                                                                                                    Select Case Trim(UCase(nid))
                                                                                                        ' An RPLIN reference pushes 'Replacement IN' and
                                                                                                        ' builds a new Form4101 under mnusetreplin. For
                                                                                                        ' 'RPLIN-3', pid is 6 and lid is '3'.
                                                                                                        Case Trim(UCase("RPLIN"))
                                                                                                            DispStack = DispStack + 1
                                                                                                            DispRecord(DispStack, 0) = "Replacement IN"
                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                            UseMultiWindow = True
                                                                                                            Dim mybox As Form4101
                                                                                                            If UseMultiWindow = True Then
                                                                                                                mybox = New Form4101
                                                                                                            Else
                                                                                                                mybox = Form4101
                                                                                                            End If
                                                                                                            drildownvar = True
                                                                                                            upstackmodify = False
                                                                                                            ' mnusetreplin goes through Sk_GetMenuRight with the
                                                                                                            ' new Form4101 and is written back before the form
                                                                                                            ' is shown.
                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetreplin
                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                            MDIForm1.mnusetreplin = mymenuitem

                                                                                                            ' This form takes the number in Text6, as the credit
                                                                                                            ' and debit forms do.
                                                                                                            mybox.Show()
                                                                                                            mybox.Text6.Text = lid
                                                                                                        Case Else
                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                ' An RPLOUT reference pushes 'Replacement OUT' and
                                                                                                                ' builds a new Form4103 under mnusetreplout. For
                                                                                                                ' 'RPLOUT-4', pid is 7 and lid is '4'.
                                                                                                                Case Trim(UCase("RPLOUT"))
                                                                                                                    DispStack = DispStack + 1
                                                                                                                    DispRecord(DispStack, 0) = "Replacement OUT"
                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                    UseMultiWindow = True
                                                                                                                    Dim mybox As Form4103
                                                                                                                    If UseMultiWindow = True Then
                                                                                                                        mybox = New Form4103
                                                                                                                    Else
                                                                                                                        mybox = Form4103
                                                                                                                    End If
                                                                                                                    drildownvar = True
                                                                                                                    upstackmodify = False
                                                                                                                    ' mnusetreplout makes the same round trip through
                                                                                                                    ' Sk_GetMenuRight with the new Form4103 and is
                                                                                                                    ' written back.
                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetreplout
                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                    MDIForm1.mnusetreplout = mymenuitem
                                                                                                                    ' Form4103 is shown first, then its Text5 receives
                                                                                                                    ' the number.
                                                                                                                    mybox.Show()
                                                                                                                    mybox.Text5.Text = lid
                                                                                                                Case Else
                                                                                                                    Select Case Trim(UCase(nid))
                                                                                                                        ' An MJRL reference pushes 'Multi Journal' and is
                                                                                                                        ' paired with mnuaccmultivoucher. It builds a new
                                                                                                                        ' Form4103, the same form type used for RPLOUT. For
                                                                                                                        ' 'MJRL-20', pid is 5 and lid is '20'.
                                                                                                                        Case Trim(UCase("MJRL"))
                                                                                                                            DispStack = DispStack + 1
                                                                                                                            DispRecord(DispStack, 0) = "Multi Journal"
                                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                                            UseMultiWindow = True
                                                                                                                            Dim mybox As Form4103
                                                                                                                            If UseMultiWindow = True Then
                                                                                                                                mybox = New Form4103
                                                                                                                            Else
                                                                                                                                mybox = Form4103
                                                                                                                            End If
                                                                                                                            drildownvar = True
                                                                                                                            upstackmodify = False
                                                                                                                            ' mnuaccmultivoucher goes through Sk_GetMenuRight
                                                                                                                            ' with this Form4103 and is written back to MDIForm1
                                                                                                                            ' before the form is shown.
                                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnuaccmultivoucher
                                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                            MDIForm1.mnuaccmultivoucher = mymenuitem
                                                                                                                            ' As in the RPLOUT branch, the number goes into
                                                                                                                            ' Text5 after Show.
                                                                                                                            mybox.Show()
                                                                                                                            mybox.Text5.Text = lid
                                                                                                                        Case Else
                                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                                ' A CHA reference pushes 'Challan' and builds a new
                                                                                                                                ' Form21 under mnupurchallan. This form differs from
                                                                                                                                ' the Form333 used by SCHA and PACK. For 'CHA-11',
                                                                                                                                ' pid is 4 and lid is '11'.
                                                                                                                                Case Trim(UCase("CHA"))
                                                                                                                                    DispStack = DispStack + 1
                                                                                                                                    DispRecord(DispStack, 0) = "Challan"
                                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                                    UseMultiWindow = True
                                                                                                                                    Dim mybox As Form21
                                                                                                                                    If UseMultiWindow = True Then
                                                                                                                                        mybox = New Form21
                                                                                                                                    Else
                                                                                                                                        mybox = Form21
                                                                                                                                    End If
                                                                                                                                    drildownvar = True
                                                                                                                                    upstackmodify = False
                                                                                                                                    ' mnupurchallan makes the same round trip through
                                                                                                                                    ' Sk_GetMenuRight with the new Form21 and is written
                                                                                                                                    ' back.
                                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnupurchallan
                                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                    MDIForm1.mnupurchallan = mymenuitem

                                                                                                                                    ' Form21 is shown before its Text5 receives the
                                                                                                                                    ' number.
                                                                                                                                    mybox.Show()
                                                                                                                                    mybox.Text5.Text = lid
                                                                                                                                Case Else
                                                                                                                                    Select Case Trim(UCase(nid))
                                                                                                                                        ' An SRT reference pushes 'Shortage' and builds a
                                                                                                                                        ' new Form3105 under mnusetsht. For 'SRT-2', pid is
                                                                                                                                        ' 4 and lid is '2'.
                                                                                                                                        Case Trim(UCase("SRT"))
                                                                                                                                            DispStack = DispStack + 1
                                                                                                                                            DispRecord(DispStack, 0) = "Shortage"
                                                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                                                            UseMultiWindow = True
                                                                                                                                            Dim mybox As Form3105
                                                                                                                                            If UseMultiWindow = True Then
                                                                                                                                                mybox = New Form3105
                                                                                                                                            Else
                                                                                                                                                mybox = Form3105
                                                                                                                                            End If
                                                                                                                                            drildownvar = True
                                                                                                                                            upstackmodify = False
                                                                                                                                            ' mnusetsht goes through Sk_GetMenuRight with the
                                                                                                                                            ' new Form3105 and is written back to MDIForm1.
                                                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetsht
                                                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                            MDIForm1.mnusetsht = mymenuitem
                                                                                                                                            ' Form3105 is shown first, then its Text5 receives
                                                                                                                                            ' the number.
                                                                                                                                            mybox.Show()
                                                                                                                                            mybox.Text5.Text = lid
                                                                                                                                        Case Else
                                                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                                                ' A SUR reference pushes 'Stock Surplus' and builds
                                                                                                                                                ' a new Form3103 under mnusetsur. For 'SUR-6', pid
                                                                                                                                                ' is 4 and lid is '6'.
                                                                                                                                                Case Trim(UCase("SUR"))
                                                                                                                                                    DispStack = DispStack + 1
                                                                                                                                                    DispRecord(DispStack, 0) = "Stock Surplus"
                                                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                                                    UseMultiWindow = True
                                                                                                                                                    Dim mybox As Form3103
                                                                                                                                                    If UseMultiWindow = True Then
                                                                                                                                                        mybox = New Form3103
                                                                                                                                                    Else
                                                                                                                                                        mybox = Form3103
                                                                                                                                                    End If
                                                                                                                                                    drildownvar = True
                                                                                                                                                    upstackmodify = False
                                                                                                                                                    ' mnusetsur makes the same round trip through
                                                                                                                                                    ' Sk_GetMenuRight with the new Form3103 and is
                                                                                                                                                    ' written back.
                                                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetsur
                                                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                    MDIForm1.mnusetsur = mymenuitem

                                                                                                                                                    ' Form3103 is shown before its Text5 receives the
                                                                                                                                                    ' number.
                                                                                                                                                    mybox.Show()
                                                                                                                                                    mybox.Text5.Text = lid
                                                                                                                                                Case Else
                                                                                                                                                    Select Case Trim(UCase(nid))
                                                                                                                                                        ' An HLD reference pushes 'Stock Hold' and builds a
                                                                                                                                                        ' new Form3107 under mnusethold. For 'HLD-15', pid
                                                                                                                                                        ' is 4 and lid is '15'.
                                                                                                                                                        Case Trim(UCase("HLD"))
                                                                                                                                                            DispStack = DispStack + 1
                                                                                                                                                            DispRecord(DispStack, 0) = "Stock Hold"
                                                                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                                                                            UseMultiWindow = True
                                                                                                                                                            Dim mybox As Form3107
                                                                                                                                                            If UseMultiWindow = True Then
                                                                                                                                                                mybox = New Form3107
                                                                                                                                                            Else
                                                                                                                                                                mybox = Form3107
                                                                                                                                                            End If
                                                                                                                                                            drildownvar = True
                                                                                                                                                            upstackmodify = False
                                                                                                                                                            ' mnusethold goes through Sk_GetMenuRight with the
                                                                                                                                                            ' new Form3107 and is written back before the form
                                                                                                                                                            ' is shown.
                                                                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusethold
                                                                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                            MDIForm1.mnusethold = mymenuitem

                                                                                                                                                            ' Form3107 is shown first, then its Text5 receives
                                                                                                                                                            ' the number.
                                                                                                                                                            mybox.Show()
                                                                                                                                                            mybox.Text5.Text = lid
                                                                                                                                                        Case Else
                                                                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                                                                ' A REL reference pushes 'Stock Release' and builds
                                                                                                                                                                ' a new Form3109, paired with the mnurptstockrelease
                                                                                                                                                                ' menu item. For 'REL-16', pid is 4 and lid is '16'.
                                                                                                                                                                Case Trim(UCase("REL"))
                                                                                                                                                                    DispStack = DispStack + 1
                                                                                                                                                                    DispRecord(DispStack, 0) = "Stock Release"
                                                                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                                                                    UseMultiWindow = True
                                                                                                                                                                    Dim mybox As Form3109
                                                                                                                                                                    If UseMultiWindow = True Then
                                                                                                                                                                        mybox = New Form3109
                                                                                                                                                                    Else
                                                                                                                                                                        mybox = Form3109
                                                                                                                                                                    End If
                                                                                                                                                                    drildownvar = True
                                                                                                                                                                    upstackmodify = False
                                                                                                                                                                    ' mnurptstockrelease makes the same round trip
                                                                                                                                                                    ' through Sk_GetMenuRight with the new Form3109 and
                                                                                                                                                                    ' is written back.
                                                                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnurptstockrelease
                                                                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                                    MDIForm1.mnurptstockrelease = mymenuitem
                                                                                                                                                                    ' Form3109 is shown before its Text5 receives the
                                                                                                                                                                    ' number.
                                                                                                                                                                    mybox.Show()
                                                                                                                                                                    mybox.Text5.Text = lid
                                                                                                                                                                Case Else
                                                                                                                                                                    Select Case Trim(UCase(nid))
                                                                                                                                                                        ' A QUO reference pushes 'Quotation' and builds a
                                                                                                                                                                        ' new Form33 under mnusetquotation. For 'QUO-40',
                                                                                                                                                                        ' pid is 4 and lid is '40'.
                                                                                                                                                                        Case Trim(UCase("QUO"))
                                                                                                                                                                            DispStack = DispStack + 1
                                                                                                                                                                            DispRecord(DispStack, 0) = "Quotation"
                                                                                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                                                                                            DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                                            DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                                                                                            UseMultiWindow = True
                                                                                                                                                                            Dim mybox As Form33
                                                                                                                                                                            If UseMultiWindow = True Then
                                                                                                                                                                                mybox = New Form33
                                                                                                                                                                            Else
                                                                                                                                                                                mybox = Form33
                                                                                                                                                                            End If
                                                                                                                                                                            drildownvar = True
                                                                                                                                                                            upstackmodify = False
                                                                                                                                                                            ' mnusetquotation goes through Sk_GetMenuRight with
                                                                                                                                                                            ' the new Form33 and is written back to MDIForm1.
                                                                                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetquotation
                                                                                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                                            MDIForm1.mnusetquotation = mymenuitem
                                                                                                                                                                            ' Form33 is shown first, then its Text5 receives the
                                                                                                                                                                            ' number.
                                                                                                                                                                            mybox.Show()
                                                                                                                                                                            mybox.Text5.Text = lid
                                                                                                                                                                        Case Else
                                                                                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                                                                                ' A BREK reference pushes 'Breakage / Expiry' and
                                                                                                                                                                                ' builds a new Form3101, paired with the mnusetgod
                                                                                                                                                                                ' menu item. For 'BREK-5', pid is 5 and lid is '5'.
                                                                                                                                                                                Case Trim(UCase("BREK"))
                                                                                                                                                                                    DispStack = DispStack + 1
                                                                                                                                                                                    DispRecord(DispStack, 0) = "Breakage / Expiry"
                                                                                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                                                                                    UseMultiWindow = True
                                                                                                                                                                                    Dim mybox As Form3101
                                                                                                                                                                                    If UseMultiWindow = True Then
                                                                                                                                                                                        mybox = New Form3101
                                                                                                                                                                                    Else
                                                                                                                                                                                        mybox = Form3101
                                                                                                                                                                                    End If
                                                                                                                                                                                    drildownvar = True
                                                                                                                                                                                    upstackmodify = False
                                                                                                                                                                                    ' mnusetgod makes the same round trip through
                                                                                                                                                                                    ' Sk_GetMenuRight with the new Form3101 and is
                                                                                                                                                                                    ' written back before the form is shown.
                                                                                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusetgod

                                                                                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                                                    MDIForm1.mnusetgod = mymenuitem

                                                                                                                                                                                    ' Form3101 is shown before its Text5 receives the
                                                                                                                                                                                    ' number.
                                                                                                                                                                                    mybox.Show()
                                                                                                                                                                                    mybox.Text5.Text = lid
                                                                                                                                                                                Case Else
                                                                                                                                                                                    Select Case Trim(UCase(nid))
                                                                                                                                                                                        ' A SAMP reference pushes 'Sample Distribution' and
                                                                                                                                                                                        ' builds a new Form305 under mnusalesample. For
                                                                                                                                                                                        ' 'SAMP-12', pid is 5 and lid is '12'.
                                                                                                                                                                                        Case Trim(UCase("SAMP"))
                                                                                                                                                                                            DispStack = DispStack + 1
                                                                                                                                                                                            DispRecord(DispStack, 0) = "Sample Distribution"
                                                                                                                                                                                            DispRecord(DispStack, 1) = myfm
                                                                                                                                                                                            DispRecord(DispStack, 2) = (cdt1)
                                                                                                                                                                                            DispRecord(DispStack, 3) = (cdt2)
                                                                                                                                                                                            DispRecord(DispStack, 4) = pid
                                                                                                                                                                                            UseMultiWindow = True
                                                                                                                                                                                            Dim mybox As Form305
                                                                                                                                                                                            If UseMultiWindow = True Then
                                                                                                                                                                                                mybox = New Form305
                                                                                                                                                                                            Else
                                                                                                                                                                                                mybox = Form305
                                                                                                                                                                                            End If
                                                                                                                                                                                            drildownvar = True
                                                                                                                                                                                            upstackmodify = False
                                                                                                                                                                                            ' mnusalesample goes through Sk_GetMenuRight with
                                                                                                                                                                                            ' the new Form305 and is written back to MDIForm1.
                                                                                                                                                                                            Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusalesample
                                                                                                                                                                                            Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                                                            MDIForm1.mnusalesample = mymenuitem

                                                                                                                                                                                            ' Form305 is shown first, then its Text5 receives
                                                                                                                                                                                            ' the number.
                                                                                                                                                                                            mybox.Show()
                                                                                                                                                                                            mybox.Text5.Text = lid
                                                                                                                                                                                        Case Else
                                                                                                                                                                                            Select Case Trim(UCase(nid))
                                                                                                                                                                                                ' PACK is the innermost test. It pushes 'Packing
                                                                                                                                                                                                ' Slip / Challan' and builds a Form333 under
                                                                                                                                                                                                ' mnusalepackingent, the same form type and menu
                                                                                                                                                                                                ' item as SCHA. For 'PACK-8', pid is 5 and lid is
                                                                                                                                                                                                ' '8'. A prefix that fails here closes all the
                                                                                                                                                                                                ' nested selects with nothing pushed.
                                                                                                                                                                                                Case Trim(UCase("PACK"))
                                                                                                                                                                                                    DispStack = DispStack + 1
                                                                                                                                                                                                    DispRecord(DispStack, 0) = "Packing Slip / Challan"
                                                                                                                                                                                                    DispRecord(DispStack, 1) = myfm
                                                                                                                                                                                                    DispRecord(DispStack, 2) = CStr(cdt1)
                                                                                                                                                                                                    DispRecord(DispStack, 3) = CStr(cdt2)
                                                                                                                                                                                                    DispRecord(DispStack, 4) = pid
                                                                                                                                                                                                    UseMultiWindow = True
                                                                                                                                                                                                    Dim mybox As Form333
                                                                                                                                                                                                    If UseMultiWindow = True Then
                                                                                                                                                                                                        mybox = New Form333
                                                                                                                                                                                                    Else
                                                                                                                                                                                                        mybox = Form333
                                                                                                                                                                                                    End If
                                                                                                                                                                                                    drildownvar = True
                                                                                                                                                                                                    upstackmodify = False
                                                                                                                                                                                                    ' mnusalepackingent makes the same round trip
                                                                                                                                                                                                    ' through Sk_GetMenuRight with this Form333, as in
                                                                                                                                                                                                    ' the SCHA branch, and is written back.
                                                                                                                                                                                                    Dim mymenuitem As System.Windows.Forms.ToolStripMenuItem = MDIForm1.mnusalepackingent
                                                                                                                                                                                                    Call Sk_GetMenuRight(mymenuitem, mybox, 0, 0)
                                                                                                                                                                                                    MDIForm1.mnusalepackingent = mymenuitem

                                                                                                                                                                                                    mybox.Show()
                                                                                                                                                                                                    ' The packing form receives its number in Text5
                                                                                                                                                                                                    ' after Show, the last step of the deepest branch.
                                                                                                                                                                                                    mybox.Text5.Text = lid
                                                                                                                                                                                            End Select
                                                                                                                                                                                    End Select
                                                                                                                                                                            End Select
                                                                                                                                                                    End Select
                                                                                                                                                            End Select
                                                                                                                                                    End Select
                                                                                                                                            End Select
                                                                                                                                    End Select
                                                                                                                            End Select
                                                                                                                    End Select
                                                                                                            End Select
                                                                                                    End Select
                                                                                            End Select
                                                                                    End Select
                                                                            End Select
                                                                    End Select
                                                            End Select
                                                    End Select
                                            End Select
                                    End Select
                            End Select
                    End Select
                End If
            End If
        End If
    End Sub

End Class
