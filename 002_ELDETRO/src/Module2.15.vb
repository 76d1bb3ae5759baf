' Builds the trading and profit-and-loss statement on the grid of the passed form. It takes a date
' range and asks the user to confirm opening and closing stock. It then rebuilds the balancesheet
' scratch table with one 'G' row per P-book group and one 'L' row per party under it, each party's
' debit, credit and balance summed from invoice, transfer, note and ledger tables for the period.
' A second pass reads those rows back in five fixed sections by group number and lays them out on
' two sides: the left side uses cursor rt and adds to total ing, the right side uses cursor Hrt
' and adds to total hung. The gap between the two totals gives the gross and net profit or loss
' lines, and the run is logged.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module2
    ''' <summary>
    ''' myform is late-bound, so it must expose Show, Text, Label3 and MSHFlexGrid1. Under Option
    ''' Strict Off these members are resolved only at run time.
    ''' </summary>
    Public Sub ProfitLossAc(ByVal myform As Object)
        ' Any failing statement is skipped and the next one runs. A failed query leaves its
        ' recordset closed, which is why the summing code tests State = 1 before reading a total.
        ' A failed conversion leaves the target variable unchanged.
        On Error Resume Next
        Dim mdiv As Object
        Dim i As Double
        Dim azz As Object
        Dim cx As Object

        ' In the party loop, au is a party's debit, ai its credit and ba its signed balance (debit
        ' minus credit). i is the starting part of ba taken from a balance helper or the closing
        ' stock. l, t and s are written to each group row as its balance, debit and credit. y and
        ' x hold the opening and closing stock. In the layout pass, c is a top-level group's
        ' figure, ing is the left-side total and hung is the right-side total.
        Dim c As Double
        Dim e As Double
        Dim f As Double
        Dim g As Double
        Dim h As Double
        Dim l As Double
        Dim m As Double
        Dim n As Double
        Dim o As Double
        Dim p As Double
        Dim q As Double
        Dim r As Double
        Dim s As Double
        Dim t As Double
        Dim v As Double
        Dim w As Double
        Dim x As Double
        Dim y As Double
        Dim ai As Double
        Dim au As Double
        Dim ba As Double
        Dim bt As Double
        Dim ing As Double
        Dim hung As Double

        Dim cony As Object
        Dim ch As Object
        Dim cn As Object
        Dim cp As Object
        Dim cd As Object
        Dim sSql As String

        ' rt and Hrt are the next free grid rows on the left side (columns 0-2) and the right side
        ' (columns 3-5). chk tells subgroup and party rows which side their parent went to. bmp
        ' walks the five layout sections. dmp counts written rows until it is reused for the final
        ' totals row.
        Dim chk As Integer
        Dim bmp As Integer
        Dim Hrt As Integer
        Dim rt As Integer
        Dim j As Integer
        Dim dmp As Integer
        Dim i_MaxVoucherid As Integer
        Dim ex As Integer

        Dim vn5 As String = String.Empty
        Dim headname As String = String.Empty
        Dim vn8 As String = String.Empty
        Dim cf As String = String.Empty

        ' The connection is opened from pms.ADOStrcnn, and every recordset below shares it,
        ' including the writes to parameter and balancesheet.
        Dim MyConnection As ADODB.Connection
        MyConnection = New ADODB.Connection
        MyConnection.Open(pms.ADOStrcnn, "", "", -1)
        Dim Trdt As String = String.Empty
        Dim mdate As Date
        Dim dfromDate As Date
        Dim dtoDate As Date
        Dim mm As Date

        Dim ro As ADODB.Recordset
        ro = New ADODB.Recordset
        Dim s4 As ADODB.Recordset
        s4 = New ADODB.Recordset
        Dim s1 As ADODB.Recordset
        s1 = New ADODB.Recordset
        Dim s0 As ADODB.Recordset
        s0 = New ADODB.Recordset
        Dim pf As ADODB.Recordset
        pf = New ADODB.Recordset
        Dim pl As ADODB.Recordset
        pl = New ADODB.Recordset
        Dim pn0 As ADODB.Recordset
        pn0 = New ADODB.Recordset
        Dim rp As ADODB.Recordset
        rp = New ADODB.Recordset
        Dim t4 As ADODB.Recordset
        t4 = New ADODB.Recordset
        Dim s2 As ADODB.Recordset
        s2 = New ADODB.Recordset
        Dim sk As ADODB.Recordset
        sk = New ADODB.Recordset
        Dim su As ADODB.Recordset
        su = New ADODB.Recordset
        Dim aq As ADODB.Recordset
        aq = New ADODB.Recordset
        Dim tkk As ADODB.Recordset
        tkk = New ADODB.Recordset
        Dim rk As ADODB.Recordset
        rk = New ADODB.Recordset
        bt = 0
        mm = CDate(pms.Mytable1000.Fields("yearfrom").Value)
        Dim ty As ADODB.Recordset
        ty = New ADODB.Recordset
        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        Dim rpu As ADODB.Recordset
        rpu = New ADODB.Recordset
        Dim sb As ADODB.Recordset
        sb = New ADODB.Recordset
        Dim sq As ADODB.Recordset
        sq = New ADODB.Recordset
        Dim st As ADODB.Recordset
        st = New ADODB.Recordset
        Dim tq As ADODB.Recordset
        tq = New ADODB.Recordset
        Dim tm1 As ADODB.Recordset
        tm1 = New ADODB.Recordset
        Dim tx As ADODB.Recordset
        tx = New ADODB.Recordset
        Dim tz As ADODB.Recordset
        tz = New ADODB.Recordset
        Dim tk As ADODB.Recordset
        tk = New ADODB.Recordset
        Dim lk7 As ADODB.Recordset
        lk7 = New ADODB.Recordset
        Dim up As ADODB.Recordset
        up = New ADODB.Recordset
        Dim vkk As ADODB.Recordset
        vkk = New ADODB.Recordset
        Dim vl As ADODB.Recordset
        vl = New ADODB.Recordset
        ' Only indices 1 to 6 are used, to hold the six grid column headings.
        Dim mobilenos(10) As String
        Dim ExpParty As Long = 0
        Dim fdate As String = String.Empty
        Dim tdate As String = String.Empty
        Dim paidamount As String = String.Empty
        Dim autono As Long = 0

        ' When the universal report date is off, the date-range dialog is shown on every run. When
        ' it is on, the dialog appears only if either stored bound is not a date or equals the
        ' bare 12:00:00 AM value. A return of 5 from Get_Dialog ends the report before anything is
        ' written. Everything below reads the range from pms.cdt1 and pms.cdt2.
        If pms.UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                Exit Sub
            End If
        Else
            If Not IsDate(pms.cdt1) Or pms.cdt1 = CDate("12:00:00 AM") Or Not IsDate(pms.cdt2) Or pms.cdt2 = CDate("12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                    Exit Sub
                End If
            End If
        End If

        Dim ans As String = String.Empty
        Dim clm As String = String.Empty
        Dim des As String = String.Empty
        Dim v1 As String = String.Empty
        Dim gridHeads As String = String.Empty
        Dim v2 As String = String.Empty

        fdate = Format(pms.cdt1, "MM/dd/yyyy")
        tdate = Format(pms.cdt2, "MM/dd/yyyy")

        y = 0

        ' vkk holds the parameter row. Its opstockvalue and clstockvalue fields keep the stock
        ' figures last confirmed by the user, and a nonzero stored figure takes priority over the
        ' computed default.
        ans = "select * from parameter"
        vkk = New ADODB.Recordset
        vkk.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' The opening stock default comes from ReturnOpeningStockValueTotal, covering the year
        ' start up to the day before the report's start date. A nonzero stored opstockvalue
        ' replaces it. For example, a computed 12500 with a stored 0 is offered as 12500.00, while
        ' a stored 9800 is offered as 9800.00 whatever the computation gave.
        y = y + ReturnOpeningStockValueTotal(pms.Mytable1000.Fields("yearfrom").Value, pms.cdt1.AddDays(-1), 1)
        If vkk.Fields("opstockvalue").Value <> 0 Then y = vkk.Fields("opstockvalue").Value
        ' InputBox returns text, which is converted to Double on assignment. If the user cancels
        ' or types non-numeric text, the conversion fails, the assignment is skipped, and y keeps
        ' the default shown in the prompt.
        y = InputBox("Enter Opening Stock Value", "Profit & Loss A/c", Format(y, "#########0.00"))
        ' The parameter row is edited only when the confirmed figure differs from the stored one,
        ' so the next run prefills the new figure. An unchanged figure causes no write.
        If vkk.Fields("opstockvalue").Value <> y Then
            vkk.Edit()
            vkk.Fields("opstockvalue").Value = y
            vkk.Update()
        End If
        x = 0
        pn0 = Nothing
        pn0 = New ADODB.Recordset
        ' The closing stock default is purchase rate times quantity summed over the whole stock
        ' table, with no date filter. A NULL sum over an empty table fails IsNumeric and leaves x
        ' at 0.
        ans = "select sum(stock.purchaserate * stock.quantity) as closingst from stock "
        pn0.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If IsNumeric(pn0.Fields("closingst").Value) Then x = pn0.Fields("closingst").Value

        ' The closing figure follows the same rules as the opening one. A nonzero stored
        ' clstockvalue wins, the user confirms it, a cancelled prompt keeps the default, and a
        ' changed value is saved back.
        If vkk.Fields("clstockvalue").Value <> 0 Then x = vkk.Fields("clstockvalue").Value
        x = InputBox("Enter Closing Stock Value", "Profit & Loss A/c", Format(x, "#########0.00"))
        If vkk.Fields("clstockvalue").Value <> x Then
            vkk.Edit()
            vkk.Fields("clstockvalue").Value = x
            vkk.Update()
        End If

        ' The heading keeps Label3's current face and size but turns it bold, and shows the range
        ' as long dates. The same text, cut to 200 characters, goes into the user log at the end.
        myform.Label3.Font = New System.Drawing.Font(myform.Label3.Font.Name.ToString, myform.Label3.Font.Size, FontStyle.Bold)
        myform.Text = "|| Trading & Profit-Loss A/c ||"
        myform.Label3.Text = " Trading and Profit - Loss A/c   From :" & Format(pms.cdt1, "long date") & " To :" & Format(pms.cdt2, "long date")

        tq = Nothing
        tq = New ADODB.Recordset
        ' tq keeps every P-book group in name order for copying into balancesheet. The same list
        ' is offered through Sk_LoadCusparty so the user can tick which groups show party-level
        ' detail.
        tq.Open("select groupaccount.* from  groupaccount where accountbook = 'P' order by groupname", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ans = "select groupname,groupaccno from  groupaccount where accountbook = 'P' order by groupname"
        gridHeads = "GROUPNAME,CODE:"
        v2 = "2200,800"
        v1 = "1,1"
        clm = "PURCHASE RATE,SALE RATE,TRADE RATE,INST RATE,NET RATE,MRP RATE"
        des = "WITH FREE QTY,UPDATE PARAMETER"
        headname = "Select Invoice Type Report"
        ' After this call, the selection grid on SK_FrmCusparty is read directly. Column 1 holds
        ' the tick flag (1 when ticked) and column 2 holds the group name, which the copy loop
        ' matches against.
        Sk_ModCusparty.Sk_LoadCusparty(ans, 0, "SELECT TYPE", "3000", "1", 1, MyConnection, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, headname, "")

        ' A selection grid with only its header row means no group was offered. The report then
        ' stops before the form is shown or balancesheet is touched.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        If tq.RecordCount > 0 Then tq.MoveFirst()

        ' The form is shown and its grid cleared before the summing pass. The 8 columns and 3 rows
        ' set here are replaced by 6 columns and 2 rows before layout starts.
        myform.Show()
        myform.MSHFlexGrid1.Clear()

        myform.MSHFlexGrid1.Rows = 3

        myform.MSHFlexGrid1.set_Cols(8)

        ' These accumulators are zeroed once for the whole run, not per group. The per-group ones
        ' are reset inside the group loop.
        w = 0
        v = 0
        t = 0
        s = 0
        r = 0

        ' The default indirect-expense party code is read from parameter2, matching the trimmed,
        ' upper-cased field name. Val turns a non-numeric stored value into 0, which is then
        ' looked up as party 0.
        ans = "Select FieldValue1 from parameter2 where ucase(ltrim(rtrim(FieldName1)))='DEFAULTINDIRECTEXPENSE'"
        tk = Nothing
        tk = New ADODB.Recordset
        tk.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not tk.EOF Then
            ans = "select pcode from party where pcode=" & LTrim(Str(Val(tk.Fields("FieldValue1").Value)))
            tkk = Nothing
            tkk = New ADODB.Recordset
            tkk.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        ' autono takes the configured code only when the lookup ran (tkk open) and found the
        ' party. A missing parameter2 row or an unknown party leaves it at 9.
        autono = 9
        If tkk.State = 1 Then
            If tkk.RecordCount > 0 Then
                autono = tk.Fields("FieldValue1").Value
            Else
                autono = 9
            End If
        Else
            autono = 9
        End If
        tk = Nothing

        ' balancesheet is a scratch table rebuilt on every run, so rows from an earlier run are
        ' lost. It must be emptied before the copy loop, because the layout pass reads back every
        ' row with a matching number and would otherwise pick up stale groups and parties.
        sSql = "delete from Balancesheet"
        MyConnection.Execute(sSql)
        tx = Nothing
        tx = New ADODB.Recordset
        ' The table is opened with optimistic locking so AddNew and Update can append to it. Right
        ' after the delete, RecordCount is 0.
        tx.Open("select balancesheet.* from  balancesheet", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If tx.RecordCount > 0 Then tx.MoveFirst()
        ' cd counts copied groups starting from 1, so after the loop it is one more than the
        ' number of groups. cp keeps that value.
        cd = 1

        If tq.RecordCount > 0 Then
            tq.MoveFirst()
            Do While Not tq.EOF
                ' Each P-book group becomes a 'G' row carrying its number, name, type, parent and
                ' book, with ShowRec set.
                tx.AddNew()
                tx.Fields("groupname").Value = tq.Fields("groupname").Value
                tx.Fields("groupaccno").Value = tq.Fields("groupaccno").Value
                tx.Fields("grouptype").Value = tq.Fields("grouptype").Value
                tx.Fields("groupunder").Value = tq.Fields("groupunder").Value
                tx.Fields("accountbook").Value = tq.Fields("accountbook").Value
                tx.Fields("ShowRec").Value = True
                tx.Fields("Gtype").Value = "G"
                ' showdetail is set only when the group's name matches a ticked row. Because the
                ' match is by name, a ticked name marks every group with that name, and a group
                ' with no ticked match keeps the table's default showdetail.
                For cx = 1 To (SK_FrmCusparty.MSHFlexGrid1.Rows - 1)
                    If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(cx, 1) = 1 Then
                        If tq.Fields("groupname").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(cx, 2) Then
                            tx.Fields("showdetail").Value = True
                            Exit For
                        End If
                    End If
                Next
                tx.Update()
                cd = cd + 1
                tq.MoveNext()
            Loop
            If tq.RecordCount > 0 Then tq.MoveFirst()
        Else
            ' With no P-book groups the report ends here, after balancesheet has already been
            ' emptied.
            Exit Sub
        End If

        ' The selection form is closed only after every tick has been read.
        SK_FrmCusparty.Close()
        cp = cd
        cd = 1
        tx = Nothing
        tx = New ADODB.Recordset
        ' tx is reopened so it holds just the 'G' rows written above. Updating its current row at
        ' the end of each group writes that group's totals.
        tx.Open("select balancesheet.* from  balancesheet", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If tx.RecordCount > 0 Then tx.MoveFirst()

        Do While Not tx.EOF
            cn = tx.Fields("groupaccno").Value
            cf = tx.Fields("groupname").Value
            ch = tx.Fields("grouptype").Value
            If sq.State = 1 Then sq.Close()
            ' A party belongs to the group whose groupaccno equals the party's accounttype. sq
            ' lists those parties by name.
            sq.Open("select party.* from  party where accounttype = " & LTrim(Str(cn)) & " order by pname", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If tz.State = 1 Then tz.Close()
            ' tz is opened on the non-'G' rows only so that each party can be appended as an 'L'
            ' row.
            tz.Open("select balancesheet.* from  balancesheet where gtype <> 'G'", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            ' These group accumulators are reset for each group. l ends as the sum of the group's
            ' party balances and becomes the group's clbalance.
            q = 0
            p = 0
            o = 0
            n = 0
            m = 0
            l = 0
            If sq.RecordCount > 0 Then sq.MoveFirst()

            Do While Not sq.EOF
                ' ex = 1 marks a party whose figures come from a helper (tax, round-off, discount
                ' or freight). For such a party, the ledger sums further down are skipped.
                ai = 0
                au = 0
                ba = 0
                ex = 0
                ExpParty = sq.Fields("pcode").Value

                ' The party is read again by pcode to get its account type (azz) and its name.
                ans = "select * from party where pcode=" & ExpParty
                If tkk.State = 1 Then tkk.Close()
                tkk.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                vn8 = " "
                If tkk.RecordCount > 0 Then
                    azz = tkk.Fields("accounttype").Value
                    i = 0
                    ' This first test picks the starting part of ba. Account types 12 and 13 take
                    ' ReturnSalePurchaseBalance for the period, party 4 takes the closing stock x,
                    ' and every other party starts at 0. Account type is tested before party code,
                    ' so party 4 with account type 12 gets the balance helper instead of x. i
                    ' keeps this starting part for the group sums.
                    If azz = 20 Then
                    ElseIf azz = 12 Then
                        ba = ReturnSalePurchaseBalance(ExpParty, pms.cdt1, pms.cdt2)
                    ElseIf azz = 13 Then
                        ba = ReturnSalePurchaseBalance(ExpParty, pms.cdt1, pms.cdt2)
                    ElseIf ExpParty = 8 Then
                    ElseIf ExpParty = 9 Then
                    ElseIf ExpParty = 10 Then
                    ElseIf ExpParty = 4 Then
                        ba = x
                    Else

                    End If
                    i = ba
                    vn5 = tkk.Fields("pname").Value
                Else
                    ' When the party row is missing, a message is shown and i stays 0. azz keeps
                    ' the previous party's type, so the tests below act on that type.
                    MsgBox("party Not Found")
                End If

                ' Account type 20 takes its figures from ReturnTax. The mode 1 result is added as
                ' debit. The mode 2 result is negated into credit and subtracted from the balance.
                ' For example, mode 1 giving 100 and mode 2 giving -40 yields au 100, ai 40 and ba
                ' 60. ex = 1 keeps the ledger sums out, even though the final Else branch below
                ' still opens them for such a party unless its code is 4, 8, 9 or 10.
                If azz = 20 Then
                    ex = 1

                    dfromDate = pms.cdt1
                    dtoDate = pms.cdt2
                    h = 0
                    g = ReturnTax(ExpParty, dfromDate, dtoDate, 1, Nothing, Nothing)
                    h = h + g

                    au = au + h
                    ba = ba + h
                    bt = bt + h

                    h = 0
                    g = ReturnTax(ExpParty, dfromDate, dtoDate, 2, Nothing, Nothing)
                    h = h + g

                    ai = ai + h * -1
                    ba = ba - h * -1
                    bt = bt - h * -1
                End If

                ' Each per-party recordset is replaced by a fresh, closed instance before use. A
                ' State = 1 test below is therefore true only for a query opened for this party,
                ' so no total from the previous party can be added again.
                ty = Nothing
                ty = New ADODB.Recordset
                tm1 = Nothing
                tm1 = New ADODB.Recordset
                aq = Nothing
                aq = New ADODB.Recordset
                su = Nothing
                su = New ADODB.Recordset
                sk = Nothing
                sk = New ADODB.Recordset
                s2 = Nothing
                s2 = New ADODB.Recordset
                s0 = Nothing
                s0 = New ADODB.Recordset
                s1 = Nothing
                s1 = New ADODB.Recordset
                s4 = Nothing
                s4 = New ADODB.Recordset
                ro = Nothing
                ro = New ADODB.Recordset
                t4 = Nothing
                t4 = New ADODB.Recordset
                rp = Nothing
                rp = New ADODB.Recordset
                pn0 = Nothing
                pn0 = New ADODB.Recordset
                rpu = Nothing
                rpu = New ADODB.Recordset
                pl = Nothing
                pl = New ADODB.Recordset
                sb = Nothing
                sb = New ADODB.Recordset
                pf = Nothing
                pf = New ADODB.Recordset

                ' Party 4 opens no ledger query. With ex = 0, the ledger block finds all its
                ' recordsets closed and adds nothing, so its figures are x plus the invoice-side
                ' sums.
                If ExpParty = 4 Then
                    ty = Nothing
                    ty = New ADODB.Recordset
                    tm1 = Nothing
                    tm1 = New ADODB.Recordset
                    aq = Nothing
                    aq = New ADODB.Recordset
                    su = Nothing
                    su = New ADODB.Recordset
                    sk = Nothing
                    sk = New ADODB.Recordset
                    s2 = Nothing
                    s2 = New ADODB.Recordset
                    t4 = Nothing
                    t4 = New ADODB.Recordset
                    rp = Nothing
                    rp = New ADODB.Recordset
                    pn0 = Nothing
                    pn0 = New ADODB.Recordset
                    rpu = Nothing
                    rpu = New ADODB.Recordset
                    pl = Nothing
                    pl = New ADODB.Recordset
                    sb = Nothing
                    sb = New ADODB.Recordset
                    pf = Nothing
                    pf = New ADODB.Recordset
                ElseIf ExpParty = 8 Then
                    ex = 1

                    dfromDate = pms.cdt1
                    dtoDate = pms.cdt2
                    h = 0
                    g = ReturnRound(ExpParty, dfromDate, dtoDate, 1, Nothing, Nothing)
                    h = h + g

                    au = au + h
                    ba = ba + h
                    bt = bt + h

                    h = 0
                    g = ReturnRound(ExpParty, dfromDate, dtoDate, 2, Nothing, Nothing)
                    h = h + g

                    ai = ai + h * -1
                    ba = ba - h * -1
                    bt = bt - h * -1
                ElseIf ExpParty = 9 Then
                    ex = 1

                    dfromDate = pms.cdt1
                    dtoDate = pms.cdt2
                    h = 0
                    g = ReturnDiscount(ExpParty, dfromDate, dtoDate, 1, Nothing, Nothing)
                    h = h + g
                    au = au + h
                    ba = ba + h
                    bt = bt + h
                    h = 0
                    g = ReturnDiscount(ExpParty, dfromDate, dtoDate, 2, Nothing, Nothing)
                    h = h + g
                    ai = ai + h * -1
                    ba = ba - h * -1
                    bt = bt - h * -1
                ElseIf ExpParty = 10 Then
                    ex = 1

                    dfromDate = pms.cdt1
                    dtoDate = pms.cdt2
                    h = 0
                    g = ReturnFreight(ExpParty, dfromDate, dtoDate, 1, Nothing, Nothing)
                    h = h + g
                    au = au + h
                    ba = ba + h
                    bt = bt + h
                    h = 0
                    g = ReturnFreight(ExpParty, dfromDate, dtoDate, 2, Nothing, Nothing)
                    h = h + g
                    ai = ai + h * -1
                    ba = ba - h * -1
                    bt = bt - h * -1
                ElseIf azz = 12 Then
                    'Debit Party A/c
                ElseIf azz = 13 Then
                    'Credit Party A/c
                Else
                    ' Any other party is summed from five ledger tables, each queried twice. The
                    ' cramount total becomes mtotfrom (credit) and the dramount total becomes
                    ' mtotto (debit), limited to the period and to this party's code.
                    ty = Nothing
                    ty = New ADODB.Recordset
                    tm1 = Nothing
                    tm1 = New ADODB.Recordset
                    aq = Nothing
                    aq = New ADODB.Recordset
                    su = Nothing
                    su = New ADODB.Recordset
                    sk = Nothing
                    sk = New ADODB.Recordset
                    s2 = Nothing
                    s2 = New ADODB.Recordset
                    s0 = Nothing
                    s0 = New ADODB.Recordset
                    s1 = Nothing
                    s1 = New ADODB.Recordset
                    s4 = Nothing
                    s4 = New ADODB.Recordset
                    ro = Nothing
                    ro = New ADODB.Recordset

                    ' Each date bound is built by cutting the date's default text. Characters 4-5,
                    ' 1-2 and 7-10 are rearranged into a #-delimited month-day-year literal. This
                    ' relies on the short date text being dd/MM/yyyy with two-digit day and month;
                    ' any other regional format puts the pieces in the wrong places. Every query
                    ' below builds its bounds the same way.
                    ty.Open("select sum(moneydetail.cramount) as mtotfrom from  moneydetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    tm1.Open("select sum(moneydetail.dramount) as mtotto from  moneydetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    aq.Open("select sum(voucherdetail.cramount) as mtotfrom from  voucherdetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    su.Open("select sum(voucherdetail.dramount) as mtotto from  voucherdetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    sk.Open("select sum(journaldetail.cramount) as mtotfrom from  journaldetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    s2.Open("select sum(journaldetail.dramount) as mtotto from  journaldetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    s0.Open("select sum(mjournaldetail.cramount) as mtotfrom from  mjournaldetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    s1.Open("select sum(mjournaldetail.dramount) as mtotto from  mjournaldetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    s4.Open("select sum(footerdetail.cramount) as mtotfrom from  footerdetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    ro.Open("select sum(footerdetail.dramount) as mtotto from  footerdetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                t4 = Nothing
                t4 = New ADODB.Recordset
                rp = Nothing
                rp = New ADODB.Recordset
                pn0 = Nothing
                pn0 = New ADODB.Recordset
                rpu = Nothing
                rpu = New ADODB.Recordset
                pl = Nothing
                pl = New ADODB.Recordset
                sb = Nothing
                sb = New ADODB.Recordset
                pf = Nothing
                pf = New ADODB.Recordset

                ' These invoice-side sums run for every party, whatever its type. Sale, wholesale
                ' and posted transfer-out gross go to debit. Purchase and posted transfer-in
                ' amounts go to credit, posted credit notes go to credit, and posted debit notes
                ' go to debit. Sales use invdate, purchases and transfer-ins use sdate, and both
                ' note tables use creditdate.
                t4.Open("select sum(sale.gross) as saletot from  sale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                rp.Open("select sum(wholesale.gross) as saletot from  wholesale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                pn0.Open("select sum(transferout.gross) as saletot from  transferout where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                rpu.Open("select sum(purchase.invamt) as purtot from  purchase where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                pl.Open("select sum(transferin.invamt) as purtot from  transferin where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                sb.Open("select sum(credit.gross) as credittot from  credit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(ExpParty)) & " and postinginaccount = true", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                pf.Open("select sum(debit.gross) as credittot from  debit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(ExpParty)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' Ledger totals count only when ex = 0. Party 4 and account types 12 and 13 also
                ' have ex = 0, but their ledger recordsets were never opened, so nothing is added
                ' for them. A NULL sum over no matching rows is skipped.
                If ex = 0 Then
                    ' Pairs by table, with the debit total first and the credit total second: tm1
                    ' and ty for money, su and aq for vouchers, s2 and sk for journals, s1 and s0
                    ' for mjournals, ro and s4 for footers. Each debit total adds to au and ba.
                    ' Each credit total adds to ai and is subtracted from ba.
                    If tm1.State = 1 Then
                        If tm1.RecordCount > 0 Then
                            If IsDBNull(tm1.Fields("mtotto").Value) Then
                            Else
                                au = au + Val(tm1.Fields("mtotto").Value)
                                ba = ba + Val(tm1.Fields("mtotto").Value)
                                bt = bt + Val(tm1.Fields("mtotto").Value)
                            End If
                        End If
                    End If
                    If ty.State = 1 Then
                        If ty.RecordCount > 0 Then
                            If IsDBNull(ty.Fields("mtotfrom").Value) Then
                            Else
                                ai = ai + Val(ty.Fields("mtotfrom").Value)
                                ba = ba - Val(ty.Fields("mtotfrom").Value)
                                bt = bt - Val(ty.Fields("mtotfrom").Value)
                            End If
                        End If
                    End If
                    If su.State = 1 Then
                        If su.RecordCount > 0 Then
                            If IsDBNull(su.Fields("mtotto").Value) Then
                            Else
                                au = au + Val(su.Fields("mtotto").Value)
                                ba = ba + Val(su.Fields("mtotto").Value)
                                bt = bt + Val(su.Fields("mtotto").Value)
                            End If
                        End If
                    End If
                    If aq.State = 1 Then
                        If aq.RecordCount > 0 Then
                            If IsDBNull(aq.Fields("mtotfrom").Value) Then
                            Else
                                ai = ai + Val(aq.Fields("mtotfrom").Value)
                                ba = ba - Val(aq.Fields("mtotfrom").Value)
                                bt = bt - Val(aq.Fields("mtotfrom").Value)
                            End If
                        End If
                    End If
                    If s2.State = 1 Then
                        If s2.RecordCount > 0 Then
                            If IsDBNull(s2.Fields("mtotto").Value) Then
                            Else
                                au = au + Val(s2.Fields("mtotto").Value)
                                ba = ba + Val(s2.Fields("mtotto").Value)
                                bt = bt + Val(s2.Fields("mtotto").Value)
                            End If
                        End If
                    End If
                    If sk.State = 1 Then
                        If sk.RecordCount > 0 Then
                            If IsDBNull(sk.Fields("mtotfrom").Value) Then
                            Else
                                ai = ai + Val(sk.Fields("mtotfrom").Value)
                                ba = ba - Val(sk.Fields("mtotfrom").Value)
                                bt = bt - Val(sk.Fields("mtotfrom").Value)
                            End If
                        End If
                    End If
                    If s1.State = 1 Then
                        If s1.RecordCount > 0 Then
                            If IsDBNull(s1.Fields("mtotto").Value) Then
                            Else
                                au = au + Val(s1.Fields("mtotto").Value)
                                ba = ba + Val(s1.Fields("mtotto").Value)
                                bt = bt + Val(s1.Fields("mtotto").Value)
                            End If
                        End If
                    End If
                    If s0.State = 1 Then
                        If s0.RecordCount > 0 Then
                            If IsDBNull(s0.Fields("mtotfrom").Value) Then
                            Else
                                ai = ai + Val(s0.Fields("mtotfrom").Value)
                                ba = ba - Val(s0.Fields("mtotfrom").Value)
                                bt = bt - Val(s0.Fields("mtotfrom").Value)
                            End If
                        End If
                    End If
                    If ro.State = 1 Then
                        If ro.RecordCount > 0 Then
                            If IsDBNull(ro.Fields("mtotto").Value) Then
                            Else
                                au = au + Val(ro.Fields("mtotto").Value)
                                ba = ba + Val(ro.Fields("mtotto").Value)
                                bt = bt + Val(ro.Fields("mtotto").Value)
                            End If
                        End If
                    End If
                    If s4.State = 1 Then
                        If s4.RecordCount > 0 Then
                            If IsDBNull(s4.Fields("mtotfrom").Value) Then
                            Else
                                ai = ai + Val(s4.Fields("mtotfrom").Value)
                                ba = ba - Val(s4.Fields("mtotfrom").Value)
                                bt = bt - Val(s4.Fields("mtotfrom").Value)
                            End If
                        End If
                    End If
                End If

                ' t4, rp and pn0 are sales-side totals. They are checked like the ledger sums
                ' (open, with a row, not NULL) and raise debit and balance.
                If t4.State = 1 Then
                    If t4.RecordCount > 0 Then
                        If IsDBNull(t4.Fields("saletot").Value) Then
                        Else
                            au = au + Val(t4.Fields("saletot").Value)
                            ba = ba + Val(t4.Fields("saletot").Value)
                            bt = bt + Val(t4.Fields("saletot").Value)
                        End If
                    End If
                End If

                If rp.State = 1 Then
                    If rp.RecordCount > 0 Then
                        If IsDBNull(rp.Fields("saletot").Value) Then
                        Else
                            au = au + Val(rp.Fields("saletot").Value)
                            ba = ba + Val(rp.Fields("saletot").Value)
                            bt = bt + Val(rp.Fields("saletot").Value)
                        End If
                    End If
                End If

                If pn0.State = 1 Then
                    If pn0.RecordCount > 0 Then
                        If IsDBNull(pn0.Fields("saletot").Value) Then
                        Else
                            au = au + Val(pn0.Fields("saletot").Value)
                            ba = ba + Val(pn0.Fields("saletot").Value)
                            bt = bt + Val(pn0.Fields("saletot").Value)
                        End If
                    End If
                End If

                ' rpu and pl are purchase-side totals, so they add to credit and lower the
                ' balance.
                If rpu.State = 1 Then
                    If rpu.RecordCount > 0 Then
                        If IsDBNull(rpu.Fields("purtot").Value) Then
                        Else
                            ai = ai + Val(rpu.Fields("purtot").Value)
                            ba = ba - Val(rpu.Fields("purtot").Value)
                            bt = bt - Val(rpu.Fields("purtot").Value)
                        End If
                    End If
                End If
                If pl.State = 1 Then
                    If pl.RecordCount > 0 Then
                        If IsDBNull(pl.Fields("purtot").Value) Then
                        Else
                            ai = ai + Val(pl.Fields("purtot").Value)
                            ba = ba - Val(pl.Fields("purtot").Value)
                            bt = bt - Val(pl.Fields("purtot").Value)
                        End If
                    End If
                End If

                ' sb sums credit notes, which lower the balance. pf sums debit notes, which raise
                ' it.
                If sb.State = 1 Then
                    If sb.RecordCount > 0 Then
                        If IsDBNull(sb.Fields("credittot").Value) Then
                        Else
                            ai = ai + Val(sb.Fields("credittot").Value)
                            ba = ba - Val(sb.Fields("credittot").Value)
                            bt = bt - Val(sb.Fields("credittot").Value)
                        End If
                    End If
                End If
                If pf.State = 1 Then
                    If pf.RecordCount > 0 Then
                        If IsDBNull(pf.Fields("credittot").Value) Then
                        Else
                            au = au + Val(pf.Fields("credittot").Value)
                            ba = ba + Val(pf.Fields("credittot").Value)
                            bt = bt + Val(pf.Fields("credittot").Value)
                        End If
                    End If
                End If

                ' l gains ba whatever its sign, making it the group's net balance. o and v collect
                ' positive balances, while n and w collect the size of negative ones. For example,
                ' party balances of 120 and -50 give l = 70, add 120 to v and add 50 to w.
                m = m + i
                r = r + i
                t = t + au
                s = s + ai
                q = q + ai
                p = p + au
                If ba > 0 Then
                    v = v + ba
                    o = o + ba
                    l = l + ba
                Else
                    w = w + (ba * -1)
                    n = n + (ba * -1)
                    l = l - (ba * -1)
                End If

                ' Each party becomes an 'L' row under its group. The pcode is stored in
                ' groupaccno, so party codes and group numbers share one column and only gtype
                ' tells them apart. showrec follows the parent group's showdetail flag.
                tz.AddNew()
                tz.Fields("groupaccno").Value = sq.Fields("pcode").Value
                tz.Fields("groupname").Value = sq.Fields("pname").Value
                tz.Fields("debit").Value = au
                tz.Fields("credit").Value = ai
                tz.Fields("clbalance").Value = ba
                tz.Fields("groupunder").Value = tx.Fields("groupaccno").Value
                tz.Fields("gtype").Value = "L"
                If tx.Fields("showdetail").Value = True Then
                    tz.Fields("showrec").Value = True
                End If
                tz.Update()

                mdate = pms.cdt1

                i_MaxVoucherid = 0

                sq.MoveNext()
            Loop
            ' After the group's last party, the group row receives debit t, credit s and balance l
            ' and is written back. tx then moves on to the next group.
            tx.Fields("debit").Value = t
            tx.Fields("credit").Value = s
            tx.Fields("clbalance").Value = l
            tx.Update()
            tx.MoveNext()
        Loop

        dmp = 1
        ' The grid is reset to 6 columns and 2 rows, with row 0 holding the headings. Columns 0-2
        ' form the left side (name, detail amount, group total) and columns 3-5 the right side.
        ' Alignment 1 left-aligns the name columns and 7 right-aligns the amounts.
        myform.MSHFlexGrid1.set_Cols(6)
        myform.MSHFlexGrid1.Rows = 2

        mobilenos(1) = "Liabilities"
        mobilenos(2) = "Amount"
        mobilenos(3) = "G. Total"
        mobilenos(4) = "Assets"
        mobilenos(5) = "Amount"
        mobilenos(6) = "G. Total"

        For j = 0 To 5
            myform.MSHFlexGrid1.set_TextMatrix(0, j, mobilenos(j + 1))
        Next
        myform.MSHFlexGrid1.set_ColWidth(0, 3000)
        myform.MSHFlexGrid1.set_ColWidth(1, 2000)
        myform.MSHFlexGrid1.set_ColWidth(2, 3000)
        myform.MSHFlexGrid1.set_ColWidth(3, 3000)
        myform.MSHFlexGrid1.set_ColWidth(4, 2000)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 7)
        myform.MSHFlexGrid1.set_ColAlignment(2, 7)
        myform.MSHFlexGrid1.set_ColAlignment(3, 1)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)

        ' Both side totals start at zero, and both cursors start at row 1, below the headings. tq
        ' is closed, and from here on everything is read from balancesheet.
        hung = 0
        ing = 0
        tq.Close()
        rt = 1
        Hrt = 1

        tx = Nothing
        tx = New ADODB.Recordset
        bmp = 1
        ' Five sections run in order. Section 1 puts opening stock on the left and lists group 13.
        ' Section 2 puts closing stock on the right and lists group 12. Section 3 lists group 10.
        ' Section 4 writes the gross profit or loss and then lists group 11. Section 5 lists group
        ' 15. Each opens tx on rows with that groupaccno, and party rows sharing the number are
        ' filtered out inside the loop.
        Do While bmp <= 5

            If bmp = 1 Then
                tx = Nothing
                tx = New ADODB.Recordset

                ans = "select balancesheet.* from  balancesheet where groupaccno = 13"
                tx.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' This growth rule appears throughout: when a side's cursor reaches two rows
                ' before the grid's end, one row is added, so writes stay inside the grid.
                If rt = myform.MSHFlexGrid1.Rows - 2 Then
                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                End If
                myform.MSHFlexGrid1.Row = rt
                myform.MSHFlexGrid1.Col = 0
                myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                ' Opening stock y fills both amount columns of its row and is added to the left
                ' total.
                myform.MSHFlexGrid1.set_TextMatrix(rt, 0, "Opening Stock")
                myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(y, "#########0.00"))
                myform.MSHFlexGrid1.set_TextMatrix(rt, 2, Format(y, "########0.00"))
                rt = rt + 1
                ing = ing + y
            ElseIf bmp = 2 Then
                tx = Nothing
                tx = New ADODB.Recordset

                ans = "select balancesheet.* from  balancesheet where groupaccno = 12"
                tx.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If Hrt = myform.MSHFlexGrid1.Rows - 2 Then
                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                End If
                myform.MSHFlexGrid1.Row = Hrt
                myform.MSHFlexGrid1.Col = 3
                myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                ' Closing stock x fills both right-side amount columns and is added to the right
                ' total.
                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, "Closing Stock")
                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(x, "#########0.00"))
                hung = hung + x
                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 5, Format(x, "########0.00"))
                Hrt = Hrt + 1
            ElseIf bmp = 3 Then
                tx = Nothing
                tx = New ADODB.Recordset

                ans = "select balancesheet.* from  balancesheet where groupaccno = 10"
                tx.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ElseIf bmp = 4 Then

                If Hrt = myform.MSHFlexGrid1.Rows - 2 Then
                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                End If

                ' The gross line is placed below both sides. If the right cursor is further down,
                ' rt jumps two past it; otherwise Hrt catches up to rt. For example, Hrt 6 and rt
                ' 4 give rt 8, then Hrt 7 and rt 9 after the increments.
                If Hrt > rt Then
                    rt = Hrt + 2
                Else
                    Hrt = rt
                End If
                Hrt = Hrt + 1
                rt = rt + 1

                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 2
                ' The gross figure is the difference between the side totals so far. A larger
                ' right side gives "Gross Profit" in the left columns at row Hrt; otherwise "Gross
                ' Loss" goes in the right columns at row rt. For example, hung 5000 and ing 4200
                ' give Gross Profit 800.00. Equal totals show Gross Loss 0.00. The figure itself
                ' is not added to ing or hung.
                If hung > ing Then
                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 0, "Gross Profit")
                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 1, Format(hung - ing, "##########0.00"))
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(rt, 3, "Gross Loss")
                    myform.MSHFlexGrid1.set_TextMatrix(rt, 4, Format(ing - hung, "##########0.00"))
                End If

                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                ' Both cursors skip two rows so the next section starts below the gross line.
                Hrt = Hrt + 2
                rt = rt + 2

                tx = Nothing
                tx = New ADODB.Recordset

                ans = "select balancesheet.* from  balancesheet where groupaccno = 11"
                tx.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ElseIf bmp = 5 Then
                tx = Nothing
                tx = New ADODB.Recordset

                ans = "select balancesheet.* from  balancesheet where groupaccno = 15"
                tx.Open(ans, MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            End If
            If tx.RecordCount > 0 Then tx.MoveFirst()

            ' Each section adds one row before walking its rows.
            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            Do While Not tx.EOF

                chk = 0
                ' Only top-level group rows (groupunder 0 and gtype 'G') are laid out here. Their
                ' direct subgroups are nested beneath them further down.
                If tx.Fields("groupunder").Value = 0 And tx.Fields("gtype").Value = "G" Then
                    cony = tx.Fields("groupaccno").Value
                    c = 0
                    ' c is BsheetVal for the group plus the group's stored clbalance. tz then
                    ' holds the group's parties with nonzero balances, used for detail lines.
                    c = c + BsheetVal(cony)
                    c = c + Val(tx.Fields("clbalance").Value)

                    If tz.State = 1 Then tz.Close()
                    tz.Open("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(cony)) & " and clbalance <> 0 ", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    ' For liability groups, the sign test adds clbalance to c, which already
                    ' includes it. For example, clbalance -100 and BsheetVal 30 give c = -70 and a
                    ' test value of -170. A negative result goes right with chk 1; otherwise the
                    ' group goes left with chk 0. The total column shows the size of c and adds it
                    ' to that side's total. The detail amount column shows the stored balance only
                    ' when details are off.
                    If (tx.Fields("grouptype").Value = "L") Then
                        If Val(c + Val(tx.Fields("clbalance").Value)) < 0 Then
                            If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.Row = Hrt
                            myform.MSHFlexGrid1.Col = 3
                            myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tx.Fields("groupname").Value)
                            If tx.Fields("showdetail").Value = False Then
                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tx.Fields("clbalance").Value * -1, "########0.00"))
                            End If

                            ' chk = 1 means the parent sits on the side opposite its type's usual
                            ' one: left for liabilities, right for other types. Detail and
                            ' subgroup rows read chk to pick their side.
                            chk = 1
                            If c >= 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 5, Format(c, "########0.00"))
                                hung = hung + c
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 5, Format(c * -1, "########0.00"))
                                hung = hung + (c * -1)
                            End If

                            Hrt = Hrt + 1

                        Else
                            If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.Row = rt
                            myform.MSHFlexGrid1.Col = 0
                            myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                            myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tx.Fields("groupname").Value)
                            If tx.Fields("showdetail").Value = False Then myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tx.Fields("clbalance").Value, "########0.00"))
                            chk = 0

                            If c >= 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(rt, 2, Format(c, "########0.00"))
                                ing = ing + c
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(rt, 2, Format(c * -1, "########0.00"))
                                ing = ing + (c * -1)
                            End If

                            rt = rt + 1
                        End If

                        dmp = dmp + 1
                        ' Party details of a liability group go on the group's own side: chk 0
                        ' writes down the left, chk 1 down the right. A balance below zero is
                        ' shown as its size with a "(-)" prefix. Zero does not occur because tz
                        ' excludes zero balances.
                        If tx.Fields("showdetail").Value = True Then
                            If tz.RecordCount > 0 Then
                                tz.MoveFirst()
                                Do While Not tz.EOF

                                    If chk = 0 Then
                                        If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                        myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tz.Fields("groupname").Value)
                                        If tz.Fields("clbalance").Value <= 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tz.Fields("clbalance").Value, "#########0.00"))
                                        End If
                                        rt = rt + 1
                                    Else
                                        If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                        myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tz.Fields("groupname").Value)

                                        If tz.Fields("clbalance").Value <= 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tz.Fields("clbalance").Value, "#########0.00"))
                                        End If
                                        Hrt = Hrt + 1
                                    End If
                                    dmp = dmp + 1
                                    tz.MoveNext()
                                Loop
                            End If
                        End If
                    Else
                        ' For non-liability groups, a total of zero or below goes right with chk
                        ' 0, and a positive total goes left with chk 1. The same combined sum as
                        ' the liability test decides the side.
                        If c + tx.Fields("clbalance").Value <= 0 Then
                            If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.Row = Hrt
                            myform.MSHFlexGrid1.Col = 3
                            myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tx.Fields("groupname").Value)
                            If tx.Fields("showdetail").Value = False Then myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tx.Fields("clbalance").Value * -1, "########0.00"))
                            chk = 0
                            If c >= 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 5, Format(c, "########0.00"))
                                hung = hung + c
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 5, Format(c * -1, "########0.00"))
                                hung = hung + (c * -1)
                            End If

                            Hrt = Hrt + 1
                        Else
                            If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.Row = rt
                            myform.MSHFlexGrid1.Col = 0
                            myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                            myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tx.Fields("groupname").Value)
                            If tx.Fields("showdetail").Value = False Then myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tx.Fields("clbalance").Value, "########0.00"))
                            chk = 1
                            If c >= 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(rt, 2, Format(c, "########0.00"))
                                ing = ing + c
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(rt, 2, Format(c * -1, "########0.00"))
                                ing = ing + (c * -1)
                            End If

                            rt = rt + 1
                        End If

                        If tx.Fields("groupaccno").Value = 4 Then
                            If x >= 0 Then
                                c = c + x
                            Else
                                c = c + (x * -1)
                            End If
                        End If

                        dmp = dmp + 1
                        ' Party details of a non-liability group follow chk, but here chk 0 lists
                        ' on the right and chk 1 on the left. Signs are reversed from the
                        ' liability case: negative balances appear as plain amounts, and positive
                        ' ones get "(-)".
                        If tx.Fields("showdetail").Value = True Then
                            If tz.RecordCount > 0 Then
                                tz.MoveFirst()
                                Do While Not tz.EOF

                                    If chk = 0 Then
                                        If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                        myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tz.Fields("groupname").Value)

                                        If tz.Fields("clbalance").Value <= 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(tz.Fields("clbalance").Value, "#########0.00"))
                                        End If
                                        Hrt = Hrt + 1
                                    Else
                                        If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                        myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tz.Fields("groupname").Value)
                                        If tz.Fields("clbalance").Value <= 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(tz.Fields("clbalance").Value, "#########0.00"))
                                        End If
                                        rt = rt + 1
                                    End If
                                    dmp = dmp + 1
                                    tz.MoveNext()
                                Loop
                            End If
                        End If
                    End If

                    ' lk7 holds the 'G' rows whose parent is this top-level group, and each gets
                    ' its own tz of nonzero parties. Only subgroups with a nonzero balance are
                    ' shown. Their amounts are not added to ing or hung; only the parent's c
                    ' counts in the totals. Levels below these direct children are not walked
                    ' here.
                    If lk7.State = 1 Then lk7.Close()
                    lk7.Open("select balancesheet.* from  balancesheet where gtype = 'G' and groupunder = " & LTrim(Str(cony)), MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If lk7.RecordCount > 0 Then
                        lk7.MoveFirst()
                        Do While Not lk7.EOF
                            If tz.State = 1 Then tz.Close()
                            tz.Open("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(lk7.Fields("groupaccno").Value)) & " and clbalance <> 0 ", MyConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                            ' A liability subgroup goes left when chk is 0 and right when chk is
                            ' 1. Its own balance appears only when its details are off. On the
                            ' left, a balance of zero or below gets "(-)". On the right, a
                            ' positive balance shows plain and a negative one gets "(-)".
                            If (lk7.Fields("grouptype").Value = "L") And (lk7.Fields("clbalance").Value <> 0) Then
                                If chk = 0 Then
                                    If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                    myform.MSHFlexGrid1.set_TextMatrix(rt, 0, lk7.Fields("groupname").Value)

                                    If lk7.Fields("showdetail").Value = False Then
                                        If lk7.Fields("clbalance").Value <= 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(lk7.Fields("clbalance").Value * -1, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(lk7.Fields("clbalance").Value, "########0.00"))
                                        End If
                                    End If
                                    rt = rt + 1
                                Else
                                    If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, lk7.Fields("groupname").Value)
                                    If lk7.Fields("showdetail").Value = False Then
                                        If lk7.Fields("clbalance").Value > 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(lk7.Fields("clbalance").Value, "########0.00"))
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(lk7.Fields("clbalance").Value * -1, "########0.00"))
                                        End If
                                    End If
                                    Hrt = Hrt + 1
                                End If
                                dmp = dmp + 1
                                ' Parties of a liability subgroup: on the left, a negative balance
                                ' gets "(-)". On the right, a positive balance gets "(-)" and a
                                ' negative one shows as its plain size.
                                If lk7.Fields("showdetail").Value = True Then
                                    If tz.RecordCount > 0 Then
                                        tz.MoveFirst()
                                        Do While Not tz.EOF

                                            If chk = 0 Then
                                                If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                                myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tz.Fields("groupname").Value)
                                                If tz.Fields("clbalance").Value <= 0 Then
                                                    myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                                Else
                                                    myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tz.Fields("clbalance").Value, "#########0.00"))
                                                End If
                                                rt = rt + 1
                                            Else
                                                If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tz.Fields("groupname").Value)
                                                If tz.Fields("clbalance").Value >= 0 Then
                                                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(tz.Fields("clbalance").Value, "########0.00"))
                                                Else
                                                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tz.Fields("clbalance").Value * -1, "#########0.00"))
                                                End If
                                                Hrt = Hrt + 1
                                            End If
                                            dmp = dmp + 1
                                            tz.MoveNext()
                                        Loop
                                    End If
                                End If
                            Else
                                ' Only 'A' subgroups are handled here; other types are skipped. An
                                ' asset subgroup goes right when chk is 0 and left when chk is 1,
                                ' the reverse of liability subgroups. On the right, a balance of
                                ' zero or below shows plain and a positive one gets "(-)"; on the
                                ' left, zero or below gets "(-)" and positive shows plain.
                                If (lk7.Fields("grouptype").Value = "A") And Not (Val(lk7.Fields("clbalance").Value) = 0) Then
                                    If chk = 0 Then
                                        If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                        myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, lk7.Fields("groupname").Value)

                                        If lk7.Fields("showdetail").Value = False Then
                                            If lk7.Fields("clbalance").Value <= 0 Then
                                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(lk7.Fields("clbalance").Value * -1, "########0.00"))
                                            Else
                                                myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(lk7.Fields("clbalance").Value, "#########0.00"))
                                            End If
                                        End If
                                        Hrt = Hrt + 1
                                    Else
                                        If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                                        myform.MSHFlexGrid1.set_TextMatrix(rt, 0, lk7.Fields("groupname").Value)
                                        If lk7.Fields("showdetail").Value = False Then
                                            If lk7.Fields("clbalance").Value <= 0 Then
                                                myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(lk7.Fields("clbalance").Value * -1, "########0.00"))
                                            Else
                                                myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(lk7.Fields("clbalance").Value, "#########0.00"))
                                            End If
                                        End If
                                        rt = rt + 1
                                    End If
                                    dmp = dmp + 1
                                    ' Parties of an asset subgroup keep one sign rule on both
                                    ' sides: negative balances show as plain amounts and positive
                                    ' ones get "(-)".
                                    If lk7.Fields("showdetail").Value = True Then
                                        If tz.RecordCount > 0 Then
                                            tz.MoveFirst()
                                            Do While Not tz.EOF

                                                If chk = 0 Then
                                                    If Hrt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                                    myform.MSHFlexGrid1.set_TextMatrix(Hrt, 3, tz.Fields("groupname").Value)
                                                    If tz.Fields("clbalance").Value <= 0 Then
                                                        myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                                    Else
                                                        myform.MSHFlexGrid1.set_TextMatrix(Hrt, 4, "(-)" & Format(tz.Fields("clbalance").Value, "#########0.00"))
                                                    End If
                                                    Hrt = Hrt + 1
                                                Else
                                                    If rt = myform.MSHFlexGrid1.Rows - 2 Then myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                                    myform.MSHFlexGrid1.set_TextMatrix(rt, 0, tz.Fields("groupname").Value)
                                                    If tz.Fields("clbalance").Value <= 0 Then
                                                        myform.MSHFlexGrid1.set_TextMatrix(rt, 1, Format(tz.Fields("clbalance").Value * -1, "########0.00"))
                                                    Else
                                                        myform.MSHFlexGrid1.set_TextMatrix(rt, 1, "(-)" & Format(tz.Fields("clbalance").Value, "#########0.00"))
                                                    End If
                                                    rt = rt + 1
                                                End If
                                                dmp = dmp + 1
                                                tz.MoveNext()
                                            Loop
                                        End If
                                    End If
                                End If
                            End If
                            lk7.MoveNext()
                        Loop
                    End If
                End If
                tx.MoveNext()
            Loop
            bmp = bmp + 1
        Loop

        ' After the sections, three rows are added. dmp becomes the last row index, and the net
        ' line is written two rows above it.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 3

        dmp = myform.MSHFlexGrid1.Rows - 1

        ' The net result compares the final side totals. A larger right side gives "Net Profit" in
        ' the left columns; otherwise "Net Loss" goes in the right columns, with the difference as
        ' the amount. For example, hung 9000 and ing 8250 give Net Profit 750.00. Equal totals
        ' give Net Loss 0.00.
        If hung > ing Then
            myform.MSHFlexGrid1.set_TextMatrix(dmp - 2, 0, "Net Profit")
            myform.MSHFlexGrid1.set_TextMatrix(dmp - 2, 1, Format(hung - ing, "##########0.00"))
        Else
            myform.MSHFlexGrid1.set_TextMatrix(dmp - 2, 3, "Net Loss")
            myform.MSHFlexGrid1.set_TextMatrix(dmp - 2, 4, Format(ing - hung, "##########0.00"))
        End If

        ' One more row is added, so dmp is now second from last. Both grand-total columns on that
        ' row show the larger side total, so the two sides display equal totals; in the example
        ' above, both show 9000.00.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        If hung > ing Then
            myform.MSHFlexGrid1.set_TextMatrix(dmp, 2, Format(hung, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(dmp, 5, Format(hung, "########0.00"))
        Else
            myform.MSHFlexGrid1.set_TextMatrix(dmp, 2, Format(ing, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(dmp, 5, Format(ing, "########0.00"))
        End If

        ' The run is logged with the form title and up to 200 characters of the heading as its
        ' description, under the current login operator.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), mdiv, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub
End Module
