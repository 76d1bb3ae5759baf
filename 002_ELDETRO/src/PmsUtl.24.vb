' Collects environment details for display and renumbers purchase records across the database.
' Three functions build text from the host machine: installed .NET Framework versions and
' 32/64-bit from registry reads through Class1.JK_ReadRegistry, and the OS caption from a WMI
' query. The rest uses the shared ADODB connection G_Con. JK_ChangePurchaseSno reads old and new
' serial numbers from Sk_FrmChangeInvoice, uses JK_ValidInvoiceForChangeNo to require that the old
' number exists and the new one does not, and after confirmation rewrites the number in every
' related table. Every routine uses On Error Resume Next, so a failing step is skipped and the
' next statement still runs.
Imports PMSWNET.Gstr3BReportSetup
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography.X509Certificates
Imports pmswNet

Partial Module PmsUtl
    ''' <summary>
    ''' Builds a comma-separated list such as "2.0,3.5,4.0" by probing one registry key per
    ''' framework generation in ascending order; a version counts as present only when its Install
    ''' value reads back as "001". Returns " Not " when none match.
    ''' </summary>
    Public Function JK_GetDotNetVersion() As String
        On Error Resume Next
        Dim ReturnStr As String = ""
        Dim Version As String = String.Empty
        Dim Install As String = String.Empty
        '---------.Net version 2.0
        Install = ""
        ' Install is cleared before each read so that a failed read, which On Error Resume Next
        ' skips, leaves "" rather than the previous version's value.
        Install = Class1.JK_ReadRegistry(&H80000002, "SOFTWARE\Microsoft\NET Framework Setup\NDP\v2.0.50727\", "Install")
        If Install = "001" Then
            Version = "2.0"
            ReturnStr = Version
        End If
        '---------.Net version 3.0
        Install = ""
        Install = Class1.JK_ReadRegistry(&H80000002, "SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.0\", "Install")
        If Install = "001" Then
            Version = "3.0"
            ' Only the first version found is added without a leading comma; every later one
            ' appends "," plus its version.
            If ReturnStr = "" Then
                ReturnStr = Version
            Else
                ReturnStr = ReturnStr & "," & Version
            End If
        End If
        '---------.Net version 3.5
        Install = ""
        Install = Class1.JK_ReadRegistry(&H80000002, "SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.5\", "Install")
        If Install = "001" Then
            Version = "3.5"
            If ReturnStr = "" Then
                ReturnStr = Version
            Else
                ReturnStr = ReturnStr & "," & Version
            End If
        End If
        '---------.Net version 4.0
        Install = ""
        ' The 4.0 check looks only under the Client key.
        Install = Class1.JK_ReadRegistry(&H80000002, "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Client\", "Install")
        If Install = "001" Then
            Version = "4.0"
            If ReturnStr = "" Then
                ReturnStr = Version
            Else
                ReturnStr = ReturnStr & "," & Version
            End If
        End If

        If ReturnStr = "" Then
            ReturnStr = " Not "
        End If

        Version = Nothing
        Install = Nothing

        Return ReturnStr
    End Function
    ''' <summary>
    ''' Reports "32 bit" only when the first processor's Identifier starts with "x86"; any other
    ''' text, including an empty string from a failed read, yields "64 bit".
    ''' </summary>
    Public Function JK_GetOSBitVersion() As String
        On Error Resume Next
        Dim ReturnStr As String = ""
        Dim Version As String = String.Empty
        Dim Install As String = String.Empty
        Install = ""
        Install = Class1.JK_ReadRegistry(&H80000002, "Hardware\Description\System\CentralProcessor\0", "Identifier")
        If Mid(Install, 1, 3) = "x86" Then
            Version = "32 bit"
            ReturnStr = Version
        Else
            Version = "64 bit"
            ReturnStr = Version
        End If

        Version = Nothing
        Install = Nothing
        Return ReturnStr


    End Function
    ''' <summary>
    ''' Returns the OS caption followed by " Version " and the version number, for example
    ''' "Microsoft Windows 10 Pro Version 10.0.19045", or "" if the WMI query fails.
    ''' </summary>
    Public Function JK_GetOSName() As String
        On Error Resume Next
        Dim ReturnStr As String = ""

        Dim strQuery As String = String.Empty

        strQuery = "select * from Win32_OperatingSystem"
        ' OS is late-bound; when the query returns several rows, each overwrites ReturnStr, so the
        ' last one wins.
        For Each OS In GetObject("Winmgmts:").ExecQuery(strQuery)
            ReturnStr = OS.Caption
            ReturnStr = ReturnStr & " Version " & OS.Version
        Next

        strQuery = Nothing

        Return ReturnStr
    End Function
    ''' <summary>
    ''' Returns True when at least one Sale row has the given Invno. Only "SALE" (exact case) opens
    ''' a query; for any other type the recordset stays closed, RecordCount raises an error that is
    ''' skipped, rowCount keeps its default 0, and the result is False.
    ''' </summary>
    Public Function Sk_ValidInvoice_250310(ByRef P_Invno As Object, ByRef P_Type As Object) As Boolean
        On Error Resume Next
        Dim rs As New ADODB.Recordset
        Dim rowCount As Integer
        Dim SqlStr As String = String.Empty
        If P_Type = "SALE" Then

            ' Doubling single quotes keeps an apostrophe in the number from ending the SQL
            ' literal; appending "" turns Nothing into an empty string.
            SqlStr = "Select * From Sale Where Invno = '" & Replace(P_Invno & "", "'", "''") & "'"
            ' A static cursor is used so that RecordCount returns the real row count instead of
            ' -1.
            rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        rowCount = rs.RecordCount
        If rowCount > 0 Then
            Sk_ValidInvoice_250310 = True
        Else
            Sk_ValidInvoice_250310 = False
        End If
        If Not rs Is Nothing Then
            rs.Close()
        End If
        rs = Nothing
        SqlStr = Nothing
    End Function
    ''' <summary>
    ''' Steps run in a fixed order: check the type field, check the old number is present and
    ''' exists, check the new number is present and unused, then confirm. Each failed check shows a
    ''' message, focuses the offending box and exits before any update. Text1 is checked only for
    ''' being non-empty and is not used afterwards.
    ''' </summary>
    Public Sub JK_ChangePurchaseSno()
        On Error Resume Next
        Dim Seperatorreplaced As String = String.Empty
        Dim OldSep As String = String.Empty
        Dim ExactNo As String = String.Empty
        Dim SepInNO As String() = Nothing
        Dim SepInBilldetails As String() = Nothing
        Dim i As Integer
        Dim TypeCompare As String = String.Empty
        Dim BilldetailsCompare As String = String.Empty
        Dim UpdateFlag As Integer
        Dim Ask As MsgBoxResult

        Dim strQuery As String
        Dim OldSNo, NewSNo As String
        Dim strQuery2 As String
        Dim strQuery3, strQuery4, StrQuery6, strQuery7, StrQuery8, StrQuery9, StrQuery10 As String
        Dim StrQuery11, StrQuery12, StrQuery13, StrQuery14, StrQuery15 As String
        Dim SaleType, OldSalesNox As String
        Dim OldFormD11No, NewFormD11No As String
        Dim strQuery16 As String
        Dim strQuery17, strQuery18 As String

        With Sk_FrmChangeInvoice
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Invoice Type ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Old sNo ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' Both existence checks go through JK_ValidInvoiceForChangeNo with "PURCHASE", which
            ' matches on Purchase.sno.
            If Not JK_ValidInvoiceForChangeNo(.Text2.Text, "PURCHASE") Then
                MsgBox("Old SNo Does Not Exist ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter New SNo ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If JK_ValidInvoiceForChangeNo(.Text3.Text, "PURCHASE") Then
                MsgBox("New SNo. Exist ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            Ask = MsgBox("Change SNO ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Ask = MsgBoxResult.Yes Then


                Dim RsShow As ADODB.Recordset = New ADODB.Recordset

                ' Escaped copies are used only inside SQL literals; the Billadjustment loop below
                ' compares against the raw text, since values read from rows are unescaped.
                OldSNo = Replace(.Text2.Text, "'", "''")
                NewSNo = Replace(.Text3.Text, "'", "''")

                strQuery = "Update adjustvalue Set fromno = '" & NewSNo & "' Where fromno = '" & OldSNo & "' And Type In (6,7)"
                ' An action query opens no rows, so RsShow stays closed and can be opened again
                ' for the next statement.
                RsShow.Open(strQuery, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                strQuery2 = "Update adjustvalue Set tono = '" & NewSNo & "' Where tono = '" & OldSNo & "' And Type IN (4,11,21) And Totype = 'Purchase'"
                RsShow.Open(strQuery2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Type 1 bill adjustments keep the bare number in Billdetails and a "PUR-"
                ' prefixed copy in Billno, so both columns are rewritten together.
                strQuery3 = "Update BillAdjustment Set Billdetails = '" & NewSNo & "',Billno = 'PUR-' + '" & NewSNo & "' Where Billdetails = '" & OldSNo & "' And Type = (1)"
                RsShow.Open(strQuery3, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                OldSalesNox = "%" & OldSNo & "%"
                SaleType = "%Purchase%"
                ' The LIKE filters only narrow the rows: %45% also matches "145" or "450". The
                ' loop below changes an entry only when it equals the old number exactly.
                Dim StrQuery5 As String = "Select * From Billadjustment Where Type = (2) And Billdetails Like '" & OldSalesNox & "' And BillType Like '" & SaleType & "'"
                RsShow.Open(StrQuery5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                Dim TrueLoop As Integer = RsShow.RecordCount

                If TrueLoop > 0 Then
                    Do While Not RsShow.EOF
                        UpdateFlag = 0
                        If Not IsDBNull(RsShow.Fields("Billdetails").Value) Then
                            OldSep = RsShow.Fields("Billdetails").Value
                        Else
                            OldSep = ""
                        End If

                        If Not IsDBNull(RsShow.Fields("BillType").Value) Then
                            ExactNo = RsShow.Fields("BillType").Value
                        Else
                            ExactNo = ""
                        End If

                        ' Billdetails and BillType hold parallel comma lists, one entry per
                        ' referenced bill. Example: Billdetails "12,45", BillType "Sale,Purchase",
                        ' old 45, new 50: only index 1 is Purchase and equals 45, so Billdetails
                        ' becomes "12,50".
                        SepInNO = Split(OldSep, ",")
                        SepInBilldetails = Split(ExactNo, ",")
                        For i = LBound(SepInNO) To UBound(SepInNO)
                            BilldetailsCompare = SepInBilldetails(i)
                            TypeCompare = SepInNO(i)
                            ' BillType is compared case-insensitively, the number exactly as
                            ' typed.
                            If BilldetailsCompare.ToUpper = "PURCHASE" And TypeCompare = .Text2.Text Then
                                SepInNO(i) = .Text3.Text
                                ' Any nonzero value marks that this row needs writing back.
                                UpdateFlag = 5
                            End If
                        Next
                        ' Rows with no matching entry are left unchanged and are not written.
                        If Val(UpdateFlag) > 0 Then
                            Seperatorreplaced = Join(SepInNO, ",")
                            RsShow.Fields("Billdetails").Value = Seperatorreplaced

                            RsShow.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            RsShow.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                        End If
                        RsShow.MoveNext()
                    Loop
                End If

                ' This recordset returned rows and stays open, so it must be closed before RsShow
                ' is reused for the remaining updates; opening an already open recordset raises an
                ' error.
                If Not RsShow Is Nothing Then
                    RsShow.Close()
                End If

                strQuery4 = "Update purrevchargedetail Set sno = '" & NewSNo & "' Where sno = '" & OldSNo & "' And invtype = 'PUR'"
                RsShow.Open(strQuery4, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                StrQuery6 = "Update PurchaseLabourDetail Set sno = '" & NewSNo & "' Where sno = '" & OldSNo & "' And Type = 'PUR'"
                RsShow.Open(StrQuery6, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                strQuery7 = "Update SaleOtherInfo Set Invno = '" & NewSNo & "' Where Invno = '" & OldSNo & "' And invtype = 'PUR'"
                RsShow.Open(strQuery7, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Val takes the leading number of the text, so "12A" becomes 12 and non-numeric
                ' text becomes 0.
                StrQuery8 = "Update companyorderdetail Set sno = " & Val(.Text3.Text) & " Where sno = " & Val(.Text2.Text) ' sno is numeric here
                RsShow.Open(StrQuery8, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                StrQuery9 = "Update Footerdetail Set Mno = '" & NewSNo & "' Where Mno = '" & OldSNo & "' And Type = 'PUR'"
                RsShow.Open(StrQuery9, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' The purchase header's sno and Invno are both set to the new number.
                StrQuery10 = "Update purchase Set sno = '" & NewSNo & "', Invno = '" & NewSNo & "' Where sno = '" & OldSNo & "'"
                RsShow.Open(StrQuery10, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                StrQuery11 = "Update purchasedetail Set sno = '" & NewSNo & "' Where sno = '" & OldSNo & "'"
                RsShow.Open(StrQuery11, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                StrQuery12 = "Update PurReturnDetail Set Creditno = '" & NewSNo & "' Where Creditno = '" & OldSNo & "'"
                RsShow.Open(StrQuery12, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

                StrQuery13 = "Update CompanyOrderbilldetails Set Invno = '" & NewSNo & "' Where Invno = '" & OldSNo & "' And Type = 'PUR'"
                RsShow.Open(StrQuery13, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' FormD11detail stores purchase numbers with a "PUR-" prefix, so both old and new
                ' values are prefixed before matching.
                OldFormD11No = "PUR-" & OldSNo
                NewFormD11No = "PUR-" & NewSNo
                StrQuery14 = "Update FormD11detail Set Invno = '" & NewFormD11No & "' Where Invno = '" & OldFormD11No & "'"
                RsShow.Open(StrQuery14, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                StrQuery15 = "Update LRdetail Set Invno = '" & NewSNo & "' Where Invno = '" & OldSNo & "' And Type = 'PUR'"
                RsShow.Open(StrQuery15, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

                strQuery16 = "Update RsCollectionDetail Set Invno = '" & NewSNo & "' Where Invno = '" & OldSNo & "' And Invtype = 'PUR'"
                RsShow.Open(strQuery16, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

                strQuery17 = "Update Sdatadetail Set Sno = '" & NewSNo & "' Where Sno = '" & OldSNo & "' And Stype = 'PUR'"
                RsShow.Open(strQuery17, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                strQuery18 = "Update SizeData Set rno = '" & NewSNo & "' Where rno = '" & OldSNo & "' And recordof = 'PUR'"
                RsShow.Open(strQuery18, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Because errors are skipped, this message appears even if some of the updates
                ' failed.
                MsgBox("SNo Changed Successsfully !!!", MsgBoxStyle.Information)
            End If


        End With


    End Sub
    ''' <summary>
    ''' Returns True when the number exists: "SALE" looks up Sale.Invno and "PURCHASE" looks up
    ''' Purchase.sno, with the type matched case-insensitively. Any other type opens nothing, and
    ''' the skipped RecordCount error leaves rowCount at 0, so the result is False.
    ''' </summary>
    Public Function JK_ValidInvoiceForChangeNo(ByRef P_Invno As Object, ByRef P_Type As Object) As Boolean
        On Error Resume Next
        Dim Rs As ADODB.Recordset = New ADODB.Recordset
        Dim rowCount As Integer
        Dim SqlStr As String = String.Empty
        Dim SqlStr2 As String = String.Empty
        If P_Type.ToString.ToUpper = "SALE" Then

            SqlStr = "Select * From Sale Where Invno = '" & Replace(P_Invno & "", "'", "''") & "'"
            Rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ElseIf P_Type.ToString.ToUpper = "PURCHASE" Then
            SqlStr2 = "Select * From Purchase Where sno = '" & Replace(P_Invno & "", "'", "''") & "'"
            Rs.Open(SqlStr2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        ' The static cursors opened above make this an exact count; more than one matching row
        ' still yields True.
        rowCount = Rs.RecordCount
        If rowCount > 0 Then
            JK_ValidInvoiceForChangeNo = True
        Else
            JK_ValidInvoiceForChangeNo = False
        End If
        ' When no query was opened, Close raises an error that On Error Resume Next skips.
        If Not Rs Is Nothing Then
            Rs.Close()
        End If
        rowCount = 0
        Rs = Nothing
    End Function

End Module
