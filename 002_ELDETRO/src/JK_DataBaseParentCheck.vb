' Links a child OLE DB database to a master one by keeping a serial number and identifier pair in
' the child's ParentNode table and recording the same pair in the master's ParentMaster table. The
' public method opens both connections, reads the child's first ParentNode row and looks for that
' pair in ParentMaster; a match marks the two connection strings as done in
' DatabaseParentValidationCache. When the child has no stored pair, a new serial and identifier
' are generated, appended to ParentMaster, then written to the child after its ParentNode rows are
' deleted. The private CopydbEffect flag lives on the instance, so once a call sets it, later
' calls on the same object just clear ParentNode and return True. Nearly every failure is
' swallowed, and the method returns False on one path only.
Imports System.IO
Imports System.Data.OleDb
Public Class JK_DataBaseParentCheck

    ''' <summary>
    ''' Backing field for CopydbEffect; it keeps its value across calls on the same instance, and
    ''' once True it turns every later check into clearing ParentNode.
    ''' </summary>
    Private CopydbEffectjk As Boolean
    Private Property CopydbEffect As Boolean
        Get
            Return CopydbEffectjk
        End Get
        Set(value As Boolean)
            CopydbEffectjk = value
        End Set
    End Property

    ''' <summary>
    ''' Requires an open connection. Asks the provider's table schema for base tables filtered by
    ''' name, then confirms a case-insensitive match, so "parentnode" finds ParentNode; a null
    ''' schema result counts as absent.
    ''' </summary>
    Private Function TableExistsOnOpenConnection(connection As OleDbConnection, tableName As String) As Boolean
        ' The four OLE DB table restrictions are catalog, schema, table name and table type;
        ' Nothing leaves the first two unfiltered.
        Dim restrictions() As Object = {Nothing, Nothing, tableName, "TABLE"}
        Dim schemaTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, restrictions)
        If schemaTable Is Nothing Then Return False
        For Each row As DataRow In schemaTable.Rows
            If String.Equals(Convert.ToString(row("TABLE_NAME")), tableName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' mConStr is the master database and cConStr the child. Returns False only when the child's
    ''' stored pair has no match in ParentMaster and counting ParentMaster rows then fails.
    ''' </summary>
    Function JK_CheckParentNodeIsValid(mConStr As String, cConStr As String) As Boolean
        Dim mcomd As New OleDbCommand
        Dim mConStr1 As OleDbConnection
        Dim cConStr1 As OleDbConnection
        Dim SerialNo As Integer = 1

        Dim ParentMasterCheckedForExistence As Boolean
        Dim ParentMasterExists As Boolean
        Dim ParentNodeCheckedForExistence As Boolean
        Dim ParentNodeExists As Boolean
        Dim DbId As String

        ' Pairs remembered after a successful match or registration skip all database work.
        If DatabaseParentValidationCache.IsCompleted(mConStr, cConStr) Then Return True

        Try
            mConStr1 = New OleDbConnection
            cConStr1 = New OleDbConnection
            mConStr1.ConnectionString = mConStr
            cConStr1.ConnectionString = cConStr
            ' Each connection is opened only when the file named by its Data Source exists; a
            ' missing file leaves that connection closed, and later commands on it fail into their
            ' catch blocks.
            Dim dbpath As New OleDbConnectionStringBuilder(mConStr)
            Dim mdbpath As String = dbpath("Data Source").ToString
            If IO.File.Exists(mdbpath) = True Then
                mConStr1.Open()
            End If

            Dim dbpath1 As New OleDbConnectionStringBuilder(cConStr)
            Dim cdbpath As String = dbpath1("Data Source").ToString
            If IO.File.Exists(cdbpath) = True Then
                cConStr1.Open()
            End If
        Catch ex As Exception
            ' Any failure while parsing the connection strings or opening them yields True without
            ' any check.
            Return True
        End Try

        Try
            ' CopydbEffect was set by an earlier call on this instance: clear the child's stored
            ' pair and accept without consulting the master.
            If CopydbEffect Then
                If ParentNodeCheckedForExistence = False Then
                    ParentNodeExists = TableExistsOnOpenConnection(cConStr1, "ParentNode")
                    ParentNodeCheckedForExistence = True
                End If
                If ParentNodeExists Then
                    mcomd = New OleDbCommand("delete * from ParentNode", cConStr1)
                    mcomd.ExecuteNonQuery()
                    mcomd.Dispose()

                End If
                mConStr1.Close()
                cConStr1.Close()
                Return True
            End If
        Catch ex As Exception

        End Try


        Try

            Dim ParentNodeDr As OleDbDataReader = Nothing
            Dim ParentNodeSerialNo As Integer = 0
            Dim ParentNodeDbId As String = String.Empty

            Try
                mcomd = New OleDbCommand("select * from ParentNode", cConStr1)

                ' The ParentNode read happens only when the child file exists and the table is
                ' present; otherwise ParentNodeDr stays Nothing and execution falls through to
                ' registering a new pair.
                If IO.File.Exists(cConStr1.DataSource) Then
                    If cConStr1.State = ConnectionState.Closed Then
                        cConStr1.Open()
                    End If

                    If ParentNodeCheckedForExistence = False Then
                        ParentNodeExists = TableExistsOnOpenConnection(cConStr1, "ParentNode")
                        ParentNodeCheckedForExistence = True
                    End If

                    If ParentNodeExists Then
                        ParentNodeDr = mcomd.ExecuteReader
                    End If
                End If

            Catch ex As Exception
                ' Opening or reading failed: try creating ParentNode with sno and DbID columns and
                ' reading again; a failure here leaves ParentNodeDr as Nothing.
                Try
                    mcomd = New OleDbCommand("CREATE TABLE ParentNode ( sno integer, DbID VARCHAR(255))", cConStr1)
                    mcomd.ExecuteNonQuery()
                    mcomd.Dispose()
                    ParentNodeExists = True
                    ParentNodeCheckedForExistence = True
                Catch exCre As Exception
                End Try

                Try
                    mcomd = New OleDbCommand("select * from ParentNode", cConStr1)
                    ParentNodeDr = mcomd.ExecuteReader
                Catch
                End Try
            End Try
            If ParentNodeDr IsNot Nothing Then
                If ParentNodeDr.HasRows Then
                    ParentNodeDr.Read()
                    ' Only the first row is used, with column 0 as sno and column 1 as DbID by
                    ' column order; the string is implicitly converted to Integer, so a
                    ' non-numeric value throws into the outer catch and leads to registering a new
                    ' pair.
                    ParentNodeSerialNo = ParentNodeDr(0).ToString
                    ParentNodeDbId = ParentNodeDr(1).ToString
                    mcomd.Dispose()

                    If ParentNodeDr.IsClosed = False Then
                        ParentNodeDr.Close()
                    End If

                    Try
                        If ParentMasterCheckedForExistence = False Then
                            ParentMasterExists = TableExistsOnOpenConnection(mConStr1, "ParentMaster")
                            ParentMasterCheckedForExistence = True
                        End If

                        If ParentMasterExists Then
                            ' OleDb placeholders are positional, so parameters must be added in
                            ' the order sno then DbID; their names are ignored. ParentNodeDr is
                            ' reused for the master result.
                            mcomd = New OleDbCommand("select * from ParentMaster where sno=? and DbID=?", mConStr1)
                            mcomd.Parameters.AddWithValue("@sno", ParentNodeSerialNo)
                            mcomd.Parameters.AddWithValue("@DbID", ParentNodeDbId)
                            ParentNodeDr = mcomd.ExecuteReader
                        Else
                            ' With no ParentMaster the child's pair cannot be matched, so the
                            ' table is created, the child's pair removed and CopydbEffect set for
                            ' later calls on this instance.
                            mcomd = New OleDbCommand("CREATE TABLE ParentMaster ( sno integer, DbID VARCHAR(255))", mConStr1)
                            mcomd.ExecuteNonQuery()
                            mcomd.Dispose()
                            ParentMasterExists = True
                            ParentMasterCheckedForExistence = True

                            If ParentNodeDr.IsClosed = False Then
                                ParentNodeDr.Close()
                            End If

                            mcomd = New OleDbCommand("delete * from ParentNode", cConStr1)
                            mcomd.ExecuteNonQuery()
                            mcomd.Dispose()

                            CopydbEffect = True
                            mConStr1.Close()
                            cConStr1.Close()
                            Return True
                        End If

                    Catch ex As Exception
                        ' Reading ParentMaster failed; same recovery as the missing-table branch.
                        ' If creation also fails, execution continues with whatever ParentNodeDr
                        ' holds.
                        Try
                            mcomd = New OleDbCommand("CREATE TABLE ParentMaster ( sno integer, DbID VARCHAR(255))", mConStr1)
                            mcomd.ExecuteNonQuery()
                            mcomd.Dispose()
                            ParentMasterExists = True
                            ParentMasterCheckedForExistence = True

                            If ParentNodeDr.IsClosed = False Then
                                ParentNodeDr.Close()
                            End If

                            mcomd = New OleDbCommand("delete * from ParentNode", cConStr1)
                            mcomd.ExecuteNonQuery()
                            mcomd.Dispose()

                            CopydbEffect = True
                            mConStr1.Close()
                            cConStr1.Close()
                            Return True
                        Catch
                        End Try
                    End Try

                    ' A matching master row confirms the link; only this path and a completed
                    ' registration are remembered in the cache.
                    If ParentNodeDr.HasRows Then
                        mcomd.Dispose()
                        If ParentNodeDr.IsClosed = False Then
                            ParentNodeDr.Close()
                        End If
                        mConStr1.Close()
                        cConStr1.Close()
                        DatabaseParentValidationCache.Remember(mConStr, cConStr)
                        Return True
                    Else
                        mcomd.Dispose()
                        If ParentNodeDr.IsClosed = False Then
                            ParentNodeDr.Close()
                        End If
                        Try
                            ' No match: an empty ParentMaster sets CopydbEffect and clears the
                            ' child's pair, while a non-empty one leaves ParentNode untouched.
                            ' Either way True is returned without caching, so the next call checks
                            ' again.
                            mcomd = New OleDbCommand("select count(sno) from ParentMaster", mConStr1)

                            If CInt(mcomd.ExecuteScalar) = 0 Then
                                CopydbEffect = True
                            End If
                            mcomd.Dispose()

                            If CopydbEffect Then
                                mcomd = New OleDbCommand("delete * from ParentNode", cConStr1)
                                mcomd.ExecuteNonQuery()
                                mcomd.Dispose()
                            End If
                            mConStr1.Close()
                            cConStr1.Close()
                            Return True
                        Catch ex As Exception
                        End Try

                        ' Reached only when counting ParentMaster rows fails; this is the sole
                        ' False result.
                        mConStr1.Close()
                        cConStr1.Close()

                        Return False
                    End If
                Else
                    mcomd.Dispose()
                    If ParentNodeDr.IsClosed = False Then
                        ParentNodeDr.Close()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Try
            ' Next serial: when ParentMaster is empty max(sno) is null and iif yields 1; with rows
            ' up to sno 7 it yields 8.
            mcomd = New OleDbCommand("select iif (max(sno) is null,1,max(sno) + 1)  from ParentMaster", mConStr1)

            If ParentMasterCheckedForExistence = False Then
                ParentMasterExists = TableExistsOnOpenConnection(mConStr1, "ParentMaster")
                ParentMasterCheckedForExistence = True
            End If

            If ParentMasterExists Then
                ' ExecuteScalar returns Object, implicitly converted to Integer; SerialNo keeps
                ' its initial 1 if ParentMaster is absent.
                SerialNo = mcomd.ExecuteScalar
                mcomd.Dispose()
            End If
        Catch Exx As Exception
            ' The query failed: create ParentMaster and start numbering at 1.
            Try
                mcomd = New OleDbCommand("CREATE TABLE ParentMaster ( sno integer, DbID VARCHAR(255))", mConStr1)
                mcomd.ExecuteNonQuery()
                mcomd.Dispose()
                ParentMasterExists = True
                ParentMasterCheckedForExistence = True
                SerialNo = 1
            Catch edd As Exception

            End Try
        End Try

        DbId = String.Empty
        Try
            ' "N" formats the GUID as 32 hexadecimal digits without hyphens, which fits the
            ' VARCHAR(255) DbID column.
            DbId = Guid.NewGuid().ToString("N")
        Catch
        End Try

        Try
            ' Registers the new pair in the master first; the insert runs only when ParentMaster
            ' is known or found to exist.
            mcomd = New OleDbCommand("insert into ParentMaster(sno, DbID)values(?, ?)", mConStr1)
            mcomd.Parameters.AddWithValue("@sno", SerialNo)
            mcomd.Parameters.AddWithValue("@DbID", DbId)

            If ParentMasterCheckedForExistence = False Then
                ParentMasterExists = TableExistsOnOpenConnection(mConStr1, "ParentMaster")
                ParentMasterCheckedForExistence = True
            End If

            If ParentMasterExists Then
                mcomd.ExecuteNonQuery()
                mcomd.Dispose()
            End If
        Catch exd As Exception
        End Try

        Try
            ' Clears the child's old rows before writing the new pair, so a later call's first-row
            ' read gets this pair.
            mcomd = New OleDbCommand("delete * from ParentNode", cConStr1)

            If IO.File.Exists(cConStr1.DataSource) Then
                If ParentNodeCheckedForExistence = False Then
                    ParentNodeExists = TableExistsOnOpenConnection(cConStr1, "ParentNode")
                    ParentNodeCheckedForExistence = True
                End If

                If ParentNodeExists Then
                    mcomd.ExecuteNonQuery()
                End If
            End If
            mcomd.Dispose()
        Catch
        End Try

        Try
            ' Stores the same serial and identifier in the child so future calls can find them in
            ' ParentMaster.
            mcomd = New OleDbCommand("insert into ParentNode(sno, DbID)values(?, ?)", cConStr1)
            mcomd.Parameters.AddWithValue("@sno", SerialNo)
            mcomd.Parameters.AddWithValue("@DbID", DbId)

            If IO.File.Exists(cConStr1.DataSource) Then
                If ParentNodeCheckedForExistence = False Then
                    ParentNodeExists = TableExistsOnOpenConnection(cConStr1, "ParentNode")
                    ParentNodeCheckedForExistence = True
                End If

                If ParentNodeExists Then
                    mcomd.ExecuteNonQuery()
                End If
            End If
            mcomd.Dispose()
        Catch
        End Try

        Try
            mConStr1.Close()
            cConStr1.Close()
        Catch
        End Try

        ' Recorded whether or not the inserts above succeeded, since their errors are caught;
        ' later calls with these strings return True at once.
        DatabaseParentValidationCache.Remember(mConStr, cConStr)
        Return True
    End Function

End Class
