' Keeps invoice serial numbers consistent in the Access data. One routine finds the first gap in a
' day's prefixed serials, another records the highest serial issued per type and series, and a
' third removes the company-order links of a sale or transfer-out invoice. A serial is treated as
' a text prefix followed by a number, and Val of the text after the prefix is what gets compared.
' The gap search and the deletion go through ADODB connections (one passed in, one from
' pms.G_Con), while the maximum is kept through the DAO database pms.Db.
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports ADODB
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.ApplicationServices
Imports ELDETRO.GSTR1errcode
Imports ELDETRO.GstErrCode
Imports ELDETRO.ModFunctionsEway
Partial Module ModFunctions


    ''' <summary>
    ''' Returns the first unused serial (prefix plus number) for the given date, or the default
    ''' empty result when there are no rows or no gap.
    ''' </summary>
    Function SK_MissingStrSno(ByRef P_Date As Object, ByRef Dfd As String, ByRef P_Prf As String, ByRef Fd As String, ByRef Tbl As String, ByRef P_Cnn As ADODB.Connection) As String
        ' Errors do not stop the function: a failing statement is skipped and execution carries
        ' on.
        On Error Resume Next
        Dim rsT As Object = New ADODB.Recordset
        Dim cnt, strNo, MinID, MaxID, MidID, Mid2, J, Pr2, SNo


        Pr2 = LTrim(RTrim(P_Prf)) & "%"
        ' SNo is the 1-based position where the number starts after the trimmed prefix; for prefix
        ' "INV" it is 4.
        SNo = Len(Trim(P_Prf))
        SNo = SNo + 1

        ' Dates are compared as dd/MM/yyyy text, so P_Date must be passed in that exact form.
        rsT.Open("Select Min(Val(Mid(" & Fd & "," & SNo & "))) as sv,Max(Val(Mid(" & Fd & "," & SNo & "))) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And " & Fd & " Like '" & Replace(Pr2, "'", "''") & "'", P_Cnn, CursorTypeEnum.adOpenStatic)
        ' If no row matches the day and prefix, the function exits without a result.
        If rsT.Fields(0).Value <> "" Then
            MinID = rsT.Fields(0).Value
            MaxID = rsT.Fields(1).Value
        Else
            rsT.Close()
            Exit Function

        End If
        rsT.Close()


        ' J is the width of the number range. A row count equal to J is taken to mean the range
        ' has no gap, which relies on each number being stored only once.
        J = Val(MaxID) - Val(MinID) + 1

        rsT.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And " & Fd & " Like '" & Replace(Pr2, "'", "''") & "' And Val(Mid(" & Fd & "," & SNo & ")) Between " & MinID & " And " & MaxID & "", P_Cnn, CursorTypeEnum.adOpenStatic)
        cnt = rsT.RecordCount
        rsT.Close()

        If Val(cnt) = Val(J) Then Exit Function


        ' Bisection keeps halving while the range is 5 or wider. Example: with rows 1 to 10 and 7
        ' missing, 1..6 is full, so MinID becomes 6. Then 6..8 counts 2 of 3, so the range narrows
        ' to 6..8.
        Do While Not (J < 5)
            Mid2 = MinID
            MidID = J / 2
            MidID = Fix(Val(MidID))
            MidID = Val(MinID) + Val(MidID)
            J = Val(MidID) - Val(Mid2) + 1
            rsT.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And " & Fd & " Like '" & Replace(Pr2, "'", "''") & "' And Val(Mid(" & Fd & "," & SNo & ")) Between " & Mid2 & " And " & MidID & "", P_Cnn, CursorTypeEnum.adOpenStatic)
            cnt = rsT.RecordCount
            rsT.Close()
            ' The halves overlap at MidID, so a gap at the boundary is not skipped.
            If Val(cnt) = Val(J) Then
                MinID = MidID
                J = Val(MaxID) - Val(MinID) + 1
            Else
                MinID = Mid2
                MaxID = MidID
                J = Val(MaxID) - Val(MinID) + 1
            End If
        Loop
        ' Linear scan of the remaining small range. The number is appended to P_Prf without
        ' padding, so it matches only serials stored in that plain form.
        Do Until Val(MinID) = Val(MaxID) + 1
            strNo = P_Prf & MinID
            rsT.Open("Select * From " & Tbl & " Where " & Fd & " = '" & Replace(strNo, "'", "''") & "'", P_Cnn, CursorTypeEnum.adOpenStatic)
            cnt = rsT.RecordCount
            If cnt = 0 Then
                SK_MissingStrSno = strNo
                rsT.Close()
                Exit Do
            Else
                rsT.Close()
            End If
            MinID = MinID + 1
        Loop

    End Function
    ''' <summary>
    ''' Returns True only when a row in Invmaxno was added or updated with P_Sno.
    ''' </summary>
    Function SK_SaveInvMaxNo(ByRef P_Type As String, ByRef P_Series As String, ByRef P_Sno As Object, ByRef P_Cnn As ADODB.Connection) As Boolean
        On Error Resume Next
        ' This replaces the Resume Next above. The handler shows the error, and Resume runs the
        ' failing statement again.
        On Error GoTo errHandler
        SK_SaveInvMaxNo = False
        Dim RsTemp As Dao.Recordset, I, L, l1, l2, SerLen, NewNo, OldLen, OldNo
        ' With an empty series only the type is matched, and the first row returned is the one
        ' compared and edited.
        If P_Series <> "" Then
            RsTemp = pms.Db.OpenRecordset("Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "' And SeriesN = '" & Replace(P_Series, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset, Dao.RecordsetOptionEnum.dbSeeChanges)
        Else
            RsTemp = pms.Db.OpenRecordset("Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset, Dao.RecordsetOptionEnum.dbSeeChanges)
        End If
        I = RsTemp.RecordCount
        If I = 0 Then
            RsTemp.AddNew()

            If LTrim(RTrim(P_Type)) <> "" Then RsTemp.Fields("Itype").Value = P_Type
            If LTrim(RTrim(P_Series)) <> "" Then RsTemp.Fields("SeriesN").Value = P_Series
            If LTrim(RTrim(P_Sno)) <> "" Then RsTemp.Fields("Sno").Value = LTrim(RTrim(P_Sno))
            RsTemp.Update()
            SK_SaveInvMaxNo = True
        Else
            L = RsTemp.Fields("SeriesN").Value
            l1 = RsTemp.Fields("Sno").Value
            SerLen = Len(Trim(P_Series))
            l2 = Len(LTrim(RTrim(P_Sno)))
            ' The first SerLen characters are dropped to leave the number. Example: series "AB"
            ' with "AB15" gives "15", and a stored "AB9" gives "9", so 15 > 9 and the row is
            ' updated.
            NewNo = Right(LTrim(RTrim(P_Sno)), l2 - SerLen)
            OldLen = Len(Trim(l1))
            OldNo = Right(l1, OldLen - SerLen)
            ' An equal or smaller number leaves the row unchanged and the result stays False.
            If Val(NewNo) > Val(OldNo) Then
                RsTemp.Edit()
                If LTrim(RTrim(P_Type)) <> "" Then RsTemp.Fields("Itype").Value = P_Type
                If LTrim(RTrim(P_Series)) <> "" Then RsTemp.Fields("SeriesN").Value = P_Series
                If LTrim(RTrim(P_Sno)) <> "" Then RsTemp.Fields("Sno").Value = LTrim(RTrim(P_Sno))
                RsTemp.Update()
                SK_SaveInvMaxNo = True
            End If

        End If
        RsTemp.Close()


        Exit Function
errHandler:
        MsgBox(Err.Number & ",  " & Err.Description)
        Resume

    End Function
    ''' <summary>
    ''' Deletes the CompanyOrderbilldetails links for one invoice of type SALE or TOUT, but only
    ''' when the join finds linked company orders.
    ''' </summary>
    Function Sk_DelCompOrderDiffDate(ByRef P_Invno, ByRef P_Type)
        On Error Resume Next
        Dim rs As New ADODB.Recordset, rs1 As New ADODB.Recordset, Cnt, tno
        ' The type is matched case-insensitively. Any other type leaves rs unopened, and Resume
        ' Next skips the failing statements that follow.
        If UCase(P_Type) = "SALE" Then
            rs.Open("SELECT CompanyOrderbilldetails.sno As Sno, CompanyOrderbilldetails.Invno, companyorder.date, sale.invdate FROM (CompanyOrderbilldetails INNER JOIN sale ON CompanyOrderbilldetails.Invno = sale.invno) INNER JOIN companyorder ON CompanyOrderbilldetails.sno = companyorder.sno  Where Sale.Invno = '" & Replace(P_Invno & "", "'", "''") & "' And CompanyOrderbilldetails.Type = 'SALE'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, -1)
        ElseIf UCase(P_Type) = "TOUT" Then
            rs.Open("SELECT CompanyOrderbilldetails.sno As Sno, CompanyOrderbilldetails.Invno, companyorder.date, Transferout.invdate FROM (CompanyOrderbilldetails INNER JOIN Transferout ON CompanyOrderbilldetails.Invno = Transferout.invno) INNER JOIN companyorder ON CompanyOrderbilldetails.sno = companyorder.sno  Where Transferout.Invno = '" & Replace(P_Invno & "", "'", "''") & "' And CompanyOrderbilldetails.Type = 'TOUT'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, -1)
        End If
        Cnt = rs.RecordCount
        ' A single joined row is enough to trigger deletion of every link row for that invoice and
        ' type.
        If Cnt > 0 Then


            tno = rs.Fields("Sno").Value
            If UCase(P_Type) = "SALE" Then
                rs1.Open("Delete * From CompanyOrderbilldetails Where CompanyOrderbilldetails.invno ='" & Replace(P_Invno & "", "'", "''") & "' And CompanyOrderbilldetails.Type = 'SALE'", pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified, -1)
            ElseIf UCase(P_Type) = "TOUT" Then
                rs1.Open("Delete * From CompanyOrderbilldetails Where CompanyOrderbilldetails.invno = '" & Replace(P_Invno & "", "'", "''") & "' And CompanyOrderbilldetails.Type = 'TOUT'", pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified, -1)
            End If
        End If
        rs.Close()


    End Function

End Module
