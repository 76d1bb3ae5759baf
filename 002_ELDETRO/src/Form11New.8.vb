' Handles a menu click that lets the user pick one party and shows that party's ledger, either for
' the current financial year only or across several years. It first makes sure two internalpara
' flag rows exist. It then opens the SK_FrmCusparty picker through Sk_LoadCusparty and reads the
' user's choices back from that form's grid and checkboxes. The chosen party is looked up in
' Mytable3. Next it builds parallel arrays of open connections and date ranges, one slot per year,
' and asks for a report date range. Finally it pushes an entry onto the DispRecord stack and
' passes everything to MRV_Ledger.
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports ADODB
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub mnuaccountaccountindividual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountindividual.Click
        ' Any runtime error moves straight to the next statement, so a failed query or connection
        ' open does not stop the handler; later steps run with whatever state was left behind.
        On Error Resume Next

        Dim i As Object
        Dim m As Object
        Dim TmpField As Object
        Dim TmpField1 As Object
        Dim trow As Object
        Dim NewForm As Object
        Dim qry As String
        Dim lngPrcode As Long
        Dim RS As ADODB.Recordset
        Dim RS_LedgerPartyConn() As ADODB.Connection
        Dim DateFrom() As Date
        Dim DateTo() As Date
        Dim strEnableMultyYearFlagValue As String = String.Empty
        Dim strQuery As String = String.Empty
        Dim strb As String = String.Empty
        Dim strc As String = String.Empty
        Dim strd As String = String.Empty
        Dim strCheckFinYrOrgConcern As String = String.Empty
        Dim stra1 As String = String.Empty
        Dim strb1 As String = String.Empty
        Dim strc1 As String = String.Empty
        Dim blnMultiYearLedger As Boolean = False
        Dim blnEnableAdvDevMsg As Object
        Dim Strd2 As String = String.Empty
        Dim Strd3 As String = String.Empty
        Dim intMultiYearLedger As Integer
        Dim intResponsePurSale As Integer

        ' This flag controls whether the picker's multi-year checkbox starts ticked. When its row
        ' is missing, or its value is null, a row with value 1 is inserted.
        strEnableMultyYearFlagValue = "SELECT FieldValue1 FROM internalpara where FieldName1='rptmultyyearpartyledger'"
        RS = Nothing
        RS = New ADODB.Recordset
        RS.Open(strEnableMultyYearFlagValue, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If Not RS.EOF Then
            If RS.RecordCount > 0 Then
                If IsDBNull(RS.Fields("FieldValue1").Value) Then
                    strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptmultyyearpartyledger',1)"
                    G_Con.Execute(strQuery)
                End If
            Else
                strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptmultyyearpartyledger',1)"
                G_Con.Execute(strQuery)
            End If
        Else
            strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptmultyyearpartyledger',1)"
            G_Con.Execute(strQuery)
        End If
        If RS.State = 1 Then
            RS.Close()
        End If

        ' This flag controls the one-time "new update" notice shown further down. It is seeded the
        ' same way, with a default of 1.
        strEnableMultyYearFlagValue = "SELECT FieldValue1 FROM internalpara where FieldName1='rptadvdevmsgpartyledger'"
        RS = Nothing
        RS = New ADODB.Recordset
        RS.Open(strEnableMultyYearFlagValue, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If Not RS.EOF Then
            If RS.RecordCount > 0 Then
                If IsDBNull(RS.Fields("FieldValue1").Value) Then
                    strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptadvdevmsgpartyledger',1)"
                    G_Con.Execute(strQuery)
                End If
            Else
                strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptadvdevmsgpartyledger',1)"
                G_Con.Execute(strQuery)
            End If
        Else
            strQuery = "insert into internalpara(FieldName1,FieldValue1) values('rptadvdevmsgpartyledger',1)"
            G_Con.Execute(strQuery)
        End If
        If RS.State = 1 Then
            RS.Close()
        End If
' The prompts for codes 6 and 7 jump back here to show the party picker again.
GetMultiYearPartSelection:
        'Year wise Ledger
        strQuery = "Select |SL|pname,pcode,city,address1,address2,prefby from party order by pname"
        strb = "Party,Code,city,address1,address2,prefby"
        strc = "1,1,1,1,1,1"
        strd = "4000,800,1000,2500,2500,1000"
        strc1 = "Select Party Wise Ledger"
        TmpField1 = "Select FieldValue1 from internalpara where FieldName1='rptmultyyearpartyledger'"
        RS = Nothing
        RS = New ADODB.Recordset
        RS.Open(TmpField1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If RS.State = 1 Then
            If Not RS.EOF Then
                If RS.RecordCount > 0 Then
                    ' Val turns the stored text into a number, so a stored 1 pre-ticks Check1 and
                    ' a stored 0 leaves it as the form has it.
                    If Val(RS.Fields("FieldValue1").Value.ToString) > 0 Then
                        SK_FrmCusparty.Check1.Checked = True
                    End If
                End If
            End If
        End If
        ' Shows the party list with the captions in strb and the column widths in strd. Everything
        ' below reads the result from SK_FrmCusparty after this returns.
        Sk_LoadCusparty(strQuery, 0, strb, strd, strc, 2, G_Con, 1, "", "Show Multi Year Party Ledger", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, strc1, "")
        ' A grid with a single row holds only the header, so no parties were listed.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' An unticked cbCheckReject is treated as a cancel.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        ' The multi-year checkbox is captured here, before the picker is closed or reloaded.
        blnMultiYearLedger = SK_FrmCusparty.Check1.Checked
        ' Only the first row whose column 1 equals 1 is used, and Exit For ignores any further
        ' ticked rows. Column 3 supplies both the lookup key and the numeric code.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                trow = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                lngPrcode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                Exit For
            End If
        Next i
        ' If no row was ticked, trow is still Nothing, and VB compares Nothing = "" as True.
        ' Control then jumps to NextStep and skips JK_SettingDisplayBoard.
        If trow = "" Then
            MsgBox("No Party Selection, Exiting!!")
            GoTo NextStep
        End If

        ' Codes 6 and 7 get an explanatory prompt instead of going straight to a ledger. A
        ' response of 1 returns to the picker, and any other response falls through to the ledger
        ' for that code.
        If lngPrcode = 6 Or lngPrcode = 7 Then
            SK_FrmCusparty.Close()
            If lngPrcode = 6 Then
                'SET ALL THE CAUTION PROMPT INFORMATION
                Dim ObjMsgConfiguration_1 As New TextStylejk
                Dim ObjMsgMessageFont_1 As Font = New System.Drawing.Font("Consolas", 13, FontStyle.Bold)
                Dim ObjMsgTitleStyle_1 As New TextStylejk
                ObjMsgConfiguration_1.Font = NewForm
                ObjMsgConfiguration_1.ForColor = Color.White
                ObjMsgConfiguration_1.TextAlign = ContentAlignment.TopLeft

                ObjMsgTitleStyle_1.Font = ObjMsgMessageFont_1
                ObjMsgTitleStyle_1.ForColor = Color.DarkRed
                ObjMsgTitleStyle_1.TextAlign = ContentAlignment.TopLeft

                Dim strMessage_1 As String = String.Empty
                strMessage_1 = Space(5) & "To View Ledger Of 'Purchase Return', " & vbCrLf & Space(5) & "Plz Generate Ledger Of 'Purchase A/C' " & vbCrLf & Space(5) & "Which Carries Ledger Of 'Purchase Return'."

                intResponsePurSale = ShowCustomeMsgBoxJK(strMessage_1, "&Ok! Got It!", "About Ledger Of 'Purchase Return'", "", "1", enmMsgBoxStyle.MsgTry, 30, ObjMsgConfiguration_1, ObjMsgTitleStyle_1, "", False, 3)

                If intResponsePurSale = 1 Then GoTo GetMultiYearPartSelection
            End If

            If lngPrcode = 7 Then

                'SET ALL THE CAUTION PROMPT INFORMATION
                Dim ObjMsgConfiguration_1 As New TextStylejk
                Dim ObjMsgMessageFont_1 As Font = New System.Drawing.Font("Consolas", 13, FontStyle.Bold)
                Dim ObjMsgTitleStyle_1 As New TextStylejk
                ObjMsgConfiguration_1.Font = NewForm
                ObjMsgConfiguration_1.ForColor = Color.White
                ObjMsgConfiguration_1.TextAlign = ContentAlignment.TopLeft

                ObjMsgTitleStyle_1.Font = ObjMsgMessageFont_1
                ObjMsgTitleStyle_1.ForColor = Color.DarkRed
                ObjMsgTitleStyle_1.TextAlign = ContentAlignment.TopLeft

                Dim strMessage_1 As String = String.Empty
                strMessage_1 = Space(5) & "To View Ledger Of 'Sales Return', " & vbCrLf & Space(5) & "Plz Generate Ledger Of 'Sales A/C' " & vbCrLf & Space(5) & "Which Carries Ledger Of 'Sales Return'."


                intResponsePurSale = ShowCustomeMsgBoxJK(strMessage_1, "&Ok! Got It!", "About Ledger Of 'Sales Return'", "", "1", enmMsgBoxStyle.MsgTry, 30, ObjMsgConfiguration_1, ObjMsgTitleStyle_1, "", False, 3)

                If intResponsePurSale = 1 Then GoTo GetMultiYearPartSelection
            End If


        End If


        ' Seeks the party by its code on the party1 index. When there is no match, all the ledger
        ' work is skipped and only the display-board call runs.
        m = trow
        Mytable3.Index = "party1"
        Mytable3.Seek("=", m)
        If Mytable3.NoMatch = False Then
            Dim blnBlankAccCode As Boolean = False
            Dim blnMultiYearFlag As Boolean = False
            Dim intCount As Integer = 0
            preMultiYear(G_Con.ConnectionString, D_pwd, WArea)
            qry = "Select FieldValue1 from internalpara where FieldName1='rptadvdevmsgpartyledger'"
            RS = Nothing
            RS = New ADODB.Recordset
            RS.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If RS.State = 1 Then
                If Not RS.EOF Then
                    If RS.RecordCount > 0 Then
                        blnEnableAdvDevMsg = RS.Fields("FieldValue1").Value
                    End If
                End If
            End If
            ' The notice appears while the flag is 1. A response of 2 writes 0, so later clicks
            ' skip the notice.
            If blnEnableAdvDevMsg = 1 Then
                'SET THE INFORMATION DIALOGBOX FONT DETAIL HERE
                Dim ObjMsgConfiguration_1 As New TextStylejk
                Dim ObjMsgMessageFont_1 As Font = New System.Drawing.Font("Consolas", 13, FontStyle.Bold)
                Dim ObjMsgTitleStyle_1 As New TextStylejk
                ObjMsgConfiguration_1.Font = NewForm
                ObjMsgConfiguration_1.ForColor = Color.White
                ObjMsgConfiguration_1.TextAlign = ContentAlignment.TopLeft

                ObjMsgTitleStyle_1.Font = ObjMsgMessageFont_1
                ObjMsgTitleStyle_1.ForColor = Color.DarkRed
                ObjMsgTitleStyle_1.TextAlign = ContentAlignment.TopLeft

                Dim strMessage_1 As String = String.Empty
                strMessage_1 = Space(5) & "New Update!!! " & vbCrLf & Space(5) & "Now, You Can See Party Ledger For Multi Year, " & vbCrLf & Space(5) & "On A Single Click. "

                Dim intResponse As Integer = ShowCustomeMsgBoxJK(strMessage_1, "&Ok,&Got It! Now Disable This Msg", "Update Information", "", "1", enmMsgBoxStyle.MsgInfo, 30, ObjMsgConfiguration_1, ObjMsgTitleStyle_1, "", False, 3)

                If intResponse = 2 Then
                    qry = "update internalpara set FieldValue1=0 where FieldName1='rptadvdevmsgpartyledger'"
                    G_Con.Execute(qry)
                End If
            End If
            'temp table which carries information retun for multi year ,
            strQuery = "SELECT dstring,pno,barcodepno,mfg,packing FROM temp333"
            RS = New ADODB.Recordset
            RS = Nothing
            RS = New ADODB.Recordset
            RS.Open(strQuery, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            ' Multi-year mode needs at least one row in temp333. adOpenStatic makes RecordCount
            ' reliable here.
            If RS.EOF = False Then
                If RS.RecordCount > 0 Then
                    blnMultiYearFlag = True
                Else
                    blnMultiYearFlag = False
                End If
            Else
                blnMultiYearFlag = False
            End If
            ' Unticking the picker's checkbox forces single-year mode. It also saves 0 to the
            ' flag, so the checkbox is not pre-ticked on the next run.
            If blnMultiYearLedger = False Then
                blnMultiYearFlag = False
                qry = "update internalpara set FieldValue1=0 where FieldName1='rptmultyyearpartyledger'"
                G_Con.Execute(qry)
            End If
            RS = New ADODB.Recordset
            RS = Nothing
            RS = New ADODB.Recordset
            ' The first Company row gives the current year's start and end. They are held as
            ' day/month/year text and converted back with CDate when the arrays are filled.
            RS.Open("Select * From Company", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            stra1 = Format(RS.Fields("yearfrom").Value, "dd/MM/yyyy")
            strb1 = Format(RS.Fields("yearto").Value, "dd/MM/yyyy")
            If Not IsNothing(RS) Then
                If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
                RS = Nothing
            End If
            ' Shows a second picker listing the years from temp333, ordered by netrate. The ticked
            ' rows become extra years in the ledger.
            If blnMultiYearFlag Then ''in case of multiyear report (on and disabled option) fetch details
                strCheckFinYrOrgConcern = "ORGANISATION INFO,FROM YEAR,TO YEAR,FYEAR,CONSTR"
                Strd2 = "3000,1500,1500,1,1"
                Strd3 = "1,1,1,1,1"
                strQuery = "SELECT dstring,ddate1,ddate2,mfg,packing,netrate FROM temp333 order by netrate "
                strc1 = "Select Invoice Type Report"
                Sk_LoadCusparty(strQuery, 0, strCheckFinYrOrgConcern, Strd2, Strd3, 1, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, strc1, "")
                ' A cancel or an empty list exits before any year connection has been opened.
                If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
                If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
                If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
                    If Not IsDBNull(RS_LedgerPartyConn) And IsNothing(RS_LedgerPartyConn) = False Then
                        For intCount = LBound(RS_LedgerPartyConn) To UBound(RS_LedgerPartyConn)
                            RS_LedgerPartyConn(intCount).Close()
                        Next intCount
                    End If
                    'COUNT NO. OF YEAR SELECTED FOR LEDGER GENERATION
                    For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1)) > 0 Then
                            intMultiYearLedger = intMultiYearLedger + 1
                            blnBlankAccCode = True
                        End If
                    Next i
                    ' ReDim(n) creates n+1 slots, which leaves one extra slot for the current
                    ' year. For example, with two years ticked, n = 2: slots 0 and 1 hold the
                    ' ticked years and slot 2 holds the current year.
                    ReDim RS_LedgerPartyConn(intMultiYearLedger)
                    ReDim DateFrom(intMultiYearLedger)
                    ReDim DateTo(intMultiYearLedger)
                    If intMultiYearLedger > 0 Then
                        intCount = 0
                        'FETCH THE SELECTED YEAR PARAMETER
                        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1)) > 0 Then
                                ' For each ticked row, column 6 is opened as a connection string
                                ' and columns 3 and 4 become that year's from and to dates, so the
                                ' three arrays stay index-aligned.
                                TmpField = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6)
                                RS_LedgerPartyConn(intCount) = New ADODB.Connection()
                                RS_LedgerPartyConn(intCount).Open(CStr(TmpField))

                                '' FINYearFrom Date and database information
                                DateFrom(intCount) = CDate(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3))
                                DateTo(intCount) = CDate(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 4))

                                intCount = intCount + 1
                            End If
                        Next i
                        '' CURRENT YEAR INFORMATION
                        RS_LedgerPartyConn(intCount) = New ADODB.Connection()
                        RS_LedgerPartyConn(intCount).Open(G_Con.ConnectionString)
                        DateFrom(intCount) = CDate(stra1)
                        DateTo(intCount) = CDate(strb1)

                    Else
                        ' When no year is ticked, the arrays keep a single slot holding only the
                        ' current year.
                        RS_LedgerPartyConn(0) = New ADODB.Connection()
                        RS_LedgerPartyConn(0).Open(G_Con.ConnectionString)
                        DateFrom(0) = CDate(stra1)
                        DateTo(0) = CDate(strb1)
                    End If
                Else
                    ReDim DateFrom(0)
                    ReDim DateTo(0)
                    ReDim RS_LedgerPartyConn(0)
                    RS_LedgerPartyConn(0) = New ADODB.Connection()
                    RS_LedgerPartyConn(0).Open(G_Con.ConnectionString)
                    DateFrom(0) = CDate(stra1)
                    DateTo(0) = CDate(strb1)
                End If
                stra1 = ""
                strb1 = ""
                SK_FrmCusparty.Close()
            Else
                ' In single-year mode there is exactly one slot: a fresh connection on G_Con's
                ' string plus the Company year range.
                ReDim DateFrom(0)
                ReDim DateTo(0)
                ReDim RS_LedgerPartyConn(0)
                RS_LedgerPartyConn(0) = New ADODB.Connection()
                RS_LedgerPartyConn(0).Open(G_Con.ConnectionString)
                DateFrom(0) = CDate(stra1)
                DateTo(0) = CDate(strb1)
                stra1 = ""
                strb1 = ""
            End If
            If blnMultiYearFlag Then ''in case of multiyear report (on and disabled option) fetch date
                ' When usereportdateuniv is set, the shared cdt1 and cdt2 are reused. The dialog
                ' opens only when either one is not a date or equals midnight's "12:00:00 AM"
                ' text. A dialog result of 5 abandons the report.
                If usereportdateuniv = False Then
                    If Get_Dialog(0, 0, 0, 1, "report.date-range", "") = 5 Then GoTo NextStep
                Else
                    If IsDate(cdt1) = False Or cdt1 = "12:00:00 AM" Or IsDate(cdt2) = False Or cdt2 = "12:00:00 AM" Then
                        If Get_Dialog(0, 0, 0, 1, "report.date-range", "") = 5 Then GoTo NextStep
                    End If
                End If
                stra1 = Format(cdt1, "MM/dd/yyyy")
                strb1 = Format(cdt2, "MM/dd/yyyy")

            Else
                ' The single-year path asks for the range the same way, passing 0 rather than 1 as
                ' the fourth Get_Dialog argument.
                If usereportdateuniv = False Then
                    If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then GoTo NextStep
                Else
                    If IsDate(cdt1) = False Or cdt1 = "12:00:00 AM" Or IsDate(cdt2) = False Or cdt2 = "12:00:00 AM" Then
                        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then GoTo NextStep
                    End If
                End If
                stra1 = Format(cdt1, "MM/dd/yyyy")
                strb1 = Format(cdt2, "MM/dd/yyyy")
                ' A range that starts before or ends after Mytable1000's year bounds ends the
                ' handler without a message.
                If cdt1 < Mytable1000.Fields("yearfrom").Value Or cdt2 > Mytable1000.Fields("yearto").Value Then GoTo NextStep
            End If
            ' Pushes a new display entry holding the caption, the form, both dates and the party
            ' code. Str gives positive numbers a leading space, so code 42 is stored as " 42".
            DispStack = DispStack + 1
            NewForm = Me
            DispRecord(DispStack, 0) = "Ledger "
            DispRecord(DispStack, 1) = NewForm
            DispRecord(DispStack, 2) = CStr(cdt1)
            DispRecord(DispStack, 3) = CStr(cdt2)
            DispRecord(DispStack, 4) = Str(Mytable3.Fields("pcode").Value)
            lngPrcode = Mytable3.Fields("pcode").Value
            ' Receives the connection array and both date arrays as parallel arrays, where slot i
            ' of each describes the same year.
            MRV_Ledger(Me, G_Con.ConnectionString, cdt1, cdt2, lngPrcode, RS_LedgerPartyConn, DateFrom, DateTo, blnBlankAccCode, D_pwd, WArea, 0)
            MSHFlexGrid1.Focus()
        End If
        ' Runs whether or not the party was found, but every GoTo NextStep above bypasses it.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 1)
NextStep:
    End Sub

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
