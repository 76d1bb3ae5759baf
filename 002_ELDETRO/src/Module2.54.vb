' Holds three sale-rate pickers and a routine that renumbers money receipts, payment vouchers and
' journals in date order. Each picker scans a recordset and returns the original rate only when it
' is positive and some row has a positive schemewisetaxplan; otherwise it returns the given sale
' rate. ReSequence asks for confirmation and reads the chosen types from a selection grid. For
' each chosen type it negates every number in the header, detail and adjustvalue tables, then
' walks a snapshot ordered by mdate and number to assign 1, 2, 3 and so on. It then empties that
' type's invoice-number list table over the shared OLE DB connection G_OleCon2.
Imports ADODB
Imports Microsoft.Office.Interop.Access
Partial Module Module2
    ''' <summary>
    ''' Scans from the recordset's current position, not from the first row, and leaves the cursor
    ''' on the matching row or at EOF. Example: OrgRate 120, salerate 100 and a row with
    ''' schemewisetaxplan 5 returns 120; with no such row, or with OrgRate 0 or less, it returns
    ''' 100. Runtime errors are silenced by On Error Resume Next.
    ''' </summary>
    Public Function RG_GetSaleRate(ByVal OrgRate As Double, ByVal salerate As Double, ByVal rs As ADODB.Recordset) As Double
        On Error Resume Next
        Dim markrate1 As Double = 0
        If OrgRate > 0 Then
            Dim RateFound As Boolean = False
            While rs.EOF = False
                If rs.Fields("schemewisetaxplan").Value > 0 Then
                    RateFound = True
                    Exit While
                End If
                rs.MoveNext()
            End While
            If RateFound = True Then
                markrate1 = OrgRate
            End If
        End If

        If markrate1 > 0 Then
            RG_GetSaleRate = markrate1
        Else
            RG_GetSaleRate = salerate
        End If
    End Function
    ''' <summary>
    ''' Same logic as RG_GetSaleRate on an ADODB recordset: 120 is returned over 100 only when
    ''' OrgRate is positive and a row with a positive schemewisetaxplan exists from the current
    ''' cursor onward.
    ''' </summary>
    Public Function MR_GetSaleRate(ByVal OrgRate As Double, ByVal salerate As Double, ByVal rs As ADODB.Recordset) As Double
        On Error Resume Next
        Dim markrate1 As Double = 0
        If OrgRate > 0 Then
            Dim RateFound As Boolean = False
            While rs.EOF = False
                If rs.Fields("schemewisetaxplan").Value > 0 Then
                    RateFound = True
                    Exit While
                End If
                rs.MoveNext()
            End While
            If RateFound = True Then
                markrate1 = OrgRate
            End If
        End If

        If markrate1 > 0 Then
            MR_GetSaleRate = markrate1
        Else
            MR_GetSaleRate = salerate
        End If
    End Function
    ''' <summary>
    ''' DAO counterpart of MR_GetSaleRate. The scan advances the DAO cursor, so the caller sees it
    ''' on the matching row or at EOF.
    ''' </summary>
    Public Function MR_GetSaleRate2(ByVal OrgRate As Double, ByVal salerate As Double, ByVal rs As DAO.Recordset) As Double
        On Error Resume Next
        Dim markrate1 As Double = 0
        If OrgRate > 0 Then
            Dim RateFound As Boolean = False
            While rs.EOF = False
                If rs.Fields("schemewisetaxplan").Value > 0 Then
                    RateFound = True
                    Exit While
                End If
                rs.MoveNext()
            End While
            If RateFound = True Then
                markrate1 = OrgRate
            End If
        End If

        If markrate1 > 0 Then
            MR_GetSaleRate2 = markrate1
        Else
            MR_GetSaleRate2 = salerate
        End If
    End Function
    ''' <summary>
    ''' Errors are skipped under On Error Resume Next, so a failed update does not stop the loops
    ''' and the completion message still appears.
    ''' </summary>
    Public Function ReSequence()
        On Error Resume Next
        Dim LogVoucherRef As Object
        Dim sSQL As String = String.Empty
        Dim VoucherNo As String = String.Empty
        Dim NewVoucherNo As String = String.Empty
        Dim mrs As DAO.Recordset
        Dim ComboString As String = String.Empty
        Dim I As Integer
        Dim F As Integer
        Dim Response As MsgBoxResult

        Dim PartyNameStr As String = String.Empty
        Dim GTypeStr As String = String.Empty
        Dim Ordstr As String = String.Empty
        Dim Selectstr As String = String.Empty


        ' DAO Seek on a table-type recordset needs an index set first. These indexes serve the
        ' Seek calls made inside the renumbering loops.
        mytable9.Index = "money1"
        mytable11.Index = "voucher1"
        mytable888.Index = "journal1"
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the renumbering.
        Response = MsgBox(" Re-Sequence Vouchers ? " & vbCr & " This Action is not Reversible " & vbCr & " Are You Sure ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        If Response = vbNo Then
            Exit Function
        End If

        PartyNameStr = ""
        GTypeStr = ""
        Ordstr = ""

        Selectstr = ""


        PartyNameStr = "|SL|Money Receipt,Voucher,Journal"
        GTypeStr = "1"
        Ordstr = "3000"
        Selectstr = "SELECT TYPE"

        ' Opens the selection form with the three type names. Rows 1 to 3 of its grid are read
        ' back below, with column 1 as the tick and column 2 as the name.
        Sk_ModCusparty.Sk_LoadCusparty(PartyNameStr, 1, Selectstr, Ordstr, GTypeStr, 1, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Dim SearchString As String = String.Empty

        ' Stops only when all three ticks are 0. A tick other than 0 or 1 passes this check but
        ' adds no name, which leaves SearchString empty, so no type is processed and the
        ' completion message still shows.
        If (Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 0 And Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 0 And Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 0) Then
            MsgBox("No Selection")
            Exit Function
        Else
            ' Builds a comma list of ticked names. For example, ticking rows 1 and 3 gives "Money
            ' Receipt,Journal".
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
                If SearchString = "" Then
                    SearchString = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 2)
                Else
                    SearchString = SearchString & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 2)
                End If
            End If
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
                If SearchString = "" Then
                    SearchString = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 2)
                Else
                    SearchString = SearchString & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 2)
                End If
            End If
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
                If SearchString = "" Then
                    SearchString = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 2)
                Else
                    SearchString = SearchString & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 2)
                End If
            End If
        End If

        ' Every grid row is tested by substring match. Only the three exact names below lead to
        ' any work, so a row whose name is merely contained in SearchString does nothing.
        For I = 0 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If InStr(SearchString, SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2)) Then
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2) = "Money Receipt" Then
                    ' The snapshot is a static copy taken before the negation below, so it keeps
                    ' the original numbers and order while the tables are changed.
                    mrs = Db.OpenRecordset("select " & "[money]" & ".* from  " & "[money]" & " order by mdate,val(mno)", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    If mrs.RecordCount > 0 Then
                        MsgBox("No. of Records in Money Receipt will be Changed: " & CStr(mrs.RecordCount))
                        mrs.MoveFirst()
                    End If
                    ' All numbers are negated first so a new number cannot collide with one not
                    ' yet renumbered. If record 5 were dated first, setting it to 1 would
                    ' otherwise also match the existing record 1 in the later WHERE clauses.
                    sSQL = "update " & " [money]" & " set mno = val(mno) *-1 "
                    Db.Execute(sSQL)

                    sSQL = "update " & "moneydetail" & " set mno = val(mno) *-1 "
                    Db.Execute(sSQL)

                    ' Only adjustvalue rows of these types follow money receipt numbers. The loop
                    ' reuses the same type filters, so other rows keep their values.
                    sSQL = "update " & "adjustvalue" & " set fromno = val(fromno) * -1 where type = 15"
                    Db.Execute(sSQL)

                    sSQL = "update " & "adjustvalue" & " set tono = val(tono) *-1 where type = 11 or type = 32"
                    Db.Execute(sSQL)

                    If mrs.RecordCount > 0 Then
                        mrs.MoveFirst()
                    End If

                    F = 1
                    VoucherNo = ""
                    While mrs.EOF = False
                        ' The snapshot still holds the old positive number, so negating it finds
                        ' the stored row. For example, an old mno of 7 becomes -7, and Str(-7) has
                        ' no leading space.
                        VoucherNo = Val(mrs.Fields("mno").Value) * -1
                        NewVoucherNo = Val(mrs.Fields("mno").Value)

                        ' LTrim drops the leading space that Str adds to a positive number, so F =
                        ' 1 is written as '1'. Detail and adjustvalue rows are renumbered before
                        ' the header, all matched by the same negated value.
                        sSQL = "update " & "moneydetail" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)

                        sSQL = "update " & "adjustvalue" & " set fromno ='" & LTrim(Str(F)) & "' where fromno ='" & LTrim(Str(VoucherNo)) & "' and type = 15"
                        Db.Execute(sSQL)

                        sSQL = "update " & "adjustvalue" & " set tono ='" & LTrim(Str(F)) & "' where tono ='" & LTrim(Str(VoucherNo)) & "' and (type = 11 or type = 32)"
                        Db.Execute(sSQL)

                        ' Positions the money table on the negated number through the "money1"
                        ' index set at the start.
                        mytable9.Seek("=", VoucherNo)
                        sSQL = "update " & " [money]" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)
                        F = F + 1
                        mrs.MoveNext()
                    End While

                    Dim Olecmd32 As OleDb.OleDbCommand
                    ' The invoice-number list needs an open G_OleCon2. When the connection is
                    ' Nothing, ObjEssGb.Main is called with the login data before the command runs
                    ' on G_OleCon2.
                    If G_OleCon2 Is Nothing Then
                        Dim ObjEssGb As New pmsEssGbNetAll
                        ObjEssGb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                    Else
                        If G_OleCon2.State = ConnectionState.Closed Then
                            G_OleCon2.Open()
                        End If

                    End If
                    Dim sSql32 As String = String.Empty
                    ' Empties the whole list table once the money receipt numbers have been
                    ' reassigned.
                    sSql32 = "delete * from " & "[moneyinvnolist]"
                    Olecmd32 = New OleDb.OleDbCommand()
                    Olecmd32 = New OleDb.OleDbCommand(sSql32, G_OleCon2)
                    Olecmd32.ExecuteNonQuery()

                ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2) = "Voucher" Then
                    ' Same two-pass renumbering as for money receipts, on voucher, voucherdetail
                    ' and adjustvalue rows of type 4.
                    mrs = Db.OpenRecordset("select " & "voucher" & ".* from  " & "voucher" & " order by mdate,val(mno)", DAO.RecordsetTypeEnum.dbOpenSnapshot)

                    If mrs.RecordCount > 0 Then
                        MsgBox("No. of Records in Payment Voucher will be Changed: " & CStr(mrs.RecordCount))
                        mrs.MoveFirst()
                    End If

                    ' Negation runs after the snapshot is opened, so the loop can derive each
                    ' stored negative number from the snapshot's original value.
                    sSQL = "update " & " voucher" & " set mno = val(mno) * -1 "
                    Db.Execute(sSQL)

                    sSQL = "update " & "voucherdetail" & " set mno = val(mno) * -1"
                    Db.Execute(sSQL)

                    sSQL = "update " & "adjustvalue" & " set fromno = val(fromno) * -1 where type = 4"
                    Db.Execute(sSQL)

                    If mrs.RecordCount > 0 Then
                        mrs.MoveFirst()
                    End If

                    F = 1
                    VoucherNo = CStr(0)

                    While mrs.EOF = False
                        VoucherNo = Val(mrs.Fields("mno").Value) * -1
                        NewVoucherNo = Val(mrs.Fields("mno").Value)

                        ' Records sharing the same old number all receive the same new F on the
                        ' first pass. On later passes the WHERE clause matches nothing for them,
                        ' so that F value is consumed without a row.
                        sSQL = "update " & "voucherdetail" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)

                        sSQL = "update " & "adjustvalue" & " set fromno ='" & LTrim(Str(F)) & "' where fromno ='" & LTrim(Str(VoucherNo)) & "' and type = 4"
                        Db.Execute(sSQL)

                        ' The index is set again before Seek, so the "voucher1" order holds for
                        ' this lookup.
                        mytable11.Index = "voucher1"
                        mytable11.Seek("=", VoucherNo)
                        sSQL = "update " & " voucher" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)
                        F = F + 1
                        mrs.MoveNext()
                    End While
                    Dim Olecmd3 As OleDb.OleDbCommand
                    If G_OleCon2 Is Nothing Then
                        Dim ObjEssGb As New pmsEssGbNetAll
                        ObjEssGb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                    Else
                        If G_OleCon2.State = ConnectionState.Closed Then
                            G_OleCon2.Open()
                        End If

                    End If
                    Dim sSql3 As String = String.Empty
                    ' Clears the voucher invoice-number list after renumbering, opening or
                    ' preparing G_OleCon2 first as in the money branch.
                    sSql3 = "delete * from " & "[voucherinvnolist]"
                    Olecmd3 = New OleDb.OleDbCommand()
                    Olecmd3 = New OleDb.OleDbCommand(sSql3, G_OleCon2)
                    Olecmd3.ExecuteNonQuery()

                ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I, 2) = "Journal" Then
                    ' Journal renumbering follows the same pattern, with adjustvalue fromno
                    ' filtered to types 20 and 21 and tono to type 31.
                    mrs = Db.OpenRecordset("select " & "journal" & ".* from  " & "journal" & " order by mdate,val(mno)", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    If mrs.RecordCount > 0 Then
                        MsgBox("No. of Records in Journal Voucher will be Changed: " & CStr(mrs.RecordCount))
                        mrs.MoveFirst()
                    End If

                    sSQL = "update " & " journal" & " set mno = val(mno) * -1 "
                    Db.Execute(sSQL)

                    sSQL = "update " & "journaldetail" & " set mno = val(mno) *-1"
                    Db.Execute(sSQL)

                    sSQL = "update " & "adjustvalue" & " set fromno = val(fromno) *-1 where type = 20 or type = 21"
                    Db.Execute(sSQL)

                    ' The tono negation keeps its own type filter. The loop's tono update reuses
                    ' it, so only type 31 rows are renumbered through tono.
                    sSQL = "update " & "adjustvalue" & " set tono = val(tono)*-1 where type = 31"
                    Db.Execute(sSQL)

                    If mrs.RecordCount > 0 Then
                        mrs.MoveFirst()
                    End If

                    F = 1
                    VoucherNo = CStr(0)

                    While mrs.EOF = False
                        VoucherNo = Val(mrs.Fields("mno").Value) * -1
                        NewVoucherNo = Val(mrs.Fields("mno").Value)
                        ' Detail rows move to F before the header, and every lookup uses the
                        ' negated old number.
                        sSQL = "update " & "journaldetail" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)

                        sSQL = "update " & "adjustvalue" & " set fromno ='" & LTrim(Str(F)) & "' where fromno ='" & LTrim(Str(VoucherNo)) & "' and (type = 20 or type =21)"
                        Db.Execute(sSQL)

                        sSQL = "update " & "adjustvalue" & " set tono ='" & LTrim(Str(F)) & "' where tono ='" & LTrim(Str(VoucherNo)) & "' and type = 31"
                        Db.Execute(sSQL)

                        ' Uses the "journal1" index set at the start of the routine.
                        mytable888.Seek("=", VoucherNo)


                        sSQL = "update " & " journal" & " set mno ='" & LTrim(Str(F)) & "' where mno ='" & LTrim(Str(VoucherNo)) & "'"
                        Db.Execute(sSQL)
                        F = F + 1
                        mrs.MoveNext()
                    End While
                    Dim Olecmd3 As OleDb.OleDbCommand
                    If G_OleCon2 Is Nothing Then
                        Dim ObjEssGb As New pmsEssGbNetAll
                        ObjEssGb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                    Else
                        If G_OleCon2.State = ConnectionState.Closed Then
                            G_OleCon2.Open()
                        End If

                    End If
                    Dim sSql3 As String = String.Empty
                    ' Clears the journal invoice-number list once the journal numbers have been
                    ' reassigned.
                    sSql3 = "delete * from " & "[journalinvnolist]"
                    Olecmd3 = New OleDb.OleDbCommand()
                    Olecmd3 = New OleDb.OleDbCommand(sSql3, G_OleCon2)
                    Olecmd3.ExecuteNonQuery()
                End If
            End If
        Next
        MsgBox("Resequenceing Completed")
        ' Records the run in the user log, using the text of Form11 and at most the first 200
        ' characters of its Label3.
        PmsUtl.WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), CStr(LogVoucherRef), LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' Resets the locals after the run; for the Integer and MsgBoxResult variables, Nothing
        ' means 0.
        sSQL = Nothing
        VoucherNo = Nothing
        NewVoucherNo = Nothing
        ComboString = Nothing
        sSQL = Nothing
        ComboString = Nothing
        I = Nothing
        Response = Nothing
        F = Nothing
        SearchString = Nothing
        PartyNameStr = Nothing
        GTypeStr = Nothing
        Ordstr = Nothing
        Selectstr = Nothing

    End Function

End Module
