''' <summary>
''' Holds export and sync helpers that depend on shared settings in pms and on rows from a parameter
''' table. dmAllowAdminApp reads the AllowAdminApp parameter into pms.allowAppAdmin, and most of the
''' dm...Xml, stock and upload procedures test that flag before doing anything. Two procedures touch
''' files or processes. The PMS-IE launcher passes the pms connection strings and the registration
''' number on its command line. The code-list editor removes a product code from
''' upload\codeListImg.xml and rewrites that file. The invoice and order file functions hand back an
''' empty string.
''' </summary>
Module AutoExport
    ''' <summary>
    ''' Returns an empty string, so callers get no invoice SQL or file text from it.
    ''' </summary>
    Public Function dmCreateSaleInvoiceFile(ByVal invno As String, ByVal Constr As String) As String
        On Error Resume Next
        Dim msql As String = String.Empty
        dmCreateSaleInvoiceFile = msql
        msql = Nothing
    End Function
    ''' <summary>
    ''' Returns an empty string, the same as the invoice version.
    ''' </summary>
    Public Function dmCreateOrderFile(ByVal invno As String, ByVal Constr As String) As String
        On Error Resume Next
        Dim msql As String = String.Empty
        dmCreateOrderFile = msql
        msql = Nothing
    End Function
    ''' <summary>
    ''' Starts PMS-IE.exe from the application folder, but only when that file exists there, passing
    ''' it a single argument string built from pms settings.
    ''' </summary>
    Public Sub dmOpenPMSIE_EXE(ByVal Constr As String)
        Dim AppPath As String = ""
        AppPath = Application.StartupPath

        Dim pName() As Process
        pName = Process.GetProcessesByName("PMS-IE")

        MessageBox.Show("from pms - " & asMdlXML.RegistrationNo)
        ' The receiving program splits on these separators: connections a, b, c and registration R
        ' give "a|PMS|b|PMS|c`PMS`R".
        Dim msql = pms.ADOStrcnn & "|PMS|" & pms.ADOStrcnn4 & "|PMS|" & pms.ADOStrcnn3 & "`PMS`" & asMdlXML.RegistrationNo
        If IO.File.Exists(AppPath & "\" & "PMS-IE.exe") Then
            ' Shell with Wait set to False returns at once instead of waiting for PMS-IE to exit.
            Shell(AppPath & "\" & "PMS-IE.exe " & msql, vbNormalFocus, False)
        End If

    End Sub
    Public Sub dmEnableAutoNotifyIE(ByVal afterSec As Short, ByVal Constr As String)
        On Error Resume Next
        Dim interval As Integer = afterSec * 1000
        interval = 0
    End Sub

    ''' <summary>
    ''' Only a table name equal to PRODUCT, in any letter case, reaches the code-list editor; any
    ''' other name does nothing.
    ''' </summary>
    Public Sub dmDeleteModifiedCodeFromXml_WebSync(ByVal Code As String, ByVal tabName As String)
        On Error Resume Next
        If tabName.ToUpper = "PRODUCT" Then dmDelModifiedCodeProductImage_XMLList(Code, tabName)
    End Sub
    ''' <summary>
    ''' Removes one code from the comma-separated CodeList of rows whose TableName matches the given
    ''' table in any letter case, then writes the rows back to the same file.
    ''' </summary>
    Public Sub dmDelModifiedCodeProductImage_XMLList(ByVal code As String, ByVal TableName As String)
        ' DT supplies the two-column schema. RDT clones it so ReadXml maps the file's TableName
        ' and CodeList into columns 0 and 1, while DT collects the rows to be written.
        Dim DT As New DataTable("Table1")
        DT.Columns.Add("TableName")
        DT.Columns.Add("CodeList")

        Dim C_List As String = String.Empty
        Dim DR As DataRow
        Dim RDT As New DataTable
        RDT = DT.Clone
        Dim SplitName As String()
        Dim SplitList As String = String.Empty

        ' With no file there is nothing to edit, so the sub returns without creating one.
        If IO.File.Exists(Application.StartupPath & "\upload\codeListImg.xml") = True Then
            RDT.ReadXml(Application.StartupPath & "\upload\codeListImg.xml")
        Else
            Exit Sub
        End If

        Try
            If RDT.Rows.Count > 0 Then
                For I As Integer = 0 To RDT.Rows.Count - 1
                    ' Rows with a null or empty TableName are skipped, so they are left out of the
                    ' rewritten file.
                    If IsDBNull(RDT.Rows(I).Item(0)) = True Or RDT.Rows(I).Item(0).ToString = "" Then Continue For

                    If RDT.Rows(I).Item(0).ToString.ToUpper = TableName.ToUpper Then
                        ' For a file with a single PRODUCT row, a CodeList of "A1,B2,C3" with code
                        ' "B2" becomes "A1,C3"; every copy of the code is dropped.
                        SplitName = Split(RDT.Rows(I).Item(1), ",")
                        If SplitName.Length > 0 Then
                            For Z As Long = 0 To SplitName.Length - 1

                                If SplitName(Z) = code Then
                                    Continue For
                                Else
                                    If SplitList = "" Then
                                        SplitList = SplitName(Z)
                                    Else
                                        SplitList = SplitList & "," & SplitName(Z)
                                    End If

                                End If
                            Next
                            DR = DT.NewRow
                            DR(0) = RDT.Rows(I).Item(0)
                            DR(1) = SplitList
                            DT.Rows.Add(DR)
                        End If
                    Else
                        ' Rows belonging to other tables are copied over unchanged.
                        DR = DT.NewRow
                        DR(0) = RDT.Rows(I).Item(0)
                        DR(1) = RDT.Rows(I).Item(1)
                        DT.Rows.Add(DR)
                    End If
                Next

            End If
            ' The file is rewritten even when no code was removed; any exception lands in the
            ' empty Catch, so callers get no sign of failure.
            DT.WriteXml(Application.StartupPath & "\upload\codeListImg.xml")

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Like the procedures after it, this only checks pms.allowAppAdmin, which dmAllowAdminApp
    ''' sets, and takes no further action either way.
    ''' </summary>
    Public Sub dmCreateSaleXml(ByVal sno As String)
        On Error Resume Next

        If pms.allowAppAdmin = True Then


        End If

    End Sub
    Public Sub dmCreateMoneyXml(ByVal sno As String)
        On Error Resume Next


    End Sub
    Public Sub dmCreatePurchaseXml(ByVal sno As String)
        On Error Resume Next

        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateTinXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateToutXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then
        End If
    End Sub
    Public Sub dmCreateCreditXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateDebitXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreatePackXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateShortageXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then
        End If
    End Sub
    Public Sub dmCreateSurplusXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then


        End If
    End Sub
    Public Sub dmCreateReplaceInXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateReplaceOutXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateHoldXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateReleaseXml(ByVal sno As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateXmlFileForDeletedInvoices(ByVal invno As String, ByVal entryName As String, ByVal pkCokName As String, ByVal colType As String)
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    Public Sub dmCreateCommonStockFileToSync(ByVal msql As String, Optional dmPnoList As String = "")
        If pms.allowAppAdmin = True Then

        End If

    End Sub
    ''' <summary>
    ''' Returns an empty string as an Object whatever the flag says, and leaves its ByRef arguments
    ''' unchanged.
    ''' </summary>
    Public Function dmGetProductListFromDeletedInvoices(ByRef invno As String, ByRef entryName As String, ByRef pkCokName As String)
        Dim MSQL As String = String.Empty
        If pms.allowAppAdmin = True Then
        End If
        dmGetProductListFromDeletedInvoices = MSQL
        MSQL = Nothing
    End Function
    Public Sub enable_AutoUploadXMLFILE(ByVal Interval As Double, ByVal Constr As String)
        On Error Resume Next
        If pms.allowAppAdmin = True Then

        End If
    End Sub
    ''' <summary>
    ''' The answer goes into pms.allowAppAdmin rather than the return value. The flag becomes True
    ''' when the parameter table has a row with FieldName1 AllowAdminApp and FieldValue1 1. Call
    ''' this before the flag-checking procedures so they see the current setting.
    ''' </summary>
    Public Function dmAllowAdminApp() As Boolean
        On Error Resume Next
        Dim MDT1() As DataRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='AllowAdminApp' and FieldValue1=1", False, 0, False)

        If MDT1.Length > 0 Then
            pms.allowAppAdmin = True
        Else
            pms.allowAppAdmin = False
        End If

    End Function
    ''' <summary>
    ''' Uses the same parameter lookup for AllowApp, but returns the answer and changes no shared
    ''' state.
    ''' </summary>
    Public Function dmAllowOrderApp() As Boolean
        On Error Resume Next
        Dim MDT1() As DataRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='AllowApp' and FieldValue1=1", False, 0, False)

        If MDT1.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function dmLoadOperator()
        On Error Resume Next

    End Function

    Public Function dmOpenCustomerPanel() As String
        On Error Resume Next

    End Function


    Public Function dmAutoDownloadUpdateInfo()
        On Error Resume Next
        ' Looks up AutoUpdateInfo the same way; a match leads to no further action.
        Dim MDT1() As DataRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='AutoUpdateInfo' and FieldValue1=1", False, 0, False)

        If MDT1.Length > 0 Then

        End If
    End Function
    Public Sub dmOpenIMSPATCH_EXE()
        On Error Resume Next


    End Sub

End Module
