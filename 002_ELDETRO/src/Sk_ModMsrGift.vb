''' <summary>
''' Keeps MSR gift records: a header row in msrgift (gift number, date, MSR number, amount) and one
''' row per month in msrgiftdetail, edited through the grid on Sk_FrmMSRGift.
''' Sk_ResizeMsrGiftdetailGrid resets the grid and stores the company year-end date in its Tag.
''' Sk_FillMsrGiftBreakupAmt then spreads the gift amount over the months up to that year end, and
''' Sk_GetMsrGiftno reloads a saved gift into the same three columns. Sk_AcceptMsrGiftno saves only
''' when the gift amount matches the rounded breakup total in Label7. SK_SetcursorMsrGift and
''' SK_MovetogridMsrGift float a text box in a panel over the current cell and move it between rows.
''' Every routine traps errors with Resume Next, so a failing statement is skipped and the rest
''' still runs.
''' </summary>
Module Sk_ModMsrgift

    ''' <summary>
    ''' Rebuilds the grid as MONTH, AMOUNT and MDATE columns with only the header row left.
    ''' Sk_GetMsrGiftno and Sk_FillMsrGiftBreakupAmt both call it first, so any rows already in the
    ''' grid are dropped.
    ''' </summary>
    Sub Sk_ResizeMsrGiftdetailGrid()
        On Error GoTo LineErr

        Dim ctr As Integer
        Dim rsComp As ADODB.Recordset
        Dim strComp As String = String.Empty

        With Sk_FrmMSRGift

            rsComp = New ADODB.Recordset

            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.TextMatrix(0, 0) = "MONTH"
            .MSHFlexGrid1.ColWidth(0) = 1150
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1 ' H1

            .MSHFlexGrid1.TextMatrix(0, 1) = "AMOUNT"
            .MSHFlexGrid1.ColWidth(1) = 1300
            ' Alignment 7 right-aligns the amounts, and 1 left-aligns the other columns.
            .MSHFlexGrid1.ColAlignment(1) = 7 'H4
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1 ' H1

            .MSHFlexGrid1.TextMatrix(0, 2) = "MDATE"
            ' A width of 1 keeps MDATE out of sight. It holds each row's month as dd/MM/yyyy, and
            ' Sk_AcceptMsrGiftno saves that value as Giftmonth.
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1


            strComp = "Select * From Company"
            rsComp.Open(strComp, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
            ' Only the first Company record is read. If the table is empty or Yearto is not a
            ' date, Resume Next skips this assignment and the Tag keeps its earlier value.
            .MSHFlexGrid1.Tag = Format(CDate(rsComp.Fields("Yearto").Value), "dd/MM/yyyy")
            If Not rsComp Is Nothing Then rsComp.Close()
            ' Drops the spare row so only the header remains. Routines that append rows set
            ' FixedRows = 1 again once Rows > 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            For ctr = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = ctr
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
            ' Leaves AMOUNT as the current column, so SK_SetcursorMsrGift places the editor on it.
            .MSHFlexGrid1.Col = 1

        End With

        'Release object refrences
        ctr = Nothing
        rsComp = Nothing
        strComp = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub

    ''' <summary>
    ''' Validates the entry and replaces the gift's month rows with the grid rows. It then inserts
    ''' or updates the msrgift header. What follows depends on the Command3 caption that
    ''' Sk_GetMsrGiftno set.
    ''' </summary>
    Sub Sk_AcceptMsrGiftno()
        On Error GoTo LineErr

        Dim msg As String = String.Empty
        Dim retval As MsgBoxResult
        Dim Help As String = String.Empty
        Dim Title As String = String.Empty
        Dim Style As MsgBoxStyle
        Dim recadd As Integer
        Dim r As Integer
        Dim rssharedetail As ADODB.Recordset
        Dim strsql As String = String.Empty
        Dim strsql2 As String = String.Empty
        Dim strsql3 As String = String.Empty
        With Sk_FrmMSRGift
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Gift No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            ElseIf Val(.Text1.Text) = Val("0") Then
                ' Val turns non-numeric text into 0, so a gift number such as "abc" is rejected
                ' here too.
                MsgBox("Gift No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            ElseIf Replace(.MaskEdBox1.Text.ToString, " ", "") = "//" Then
                MsgBox("Please Gift Date. ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            ' Text12 holds the MSR name; the number that gets saved comes from Text6.
            ElseIf .Text12.Text.Trim = "" Then
                MsgBox("Please Enter M.S.R ???", MsgBoxStyle.Information)
                .Text12.Focus()
                Exit Sub
            ElseIf .Text5.Text.Trim = "" Then
                MsgBox("Please Enter Gift Amount ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            ElseIf Val(.Text5.Text) = Val("0") Then
                MsgBox("Gift Amount Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            ElseIf Val(.Text5.Text) <> Math.Round(Val(.Label7.Text)) Then
                ' Each month is rounded to two decimals, so the breakup total can drift slightly;
                ' rounding Label7 absorbs that. For example, 1000 over 12 months gives 83.33 a row
                ' and 999.96 in total, which rounds to 1000 and passes. A gift amount with a
                ' fractional part can never pass this check.
                MsgBox("Gift Amount Must Be Equal To Monthly Break-Up ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If
            rssharedetail = New ADODB.Recordset

            ' Old month rows are removed first, so saving a gift again replaces its breakup
            ' instead of adding to it.
            strsql = "Delete * From msrgiftdetail Where giftno = (" & Val(.Text1.Text) & ")"
            rssharedetail.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Each grid row below the header becomes one detail row, with the recordset reopened
            ' and closed for every row. A grid holding only the header inserts nothing.
            For r = 1 To .MSHFlexGrid1.Rows - 1
                strsql2 = "Select * From msrgiftdetail Where giftno = (" & Val(.Text1.Text) & ")"
                rssharedetail.Open(strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                rssharedetail.AddNew()
                rssharedetail.Fields("giftno").Value = Val(.Text1.Text)

                ' The month comes from the hidden MDATE column, not from the "MMM yyyy" label in
                ' column 0.
                rssharedetail.Fields("Giftmonth").Value = .MSHFlexGrid1.TextMatrix(r, 2)
                ' Amounts are stored as shown in column 1, so the saved rows carry the displayed,
                ' rounded values.
                rssharedetail.Fields("Amount").Value = Val(.MSHFlexGrid1.TextMatrix(r, 1))

                rssharedetail.Update()
                If Not rssharedetail Is Nothing Then rssharedetail.Close()

            Next
            ' On this static cursor, RecordCount tells whether the header exists. A count of 0
            ' means a new record is added; otherwise the first matching record is overwritten.
            strsql3 = "Select * From msrgift Where giftno = (" & Val(.Text1.Text) & ")"
            rssharedetail.Open(strsql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            recadd = rssharedetail.RecordCount
            If recadd = 0 Then
                rssharedetail.AddNew()
            End If
            If recadd = 0 Then
                rssharedetail.Fields("giftno").Value = Val(.Text1.Text)
            End If
            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                rssharedetail.Fields("giftdate").Value = .MaskEdBox1.Text
            Else
                rssharedetail.Fields("giftdate").Value = System.DBNull.Value
            End If
            ' Text12 was required above, so the MSR number always comes from Text6 here, and Val
            ' stores 0 if Text6 is empty.
            If .Text12.Text.Trim <> "" Then
                rssharedetail.Fields("msrno").Value = Val(.Text6.Text)
            Else
                rssharedetail.Fields("msrno").Value = 0
            End If

            rssharedetail.Fields("Amount").Value = Val(.Text5.Text)

            ' A new record is saved with Update; an existing one with UpdateBatch over all records
            ' of the recordset.
            If recadd = 0 Then
                rssharedetail.Update()
            Else
                rssharedetail.UpdateBatch(ADODB.AffectEnum.adAffectAll)
            End If
            If recadd = 0 Then
                rssharedetail.Update()
            Else
                rssharedetail.UpdateBatch(ADODB.AffectEnum.adAffectAll)
            End If
            If Not rssharedetail Is Nothing Then rssharedetail.Close()
            ' The caption "&Accept" marks a new gift: a fresh number is fetched and focus moves to
            ' the MSR box. "&Modify" sends focus back to the gift number.
            If .Command3.Text = "&Accept" Then
                Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                Title = .Command3.Text.Trim ' Define title.
                ' Mid from the second character drops the leading "&". So "&Accept" gives four
                ' spaces, "Accept !!! ", a carriage return and "Are You Sure ?".
                msg = Space(4) & Mid(Title, 2, Title.Length) & " !!! " & Chr(13) & "Are You Sure ?" ' Define message.

                retval = MsgBox(msg, Style)
                If retval = MsgBoxResult.Yes Then
                End If

                ' SK_NewMultiIntSNo receives the msrgift table, its giftno column, the current
                ' gift date and the giftdate column. The date box is not cleared, so the date
                ' carries over to the next gift.
                .Text1.Text = SK_NewMultiIntSNo("giftno", "msrgift", G_Con, CDate(.MaskEdBox1.Text), "giftdate")

                .Text12.Focus()
            ElseIf .Command3.Text = "&Modify" Then
                Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                Title = .Command3.Text.Trim ' Define title.
                msg = Space(4) & Mid(Title, 2, Title.Length) & " !!! " & Chr(13) & "Are You Sure ?" ' Define message.
                retval = MsgBox(msg, Style)
                If retval = MsgBoxResult.Yes Then
                End If
                .Text1.Focus()
            End If
        End With

        'Release object refrences
        msg = Nothing
        retval = Nothing
        Help = Nothing
        Title = Nothing
        Style = Nothing
        recadd = Nothing
        r = Nothing
        rssharedetail = Nothing
        strsql3 = Nothing
        strsql2 = Nothing
        strsql = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Removes the gift numbered in Text1: first its month rows in msrgiftdetail, then its msrgift
    ''' header if one exists. No confirmation is asked.
    ''' </summary>
    Sub Sk_DeleteMsrGiftno()
        On Error GoTo LineErr

        Dim tmp As Integer
        Dim ctr As Integer
        Dim rssharedetail As ADODB.Recordset
        Dim strSql As String = String.Empty
        Dim strSql1 As String = String.Empty

        With Sk_FrmMSRGift
            rssharedetail = New ADODB.Recordset
            strSql = "Delete * From msrgiftdetail Where giftno = (" & Val(.Text1.Text) & ")"
            rssharedetail.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            strSql1 = "Select * From msrgift Where giftno = (" & Val(.Text1.Text) & ")"
            rssharedetail.Open(strSql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ctr = rssharedetail.RecordCount
            ' Only the current record, the first header found for this number, is deleted.
            If ctr > 0 Then
                rssharedetail.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Not rssharedetail Is Nothing Then rssharedetail.Close()
            ' Clearing Text1 and writing the same number back changes its text twice while keeping
            ' the number. If Text1 is not numeric, CInt fails and tmp stays 0, so the box ends up
            ' showing 0.
            tmp = CInt(.Text1.Text)
            .Text1.Text = ""
            .Text1.Text = tmp
            .Text1.Focus()
        End With

        'Release object refrences
        tmp = Nothing
        ctr = Nothing
        rssharedetail = Nothing
        strSql = Nothing
        strSql1 = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the gift numbered in Text1. It clears the grid and entry boxes, fills the header
    ''' fields from msrgift and the month rows from msrgiftdetail. Command3 becomes "&amp;Modify"
    ''' for an existing gift or "&amp;Accept" for a new number.
    ''' </summary>
    Sub Sk_GetMsrGiftno()
        On Error GoTo LineErr

        Dim lstval As Integer
        Dim ctr As Integer
        Dim rsedit As ADODB.Recordset
        Dim strEdit As String = String.Empty
        Dim strSql As String = String.Empty

        With Sk_FrmMSRGift

            Call Sk_ResizeMsrGiftdetailGrid()


            ' Check3 is unchecked only when no header is found, so it ends up showing whether the
            ' gift already exists.
            .Check3.CheckState = System.Windows.Forms.CheckState.Checked
            .Label7.Text = "0.00"
            .Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            .Text12.Text = ""
            .Text6.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Text5.Text = ""

            rsedit = New ADODB.Recordset

            strEdit = "Select * From msrgift Where giftno = (" & Val(.Text1.Text) & ")"
            rsedit.Open(strEdit, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ctr = rsedit.RecordCount
            If ctr > 0 Then
                If IsDBNull(rsedit.Fields("giftdate").Value) = False Then
                    .MaskEdBox1.Text = Format(CDate(rsedit.Fields("giftdate").Value), "dd/MM/yyyy")
                Else
                    .MaskEdBox1.Text = ""
                End If
                If IsDBNull(rsedit.Fields("msrno").Value) = False Then

                    If (rsedit.Fields("msrno").Value).ToString <> "" Then
                        .Text6.Text = rsedit.Fields("msrno").Value
                    Else
                        .Text6.Text = ""
                    End If
                Else
                    .Text6.Text = ""
                End If
                If Val(.Text6.Text) > 0 Then
                    ' The name is fetched only for a positive MSR number, so a stored 0 leaves
                    ' Text12 empty.
                    .Text12.Text = SK_CodeStr("msrname", "msrno", Val(.Text6.Text), "msr", G_Con)
                End If

                If (rsedit.Fields("Amount").Value).ToString <> "" Then
                    .Text5.Text = Format(rsedit.Fields("Amount").Value, "########0.00")
                End If

                .Command3.Text = "&Modify"
            Else
                ' For a number with no header, the date box keeps its current text, so a new gift
                ' takes the date already on screen.
                .Command3.Text = "&Accept"
                .Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If Not rsedit Is Nothing Then rsedit.Close()

            strSql = "Select * From msrgiftdetail Where giftno = (" & Val(.Text1.Text) & ")"
            rsedit.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ctr = rsedit.RecordCount
            If ctr > 0 Then
                ' Rows are appended after the header in query order. Column 2 gets the same
                ' dd/MM/yyyy date that Sk_AcceptMsrGiftno writes back, so saved months round-trip
                ' unchanged.
                Do While rsedit.EOF = False
                    lstval = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = lstval + 1
                    If IsDBNull(rsedit.Fields("Giftmonth").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(lstval, 0) = Format(CDate(rsedit.Fields("Giftmonth").Value), "MMM yyyy")
                    Else
                        .MSHFlexGrid1.TextMatrix(lstval, 0) = ""
                    End If
                    .MSHFlexGrid1.TextMatrix(lstval, 1) = Format(rsedit.Fields("Amount").Value, "########0.00")
                    If IsDBNull(rsedit.Fields("Giftmonth").Value) = False Then
                        .MSHFlexGrid1.TextMatrix(lstval, 2) = Format(CDate(rsedit.Fields("Giftmonth").Value), "dd/MM/yyyy")
                    Else
                        .MSHFlexGrid1.TextMatrix(lstval, 2) = ""
                    End If
                    rsedit.MoveNext()
                Loop

                ' Label7 is recomputed from the loaded amounts, so a later save is checked against
                ' what was stored, not a fresh even split.
                .Label7.Text = Sk_GetTgtPlanTotalPer(.MSHFlexGrid1, 1)
            End If
            If Not rsedit Is Nothing Then rsedit.Close()

            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If

        End With

        'Release object refrences
        lstval = Nothing
        ctr = Nothing
        rsedit = Nothing
        strEdit = Nothing
        strSql = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Fills Text2 with a district and Text3 with the ASM name for the MSR in Text6, limited to the
    ''' month of the gift date.
    ''' </summary>
    Sub SK_GetMsrDetail()
        On Error GoTo LineErr

        Dim recadd As Integer
        Dim rsASM As ADODB.Recordset
        Dim strsqlasm As String = String.Empty

        With Sk_FrmMSRGift

            .Text2.Text = ""
            .Text3.Text = ""
            rsASM = New ADODB.Recordset
            ' DIST1 is the district of the MSR's own party. DIST2 is the first district among
            ' parties linked through partysharedetail. The WHERE keeps only share rows whose sdate
            ' matches the gift date's month and two-digit year, so an MSR with no share row that
            ' month returns nothing and both boxes stay blank.
            strsqlasm = _
          "SELECT asm.asmname As ASM, district.districtname As DIST1, First(district_1.districtname) AS DIST2 " & _
" FROM ((msr LEFT JOIN asm ON msr.asmno = asm.asmno) LEFT JOIN (partysharedetail LEFT JOIN (party AS party_1 LEFT JOIN district AS district_1 ON party_1.partydistrict = district_1.districtno) ON partysharedetail.partycode = party_1.pcode) ON msr.msrno = partysharedetail.msrno) LEFT JOIN (party LEFT JOIN district ON party.partydistrict = district.districtno) ON msr.pcode = party.pcode " & _
 " Where Format(partysharedetail.sdate,'MMM YY') = '" & Format(.MaskEdBox1.Text, "MMM YY") & "' " & _
 "And msr.msrno = (" & Val(.Text6.Text) & ") GROUP BY asm.asmname, district.districtname, msr.msrno, partysharedetail.sdate, msr.msrname"

            rsASM.Open(strsqlasm, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ' Grouping includes sdate, so several share dates in the month can yield several rows;
            ' only the first is read.
            recadd = rsASM.RecordCount
            If recadd > 0 Then
                ' DIST2 takes precedence; DIST1 is used only when DIST2 is Null, and an empty
                ' DIST2 leaves the box blank.
                If IsDBNull(rsASM.Fields("DIST2").Value) = False Then
                    If (rsASM.Fields("DIST2").Value).ToString <> "" Then
                        .Text2.Text = rsASM.Fields("DIST2").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    If IsDBNull(rsASM.Fields("DIST1").Value) = False Then
                        If (rsASM.Fields("DIST1").Value).ToString <> "" Then
                            .Text2.Text = rsASM.Fields("DIST1").Value
                        Else
                            .Text2.Text = ""
                        End If
                    Else
                        .Text2.Text = ""
                    End If
                End If

                If IsDBNull(rsASM.Fields("ASM").Value) = False Then
                    If (rsASM.Fields("ASM").Value).ToString <> "" Then
                        .Text3.Text = rsASM.Fields("ASM").Value
                    Else
                        .Text3.Text = ""
                    End If
                Else
                    .Text3.Text = ""
                End If
            End If
            If Not rsASM Is Nothing Then rsASM.Close()
        End With

        'Release object refrences
        recadd = Nothing
        rsASM = Nothing
        strsqlasm = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Splits the amount in Text5 evenly into one grid row per month, from the gift date to the
    ''' year end in the grid's Tag, and shows the total in Label7. An amount of zero or less leaves
    ''' only the header.
    ''' </summary>
    Sub Sk_FillMsrGiftBreakupAmt(ByVal Sk_FrmMSRGift As Sk_FrmMSRGift)
        On Error GoTo LineErr

        Dim ctr As Integer
        Dim chkval As Double
        Dim amt As Double
        Dim strMfromDate As String = String.Empty
        Dim strMtoDate As String = String.Empty
        Dim rsTmp As ADODB.Recordset
        Dim months As Integer

        With Sk_FrmMSRGift

            Call Sk_ResizeMsrGiftdetailGrid()

            If Val(.Text5.Text) > 0 Then
                rsTmp = New ADODB.Recordset

                strMfromDate = CDate(.MaskEdBox1.Text)
                strMtoDate = CDate(.MSHFlexGrid1.Tag)
                ' DateDiff counts month boundaries regardless of day, and adding one includes both
                ' end months: a gift in month 1 with the year end in month 12 gives 12.
                months = DateDiff(DateInterval.Month, CDate(strMfromDate), CDate(strMtoDate)) + 1

                If Val(.Text5.Text) > 0 Then
                    chkval = (Val(.Text5.Text)) / Val(months)
                Else
                    chkval = 0
                End If
                ' Rows are added only while the running date is strictly before the year end. A
                ' gift on the 15th with the year end on the last day of month 12 yields 12 rows.
                ' If the gift's day is later than the year end's day, the final month gets no row
                ' although months still counts it.
                While CDate(strMfromDate) < CDate(strMtoDate)
                    ctr = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = ctr + 1
                    .MSHFlexGrid1.TextMatrix(ctr, 0) = Format(CDate(strMfromDate), "MMM yyyy")
                    .MSHFlexGrid1.TextMatrix(ctr, 1) = Format((Val(chkval)), "########0.00")
                    ' The total sums each row's formatted two-decimal value, not the exact share:
                    ' 12 × 83.33 = 999.96.
                    amt = Val(amt) + Val(.MSHFlexGrid1.TextMatrix(ctr, 1))
                    .MSHFlexGrid1.TextMatrix(ctr, 2) = Format(CDate(strMfromDate), "dd/MM/yyyy")
                    strMfromDate = DateAdd(DateInterval.Month, 1, CDate(strMfromDate))
                End While

                .Label7.Text = Format(Val(amt), "########0.00")
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If
                .MSHFlexGrid1.Col = 1
            End If
        End With

        'Release object refrences
        ctr = Nothing
        chkval = Nothing
        amt = Nothing
        strMfromDate = Nothing
        strMtoDate = Nothing
        rsTmp = Nothing
        months = Nothing

        Exit Sub
LineErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves the panel and text box over the grid's current cell and loads that cell's text, but
    ''' only when there are rows below the header. If the panel is already showing, the box's text
    ''' is first written to the grid.
    ''' </summary>
    Public Function SK_SetcursorMsrGift(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.Panel)
        On Error GoTo LineErr

        Dim colno As Integer
        Dim rowno As Integer
        Dim objTmp As Object
        Dim curcol As Integer = P_Tgt.Col
        Dim currow As Integer = P_Tgt.Row

        If P_Tgt.Rows > 1 Then
            If P_Container.Visible = True Then
                ' rowno and colno are still 0 here, so this write lands in the header cell (0, 0).
                ' The MONTH caption is put back at the end.
                P_Tgt.TextMatrix(rowno, colno) = P_Nbox.Text

            End If
            rowno = currow
            colno = curcol

            P_Tgt.Row = rowno
            P_Tgt.Col = colno

            P_Nbox.Text = P_Tgt.TextMatrix(rowno, colno)
            ' Cell metrics are in twips and are converted to pixels. The panel matches the cell's
            ' size and sits 220 twips lower and 40 twips further right than the cell.
            P_Container.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellWidth)
            P_Container.Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellTop + 220)
            P_Container.Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
            P_Container.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellHeight)
            ' The box is inset 40 twips at the left and 20 at the top, and is 80 and 40 twips
            ' smaller than the panel. A 1300-twip cell gives a box 1220 twips wide.
            P_Nbox.SetBounds(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(40), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(20), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(P_Container.Width) - 80), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Container.Height) - 40))

            P_Container.Visible = True
            P_Nbox.Visible = True
            ' The panel's Tag keeps the cell's text from before editing.
            P_Container.Tag = P_Nbox.Text
            P_Nbox.Focus()
            P_Tgt.TextMatrix(0, 0) = "MONTH"
        End If

        'Release object refrences
        objTmp = Nothing
        colno = Nothing
        rowno = Nothing
        curcol = Nothing
        currow = Nothing

        Exit Function
LineErr:
        Resume Next
    End Function
    ''' <summary>
    ''' Handles keys in the editing box. Up, Down and Enter commit the typed value and move the
    ''' editor one row, but never onto the header or past the last row.
    ''' </summary>
    Public Function SK_MovetogridMsrGift(ByRef KeyCode As Short, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.Panel)
        On Error GoTo LineErr

        Dim P_Closing As Boolean
        Dim colno As Integer
        Dim rowno As Integer
        Dim totrows As Integer
        rowno = P_Tgt.Row
        colno = P_Tgt.Col
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Up
                ' Row 1 is the first data row, so Up does nothing there and the typed value is not
                ' committed.
                If rowno > 1 Then

                    P_Closing = False
                    P_Container.Focus()
                    ' Only a positive number is written back, formatted to two decimals: typing
                    ' 250 stores "250.00". A blank, zero or negative entry leaves the cell
                    ' unchanged.
                    If Val(P_Nbox.Text) > 0 Then
                        P_Tgt.TextMatrix(rowno, colno) = Format((Val(P_Nbox.Text)), "########0.00")

                    End If
                    rowno = rowno - 1
                    P_Tgt.Row = rowno
                    P_Tgt.Col = colno
                    P_Nbox.Text = P_Tgt.TextMatrix(rowno, colno)
                    P_Container.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellTop + 220)
                    P_Container.Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(40), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(20), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(P_Container.Width) - 80), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Container.Height) - 40))

                    P_Nbox.Focus()
                End If
            Case System.Windows.Forms.Keys.Down
                totrows = P_Tgt.Rows
                ' Values are committed only when the editor moves, so a change typed in the last
                ' row is not written by Down.
                If rowno < totrows - 1 Then
                    P_Closing = False
                    P_Container.Focus()
                    If Val(P_Nbox.Text) > 0 Then
                        P_Tgt.TextMatrix(rowno, colno) = Format((Val(P_Nbox.Text)), "########0.00")
                    End If

                    rowno = rowno + 1
                    P_Tgt.Row = rowno
                    P_Tgt.Col = colno
                    P_Nbox.Text = P_Tgt.TextMatrix(rowno, colno)
                    P_Container.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellTop + 220)
                    P_Container.Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(40), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(20), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(P_Container.Width) - 80), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            ' Enter behaves exactly like Down.
            Case System.Windows.Forms.Keys.Enter
                totrows = P_Tgt.Rows
                If rowno < totrows - 1 Then
                    P_Closing = False
                    P_Container.Focus()
                    If Val(P_Nbox.Text) > 0 Then
                        P_Tgt.TextMatrix(rowno, colno) = Format((Val(P_Nbox.Text)), "########0.00")

                    End If

                    rowno = rowno + 1
                    P_Tgt.Row = rowno
                    P_Tgt.Col = colno
                    P_Nbox.Text = P_Tgt.TextMatrix(rowno, colno)
                    P_Container.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellTop + 220)
                    P_Container.Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(40), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(20), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(P_Container.Width) - 80), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            ' Escape reloads the box from the cell without moving, discarding what was typed.
            Case System.Windows.Forms.Keys.Escape
                ' code for leaving the grid without saving in db teble 
                P_Container.Focus()
                P_Nbox.Text = P_Tgt.TextMatrix(rowno, colno)
                P_Nbox.Focus()
        End Select
        'Release object refrences
        colno = Nothing
        rowno = Nothing
        P_Closing = Nothing
        totrows = Nothing

        Exit Function
LineErr:
        Resume Next
    End Function
    ' Returns the total of a grid column, used for the target plan display
    Public Function Sk_GetTgtPlanTotalPer(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Col As Integer)
        On Error GoTo LineErr

        Dim totamt As Double
        Dim rowctr As Integer
        ' Starts at row 1 to skip the header. Val reads a blank or non-numeric cell as 0, and with
        ' only the header the result is "0.00".
        For rowctr = 1 To P_Tgt.Rows - 1
            totamt = Val(totamt) + Val(P_Tgt.TextMatrix(rowctr, P_Col))
        Next
        ' Returned as text with two decimals and no thousands separator, for example 999.96 or
        ' 1234.50.
        Sk_GetTgtPlanTotalPer = Format((Val(totamt)), "########0.00")
        'Release object refrences
        rowctr = Nothing
        totamt = Nothing

        Exit Function
LineErr:
        Resume Next
    End Function


End Module
