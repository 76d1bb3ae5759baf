' Module16 holds two routines that read stock movements for one product batch from
' password-protected Access company files. Both build file paths from WArea and open them with
' D_pwd. The first fills a flex grid with every movement line from the open Db and from each file
' listed in companylist, giving each row a total and a running balance. The second returns the
' quantity on one sale or transfer-out line, less what credits give back against that invoice,
' read from one company file. Both put caller values into SQL text with single quotes doubled, and
' both run under On Error Resume Next, so a failed step is passed over and the code goes on with
' the next statement.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6


Imports Microsoft.Office.Interop.Access
Imports System.Math
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports System.Management
Imports System.Web

Partial Module Module16

    ''' <summary>
    ''' Fills target with the movement lines of batch K_Bno of product K_Pno, first from the open Db
    ''' and then from each file named in companylist. Each row gets a total and a running balance.
    ''' Db, WArea and D_pwd must be set before the call.
    ''' </summary>
    Public Sub K_BATCH_WISE_DETAIL_MULTI_YEAR(ByVal K_Bno As Object, ByVal K_Pno As Object, ByVal target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)

        ' A failure such as a listed file that will not open is skipped, so the grid may show only
        ' the rows that could be read.
        On Error Resume Next
        Dim K As Integer = 0
        Dim K_Prefix As String = String.Empty
        Dim k1 As Integer
        Dim K_SqlStr1 As String = String.Empty
        Dim K_SqlStr2 As String = String.Empty
        Dim k11, K2, k12 As Integer
        target.Visible = True
        target.BringToFront()
        target.Focus()
        Dim K_Tarrec1 As DAO.Recordset
        Dim K_Db As DAO.Database = Db

        K_SqlStr1 = "select datafile from companylist order by datafile desc"
        ' The descending order on datafile fixes the order in which the extra files are opened and
        ' queried below.
        K_Tarrec1 = K_Db.OpenRecordset(K_SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' For a DAO dynaset, RecordCount only counts rows reached so far, so here it serves as a
        ' nonzero test; the real count is read after MoveLast.
        K = Val(K_Tarrec1.RecordCount)

        Dim K_Arr1() As DAO.Database
        Dim K_DBArr1() As String
        Dim K_Ubound2 As Integer

        If K > 0 Then
            K_Tarrec1.MoveLast()
            K_Ubound2 = K_Tarrec1.RecordCount
            K_Tarrec1.MoveFirst()

            ' Both arrays get one slot per companylist row. K_DBArr1 holds each path, built as
            ' WArea plus datafile plus .accdb, and K_Arr1 holds the database opened from it.
            ReDim K_DBArr1(K_Ubound2 - 1)
            ReDim K_Arr1(K_Ubound2 - 1)

            k12 = -1
            While Not K_Tarrec1.EOF
                k12 = k12 + 1
                K_DBArr1(k12) = WArea & K_Tarrec1.Fields("datafile").Value & ".accdb"
                K_Tarrec1.MoveNext()
            End While

        End If
        If K_Tarrec1 IsNot Nothing Then
            K_Tarrec1.Close()
        End If
        ' When companylist is empty, K_Ubound2 stays 0, so no extra file is opened here, queried
        ' or closed later.
        If K_Ubound2 > 0 Then
            Dim K_FileCode1, K_uboundarr1 As Integer

            K_uboundarr1 = UBound(K_Arr1)
            For K_FileCode1 = 0 To K_uboundarr1
                ' Each file opens through the first DAO workspace, neither exclusive nor
                ' read-only, with the shared password D_pwd.
                K_Arr1(K_FileCode1) = DAODBEngine_definst.Workspaces(0).OpenDatabase(K_DBArr1(K_FileCode1), False, False, ";pwd=" & D_pwd)
            Next K_FileCode1
        End If



        ' Setting rows and columns to zero first clears all earlier content before the seven
        ' headers go into row 0.
        With target
            .Rows = 0
            .Cols = 0
            .Rows = 1
            .Cols = 7
            .set_TextMatrix(0, 0, "INV NO")
            .set_TextMatrix(0, 1, "INV DATE")
            .set_TextMatrix(0, 2, "QTY")
            .set_TextMatrix(0, 3, "FREE")
            .set_TextMatrix(0, 4, "RPL")
            .set_TextMatrix(0, 5, "TOTAL")
            .set_TextMatrix(0, 6, "BAL.")
            For k1 = 0 To .Cols - 1
                target.set_ColAlignment(k1, 1)
                target.set_ColWidth(k1, 1500)
            Next k1
            ' Every column first gets width 1500, the two leftmost are then set to 1200, and
            ' column 0 is widened to 2000 after the With block, so the final widths are 2000, 1200
            ' and then 1500.
            target.set_ColWidth(0, 1200)
            target.set_ColWidth(1, 1200)
        End With
        target.set_ColWidth(0, 2000)

        ' Single quotes in the batch number are doubled so it can sit inside a SQL literal. The
        ' product number goes in through Val, so a non-numeric K_Pno becomes 0.
        Dim K_BnoText As String = Replace(K_Bno & "", "'", "''")
        Dim K_PnoValue As Double = Val(K_Pno)

        K_SqlStr2 = ""
        ' Five movement kinds are merged with UNION ALL. Each row's first column holds a type tag
        ' and a dash before the invoice or credit number. The union takes its column names from
        ' the first select, which is why the loops can read freequantity and repqty for credit
        ' rows too, and order by invdate sorts the whole union.
        K_SqlStr2 = "select 'SALE-' & saledetail.invno,sale.invdate,saledetail.quantity,saledetail.freequantity,saledetail.repqty from saledetail,sale where pno1=" & K_PnoValue & " and batchno='" & K_BnoText & "' and saledetail.invno=sale.invno " & _
                    " UNION ALL " & _
                    "select 'TOUT-' & transferoutdetail.invno,transferout.invdate,transferoutdetail.quantity,transferoutdetail.freequantity,transferoutdetail.repqty from transferoutdetail,transferout where pno1=" & K_PnoValue & " and batchno='" & K_BnoText & "' and transferoutdetail.invno=transferout.invno " & _
                    " UNION ALL " & _
                    " select 'RPOUT-' & replaceoutdetail.invno,replaceout.invdate,replaceoutdetail.quantity,replaceoutdetail.freequantity,replaceoutdetail.repqty from replaceoutdetail,replaceout where pno1=" & K_PnoValue & " and batchno='" & K_BnoText & "' and replaceoutdetail.invno=replaceout.invno " & _
                    " UNION ALL " & _
                    "select 'RPIN-' & replaceindetail.creditno as[invno],replacein.creditdate as[invdate],replaceindetail.quantity,replaceindetail.quantityfree,replaceindetail.quantityfree as[repqty] from replaceindetail,replacein where pno1=" & K_PnoValue & " and batchno='" & K_BnoText & "' and replaceindetail.creditno=replacein.creditno " & _
                    " UNION ALL " & _
                    "select 'CRD-' & creditdetail.creditno as[invno],credit.creditdate as[invdate],creditdetail.quantity,creditdetail.quantityfree ,creditdetail.quantityfree as[repqty] from creditdetail,credit where pno1=" & K_PnoValue & " and batchno='" & K_BnoText & "' and creditdetail.creditno=credit.creditno order by invdate"

        ' The same SQL runs here against the open Db and later against each extra file, and every
        ' result is appended to the grid.
        K_Tarrec1 = K_Db.OpenRecordset(K_SqlStr2, DAO.RecordsetTypeEnum.dbOpenDynaset)

        K = 0
        K = Val(K_Tarrec1.RecordCount)
        If K > 0 Then

            While Not K_Tarrec1.EOF
                ' Rows are appended one at a time, so k11 is the new row's index and row 0 stays
                ' the header.
                target.Rows = target.Rows + 1
                k11 = target.Rows - 1
                target.set_TextMatrix(k11, 0, K_Tarrec1.Fields(0).Value)
                target.set_TextMatrix(k11, 1, K_Tarrec1.Fields("invdate").Value)
                target.set_TextMatrix(k11, 2, K_Tarrec1.Fields("quantity").Value)
                target.set_TextMatrix(k11, 3, K_Tarrec1.Fields("freequantity").Value)
                target.set_TextMatrix(k11, 4, K_Tarrec1.Fields("repqty").Value)
                ' The text before the dash sets the sign. SALE, TOUT and RPOUT rows add their
                ' total to the balance, and CRD and RPIN rows subtract it; any other tag leaves
                ' columns 5 and 6 blank.
                K_Prefix = K_Find_Prefix(K_Tarrec1.Fields(0).Value, "-")
                If K_Prefix.ToUpper = "SALE" Or K_Prefix.ToUpper = "TOUT" Or K_Prefix.ToUpper = "RPOUT" Then
                    target.set_TextMatrix(k11, 5, Str(Val(target.get_TextMatrix(k11, 2)) + Val(target.get_TextMatrix(k11, 3)) + Val(target.get_TextMatrix(k11, 4))))
                    ' Row 1 has nothing above it, so it starts the balance, negative for a credit,
                    ' and later rows build on the row above. For example, a SALE row with 10, 2
                    ' and 0 gives total 12 and balance 12, and a following CRD row with quantity 3
                    ' and free 0 gives total 3 and balance 9.
                    If k11 > 1 Then
                        target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11 - 1, 6)) + Val(target.get_TextMatrix(k11, 5))))
                    ElseIf k11 = 1 Then
                        target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11, 5))))
                    End If
                ElseIf K_Prefix.ToUpper = "CRD" Or K_Prefix.ToUpper = "RPIN" Then
                    target.set_TextMatrix(k11, 5, Str(Val(target.get_TextMatrix(k11, 2)) + Val(target.get_TextMatrix(k11, 3)) + Val(target.get_TextMatrix(k11, 4))))
                    If k11 > 1 Then
                        target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11 - 1, 6)) - Val(target.get_TextMatrix(k11, 5))))
                    ElseIf k11 = 1 Then
                        ' Str puts a leading space before a positive number, so this text is a
                        ' minus sign, a space and the number; Val skips the space and reads it
                        ' back as negative for the next row.
                        target.set_TextMatrix(k11, 6, "-" & Str(Val(target.get_TextMatrix(k11, 5))))
                    End If
                End If
                K_Tarrec1.MoveNext()
            End While

        End If

        If K_Ubound2 > 0 Then
            ' Each extra file is queried with the same SQL, and the previous recordset is closed
            ' before the next one opens. Balances written in this pass only follow fetch order
            ' across files.
            For K2 = 0 To UBound(K_Arr1)

                If K_Tarrec1 IsNot Nothing Then
                    K_Tarrec1.Close()
                End If


                K_Tarrec1 = K_Arr1(K2).OpenRecordset(K_SqlStr2, DAO.RecordsetTypeEnum.dbOpenDynaset)
                K = 0
                K = Val(K_Tarrec1.RecordCount)
                If K > 0 Then

                    While Not K_Tarrec1.EOF
                        target.Rows = target.Rows + 1
                        k11 = target.Rows - 1
                        target.set_TextMatrix(k11, 0, K_Tarrec1.Fields(0).Value)
                        target.set_TextMatrix(k11, 1, K_Tarrec1.Fields("invdate").Value)
                        target.set_TextMatrix(k11, 2, K_Tarrec1.Fields("quantity").Value)
                        target.set_TextMatrix(k11, 3, K_Tarrec1.Fields("freequantity").Value)
                        target.set_TextMatrix(k11, 4, K_Tarrec1.Fields("repqty").Value)
                        K_Prefix = K_Find_Prefix(K_Tarrec1.Fields(0).Value, "-")
                        If K_Prefix.ToUpper = "SALE" Or K_Prefix.ToUpper = "TOUT" Or K_Prefix.ToUpper = "RPOUT" Then
                            target.set_TextMatrix(k11, 5, Str(Val(target.get_TextMatrix(k11, 2)) + Val(target.get_TextMatrix(k11, 3)) + Val(target.get_TextMatrix(k11, 4))))
                            If k11 > 1 Then
                                target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11 - 1, 6)) + Val(target.get_TextMatrix(k11, 5))))
                            ElseIf k11 = 1 Then
                                target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11, 5))))
                            End If
                        ElseIf K_Prefix.ToUpper = "CRD" Or K_Prefix.ToUpper = "RPIN" Then
                            target.set_TextMatrix(k11, 5, Str(Val(target.get_TextMatrix(k11, 2)) + Val(target.get_TextMatrix(k11, 3)) + Val(target.get_TextMatrix(k11, 4))))
                            If k11 > 1 Then
                                target.set_TextMatrix(k11, 6, Str(Val(target.get_TextMatrix(k11 - 1, 6)) - Val(target.get_TextMatrix(k11, 5))))
                            ElseIf k11 = 1 Then
                                target.set_TextMatrix(k11, 6, "-" & Str(Val(target.get_TextMatrix(k11, 5))))
                            End If
                        End If
                        K_Tarrec1.MoveNext()
                    End While

                End If
            Next K2
            ' The extra databases are closed only after every one has been queried.
            Dim K_FileCode2, K_uboundarr2 As Integer
            K_uboundarr2 = UBound(K_Arr1)
            For K_FileCode2 = 0 To K_uboundarr2
                K_Arr1(K_FileCode2).Close()
                K_Arr1(K_FileCode2) = Nothing
            Next K_FileCode2
        End If
        ' With no data rows the grid gets one blank row, because FixedRows = 1 needs at least one
        ' row below the fixed one.
        If target.Rows = 1 Then
            target.Rows = 2
        End If
        target.FixedRows = 1
        ' After K_CustomDateSort14_08_08 has run on the grid, this loop recomputes every total and
        ' the running balance from top to bottom, so column 6 matches the rows in the order shown
        ' rather than the order they were fetched.
        K_CustomDateSort14_08_08(target, 1, 1)
        For k1 = 1 To target.Rows - 1

            K_Prefix = K_Find_Prefix(target.get_TextMatrix(k1, 0), "-")
            If K_Prefix.ToUpper = "SALE" Or K_Prefix.ToUpper = "TOUT" Or UCase(K_Prefix) = "RPOUT" Then
                target.set_TextMatrix(k1, 5, Str(Val(target.get_TextMatrix(k1, 2)) + Val(target.get_TextMatrix(k1, 3)) + Val(target.get_TextMatrix(k1, 4))))
                If k1 > 1 Then
                    target.set_TextMatrix(k1, 6, Str(Val(target.get_TextMatrix(k1 - 1, 6)) + Val(target.get_TextMatrix(k1, 5))))
                ElseIf k1 = 1 Then
                    target.set_TextMatrix(k1, 6, Str(Val(target.get_TextMatrix(k1, 5))))
                End If
            ElseIf K_Prefix.ToUpper = "CRD" Or K_Prefix.ToUpper = "RPIN" Then
                target.set_TextMatrix(k1, 5, Str(Val(target.get_TextMatrix(k1, 2)) + Val(target.get_TextMatrix(k1, 3)) + Val(target.get_TextMatrix(k1, 4))))
                If k1 > 1 Then
                    target.set_TextMatrix(k1, 6, Str(Val(target.get_TextMatrix(k1 - 1, 6)) - Val(target.get_TextMatrix(k1, 5))))
                ElseIf k1 = 1 Then
                    target.set_TextMatrix(k1, 6, "-" & Str(Val(target.get_TextMatrix(k1, 5))))
                End If
            End If
        Next k1
        ' Locals are reset before the routine ends.
        K = 0
        K_Prefix = Nothing
        k1 = 0
        K_SqlStr1 = Nothing
        K_SqlStr2 = Nothing
        k11 = 0
        K2 = 0
        k12 = 0
        K_Db = Nothing
        K_Arr1 = Nothing
        K_Ubound2 = 0
        K_Tarrec1 = Nothing
        K_DBArr1 = Nothing
    End Sub

    ''' <summary>
    ''' Returns quantity plus free plus replacement for one product batch line of an invoice, less
    ''' the total credited back against that invoice, read from one company file. invno may start
    ''' with a five-character tag such as SALE- or TOUT-.
    ''' </summary>
    Public Function dmGetSaleQtyFromMultiCompany(ByVal invno As String, ByVal BatchNo As String, ByVal pno As Long, ByVal rowPos As Short) As Double
        ' Errors are skipped, so a failed open or query leaves whatever values were read before
        ' it.
        On Error Resume Next
        Dim OrgInvno As String = String.Empty
        Dim TotalRet As Double
        Dim tmpQty As Integer
        Dim tmpQty1 As Double
        Dim K_SqlStr As String = String.Empty
        Dim prefix As String = String.Empty
        Dim adoCn As ADODB.Connection = New ADODB.Connection
        Dim adoReco As ADODB.Recordset = New ADODB.Recordset
        Dim adoReco1 As ADODB.Recordset = New ADODB.Recordset
        Dim adoReco2 As ADODB.Recordset = New ADODB.Recordset
        Dim adoReco3 As ADODB.Recordset = New ADODB.Recordset
        Dim omc As Boolean = False
        Dim Datafile As String = String.Empty
        Dim User_Str As String = String.Empty
        Datafile = fileName.Substring(fileName.LastIndexOf("\") + 1).ToLower

        Dim clc As Integer
        Dim abc As String = String.Empty, str1 As String = String.Empty, str2 As String = String.Empty
        ' The body ends with Exit For, so it runs at most once, for the index that
        ' CompanyListReturn(Nothing) returns, and CompanyListReturn(clc) then gives the file name.
        ' If that index is below 1 the body never runs, str2 stays empty and the open fails.
        For clc = CompanyListReturn(Nothing) To 1 Step -1
            str1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            abc = CompanyListReturn(clc)
            abc = WArea & abc
            str2 = str1.Replace("<file>", abc)
            Exit For
        Next
        adoCn.ConnectionString = str2
        adoCn.Open()
        OrgInvno = invno
        ' The first five characters are taken as the tag and the rest as the bare number, so
        ' SALE-123 splits into SALE- and 123.
        prefix = Mid(invno, 1, 5)
        invno = Mid(invno, 6, Len(invno))

        ' Credits may refer to the invoice by its tagged or its bare number, so both are matched.
        ' With no matching credit lines the sum is Null and TotalRet stays 0.
        K_SqlStr = "select (sum(quantity)+sum(iif(quantityfree=Null,0,quantityfree))+sum(iif(qtyrepl=null,0,qtyrepl))) as qty from creditdetail where (RetInvno ='" & Replace(OrgInvno, "'", "''") & "' or RetInvno='" & Replace(invno, "'", "''") & "') and pno1=" & Val(pno) & " and batchno ='" & Replace(BatchNo, "'", "''") & "' "
        adoReco3.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' A static cursor gives an exact RecordCount, and an aggregate query returns one row even
        ' when no line matches.
        If adoReco3.RecordCount > 0 Then
            If Not IsDBNull(adoReco3.Fields(0).Value) Then
                TotalRet = CType(adoReco3.Fields(0).Value, Double)
            Else
                TotalRet = 0
            End If
        End If

        ' A SALE- tag searches only saledetail and a TOUT- tag only transferoutdetail; any other
        ' tag tries saledetail first and then transferoutdetail with the bare number.
        If prefix = "SALE-" Then
            K_SqlStr = "select (quantity+freequantity+repqty) as qty from saledetail where invno='" & Replace(invno, "'", "''") & "' and batchno='" & Replace(BatchNo, "'", "''") & "' and pno1= " & pno & ""
            adoReco.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If adoReco.RecordCount = 0 Then
                ' With no matching detail line, control jumps to label 11, which leaves the
                ' function result unset, so it returns 0.
                GoTo 11
            Else
                ' tmpQty is an Integer, so a fractional qty is rounded on assignment.
                tmpQty = adoReco.Fields("qty").Value
                If Not adoReco Is Nothing Then
                    adoReco.Close()
                End If
            End If
        ElseIf prefix = "TOUT-" Then
            K_SqlStr = "select (quantity+freequantity+repqty) as qty from transferoutdetail where invno='" & Replace(invno, "'", "''") & "' and batchno='" & Replace(BatchNo, "'", "''") & "' and pno1= " & pno & ""
            adoReco1.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If adoReco1.RecordCount = 0 Then
                GoTo 11
            Else
                tmpQty = adoReco1.Fields("qty").Value
                If Not adoReco1 Is Nothing Then
                    adoReco1.Close()
                End If
            End If

        Else

            K_SqlStr = "select (quantity+freequantity+repqty) as qty from saledetail where invno='" & Replace(invno, "'", "''") & "' and batchno='" & Replace(BatchNo, "'", "''") & "' and pno1= " & pno & ""
            adoReco.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If adoReco.RecordCount = 0 Then

                K_SqlStr = "select (quantity+freequantity+repqty) as qty from transferoutdetail where invno='" & Replace(invno, "'", "''") & "' and batchno='" & Replace(BatchNo, "'", "''") & "' and pno1= " & pno & ""
                adoReco1.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If adoReco1.RecordCount = 0 Then
                    GoTo 11
                Else
                    tmpQty = adoReco1.Fields("qty").Value
                    If Not adoReco1 Is Nothing Then
                        adoReco1.Close()
                    End If
                End If
            Else
                tmpQty = adoReco.Fields("qty").Value
            End If
            If Not adoReco Is Nothing Then
                adoReco.Close()
            End If
        End If
        ' The CHECKCREDITQTY setting is read from parameter2, and the Filter calls below test its
        ' FieldValue1 first for 2 and then for -1.
        K_SqlStr = "select ucase(fieldname1) as fldname, FieldValue1 from parameter2 where ucase(fieldname1) = 'CHECKCREDITQTY'"
        adoReco2.Open(K_SqlStr, adoCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        adoReco2.Filter = "fldname= 'CHECKCREDITQTY' and FieldValue1= 2"
        If adoReco2.RecordCount > 0 Then
            ' With setting 2 and a credited total above zero, the result is returned at once; for
            ' example, 12 sold minus 5 credited returns 7.
            tmpQty1 = Val(tmpQty) - Val(TotalRet)
            If Val(TotalRet) > 0 Then
                adoReco2.Close()
                Return tmpQty1
            End If
        End If
        ' The filter is cleared before the second test so that it starts again from all setting
        ' rows rather than from the subset left by the first filter.
        adoReco2.Filter = ""
        adoReco2.MoveFirst()
        adoReco2.Filter = "fldname= 'CHECKCREDITQTY' and FieldValue1= -1"
        ' Both branches return the same difference, so once the lookups succeed the result is
        ' tmpQty minus TotalRet whatever the setting holds.
        If adoReco2.RecordCount > 0 Then
            tmpQty1 = Val(tmpQty) - Val(TotalRet)
            adoReco2.Close()
            Return tmpQty1
        Else
            tmpQty1 = Val(tmpQty) - Val(TotalRet)
            adoReco2.Close()
            Return tmpQty1
        End If
        If adoReco2 IsNot Nothing Then
            adoReco2.Close()
        End If
        adoCn.Close()
        Return tmpQty1
11:
        ' Reached only through the GoTo when no detail line matched; the locals are cleared and
        ' the function exits with its default result of 0.
        OrgInvno = Nothing
        invno = Nothing
        TotalRet = 0
        tmpQty1 = 0
        tmpQty = 0
        K_SqlStr = Nothing
        BatchNo = Nothing
        pno = 0
        prefix = Nothing
        adoReco = Nothing
        adoReco1 = Nothing
        adoReco2 = Nothing
        adoReco3 = Nothing
        Exit Function
    End Function

End Module
