' Finds gaps in text serial keys built as a prefix plus a number in an Access database through DAO
' queries, and tests whether a given key already exists. The gap finder reads the lowest and
' highest numeric suffix for a prefix. It narrows that range by halving it with COUNT queries,
' then checks the remaining numbers one at a time. A number counts as taken if it is in the given
' table or in table XXX, where Sno holds the table name, prefix and number joined together.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsEssReportNet4v2
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Management


Partial Module ModFunctions
    Public Function SK_MissingStrSnoDAOWD(ByRef P_Prf As String, ByRef Fd As String, ByRef Tbl As String, ByRef P_Db As Database) As String
        Dim T As Object
        Dim S As Object, Stbl As Object
        Dim D As Object
        Dim Mis As Object, L As Object
        Dim Mno As Object, Nm22 As Object, Nm3 As Object, TbNm As Object, T1 As Object, O As Recordset, Nm As Object
        Dim M As Object
        Dim X1 As Object
        Dim X As Object
        Dim i As Object
        On Error Resume Next
        ' The single-quote doubling lets the prefix sit inside a SQL literal, and the trailing
        ' asterisk makes it a Like pattern; S is where the numeric suffix starts.
        Stbl = LTrim(RTrim(Replace(P_Prf, "'", "''"))) + "*"
        S = Len(Trim(P_Prf)) + 1
        L = LTrim(RTrim(Replace(Tbl, "'", "''"))) + "*"
        ' In XXX, Sno also begins with the table name, so the suffix starts that many characters
        ' later.
        T1 = Len(Trim(Tbl)) + S
        O = P_Db.OpenRecordset("Select Min(Val(Mid(" & Fd & "," & S & "))) as sv,Max(Val(Mid(" & Fd & "," & S & "))) as sv1 From " & Tbl & " Where " & Fd & " Like '" & Stbl & "'")
        ' A blank minimum means no key matched the prefix, so the function exits with no result.
        If O.Fields(0).Value <> "" Then
            Nm = O.Fields(0).Value
            Mno = O.Fields(1).Value
        Else
            O.Close()
            Exit Function
        End If
        O.Close()
        Mis = Val(Mno) - Val(Nm) + 1
        O = P_Db.OpenRecordset("Select Count(" & Fd & ") As Cvb From " & Tbl & " Where " & Fd & " Like '" & Stbl & "' And Val(Mid(" & Fd & "," & S & ")) Between " & Nm & " And " & Mno & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If O.Fields("Cvb").Value <> "" Then
            Nm3 = O.Fields("Cvb").Value
        Else
            Nm3 = 0
        End If
        O.Close()
        ' When every number from min to max is present, there is no gap to return.
        If Val(Nm3) = Val(Mis) Then Exit Function
        ' With min 1 and max 100, the first pass counts 1 to 51. If all 51 are taken, the search
        ' moves to 51 to 100; if not, it keeps 1 to 51. This repeats until fewer than five numbers
        ' remain.
        Do While Not (Mis < 5)
            M = Nm
            X1 = Mis / 2
            X1 = Fix(Val(X1))
            X1 = Val(Nm) + Val(X1)
            Mis = Val(X1) - Val(M) + 1
            O = P_Db.OpenRecordset("Select Count(" & Fd & ") As Cvb From " & Tbl & " Where " & Fd & " Like '" & Stbl & "' And Val(Mid(" & Fd & "," & S & ")) Between " & M & " And " & X1 & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If O.Fields("Cvb").Value <> "" Then
                i = O.Fields("Cvb").Value
            Else
                i = 0
            End If
            O.Close()

            O = P_Db.OpenRecordset("Select Count(Sno) As Cvb From XXX Where Sno Like '" & L & "' And Val(Mid(Sno," & T1 & ")) Between " & M & " And " & X1 & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If O.Fields("Cvb").Value <> "" Then
                Nm22 = O.Fields("Cvb").Value
            Else
                Nm22 = 0
            End If
            O.Close()
            Nm3 = Val(i) + Val(Nm22)
            If Val(Nm3) = Val(Mis) Then
                Nm = X1
                Mis = Val(Mno) - Val(Nm) + 1
            Else
                Nm = M
                Mno = X1
                Mis = Val(Mno) - Val(Nm) + 1
            End If
        Loop
        ' The loop walks up from the narrowed minimum and returns the first number found in
        ' neither table; if it passes the maximum, nothing is returned.
        Do While Not (Val(Nm) = Val(Mno) + 1)
            X = P_Prf & Nm
            TbNm = Tbl & X
            D = 0
            T = 0
            O = P_Db.OpenRecordset("Select * From " & Tbl & " Where " & Fd & " = '" & Replace(X, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            D = O.RecordCount
            O.Close()
            O = P_Db.OpenRecordset("Select * From XXX Where Sno = '" & Replace(TbNm, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            T = O.RecordCount
            O.Close()
            If D = 0 And T = 0 Then
                SK_MissingStrSnoDAOWD = X
                Exit Do
            Else
                Nm = Nm + 1
            End If
        Loop
    End Function
    Public Function SK_StrSnoExistDAO(ByRef P_No As Object, ByRef Fd As String, ByRef Tbl As String, ByRef P_Db As Database) As Boolean
        Dim O As Recordset
        Dim C As Object
        On Error Resume Next
        O = P_Db.OpenRecordset("Select *  from " & Tbl & " Where " & Fd & " = '" & Replace(P_No & "", "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        C = O.RecordCount
        ' RecordCount above zero means at least one row holds exactly this key.
        If C > 0 Then SK_StrSnoExistDAO = True Else SK_StrSnoExistDAO = False
        O.Close()
    End Function
End Module
