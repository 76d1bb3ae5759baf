' Looks up a party's code by its trimmed, case-insensitive name, then returns one more than the
' highest numeric mopno on that party's credit voucher details, as a string. If no party matches,
' it returns "0".
Imports Microsoft.Office.Interop.Access

Partial Module Module2

    Public Function ReturnCheQueNoForVoucher(Optional ByRef pname As Object = Nothing, Optional ByRef pcode As Object = 0) As Object
        ' Runtime errors are skipped, so a failing query or conversion leaves sBalnc at its last
        ' assigned value.
        On Error Resume Next


        Dim CntRecs As Integer
        Dim SqlStr As String = String.Empty
        Dim VouNo As Long
        Dim sBalnc As String = String.Empty

        sBalnc = CStr(0)
        If pcode <> 0 Then
            VouNo = CLng(pcode)
        Else
            If pname <> "" Then
                ' Doubling apostrophes keeps names such as O'Neil valid inside the SQL literal.
                SqlStr = "Select pcode from party where ucase(ltrim(rtrim(pname))) = '" & Replace(UCase(LTrim(RTrim(CStr(pname)))), "'", "''") & "'"
                Dim RS1 As Dao.Recordset = pms.Db.OpenRecordset(SqlStr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                CntRecs = 0
                CntRecs = RS1.RecordCount
                If CntRecs > 0 Then
                    VouNo = CLng(RS1.Fields("pcode").Value)
                    RS1.Close()

                    ' Val makes mopno compare numerically, so "12" outranks "9" and the result
                    ' becomes "13".
                    SqlStr = "SELECT max(val(mopno))as MN FROM voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno WHERE voucherdetail.pcode = " & LTrim(Str(Val(VouNo))) & " and acctype = 'Cr'"


                    RS1 = pms.Db.OpenRecordset(SqlStr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    CntRecs = 0
                    CntRecs = RS1.RecordCount
                    If CntRecs > 0 Then
                        sBalnc = CStr(Val(RS1.Fields("Mn").Value))
                        sBalnc = CStr(CDbl(sBalnc) + 1)
                    End If

                End If

            End If
        End If
        Return sBalnc
    End Function


End Module
