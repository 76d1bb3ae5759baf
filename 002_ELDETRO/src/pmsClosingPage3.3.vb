' Prepares the next financial-year data for a closing step and keeps the closing options
' consistent. The three checkbox handlers keep account-wise closing from being selected together
' with the bwo options. CopyAndDeleteSupportiveDatabases works out the current database number
' from the shared fileName and copies the pmsur, pmsTax and pmswt Access files from that number to
' the new one under WArea. It then opens each copy with the shared password D_pwd and empties its
' tables. NotClearableTablesForURDatabase supplies the pmsur tables that keep their rows, and the
' routine returns a text log of what was cleared and any errors.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports ADODB

Partial Public Class pmsClosingPage3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ticking either bwo box clears account-wise closing. Neither bwo handler touches the other
    ''' bwo box, so both can be ticked at once.
    ''' </summary>
    Private Sub chkbwoparty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbwoparty.CheckedChanged
        If chkbwoparty.Checked = True Then
            chkacwiseclosing.Checked = False
        End If
    End Sub

    Private Sub chkbwocompany_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbwocompany.CheckedChanged
        If chkbwocompany.Checked = True Then
            chkacwiseclosing.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' This is the reverse rule: account-wise closing turns off both bwo boxes. Unticking them
    ''' fires their handlers, but those act only when a box becomes checked, so the events do not
    ''' loop.
    ''' </summary>
    Private Sub chkacwiseclosing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkacwiseclosing.CheckedChanged
        If chkacwiseclosing.Checked = True Then
            chkbwoparty.Checked = False
            chkbwocompany.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sets backupcomplite to 2, then swaps this form for pmsClosingPage2. On Error Resume Next
    ''' lets a failure in either call pass without any message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        backupcomplite = 2
        Me.Hide()
        pmsClosingPage2.Show()

    End Sub
    ''' <summary>
    ''' Builds a new list on each call, with every name in upper case. Callers must upper-case table
    ''' names before comparing. PURCHASEPLAN and IMPEXDATAPLAN each appear twice, which does not
    ''' change an IndexOf membership test.
    ''' </summary>
    Public Function NotClearableTables() As ArrayList
        Dim alNotClearableTables As New ArrayList()
        alNotClearableTables.Add("GROUPACCOUNT")
        alNotClearableTables.Add("COMPANY")
        alNotClearableTables.Add("CONFIG")
        alNotClearableTables.Add("DISTRIBUTIONPARAMETER")
        alNotClearableTables.Add("LETTER")
        alNotClearableTables.Add("OPENINGBALANCE")
        alNotClearableTables.Add("PARTY")
        alNotClearableTables.Add("PRODUCT")
        alNotClearableTables.Add("PRODSTOCKOPENING")
        alNotClearableTables.Add("AREA")
        alNotClearableTables.Add("ASM")
        alNotClearableTables.Add("COMP")
        alNotClearableTables.Add("DISCOUNT")
        alNotClearableTables.Add("DISTRICT")
        alNotClearableTables.Add("DSM")
        alNotClearableTables.Add("GROUP")
        alNotClearableTables.Add("MASTER")
        alNotClearableTables.Add("LETTERMASTER")
        alNotClearableTables.Add("MESSAGE")
        alNotClearableTables.Add("MSR")
        alNotClearableTables.Add("PARAMETER")
        alNotClearableTables.Add("PRODCOMPDETAIL")
        alNotClearableTables.Add("PURCHASEPLAN")
        alNotClearableTables.Add("REPORT")
        alNotClearableTables.Add("REPORTDETAIL")
        alNotClearableTables.Add("RSM")
        alNotClearableTables.Add("SCHEME")
        alNotClearableTables.Add("STATE")
        alNotClearableTables.Add("STOCK")
        alNotClearableTables.Add("TAX")
        alNotClearableTables.Add("TAXPLAN")
        alNotClearableTables.Add("TAXPLANSTRUCTURE")
        alNotClearableTables.Add("UNIT")
        alNotClearableTables.Add("MDI_MENU")
        alNotClearableTables.Add("REPORTF6_MENU")
        alNotClearableTables.Add("REPORTF7_MENU")
        alNotClearableTables.Add("BILLSERIES")
        alNotClearableTables.Add("DISTRIBUTIONPARA")
        alNotClearableTables.Add("OPERATOR")
        alNotClearableTables.Add("OPERATORRIGHT")
        alNotClearableTables.Add("OPERATORGROUP")
        alNotClearableTables.Add("OPERATORGROUPRIGHT")
        alNotClearableTables.Add("GODOWN")
        alNotClearableTables.Add("BACKUPINFO")
        alNotClearableTables.Add("COMMISSION")
        alNotClearableTables.Add("COMMISSIONDETAIL")
        alNotClearableTables.Add("EPLAN")
        alNotClearableTables.Add("HEADDETAIL")
        alNotClearableTables.Add("INVALIDCHAR")
        alNotClearableTables.Add("MLEDGER")
        alNotClearableTables.Add("MLEDGERDETAIL")
        alNotClearableTables.Add("NMASTER")
        alNotClearableTables.Add("PARTYCREDITDETAIL")
        alNotClearableTables.Add("PARTYDETAIL")
        alNotClearableTables.Add("PARTYDETAILRATE")
        alNotClearableTables.Add("PARTYDETAILTAX")
        alNotClearableTables.Add("PARTYPRODRATE")
        alNotClearableTables.Add("PCOPYMASTER")
        alNotClearableTables.Add("PRODSELECTION")
        alNotClearableTables.Add("PRODSUPPLIER")
        alNotClearableTables.Add("PRODUCTDETAIL")
        alNotClearableTables.Add("PRODUCTTARGETPER")
        alNotClearableTables.Add("QCMASTER")
        alNotClearableTables.Add("QCMASTERDETAIL")
        alNotClearableTables.Add("QCMASTERGRIDDATA")
        alNotClearableTables.Add("SALETYPE")
        alNotClearableTables.Add("SIZEMASTER")
        alNotClearableTables.Add("SQLMASTER")
        alNotClearableTables.Add("STATEMASTER")
        alNotClearableTables.Add("VCHCRTYPEDETAIL")
        alNotClearableTables.Add("VCHDRTYPEDETAIL")
        alNotClearableTables.Add("VCHTYPE")
        alNotClearableTables.Add("CUSPARTY")
        alNotClearableTables.Add("GRIDDATA")
        alNotClearableTables.Add("IMPEXDATA")
        alNotClearableTables.Add("IMPEXDATADETAIL")
        alNotClearableTables.Add("IMPEXDATAPLAN")
        alNotClearableTables.Add("LEVELPRODUCTS")
        alNotClearableTables.Add("PRODLEVEL1")
        alNotClearableTables.Add("PRODLEVEL2")
        alNotClearableTables.Add("PRODLEVEL3")
        alNotClearableTables.Add("PRODLEVEL4")
        alNotClearableTables.Add("PURCHASEPLAN")
        alNotClearableTables.Add("PARTYDETAILEXTRAADJ")
        alNotClearableTables.Add("PARAMETER2")
        alNotClearableTables.Add("MAILSMS")
        alNotClearableTables.Add("MAILSMSLIST")
        alNotClearableTables.Add("TAXSTRUCTURE")
        alNotClearableTables.Add("FESTIVAL")
        alNotClearableTables.Add("SSAVERSETTING")
        alNotClearableTables.Add("MAILSMSSETTING")
        alNotClearableTables.Add("SMSMESSAGETEXTSETTING")
        alNotClearableTables.Add("SMSSHORTCODE")
        alNotClearableTables.Add("VEHICLEMASTER")
        alNotClearableTables.Add("VEHICLEPARTYDETAILS")
        alNotClearableTables.Add("SALEPLAN")
        alNotClearableTables.Add("SALEPLANCOMPANY")
        alNotClearableTables.Add("SALEPLETAIL")
        alNotClearableTables.Add("CONTACTBOOK")
        alNotClearableTables.Add("COUPON")
        alNotClearableTables.Add("COUPON1")
        alNotClearableTables.Add("COUPON1DETAIL")
        alNotClearableTables.Add("COUPONDETAIL")
        alNotClearableTables.Add("CPANELDATA")
        alNotClearableTables.Add("CPANELMASTER")
        alNotClearableTables.Add("CUSTOMREPORT")
        alNotClearableTables.Add("EMI")
        alNotClearableTables.Add("EMIDETAIL")
        alNotClearableTables.Add("FILEUPLOADSETTING_AI")
        alNotClearableTables.Add("EXPORTDETAIL_AI")
        alNotClearableTables.Add("IMPEXDATAPLAN")
        alNotClearableTables.Add("LOYALTYCARDTYPE")
        alNotClearableTables.Add("LOYALTYCHOICE")
        alNotClearableTables.Add("LOYALTYPARTY")
        alNotClearableTables.Add("PARTYDETAILCOMPANYFORPROD")
        alNotClearableTables.Add("PARTYSHARE")
        alNotClearableTables.Add("PARTYSHAREDETAIL")
        alNotClearableTables.Add("PASSBOOKLINE")
        alNotClearableTables.Add("PMSIE_FILESETTING")
        alNotClearableTables.Add("PMSIE_PRDMAP")
        alNotClearableTables.Add("PRODGROUPTYPE")
        alNotClearableTables.Add("PURCHASEPLANCOMPANY")
        alNotClearableTables.Add("PURCHASEPLETAIL")
        alNotClearableTables.Add("PURCHASETYPE")
        alNotClearableTables.Add("BATCHTABLE")
        alNotClearableTables.Add("BATCHTABLEDETAIL1")
        alNotClearableTables.Add("BATCHTABLEDETAIL2")
        alNotClearableTables.Add("ACCOUNTGROUPHEAD")
        alNotClearableTables.Add("ACCOUNTGROUPHEADDETAILS")
        alNotClearableTables.Add("DOCTOR")
        alNotClearableTables.Add("LODGEANDINOUTSIDE")
        alNotClearableTables.Add("PROPERTYBLOCKMASTER")
        alNotClearableTables.Add("PROPERTYFLATTYPEMASTER")
        alNotClearableTables.Add("PROPERTYMASTER")
        alNotClearableTables.Add("SUBSUPPLYTYPE")
        alNotClearableTables.Add("SUBSUPPLYTYPEDETAILS")
        alNotClearableTables.Add("TAXNAMEMAPPING")
        alNotClearableTables.Add("UNITNAME")
        alNotClearableTables.Add("UNITDETAIL")
        Return alNotClearableTables
    End Function

    ''' <summary>
    ''' CopyAndDeleteSupportiveDatabases keeps the rows of these tables when it empties the copied
    ''' pmsur database, and every other table there is cleared. The entries are upper case to match
    ''' the upper-cased names it compares against.
    ''' </summary>
    Public Function NotClearableTablesForURDatabase() As ArrayList
        Dim alNotClearableTables As New ArrayList()
        alNotClearableTables.Add("COMPCHEMICAL")
        alNotClearableTables.Add("COMPCHEMICALCONTRAINDDETAIL")
        alNotClearableTables.Add("COMPCHEMICALDOSAGEDETAIL")
        alNotClearableTables.Add("COMPCHEMICALINDDETAIL")
        alNotClearableTables.Add("COMPCHEMICALSIDEEFFECTDETAIL")
        alNotClearableTables.Add("COMPCONTRAIND")
        alNotClearableTables.Add("COMPDIAGNOSIS")
        alNotClearableTables.Add("COMPDOSAGE")
        alNotClearableTables.Add("COMPDRUGGROUP")
        alNotClearableTables.Add("COMPINDICATION")
        alNotClearableTables.Add("COMPSIDEEFFECT")
        alNotClearableTables.Add("DIAGDONEMASTER")
        alNotClearableTables.Add("DIAGMASTER")
        alNotClearableTables.Add("DISCWISERATECHANGE")
        alNotClearableTables.Add("DISCWISERATECHANGEDETAIL")
        alNotClearableTables.Add("DOSAGE")
        alNotClearableTables.Add("MEDICINERECOMMENDED")
        alNotClearableTables.Add("OPERATOR")
        alNotClearableTables.Add("OPERATORGROUP")
        alNotClearableTables.Add("OPERATORGROUPRIGHT")
        alNotClearableTables.Add("OPERATORRIGHT")
        alNotClearableTables.Add("PARTYBIOMETRICDETAIL")
        alNotClearableTables.Add("PATIENT")
        alNotClearableTables.Add("PRECAUTIONMASTER")
        alNotClearableTables.Add("PRESCRIPTIONDIAGNOSISDETAIL")
        alNotClearableTables.Add("PROBLEMMASTER")
        alNotClearableTables.Add("PURIMPORTSETTING")
        alNotClearableTables.Add("SMSTEMPLATE")
        Return alNotClearableTables
    End Function

    ''' <summary>
    ''' when company record to be cleared for new company beginning 
    ''' </summary>
    Public Function CopyAndDeleteSupportiveDatabases(ByVal NewdbNo As Integer) As String
        ' If the maintenance check fails, this returns a message at once, before any path is built
        ' or any file is deleted or copied.
        If Not JK_CanRunServerDatabaseMaintenance("Financial Year Support Database Creation", True) Then
            Return "Blocked: server database location required."
        End If
        ' From here on, any runtime error jumps to L0. There the message is appended to the log
        ' and execution resumes at the next statement, so one failure does not stop the remaining
        ' copies and clears.
        On Error GoTo L0
        Dim CommandText As String = String.Empty
        Dim path As String
        Dim Isc As Integer
        path = fileName.ToUpper
        ' Isc is the number left in the last path segment once "PMS" is removed. For example,
        ' C:\DATA\pms5 becomes PMS5, then "5", so Isc is 5. If the segment still holds other text,
        ' such as an extension, Convert.ToInt16 throws, the error is logged, Isc stays 0, and the
        ' copies then look for files numbered 0.
        Isc = Convert.ToInt16(path.Substring(path.LastIndexOf("\") + 1, path.Length - (path.LastIndexOf("\") + 1)).Replace("PMS", ""))
        Dim readOnlyArea As [Object] = String.Empty
        Dim writableArea As String = String.Empty
        Dim readOnlyTaxArea As [Object] = String.Empty
        Dim writableTaxArea As String = String.Empty

        Dim readOnlywtArea As [Object] = String.Empty
        Dim writablewtArea As String = String.Empty

        ' The targets use the new number and the sources use the current one. With NewdbNo 6 and
        ' Isc 5, WArea\pmsur5.accdb is copied to WArea\pmsur6.accdb, and pmsTax and pmswt follow
        ' the same pattern.
        writableArea = WArea & "\pmsur" & Convert.ToString(NewdbNo.ToString).Trim
        readOnlyArea = WArea & "\pmsur" & Convert.ToString(Isc.ToString).Trim
        writableTaxArea = WArea & "\pmsTax" & Convert.ToString(NewdbNo.ToString).Trim
        readOnlyTaxArea = WArea & "\pmsTax" & Convert.ToString(Isc.ToString).Trim


        writablewtArea = WArea & "\pmswt" & Convert.ToString(NewdbNo.ToString).Trim
        readOnlywtArea = WArea & "\pmswt" & Convert.ToString(Isc.ToString).Trim

        ' Existing targets are removed first because the two-argument File.Copy throws when the
        ' destination already exists. Any earlier copy for the new number is therefore replaced.
        If System.IO.File.Exists(writableArea & ".accdb") Then
            System.IO.File.Delete(writableArea & ".accdb")
        End If

        If System.IO.File.Exists(writableTaxArea & ".accdb") Then
            System.IO.File.Delete(writableTaxArea & ".accdb")
        End If

        If System.IO.File.Exists(writablewtArea & ".accdb") Then
            System.IO.File.Delete(writablewtArea & ".accdb")
        End If


        ' The three copies run in order. A missing source is logged by the error handler, and the
        ' steps after it still run against whatever file is present at the target path.
        System.IO.File.Copy(readOnlyArea & ".accdb", writableArea & ".accdb")
        System.IO.File.Copy(readOnlyTaxArea & ".accdb", writableTaxArea & ".accdb")
        System.IO.File.Copy(readOnlywtArea & ".accdb", writablewtArea & ".accdb")

        Dim oConn As New OleDbConnection

        ' The weight database copy is opened through the ACE OLE DB provider with the shared
        ' password D_pwd. It is cleared completely, with no tables kept.
        oConn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & writablewtArea & ".accdb;Jet OLEDB:Database Password=" & D_pwd & ";")
        oConn.Open()
        Dim dtbl As New DataTable
        ' The fourth restriction value, "TABLE", limits the schema rows to user tables. System
        ' tables and views are never sent a Delete.
        dtbl = oConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim ss As String = String.Empty
        Dim oc As New OleDbCommand
        For Each drow As DataRow In dtbl.Rows
            ' The table name is wrapped in brackets so that names with spaces or reserved words
            ' still form a valid Delete statement. The statement removes all rows but leaves the
            ' table structure in the copy.
            ss = "Delete from " & "[" & drow("table_name") & "]"
            oc = New OleDbCommand(ss, oConn)
            oc.ExecuteNonQuery()
            oc.Dispose()
        Next
        dtbl.Clear()
        dtbl.Dispose()
        oConn.Close()
        ' Each database that is cleared adds one line to the returned log, in processing order:
        ' pmswt, then pmsur, then pmsTax.
        CommandText = CommandText & vbCrLf & writablewtArea & " Recoreds Deleted." & vbCrLf



        oConn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & writableArea & ".accdb;Jet OLEDB:Database Password=" & D_pwd & ";")
        oConn.Open()
        dtbl = oConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        ' Only the pmsur copy is filtered. Master-style tables such as PATIENT and OPERATOR keep
        ' their rows for the new year, and all other tables are emptied.
        Dim alNotClearableTables As ArrayList = NotClearableTablesForURDatabase()
        For Each drow As DataRow In dtbl.Rows
            ' The schema name is upper-cased before lookup, which makes the match case-insensitive
            ' against the upper-case list. The original casing is still used when building the
            ' Delete statement.
            ss = drow("table_name").ToString.ToUpper
            If alNotClearableTables.IndexOf(ss) = -1 Then
                ss = "Delete from " & "[" & drow("table_name") & "]"
                oc = New OleDbCommand(ss, oConn)
                oc.ExecuteNonQuery()
                oc.Dispose()
            End If
        Next
        dtbl.Clear()
        dtbl.Dispose()
        oConn.Close()
        CommandText = CommandText & vbCrLf & writableArea & " Recoreds Deleted." & vbCrLf

        ' The tax database copy is emptied completely, in the same way as the weight database.
        oConn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & writableTaxArea & ".accdb;Jet OLEDB:Database Password=" & D_pwd & ";")
        oConn.Open()
        dtbl = oConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        For Each drow As DataRow In dtbl.Rows
            ss = "Delete from " & "[" & drow("table_name") & "]"
            oc = New OleDbCommand(ss, oConn)
            oc.ExecuteNonQuery()
            oc.Dispose()
        Next
        dtbl.Clear()
        dtbl.Dispose()
        oConn.Close()
        CommandText = CommandText & vbCrLf & writableTaxArea & " Recoreds Deleted." & vbCrLf

        ' On the normal path the log is returned here, so the L0 block runs only after an error
        ' has jumped to it.
        Return CommandText
L0:
        ' Each failure adds its own Error line. Resume Next then carries on from the statement
        ' after the one that failed, so the function can end by returning a log that mixes errors
        ' with the databases that were cleared.
        CommandText = CommandText & vbCrLf & "Error: " & Err.Description & vbCrLf
        Resume Next
    End Function

End Class
