' Sets or clears the posting flags on every row of the transferout and transferin tables, and
' expands an account group list to include every group nested beneath it. The posting pair sends
' four unfiltered updates through Db.Execute, so every row changes each time. The group lookup
' loads GROUPACCOUNT into memory once, then follows GROUPUNDER links one level at a time and
' returns the group numbers as a comma-separated string.
Imports PMSWNET.Pms
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Management

Partial Module PmsUtl

    Public Function PostingInReport()
        ' Errors are skipped, so a failed update leaves the remaining statements running and the
        ' flags can end up partly set.
        On Error Resume Next
        Dim strSql$ = String.Empty
        strSql = "update transferout set postinginaccount = True"
        Db.Execute(strSql)
        strSql = " update transferout set postinginreport = true "
        Db.Execute(strSql)

        strSql = "update transferin set postinginaccount = True"
        Db.Execute(strSql)
        strSql = " update transferin set postinginreport = true "
        Db.Execute(strSql)
        strSql = Nothing
    End Function

    ''' <summary>
    ''' Clears the same four flags that PostingInReport sets, with the same error skipping.
    ''' </summary>
    Public Function UnPostingInReport()
        On Error Resume Next
        Dim strSql$ = String.Empty
        strSql = "update transferout set postinginaccount = false "
        Db.Execute(strSql)
        strSql = " update transferout set postinginreport = false "
        Db.Execute(strSql)

        strSql = "update transferin set postinginaccount = false "
        Db.Execute(strSql)
        strSql = " update transferin set postinginreport = false "
        Db.Execute(strSql)
        strSql = Nothing
    End Function
    ''' <summary>
    ''' acNo must be a comma-separated list of numbers, because it is pasted straight into the
    ''' filter text. The function returns Nothing when the table is empty or nothing matches, and
    ''' returns acNo itself on an exception.
    ''' </summary>
    Function dmGetAllSubAccountGroupNo(ByVal acNo As String) As String
        Dim dtTemp As New DataTable
        Dim dr() As DataRow, drSub() As DataRow
        Dim strSql$ = String.Empty
        Dim da As OleDbDataAdapter
        Dim intMain As New List(Of Integer)
        Try
            strSql = "select groupaccno,groupname,GROUPUNDER from GROUPACCOUNT"
            da = New OleDbDataAdapter(strSql, G_OleCon)
            da.Fill(dtTemp)
            If dtTemp.Rows.Count = 0 Then Return Nothing
            ' The first level holds the given groups plus their direct children.
            dr = dtTemp.Select("groupaccno in (" & acNo & ") or GROUPUNDER in (" & acNo & ")")
            If dr.Length = 0 Then Return Nothing
            Dim acNo1 As String = String.Empty
            For I As Integer = 0 To dr.Length - 1
                intMain.Add(dr(I)("groupaccno"))
                If acNo1.Trim = "" Then
                    acNo1 = dr(I)("groupaccno").ToString()
                Else
                    acNo1 = acNo1 & "," & dr(I)("groupaccno").ToString()
                End If
            Next
            Dim yesFound As Boolean = False
            If acNo1.Trim <> "" Then
                drSub = dtTemp.Select("GROUPUNDER in (" & acNo1 & ")")
                ' Each pass keeps only children not already in intMain, so a group is never added
                ' twice. For example, with acNo "1", group 2 under 1 and group 3 under 2, the
                ' result is "1,2,3".
                Do
                    If yesFound Then
                        drSub = dtTemp.Select("GROUPUNDER in (" & acNo1 & ")")
                        yesFound = False
                    End If
                    acNo1 = String.Empty
                    For I As Integer = 0 To drSub.Length - 1
                        If intMain.Contains(drSub(I)("groupaccno")) = False Then
                            intMain.Add(drSub(I)("groupaccno"))
                            If acNo1.Trim = "" Then
                                acNo1 = drSub(I)("groupaccno").ToString()
                            Else
                                acNo1 = acNo1 & "," & drSub(I)("groupaccno").ToString()
                            End If
                        End If
                    Next
                    If acNo1.Trim = "" Then
                        Exit Do
                    End If
                    Dim drtemp() As DataRow
                    ' This looks ahead for a further level. yesFound makes the next pass reselect
                    ' children of the groups just added.
                    drtemp = dtTemp.Select("GROUPUNDER in (" & acNo1 & ")")
                    If drtemp.Length > 0 Then
                        yesFound = True
                    Else
                        Exit Do
                    End If
                Loop
            End If
            Dim retVal$ = String.Empty
            For Each k As Integer In intMain
                If retVal.Trim = "" Then
                    retVal = k.ToString
                Else
                    retVal = retVal & "," & k.ToString
                End If
            Next
            Return retVal
        Catch ex As Exception
            ' The message is shown and the input is returned, so callers still filter on at least
            ' the given groups.
            MessageBox.Show(ex.Message)
            Return acNo
        End Try
    End Function

End Module
