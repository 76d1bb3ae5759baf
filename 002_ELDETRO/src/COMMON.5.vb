' Checks whether a table has a named column by opening a one-row query on the given ADODB
' connection and comparing field names without regard to case.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO.Compression
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsEngToHinConverterNet4v2


Partial Module common

    Public Function checkField(tbl As String, fld As String, G_con As adodb.Connection) As Boolean
        ' Errors are skipped rather than raised, so the caller gets a Boolean, which stays False
        ' unless a matching field is found.
        On Error Resume Next
        '------------------------------------------------------------------------------
        '  Declaring recordset here
        '------------------------------------------------------------------------------
        rjstr = "select top 1 * from " & tbl & ""
        Dim rs As New ADODB.Recordset
        Dim ffg As Boolean = False
        rs.Open(rjstr, G_con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        For i As Integer = 0 To rs.Fields.Count - 1
            ' Both sides are upper-cased, so "custid" matches a field named "CustID".
            If rs.Fields(i).Name.ToUpper = fld.ToUpper Then
                ffg = True
                Exit For
            End If
        Next
        '------------------------------------------------------------------------------
        '  Exit Over here for CheckField function
        '------------------------------------------------------------------------------
        Return ffg
    End Function

End Module
