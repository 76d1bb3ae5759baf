' Handles focus, key and text events for three boxes on a credit-note form: the series box Text55,
' the credit number box Text6 and Text8. A series chosen in Text55 is looked up in BillSeries and
' drives series-numbering helpers that work on column creditno of table credit, keyed by this
' form's window handle. A change in Text6 clears and reloads the whole form through CreditClear,
' Credit_CreditControlClear and CreditEditRead, using the two shared objects
' pmsFrmCreditObjectControls and pmsFrmOtherInfoCDT that Text6_TextChanged recreates. The
' ShowBillseries flag and Text6.Tag carry state from one event to a later one. Every handler
' starts with On Error Resume Next, so a failing statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On

Imports DateFormatDll
Imports Microsoft.Office.Interop.Access
Imports pmsCommonNet4v2.LogHelper
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to DM_CREDIT_TotalQtyCalList_Grid in Text6_TextChanged together with ListGrid3.
    ''' </summary>
    Public WithEvents lblQtyDesc As System.Windows.Forms.Label

    ''' <summary>
    ''' A double-click always opens the series list, whatever the current text. GotFocus and Enter
    ''' open it only when the box is blank or fails SK_Strvalidate. The picked value is then checked
    ''' again against BillSeries, with Text56 as the second box.
    ''' </summary>
    Private Sub Text55_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.DoubleClick
        On Error Resume Next
        Dim SqlStr As String

        ' Only series whose BillType is 'CDT' are listed; GotFocus and KeyPress use the same
        ' query.
        SqlStr = "select * from  BillSeries where BillType='CDT'"

        Call Sk_Selectionwindow(Text55, SqlStr, "BillSeries LIST", pms.G_Con, Text6, 0)

        Call SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "")

        SqlStr = Nothing
    End Sub

    Private Sub Text55_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text55.Validating
        On Error Resume Next
        ' Keeps focus in Text55 while SK_Strvalidate returns False for the typed series.
        If Not SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "") Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text55_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.GotFocus
        On Error Resume Next
        Dim SqlStr As String
        Text55.SelectAll()
        Text55.BackColor = System.Drawing.Color.Lime

        ' ShowBillseries is set on the first focus and is not reset here, so the automatic list
        ' comes up only while the flag is still False.
        If Not ShowBillseries Then
            ShowBillseries = True
            ' VB's Or evaluates both sides, so SK_Strvalidate runs even when the box is blank.
            If (Text55.Text.Trim = "" Or Not SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "")) Then
                SqlStr = "select * from  BillSeries where BillType='CDT'"

                Call Sk_Selectionwindow(Text55, SqlStr, "BillSeries LIST", pms.G_Con, Text6, 0)

                Call SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "")
            End If
        End If
        SqlStr = Nothing

    End Sub


    Private Sub Text55_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text55.KeyPress
        On Error Resume Next
        Dim SqlStr As String


        ' Codes 97 to 122 are ASCII 'a' to 'z', so a typed 'b' (98) is replaced by 'B' (66).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
        ' Enter (13) opens the series list when the box is blank or invalid; a valid series passes
        ' the key on to KeyF instead.
        If Asc(eventArgs.KeyChar) = 13 Then


            If (Text55.Text.Trim = "" Or Not SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "")) Then

                SqlStr = "select * from  BillSeries where BillType='CDT'"

                Call Sk_Selectionwindow(Text55, SqlStr, "BillSeries LIST", pms.G_Con, Text6, 0)

                Call SK_Strvalidate(Text55, Text56, "SerialNo", "SeriesName", "billseries", pms.G_Con, "")
            Else
                KeyF(eventArgs)
            End If

        End If

        SqlStr = Nothing
    End Sub

    Private Sub Text55_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.LostFocus
        On Error Resume Next
        Dim att As String
        Dim Bserial As String
        Dim X_sql As String
        Dim rs_partycode As Dao.Recordset
        Dim rs_series As Dao.Recordset
        Dim txtstr As String
        ' Restores the resting colour, given as OLE colour &HC0FFFF, after the Lime highlight set
        ' on GotFocus.
        Text55.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Dim rec_cnt As Integer = 0

        txtstr = Text55.Text
        ' Each single quote is doubled so that a series name containing ' stays inside one SQL
        ' string literal.
        X_sql = "select * from BillSeries where SeriesName='" & Replace(txtstr, "'", "''") & "' "
        rs_partycode = pms.Db.OpenRecordset(X_sql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        rec_cnt = rs_partycode.RecordCount
        If rec_cnt > 0 Then
            If Not IsDBNull(rs_partycode.Fields("SeriesSize").Value) Then
                att = rs_partycode.Fields("SeriesSize").Value + 1
            Else
                att = ""
            End If
        Else
            att = 1
        End If
        If Not rs_partycode Is Nothing Then

            rs_partycode.Close()

        End If
        ' Leaving the box rechecks the number in Text6 for column creditno of table credit, with
        ' Text78 and this form's handle passed as a string.
        SK_CheckMultiStrSnoDAO(Text6, Text78, "creditno", "", "credit", pms.Db, Me.Handle.ToInt32.ToString)
        Bserial = Nothing
        rs_series = Nothing
        Bserial = Nothing
        att = Nothing
        txtstr = Nothing
        X_sql = Nothing
        rec_cnt = Nothing
        rs_partycode = Nothing
    End Sub

    Private Sub Text55_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.TextChanged
        On Error Resume Next
        Dim Bserial As String
        Dim F_part As String
        Dim X_sql As String
        Dim att As Integer
        Dim rs_partycode As Dao.Recordset
        Dim txtstr As String
        Dim P_Col As String
        Dim S_name As String
        Dim rec_cnt As Integer = 0
        ' Command12 is in the tab order only while no series is entered; a blank series also
        ' resets Text56 to "0".
        If Text55.Text.Trim = "" Then
            Command12.TabStop = True
        Else
            Command12.TabStop = False
        End If
        If Text55.Text.Trim = "" Then
            Text56.Text = "0"
        End If
        rec_cnt = 0
        txtstr = Text55.Text
        X_sql = "select * from BillSeries where SeriesName='" & Replace(txtstr, "'", "''") & "' "
        rs_partycode = pms.Db.OpenRecordset(X_sql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        rec_cnt = rs_partycode.RecordCount
        ' att is SeriesSize + 1 when the series row exists (SeriesSize 41 gives 42), 0 when
        ' SeriesSize is null, and 1 when no row matches.
        If rec_cnt > 0 Then
            If Not IsDBNull(rs_partycode.Fields("SeriesSize").Value) Then
                att = rs_partycode.Fields("SeriesSize").Value + 1
            Else
                att = 0
            End If
        Else
            att = 1
        End If
        ' The Nothing check covers the case where OpenRecordset failed and the error was skipped,
        ' leaving rs_partycode unset.
        If Not rs_partycode Is Nothing Then

            rs_partycode.Close()

        End If

        P_Col = "creditno"
        Bserial = att
        F_part = "credit"
        S_name = txtstr
        P_Col = "creditno"
        Bserial = att
        F_part = "credit"
        S_name = txtstr
        ' Unlike LostFocus, this call passes "creditdate" as the date column.
        SK_CheckMultiStrSnoDAO(Text6, Text78, "creditno", "creditdate", "credit", pms.Db, Me.Handle.ToInt32.ToString)
        ' A new series number is requested only while the series box is shown. The call passes the
        ' series text, the date in Text1, Text78 and the form handle as an integer.
        If Text55.Visible = True Then
            pmsessgballCredit.JK_NewMultiSeriesNo_All(Text6, Text55.Text, Text1.Text, Text78.Text, "credit", "creditno", "creditdate", True, 0, Me.Handle.ToInt32(), 0)
        End If
    End Sub

    Private Sub Text6_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        Text6.SelectAll()
        ' Lime marks the focused box; Text6_LostFocus sets it back to White.
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        ' Escape (27): the number is first checked with Sk_MultiStrNoCreatableDAO, and the name it
        ' reports in P_Cl is shown in the message. When that check passes but
        ' SK_SavemultiStrSnoDAO returns False, the form is cleared and reloaded and focus goes to
        ' Text43; a successful save moves to Text41.
        If eventArgs.KeyCode = 27 Then
            If Not Sk_MultiStrNoCreatableDAO(Text6, "creditno", "", "credit", pms.Db, P_Cl, "", Me.Handle.ToInt32.ToString) Then
                MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " + P_Cl + " ???", MsgBoxStyle.Information)
                Text6.Focus()
            Else


                If SK_SavemultiStrSnoDAO(Text6, "creditno", "credit", pms.Db, Me.Handle.ToInt32) = False Then
                    Call CreditClear(Me)
                    Call Credit_CreditControlClear(pmsFrmCreditObjectControls)
                    Call CreditEditRead(Me, pmsFrmOtherInfoCDT, pmsFrmCreditObjectControls)
                    Text43.Focus()
                Else
                    Text41.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next

        ' Uppercasing runs first, so the numeric filter below sees the converted character.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If

        ' With no series box shown, the number must be numeric. Keys go through
        ' KeyValidatenumericValueCheck, which matches the IsNumeric check in Text6_Validating.
        If Text55.Visible = False Then
            eventArgs.KeyChar = ChrW(KeyValidatenumericValueCheck(Asc(eventArgs.KeyChar)))
        End If

        If Asc(eventArgs.KeyChar) = 13 Then

            KeyF(eventArgs)
        End If

        ' Escape in Accept mode jumps to Text41 and puts ListGrid3 in front, at row 1, column 0.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command2.Text = "&Accept" Then

                Text41.Focus()
                ListGrid3.BringToFront()
                ListGrid3.Row = 1
                ListGrid3.Col = 0

            End If

        End If

    End Sub

    Private Sub Text6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyUp

        On Error Resume Next


        Dim colstr As String
        Dim colname As String
        Dim colwidth As String
        Dim colalign As String
        Dim SqlStr As String
        Dim RetStr As String
        Dim rs_key As Dao.Recordset
        Dim strOrderBy As String

        ' F2 (113) calls SK_PrevMultiStrSnoDAOAll with the series text and True when Text55 is
        ' visible. Otherwise it passes blank series arguments and False. It then opens the credit
        ' list further down.
        If eventArgs.KeyCode = 113 Then
            If Text55.Visible Then
                pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text6, Text55.Text, "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, Text55.Text, Me.Handle.ToInt32, True)
            Else
                pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text6, "", "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
            End If
        End If

        ' Insert (45) empties Text1 with its mask removed, puts the mask back and fills in today's
        ' date as dd/MM/yyyy.
        If eventArgs.KeyCode = 45 Then
            Text1.Mask = ""
            Text1.Text = ""
            Text1.Mask = "##/##/####"
            Text1.Text = Format(Today, "dd/MM/yyyy")
        End If
        colstr = String.Empty
        colname = String.Empty
        colwidth = String.Empty
        colalign = String.Empty
        SqlStr = String.Empty
        RetStr = String.Empty
        strOrderBy = String.Empty
        If eventArgs.KeyCode = 113 Then

            ' colname, colwidth and the SELECT list below each hold 21 entries in the same order.
            ' The width of 1 leaves the final PCODE column practically invisible.
            colname = "CREDITNO,CRDATE,PARTYNAME,GROSS,PAID,ADDRESS1,ADDRESS2,LRNO,LRDATE,TRANSPORT,CASES,CMDATE,PVTMARK,ROFF,TAX,FRIEGHT,DISCOUNT,TOTAL,ITEM,REMARKS,PCODE"
            colwidth = "1500,1200,2300,1400,1400,2400,2000,1400,1200,1300,750,1200,1150,650,1000,950,1100,1400,550,2500,1"
            colalign = "1,1,1,7,7,,1,1,1,1,1,1,1,1,7,7,7,7,7,7,1,1"
            Dim rsCol1 As Dao.Recordset

            ' If any parameter row has ComboAscDsc true, the list is sorted oldest first;
            ' otherwise newest first. val() sorts numbers numerically, so "10" comes after "9".
            SqlStr = "select ComboAscDsc from parameter where ComboAscDsc=true"
            rsCol1 = pms.Db.OpenRecordset(SqlStr, Dao.RecordsetTypeEnum.dbOpenDynaset)

            If rsCol1.RecordCount > 0 Then
                strOrderBy = "credit.creditdate asc,val(credit.creditno) asc"
            Else
                strOrderBy = "credit.creditdate desc,val(credit.creditno) desc"
            End If

            ' The LEFT JOIN keeps credit notes that have no matching party; pname and pcode come
            ' back empty for them.
            SqlStr = "SELECT  credit.creditno, Format(credit.creditdate,'dd/MM/yyyy'),party.pname," & _
                     "Format(credit.gross,'########0.00') As Gross,Format(credit.paid,'########0.00') As Paid," & _
                     "credit.address1,credit.address2,credit.lrno,Format(credit.lrdate,'dd/MM/yyyy')," & _
                     "credit.transport,credit.nofcases,Format(credit.claimdate,'dd/MM/yyyy'),credit.privatemark," & _
                     "Format(credit.roundedoff,'########0.00') As Roundedoff,Format(credit.prodtax,'########0.00') As Tax," & _
                     "Format(credit.freight,'########0.00') As freight,Format(credit.lessdiscount,'########0.00') As lessdiscount,  " & _
                     "Format(credit.Amount,'########0.00') As Total," & _
                     "credit.noofitem,credit.remarks,party.pcode" & _
                     " FROM (((credit LEFT JOIN party ON credit.pcode = party.pcode))) order by  " & strOrderBy

            RetStr = Sk_MultiColSelectionWindow(Text6, SqlStr, pms.G_Con, Text1, colname, colwidth, colalign, 0, 0, Nothing, "LIST OF CREDIT", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' Every key other than F2 is also handed to SK_PrevMultiStrSnoDAOAll with its own key
        ' code, using the same series and non-series argument sets as above.
        If Not eventArgs.KeyCode = 113 Then
            If Text55.Visible Then
                pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text6, Text55.Text, "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, Text55.Text, Me.Handle.ToInt32, True)
            Else
                pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text6, "", "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
            End If
        End If

    End Sub

    Private Sub Text6_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.LostFocus
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub


    Public Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next

        ' When Text78 holds a value, JK_RejectAll is called first for table credit and this form's
        ' handle, before the new number is checked and saved.
        If Text78.Text.Trim.Length > 0 Then
            pmsessgballCredit.JK_RejectAll(Text78.Text, "credit", Me.Handle.ToInt32, 1, Text6)
        End If
        SK_CheckMultiStrSnoDAO(Text6, Text78, "creditno", "", "credit", pms.Db, Me.Handle.ToInt32.ToString)
        SK_SavemultiStrSnoDAO(Text6, "creditno", "credit", pms.Db, Me.Handle.ToInt32.ToString)

        Call CreditClear(Me)

        ' Both shared objects are recreated before they are passed to Credit_CreditControlClear
        ' and CreditEditRead. Later reloads in Text6_KeyDown and Text6_Validating reuse these
        ' instances.
        pmsFrmCreditObjectControls = New pmsFrmDistributionObj
        pmsFrmOtherInfoCDT = New JK_FrmSaleOtherInfo
        Call Credit_CreditControlClear(pmsFrmCreditObjectControls)

        Call CreditEditRead(Me, pmsFrmOtherInfoCDT, pmsFrmCreditObjectControls)
        ' Multi-unit details are added when sectorId is 5 or useMultiUnit is 1. Units for the
        ' current number are read into dtMUnitcdt with the arguments 3101 and 2.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim mulitiunitObj As pmsClsMultiUnit_UC
            mulitiunitObj = New pmsClsMultiUnit_UC
            Dim strTabStripQty As String
            mulitiunitObj.dmReadMultiUnit(dtMUnitcdt, Text6.Text, 3101, 2, False)

            ' Each grid row passes columns 19 and 29 as integers and column 2 as text. The "Q",
            ' "F" and "R" results are appended as text to columns 5, 6 and 10.
            For lngLoopCounter As Integer = 0 To ListGrid3.Rows - 1
                strTabStripQty = String.Empty
                'By Adding qty
                strTabStripQty = mulitiunitObj.getTabStripQtyInfo(dtMUnitcdt, CInt(ListGrid3.TextMatrix(lngLoopCounter, 19)), ListGrid3.TextMatrix(lngLoopCounter, 2), CInt(ListGrid3.TextMatrix(lngLoopCounter, 29)), "Q")
                ListGrid3.TextMatrix(lngLoopCounter, 5) = ListGrid3.TextMatrix(lngLoopCounter, 5) + strTabStripQty
                strTabStripQty = mulitiunitObj.getTabStripQtyInfo(dtMUnitcdt, CInt(ListGrid3.TextMatrix(lngLoopCounter, 19)), ListGrid3.TextMatrix(lngLoopCounter, 2), CInt(ListGrid3.TextMatrix(lngLoopCounter, 29)), "F")
                ListGrid3.TextMatrix(lngLoopCounter, 6) = ListGrid3.TextMatrix(lngLoopCounter, 6) + strTabStripQty
                strTabStripQty = mulitiunitObj.getTabStripQtyInfo(dtMUnitcdt, CInt(ListGrid3.TextMatrix(lngLoopCounter, 19)), ListGrid3.TextMatrix(lngLoopCounter, 2), CInt(ListGrid3.TextMatrix(lngLoopCounter, 29)), "R")
                ListGrid3.TextMatrix(lngLoopCounter, 10) = ListGrid3.TextMatrix(lngLoopCounter, 10) + strTabStripQty
            Next
        End If

        ' The caption reads "Entry" while Command2 shows "&Accept" and "Edit" otherwise, followed
        ' by the number from Text6 and Text41.
        If Command2.Text = "&Accept" Then
            dmChangeFrmCaption(Me, "Credit Note Entry ", "Cdt.No. ", Me.Text6.Text, Me.Text41.Text)
        Else
            dmChangeFrmCaption(Me, "Credit Note Edit ", "Cdt.No. ", Me.Text6.Text, Me.Text41.Text)
        End If

        Call DM_CREDIT_TotalQtyCalList_Grid(3, lblQtyDesc, Me.ListGrid3)

        ' After the reload, the numbering helper is called with key code 0, so no key action is
        ' passed.
        If Text55.Visible Then
            pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, 0, Text6, Text55.Text, "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, Text55.Text, Me.Handle.ToInt32, True)
        Else
            pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, 0, Text6, "", "creditno", "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
        End If

    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating

        On Error Resume Next

        Dim Datestr As String
        ' Holds the upper-cased machine name. It is passed to Sk_MultiStrNoCreatableDAO and shown
        ' as the holder in the reserved-number message.
        Datestr = My.Computer.Name.ToUpper

        If isFormClosing Then    ' Abort the validation if form is closing.
            eventArgs.Cancel = False
        Else

            ' A blank number clicks Command3 instead of raising an error.
            If Text6.Text.Trim = "" Then
                Command3.PerformClick()
            Else
                ' With a series shown, only the literal "0" is rejected, so "00" passes. Without a
                ' series, Val is compared, so "00" and "0.0" are rejected as well.
                If Text55.Visible Then
                    If Text6.Text.Trim = "0" Then
                        MessageBox.Show("Invalid Inv No. Zero (0) Can Not Accept.")
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                Else
                    If Val(Text6.Text.Trim) = "0" Then
                        MessageBox.Show("Invalid Inv No. Zero (0) Can Not Accept.")
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If


                If Text55.Visible = False Then
                    If Not IsNumeric(Text6.Text.Trim) And Text6.Text.Trim <> "" Then
                        MessageBox.Show("Invalid Inv No.")
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If

                If Text6.Text.Trim.Length > 0 Then
                    If Text55.Visible Then
                        ' When KeyValidateSale returns a value above zero for the series and
                        ' number, the validation is cancelled without a message here.
                        Dim result As Short = PmsUtl.KeyValidateSale(Text55.Text, Text6.Text)
                        If result > 0 Then

                            eventArgs.Cancel = True

                        End If
                    End If
                Else
                    MsgBox("Sorry! Invoice No is required!" & Chr(13) & "Please Press Insert button to get the Invoice No!", MsgBoxStyle.Critical, "Invalid Inv No")
                    Text6.Focus()
                    eventArgs.Cancel = True
                    Exit Sub
                End If

                ' When the number cannot be created: in Accept mode a fresh number is requested
                ' without a series. In any other mode Tag is set to "1" and the handler exits
                ' before the Tag check below, so that reload happens on a later validation.
                If Not Sk_MultiStrNoCreatableDAO(Text6, "creditno", "", "credit", pms.Db, Datestr, "", Me.Handle.ToInt32.ToString) Then
                    MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " + Datestr + " ???", MsgBoxStyle.Information)
                    eventArgs.Cancel = True

                    If Me.Command2.Text.ToUpper = "&ACCEPT" Then
                        pmsessgballCredit.JK_NewMultiSeriesNo_All(Text6, "", Text1.Text, Text78.Text, "credit", "creditno", "creditdate", False, 0, Me.Handle.ToInt32.ToString, 0)
                    Else
                        Text6.Tag = "1"
                        Exit Sub
                    End If
                Else

                    ' When the number cannot be saved, focus stays here and the form is cleared
                    ' and reloaded from the database.
                    If SK_SavemultiStrSnoDAO(Text6, "creditno", "credit", pms.Db, Me.Handle.ToInt32) = False Then

                        eventArgs.Cancel = True
                        Call CreditClear(Me)
                        Call Credit_CreditControlClear(pmsFrmCreditObjectControls)
                        Call CreditEditRead(Me, pmsFrmOtherInfoCDT, pmsFrmCreditObjectControls)
                    End If
                End If

                ' Tag is not cleared in this handler, so once it holds "1" every later validation
                ' clears and reloads the form.
                If Not Text6.Tag Is Nothing Then
                    If Text6.Tag = "1" Then

                        Call CreditClear(Me)
                        Call Credit_CreditControlClear(pmsFrmCreditObjectControls)
                        Call CreditEditRead(Me, pmsFrmOtherInfoCDT, pmsFrmCreditObjectControls)
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub Text8_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.GotFocus

        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        ' Page Down (34) runs Text8_Validating with fresh arguments and ignores the result, then
        ' triggers Command1_Click.
        If eventArgs.KeyCode = 34 Then
            Text8_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If

        ' Every key, Page Down included, is then passed to Keyb.
        Keyb(eventArgs)
        ' Escape moves to Command2 when ListGrid3 has more than one row, and to Command3
        ' otherwise.
        If eventArgs.KeyCode = 27 Then

            If ListGrid3.Rows > 1 Then

                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If

    End Sub

End Class
