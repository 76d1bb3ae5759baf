' Renames a sale invoice number throughout the application's data and, separately, builds an
' encrypted identifier from text and a signature. Sk_ChangeSaleInvoice validates the form, then
' rewrites each table that references the old number through parameterized commands on G_Con built
' by NewG_ConCommand. It calls UpdateInvnolist partway through to rename the Sale header row. When
' the file behind G_OleCon2 exists, it then puts the old number back in the invnolist table and
' removes the new one. Order matters: the series lookup after UpdateInvnolist searches Sale by the
' new number, so it finds a row only once that rename has run.
Imports ADODB
Imports System
Imports Microsoft.Office.Interop
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports PmsGuidSourceNet4
Imports System.Management
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports System.Linq
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Web
Imports System.Drawing.Printing
Imports System.IO.Compression

Partial Module PmsUtl


    ''' <summary>
    ''' Builds an ADODB command on the shared G_Con connection with one unnamed text input parameter
    ''' per value. Binding is therefore purely positional, so callers must pass values in the order
    ''' the ? placeholders appear. The size is at least 1, so an empty value still gets a nonzero
    ''' parameter size.
    ''' </summary>
    Private Function NewG_ConCommand(ByVal Sql As String, ByVal ParamArray Values() As String) As adodb.Command
        Dim Cmd As New adodb.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = Sql
        For Each Value As String In Values
            Cmd.Parameters.Append(Cmd.CreateParameter("", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Value)), Value))
        Next
        Return Cmd
    End Function

    ''' <summary>
    ''' Reads the invoice type from Text1, the old number from Text2 and the new number from Text3
    ''' of Sk_FrmChangeInvoice.
    ''' </summary>
    Public Sub Sk_ChangeSaleInvoice()
        Dim NewOldInvNoInvDetail As String = String.Empty
        Dim OldOldInvNoInvDetail As String = String.Empty

        Dim I As Object
        Dim J As Object
        Dim K As Integer
        Dim TT As Integer
        Dim L As Object
        Dim M As Object
        Dim II As Integer
        Dim V As Integer
        Dim billdetail As String = String.Empty
        Dim billtype As String = String.Empty
        Dim Res As MsgBoxResult

        Dim StrA As String = String.Empty
        Dim StrAA As String = String.Empty
        Dim StrB As String = String.Empty
        Dim StrC As String = String.Empty
        Dim StrD As String = String.Empty
        Dim StrD1 As String = String.Empty
        Dim StrE As String = String.Empty
        Dim StrE1 As String = String.Empty
        Dim StrE11 As String = String.Empty
        Dim StrF As String = String.Empty
        Dim StrG As String = String.Empty
        Dim StrH As String = String.Empty
        Dim StrI As String = String.Empty
        Dim StrL As String = String.Empty
        Dim StrM As String = String.Empty
        Dim StrN As String = String.Empty
        Dim StrO As String = String.Empty
        Dim StrP As String = String.Empty
        Dim StrQ As String = String.Empty
        Dim StrR As String = String.Empty
        Dim StrS As String = String.Empty
        Dim StrT As String = String.Empty
        Dim StrU As String = String.Empty
        Dim Strv As String = String.Empty
        Dim RsA As adodb.Recordset
        With Sk_FrmChangeInvoice
            ' Checks run in order, and the first failure shows a message and focuses its field.
            ' Nothing is written unless the old number exists and the new number does not.
            If LTrim(RTrim(.Text1.Text)) = "" Then
                MsgBox("Please Enter Invoice Type ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf LTrim(RTrim(.Text2.Text)) = "" Then
                MsgBox("Please Enter Old Invoice No ???", MsgBoxStyle.Information)
                .Text2.Focus()
            ElseIf Not Sk_ValidInvoice_250310(.Text2.Text, "SALE") Then
                MsgBox("Old Invoice No Does Not Exist ???", MsgBoxStyle.Information)
                .Text2.Focus()
            ElseIf LTrim(RTrim(.Text3.Text)) = "" Then
                MsgBox("Please Enter New Invoice No ???", MsgBoxStyle.Information)
                .Text3.Focus()
            ElseIf Sk_ValidInvoice_250310(.Text3.Text, "SALE") Then
                MsgBox("New Invoice No. Exist ???", MsgBoxStyle.Information)
                .Text3.Focus()
            Else
                Res = MsgBox("Change Invoice ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                ' Only a Yes answer proceeds. Each statement below executes immediately on G_Con,
                ' one after another.
                If Res = vbYes Then
                    RsA = New adodb.Recordset
                    ' Every call passes the new number first and the old number second, matching
                    ' the SET placeholder and then the WHERE placeholder.
                    StrA = "Update adjustvalue Set fromno = ? Where fromno = ? And Type In (1,11)"
                    NewG_ConCommand(StrA, .Text3.Text, .Text2.Text).Execute()
                    StrAA = "Update adjustvalue Set tono = ? Where tono = ? And Type IN (3,15,20) And Totype = 'Distribution'"
                    NewG_ConCommand(StrAA, .Text3.Text, .Text2.Text).Execute()
                    ' Type 1 BillAdjustment rows hold the bare number in Billdetails and a "SALE-"
                    ' prefixed copy in Billno, so three values are bound: new, "SALE-"+new, and
                    ' old.
                    StrB = "Update BillAdjustment Set Billdetails = ?,Billno = ? Where Billdetails = ? And Type = (1)"
                    NewG_ConCommand(StrB, .Text3.Text, "SALE-" & .Text3.Text, .Text2.Text).Execute()


                    'Change Invoice No In Distribution Tax In BillAdjustment Table
                    Strv = "%" & .Text2.Text & "%"
                    ' Type 2 rows keep comma-separated lists in Billdetails and BillType. The LIKE
                    ' patterns only pre-select candidates, because "%old%" also matches longer
                    ' numbers containing the old one. The exact test happens in the loop below.
                    ' billtype is reused here as a pattern and is overwritten inside the loop.
                    billtype = "%Distribution%"

                    StrC = "Select * From Billadjustment Where Type = (2) And Billdetails Like ? And BillType Like ?"
                    ' A static cursor gives a usable RecordCount, and the pessimistic lock lets
                    ' the current row's fields be edited and written back.
                    RsA.Open(NewG_ConCommand(StrC, Strv, billtype), System.Reflection.Missing.Value, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockPessimistic)
                    TT = RsA.RecordCount
                    If TT > 0 Then
                        Do While RsA.EOF = False
                            V = 0
                            If Not IsDBNull(RsA.Fields("Billdetails").Value) Then
                                M = RsA.Fields("Billdetails").Value
                            Else
                                M = ""
                            End If
                            If Not IsDBNull(RsA.Fields("BillType").Value) Then
                                L = RsA.Fields("BillType").Value
                            Else
                                L = ""
                            End If
                            ' Both lists are walked with the same index, so entry K of Billdetails
                            ' pairs with entry K of BillType. For example, Billdetails "A1,B7"
                            ' with BillType "Sale,Distribution", old "B7" and new "C9", becomes
                            ' "A1,C9".
                            J = Split(M, ",")
                            I = Split(L, ",")
                            For K = LBound(J) To UBound(J)
                                billdetail = J(K)
                                billtype = I(K)
                                If UCase(billtype) = "DISTRIBUTION" And billdetail = .Text2.Text Then
                                    J(K) = .Text3.Text
                                    ' V marks the row as changed. Rows with no exact Distribution
                                    ' match are left untouched.
                                    V = 5
                                End If

                            Next K
                            If Val(V) > 0 Then
                                billdetail = Join(J, ",")
                                RsA.Fields("Billdetails").Value = billdetail
                                ' adAffectCurrent limits the write to the row under the cursor.
                                RsA.UpdateBatch(adodb.AffectEnum.adAffectCurrent)
                                RsA.UpdateBatch(adodb.AffectEnum.adAffectCurrent)
                            End If
                            RsA.MoveNext()
                        Loop
                    End If
                    If Not RsA Is Nothing Then RsA.Close()

                    ' These tables key on the bare invoice number. Some narrow by the text type
                    ' 'SALE' and others by numeric type 1.
                    StrD = "Update CompanyOrderbilldetails Set Invno = ? Where Invno = ? And Type = 'SALE'"
                    NewG_ConCommand(StrD, .Text3.Text, .Text2.Text).Execute()

                    StrE = "Update Footerdetail Set Mno = ? Where Mno = ? And Type = 'SALE'"
                    NewG_ConCommand(StrE, .Text3.Text, .Text2.Text).Execute()

                    ' FormD11detail stores the number with the "SALE-" prefix, so both old and new
                    ' values are prefixed before binding.
                    StrE11 = "SALE-" & .Text2.Text
                    StrE1 = "SALE-" & .Text3.Text
                    StrF = "Update FormD11detail Set Invno = ? Where Invno = ?"
                    NewG_ConCommand(StrF, StrE1, StrE11).Execute()

                    StrG = "Update inventorydetailtransitsale Set transitinvno = ? Where transitinvno = ?"
                    NewG_ConCommand(StrG, .Text3.Text, .Text2.Text).Execute()

                    StrH = "Update InvTaxDetail Set Invno = ? Where Invno = ? And Type = (1)"
                    NewG_ConCommand(StrH, .Text3.Text, .Text2.Text).Execute()

                    StrI = "Update LRdetail Set Invno = ? Where Invno = ? And Type = 'SALE'"
                    NewG_ConCommand(StrI, .Text3.Text, .Text2.Text).Execute()

                    StrL = "Update Pack Set Con_inv = ? Where Con_inv = ? And Con_InvType = 'SALE'"
                    NewG_ConCommand(StrL, .Text3.Text, .Text2.Text).Execute()

                    StrM = "Update Packdetail Set Conv_Inv = ? Where Conv_Inv = ? And Conv_InvType = 'SALE'"
                    NewG_ConCommand(StrM, .Text3.Text, .Text2.Text).Execute()

                    StrN = "Update RsCollectionDetail Set Invno = ? Where Invno = ? And Invtype = 'SALE'"
                    NewG_ConCommand(StrN, .Text3.Text, .Text2.Text).Execute()

                    ' Numbered log markers (1 to 6 here, 1_1 to 1_5 inside UpdateInvnolist) trace
                    ' how far the rename got.
                    pmsCreateLogFile("changeInvoiceNumber", "1", 0)
                    ' Renames the Sale header row and its series fields. Any failure inside is
                    ' only logged, so the remaining updates and the success message still run.
                    UpdateInvnolist(.Text1.Text, .Text2.Text, .Text3.Text) 'Invno list change Invno
                    pmsCreateLogFile("changeInvoiceNumber", "2", 0)

                    StrO = "Update Saledetail Set Invno = ? Where Invno = ?"
                    NewG_ConCommand(StrO, .Text3.Text, .Text2.Text).Execute()

                    StrP = "Update salesreturndetail Set Creditno = ? Where Creditno = ?"
                    NewG_ConCommand(StrP, .Text3.Text, .Text2.Text).Execute()

                    StrQ = "Update Sdatadetail Set Sno = ? Where Sno = ? And Stype = 'SALE'"
                    NewG_ConCommand(StrQ, .Text3.Text, .Text2.Text).Execute()

                    StrR = "Update SizeData Set rno = ? Where rno = ? And recordof = 'SALE'"
                    NewG_ConCommand(StrR, .Text3.Text, .Text2.Text).Execute()

                    ' The invnolist swap is done only when the database file named by G_OleCon2
                    ' exists on disk.
                    If System.IO.File.Exists(G_OleCon2.DataSource) Then
                        pmsCreateLogFile("changeInvoiceNumber", "3", 0)
                        ' invno is the old number, which is about to be released back to the list.
                        Dim invno As String = .Text2.Text.Trim
                        Dim invseriessize As Integer = 0


                        ' Looks up the series size through the Sale row that now carries the new
                        ' number. If no row or no series matches, the size stays 0.
                        Dim sqlstr As String = "Select BillSeries.SeriesSize from (Select SeriesName from Sale where Invno = '" & Replace(.Text3.Text.Trim, "'", "''") & "') as Sale left join BillSeries on Sale.SeriesName =BillSeries.SeriesName "
                        Dim dtserisesize As DataTable = KbModCommonForAll.pmsFillDataTable(sqlstr, G_Con.ConnectionString)
                        If Not dtserisesize Is Nothing Then
                            If dtserisesize.Rows.Count > 0 Then
                                invseriessize = Val(dtserisesize.Rows(0)("SeriesSize"))
                            End If
                        End If

                        Dim invnoseries As String = ""
                        Dim invnoserialno As String = ""
                        ' With a series size, the prefix is the first SeriesSize characters. For
                        ' example, "INV/0012" with size 4 gives series "INV/" and serial "0012".
                        ' Without a size, the number is split at the hyphen, so "S-105" gives "S-"
                        ' and "105".
                        If invseriessize > 0 Then
                            invnoseries = Left(invno, invseriessize)
                            invnoserialno = invno.Replace(invnoseries, "")
                        Else
                            invnoseries = Split(invno, "-")(0) & "-"
                            invnoserialno = Split(invno, "-")(1)
                        End If

                        Dim connection As New OleDb.OleDbConnection(G_OleCon2.ConnectionString)
                        If connection.State = ConnectionState.Closed Then
                            connection.Open()
                        End If

                        pmsCreateLogFile("changeInvoiceNumber", "4", 0)
                        ' Any existing entry for the old number is deleted first, so the insert
                        ' does not duplicate it. It is then re-added with usingStatus 0 and its
                        ' serial stored as a number ("0012" becomes 12).
                        Dim str As String = "Delete from invnolist Where invno = ?"
                        Dim cmd As New OleDb.OleDbCommand(str, connection)
                        cmd.Parameters.AddWithValue("@invno", invno)
                        cmd.ExecuteNonQuery()

                        StrE = "insert into invnolist(invno,SeriesName,CSNO,usingStatus) values (?,?,?,0) "
                        cmd = New OleDb.OleDbCommand(stre, connection)
                        cmd.Parameters.AddWithValue("@invno", invno)
                        cmd.Parameters.AddWithValue("@SeriesName", invnoseries)
                        cmd.Parameters.AddWithValue("@CSNO", CDbl(invnoserialno))
                        cmd.ExecuteNonQuery()

                        pmsCreateLogFile("changeInvoiceNumber", "5", 0)
                        ' Removes the new number from the list, because it is now in use.
                        str = "Delete from invnolist Where invno = ?"
                        cmd = New OleDb.OleDbCommand(str, connection)
                        cmd.Parameters.AddWithValue("@invno", .Text3.Text.Trim)
                        cmd.ExecuteNonQuery()

                        pmsCreateLogFile("changeInvoiceNumber", "6", 0)
                    End If
                    ' Shown once all steps have run, including when UpdateInvnolist has caught and
                    ' logged an error.
                    MsgBox("Invoice No Changed Successsfully !!!", MsgBoxStyle.Information)
                End If
            End If
        End With

    End Sub


    ''' <summary>
    ''' Acts only when the invoice type is "SALE", ignoring case. Every exception is caught and
    ''' written to the log, and nothing is raised to the caller.
    ''' </summary>
    Public Sub UpdateInvnolist(ByVal InvoiceType As String, ByVal oldinvno As String, ByVal NewInvoice As String)
        Try

            If InvoiceType.ToString.ToUpper = "SALE" Then

                pmsCreateLogFile("changeInvoiceNumber", "1_1", 0)

                Dim serieslength As Integer = 0

                ' The series size is read through the old number, because the Sale row has not
                ' been renamed yet.
                Dim sqlstr1 As String = "Select BillSeries.SeriesSize from (Select SeriesName from Sale where Invno = '" & Replace(oldinvno, "'", "''") & "') as Sale left join BillSeries on Sale.SeriesName =BillSeries.SeriesName "
                Dim dtserisesize As DataTable = KbModCommonForAll.pmsFillDataTable(sqlstr1, G_Con.ConnectionString)
                If Not dtserisesize Is Nothing Then
                    If dtserisesize.Rows.Count > 0 Then
                        serieslength = Val(dtserisesize.Rows(0)("SeriesSize"))
                    End If
                End If
                Dim series As String
                Dim sno As Double
                ' The same split rule as the caller is used, applied to the new number. The text
                ' serial is converted to the Double sno, for example "0012" becomes 12.
                If serieslength > 0 Then
                    series = Microsoft.VisualBasic.Left(NewInvoice, serieslength)
                    sno = NewInvoice.Replace(series, "")
                Else
                    series = Split(NewInvoice, "-")(0) & "-"
                    sno = Split(NewInvoice, "-")(1)
                End If


                ' ADO binds these parameters in the order they are appended, so the append order
                ' below follows the placeholder order in the SQL.
                Dim query As String = "UPDATE Sale SET Invno = @NewInvoice, CSNO = @SerialOfNewInvoice, SeriesName = @SeriesOfNewInvoice WHERE Invno = @OldInvno"
                Dim cmd As New adodb.Command
                cmd.ActiveConnection = G_Con
                cmd.CommandText = query
                cmd.Parameters.Append(cmd.CreateParameter("@NewInvoice", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, 255, NewInvoice))
                cmd.Parameters.Append(cmd.CreateParameter("@SerialOfNewInvoice", adodb.DataTypeEnum.adInteger, adodb.ParameterDirectionEnum.adParamInput, 0, sno))
                cmd.Parameters.Append(cmd.CreateParameter("@SeriesOfNewInvoice", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, 255, series))
                cmd.Parameters.Append(cmd.CreateParameter("@OldInvno", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, 255, oldinvno))
                cmd.Execute()

                Dim INVNQU As String
                ' Opens the Sale table again through a separate OleDb connection to the .accdb
                ' file named by pms.fileName, using pms.D_pwd.
                Dim Conn As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & pms.fileName & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd

                ' Finds Sale rows whose Invno no longer equals SeriesName followed by Csno. Each
                ' one is re-split at its hyphen, so "S-105" is stored as series "S-" and CSNO 105.
                INVNQU = "SELECT invno  FROM sale WHERE invno <> SeriesName & Csno"
                Dim dt As New DataTable
                Dim cn As New OleDb.OleDbConnection(Conn)
                If cn.State = ConnectionState.Closed Then cn.Open()
                pmsCreateLogFile("changeInvoiceNumber", "1_2", 0)
                Using adp As New OleDb.OleDbDataAdapter(INVNQU, cn)
                    adp.Fill(dt)
                End Using

                pmsCreateLogFile("changeInvoiceNumber", "1_3", 0)

                If dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        Dim InvoiveNo As String = dr("invno")

                        Dim SeriesOfNewInvoice As String = Split(InvoiveNo, "-")(0) & "-"
                        Dim SerialOfNewInvoice As String = Split(InvoiveNo, "-")(1)

                        ' Rewrites CSNO and SeriesName for one mismatched row. The three values
                        ' are bound in placeholder order.
                        INVNQU = "Update Sale Set CSNO = ?, SeriesName = ? Where invno = ?"
                        Dim cmd1 As New OleDb.OleDbCommand
                        cmd1.Connection = cn
                        cmd1 = New OleDb.OleDbCommand(INVNQU, cn)
                        cmd1.Parameters.AddWithValue("@CSNO", CDbl(SerialOfNewInvoice))
                        cmd1.Parameters.AddWithValue("@SeriesName", SeriesOfNewInvoice)
                        cmd1.Parameters.AddWithValue("@invno", InvoiveNo)
                        cmd1.ExecuteNonQuery()
                    Next
                    pmsCreateLogFile("changeInvoiceNumber", "1_4", 0)

                End If
                ' The connection is closed only on this path, after the loop completes.
                If cn.State = ConnectionState.Open Then cn.Close()
            End If

        Catch ex As Exception
            pmsCreateLogFile("changeInvoiceNumber", "Exception:1_5", 0)

        End Try
    End Sub

    ''' <summary>
    ''' Removes every colon from Hdsign and joins the result to strText with "::", so text "ABC" and
    ''' sign "12:34" become "ABC::1234". That string is passed to En.encryption, and its result is
    ''' returned. On Error Resume Next means any error moves on to the next line instead of being
    ''' raised.
    ''' </summary>
    Public Function CreateGuidNo(ByVal strText As String, ByVal Hdsign As String) As String
        On Error Resume Next
        Dim strStr As String = String.Empty
        Dim strStr1 As String = String.Empty
        strStr = Replace(Hdsign, ":", "")
        strStr = strText & "::" & strStr
        strStr1 = En.encryption(strStr)
        CreateGuidNo = strStr1
        strStr = Nothing
        strStr1 = Nothing
    End Function

End Module
