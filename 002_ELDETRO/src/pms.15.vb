' Helpers for invoice screens. They format numbers to a configured decimal count, recompute the
' totals on a credit form, read print and expiry settings through GetParameterDataTable, and look
' up holiday and meeting rows over the shared ADODB connection G_Con. They also reduce "a+b"
' scheme ratios. Each call re-reads its parameter lookups, with no caching here. The module field
' ir is set only by FindLastScheme's optional argument, so its value carries into recursive calls
' and into later calls that omit it. Most routines use On Error handlers that resume at the next
' statement instead of raising.
Imports ADODB
Imports Newtonsoft
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Web.Script.Serialization
Imports System.Management
Imports System.Net.NetworkInformation
Partial Module pms
    ''' <summary>
    ''' Chooses what FindLastScheme returns once a ratio is fully reduced: 1 gives the first number,
    ''' 2 gives the second, and anything else gives the whole "a+b" text. It starts at 0.
    ''' </summary>
    Private ir As Byte
    ''' <summary>
    ''' Reads "decimalupto" afresh for each branch tested. A setting of 3 to 6 gives that many
    ''' decimals, and any other value gives two. For example, a setting of 3 with target "12.5"
    ''' gives "12.500". Val turns non-numeric text into 0, so "abc" gives "0.00". The 0 before the
    ''' point keeps a leading zero, as in "0.50".
    ''' </summary>
    Function DecimalUpto24Num(ByVal target)
        On Error GoTo ERR1
        If GetParameterDataTable("decimalupto", False, 0) = 4 Then
            DecimalUpto24Num = Format(Val(target), "########0.0000")
        ElseIf GetParameterDataTable("decimalupto", False, 0) = 3 Then
            DecimalUpto24Num = Format(Val(target), "########0.000")
        ElseIf GetParameterDataTable("decimalupto", False, 0) = 5 Then
            DecimalUpto24Num = Format(Val(target), "########0.00000")
        ElseIf GetParameterDataTable("decimalupto", False, 0) = 6 Then
            DecimalUpto24Num = Format(Val(target), "########0.000000")
        Else
            DecimalUpto24Num = Format(Val(target), "########0.00")
        End If

        Exit Function
' An error is not raised to the caller; execution continues at the statement after the one that
' failed.
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Recomputes tax, round-off and final total from the form's text boxes and writes them back.
    ''' Example: Text5=1000, Text18=50, Text17=20, Text38=0.6 gives 1030.6. Text37=500 and Text36=5
    ''' give tax 25.00, leaving 1005.6. That rounds to 1006, so Text25 shows 0.40 and Text16 shows
    ''' 1006.00.
    ''' </summary>
    Sub CreditFinalTotal(ByRef frmCrd As Object)
        On Error Resume Next
        Dim cva As Double
        Dim cvb As Double, NN_BASIC As Double
        Dim cvc As Double
        ' Empty or non-numeric boxes count as 0 through Val, so a blank field never stops the
        ' calculation.
        NN_BASIC = Val(frmCrd.Text5.Text) + Val(frmCrd.Text18.Text) - Val(frmCrd.Text17.Text) + Val(frmCrd.Text38.Text)
        cva = Val(frmCrd.Text37.Text)   'TAXABLE%
        cvc = Val(frmCrd.Text36.Text)   'TaxRate%
        cvb = (cva * cvc / 100)
        frmCrd.Text35.Text = Format(cvb, "########0.00")  'TaxAmount%
        ' The tax amount is subtracted from the running total, not added.
        NN_BASIC = NN_BASIC - cvb

        ' The sign is flipped so the round-off is positive when the total is rounded up and
        ' negative when it is rounded down.
        frmCrd.Text25.Text = Format((NN_BASIC - Math.Round(NN_BASIC)) * -1, "########0.00")  'ROUND Off
        ' Math.Round rounds halves to the nearest even number, so 1004.5 becomes 1004 and 1005.5
        ' becomes 1006.
        NN_BASIC = Math.Round(NN_BASIC)
        frmCrd.Text16.Text = Format(NN_BASIC, "########0.00") 'FinalTotal

    End Sub
    ''' <summary>
    ''' Returns the "batchprintname" setting, falling back to "BATCH" when the stored value is
    ''' DBNull.
    ''' </summary>
    Function batchName()
        On Error Resume Next
        If IsDBNull(GetParameterDataTable("batchprintname", False, 0)) Then
            batchName = "BATCH"
        Else
            batchName = GetParameterDataTable("batchprintname", False, 0)
        End If
    End Function
    ''' <summary>
    ''' Hides the three given controls only when "UseExpDate" is False. Otherwise their visibility
    ''' is left as it was. No value is returned.
    ''' </summary>
    Function HideExpiry(ByRef labeltarget, ByRef TextTarget, ByRef ListTarget)
        On Error Resume Next
        If GetParameterDataTable("UseExpDate", False, 0) = False Then
            labeltarget.Visible = False
            TextTarget.Visible = False
            ListTarget.Visible = False
        End If
    End Function
    ''' <summary>
    ''' Returns the "batchtoprint" setting. When it is DBNull the function exits with its result
    ''' unset.
    ''' </summary>
    Function BatchToPrintName()
        On Error Resume Next
        If IsDBNull(GetParameterDataTable("batchtoprint", False, 0)) Then
            Exit Function
        Else
            BatchToPrintName = GetParameterDataTable("batchtoprint", False, 0)
        End If
    End Function
    ''' <summary>
    ''' Looks up the given date in Weeklyholidaydetail and, on a match, shows a message box with the
    ''' holiday type and remarks. It returns "type" &amp; vbCr &amp; "remarks", which is just vbCr
    ''' when no row matches. Only the first matching row is read.
    ''' </summary>
    Function SK_DateHolidayType(ByVal P_Date)
        On Error GoTo HoliDayFind_Err
        Dim _HoliDayType As String = String.Empty
        Dim _HoliDayRemarks As String = String.Empty
        Dim _RecCountHoliDay As Integer
        Dim _CmdStr As String = String.Empty
        Dim _RsHoliDay As New ADODB.Recordset
        ' Both sides are formatted as dd/MM/yyyy, so the match is by calendar day regardless of
        ' any time part. If CDate fails, the error handler skips ahead.
        _CmdStr = "Select * From Weeklyholidaydetail Where Format(Date,'dd/MM/yyyy')  = '" & Format(CDate(P_Date), "dd/MM/yyyy") & "'"
        _RsHoliDay.Open(_CmdStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' A static cursor makes RecordCount report the real row count.
        _RecCountHoliDay = _RsHoliDay.RecordCount
        If _RecCountHoliDay > 0 Then
            If Not IsDBNull(_RsHoliDay.Fields("Remarks").Value) Then
                If _RsHoliDay.Fields("Remarks").Value.ToString <> "" Then
                    _HoliDayRemarks = _RsHoliDay.Fields("Remarks").Value
                Else
                    _HoliDayRemarks = ""
                End If
            Else
                _HoliDayRemarks = ""
            End If
            ' Type codes other than N or W leave the type text empty, so only the remarks are
            ' shown.
            If _RsHoliDay.Fields("Type").Value = "N" Then _HoliDayType = "NATIONAL HOLIDAY"
            If _RsHoliDay.Fields("Type").Value = "W" Then _HoliDayType = "WEEKLY HOLIDAY"
            MsgBox(_HoliDayType.Trim & vbCr & _HoliDayRemarks.Trim, vbQuestion)
        End If
        If Not _RsHoliDay Is Nothing Then
            _RsHoliDay.Close()
        End If
        ' P_Date is ByVal, so reusing it here does not change the caller's variable.
        P_Date = _HoliDayType.Trim & vbCr & _HoliDayRemarks.Trim
        SK_DateHolidayType = P_Date
        _HoliDayType = Nothing
        _HoliDayRemarks = Nothing
        _CmdStr = Nothing
        _RsHoliDay = Nothing
        On Error GoTo 0
        Exit Function
HoliDayFind_Err:
        Resume Next
    End Function
    ''' <summary>
    ''' Shows pending meeting narrations for a party on a date, gated by a per-invoice-type switch
    ''' in parameter2. If no usable rows exist for the party, it falls back to Pcode 0 rows. The
    ''' combined text is returned, or "" when the switch is off.
    ''' </summary>
    Function SK_ReturnOutMessage(ByRef P_Date As Object, ByRef P_PCODE As Object, ByRef asInvType As Short)
        On Error GoTo OutMessageERR
        Dim _DisOrAllowStrList As String = String.Empty
        Dim _CommonMethodPara As String = String.Empty
        Dim _DisOrAllowStr As String = String.Empty
        Dim _OutStrMessage As String = String.Empty
        Dim _OutStrRemarks As String = String.Empty
        Dim _RecCount As Integer
        Dim _CmdStr As String = String.Empty
        Dim _Fields1 As String = String.Empty, _Fields2 As String = String.Empty
        Dim _SqlStr As String = String.Empty
        ' Values 1 to 7 map to a parameter key and a label. Any other value leaves both empty.
        If asInvType = 1 Then
            _Fields1 = "SaleShowPartyMessage"
            _Fields2 = "SALE"
        ElseIf asInvType = 2 Then
            _Fields1 = "ToutShowPartyMessage"
            _Fields2 = "TOUT"
        ElseIf asInvType = 3 Then
            _Fields1 = "PurShowPartyMessage"
            _Fields2 = "PURCHASE"
        ElseIf asInvType = 4 Then
            _Fields1 = "TinShowPartyMessage"
            _Fields2 = "TIN"
        ElseIf asInvType = 5 Then
            _Fields1 = "CreditShowPartyMessage"
            _Fields2 = "CREDIT"
        ElseIf asInvType = 6 Then
            _Fields1 = "DebitShowPartyMessage"
            _Fields2 = "DEBIT"
        ElseIf asInvType = 7 Then
            _Fields1 = "PackShowPartyMessage"
            _Fields2 = "PACKING"
        End If
        Dim rsOutMsg As New ADODB.Recordset
        Dim _ShowParaAddSqlStr As String = String.Empty, _blnParameterShow As Boolean = False
        Dim _ParaMeterrow() As DataRow = GetParameter2DataTable("fieldname1 ='" & _Fields1 & "'", False, 0, False)
        ' The first time an invoice type is checked, its switch row is created with value 1, so
        ' messages are on by default.
        If _ParaMeterrow.Length = 0 Then
            _ShowParaAddSqlStr = "Insert into parameter2(fieldname1,fieldvalue1,FIELDVALUE3)values('" & _Fields1 & "',1," & "'IF VALUE IS 1 THEN MESSAGE WHICH WAS SETTED TO SHOW ON PARTY LOST FOCUS IN " & _Fields2 & " WILL APEAR, IF VALUE IS ZERO THEN NO MESSAGE WILL BE APEAR')"
            G_Con.Execute(_ShowParaAddSqlStr)
            _blnParameterShow = True
        Else
            If _ParaMeterrow(0).Item("fieldvalue1") = 1 Then
                _blnParameterShow = True
            Else
                _blnParameterShow = False
            End If
        End If
        If _blnParameterShow = False Then
            SK_ReturnOutMessage = ""
            Exit Function
        End If

        ' P_Date must already be dd/MM/yyyy text to match the formatted mdate. Single quotes in it
        ' are doubled so they stay inside the literal.
        _CmdStr = "Select * From [Meeting] Where Format(mdate,'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And Val(Pcode) = '" & Val(P_PCODE) & "' And [Continue] = true"
        rsOutMsg.Open(_CmdStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        _RecCount = rsOutMsg.RecordCount
        If _RecCount > 0 Then
            Do While Not rsOutMsg.EOF
                If Not IsDBNull(rsOutMsg.Fields("Narration").Value) Then
                    If rsOutMsg.Fields("Narration").Value <> "" Then
                        _OutStrRemarks = rsOutMsg.Fields("Narration").Value
                    Else
                        _OutStrRemarks = ""
                    End If
                Else
                    _OutStrRemarks = ""
                End If
                ' Narrations are joined with vbCr. Each Sno is collected as a quoted,
                ' comma-separated list for a later IN clause.
                If _DisOrAllowStr = "" Then
                    _DisOrAllowStr = _OutStrRemarks.Trim
                Else
                    _DisOrAllowStr = _DisOrAllowStr & vbCr & _OutStrRemarks.Trim
                End If
                If _DisOrAllowStrList = "" Then
                    _DisOrAllowStrList = "'" & rsOutMsg.Fields("Sno").Value & "'"
                Else
                    _DisOrAllowStrList = _DisOrAllowStrList & ",'" & rsOutMsg.Fields("Sno").Value & "'"
                End If
                rsOutMsg.MoveNext()
            Loop
        End If
        If Not rsOutMsg Is Nothing Then
            rsOutMsg.Close()
        End If
        ' This fallback runs when the party has no rows or only blank narrations. In the blank
        ' case the party's Sno values stay in the list and are affected by the later actions too.
        If _RecCount = 0 Or _DisOrAllowStr.Trim = "" Then
            ' P_PCODE is ByRef, so the caller also sees 0 after the fallback.
            P_PCODE = 0
            _CmdStr = "Select * From [Meeting] Where Format(mdate,'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And Val(Pcode) = '" & Val(P_PCODE) & "' And [Continue] = True"
            rsOutMsg.Open(_CmdStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            _RecCount = rsOutMsg.RecordCount
            If _RecCount > 0 Then
                Do While Not rsOutMsg.EOF
                    If Not IsDBNull(rsOutMsg.Fields("Narration").Value) Then
                        If rsOutMsg.Fields("Narration").Value <> "" Then
                            _OutStrRemarks = rsOutMsg.Fields("Narration").Value
                        Else
                            _OutStrRemarks = ""
                        End If
                    Else
                        _OutStrRemarks = ""
                    End If
                    If _DisOrAllowStr = "" Then
                        _DisOrAllowStr = _OutStrRemarks.Trim
                    Else
                        _DisOrAllowStr = _DisOrAllowStr & vbCr & _OutStrRemarks
                    End If
                    If _DisOrAllowStrList = "" Then
                        _DisOrAllowStrList = "'" & rsOutMsg.Fields("Sno").Value & "'"
                    Else
                        _DisOrAllowStrList = _DisOrAllowStrList & ",'" & rsOutMsg.Fields("Sno").Value & "'"
                    End If
                    rsOutMsg.MoveNext()
                Loop
            End If
            If Not rsOutMsg Is Nothing Then
                rsOutMsg.Close()
            End If
        End If
        _OutStrMessage = String.Empty
        Dim _MsgBoxRet As Integer
        ' The box appears whenever any row was collected, even when all narrations are blank.
        If _DisOrAllowStrList.Trim <> "" Then
            _OutStrMessage = _DisOrAllowStr
            _CommonMethodPara = "OK,Dis" & vbCr & "Continue,Turn Off" & vbCr & "Message"
            ' The button labels come from _CommonMethodPara, with commas separating buttons and
            ' vbCr breaking lines inside a label. A return of 2 or 3 triggers the updates below,
            ' and any other result changes nothing.
            _MsgBoxRet = AS_ShowCustomeMsgBox_150711(_OutStrMessage, _CommonMethodPara, enmMsgBoxImage.MsgQuestion, enmMsgBoxType.MsgOnTop, "Note: Click on ""Turn Off Message"" to not show in future, Click on ""Dis Continue"" to not show the message on Invoice Date", 1, "Message And Remarks")
            If _MsgBoxRet = 2 Then
                ' Clears Continue on every collected row, so those rows stop matching the queries
                ' above.
                _SqlStr = "Select * From [Meeting] Where Val(Sno) In (" & _DisOrAllowStrList & ") "
                rsOutMsg.Open(_SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Do While Not rsOutMsg.EOF
                    rsOutMsg.Fields("Continue").Value = False
                    ' adAffectCurrent writes only the row under the cursor before moving on.
                    rsOutMsg.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    rsOutMsg.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    rsOutMsg.MoveNext()
                Loop
                If Not rsOutMsg Is Nothing Then
                    rsOutMsg.Close()
                End If
            ElseIf _MsgBoxRet = 3 Then
                ' Sets this invoice type's switch to 0, so later calls return "" at once.
                _SqlStr = "Select * From [parameter2] Where fieldname1='" & _Fields1 & "'"
                rsOutMsg.Open(_SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Do While Not rsOutMsg.EOF
                    rsOutMsg.Fields("fieldvalue1").Value = 0
                    rsOutMsg.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    rsOutMsg.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    rsOutMsg.MoveNext()
                Loop
                If Not rsOutMsg Is Nothing Then
                    rsOutMsg.Close()
                End If
            End If
        Else
        End If
        ' The message text is returned even when the user chose one of the buttons that change the
        ' stored rows.
        SK_ReturnOutMessage = _OutStrMessage
        _DisOrAllowStrList = Nothing
        _DisOrAllowStr = Nothing
        _OutStrRemarks = Nothing
        _CmdStr = Nothing
        _SqlStr = Nothing
        _RecCount = 0
        _Fields2 = Nothing
        _Fields1 = Nothing
        _OutStrMessage = Nothing
        _MsgBoxRet = 0
        _ShowParaAddSqlStr = Nothing
        rsOutMsg = Nothing
        Exit Function
OutMessageERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Reduces an "a+b" ratio by dividing both numbers by the first factor from 11 down to 2 that
    ''' divides both. It recurses until no factor in that range divides both. Example: "100+4"
    ''' becomes "25+1". A pair like "13+26" is left unchanged, since 13 has no factor from 2 to 11.
    ''' It returns "0" for fewer than two parts, non-numeric parts, or values of zero or less. Parts
    ''' after the second are ignored.
    ''' </summary>
    Function FindLastScheme(ByVal tar As String, Optional PShow As Object = Nothing) As String
        Dim qty As String = String.Empty
        Dim n1, n2 As Integer
        Dim v() As String
        Dim st As String = String.Empty
        ' Recursive calls pass no PShow, so they rely on ir keeping the choice made here.
        If Not IsNothing(PShow) Then ir = CByte(PShow)
        v = Split(tar, "+")
        If UBound(v) < 1 Then Return "0"
        If Not IsNumeric(v(0)) Or Not IsNumeric(v(1)) Then Return "0"
        ' CInt rounds fractional input to a whole number, so "10.6+2" is treated as 11+2.
        n1 = CInt(Val(v(0)))
        n2 = CInt(Val(v(1)))
        If (Val(n1) <= 0) Or (Val(n2) <= 0) Then Return "0"
        If n1 Mod 11 = 0 And n2 Mod 11 = 0 Then
            n1 = n1 / 11
            n2 = n2 / 11
            ' Str adds a leading space to positive numbers. IsNumeric and Val accept that space in
            ' the recursive call.
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 10 = 0 And n2 Mod 10 = 0 Then
            n1 = n1 / 10
            n2 = n2 / 10
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 9 = 0 And n2 Mod 9 = 0 Then
            n1 = n1 / 9
            n2 = n2 / 9
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 8 = 0 And n2 Mod 8 = 0 Then
            n1 = n1 / 8
            n2 = n2 / 8
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 7 = 0 And n2 Mod 7 = 0 Then
            n1 = n1 / 7
            n2 = n2 / 7
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 6 = 0 And n2 Mod 6 = 0 Then
            n1 = n1 / 6
            n2 = n2 / 6
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 5 = 0 And n2 Mod 5 = 0 Then
            n1 = n1 / 5
            n2 = n2 / 5
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 4 = 0 And n2 Mod 4 = 0 Then
            'to see 100+4 as 25+1
            n1 = n1 / 4
            n2 = n2 / 4
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 3 = 0 And n2 Mod 3 = 0 Then
            n1 = n1 / 3
            n2 = n2 / 3
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        ElseIf n1 Mod 2 = 0 And n2 Mod 2 = 0 Then
            n1 = n1 / 2
            n2 = n2 / 2
            st = Str(n1) + "+" + Str(n2)
            qty = FindLastScheme(st)
        Else
            ' ir picks a single side of the reduced ratio. For example, "100+4" with ir=1 returns
            ' "25".
            If ir = 2 Then Return CStr(n2)
            If ir = 1 Then Return CStr(n1)
            ' The trims remove the leading space Str adds, giving "25+1" rather than " 25+ 1".
            Return LTrim(RTrim(Str(n1))) + "+" + LTrim(RTrim(Str(n2)))
        End If
        n2 = 0
        n1 = 0
        v = Nothing
        tar = Nothing
        Return qty
    End Function
    ''' <summary>
    ''' Maps a month number from 1 to 12 to its three-letter upper-case name. Any other value gives
    ''' "".
    ''' </summary>
    Function ReturnMonth(ByVal MMM)
        On Error Resume Next
        Select Case MMM
            Case 1
                ReturnMonth = "JAN"
            Case 2
                ReturnMonth = "FEB"
            Case 3
                ReturnMonth = "MAR"
            Case 4
                ReturnMonth = "APR"
            Case 5
                ReturnMonth = "MAY"
            Case 6
                ReturnMonth = "JUN"
            Case 7
                ReturnMonth = "JUL"
            Case 8
                ReturnMonth = "AUG"
            Case 9
                ReturnMonth = "SEP"
            Case 10
                ReturnMonth = "OCT"
            Case 11
                ReturnMonth = "NOV"
            Case 12
                ReturnMonth = "DEC"
            Case Else
                ReturnMonth = ""
        End Select
    End Function
End Module
