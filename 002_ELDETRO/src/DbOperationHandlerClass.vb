Option Strict Off
Option Explicit On
Imports System.Data.OleDb
''' <summary>The data files that DbOperationHandlerClass reaches.</summary>
Public Enum SystemTables
    ''' <summary>The open company file, which holds the servicestatus table of the backup service.</summary>
    DatenrService
End Enum

''' <summary>Runs SQL against one of the SystemTables files off the UI thread.</summary>
Public NotInheritable Class DbOperationHandlerClass
    Private Shared Function ConnectionFor(ByVal Db As SystemTables) As String
        Return pms.ADOStrcnn
    End Function

    ''' <summary>Runs an INSERT, UPDATE or DELETE and returns the rows affected.</summary>
    Public Shared Function InsUpdDelDbQueryAsync(ByVal Sql As String, ByVal Db As SystemTables) As Task(Of Integer)
        Dim cs As String = ConnectionFor(Db)
        Return Task.Run(Function()
                            Using con As New OleDbConnection(cs), cmd As New OleDbCommand(Sql, con)
                                con.Open()
                                Return cmd.ExecuteNonQuery()
                            End Using
                        End Function)
    End Function

    ''' <summary>Runs a SELECT and returns its rows as table 0 of a DataSet.</summary>
    Public Shared Function SelectQueryInDataSetAsync(ByVal Sql As String, ByVal Db As SystemTables) As Task(Of DataSet)
        Dim cs As String = ConnectionFor(Db)
        Return Task.Run(Function()
                            Dim ds As New DataSet
                            Using con As New OleDbConnection(cs), da As New OleDbDataAdapter(Sql, con)
                                da.Fill(ds)
                            End Using
                            Return ds
                        End Function)
    End Function
End Class
