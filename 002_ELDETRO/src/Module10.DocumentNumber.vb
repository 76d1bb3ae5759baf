Option Strict Off
Option Explicit On

Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module10

    ''' <summary>
    ''' Copies the "Document number" user-defined property of the start template (st_pmsw) into a
    ''' freshly copied data file, before it replaces the live one; the file gets the property as
    ''' text when it lacks it. A failure is logged and leaves the file as it was.
    ''' </summary>
    Public Sub JK_CopyStartDbDocumentNumber(ByVal startFile As String, ByVal destinationFile As String)
        Dim startDb As DAO.Database = Nothing
        Dim destDb As DAO.Database = Nothing
        Try
            startDb = TryOpenAccdb(startFile, JK_GetRuntimeAccdbPassword(startFile, D_pwd))
            destDb = TryOpenAccdb(destinationFile, JK_GetRuntimeAccdbPassword(destinationFile, D_pwd))
            Dim value As Object = startDb.Containers("Databases").Documents("UserDefined").Properties("Document number").Value
            Dim destProps As DAO.Properties = destDb.Containers("Databases").Documents("UserDefined").Properties
            Try
                destProps("Document number").Value = value
            Catch
                destProps.Append(destDb.CreateProperty("Document number", DAO.DataTypeEnum.dbText, value.ToString()))
            End Try
        Catch ex As Exception
            LogMessage(ex.Message, "JK_CopyStartDbDocumentNumber", "Module10")
        Finally
            SafeCloseDaoDb(startDb)
            SafeCloseDaoDb(destDb)
        End Try
    End Sub

    ''' <summary>
    ''' The same copy into the live data file once the copied file has replaced it, so the live
    ''' file carries the template's document number whether or not the swap went through.
    ''' </summary>
    Public Sub JK_SyncStartDbDocumentNumber(ByVal startFile As String, ByVal liveFile As String)
        JK_CopyStartDbDocumentNumber(startFile, liveFile)
    End Sub

End Module
