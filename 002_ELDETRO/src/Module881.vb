' These routines move data between database tables and a form passed in untyped, so members such
' as DgParty, TxtRate or Check1 are resolved at run time. They read openingbalance and product
' rows into a grid and textboxes, save the party billing-on setting in parameter2, check the
' layout of a GST number and look up parameter rows. Queries go through pmsFillDataTable with
' pms.ADOStrcnn, or straight through the G_con1 and G_OleCon connections. Most routines use On
' Error Resume Next, so a failing statement is skipped and the next one still runs.
Option Strict Off
Option Explicit On
Partial Module Module881
    ''' <summary>
    ''' Adds one grid row per openingbalance record whose pcode matches Text1, with the salesperson
    ''' name taken from party through a left join. Cells are addressed by j, so they land in the
    ''' added rows only when the grid starts empty.
    ''' </summary>
    Public Function RK_OpeningBalanceRead(ByRef Mform) As Object
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim dtInfo As New DataTable
        ' Val reads the leading number of Text1, so "12ab" becomes 12 and non-numeric text becomes
        ' 0.
        strsql = "select openingbalance.* ,party.pname as salespersonname from openingbalance left join party on openingbalance.salespersonno =party.pcode where openingbalance.pcode = " & Val(Mform.Text1.Text)

        dtInfo = pmsFillDataTable(strsql, pms.ADOStrcnn)

        If dtInfo.Rows.Count > 0 Then
            With dtInfo
                For j As Integer = 0 To dtInfo.Rows.Count - 1
                    Mform.DgParty.Rows.Add()

                    If Not IsDBNull(dtInfo.Rows(j)("type")) Then
                        Mform.DgParty(0, j).Value = dtInfo.Rows(j)("type").ToString
                    Else
                        Mform.DgParty(0, j).Value = ""
                    End If

                    ' no1 gets no DBNull check; DBNull.ToString gives an empty string anyway.
                    Mform.DgParty(1, j).Value = dtInfo.Rows(j)("no1").ToString

                    If Not IsDBNull(dtInfo.Rows(j)("date")) Then
                        Mform.DgParty(2, j).Value = Format(dtInfo.Rows(j)("date"), "dd/MM/yyyy")
                    Else
                        Mform.DgParty(2, j).Value = ""
                    End If

                    ' Credit goes to column 4 and debit to column 3, with two decimals and no
                    ' thousands separator: 1234.5 shows as "1234.50".
                    Mform.DgParty(4, j).Value = Format(Val(dtInfo.Rows(j)("cramount")), "########0.00")
                    Mform.DgParty(3, j).Value = Format(Val(dtInfo.Rows(j)("dramount")), "########0.00")

                    If Not IsDBNull(dtInfo.Rows(j)("duedate")) Then
                        Mform.DgParty(5, j).Value = Format(dtInfo.Rows(j)("duedate"), "dd/MM/yyyy")
                    Else
                        Mform.DgParty(5, j).Value = ""
                    End If

                    If Not IsDBNull(dtInfo.Rows(j)("narration")) Then
                        Mform.DgParty(6, j).Value = dtInfo.Rows(j)("narration").ToString
                    Else
                        Mform.DgParty(6, j).Value = ""
                    End If

                    If Not IsDBNull(dtInfo.Rows(j)("salespersonname")) Then
                        Mform.DgParty(7, j).Value = dtInfo.Rows(j)("salespersonname").ToString
                    Else
                        Mform.DgParty(7, j).Value = ""
                    End If

                    If Not IsDBNull(dtInfo.Rows(j)("SalesPersonNo")) Then
                        Mform.DgParty(9, j).Value = dtInfo.Rows(j)("SalesPersonNo").ToString
                    Else
                        ' A missing salesperson number is stored as the number 0, while present
                        ' values are stored as text.
                        Mform.DgParty(9, j).Value = 0
                    End If


                    If Not IsDBNull(dtInfo.Rows(j)("SeriesName")) Then
                        Mform.DgParty(8, j).Value = dtInfo.Rows(j)("SeriesName").ToString
                    Else
                        Mform.DgParty(8, j).Value = ""
                    End If

                Next j
                Mform.LblNoofitem.Text = Mform.DgParty.Rows.Count
            End With
        End If
        ' When no records are found, the label keeps its earlier text, so Check1 is cleared only
        ' if that text reads as zero.
        If Mform.LblNoofitem.Text = 0 Then
            Mform.Check1.Checked = False
        End If
    End Function
    ''' <summary>
    ''' Puts the salerate of the first product whose pno1 matches into TxtRate, so 45 shows as
    ''' "45.00". If no product matches, TxtRate is left unchanged.
    ''' </summary>
    Public Function rK_Product_Read_RATE(ByRef Mform, ByRef kpno) As Object
        On Error Resume Next

        Dim strsql As String = String.Empty
        Dim dtInfo As DataTable
        dtInfo = New DataTable
        strsql = "select * from product where pno1=" & Val(kpno)
        dtInfo = pmsFillDataTable(strsql, pms.ADOStrcnn)
        If dtInfo.Rows.Count > 0 Then
            Mform.TxtRate.Text = Format(Val(dtInfo.Rows(0).Item("salerate").ToString), "#######0.00")
        End If
        dtInfo.Clear()
        dtInfo.Dispose()
        strsql = Nothing

    End Function

    ''' <summary>
    ''' Same product lookup, but the saletax value is copied into TxtTaxPlan without any formatting.
    ''' </summary>
    Public Function rK_Tax_Read(ByRef Mform, ByRef kpno) As Object
        On Error Resume Next

        Dim strsql As String = String.Empty
        Dim dtInfo As DataTable
        dtInfo = New DataTable
        strsql = "select * from product where pno1=" & Val(kpno)
        dtInfo = pmsFillDataTable(strsql, pms.ADOStrcnn)
        If dtInfo.Rows.Count > 0 Then
            Mform.TxtTaxPlan.Text = dtInfo.Rows(0).Item("saletax")
        End If
        dtInfo.Clear()
        dtInfo.Dispose()
        strsql = Nothing

    End Function
    ''' <summary>
    ''' Updates the PARTYBILLINGONVALUE row if one exists, or inserts it if not. The existence check
    ''' uses ADOStrcnn, while the write goes through G_con1.
    ''' </summary>
    Public Function RkShowBillingOn(ByVal billOn As String) As Object
        On Error Resume Next

        Dim strsql As String = String.Empty
        Dim Cmd As New OleDb.OleDbCommand
        Dim DaRcType As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        strsql = "select * from parameter2 where FieldName1='PARTYBILLINGONVALUE'"
        DaRcType = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn)
        DaRcType.Fill(dt)
        If dt.Rows.Count > 0 Then
            strsql = "update parameter2 set FiledUsedName=? where FieldName1='PARTYBILLINGONVALUE'"
        Else
            strsql = "insert into parameter2 (FieldName1,FiledUsedName)values('PARTYBILLINGONVALUE',?)"
        End If
        Cmd = New OleDb.OleDbCommand(strsql, G_con1)
        ' OleDb parameters are matched by position, so this single value fills the one "?" in
        ' either statement. Nothing is stored as an empty string.
        Cmd.Parameters.AddWithValue("?", If(billOn, String.Empty))
        Cmd.ExecuteNonQuery()
        Cmd.Dispose()
    End Function
    ''' <summary>
    ''' Returns 0 when every check passes, otherwise the code of the first check that fails: 1
    ''' blank, 2 not 15 characters, 3 state prefix mismatch, 4 PAN mismatch, 5 thirteenth character
    ''' not numeric, 7 last character not a digit or letter.
    ''' </summary>
    Public Function GSTNOChecking(ByVal GSTNO As String, ByVal StateCode As String, Optional ByVal PanNo As String = "") As Integer
        On Error Resume Next
        Dim gstSt As String = String.Empty
        gstSt = GSTNO

        If gstSt.Trim = "" Then
            Return 1
        End If

        If gstSt.Trim.Length <> 15 Then
            Return 2
        End If

        Dim stateCo As String = String.Empty
        Dim panCo As String
        stateCo = gstSt.Substring(0, 2).Trim

        ' The comparison is exact text, so a StateCode of "7" fails against the prefix "07".
        If stateCo <> StateCode Then
            Return 3
        End If
        panCo = PanNo
        stateCo = ""

        ' The ten characters after the state code are checked only when a PAN is supplied.
        If panCo <> "" Then
            stateCo = gstSt.Substring(2, 10)
            If stateCo <> panCo Then
                Return 4
            End If
        End If

        stateCo = gstSt.Substring(12, 1)

        If Not IsNumeric(stateCo) Then
            Return 5
        End If

        stateCo = gstSt.Substring(13, 1).ToUpper
        stateCo = gstSt.Substring(14, 1).ToUpper.Trim

        Dim iTerNum As Integer
        ' Codes 48–57 are digits and 65–90 are A–Z after uppercasing. If trimming leaves nothing,
        ' Asc fails, iTerNum stays 0 and the function returns 7.
        iTerNum = Asc(stateCo)
        If ((iTerNum >= 48 And iTerNum <= 57) Or (iTerNum >= 65 And iTerNum <= 90)) Then
        Else
            Return 7
        End If

        Return 0


    End Function
    ''' <summary>
    ''' True when a parameter2 row named TcsAccountNo has FiledValue2 equal to pcode as text. There
    ''' is no error trap here, so database failures reach the caller.
    ''' </summary>
    Public Function isTcsAccountNo(ByVal pcode As Integer) As Boolean
        Dim sql As String = String.Empty
        Dim dt As New DataTable
        sql = "select * from parameter2 where FieldName1='TcsAccountNo' and FiledValue2='" & pcode.ToString & "'"
        Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sql, G_OleCon)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            isTcsAccountNo = True
        Else
            isTcsAccountNo = False
        End If
    End Function
    ''' <summary>
    ''' Reads the SalesAndAdminStaffAlert parameter and may show an information box offering two
    ''' buttons.
    ''' </summary>
    Public Function SalesManAndAdminStaffAddedAlert() As Object
        On Error Resume Next
        Dim Cmd As OleDb.OleDbCommand
        Dim i As Integer
        Dim strmsg As String = String.Empty
        Dim dt As DataRow()
        dt = GetParameter2DataTable("fieldname1='SalesAndAdminStaffAlert'", False, 0, True)
        If dt.Length = 0 Then
            If Val(dt(0)("FieldValue1").ToString) = 1 Then
                strmsg = "A/C Group- Management(Personal) Added Facility To Differentiate Admin Staff And Sales Staff. Only Sales Man Will Be Available In Sale Entry And Other Entry Section. "
                i = ShowCustomeMsgBoxJK(strmsg, " &Got It! Ok,&Ignore Msg", "Management Personal Info.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                If i = 2 Then
                Else
                    ' Choosing the first button inserts the flag row into InternalPara, then reads
                    ' the parameter again through GetParameter2DataTable with different arguments.
                    If i = 1 Then
                        Cmd = New OleDb.OleDbCommand("insert into  InternalPara (fieldname1,FieldValue1) values ('SalesAndAdminStaffAlert',1)", G_OleCon)
                        Cmd.ExecuteNonQuery()
                        dt = GetParameter2DataTable("fieldname1='SalesAndAdminStaffAlert'", True, 2000, True)
                    End If
                End If

            End If
        End If

    End Function
End Module
