' Reports whether a named field exists in a table of the DAO engine's first open database,
' treating any failed lookup as a missing field.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports System.Drawing.Printing
Imports System.Management
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Win32

Partial Module ModFunctions

    Function asFieldExists(ByVal tableName As String, ByVal fieldName As String) As Boolean
        'Function that check whether a particluar field exists in table
        On Error GoTo asfieldexerr
        Dim tbDef As DAO.TableDef
        Dim fieldNameLength As Integer
        tbDef = DAODBEngine.Workspaces(0).Databases(0).TableDefs(tableName)
        tbDef.Fields.Refresh()

        ' Indexing a field that is not there raises an error, which jumps to the handler instead
        ' of yielding an empty name.
        fieldNameLength = Len(tbDef.Fields(fieldName).Name)

        If fieldNameLength > 0 Then
            asFieldExists = True
        End If
        tbDef = Nothing
        Exit Function
asfieldexerr:
        ' Only error 3265 is cleared here; any other error stays in Err even though the result is
        ' False.
        If Err.Number = 3265 Then
            Err.Clear()
        End If
        asFieldExists = False
    End Function

End Module
