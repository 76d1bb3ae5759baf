''' <summary>
''' Stores one report recipient address per PMS user in the ReportEmailSetting table of the company
''' database, using OleDb with the connection string in pms.ADOStrcnn. Each public repository method
''' checks the user name, opens its own connection and calls EnsureSchema, so the table is created
''' on first use by any of them. Save updates the row and inserts one only when nothing was updated.
''' MarkTested only stamps an existing row. GetForUser maps a row back to ReportEmailPreference and
''' leaves the date columns unset when they hold nulls. ReportEmailValidator is also used by the
''' coordinator and the Brevo sender to decide which addresses they accept.
''' </summary>
Public Class ReportEmailPreference
    Public Property UserName As String = ""
    Public Property RecipientEmail As String = ""
    Public Property LastTestedOn As DateTime?
    Public Property UpdatedOn As DateTime
End Class

Public NotInheritable Class ReportEmailValidator
    Private Sub New()
    End Sub

    Public Shared Function IsValidAddress(value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then Return False
        Try
            Dim parsed = New System.Net.Mail.MailAddress(value.Trim())
            Return String.Equals(parsed.Address, value.Trim(), StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
End Class

Public NotInheritable Class ReportEmailPreferenceRepository
    Private Const TableName As String = "ReportEmailSetting"

    Private Sub New()
    End Sub

    Public Shared Function GetForUser(userName As String) As ReportEmailPreference
        ValidateUserName(userName)
        Using connection = OpenConnection()
            EnsureSchema(connection)
            ' OleDb binds ? placeholders by position and ignores parameter names. UserName is the
            ' primary key, so at most one row can match the trimmed name, which is also how Save
            ' stores it.
            Using command = New OleDb.OleDbCommand("SELECT TOP 1 [UserName], [RecipientEmail], [LastTestedOn], [UpdatedOn] FROM [" & TableName & "] WHERE [UserName] = ?", connection)
                command.Parameters.Add("@UserName", OleDb.OleDbType.VarWChar, 100).Value = userName.Trim()
                Using reader = command.ExecuteReader()
                    ' Nothing means the user has no saved row.
                    If Not reader.Read() Then Return Nothing
                    Dim preference As New ReportEmailPreference() With {
                        .UserName = Convert.ToString(reader("UserName")),
                        .RecipientEmail = Convert.ToString(reader("RecipientEmail"))
                    }
                    If Not Convert.IsDBNull(reader("LastTestedOn")) Then
                        preference.LastTestedOn = Convert.ToDateTime(reader("LastTestedOn"))
                    End If
                    ' A null UpdatedOn leaves the property at the default DateTime value.
                    If Not Convert.IsDBNull(reader("UpdatedOn")) Then
                        preference.UpdatedOn = Convert.ToDateTime(reader("UpdatedOn"))
                    End If
                    Return preference
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' An invalid address throws ArgumentException before the database is touched. The name and
    ''' address are both stored trimmed.
    ''' </summary>
    Public Shared Sub Save(userName As String, recipientEmail As String)
        ValidateUserName(userName)
        If Not ReportEmailValidator.IsValidAddress(recipientEmail) Then
            Throw New ArgumentException("Enter a valid report email address.")
        End If

        Using connection = OpenConnection()
            EnsureSchema(connection)
            Dim rowCount As Integer
            ' The parameters must be added in the order of the placeholders: RecipientEmail, then
            ' UpdatedOn, then UserName.
            Using command = New OleDb.OleDbCommand("UPDATE [" & TableName & "] SET [RecipientEmail] = ?, [UpdatedOn] = ? WHERE [UserName] = ?", connection)
                command.Parameters.Add("@RecipientEmail", OleDb.OleDbType.VarWChar, 255).Value = recipientEmail.Trim()
                command.Parameters.Add("@UpdatedOn", OleDb.OleDbType.Date).Value = DateTime.Now
                command.Parameters.Add("@UserName", OleDb.OleDbType.VarWChar, 100).Value = userName.Trim()
                rowCount = command.ExecuteNonQuery()
            End Using

            ' Zero affected rows means the user has no row yet, so one is inserted with
            ' LastTestedOn set to null. Because UPDATE runs first, a later Save for the same user
            ' overwrites the row instead of clashing with the primary key.
            If rowCount = 0 Then
                Using command = New OleDb.OleDbCommand("INSERT INTO [" & TableName & "] ([UserName], [RecipientEmail], [LastTestedOn], [UpdatedOn]) VALUES (?, ?, ?, ?)", connection)
                    command.Parameters.Add("@UserName", OleDb.OleDbType.VarWChar, 100).Value = userName.Trim()
                    command.Parameters.Add("@RecipientEmail", OleDb.OleDbType.VarWChar, 255).Value = recipientEmail.Trim()
                    command.Parameters.Add("@LastTestedOn", OleDb.OleDbType.Date).Value = DBNull.Value
                    command.Parameters.Add("@UpdatedOn", OleDb.OleDbType.Date).Value = DateTime.Now
                    command.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' With no saved row, the UPDATE affects nothing and the method returns without inserting or
    ''' raising an error.
    ''' </summary>
    Public Shared Sub MarkTested(userName As String)
        ValidateUserName(userName)
        Using connection = OpenConnection()
            EnsureSchema(connection)
            Using command = New OleDb.OleDbCommand("UPDATE [" & TableName & "] SET [LastTestedOn] = ?, [UpdatedOn] = ? WHERE [UserName] = ?", connection)
                command.Parameters.Add("@LastTestedOn", OleDb.OleDbType.Date).Value = DateTime.Now
                command.Parameters.Add("@UpdatedOn", OleDb.OleDbType.Date).Value = DateTime.Now
                command.Parameters.Add("@UserName", OleDb.OleDbType.VarWChar, 100).Value = userName.Trim()
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The caller owns the open connection and disposes it through Using. A blank connection string
    ''' throws InvalidOperationException before any connection is opened.
    ''' </summary>
    Private Shared Function OpenConnection() As OleDb.OleDbConnection
        If String.IsNullOrWhiteSpace(pms.ADOStrcnn) Then
            Throw New InvalidOperationException("The PMS company database is not open.")
        End If
        Dim connection = New OleDb.OleDbConnection(pms.ADOStrcnn)
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' Looks for the table by name, ignoring case, in the provider's table list and creates it only
    ''' when it is absent. It runs on every repository call, so each call costs one schema query.
    ''' </summary>
    Private Shared Sub EnsureSchema(connection As OleDb.OleDbConnection)
        Dim tableExists As Boolean = False
        Dim tables = connection.GetSchema("Tables")
        For Each row As DataRow In tables.Rows
            If String.Equals(Convert.ToString(row("TABLE_NAME")), TableName, StringComparison.OrdinalIgnoreCase) Then
                tableExists = True
                Exit For
            End If
        Next

        If tableExists Then Return

        ' The primary key on UserName is what guarantees one row per user and lets Save rely on
        ' UPDATE-then-INSERT.
        Dim createSql As String =
            "CREATE TABLE [" & TableName & "] (" &
            "[UserName] TEXT(100) NOT NULL, " &
            "[RecipientEmail] TEXT(255) NOT NULL, " &
            "[LastTestedOn] DATETIME, " &
            "[UpdatedOn] DATETIME NOT NULL, " &
            "CONSTRAINT [PK_ReportEmailSetting] PRIMARY KEY ([UserName])" &
            ")"
        Using createCommand = New OleDb.OleDbCommand(createSql, connection)
            createCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' A null or blank name throws InvalidOperationException, which SendReport catches and shows in
    ''' its warning box.
    ''' </summary>
    Private Shared Sub ValidateUserName(userName As String)
        If String.IsNullOrWhiteSpace(userName) Then
            Throw New InvalidOperationException("Please log in to PMS before configuring report email.")
        End If
    End Sub
End Class
