' Maintenance and lookup helpers for the sales database and the user interface, working mostly
' through the shared ADO connection G_Con and OLE DB connection strings. The sale rebuild reads
' sale and saledetail and stages per-invoice figures in the scratch table temp. It then writes
' amount, discount, gross and rounded-off values back to sale, emptying temp before each staging
' step. Other routines set module-wide flags for later callers: pmsKhusiEnt from parameter2, and
' schemeUsages from the parameter lookup or from detail rows that carry free quantity or a scheme.
' The help launcher reports its outcome as a status code rather than raising errors.
Imports ADODB
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Drawing.Printing
Imports MANTRA.MFS100
Imports MManagerNet
Imports AxMSHierarchicalFlexGridLib
Imports System.Runtime.InteropServices
Imports ZXing
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports Ionic.Zip
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports PmsGuidSourceNet4v2.clsPmsGuidSource
Imports PmsUserRightsNet4v2.clspmsUserRight

Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' True only after rKCheckkhuhiEntryType finds a VIRTUALPRDWORK row with FieldValue1 = 1; False
    ''' until that routine runs.
    ''' </summary>
    Public pmsKhusiEnt As Boolean
    Private Structure FormResizeProfile
        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer
        Dim OnlyGrid As Boolean ' youe sirf grid ko hail kara ga jabke baqi control wese hi rahe gin
        Dim LessW As Integer
        Dim LessH As Integer
        Dim FullScreenFill As Boolean
        Dim FormWidth As Integer
        Dim FormHeight As Integer
    End Structure
    Private Structure OrgListResizeProfile
        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer
        Dim NoFont As Integer
        Dim FormWidth As Integer
        Dim FormHeight As Integer

    End Structure
    ''' <summary>
    ''' Rebuilds sale header totals from saledetail after the user confirms, and runs only when at
    ''' least one invoice's stored gross differs from the recomputed total. Any error jumps to abc
    ''' and shows its description, and statements already executed stay applied.
    ''' </summary>
    Public Sub CheckAndVerifySaleVsSaleDetails()
        On Error GoTo abc
        PmsUtl.WriteUserlog("Discount Verfication Started", "1")
        Dim stMessg As String = String.Empty
        stMessg = "This Operation Will Prepair Amount, Discount, Gross And RoundedOff According To Your Product Entered In Sale Detail." & vbCr _
         & "Do You Want To Continue?" & vbCr & vbCr _
         & "Note: Please Take A Backup Of Your Database Before Running This Tool."
        ' No is the default button, so pressing Enter cancels the operation.
        If MsgBox(stMessg, vbYesNo + vbCritical + vbDefaultButton2, "Sale Preparation") = vbNo Then
            PmsUtl.WriteUserlog("Discount Verfication : User Ignored", "2")
            Exit Sub
        End If

        Dim RsTemp As Recordset
        Dim Sqltemp As String
        Dim inttotalrecord As Short
        RsTemp = New Recordset
        Sqltemp = String.Empty

        ' The expected gross is amount plus product tax plus freight, minus product and cash
        ' discounts, rounded to a whole number by the format mask. For example
        ' 1000+50+20-(30+15.4)=1024.6 formats to 1025, so a stored gross of 1024 is listed.
        Sqltemp = "select invno,invdate,gross,val(format( (amount+prodwisetax+frieght)-(prodwisediscount+cashdiscount),'############0')) from sale where gross <> val(format( (amount+prodwisetax+frieght)-(prodwisediscount+cashdiscount),'############0')) "
        ' Cursor type 3 is a static cursor, which lets RecordCount return the actual row count.
        RsTemp.Open(Sqltemp, G_Con, 3)
        inttotalrecord = RsTemp.RecordCount
        If inttotalrecord = 0 Then
            MsgBox("All The Values In Sale Is Proper.", MsgBoxStyle.Information, "Sale Preparation")
            PmsUtl.WriteUserlog("Discount Verfication: Data Found Proper.", "3")
            If RsTemp.State = 1 Then RsTemp.Close()
            Exit Sub
        End If

        If RsTemp.State = 1 Then RsTemp.Close()


        Sqltemp = "delete from temp"
        G_Con.Execute(Sqltemp)

        ' Sums line amounts per invoice and copies them to sale.amount where they differ. Invoices
        ' with no detail rows find no temp match and keep their amount.
        Sqltemp = "insert into temp (dstring,ddouble) select invno, sum(amount)  from saledetail group by invno"
        G_Con.Execute(Sqltemp)

        Sqltemp = "UPDATE SALE INNER JOIN TEMP ON SALE.INVNO=TEMP.DSTRING SET SALE.AMOUNT=TEMP.DDOUBLE WHERE SALE.AMOUNT<>TEMP.DDOUBLE"
        G_Con.Execute(Sqltemp)

        Sqltemp = "DELETE FROM TEMP"
        G_Con.Execute(Sqltemp)

        ' Adds both detail discount columns per invoice to form the product-wise discount.
        Sqltemp = "INSERT INTO TEMP (DSTRING,DDOUBLE) SELECT INVNO, SUM(DISCOUNT+DISCOUNTRS) FROM SALEDETAIL GROUP BY INVNO"
        G_Con.Execute(Sqltemp)
        Sqltemp = "UPDATE SALE INNER JOIN TEMP ON SALE.INVNO=TEMP.DSTRING SET SALE.PRODWISEDISCOUNT=TEMP.DDOUBLE WHERE SALE.PRODWISEDISCOUNT<>TEMP.DDOUBLE"
        G_Con.Execute(Sqltemp)

        ' Gross is recomputed for every sale row, not only the mismatched ones, using the
        ' corrected amount and discount.
        Sqltemp = "UPDATE SALE SET GROSS=val(format(((AMOUNT+PRODWISETAX)-(PRODWISEDISCOUNT+CASHDISCOUNT))+frieght,'##########0'))"
        G_Con.Execute(Sqltemp)

        Sqltemp = "delete from temp"
        G_Con.Execute(Sqltemp)

        ' Stages the rounded gross (ddouble) beside the unrounded total (ddouble1) for each
        ' invoice, so the rounding difference can be derived next.
        Sqltemp = "INSERT INTO TEMP (DSTRING,DDOUBLE,DDOUBLE1) SELECT INVNO, GROSS, ((AMOUNT+PRODWISETAX)-(PRODWISEDISCOUNT+CASHDISCOUNT))+frieght FROM SALE"
        G_Con.Execute(Sqltemp)

        ' The difference is stored as text with two decimals. For example, gross 1025 against
        ' 1024.6 takes the second branch and stores "-0.40", while equal values leave dstring1
        ' null.
        Sqltemp = "UPDATE TEMP SET DSTRING1=FORMAT(IIF(DDOUBLE<DDOUBLE1,DDOUBLE-DDOUBLE1,DDOUBLE1-DDOUBLE),'######0.00') WHERE DDOUBLE<>DDOUBLE1"
        G_Con.Execute(Sqltemp)

        ' Rows without a rounding difference have a null dstring1 and receive 0.
        Sqltemp = "update  sale inner join temp on sale.invno=temp.dstring set roundedoff=val(iif(dstring1 is null,'0',dstring1))"
        G_Con.Execute(Sqltemp)
        Sqltemp = "update sale set roundedoff=0 where roundedoff is null"
        G_Con.Execute(Sqltemp)
        PmsUtl.WriteUserlog("Discount Verfication Succeeded.", "4")
        MsgBox("Sale Preparation Completed Successfull. Please Verify You Sale Invoices.")

        Exit Sub
abc:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Errors are ignored here. If the open fails, totRecord stays 0 and the flag becomes False;
    ''' the FieldName1 match ignores case.
    ''' </summary>
    Public Sub rKCheckkhuhiEntryType()
        On Error Resume Next
        Dim Sqltemp As String = String.Empty
        Dim RsTemp As New Recordset
        Dim totRecord As Integer = 0
        Sqltemp = "select * from parameter2 where ucase(FieldName1)='VIRTUALPRDWORK' And FieldValue1=1"
        RsTemp.Open(Sqltemp, G_Con, 3, 2)
        totRecord = RsTemp.RecordCount

        If totRecord > 0 Then
            pmsKhusiEnt = True
        Else
            pmsKhusiEnt = False
        End If
    End Sub

    ''' <summary>
    ''' Returns a " [x-y]" suffix built from columns "1" and "2" of the first dtStripTabQty row for
    ''' the batch. It returns an empty string when the table is empty or no row matches. Single
    ''' quotes are doubled so the Select filter stays valid, for example AB'1 filters on
    ''' batchno='AB''1'.
    ''' </summary>
    Public Function getTabStripQtyInfoForBatchBrowser(ByVal batchno As String) As String
        If dtStripTabQty.Rows.Count > 0 Then
            Dim dr() As DataRow = dtStripTabQty.Select("batchno='" & Replace(batchno, "'", "''") & "'")
            If dr.Length > 0 Then
                Return " [" & dr(0)("1").ToString & "-" & dr(0)("2").ToString & "]"
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Reads schemeUsages from the StopSchemeOnBatchBrowser parameter and returns True only when
    ''' that stored value is already 1. When the value is 0, it checks the detail tables; if either
    ''' holds free-quantity or scheme rows, it writes 1 to InTernalPara, sets schemeUsages to 1 and
    ''' reloads the parameter rows.
    ''' </summary>
    Public Function checkSchemeUsages() As Boolean

        Dim sql As String = String.Empty
        Dim cmdPara As Object
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim result As Boolean
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='StopSchemeOnBatchBrowser'")
        If dr.Length > 0 Then schemeUsages = Val(dr(0)("FieldValue1").ToString)

        If schemeUsages = 1 Then
            result = True
        Else
            If schemeUsages = 0 Then
                ' UNION ALL returns two rows, one count per table, and the loop tests each of
                ' them.
                sql = "select  count(*) as cnt from saledetail where freequantity > 0 or  scheme <> '' union  all  select count(*) as cnt from transferoutdetail where freequantity > 0 or  scheme <> ''"
                da = New OleDb.OleDbDataAdapter(sql, ADOStrcnn)
                da.Fill(dt)
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If Val(dt.Rows(i)("cnt").ToString) <> 0 Then
                            sql = "update InTernalPara set FieldValue1=1 where FieldName1='StopSchemeOnBatchBrowser'"
                            Dim conn As New OleDb.OleDbConnection(ADOStrcnn4)
                            conn.Open()
                            cmdPara = New OleDb.OleDbCommand(sql, conn)
                            cmdPara.ExecuteNonQuery()
                            schemeUsages = 1
                            dr = GetParameter2DataTable("fieldname1='StopSchemeOnBatchBrowser'", True)
                            conn.Close()
                        End If
                    Next
                End If
            End If
        End If

        Return result
    End Function
    ''' <summary>
    ''' Opens a file from the Help Files folder under the startup path with its associated program.
    ''' It returns 0 for a blank name, -2 when the folder is missing and -1 when the file is
    ''' missing. Otherwise it returns 1 after the start call, even if that call fails, because
    ''' errors are resumed. Message boxes appear only when ShowMsgBoxOnDisput is True.
    ''' </summary>
    Public Function pmsOpenHelpPDFFile(ByVal FileNameWithExtension As String, Optional ByVal ShowMsgBoxOnDisput As Boolean = False) As Integer
        On Error Resume Next

        If FileNameWithExtension.Trim = "" Then
            If ShowMsgBoxOnDisput = True Then
                MsgBox("Help File Name Not Supplied!" & vbNewLine & "Can Not Start Help File!", vbOKOnly + vbCritical, "PMS Help Assistant")
            End If
            'Return Failed To Start Help File
            Return 0
        End If


        Dim strPath As String = String.Empty

        strPath = System.Windows.Forms.Application.StartupPath & "\Help Files"
        If Directory.Exists(strPath) = False Then
            If ShowMsgBoxOnDisput = True Then
                MsgBox("Help Files Collection Folder ""Help Files"" " & _
                       "Does Not Exists!" & vbNewLine & _
                       "Can Not Start Help File!", _
                       vbOKOnly + vbCritical, "PMS Help Assistant")
            End If
            'Return Invalid Help File Path
            Return -2
        End If
        strPath &= "\" & FileNameWithExtension
        If File.Exists(strPath) = False Then
            If ShowMsgBoxOnDisput = True Then
                MsgBox("Help File """ & FileNameWithExtension & """ " & _
                       "Does Not Exists!" & vbNewLine & _
                       "Can Not Start Help File!", _
                       vbOKOnly + vbCritical, "PMS Help Assistant")
            End If
            'Return Invalid Help File 
            Return -1
        End If
        Process.Start(strPath)
        'Start Help File Successfully
        Return 1
    End Function
End Module
