' Copies the last party sharing set for the checked MSR nodes forward to a new date, checks
' whether a month already has sharing, and loads one party's MSR shares for a month into a grid.
' SK_ApplyPrevSharingToAll reads the detail rows and groups them by party name. For each party it
' writes one partyshare header row and one partysharedetail row per MSR, all under the same Sno.
' It then patches the header's item count and percent total, and calls SK_SaveAllMsrMgtDetail.
' Every routine runs its queries on the shared G_Con connection and uses On Error GoTo with Resume
' Next.
Imports ADODB
Imports PmsGuidSourceNet4v2.Globals
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Partial Module Sk_ModPartySharing

    ''' <summary>
    ''' Reads two masked dates from the form: MaskEdBox2 is the source date and MaskEdBox1 the new
    ''' sharing date. Reads the checked "M" nodes of TreeView1 and copies their sharing forward. It
    ''' stops with a message if either date is blank or the new month already has sharing.
    ''' </summary>
    Sub SK_ApplyPrevSharingToAll(ByVal SK_FrmPartySharing As SK_FrmPartySharing)
        On Error GoTo ErrHand
        Dim p_farmer As String = String.Empty
        Dim p_prevfarmer As String = String.Empty
        Dim RetVal As Integer
        Dim RecCount As Integer
        Dim PCode As Integer
        Dim msrper As Double
        Dim noitem As Integer
        Dim totalper As Double
        Dim Count_Node As Integer
        Dim SNoCheck As String = String.Empty
        Dim TempSno As Integer
        Dim MNoCheck As String = String.Empty
        Dim msrno As String = String.Empty
        Dim msrno1 As Integer
        Dim msrcode As Integer
        Dim SaveSno As Integer
        Dim SelectDistinctColumn1 As String = String.Empty
        Dim SqlSharingDetail As String = String.Empty
        Dim SqlSharing1 As String = String.Empty
        Dim SqlMore As String = String.Empty
        Dim Prev_DateMsrMgt As String = String.Empty
        Dim SqlUpdatePartyShare As String = String.Empty
        Dim RSSharingDetail As Recordset
        Dim RsSharing As Recordset
        With SK_FrmPartySharing
            ' The mask's literal text with no digits typed means the user left the date empty.
            If .MaskEdBox2.Text = "  /  /    " Then
                MsgBox("Please Enter Date For Prev. Sharing ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If
            If .MaskEdBox1.Text = "  /  /    " Then
                MsgBox("Please Enter New Date For Sharing ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            ' A True result means partysharedetail already has rows in the new date's month and
            ' year. Copying stops so that month does not get a second set.
            If Sk_ValidSharingDate(.MaskEdBox1.Text) Then
                MsgBox("Sharing For This Month Exists ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            Count_Node = .TreeView1.Nodes.Count
            ' Node names are a one-letter type prefix followed by a number. Only checked nodes
            ' with prefix "M" add their number to the comma list that later fills the SQL IN
            ' clause, e.g. checked M3 and M7 give "3,7".
            For TempSno = 0 To Count_Node - 1
                RSSharingDetail = New ADODB.Recordset
                RsSharing = New ADODB.Recordset
                MNoCheck = .TreeView1.Nodes.Item(TempSno).Name
                SNoCheck = Left(MNoCheck, 1)
                Dim NLength As Integer = Len(Trim(MNoCheck))
                msrno1 = Right(MNoCheck, NLength - 1)
                If SNoCheck = "M" Then
                    If .TreeView1.Nodes.Item(TempSno).Checked = True Then
                        If msrno = "" Then
                            msrno = msrno1
                        Else
                            msrno = msrno & "," & msrno1
                        End If
                    End If
                End If
            Next
            ' This is a correlated subquery that picks, for each MSR separately, its latest
            ' sharing date on or before the source date. For example, if MSR 3 has sets dated 15
            ' Jan and 10 Mar and the source date is 28 Feb, the 15 Jan rows are used.
            Prev_DateMsrMgt = "Select Max(partysharedetail_1.Sdate) From partysharedetail As partysharedetail_1 Where partysharedetail_1.msrno = msr.msrno And partysharedetail_1.Sdate <= #" & Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy") & "#"
            ' Sorting by party name keeps all rows of one party together. The loop below depends
            ' on that to start a new header only when the name changes.
            SelectDistinctColumn1 = "SELECT Party.pcode As Pcode,party.pname As Party, partysharedetail.msrper As Per, msr.msrno As msrno FROM (msr INNER JOIN partysharedetail ON msr.msrno = partysharedetail.msrno) INNER JOIN party ON partysharedetail.partycode = party.pcode Where msr.msrno In (" & msrno & ") And partysharedetail.sdate = (" & Prev_DateMsrMgt & ") Order By party.pname"
            ' The static cursor is what lets RecordCount give the real row count used in the test
            ' below.
            RSSharingDetail.Open(SelectDistinctColumn1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            RetVal = RSSharingDetail.RecordCount
            If RetVal > 0 Then
                Do While Not RSSharingDetail.EOF
                    If Not IsDBNull(RSSharingDetail.Fields("Party").Value) Then
                        p_farmer = RSSharingDetail.Fields("Party").Value
                    Else
                        p_farmer = ""
                    End If
                    If Not IsDBNull(RSSharingDetail.Fields("Pcode").Value) Then
                        PCode = RSSharingDetail.Fields("Pcode").Value
                    Else
                        PCode = ""
                    End If
                    If Not IsDBNull(RSSharingDetail.Fields("Per").Value) Then
                        msrper = RSSharingDetail.Fields("Per").Value
                    Else
                        msrper = ""
                    End If
                    ' A change of party name closes the previous party's group. Its counted items
                    ' and summed percent are written back onto that party's header before a new
                    ' header is created.
                    If p_farmer <> p_prevfarmer Then
                        If noitem > 0 Then
                            SqlUpdatePartyShare = "Select * From partyshare Where Sno = (" & Val(SaveSno) & ")"
                            RsSharing.Open(SqlUpdatePartyShare, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            RecCount = RsSharing.RecordCount
                            If RecCount > 0 Then
                                RsSharing.Fields("noitem").Value = Val(noitem)
                                RsSharing.Fields("totalper").Value = Val(totalper)
                                RsSharing.UpdateBatch(AffectEnum.adAffectCurrent)
                                RsSharing.UpdateBatch(AffectEnum.adAffectCurrent)
                            End If
                            If Not RsSharing Is Nothing Then
                                RsSharing.Close()
                            End If
                        End If
                        ' A fresh Sno is taken for the new party's header. Every detail row of
                        ' this party is written under this same Sno until the name changes again.
                        SaveSno = SK_NewMultiIntSNo("Sno", "partyshare", G_Con, Nothing, "")
                        msrcode = "partyshare" & Val(SaveSno)
                        SqlSharing1 = "Select * From partyshare Where Sno = (" & Val(SaveSno) & ")"
                        RsSharing.Open(SqlSharing1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        RsSharing.AddNew()

                        RsSharing.Fields("Sno").Value = Val(SaveSno)
                        RsSharing.Fields("Sdate").Value = .MaskEdBox1.Text
                        RsSharing.Fields("pcode").Value = RSSharingDetail.Fields("Pcode").Value
                        ' The header starts with placeholder counts of 1 and 0. These are
                        ' overwritten with the real totals when the group is closed.
                        RsSharing.Fields("noitem").Value = 1
                        RsSharing.Fields("totalper").Value = 0
                        RsSharing.Update()
                        If Not RsSharing Is Nothing Then
                            RsSharing.Close()
                        End If
                        SqlMore = "Delete * From XXX Where Sno = '" & msrcode & "'"
                        RsSharing.Open(SqlMore, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                        noitem = 0
                        totalper = 0
                    End If
                    p_prevfarmer = RSSharingDetail.Fields("Party").Value
                    ' Each source row becomes one detail row dated with the new date. It keeps the
                    ' same party, MSR and percent and is tied to the current header by Sno.
                    SqlSharingDetail = "Select * From partysharedetail Where Sno = (" & Val(SaveSno) & ")"
                    RsSharing.Open(SqlSharingDetail, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    RsSharing.AddNew()
                    RsSharing.Fields("Sno").Value = Val(SaveSno)
                    RsSharing.Fields("Sdate").Value = .MaskEdBox1.Text
                    RsSharing.Fields("msrper").Value = RSSharingDetail.Fields("per").Value
                    RsSharing.Fields("partycode").Value = RSSharingDetail.Fields("Pcode").Value
                    RsSharing.Fields("msrno").Value = RSSharingDetail.Fields("Msrno").Value
                    RsSharing.Update()
                    If Not RsSharing Is Nothing Then
                        RsSharing.Close()
                    End If
                    ' Running totals for the open group. For example, a party sharing two MSRs at
                    ' 40 and 60 ends with noitem 2 and totalper 100.
                    noitem = noitem + 1
                    totalper = Val(totalper) + Val(msrper)
                    RSSharingDetail.MoveNext()
                Loop
                ' The last party's group is never closed inside the loop because no further name
                ' change follows. Its totals are written here.
                If noitem > 0 Then
                    SqlUpdatePartyShare = "Select * From partyshare Where Sno = (" & Val(SaveSno) & ")"
                    RsSharing.Open(SqlUpdatePartyShare, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    RecCount = RsSharing.RecordCount
                    If RecCount > 0 Then
                        RsSharing.Fields("noitem").Value = Val(noitem)
                        RsSharing.Fields("totalper").Value = Val(totalper)
                        RsSharing.UpdateBatch(AffectEnum.adAffectCurrent)
                        RsSharing.UpdateBatch(AffectEnum.adAffectCurrent)
                    End If
                    If Not RsSharing Is Nothing Then
                        RsSharing.Close()
                    End If
                End If
            End If
            If Not RSSharingDetail Is Nothing Then
                RSSharingDetail.Close()
            End If
            ' Runs only after all party headers and details for the new date are written.
            SK_SaveAllMsrMgtDetail(SK_FrmPartySharing)
            MsgBox("Party Sharing Done Successfully !!!", MsgBoxStyle.Information)

        End With
        p_prevfarmer = Nothing
        msrcode = Nothing
        totalper = Nothing
        noitem = Nothing
        RecCount = Nothing
        SaveSno = Nothing
        msrper = Nothing
        PCode = Nothing
        p_farmer = Nothing
        RetVal = Nothing
        Prev_DateMsrMgt = Nothing
        msrno = Nothing
        msrno1 = Nothing
        SNoCheck = Nothing
        MNoCheck = Nothing
        TempSno = Nothing
        SelectDistinctColumn1 = Nothing
        SqlUpdatePartyShare = Nothing
        SqlSharing1 = Nothing
        SqlMore = Nothing
        SqlSharingDetail = Nothing
        RSSharingDetail = Nothing
        RsSharing = Nothing
        Exit Sub
' Any runtime error resumes at the statement after the one that failed. The routine carries on
' instead of stopping.
ErrHand:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True when partysharedetail has any row whose date falls in the same month and
    ''' two-digit year as P_Date. Returns False when it has none.
    ''' </summary>
    Function Sk_ValidSharingDate(ByRef P_Date) As Boolean
        On Error GoTo ErrHand
        Dim SNoCheck As String = String.Empty
        Dim RsMsrDetail As Recordset
        Dim RetVal As Integer
        Sk_ValidSharingDate = False
        ' The match is on month and year text only, so any day works. For example, a P_Date of 20
        ' March 2024 matches a stored row of 1 March 2024 because both format as "Mar 24".
        SNoCheck = "Select * From Partysharedetail Where Format(Sdate,'MMM YY') = '" & Format(CDate(P_Date), "MMM yy") & "'"
        RsMsrDetail = New ADODB.Recordset
        RsMsrDetail.Open(SNoCheck, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RetVal = RsMsrDetail.RecordCount
        If RetVal > 0 Then
            Sk_ValidSharingDate = True
        Else
            Sk_ValidSharingDate = False
        End If
        If Not RsMsrDetail Is Nothing Then
            RsMsrDetail.Close()
        End If
        SNoCheck = Nothing
        RetVal = Nothing
        RsMsrDetail = Nothing
        Exit Function
ErrHand:
        Resume Next
    End Function

    ''' <summary>
    ''' Fills MSHFlexGrid1 with the MSR name, share percent and MSR number for the party code in
    ''' Text5 in the month of MaskEdBox1. The form parameter has no declared type, so its members
    ''' are resolved late at run time.
    ''' </summary>
    Sub Sk_ResizePartyMSRgrid(ByVal SK_FrmPartyMsrSharing)
        On Error GoTo ErrHand
        Dim RecordSet As ADODB.Recordset = New ADODB.Recordset
        Dim SqlMsr As String = String.Empty
        Dim RetVal As Integer
        Dim i As Integer
        With SK_FrmPartyMsrSharing
            ' Starts from a header row plus one data row so FixedRows = 1 is valid before any data
            ' is bound.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.set_Cols(3)
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            ' Percent is formatted to two decimals in the query, so the grid shows it as text.
            SqlMsr = "Select Msr.Msrname, Format(Partysharedetail.msrper,'########0.00'),Msr.msrno From PartySharedetail INNER JOIN Msr On Partysharedetail.Msrno = Msr.Msrno Where Partysharedetail.Partycode = (" & Val(.Text5.Text) & ") And Format(Partysharedetail.sdate,'MMM YY') = '" & Format(CDate(.MaskEdBox1.Text), "MMM yy") & "' Order By Msr.msrname"
            RecordSet.Open(SqlMsr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            RetVal = RecordSet.RecordCount
            If RetVal > 0 Then
                .MSHFlexGrid1.Recordset = RecordSet
            Else
                ' With no rows found, the grid shrinks to the header row alone. Its cells are
                ' painted in the fixed colours so the header still looks like a header.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For i = 0 To .MSHFlexGrid1.get_Cols() - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = i
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next i
            End If
            If Not RecordSet Is Nothing Then
                RecordSet.Close()
            End If
            .MSHFlexGrid1.set_TextMatrix(0, 0, "M.S.R NAME")
            .MSHFlexGrid1.set_ColWidth(0, 4000)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 1, "SHARE%")
            .MSHFlexGrid1.set_ColWidth(1, 1000)
            .MSHFlexGrid1.set_ColAlignment(1, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 7)
            .MSHFlexGrid1.set_TextMatrix(0, 2, "NO")
            ' A width of 1 keeps the MSR number in the grid for later lookups while leaving it
            ' practically invisible.
            .MSHFlexGrid1.set_ColWidth(2, 1)
            .MSHFlexGrid1.set_ColAlignment(2, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 7)
            ' FixedRows is set again only when data rows exist. A grid with just the header row
            ' keeps the colours painted above.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
        End With
        RetVal = Nothing
        i = Nothing
        SqlMsr = Nothing
        RecordSet = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub

End Module
