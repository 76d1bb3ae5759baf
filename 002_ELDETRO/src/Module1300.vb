' Looks up a discount rate for the product and party entered on a debit form, and rescales stored
' stock rates to a newly entered MRP. DiscountMasterDebit reads the product's company and group,
' then walks the discount table from the most specific match to the least specific one. It returns
' the credit rate and leaves the matching lessby value in pms.less. MrpToOtherRateDebit scales
' each stock rate by the ratio of entered MRP to stored MRP and writes the results into the form,
' falling back to the product row in pms.Mytable8. Both methods use the open pms.G_OleCon
' connection and run under On Error Resume Next.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module1300
    Public dbtMultiDisOnOff As Boolean
    Public multiDiscountdbt As Integer
    Public pmsessgballDebit As pmsEssGbNetAll = New pmsEssGbNetAll
    ''' <summary>
    ''' Returns the credit column of the first discount row that matches, or an empty Object when
    ''' Text33 or Text36 is blank, the product is unknown or no row matches at all. It also sets
    ''' pms.less from the same row.
    ''' </summary>
    Public Function DiscountMasterDebit(ByRef frmdbt) As Object
        ' A failed query or conversion does not raise an error here; execution moves on to the
        ' next statement. For example, if a cast of a DBNull company fails, Company stays 0 and
        ' the lookup carries on with that value.
        On Error Resume Next
        Dim disr As Recordset
        Dim txt As String = String.Empty
        txt = frmdbt.Text36.Text
        txt = frmdbt.Text33.Text
        ' Text36 is checked again further down, so the lookup runs only when both Text33 and
        ' Text36 hold text.
        If txt = "" Then Exit Function
        Dim ratetype As Integer
        Dim rate As Double
        Dim code As Integer
        Dim product As Integer
        Dim Company As Integer
        ' The fixed-length string pads or cuts the group name to 20 characters. The party and
        ' group query passes this padded value, while the any-party group query passes it trimmed.
        Dim groupname As New FixedLengthString(20)
        Dim xchk As Integer
        Dim cmd As OleDb.OleDbCommand
        Dim sqlstr As String = String.Empty
        Dim reader, readerdis As OleDb.OleDbDataReader
        ' Reset first so that pms.less stays 0 when no discount row is found.
        pms.less = 0
        ' Fixed at 1, so each tier takes the credit column and the cash branches are never used.
        ratetype = 1
        code = Val(frmdbt.Text40.Text)
        txt = frmdbt.Text36.Text
        If txt = "" Then Exit Function
        product = Val(frmdbt.Text39.Text)
        sqlstr = "select company,groupname from product where pno1=" & product.ToString
        cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
        reader = cmd.ExecuteReader
        ' An unknown product exits before any discount query runs, and the function returns
        ' nothing.
        If reader.HasRows Then
            reader.Read()
            Company = reader("company")

            groupname.Value = reader("groupname")
        Else
            reader.Close()
            Exit Function
        End If
        reader.Close()
        ' Tier one matches party and product exactly. In every tier, a 0 code or a blank group
        ' name means that column places no restriction on the row.
        sqlstr = "select cash,credit,lessby from  discount where partycode = " & code.ToString & " and prodcode=" & product.ToString & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
        readerdis = cmd.ExecuteReader
        If readerdis.HasRows Then
            readerdis.Read()
            If ratetype = 2 Then
                rate = readerdis("cash")
            End If
            If ratetype = 1 Then
                rate = readerdis("credit")
            End If
            pms.less = readerdis("lessby")
            DiscountMasterDebit = rate
        Else
            ' The same connection serves the next command, so the reader that found nothing is
            ' closed before it is reused.
            If readerdis.IsClosed = False Then
                readerdis.Close()
            End If
            ' Tier two matches the party and the product's group. The ? placeholder is filled
            ' positionally by the parameter added below, not by its name.
            sqlstr = "select cash, credit, lessby from  discount where partycode = " & code.ToString & " and groupname=? and prodcode=0 and companycode=0"
            cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
            cmd.Parameters.AddWithValue("@groupname", groupname.Value)
            readerdis = cmd.ExecuteReader
            If readerdis.HasRows Then
                readerdis.Read()
                If ratetype = 2 Then
                    rate = readerdis("cash")
                End If
                If ratetype = 1 Then
                    rate = readerdis("credit")
                End If
                pms.less = readerdis("lessby")
                DiscountMasterDebit = rate
            Else
                If readerdis.IsClosed = False Then
                    readerdis.Close()
                End If
                ' Tier three matches the party and the product's company. Example: party 12 and
                ' product 305 of company 4 reach this tier only when no row exists for 12/305 and
                ' none for party 12 with the product's group.
                sqlstr = "select cash,credit,lessby from  discount where partycode = " & code.ToString & " and companycode=" & Company.ToString & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                readerdis = cmd.ExecuteReader
                If readerdis.HasRows Then
                    readerdis.Read()
                    If ratetype = 2 Then
                        rate = readerdis("cash")
                    End If
                    If ratetype = 1 Then
                        rate = readerdis("credit")
                    End If
                    pms.less = readerdis("lessby")
                    DiscountMasterDebit = rate
                Else
                    If readerdis.IsClosed = False Then
                        readerdis.Close()
                    End If
                    ' Tier four drops the party: a row for the product alone applies to any party.
                    sqlstr = "select cash, credit, lessby from  discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & product.ToString
                    cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                    readerdis = cmd.ExecuteReader
                    If readerdis.HasRows Then
                        readerdis.Read()
                        If ratetype = 2 Then
                            rate = readerdis("cash")
                        End If
                        If ratetype = 1 Then
                            rate = readerdis("credit")
                        End If
                        pms.less = readerdis("lessby")
                        DiscountMasterDebit = rate
                    Else
                        If readerdis.IsClosed = False Then
                            readerdis.Close()
                        End If
                        ' Tier five applies a group-wide discount for any party.
                        sqlstr = "select cash,credit, lessby from  discount where partycode = 0 and groupname =? and prodcode=0 and companycode=0"
                        cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                        cmd.Parameters.AddWithValue("@groupname", groupname.Value.Trim)
                        readerdis = cmd.ExecuteReader
                        If readerdis.HasRows Then
                            readerdis.Read()
                            If ratetype = 2 Then
                                rate = readerdis("cash")
                            End If
                            If ratetype = 1 Then
                                rate = readerdis("credit")
                            End If
                            pms.less = readerdis("lessby")
                            DiscountMasterDebit = rate
                        Else
                            If readerdis.IsClosed = False Then
                                readerdis.Close()
                            End If
                            ' Tier six applies a company-wide discount for any party.
                            sqlstr = "select cash, credit,lessby from  discount where partycode = 0 and companycode =" & Company.ToString & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                            cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                            readerdis = cmd.ExecuteReader
                            If readerdis.HasRows Then
                                readerdis.Read()
                                If ratetype = 2 Then
                                    rate = readerdis("cash")
                                End If
                                If ratetype = 1 Then
                                    rate = readerdis("credit")
                                End If

                                pms.less = readerdis("lessby")
                                DiscountMasterDebit = rate
                            Else
                                If readerdis.IsClosed = False Then
                                    readerdis.Close()
                                End If
                                ' Tier seven applies a party-wide discount that is not tied to any
                                ' product, group or company.
                                sqlstr = "select cash, credit, lessby from  discount where partycode =" & code.ToString & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                                readerdis = cmd.ExecuteReader
                                If readerdis.HasRows Then
                                    readerdis.Read()
                                    If ratetype = 2 Then
                                        rate = readerdis("cash")
                                    End If
                                    If ratetype = 1 Then
                                        rate = readerdis("credit")
                                    End If
                                    pms.less = readerdis("lessby")
                                    DiscountMasterDebit = rate
                                Else
                                    If readerdis.IsClosed = False Then
                                        readerdis.Close()
                                    End If
                                    ' Tier eight is the global default row, with every key column
                                    ' set to 0 or blank.
                                    sqlstr = "select cash, credit, lessby from  discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                    cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
                                    readerdis = cmd.ExecuteReader
                                    If readerdis.HasRows Then
                                        readerdis.Read()
                                        If ratetype = 2 Then
                                            rate = readerdis("cash")
                                        End If
                                        If ratetype = 1 Then
                                            rate = readerdis("credit")
                                        End If
                                        pms.less = readerdis("lessby")
                                        DiscountMasterDebit = rate
                                    Else
                                        ' No tier matched: the return value stays empty and
                                        ' pms.less stays at the 0 set above.
                                        readerdis.Close()
                                        cmd.Dispose()
                                        txt = Nothing
                                        disr = Nothing
                                        reader = Nothing
                                        readerdis = Nothing
                                        rate = Nothing
                                        product = Nothing
                                        code = Nothing
                                        Company = Nothing
                                        ratetype = Nothing
                                        xchk = Nothing
                                        sqlstr = Nothing
                                        cmd = Nothing
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Rescales the purchase, sale and net rates of the product on the form to the MRP typed in
    ''' Text21, using the product's stock rows.
    ''' </summary>
    Public Sub MrpToOtherRateDebit(ByRef frmdbt)
        On Error Resume Next
        Dim foundmrp As String = String.Empty
        Dim prodcode As Integer
        Dim purrate As Double = 0
        Dim salerate As Double = 0
        Dim xrate As Double = 0
        Dim wrate As Double = 0
        Dim mrp As Double = 0
        Dim irate As Double = 0
        Dim nrate As Double = 0
        Dim cmd As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim mysearch As Integer
        ' Stops with a message when Text36 is blank.
        foundmrp = frmdbt.Text36.Text
        If foundmrp = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        prodcode = Val(frmdbt.Text39.Text)
        mrp = Val(frmdbt.Text21.Text)
        ' A positive MRP is required because it is the multiplier in every scaled rate.
        If mrp <= 0 Then
            MsgBox("Please First Enter The MRP.")
            frmdbt.Text21.Focus()
            Exit Sub
        End If
        mysearch = 0
        sqlstr = String.Empty
        Dim rs As Recordset
        Dim counter As Integer
        Dim counter1 As Integer
        counter = 1
        ' The loop runs once for the current data plus once for each company in companylist. For
        ' example, 3 rows give 4 passes.
        rs = Db.OpenRecordset("select count(*) as mx from  companylist", Type:=RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(rs.Fields("mx").Value) = False Then
            counter = counter + rs.Fields("mx").Value
        End If
        rs.Close()
        Dim xrs As Recordset

        Dim dbx As String = String.Empty
        ' Company data files are listed with the highest companyno first, and one is taken on each
        ' pass after the first.
        dbx = "select companylist.datafile from  companylist order by companyno desc"
        xrs = Db.OpenRecordset(dbx, Type:=RecordsetTypeEnum.dbOpenDynaset)
        If xrs.RecordCount > 0 Then
            xrs.MoveFirst()
        End If


        For counter1 = 1 To counter

            ' Once any stock row has been read on an earlier pass, the remaining passes are
            ' skipped.
            If mysearch = 1 Then Exit For
            If counter1 = 1 Then


            ElseIf counter1 >= 2 Then
                Dim xdb As Database
                Dim dabse, dt As Object
                Dim xrss As Object
                Dim xdatabase As String = String.Empty
                ':added on 5/17/2007 very very important in future it may change.
                dt = xrs.Fields("datafile").Value
                ' The database path is built from WArea, the datafile name and the .accdb
                ' extension, and it is opened with the password in D_pwd.
                dabse = WArea + dt
                xdb = DAODBEngine_definst.Workspaces(0).OpenDatabase(dabse & ".accdb", False, False, ";pwd=" & D_pwd)
                xrss = xdb
                xdatabase = dabse

                ' Moves the cursor forward so the next pass takes the next data file.
                If Not xrs.EOF Then
                    xrs.MoveNext()
                End If
            End If
            ' Rows come newest pno2 first. Each rate is set only while it is still 0, so the first
            ' row with a positive value wins.
            sqlstr = ("select purchaserate,mrp,salerate,traderate,instrate,netrate from  stock where pno1 = " & prodcode.ToString & " order by pno2 desc")
            cmd = New OleDb.OleDbCommand(sqlstr, pms.G_OleCon)
            reader = cmd.ExecuteReader
            While reader.Read()
                mysearch = 1
                ' Rows with a zero MRP are skipped, which also avoids dividing by zero.
                If reader("mrp") > 0 Then
                    If reader("purchaserate") > 0 And purrate = 0 Then
                        ' The stored rate is scaled by new MRP over old MRP. Example: purchaserate
                        ' 80 at stored MRP 100, with 120 entered, gives 80 × 120 / 100 = 96.
                        purrate = ((reader("purchaserate") * mrp) / reader("mrp"))
                    End If
                    If reader("traderate") > 0 And irate = 0 Then
                        irate = ((reader("traderate") * mrp) / reader("mrp"))
                    End If
                    If reader("salerate") > 0 And salerate = 0 Then
                        salerate = ((reader("salerate") * mrp) / reader("mrp"))
                    End If
                    If reader("instrate") > 0 And wrate = 0 Then
                        wrate = ((reader("instrate") * mrp) / reader("mrp"))
                    End If
                    If reader("netrate") > 0 And nrate = 0 Then
                        nrate = ((reader("netrate") * mrp) / reader("mrp"))
                    End If
                End If
            End While
            ' Moves Mytable8 to the product's row, which supplies the fallbacks when no scaled
            ' rate was found.
            pms.Mytable8.Seek("=", prodcode)
            If purrate > 0 Then
                ' Text and Tag both hold the same rounded purchase rate.
                frmdbt.Text10.Text = DecimalUpto24Num(purrate)
                frmdbt.Text10.Tag = DecimalUpto24Num(purrate)
            Else
                frmdbt.Text10.Text = DecimalUpto24Num(pms.Mytable8.Fields("purchaserate").Value)
                frmdbt.Text10.Tag = DecimalUpto24Num(pms.Mytable8.Fields("purchaserate").Value)
            End If
            If salerate > 0 Then
                frmdbt.txtSalerate.Text = DecimalUpto24Num(salerate)
            Else
                frmdbt.txtSalerate.Text = DecimalUpto24Num(pms.Mytable8.Fields("salerate").Value)
            End If
            If nrate > 0 Then
                frmdbt.txtNetrate.text = DecimalUpto24Num(nrate)
            Else
                ' With no scaled net rate, the purchase rate just written to Text10 is used
                ' instead.
                frmdbt.txtNetrate.text = frmdbt.Text10.Text


            End If
            ' Closes the reader before the next pass creates a new command on the same connection.
            reader.Close()
            cmd.Dispose()
        Next
        foundmrp = Nothing
        prodcode = Nothing
        salerate = Nothing
        xrate = Nothing
        mrp = Nothing
        reader = Nothing
        cmd = Nothing
        sqlstr = Nothing
    End Sub
End Module
