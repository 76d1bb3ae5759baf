' Releases the lock row kept in XXX for the current computer, user and window, then may clear
' leftover tempinvoice rows for that serial. The old serial is read from P_Sbox before Nbox's text
' replaces it. An ADO.NET query first checks that the lock exists, and only then is DAO used to
' delete it.
Partial Module Sk_ModGlobalForDAO
    Public Function SK_CheckMultiStrSnoDAOForSale(ByRef Nbox As System.Windows.Forms.TextBox, ByRef P_Sbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByVal asWindowID As Integer = 0)
        Dim M_Rsr As Microsoft.Office.Interop.Access.Dao.Recordset
        On Error GoTo L0
        Dim M_CLN As String = String.Empty, M_Ok As Integer
        Dim M_Str As String = String.Empty
        Dim M_Sno2 As String = String.Empty
        Dim M_ComputerName As String = String.Empty
        M_ComputerName = pms.ComputerName
        M_Sno2 = P_Sbox.Text.Trim
        P_Sbox.Text = Nbox.Text
        ' An empty old serial means there is no lock to release.
        If M_Sno2 = "" Then Exit Function
        ' The lock key is Tbl followed by the serial; for example, "S" and "105" give "S105".
        M_Str = Tbl & M_Sno2
        Dim strQueryIns As String = String.Empty
        strQueryIns = "Select * from " & "XXX" & " Where Sno = '" & Replace(M_Str, "'", "''") & "' and cl='" & Replace(M_ComputerName, "'", "''") & "'" & " and loggedinuser='" & Replace(pms.LoginOperator, "'", "''") & "'  and windowid='" & asWindowID.ToString & "'" & ""
        Dim dtRef3 As DataTable = KbModCommonForAll.pmsFillDataTable(strQueryIns, pms.G_Con.ConnectionString)
        ' When the check finds no rows, M_Rsr stays Nothing and the block below is skipped.
        If Not dtRef3 Is Nothing AndAlso dtRef3.Rows.Count > 0 Then M_Rsr = P_Db.OpenRecordset(strQueryIns, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not M_Rsr Is Nothing Then
            M_Ok = M_Rsr.RecordCount
            If M_Ok > 0 Then
                If M_Rsr.Fields("CL").Value.ToString <> "" Then
                    M_CLN = M_Rsr.Fields("CL").Value.ToString.Trim
                End If
                ' The row is deleted only if its CL value matches this computer's name, with
                ' spaces trimmed from both.
                If M_CLN.Trim = M_ComputerName.Trim Then M_Rsr.Delete()
                'If Pms is running from a node then don't run this part of SQL on SQL Server
                If Module1.RunFromNode = False Then
                    If KbModCommonForAll.TableExists_GetSchema("tempinvoice", pms.G_Con.ConnectionString) = True Then
                        ' Keeps rows whose serial is still listed in XXX as SALE or already saved
                        ' in sale.
                        strQueryIns = "delete * from tempinvoice where invno not in (select no from xxx where itype='SALE') and invno not in (select invno from sale where " & "INVNO='" & Replace(M_Sno2, "'", "''") & "') AND INVNO='" & Replace(M_Sno2, "'", "''") & "'"
                        P_Db.Execute(strQueryIns)
                    End If
                End If
            End If
            M_Rsr.Close()
        End If
        Exit Function
L0:
        ' Any error moves on to the next statement, so a failed step is skipped without notice.
        Resume Next
    End Function

End Module
