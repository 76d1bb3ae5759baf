' Maintenance and calculation helpers that run SQL through the shared ADO connection G_Con, a
' caller-supplied ADO connection, and the DAO handle Db, and read or fill controls on
' SK_FrmReplaceInOut. The party routine builds yes/no flags through the scratch table temp, one
' pass at a time, and records a parameter2 row so later calls skip it. The startup check keeps
' Parameter.BillSeriesSize one above the BillSeries size, warns about missing default parties, and
' sets the shared MsrExists value for other code. The rest are standalone: per-workstation
' cleanup, form totals, month-end dates, free-space text and character replacement in columns.
' Each routine runs under On Error Resume Next, so a failing statement is skipped and the next
' line still runs.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports zxing


Imports PmsEngToHinConverterNet4v2
Imports PmsPartyModificationNet4v2
Imports PmsSmEssNet4v2
Imports PmsEssacNet4v2
Imports PmsGstValidationDll
Imports PmsUserRightsNet4v2
Partial Module PmsUtl

#Region "JK Module"


    ''' <summary>
    ''' Sets five yes/no columns on party (prodrateyesno, groupProdTaxYesNo, compNameYesNo,
    ''' extraAdjYesNo, oprCreditLimitYesNo) according to whether the party has any rows in the
    ''' matching detail table. Each pass empties temp, fills it with one row per party code and a
    ''' count-based flag, then joins temp back onto party. The work is done once per database,
    ''' guarded by the parameter2 marker.
    ''' </summary>
    Public Sub UpdateAccountExtraInformation(Optional ByVal pmsShowProgress As Boolean = False)
        On Error Resume Next

        ' Looks up the marker row written at the end of this routine; a fieldvalue1 of 1 means the
        ' flags were already built, so the routine returns.
        Dim rowRecs() = GetParameter2DataTable("fieldname1='UpdateAccountExtraInformation'", False, 0, False)

        Dim pmsSqlCmdTxt As String = String.Empty
        If rowRecs.Length > 0 Then
            If rowRecs(0)("fieldvalue1") = 1 Then
                Exit Sub
            End If
        End If

        If pmsShowProgress = True Then
            JK_ShowProgressbar("Party Verificatin For Extra Settings", "Party Verification", Nothing, 0, 0, "It may take some times.", False)
        End If

        If pmsShowProgress = True Then
            JK_ReSetProgressbar("Party Verificatin For Extra Settings", "Working On Party Product Rate Setting...", 0, 0, "", -1)
        End If
        ' temp is shared scratch space for every pass, so it is emptied first; leftover rows from
        ' a previous pass would otherwise join to party and set the wrong flag.
        pmsSqlCmdTxt = "Delete * from temp"
        G_Con.Execute(pmsSqlCmdTxt)

        ' The left join keeps parties that have no detail rows, and count over the right-side
        ' pcode ignores the nulls. Example: party 12 with three partydetailrate rows stores True,
        ' and party 13 with none counts 0 and stores False.
        pmsSqlCmdTxt = "insert into temp (dlong,dinteger) select party.pcode, iif(count(partydetailrate.pcode)>0,true,false) as stt " & _
" from party left join partydetailrate on " & _
" party.pcode=partydetailrate.pcode " & _
" group by party.pcode"
        G_Con.Execute(pmsSqlCmdTxt)
        ' The inner join reaches every party, because the insert above took each party code once
        ' through group by.
        pmsSqlCmdTxt = "update party " & _
" inner join  [temp] on party.pcode=[temp].dlong set party.prodrateyesno=iif([temp].dinteger=0,false,true)"
        G_Con.Execute(pmsSqlCmdTxt)

        If pmsShowProgress = True Then
            JK_ReSetProgressbar("Party Verificatin For Extra Settings", "Working On Product/Group Tax Plan...", 0, 0, "", -1)
        End If
        pmsSqlCmdTxt = "Delete * from temp"
        G_Con.Execute(pmsSqlCmdTxt)
        ' Same pattern as the rate pass, driven by partydetailtax.
        pmsSqlCmdTxt = "insert into temp (dlong,dinteger) select party.pcode, iif(count(partydetailtax.pcode)>0,true,false) as stt " & _
" from party left join partydetailtax on " & _
" party.pcode=partydetailtax.pcode " & _
" group by party.pcode"
        G_Con.Execute(pmsSqlCmdTxt)
        pmsSqlCmdTxt = "update party " & _
" inner join  [temp] on party.pcode=[temp].dlong set party.groupProdTaxYesNo=iif([temp].dinteger=0,false,true)"
        G_Con.Execute(pmsSqlCmdTxt)

        If pmsShowProgress = True Then
            JK_ReSetProgressbar("Party Verificatin For Extra Settings", "Working On Company For Product...", 0, 0, "", -1)
        End If
        pmsSqlCmdTxt = "Delete * from temp"
        G_Con.Execute(pmsSqlCmdTxt)


        ' Same pattern, driven by PartyDetailCompanyforProd.
        pmsSqlCmdTxt = "insert into temp (dlong, dinteger) Select party.pcode, iif(count(PartyDetailCompanyforProd.pcode)>0,True,False) As stt  " & _
"from party left join PartyDetailCompanyforProd On " & _
" party.pcode= PartyDetailCompanyforProd.pcode " & _
" group by party.pcode"
        G_Con.Execute(pmsSqlCmdTxt)

        pmsSqlCmdTxt = "update party " & _
" inner join  [temp] On party.pcode=[temp].dlong Set party.compNameYesNo=iif([temp].dinteger=0,False,True)"
        G_Con.Execute(pmsSqlCmdTxt)

        If pmsShowProgress = True Then
            JK_ReSetProgressbar("Party Verificatin For Extra Settings", "Working On Account Wise Discount%/Disc Amount...", 0, 0, "", -1)
        End If
        pmsSqlCmdTxt = "Delete * from temp"
        G_Con.Execute(pmsSqlCmdTxt)
        ' Same pattern, driven by partydetailExtraAdj.
        pmsSqlCmdTxt = "insert into temp (dlong,dinteger) Select party.pcode, iif(count(partydetailExtraAdj.pcode)>0,True,False) As stt  " & _
"from party left join partydetailExtraAdj On " & _
" party.pcode=partydetailExtraAdj.pcode " & _
" group by party.pcode"
        G_Con.Execute(pmsSqlCmdTxt)

        pmsSqlCmdTxt = "update party " & _
" inner join  [temp] On party.pcode=[temp].dlong Set party.extraAdjYesNo=iif([temp].dinteger=0,False,True)"
        G_Con.Execute(pmsSqlCmdTxt)

        If pmsShowProgress = True Then
            JK_ReSetProgressbar("Party Verificatin For Extra Settings", "Working On Operator Credit Limit...", 0, 0, "", -1)
        End If
        pmsSqlCmdTxt = "Delete * from temp"
        G_Con.Execute(pmsSqlCmdTxt)

        ' Same pattern, driven by OperatorWiseCreditLimit.
        pmsSqlCmdTxt = "insert into temp (dlong,dinteger) Select party.pcode, iif(count(OperatorWiseCreditLimit.pcode)>0,True,False) As stt  " & _
"from party left join OperatorWiseCreditLimit On " & _
" party.pcode=OperatorWiseCreditLimit.pcode " & _
" group by party.pcode"
        G_Con.Execute(pmsSqlCmdTxt)
        pmsSqlCmdTxt = "update party " & _
" inner join  [temp] On party.pcode=[temp].dlong Set party.oprCreditLimitYesNo=iif([temp].dinteger=0,False,True)"
        G_Con.Execute(pmsSqlCmdTxt)

        ' Writes the marker tested at the top, which makes later calls exit early; under resumed
        ' errors it is inserted even when an earlier statement failed.
        pmsSqlCmdTxt = "insert into parameter2(fieldname1,fieldvalue1)values('UpdateAccountExtraInformation',1)"
        G_Con.Execute(pmsSqlCmdTxt)
        If pmsShowProgress = True Then
            JK_CloseProgressbar()
        End If

    End Sub
    ''' <summary>
    ''' Deletes rows from table XXX on the given connection. With P_Type 0 only rows whose trimmed
    ''' CL equals this computer's name are removed, so other workstations keep their rows; any other
    ''' P_Type empties the table.
    ''' </summary>
    Public Function Sk_RefreshXXX(ByRef P_Cnn As ADODB.Connection, Optional ByRef P_Type As Integer = 0)
        On Error Resume Next
        Dim M_Cl As String = String.Empty
        Dim MStr As String = String.Empty
        Dim M_SqlCmd As String = String.Empty
        Dim Rs As New ADODB.Recordset
        Dim com As IWshRuntimeLibrary.WshNetwork
        com = New IWshRuntimeLibrary.WshNetwork
        ' The workstation name from WshNetwork is the key that the CL column is matched against;
        ' single quotes are doubled before it goes into the SQL text.
        M_Cl = com.ComputerName()
        If P_Type = 0 Then
            MStr = "Delete * From XXX Where Ltrim(rtrim(CL)) = '" & Replace(M_Cl, "'", "''") & "'"
            Rs.Open(MStr, P_Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Else
            M_SqlCmd = "Delete * From XXX "
            Rs.Open(M_SqlCmd, P_Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        End If
        M_Cl = Nothing
        MStr = Nothing
        M_SqlCmd = Nothing
        Rs = Nothing
    End Function

    ''' <summary>
    ''' Startup consistency pass. It syncs the bill-series size into Parameter, warns when default
    ''' parties are absent, clears operatorgroupright once it grows past a fixed row count, and
    ''' loads the msr row count into MsrExists.
    ''' </summary>
    Function PmsStartupCheck()
        On Error Resume Next
        Dim M_MySql As String = String.Empty
        Dim M_MyRs As Integer
        Dim M_UsrRs As Integer
        Dim M_StSql As String = String.Empty
        Dim M_MySql99 As String = String.Empty
        Dim M_StSql99 As String = String.Empty
        Dim M_UpSql As String = String.Empty
        Dim M_SySql As String = String.Empty
        Dim com As IWshRuntimeLibrary.WshNetwork
        Dim RsMy As ADODB.Recordset
        Dim M_BilSer As Integer
        Dim M_MainBilSer As Integer
        Dim M_MstRs As Microsoft.Office.Interop.Access.Dao.Recordset

        com = New IWshRuntimeLibrary.WshNetwork
        RsMy = New ADODB.Recordset
        M_StSql = com.ComputerName()

        M_MainBilSer = 1
        M_BilSer = 0

        ' Only the first row returned is read, so if BillSeries holds several distinct sizes, one
        ' of them decides the value. Example: a size of 6 leads to 7 being stored in Parameter.
        M_StSql99 = "Select distinct SeriesSize from BillSeries"
        RsMy.Open(M_StSql99, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        M_MyRs = RsMy.RecordCount
        If M_MyRs > 0 Then
            If Not IsDBNull(RsMy.Fields("seriessize").Value) Then
                M_BilSer = RsMy.Fields("seriessize").Value
            Else
                M_BilSer = CInt("")
            End If
        End If
        If Not RsMy Is Nothing Then
            RsMy.Close()
        End If
        ' Parameter is only touched when a positive series size was read; otherwise BillSeriesSize
        ' keeps whatever it holds.
        If M_BilSer > 0 Then
            M_MySql = "Select BillSeriesSize from Parameter"
            RsMy.Open(M_MySql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            M_MyRs = RsMy.RecordCount
            If M_MyRs > 0 Then
                If Not IsDBNull(RsMy.Fields("billseriessize").Value) Then
                    M_MainBilSer = RsMy.Fields("billseriessize").Value
                Else
                    M_MainBilSer = CInt("")
                End If
                ' Example: series size 6 with Parameter holding 5 rewrites it to 7, and a stored 7
                ' leaves the row as it is.
                If M_MainBilSer <> M_BilSer + 1 Then
                    RsMy.Fields("billseriessize").Value = M_BilSer + 1
                    RsMy.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
            Else
                ' When Parameter has no row at all, one is added that carries only the series size
                ' plus one.
                RsMy.AddNew()
                RsMy.Fields("billseriessize").Value = M_BilSer + 1
                RsMy.Update()
            End If
            If Not RsMy Is Nothing Then
                RsMy.Close()
            End If
        End If

        ' The ten fixed party codes 1 to 10 are treated as default accounts; fewer than ten rows
        ' means at least one is missing. The user is told, but startup carries on.
        M_UpSql = "Select pcode,pname from party where pcode =1 or pcode =2 or pcode =3 or pcode =4 or pcode = 5 or pcode = 6 or pcode = 7 or pcode = 8 or pcode =9 or pcode =10"
        RsMy.Open(M_UpSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        M_MyRs = RsMy.RecordCount
        If M_MyRs < 10 Then
            MsgBox("Default A/cs Not Present " & Chr(13) & " Please Check !! ", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal)
        End If
        If Not RsMy Is Nothing Then
            RsMy.Close()
        End If

        M_MstRs = Nothing
        M_MySql99 = "select count(*) as Rc from operatorgroupright"
        ' This count and the msr count below go through the DAO Db handle rather than G_Con.
        M_MstRs = Db.OpenRecordset(M_MySql99, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        M_UsrRs = 0
        If Not IsDBNull(M_MstRs.Fields("rc").Value) Then
            M_UsrRs = M_MstRs.Fields("rc").Value
        End If
        If M_UsrRs > 5000 Then
            M_SySql = "delete * from operatorgroupright"
            Db.Execute(M_SySql)
        End If
        If Not M_MstRs Is Nothing Then
            M_MstRs.Close()
        End If

        ' MsrExists is not declared here; it is shared state that is reset and then set to the
        ' number of msr rows for other code to read.
        MsrExists = 0
        M_SySql = "select count(*) as MsrN from msr "
        M_MstRs = Db.OpenRecordset(M_SySql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If M_MstRs.RecordCount > 0 Then
            M_MstRs.MoveFirst()
            If Not IsDBNull(M_MstRs.Fields("msrn").Value) Then
                MsrExists = Val(M_MstRs.Fields("msrn").Value)
            Else
                MsrExists = 0
            End If
        End If

        Dim L As Integer = 0

        M_MySql = Nothing
        M_MyRs = 0
        M_UsrRs = 0
        M_BilSer = 0
        M_MainBilSer = 0
        M_StSql = Nothing
        M_StSql99 = Nothing
        M_UpSql = Nothing
        M_SySql = Nothing
        M_MySql99 = Nothing
        RsMy = Nothing
        M_MstRs = Nothing
        L = Nothing
    End Function

    ''' <summary>
    ''' Recalculates amount fields on SK_FrmReplaceInOut. Text52 becomes Text54 × Text51 and Text44
    ''' becomes that amount × Text48 percent, both to two decimals. Text45 shows the TaxCal result.
    ''' Example: 3 × 25.50 = 76.50, and at 12 this gives 9.18.
    ''' </summary>
    Public Sub Sk_RplOutProdTotal_1()
        On Error Resume Next
        Dim I As Double
        Dim D As Double
        Dim F As Double
        Dim G As Double
        Dim S As Double
        Dim Sp As Double
        With SK_FrmReplaceInOut
            .Text52.Text = Val(.Text54.Text) * Val(.Text51.Text)
            .Text52.Text = Format(Val(.Text52.Text), "########0.00")
            ' When the amount is zero or negative, Text44 keeps its earlier value and is only
            ' reformatted below.
            If Val(.Text52.Text) > 0 Then
                If Val(.Text48.Text) > 0 Then
                    .Text44.Text = Val(.Text52.Text) * Val(.Text48.Text) / 100
                Else
                    .Text44.Text = "0.00"
                End If
            End If
            .Text44.Text = Format(Val(.Text44.Text), "########0.00")
            I = 0
            G = Val(.Text6.Text) * Val(.Text9.Text)
            F = (G - I) * Val(.Text11.Text) / 100
            If D > 0 Then
                F = F - (F * D / 100)
            End If
            S = 0
            ' TaxCal receives the form's amount, rate and percent fields plus .Text46 as text; its
            ' return value becomes Text45, rounded to two decimals for display.
            Sp = TaxCal(Val(.Text51.Text), Val(.Text55.Text), Val(.Text54.Text), Val(.Text49.Text), Val(.Text48.Text), .Text46.Text, 0, 0, 0, S, 0, 0, 0)
            .Text45.Text = Sp
            .Text45.Text = Format(Val(.Text45.Text), "########0.00")
        End With
    End Sub


    ''' <summary>
    ''' Returns the last day of a month as "dd/MM/yyyy" from either "MM/yyyy" or a full date string.
    ''' P_Date is passed by reference, so the caller's variable is trimmed and may be rewritten to
    ''' "MM/yyyy". Inputs shorter than five characters assign no result.
    ''' </summary>
    Public Function Sk_LastDayOfMonth(ByRef P_Date As String)
        On Error Resume Next
        Dim M_Year As String = String.Empty
        Dim M_Month As String = String.Empty
        Dim M_Str As Integer
        Dim M_Date As Date
        P_Date = P_Date.Trim
        If P_Date <> "" Or P_Date <> "  /  /    " Or P_Date <> "  /    " Then
            M_Str = Len(Trim(P_Date))
            If M_Str >= 5 Then
                ' Text longer than seven characters is taken as a full date and reduced to month
                ' and year through CDate, which parses according to the current culture.
                If M_Str > 7 Then
                    P_Date = Format(CDate(P_Date), "MM/yyyy")
                    M_Str = Len(Trim(P_Date))
                End If
                M_Month = Left(P_Date, 2)
                ' The year is everything after the three-character "MM/" prefix. Example:
                ' "02/2024" gives month 2 and year 2024.
                M_Year = Right(P_Date, M_Str - 3)
                M_Month = Val(M_Month)
                M_Year = Val(M_Year)
                ' Moving to the first of the next month and stepping back one day handles every
                ' month length and leap years. Example: 1 Feb 2024 becomes 1 Mar 2024, then
                ' 29/02/2024.
                M_Date = DateSerial(Val(M_Year), Val(M_Month), 1)
                M_Date = DateAdd(DateInterval.Month, 1, M_Date)
                M_Date = DateAdd(DateInterval.Day, -1, M_Date)
                Sk_LastDayOfMonth = Format(M_Date, "dd/MM/yyyy")
            End If
        End If
        M_Date = Nothing
        M_Year = Nothing
        M_Month = Nothing
    End Function

    ''' <summary>
    ''' Returns the free space of the drive that holds P_Path as text with one decimal and a unit.
    ''' The value is divided by 1024 up to three times while it stays above 1024. Example:
    ''' 5,368,709,120 bytes becomes 5,242,880, then 5120, then 5, giving "5.0 GB".
    ''' </summary>
    Public Function Sk_DriveSpace(ByRef P_Path As Object)
        On Error Resume Next
        Dim M_Mssg As String = String.Empty
        Dim M_Tmp As Integer
        Dim M_FreeSpc As Object
        Dim M_PathCom As String = String.Empty
        Dim M_FileSys As IWshRuntimeLibrary.FileSystemObject
        Dim M_TmpDrv As IWshRuntimeLibrary.Drive
        M_FileSys = New IWshRuntimeLibrary.FileSystemObject
        ' GetDriveName keeps only the drive part of the path, for example "C:" from
        ' "C:\data\a.mdb", and that drive is what gets measured.
        M_PathCom = M_FileSys.GetDriveName(P_Path)
        M_TmpDrv = M_FileSys.GetDrive(M_PathCom)
        M_FreeSpc = M_TmpDrv.FreeSpace
        M_Tmp = 1
        If Val(M_FreeSpc) > 1024 Then
            M_FreeSpc = Val(M_FreeSpc) / 1024
            M_Tmp = 1
        End If
        If Val(M_FreeSpc) > 1024 Then
            M_FreeSpc = Val(M_FreeSpc) / 1024
            M_Tmp = 2
        End If
        If Val(M_FreeSpc) > 1024 Then
            M_FreeSpc = Val(M_FreeSpc) / 1024
            M_Tmp = 3
        End If
        If M_Tmp = 0 Then M_Mssg = " Bytes"
        If M_Tmp = 1 Then M_Mssg = " KB"
        If M_Tmp = 2 Then M_Mssg = " MB"
        If M_Tmp = 3 Then M_Mssg = " GB"
        Sk_DriveSpace = Format(Val(M_FreeSpc), "#########0.0") & M_Mssg
        M_Mssg = Nothing
        M_Tmp = Nothing
        M_FreeSpc = Nothing
        M_PathCom = Nothing
        M_FileSys = Nothing
        M_TmpDrv = Nothing
    End Function

    ''' <summary>
    ''' Replaces every occurrence of P_FindChar with P_RplChar in column P_Fld and trims the result.
    ''' With P_Type 0 only P_Tbl is processed. A positive P_Type walks every table of the Access
    ''' database behind P_Cnn and processes each table that has a field with that name, matched
    ''' without regard to case. Rows without the character are not written.
    ''' </summary>
    Public Function Sk_SpcCharVerification(ByRef P_Fld As String, ByRef P_FindChar As String, ByRef P_Cnn As ADODB.Connection, Optional ByRef P_Tbl As String = "", Optional ByRef P_RplChar As String = "", Optional ByRef P_Type As Integer = 0) As Short
        On Error Resume Next
        Dim M_Rs As ADODB.Recordset

        If P_RplChar = "" Then
            P_RplChar = ""
        End If

        M_Rs = New ADODB.Recordset
        Dim M_FldDt As String
        Dim M_RplDt As String
        Dim X As Short
        Dim C As Short
        Dim M_FldNm As String = String.Empty
        Dim M_Tab As String = String.Empty
        Dim M_Str As String = String.Empty
        Dim M_PathDb As String = String.Empty
        Dim I As Integer
        Dim M_PwdDb As String = String.Empty
        Dim SrcDb As Microsoft.Office.Interop.Access.Dao.Database
        Dim M_SqlCmd As String = String.Empty

        If P_Type > 0 Then
            ' The database path and password are read from the ADO connection's property
            ' collection by position, so the same file can be reopened through DAO.
            M_PathDb = P_Cnn.Properties().Item(7).Value
            M_PwdDb = P_Cnn.Properties().Item(53).Value

            ' The DAO database is used only to list TableDefs and their fields; all row updates go
            ' through P_Cnn.
            SrcDb = AccessApplication_definst.Workspaces(0).OpenDatabase(M_PathDb, False, False, ";pwd=" & M_PwdDb & "")
            For X = 0 To SrcDb.TableDefs.Count - 1
                I = 0
                For C = 0 To SrcDb.TableDefs(X).Fields.Count - 1
                    M_FldNm = SrcDb.TableDefs(X).Fields(C).Name
                    If UCase(M_FldNm) = UCase(P_Fld) Then
                        I = 5
                        Exit For
                    End If
                Next
                If I > 0 Then
                    M_Tab = SrcDb.TableDefs(X).Name
                    ' The table name is bracketed so names with spaces still form valid SQL.
                    M_SqlCmd = "Select * From [" & M_Tab.Trim & "]"

                    M_Rs.Open(M_SqlCmd, P_Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Do While Not M_Rs.EOF
                        ' Null values count as empty text, so they never match and are never
                        ' written.
                        If IsDBNull(M_Rs.Fields(P_Fld & "" & "").Value) Then
                            M_FldDt = ""
                        Else
                            M_FldDt = Convert.ToString(M_Rs.Fields(P_Fld & "" & "").Value)
                        End If
                        ' Example: "A&B" with find "&" and replace "" is stored as "AB". Leading
                        ' and trailing spaces left by the replacement are trimmed too.
                        If InStr(M_FldDt, P_FindChar) > 0 Then
                            M_RplDt = Replace(M_FldDt, P_FindChar, P_RplChar)
                            M_Rs.Fields(P_Fld & "" & "").Value = LTrim(RTrim(M_RplDt))
                            M_Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            M_Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        End If
                        M_Rs.MoveNext()
                    Loop
                    If Not M_Rs Is Nothing Then
                        M_Rs.Close()
                    End If
                End If
            Next
        Else
            ' Here P_Tbl goes into the SQL unbracketed, so the caller supplies a usable table
            ' name.
            M_Str = "Select * From " & P_Tbl & ""

            M_Rs.Open(M_Str, P_Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Do While Not M_Rs.EOF
                If IsDBNull(M_Rs.Fields(P_Fld & "" & "").Value) Then
                    M_FldDt = ""
                Else
                    M_FldDt = Convert.ToString(M_Rs.Fields(P_Fld & "" & "").Value)
                End If
                If InStr(M_FldDt, P_FindChar) > 0 Then
                    M_RplDt = Replace(M_FldDt, P_FindChar, P_RplChar)
                    M_Rs.Fields(P_Fld & "" & "").Value = LTrim(RTrim(M_RplDt))
                    M_Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    M_Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                M_Rs.MoveNext()
            Loop
            If Not M_Rs Is Nothing Then
                M_Rs.Close()
            End If
        End If

        M_Rs = Nothing
        SrcDb = Nothing
        X = Nothing
        C = Nothing
        I = Nothing
        M_FldNm = Nothing
        M_Tab = Nothing
        M_PathDb = Nothing
        M_PwdDb = Nothing
        M_SqlCmd = Nothing
        M_Str = Nothing
    End Function

#End Region

End Module
