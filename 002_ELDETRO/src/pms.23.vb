' Computes item-level tax breakdowns from tax plan rows, opens the two shared OleDb connections,
' and reserves invoice numbers per bill series. The tax routine reads taxplan and taxplanstructure
' through the DAO Db. It returns a delimited string built row by row, with later rows able to
' compound on tax from earlier rows. Number reservation depends on LoadMainjk having opened
' G_OleCon, which holds the XXX lock table, and G_OleCon2, which holds invnolist.
' JK_NewMultiSeriesNo first prunes old invnolist entries and then asks JK_MissingStrSnoOnly for a
' candidate. The two existence checks below test a candidate against XXX and invnolist.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Math
Imports Microsoft.Office.Interop.Access

Partial Module pms

    ''' <summary>
    ''' Returns one entry per plan row with a nonzero percent, formatted
    ''' "account;percent;base;tax;structure name;GST type" and joined with "|PMS|". It returns ""
    ''' when acname is positive but no row posts to that account. It leaves the result unset when
    ''' the plan has no rows.
    ''' </summary>
    Public Function TaxCal_DetailsWithTaxPlanStructure(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional ByVal KotAmt As Double = 0)
        ' Any runtime error jumps to e1, which resumes at the statement after the failing one, so
        ' a bad field or lookup does not stop the loop and the affected variable keeps its
        ' previous value.
        On Error GoTo e1
        Dim Val1, Val2, Val3 As Double
        Dim ss As String = String.Empty
        Dim TempS, strTemp As String
        strTemp = ""
        Dim Val4 As Double
        Dim Val5, TDis As Double
        Dim AfterBefore As Double
        Dim TaxTotal, SurTotal, AcTax As Double
        Dim FirstTax As Double = 0
        AcTax = 0
        TaxTotal = 0
        Val3 = 0
        ' Single quotes are doubled so a plan name containing an apostrophe still forms a valid
        ' literal. Rows come back in orderby order, which matters because later rows can compute
        ' on tax totals built up by earlier rows.
        ss = "select taxplan.* from taxplan where (taxname ='" & Replace(TaxPlan1.Trim, "'", "''") & "') order by orderby"
        Dim R As Dao.Recordset
        R = Db.OpenRecordset(ss, Dao.RecordsetTypeEnum.dbOpenDynaset)

        If R.RecordCount <= 0 Then
            Exit Function
        End If
        ' With an account given, at least one plan row must post to it, otherwise the caller gets
        ' an empty string and no tax is computed.
        If acname > 0 Then
            Dim tcount As Integer
            tcount = 0
            If R.RecordCount > 0 Then
                R.MoveFirst()
                While R.EOF = False
                    If R.Fields("account").Value = acname Then
                        tcount = tcount + 1
                    End If

                    R.MoveNext()
                End While
            End If

            If tcount = 0 Then
                TaxCal_DetailsWithTaxPlanStructure = ""
                Exit Function
            End If
        End If
        ' Actualrate replaces Rate1 only when some plan row has schemewisetaxplan above zero; the
        ' scan stops at the first such row.
        If Actualrate > 0 Then
            R.MoveFirst()
            Dim tcount As Boolean = False
            While R.EOF = False

                If R.Fields("schemewisetaxplan").Value > 0 Then
                    tcount = True
                    Exit While
                End If
                R.MoveNext()
            End While
            If tcount = True Then
                Rate1 = Actualrate
            End If
        End If

        ' Rewinds after the scans above so the main loop visits every row from the first.
        If R.RecordCount > 0 Then
            R.MoveFirst()
        End If
        Dim TaxSur As Double
        Dim TempPer As Double
        Dim ChargeType As Boolean
        Dim StructureName As String = String.Empty
        Dim StructureType As String = String.Empty
        ' Across iterations, Val2 accumulates non-deducted tax, TaxTotal holds the running tax,
        ' Val3 tracks TaxTotal as of the last row whose calculateon is not 3, and FirstTax holds
        ' the first nonzero TaxTotal.
        While R.EOF = False
            ' Null columns fall back to 0 or False so a partly filled plan row still computes.
            If Not IsDBNull(R.Fields("taxsur").Value) Then
                TaxSur = R.Fields("taxsur").Value
            Else
                TaxSur = 0
            End If

            If Not IsDBNull(R.Fields("afterbefore").Value) Then
                AfterBefore = R.Fields("afterbefore").Value
            Else
                AfterBefore = 0
            End If
            If Not IsDBNull(R.Fields("taxonrate").Value) Then
                Val1 = R.Fields("taxonrate").Value
            Else
                Val1 = 0
            End If
            If Not IsDBNull(R.Fields("taxonfree").Value) Then
                ChargeType = R.Fields("taxonfree").Value
            Else
                ChargeType = False
            End If
            If Not IsDBNull(R.Fields("calculateon").Value) Then
                TempPer = R.Fields("calculateon").Value
            Else
                TempPer = 0
            End If
            Dim tlessper As Double
            If Not IsDBNull(R.Fields("LessPerOnAmt").Value) Then
                tlessper = R.Fields("LessPerOnAmt").Value
            Else
                tlessper = 0
            End If

            ' taxonrate picks the base. Value 1 uses rate times quantity and allows a discount.
            ' Value 2 uses MRP times quantity with no discount. Value 3 backs this row's percent
            ' out of MRP, so MRP 118 at 18 percent gives 100 per unit. When taxonfree is True,
            ' free quantity is included.
            If Val1 = 1 Then
                If ChargeType = False Then
                    Val5 = Rate1 * Qty1
                    Val4 = Rate1 * Qty1
                Else
                    Val5 = Rate1 * (Qty1 + Free1)
                    Val4 = Rate1 * (Qty1 + Free1)
                End If
                ' A positive ddd is an absolute discount that overrides Dis1. Otherwise the
                ' discount is Dis1 percent of the gross, rounded to two decimals through Format,
                ' so gross 200 at 10 gives 20.00. RsDis is then added on top.
                If ddd > 0 Then
                    TDis = ddd
                Else
                    TDis = Format(((Val4 * Dis1) / 100), "#########0.00")
                End If
                If RsDis > 0 Then
                    TDis = TDis + RsDis
                End If
            ElseIf Val1 = 2 Then
                If ChargeType = False Then
                    Val5 = Mrp1 * Qty1
                Else
                    Val5 = Mrp1 * (Qty1 + Free1)
                End If
                TDis = 0
            ElseIf Val1 = 3 Then
                If ChargeType = False Then
                    Val5 = (100 / (100 + Val(R.Fields("percent").Value))) * Mrp1 * Qty1
                Else
                    Val5 = (100 / (100 + Val(R.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                End If
                TDis = 0
            End If
            ' calculateon 2 keeps the base unchanged. calculateon 3 adds Val3 when taxsur is 1 and
            ' replaces the base with Val3 when taxsur is 2. Any other value adds TaxTotal, so the
            ' row is taxed on the amount plus earlier rows' tax.
            If TempPer = 2 Then
                Val5 = Val5
            ElseIf ((TempPer = 3) And (TaxSur = 1)) Then
                Val5 = Val5 + Val3
            ElseIf ((TempPer = 3) And (TaxSur = 2)) Then
                Val5 = Val3
            Else
                Val5 = Val5 + TaxTotal
            End If
            ' LessPerOnAmt cuts the base by a percentage, so 200 with 10 becomes 180.
            If tlessper <> 0 Then
                Val5 = Val5 - ((Val5 * tlessper) / 100)
            End If

            ' The per-unit Addl amount applies only to rate-based rows and is scaled by Qty1
            ' alone, not free quantity.
            If Val1 = 1 Then
                If Addl <> 0 Then
                    Val5 = Val5 + (Addl * Qty1)
                End If
            End If

            ' less comes from module state rather than a parameter; it shrinks the discount by
            ' that percentage before tax is applied.
            If less > 0 Then
                TDis = TDis - ((TDis * less) / 100)
            End If
            Dim Val6 As Double
            Val6 = 0
            Dim TaxVal As Double
            TaxVal = 0
            Dim Val7 As Double
            Dim Res As Double
            ' When the showkot parameter is 2, KotAmt is added to the amount taxed, but Val5,
            ' which is reported in the entry, excludes it.
            If KbModCommonForAll.GetParameterDataTable("showkot", False, 0) = 2 Then
                Res = Val5 + KotAmt
                Val7 = Res
            Else
                Res = Val5
                Val7 = Res
            End If

            ' Rows with a zero percent produce neither tax nor an entry in the result.
            If Val(R.Fields("percent").Value) <> 0 Then
                ' taxsur 2 taxes an earlier tax instead of the amount. It uses FirstTax when
                ' calculateon is 2, Val3 when calculateon is 3, and Val2 otherwise.
                If R.Fields("taxsur").Value = 2 Then
                    If TempPer = 2 Then
                        Val7 = FirstTax
                    ElseIf TempPer = 3 Then
                        Val7 = Val3
                    Else
                        Val7 = Val2
                    End If
                End If
                ' afterbefore 1 taxes the amount after discount. Example with less at 0: Val7 200,
                ' TDis 20 and 5 percent give 9. A following row with calculateon 1, taxsur 1 and 2
                ' percent has base 209 and tax (209-20)×2/100 = 3.78.
                If R.Fields("afterbefore").Value = 1 Then
                    ' taxsur 3 rows are deductions: their amount goes into SurTotal and is
                    ' subtracted from Res, and TaxVal stays 0, so their entry reports zero tax.
                    If R.Fields("taxsur").Value = 3 Then
                        Val6 = Val2 - Val6 + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        SurTotal = SurTotal + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        Res = Res - (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                    Else
                        Val2 = Val2 - Val6 + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        TaxTotal = TaxTotal + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        TaxVal = (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        Res = Res + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                    End If
                Else
                    ' Without afterbefore 1, ordinary rows tax the undiscounted amount, while
                    ' taxsur 3 deductions below are still figured on the discounted amount.
                    If R.Fields("taxsur").Value = 3 Then
                        Val6 = Val2 - Val6 + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        SurTotal = SurTotal + (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                        Res = Res - (((Val7 - TDis) * R.Fields("percent").Value) / 100)
                    Else
                        Val2 = Val2 - Val6 + (((Val7) * R.Fields("percent").Value) / 100)
                        TaxTotal = TaxTotal + (((Val7) * R.Fields("percent").Value) / 100)
                        TaxVal = (((Val7) * R.Fields("percent").Value) / 100)
                        Res = Res + (((Val7) * R.Fields("percent").Value) / 100)
                    End If
                End If
                ' FirstTax latches TaxTotal from the first row that makes it nonzero, and later
                ' taxsur 2 rows with calculateon 2 tax that figure.
                If FirstTax = 0 Then
                    FirstTax = TaxTotal
                End If
                ' Because Val3 is not updated on calculateon 3 rows, those rows build on the total
                ' from the rows before them that are not calculateon 3.
                If TempPer <> 3 Then
                    Val3 = TaxTotal
                End If
                If R.Fields("taxsur").Value = 1 Then
                    Val7 = Res
                ElseIf R.Fields("taxsur").Value = 3 Then
                    Val7 = Res
                End If
                ' AcTax collects only the tax of rows that post to the account passed as acname.
                If R.Fields("account").Value = acname Then
                    AcTax += TaxVal
                End If
                ' The structure name and GST type come from the first taxplanstructure row for
                ' this plan row's account.
                Dim stcount As Integer = 0
                StructureName = ""
                TempS = "Select StructureName, GSTTYPE from taxplanstructure where accountno=" & R.Fields("account").Value
                Dim R5 As Dao.Recordset
                R5 = Db.OpenRecordset(TempS, Dao.RecordsetTypeEnum.dbOpenDynaset)
                stcount = R5.RecordCount
                If stcount > 0 Then
                    If IsDBNull(R5.Fields("structureName").Value) = False Then
                        StructureName = R5.Fields("structureName").Value
                    Else
                        StructureName = ""
                    End If
                    If IsDBNull(R5.Fields("gsttype").Value) = False Then
                        StructureType = R5.Fields("gsttype").Value
                    Else
                        StructureType = ""
                    End If
                End If
                If R5 IsNot Nothing Then R5.Close()

                ' Each entry reports Val5, the base before KotAmt, together with this row's own
                ' tax, not the running total.
                If strTemp = "" Then
                    strTemp = R.Fields("account").Value & ";" & R.Fields("percent").Value & ";" & Val5 & ";" & TaxVal & ";" & StructureName & ";" & StructureType
                Else
                    strTemp = strTemp & "|PMS|" & R.Fields("account").Value & ";" & R.Fields("percent").Value & ";" & Val5 & ";" & TaxVal & ";" & StructureName & ";" & StructureType
                End If
            End If
            R.MoveNext()
        End While
        TaxCal_DetailsWithTaxPlanStructure = strTemp
        Exit Function
e1:
        Resume Next
    End Function


    ''' <summary>
    ''' Opens G_OleCon from ADOStrcnn and G_OleCon2 from ADOStrcnn3 when each is absent or its State
    ''' is not 1 (Open). A missing connection string leaves that connection as it was. On Error
    ''' Resume Next means a failed Open raises nothing to the caller.
    ''' </summary>
    Public Sub LoadMainjk()
        On Error Resume Next

        'for account
        If G_OleCon IsNot Nothing Then
            If G_OleCon.State <> 1 Then
                If Not ADOStrcnn Is Nothing Then
                    G_OleCon = New OleDb.OleDbConnection(ADOStrcnn)
                    G_OleCon.Open()
                End If
            End If
        Else
            If Not ADOStrcnn Is Nothing Then
                G_OleCon = New OleDb.OleDbConnection(ADOStrcnn)
                G_OleCon.Open()
            End If
        End If
        'for invoice
        If G_OleCon2 IsNot Nothing Then
            If G_OleCon2.State <> 1 Then
                If ADOStrcnn3 IsNot Nothing Then
                    G_OleCon2 = New OleDb.OleDbConnection(ADOStrcnn3)
                    G_OleCon2.Open()
                End If
            End If
        Else
            If ADOStrcnn3 IsNot Nothing Then
                G_OleCon2 = New OleDb.OleDbConnection(ADOStrcnn3)
                G_OleCon2.Open()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns a free invoice number for the series on the given date. It first deletes invnolist
    ''' entries left from earlier dates, then keeps asking JK_MissingStrSnoOnly until it gets a
    ''' candidate.
    ''' </summary>
    Public Function JK_NewMultiSeriesNo(ByVal BillSeries As String, ByVal P_Date As String, ByVal OldInvNo As String, Optional ByVal asNoOfRecord As Integer = 0, Optional ByVal jkWindowID As String = "")

        Dim JK_BillSeries As String
        Dim JK_W_No As String = String.Empty
        Dim c As Integer
        ' P_Cmp takes the machine name, which is stored as CL in the lock row written below.
        P_Cmp = My.Computer.Name


        BillSeries = LTrim(RTrim(BillSeries))
        JK_BillSeries = LTrim(RTrim(BillSeries)) & "%"
        c = Len(Trim(BillSeries))
        c = c + 1

        Dim SmallCmd As OleDb.OleDbCommand = Nothing
        Dim SmallCmd2 As OleDb.OleDbCommand = Nothing
        Dim SmallRdr As OleDb.OleDbDataReader
        Dim SmallRdr2 As OleDb.OleDbDataReader = Nothing
        Dim Tran As OleDb.OleDbTransaction = Nothing
        Dim SaleTable As String
        Dim PrimaryTable As String
        Dim sb As String = String.Empty
        Dim lastbillsno As Long = Nothing
        SaleTable = "sale" + JK_W_No
        PrimaryTable = "sale"

        Dim t As Integer = 0


        Dim jkDateFieldOrderBy As String
        jkDateFieldOrderBy = "invdate"
        Dim jkCurDateWise As Date
        Dim jkNewMulSeriesNoDateWise As Date
        Dim mydate() As String
        ' P_Date must split into three "/" parts. They are rejoined and converted implicitly to a
        ' Date, so the part order must suit the current culture.
        mydate = Split(P_Date, "/")
        jkCurDateWise = mydate(0) & "/" & mydate(1) & "/" & mydate(2)
        Dim CurRecCount As Integer = asNoOfRecord
        jkNewMulSeriesNoDateWise = jkCurDateWise

        If LTrim(RTrim(jkDateFieldOrderBy)) <> "" Then
            If IsDate(jkCurDateWise) = True Then


                Try
                    If BillSeries <> "" Then
                        ' Finds the latest dated invnolist entry for the series, matching
                        ' case-insensitively through UCase, and takes the highest csno on that
                        ' date. val(csno) sorts numerically, so "10" ranks above "9".
                        sb = "select top 1 csno,invdate from invnolist where invdate is not null and UCase(SeriesName)=? order by invdate desc, val(csno) desc"
                    Else
                        sb = "select top 1 csno,invdate from invnolist where invdate is not null order by invdate desc, val(csno) desc"
                    End If

                    SmallCmd = New OleDb.OleDbCommand(sb, G_OleCon2)
                    If BillSeries <> "" Then
                        SmallCmd.Parameters.AddWithValue("@SeriesName", UCase(BillSeries))
                    End If

                    SmallRdr = SmallCmd.ExecuteReader
                    If SmallRdr.HasRows = True Then
                        SmallRdr.Read()
                        ' The stored csno and date are taken only when the date column holds a
                        ' valid date. A query failure falls back to the requested date.
                        If Not IsDBNull(SmallRdr(1)) Then
                            If IsDate(SmallRdr(1)) = True Then
                                lastbillsno = SmallRdr(0)
                                jkNewMulSeriesNoDateWise = (SmallRdr(1))
                            End If
                        End If
                    End If
                    SmallRdr.Close()
                    SmallCmd.Dispose()
                Catch ex As Exception
                    jkNewMulSeriesNoDateWise = jkCurDateWise
                End Try

                ' When the latest listed date is earlier than the requested date, entries up to
                ' that csno for the series are deleted inside a transaction. Errors here are
                ' swallowed and the function carries on.
                If jkNewMulSeriesNoDateWise < jkCurDateWise Then
                    Try
                        If BillSeries <> "" Then
                            sb = "delete * from invnolist where val(csno) <=" & Val(lastbillsno) & " and  UCase(SeriesName)=?"
                        Else
                            sb = "delete * from invnolist where val(csno) <=" & Val(lastbillsno) & ""
                        End If
                        Tran = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                        SmallCmd = New OleDb.OleDbCommand(sb, G_OleCon2)
                        If BillSeries <> "" Then
                            SmallCmd.Parameters.AddWithValue("@SeriesName", UCase(BillSeries))
                        End If
                        SmallCmd.Transaction = Tran
                        SmallCmd.ExecuteNonQuery()
                        Tran.Commit()
                        SmallCmd.Dispose()
                    Catch ex As Exception
                    End Try
                End If

                If IsDate(jkNewMulSeriesNoDateWise) = True Then
                    If jkNewMulSeriesNoDateWise > jkCurDateWise Then
                        jkCurDateWise = jkNewMulSeriesNoDateWise
                    End If
                End If

            End If
        End If
' Retry point. Any non-empty number from JK_MissingStrSnoOnly is returned at once. An empty answer
' repeats the call with no limit on attempts.
getmissingnumberstr:
        If LTrim(RTrim(JK_W_No)) = "" Then
            JK_W_No = JK_MissingStrSnoOnly(jkNewMulSeriesNoDateWise, "invdate", BillSeries, "invno", "sale", "", jkWindowID, SaleTable)
            If JK_W_No.Trim <> "" Then
                Return JK_W_No
            Else
                JK_W_No = ""
                GoTo getmissingnumberstr
            End If
        End If

        ' An XXX row keyed "sale" plus the number serves as a lock. If that row already exists,
        ' the candidate is dropped and the function tries again.
        Try
            SaleTable = "sale" + JK_W_No
            SmallCmd2 = New OleDb.OleDbCommand("Select * from XXX Where UCase(Sno) = ?", G_OleCon)
            SmallCmd2.Parameters.AddWithValue("@Sno", UCase(SaleTable))

            SmallRdr2 = SmallCmd2.ExecuteReader


            If SmallRdr2.HasRows = False Then

                Dim smallsql As String
                SmallRdr2.Close()
                SmallCmd2.Dispose()
                ' Date and time are embedded as # literals in dd/MM/yyyy form. OleDb binds ?
                ' markers by position, not by name, so the parameters below must stay in the order
                ' Sno, No, Name, CL, loggedinuser, windowid.
                smallsql = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid],[exeprocid]) " & _
                           "values(?,?,?,?,#" & Format(Date.Now, "dd/MM/yyyy") & "#,#" & Format(Date.Now, "hh:mm:ss tt") & "#,?,#" & Format(Now(), "dd/MM/yyyy hh:mm:ss tt") & "#,?," & pmsApplicationId & ")"
                SmallCmd2 = New Data.OleDb.OleDbCommand(smallsql, G_OleCon)
                SmallCmd2.Parameters.AddWithValue("@Sno", If(SaleTable, ""))
                SmallCmd2.Parameters.AddWithValue("@No", If(JK_W_No, ""))
                SmallCmd2.Parameters.AddWithValue("@Name", If(PrimaryTable, ""))
                SmallCmd2.Parameters.AddWithValue("@CL", If(P_Cmp, ""))
                SmallCmd2.Parameters.AddWithValue("@loggedinuser", If(LoginOperator, ""))
                SmallCmd2.Parameters.AddWithValue("@windowid", If(jkWindowID, ""))


                ' The update claims the invnolist row only while usingstatus is still 0, setting
                ' it to 2 and recording the window id. Its parameters bind in the order windowid,
                ' invno, SeriesName.
                If BillSeries <> "" Then
                    sb = "update invnolist set usingstatus=2 , [windowid]=? where invno=? and usingstatus=0 and UCase(SeriesName)=?"
                Else
                    sb = "update invnolist set usingstatus=2 , [windowid]=? where invno=? and usingstatus=0"
                End If
                ' Reservation needs the lock row to be absent on each of three XXX checks and the
                ' number not to be marked 1 or 2 in invnolist. Any hit clears the number and
                ' returns to the retry point.
                If SK_StrSnoExistDAO(SaleTable, "sno", "XXX") = False Then

                    If SK_StrSnoExistDAO(SaleTable, "sno", "XXX") = False Then
                        If SK_StrSnoExistDAO(SaleTable, "sno", "XXX") = False Then
                            If Not SK_StrSnoExist(JK_W_No) Then

                                ' The lock row is committed on G_OleCon before the invnolist
                                ' update begins in a separate transaction on G_OleCon2.
                                Tran = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                                SmallCmd2.Transaction = Tran

                                SmallCmd2.ExecuteNonQuery()
                                Tran.Commit()
                                SmallCmd2.Dispose()

                                Tran = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                                SmallCmd2 = New OleDb.OleDbCommand(sb, G_OleCon2)
                                SmallCmd2.Parameters.AddWithValue("@windowid", If(jkWindowID, ""))
                                SmallCmd2.Parameters.AddWithValue("@invno", If(JK_W_No, ""))
                                If BillSeries <> "" Then
                                    SmallCmd2.Parameters.AddWithValue("@SeriesName", UCase(BillSeries))
                                End If
                                SmallCmd2.Transaction = Tran
                                SmallCmd2.ExecuteNonQuery()
                                Tran.Commit()
                                SmallCmd2.Dispose()

                                JK_NewMultiSeriesNo = LTrim(RTrim(JK_W_No))
                                Return JK_NewMultiSeriesNo
                            Else
                                JK_W_No = ""
                                GoTo getmissingnumberstr
                            End If
                        Else
                            JK_W_No = ""
                            GoTo getmissingnumberstr
                        End If
                    Else
                        JK_W_No = ""
                        GoTo getmissingnumberstr
                    End If


                Else

                    JK_W_No = ""
                    GoTo getmissingnumberstr
                End If
            End If
            ' Reached when XXX already held the lock row; the reader is closed and a new candidate
            ' is requested.
            JK_W_No = ""
            If SmallRdr2.IsClosed = False Then
                SmallRdr2.Close()
            End If
        Catch ex As Exception
            Tran.Commit()
            SmallCmd2.Dispose()
            JK_W_No = ""
        End Try
        GoTo getmissingnumberstr


    End Function
    ''' <summary>
    ''' Returns True when Tbl has a row whose Fd, uppercased, equals P_No uppercased. Table and
    ''' column names are concatenated into the SQL and only the value is parameterized. It runs on
    ''' G_OleCon, not the DAO Db.
    ''' </summary>
    Function SK_StrSnoExistDAO(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String) As Boolean
        On Error Resume Next
        Dim Cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()

        Dim Rdr As OleDb.OleDbDataReader
        Cmd = New OleDb.OleDbCommand("Select *  from " & Tbl & " Where UCase(" & Fd & ") = ?", G_OleCon)
        Cmd.Parameters.AddWithValue("@P_No", P_No.ToUpper)
        Rdr = Cmd.ExecuteReader
        If Rdr.HasRows = True Then
            SK_StrSnoExistDAO = True
        Else
            SK_StrSnoExistDAO = False
        End If
        Rdr.Close()
        Cmd.Dispose()
        Cmd = Nothing
        Rdr = Nothing
        Exit Function
    End Function
    ''' <summary>
    ''' Returns True when invnolist on G_OleCon2 holds exactly this invno with usingstatus 1 or 2. A
    ''' Nothing number is sent as "".
    ''' </summary>
    Private Function SK_StrSnoExist(ByVal P_No As String) As Boolean
        On Error Resume Next
        Dim Cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()

        Dim Rdr As OleDb.OleDbDataReader
        Cmd = New OleDb.OleDbCommand("Select * From invnolist Where invno = ? and  usingstatus in(1,2)", G_OleCon2)
        Cmd.Parameters.AddWithValue("@invno", If(P_No, ""))
        Rdr = Cmd.ExecuteReader
        If Rdr.HasRows = True Then
            SK_StrSnoExist = True
        Else
            SK_StrSnoExist = False
        End If
        Rdr.Close()
        Cmd.Dispose()
        Exit Function
    End Function

End Module
