' Looks up one value from a caller-named table by matching a numeric code column, over a
' caller-supplied ADODB connection.
Imports ADODB
Imports System.Data.SqlClient
Imports ELDETRO.PmsUtlLib
Imports ELDETRO.PmsConstLib
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.CallType
Imports MANTRA.MFS100
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security


Partial Module PmsUtl
#Region "POI"
    'ReturnNameFromCode(Strfield, Intfield, Intvalue, Tblname, P_Cnn) 
    Public Function ReturnNameFromCode(ByRef P_Strfield As String, ByRef P_Intfield As String, ByRef P_Intvalue As String, ByRef P_Tblname As String, ByRef P_Cnn As ADODB.Connection)

        ' Any failure, such as a bad table name, skips ahead, leaving cnt at 0 so the function
        ' returns Nothing.
        On Error Resume Next

        Dim Rs As New ADODB.Recordset
        Dim StrSq As String = String.Empty
        Dim cnt As Integer

        ' Only the value has quotes doubled, e.g. 12'3 becomes '12''3'.
        StrSq = "Select " & P_Strfield & " from " & P_Tblname & " Where Val( " & P_Intfield & " ) = '" & Replace(P_Intvalue, "'", "''") & "' "
        ' A static cursor gives a real RecordCount rather than -1.
        Rs.Open(StrSq, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        cnt = Rs.RecordCount

        If cnt > 0 Then

            ' Returns only the first column of the first matching row.
            ReturnNameFromCode = Rs.Fields(0).Value

        End If

        If Rs IsNot Nothing Then Rs.Close()
        Rs = Nothing

    End Function
#End Region
End Module
