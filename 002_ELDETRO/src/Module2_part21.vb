' Collects the year details of every company data file into the main database's temp333 table.
' preMultiYear empties temp333, then walks Companylist in companyno order. For each row it builds
' an .accdb path under WArea1 and opens it with the string from Sk_GetConStrR. It then inserts one
' temp333 row from that file's Company record. On Error Resume Next is active throughout, so a
' failing statement is passed over and execution continues with the next one.
Imports ADODB
Partial Module Module2
    Public Function preMultiYear(ByVal constring As String, Optional D_pwd As String = "", Optional ByVal WArea1 As String = "")
        Dim con As New ADODB.Connection, tstr As String, ranger As String, bcode As String, avlqty As Integer
        Dim FolderNm As String, myrec1 As New ADODB.Recordset, myrec2 As New ADODB.Recordset
        Dim newcon As New ADODB.Connection, UserPass As String, Mfg As String, Cmp_ItemGroup As String, clstr, template1 As String
        Dim mdate1, mdate2 As String, cnt1 As Double, cnt2 As Double, prevDSTR As String
        On Error Resume Next
        con.Open(constring)
        newcon.Open(constring)
        ' Emptying temp333 first means the table holds only rows added by this run.
        con.Execute("DELETE * From temp333")
        myrec1 = Nothing : myrec1 = New ADODB.Recordset
        myrec1.Open("Select * From Company", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        mdate1 = Format(myrec1.Fields("yearfrom").Value, "dd/MM/yyyy")
        mdate2 = Format(myrec1.Fields("yearto").Value, "dd/MM/yyyy")
        If Not IsNothing(myrec1) Then
            If myrec1.State = 1 Then myrec1.Close()
            myrec1 = Nothing
        End If

        myrec1 = Nothing : myrec1 = New ADODB.Recordset
        myrec1.Open("Select * From Companylist order by companyno", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The loop below runs only when the reported record count is positive.
        cnt1 = myrec1.RecordCount
        If cnt1 > 0 Then
            Do While Not myrec1.EOF
                If Not IsDBNull(myrec1.Fields("Datafile").Value) Then
                    FolderNm = myrec1.Fields("Datafile").Value
                Else
                    FolderNm = ""
                End If

                ' A leading backslash is kept as is, otherwise one is added: WArea1 "C:\W" with
                ' Datafile "\C01" or "C01" both give "C:\W\C01.accdb".
                If Microsoft.VisualBasic.Left(FolderNm, 1) = "\" Then
                    bcode = WArea1 & FolderNm & ".accdb"
                Else
                    bcode = WArea1 & "\" & FolderNm & ".accdb"
                End If

                clstr = Sk_GetConStrR(bcode, D_pwd)

                ' A single connection is reused per company file, so it is closed before being
                ' reopened on the next path.
                If newcon.State = 1 Then newcon.Close()
                newcon.Open(clstr)

                If Not IsDBNull(myrec1.Fields("companyno").Value) Then
                    Cmp_ItemGroup = myrec1.Fields("companyno").Value
                Else
                    Cmp_ItemGroup = myrec1.Fields("companyno").Value
                End If

                myrec2 = Nothing : myrec2 = New ADODB.Recordset
                myrec2.Open("Select * From Company", newcon, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                cnt2 = myrec2.RecordCount
                If cnt2 > 0 Then
                    ' companyinfo is quote-doubled for the SQL literal. mfg is yearfrom as
                    ' yyyyMMdd. netrate joins the two-digit years, so 2023 to 2024 gives 2324.
                    ' packing stores that file's connection string.
                    template1 = "insert into temp333 (dstring,ddate1,ddate2,mfg,netrate,packing) values('" _
                   & Replace(myrec2.Fields("companyinfo").Value & "", "'", "''") & "','" _
                   & Format(CDate(myrec2.Fields("yearfrom").Value), "dd/MM/yyyy") & "','" & Format(CDate(myrec2.Fields("yearto").Value), "dd/MM/yyyy") & "','" _
                      & Format(CDate(myrec2.Fields("yearfrom").Value), "yyyyMMdd") & "'," & Val(Format(CDate(myrec2.Fields("yearfrom").Value), "yy") & Format(CDate(myrec2.Fields("yearto").Value), "yy")) & ",'" & Replace(clstr, "'", "''") & "')"
                    con.Execute(template1)
                End If

                ' Advancing here is what ends the loop at EOF.
                myrec1.MoveNext()
            Loop
        End If
        If Not IsNothing(myrec1) Then
            If myrec1.State = 1 Then myrec1.Close()
            myrec1 = Nothing
        End If
        System.Threading.Thread.Sleep(2000)
        If con.State = 1 Then con.Close()
        If newcon.State = 1 Then newcon.Close()
    End Function
    ''' <summary>
    ''' Builds an ACE OLEDB 12.0 string for an Access file, appending D_pwd as the database password
    ''' even when empty.
    ''' </summary>
    Public Function Sk_GetConStrR(ByVal P_FIle As String, Optional D_pwd As String = "")
        Dim str As String
        str = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & P_FIle & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
        Return str
    End Function
End Module
