Module SK_ModPartyMaster
    ''' <summary>
    ''' Validates the party form fields in a fixed order. The first check that fails shows a
    ''' message, focuses that control and exits. It then inserts a new Party row, or updates the
    ''' existing row whose code matches Text1, and readies the form for the next entry.
    ''' </summary>
    Sub SK_AcceptPartyno()
        ' Any error jumps to SK_Handle, which retries lock and update errors after a pause and
        ' skips past every other error.
        On Error GoTo SK_Handle
        Dim mRow As Integer, Joinblock As Integer
        Dim mrs As ADODB.Recordset
        Dim mSql As String
        With SK_frmPartymaster
            mrs = New ADODB.Recordset

            ' Joinblock holds the account type in Text7 as a number; Val gives 0 for blank or
            ' non-numeric text, so only an account type of exactly 1 makes Billing On mandatory
            ' further down.
            Joinblock = Val(.Text7.Text)
            If .Text1.Text = "" Then
                MsgBox("Please Enter Party No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' This compares text, so it matches only the single character 0.
            If .Text1.Text = "0" Then
                MsgBox("Party No. Cannot be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("Please Enter Party Name !!!", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            ' The save is refused when the shared helper reports a duplicate in the Party table,
            ' given the column names plus the current code and name.
            If SK_G_Mod_Globalfunction.SK_DuplicateRecord("Pcode", "Pname", "[Party]", .Text1.Text, .Text2.Text) = True Then
                MsgBox("Duplicate Party Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If .Combo1.Text = "" Then
                MsgBox("Please Enter Party Account Type ???", MsgBoxStyle.Information)
                .Combo1.Focus()
                Exit Sub
            End If

            If .Text6.Text = "" Then
                MsgBox("Please Select Status Of The Party ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            Else
                ' Billing On may be left blank for every account type except 1.
                If .Text11.Text.Trim.Length = 0 Then
                    If Joinblock = 1 Then
                        MsgBox("Please Select The Billing On ???", MsgBoxStyle.Information)
                        .Text11.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Single quotes in the entered code are doubled before it is placed inside the SQL
            ' literal, and the filter applies Val to the stored Pcode before comparing.
            mSql = "Select * from Party where val(Pcode) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
            ' A keyset cursor gives a usable RecordCount and an editable row; optimistic locking
            ' takes the lock only when the row is written.
            mrs.Open(mSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            mRow = mrs.RecordCount
            ' No matching row means a new party: AddNew starts a blank record that the assignments
            ' below fill. With a match, the same assignments edit the found row in place.
            If mRow = 0 Then
                mrs.AddNew()
            End If


            ' Pcode is written only for new rows, so an existing party's code never changes here.
            If mRow = 0 Then mrs.Fields("Pcode").Value = .Text1.Text
            ' Optional text fields are assigned only when non-empty, so clearing a box on the form
            ' leaves the stored value as it was rather than blanking it.
            If (Not .Text2.Text = "") Then mrs.Fields("Pname").Value = .Text2.Text
            If (Not .Text4.Text = "") Then mrs.Fields("Address1").Value = .Text4.Text
            If (Not .Text5.Text = "") Then mrs.Fields("Address2").Value = .Text5.Text
            If (Not .Text8.Text = "") Then mrs.Fields("City").Value = .Text8.Text
            If (Not .Text7.Text = "") Then mrs.Fields("accounttype").Value = .Text7.Text
            If (Not .Text9.Text = "") Then mrs.Fields("Phone1").Value = .Text9.Text
            If (Not .Text10.Text = "") Then mrs.Fields("Phone2").Value = .Text10.Text

            ' A blank masked date is stored as a database null; otherwise the text is converted
            ' with CDate, which follows the machine's date settings.
            If DateFormatDll.Module1.IsMaskDateBlank(.txtmaskcreation) = True Then
                mrs.Fields("cdate").Value = DBNull.Value
            Else
                mrs.Fields("cdate").Value = CDate(.txtmaskcreation.Text)
            End If

            ' Status and billingon are always overwritten, even with empty text, unlike the
            ' optional fields above.
            mrs.Fields("status").Value = .Text6.Text.Trim
            mrs.Fields("billingon").Value = .Text11.Text.Trim

            ' New rows are committed with Update; existing rows use UpdateBatch limited to the
            ' current record.
            If mRow = 0 Then
                mrs.Update()
            Else
                mrs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If mRow = 0 Then
                mrs.Update()
            Else
                mrs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If Not mrs Is Nothing Then mrs.Close()
            ' After a new entry the button caption is still Accept, so Text1 is cleared and
            ' refilled with the next code from SKP_NewIntTempNo, ready for another party; in
            ' Modify mode focus just returns to the code box.
            If .Command2.Text = "&Accept" Then
                .Text1.Text = ""
                .Text1.Text = SK_G_Mod_Globalfunction.SKP_NewIntTempNo("Pcode", "Party")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
        mRow = Nothing
        Joinblock = Nothing
        mrs = Nothing
        mSql = Nothing
        Exit Sub
SK_Handle:
        ' Lock and update-conflict errors are retried: after a two-second pause, Resume reruns the
        ' failing statement, and this repeats until it succeeds. Any other error is passed over
        ' with Resume Next, so execution carries on at the following statement.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes the Party row whose code matches Text1, if one exists, then re-triggers the form's
    ''' reaction to the code box.
    ''' </summary>
    Sub SK_DeletePartyno()
        ' Errors are ignored throughout, so a failed open or delete continues without any message.
        On Error Resume Next
        Dim mTxt As String = String.Empty
        Dim mrow As Integer, mSql As String = String.Empty
        Dim mrs As ADODB.Recordset
        With SK_frmPartymaster
            mrs = New ADODB.Recordset
            mSql = "Select * from Party where val(Pcode) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
            ' Pessimistic locking locks the record as soon as it is edited, here at the Delete
            ' call.
            mrs.Open(mSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            mrow = mrs.RecordCount
            ' Only the current record is removed, so if several rows share the same numeric code,
            ' only the first one the cursor reaches is deleted.
            If mrow > 0 Then mrs.Delete(ADODB.AffectEnum.adAffectCurrent)
            If Not mrs Is Nothing Then mrs.Close()
            ' Blanking Text1 and restoring the same code changes its text twice, raising its
            ' text-change notifications so listeners can refresh the form after the deletion.
            mTxt = .Text1.Text
            .Text1.Text = ""
            .Text1.Text = mTxt
            .Text1.Focus()

        End With
        mTxt = Nothing
        mrow = Nothing
        mrs = Nothing
        mSql = Nothing
    End Sub

    ''' <summary>
    ''' Loads the Party row whose code is in Text1 into the entry fields and switches the form
    ''' between new-entry and edit mode.
    ''' </summary>
    Sub SK_GetPrevPartyno()
        On Error GoTo SK_Handle
        Dim mrow As Integer, mSql As String = String.Empty
        Dim mrs As ADODB.Recordset
        With SK_frmPartymaster
            ' Only these six boxes are cleared up front; the status, billing, date and account
            ' fields keep their earlier values when no row matches.
            .Text2.Text = "" : .Text4.Text = "" : .Text5.Text = "" : .Text8.Text = "" : .Text9.Text = "" : .Text10.Text = ""
            mrs = New ADODB.Recordset
            mSql = "Select * From Party where Val(Pcode) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
            mrs.Open(mSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            mrow = mrs.RecordCount
            ' The caption defaults to Accept (new entry) and becomes Modify only when a row is
            ' found; SK_AcceptPartyno reads this caption to decide what to do after saving.
            .Command2.Text = "&Accept"
            ' A found row enables Command1 and fills every field, while no match disables
            ' Command1.
            If mrow > 0 Then

                '' PARTY FORM COMMAND CONTROLS
                .Command1.Enabled = True

                '' PARTY FORM ENTRY FIELD CONTROLS

                If Not (IsDBNull(mrs(("Pname")).Value)) Then
                    ' Every field below follows the same pattern: null and empty-string values
                    ' both end up as an empty text box.
                    If Not mrs(("Pname")).Value.ToString = "" Then .Text2.Text = mrs(("Pname")).Value Else .Text2.Text = ""
                Else
                    .Text2.Text = ""
                End If
                If Not (IsDBNull(mrs(("Address1")).Value)) Then
                    If Not mrs(("Address1")).Value.ToString = "" Then .Text4.Text = mrs(("Address1")).Value Else .Text4.Text = ""
                Else
                    .Text4.Text = ""
                End If
                If Not (IsDBNull(mrs(("Address2")).Value)) Then
                    If Not mrs(("Address2")).Value.ToString = "" Then .Text5.Text = mrs(("Address2")).Value Else .Text5.Text = ""
                Else
                    .Text5.Text = ""
                End If
                If Not (IsDBNull(mrs(("accounttype")).Value)) Then
                    If Not mrs(("accounttype")).Value.ToString = "" Then .Text7.Text = mrs(("accounttype")).Value Else .Text7.Text = ""
                Else
                    .Text7.Text = ""
                End If
                ' Combo1 gets the group name that SK_IntCodeString looks up in groupaccount for
                ' this row's accounttype code, using the ADOStrcnn connection rather than G_Con.
                .Combo1.Text = SK_G_Mod_Globalfunction.SK_IntCodeString("groupname", "groupaccno", CStr(mrs(("accounttype"))), "groupaccount", ADOStrcnn)
                If Not (IsDBNull(mrs(("City")).Value)) Then
                    If Not mrs(("City")).Value.ToString = "" Then .Text8.Text = mrs(("City")).Value Else .Text8.Text = ""
                Else
                    .Text8.Text = ""
                End If
                If Not (IsDBNull(mrs(("Phone1")).Value)) Then
                    If Not mrs(("Phone1")).Value.ToString = "" Then .Text9.Text = mrs(("Phone1")).Value Else .Text9.Text = ""
                Else
                    .Text9.Text = ""
                End If
                If Not (IsDBNull(mrs(("Phone2")).Value)) Then
                    If Not mrs(("Phone2")).Value.ToString = "" Then .Text10.Text = mrs(("Phone2")).Value Else .Text10.Text = ""
                Else
                    .Text10.Text = ""
                End If
                If IsDBNull(mrs(("cdate")).Value) Then
                    .txtmaskcreation.Text = ""
                Else
                    ' The creation date is shown as two-digit day, two-digit month and four-digit
                    ' year, matching the layout rk_ShowPartymaster uses for today's date.
                    .txtmaskcreation.Text = Format(mrs(("cdate")).Value, "dd/MM/yyyy")
                End If
                If IsDBNull(mrs(("status")).Value) Then
                    .Text6.Text = ""
                Else
                    .Text6.Text = mrs(("status")).Value
                End If
                If IsDBNull(mrs(("billingon")).Value) Then
                    .Text11.Text = ""
                Else
                    .Text11.Text = mrs(("billingon")).Value
                End If
                .Command2.Text = "&Modify"
            Else
                .Command1.Enabled = False
            End If
            If Not mrs Is Nothing Then mrs.Close()
        End With
        mrow = Nothing
        mrs = Nothing
        Exit Sub

SK_Handle:
        ' Same retry rule as in SK_AcceptPartyno: lock and update errors pause and rerun the
        ' statement, and any other error moves on to the next one.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If

        Resume Next
    End Sub

    ''' <summary>
    ''' Fills MSHFlexGrid2 with every party and its account group name, ordered by code, and shows
    ''' it inside Frame6.
    ''' </summary>
    Sub Sk_PartyGrid()
        On Error Resume Next
        Dim j As Integer, Joinblock As Integer, Jointemp As Integer, mrow As Integer
        Dim mrs As ADODB.Recordset
        Dim mSq As String = String.Empty

        With SK_frmPartymaster
            .Label11.Text = ""
            ' The reset leaves a header row plus one blank row, so each call rebuilds the list
            ' from scratch.
            Call Sk_ResizePartygrid()
            mrs = New ADODB.Recordset
            mSq = ""
            ' The left join keeps parties whose accounttype has no groupaccount match; their Acc
            ' value comes back null and is shown blank.
            mSq = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.Address1 As Ad1 , Party.Address2 As Ad2,Party.city As City ,groupaccount.groupname As Acc ,  Party.Phone1 As Ph1,Party.Phone2 As Ph2 From (Party Left Join groupaccount on Party.accounttype = groupaccount.groupaccno)Order By Party.Pcode"

            mrs.Open(mSq, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            j = mrs.RecordCount
            If j > 0 Then
                ' Row trace: the reset grid has 2 rows. With 3 parties, Rows becomes 5 and
                ' Joinblock starts at 0, so the first increment writes row 1, directly under the
                ' header, and the third party lands in row 3.
                Joinblock = .MSHFlexGrid2.Rows
                Jointemp = mrs.RecordCount
                mrow = Joinblock + Jointemp
                .MSHFlexGrid2.Rows = mrow
                Joinblock = Joinblock - 2
                Do While Not mrs.EOF
                    Joinblock = Joinblock + 1
                    If Not (IsDBNull(mrs(("Pcode")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 0, mrs(("Pcode")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 0, "")
                    End If
                    If Not (IsDBNull(mrs(("Party")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 1, mrs(("Party")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 1, "")
                    End If
                    If Not (IsDBNull(mrs(("Ad1")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 2, mrs(("Ad1")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 2, "")
                    End If
                    If Not (IsDBNull(mrs(("Ad2")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 3, mrs(("Ad2")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 3, "")
                    End If
                    If Not (IsDBNull(mrs(("City")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 4, mrs(("City")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 4, "")
                    End If
                    If Not (IsDBNull(mrs(("Acc")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 5, mrs(("Acc")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 5, "")
                    End If
                    If Not (IsDBNull(mrs(("Ph1")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 6, mrs(("Ph1")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 6, "")
                    End If
                    If Not (IsDBNull(mrs(("Ph2")).Value)) Then
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 7, mrs(("Ph2")).Value)
                    Else
                        .MSHFlexGrid2.set_TextMatrix(Joinblock, 7, "")
                    End If
                    mrs.MoveNext()
                Loop
            End If
            If Not mrs Is Nothing Then mrs.Close()
            With .Frame6
                .Height = 4215
                .Left = 60
                .Top = 60
                .Width = 5355
                .Visible = True
            End With
            ' Drops the one surplus blank row left from the two-row reset (5 rows become 4 in the
            ' trace above), giving the header plus exactly one row per party; with no parties the
            ' grid stays at 2 rows.
            If .MSHFlexGrid2.Rows > 2 Then .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
            .MSHFlexGrid2.Sort = 1
            .MSHFlexGrid2.Focus()
            .MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With
        mrow = Nothing
        Jointemp = Nothing
        Joinblock = Nothing
        j = Nothing
        mrs = Nothing
        mSq = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the grid as eight columns with fixed widths, one fixed header row of captions and
    ''' one blank data row. The column order matches the order in which Sk_PartyGrid writes each
    ''' party.
    ''' </summary>
    Sub Sk_ResizePartygrid()
        On Error Resume Next
        With SK_frmPartymaster
            ' Setting Rows and Cols to zero first discards all earlier cells before the new shape
            ' is applied.
            .MSHFlexGrid2.Rows = 0
            .MSHFlexGrid2.Cols = 0
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 8
            .MSHFlexGrid2.set_ColWidth(0, 1000)
            .MSHFlexGrid2.set_ColWidth(1, 2500)
            .MSHFlexGrid2.set_ColWidth(2, 2500)
            .MSHFlexGrid2.set_ColWidth(3, 2500)
            .MSHFlexGrid2.set_ColWidth(4, 1500)
            .MSHFlexGrid2.set_ColWidth(5, 1500)
            .MSHFlexGrid2.set_ColWidth(6, 1000)
            .MSHFlexGrid2.set_ColWidth(7, 1000)
            .MSHFlexGrid2.set_TextMatrix(0, 0, "Party No.")
            .MSHFlexGrid2.set_TextMatrix(0, 1, "Party Name")
            .MSHFlexGrid2.set_TextMatrix(0, 2, "Address1")
            .MSHFlexGrid2.set_TextMatrix(0, 3, "Address2")
            .MSHFlexGrid2.set_TextMatrix(0, 4, "City")
            .MSHFlexGrid2.set_TextMatrix(0, 5, "Acc. Type")
            .MSHFlexGrid2.set_TextMatrix(0, 6, "Phone 1")
            .MSHFlexGrid2.set_TextMatrix(0, 7, "Phone 2")
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.set_ColAlignment(0, 2)
            .MSHFlexGrid2.set_ColAlignment(1, 2)
            .MSHFlexGrid2.set_ColAlignment(2, 2)
            .MSHFlexGrid2.set_ColAlignment(3, 2)
            .MSHFlexGrid2.set_ColAlignment(4, 2)
            .MSHFlexGrid2.set_ColAlignment(5, 2)
            .MSHFlexGrid2.set_ColAlignment(6, 2)
            .MSHFlexGrid2.set_ColAlignment(7, 2)
            .MSHFlexGrid2.set_ColAlignment(8, 2)
        End With
    End Sub


    ''' <summary>
    ''' Prepares the party form for a new entry with default values and opens it, either modally or
    ''' modelessly.
    ''' </summary>
    Function rk_ShowPartymaster(Optional ByRef AccType As Integer = 0, Optional ByRef showForm As Boolean = False,
                                Optional ByVal AutoloadAllow As Integer = 0)
        On Error Resume Next
        Dim rk_Rs As New ADODB.Recordset
        Dim mSql As String = String.Empty
        Dim mRow As Integer
        With SK_frmPartymaster
            ' AutoloadAllow is handed to the form's own field unchanged.
            .AutoloadAllow = AutoloadAllow
            mRow = 0
            ' The code box gets the next code and, together with the date box, is taken out of the
            ' tab order so tabbing starts at the editable fields.
            .Text1.Text = SK_G_Mod_Globalfunction.SKP_NewIntTempNo("Pcode", "Party")
            .txtmaskcreation.Text = Format(Today, "dd/MM/yyyy")
            .Text1.TabStop = False
            .txtmaskcreation.TabStop = False
            ' Status defaults to Continue and Billing On to SaleRate, so a new party passes both
            ' checks in SK_AcceptPartyno without further input.
            .Text6.Text = "Continue"
            .Text11.Text = "SaleRate"

            ' With no account type given, code 1 and its fixed caption are used; because code 1
            ' makes Billing On mandatory, the SaleRate default above is what lets such an entry
            ' save straight away.
            If AccType = 0 Then
                .Text7.Text = 1
                .Combo1.Text = "PARTY(Sundry Deb)"
            Else
                .Text7.Text = AccType
                ' Otherwise the group name for the given code is read from groupaccount; an
                ' unknown code leaves Combo1 unchanged.
                mSql = "Select * from groupaccount where groupaccno=" & Val(.Text7.Text) & ""
                rk_Rs.Open(mSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                mRow = rk_Rs.RecordCount
                If mRow > 0 Then .Combo1.Text = IIf(IsDBNull(rk_Rs(("groupname")).Value), "", rk_Rs(("groupname")).Value)
                If Not rk_Rs Is Nothing Then rk_Rs.Close()
            End If
            ' Command3 skips validation, so clicking it does not run the other controls'
            ' Validating handlers first.
            .Command3.CausesValidation = False

            ' ShowDialog blocks until the user closes the form and Close then releases it; Show
            ' returns at once and leaves the form open.
            If showForm Then
                .ShowDialog()
                .Close()
            Else
                .Show()
            End If

        End With
        rk_Rs = Nothing
        mSql = Nothing
        mRow = Nothing
    End Function

End Module
