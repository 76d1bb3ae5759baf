Imports Microsoft.Office.Interop.Access.Dao

Partial Module SK_ModExportData

    ''' <summary>
    ''' Copies one product, and the rows it depends on, into the database file named by P_Tdb when
    ''' P_Db does not already hold it. Each dependency is checked the same way: component details,
    ''' components, unit, group, company party, and purchase and sale tax plans. The party goes to
    ''' Sk_CheckExportParty and the tax plans to Sk_CheckExportTaxPlan. No value is returned, and
    ''' failures are sent to the ErrPart log.
    ''' </summary>
    Public Function Sk_CheckExportProduct(ByRef P_Pno As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object)
        On Error GoTo ErrPart
        Dim SQL As String
        Dim BaseTax As String
        Dim cmpFld As String
        Dim cPno As Integer
        Dim Unitno As String
        Dim GrpName As String
        Dim ConCompFld As String
        Dim CmpNo As Integer
        Dim MyCompNo As Integer
        Dim Chk_CmpNo As Integer
        Dim Chk_Pno As Integer
        Dim PRecAffect As Integer
        Dim PRodCmp_Fld As String
        Dim rsRecAffect As Integer
        Dim CheckSQL As String
        Dim CheckTableSQL As String
        Dim rsTblRecAffect As New ADODB.Recordset
        Dim RS As New ADODB.Recordset


        ' The update sets Pname to itself, so no data changes. RecordsAffected then tells whether
        ' P_Db already has a product whose Pno1 evaluates to P_Pno, and zero means the product
        ' still has to be exported.
        P_Db.Execute("Update Product Set Pname = Pname Where Val(Pno1) = '" & Val(P_Pno) & "'")
        rsRecAffect = P_Db.RecordsAffected

        If rsRecAffect = 0 Then
            CheckSQL = "Select * From Product Where Val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "'"
            ' Cursor type 3 is a static cursor, which makes RecordCount return the real row count.
            ' The product row read from con1 supplies the unit, group, company and tax columns
            ' used further down.
            RS.Open(CheckSQL, con1, 3, -1)
            cPno = RS.RecordCount
            If Val(cPno) > 0 Then

                ' Product Table Check
                PRodCmp_Fld = Sk_TablesSameField("Product", "Product", Con, con1, "")
                ' Sk_TablesSameField supplies the column list, so only columns present in both
                ' tables are copied and a differing schema does not break the INSERT.
                P_Db1.Execute("INSERT Into Product In '" & Replace(P_Tdb & "", "'", "''") & "' Select " & PRodCmp_Fld & " From Product Where val(Pno1) = '" & Replace(P_Pno & "", "'", "''") & "'")
                ' The same no-op update probe is used here. Component details are copied only when
                ' P_Db has none for this product, so if even one row exists, nothing is added.
                P_Db.Execute("Update Prodcompdetail Set Pno = Pno Where Val(Pno) = '" & Replace(P_Pno & "", "'", "''") & "'")
                PRecAffect = P_Db.RecordsAffected

                'ProDCompdetail Table Check

                If PRecAffect = 0 Then
                    PRodCmp_Fld = Sk_TablesSameField("Prodcompdetail", "Prodcompdetail", Con, con1, "")
                    P_Db1.Execute("INSERT Into Prodcompdetail In '" & Replace(P_Tdb & "", "'", "''") & "' Select " & PRodCmp_Fld & " From Prodcompdetail Where Val(Pno) = '" & Replace(P_Pno & "", "'", "''") & "'")
                End If

                ' Comp Table Check

                CheckTableSQL = "SELECT Distinct [Comp].Compno FROM ProdCompdetail INNER JOIN [Comp] ON ProdCompdetail.Compno = [Comp].Compno Where Val(ProdCompdetail.Pno) = '" & Replace(P_Pno & "", "'", "''") & "'"

                ' The join keeps only component numbers that exist in Comp. Distinct means each
                ' component is probed once, even when several detail rows share it.
                rsTblRecAffect.Open(CheckTableSQL, con1, 3, -1)
                CmpNo = rsTblRecAffect.RecordCount

                If CmpNo > 0 Then
                    Do While rsTblRecAffect.EOF = False

                        MyCompNo = rsTblRecAffect.Fields("Compno").Value

                        ' MyCompNo is an Integer, so it is concatenated without quote escaping.
                        P_Db.Execute("Update [Comp] Set Compno = Compno Where Val(Compno) = '" & MyCompNo & "'")
                        Chk_CmpNo = P_Db.RecordsAffected
                        If Chk_CmpNo = 0 Then
                            PRodCmp_Fld = Sk_TablesSameField("[Comp]", "[Comp]", Con, con1, "")
                            P_Db1.Execute("INSERT Into [Comp] In '" & Replace(P_Tdb & "", "'", "''") & "' Select " & PRodCmp_Fld & " From [Comp] Where val(Compno) = '" & MyCompNo & "'")
                        End If
                        rsTblRecAffect.MoveNext()
                    Loop
                End If
                If rsTblRecAffect IsNot Nothing Then rsTblRecAffect.Close()


                ' A null Unit becomes an empty string before the existence probe.
                If IsDBNull(RS.Fields("Unit").Value) Then
                    Unitno = ""
                Else
                    Unitno = RS.Fields("Unit").Value
                End If

                P_Db.Execute("Update Unit Set Unitno = Unitno Where Val(Unitno) = '" & Replace(Unitno, "'", "''") & "'")
                Chk_Pno = P_Db.RecordsAffected
                If Chk_Pno = 0 Then
                    P_Db1.Execute("INSERT Into Unit In '" & Replace(P_Tdb & "", "'", "''") & "' Select * From Unit Where val(Unitno) = '" & Replace(Unitno, "'", "''") & "'")
                End If

                If Not IsDBNull(RS.Fields("Groupname").Value) Then
                    GrpName = RS.Fields("Groupname").Value
                Else
                    GrpName = ""
                End If

                ' Groups are matched by name with spaces trimmed on both sides, so " Tools " and
                ' "Tools" count as the same group.
                P_Db.Execute("Update [group] Set Groupname = Groupname Where Ltrim(Rtrim(Groupname)) = '" & Replace(GrpName.Trim, "'", "''") & "'")
                Chk_Pno = P_Db.RecordsAffected
                If Chk_Pno = 0 Then
                    P_Db1.Execute("INSERT Into [group] In '" & Replace(P_Tdb & "", "'", "''") & "' Select * From [group] Where Ltrim(Rtrim(Groupname)) = '" & Replace(GrpName.Trim, "'", "''") & "'")
                End If

                ' Company holds a party number. Null or empty gives 0, and only a positive number
                ' is passed on; CmpNo is reused here after the component loop.
                If Not IsDBNull(RS.Fields("Company").Value) Then
                    If RS.Fields("Company").Value <> "" Then
                        CmpNo = RS.Fields("Company").Value
                    Else
                        CmpNo = 0
                    End If
                Else
                    CmpNo = 0
                End If
                If Val(CmpNo) > 0 Then
                    Sk_CheckExportParty(CmpNo, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' Purchase and sale tax plans go through the same routine, and blank or
                ' whitespace-only values are skipped.
                If Not IsDBNull(RS.Fields("PURCHASETAX").Value) Then
                    BaseTax = RS.Fields("PURCHASETAX").Value
                Else
                    BaseTax = ""
                End If
                If LTrim(RTrim(BaseTax)) <> "" Then
                    Sk_CheckExportTaxPlan(BaseTax, P_Db, P_Db1, Con, con1, P_Tdb)
                End If


                ' Check for Sale Tax Field
                If Not IsDBNull(RS.Fields("SALETAX").Value) Then
                    cmpFld = RS.Fields("SALETAX").Value
                Else
                    cmpFld = ""
                End If

                If LTrim(RTrim(cmpFld)) <> "" Then
                    Sk_CheckExportTaxPlan(cmpFld, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
            End If

            ' RS was opened only inside this branch, so it is closed here rather than after the
            ' outer If.
            If RS IsNot Nothing Then RS.Close()

        End If

        BaseTax = Nothing
        cmpFld = Nothing
        CmpNo = Nothing
        cPno = Nothing
        Unitno = Nothing
        GrpName = Nothing
        ConCompFld = Nothing
        Chk_CmpNo = Nothing
        MyCompNo = Nothing
        Chk_Pno = Nothing
        SQL = Nothing

        PRecAffect = Nothing
        PRodCmp_Fld = Nothing
        rsRecAffect = Nothing
        RS = Nothing
        rsTblRecAffect = Nothing
        CheckTableSQL = Nothing
        CheckSQL = Nothing

        Exit Function
ErrPart:
        ' The last eight characters of the stack trace text serve as the line marker in the log.
        ' procName ends up as the method name of the last frame, since each pass of the loop
        ' overwrites it.
        Dim ex = New StackTrace(Err.GetException, True)
        Dim LineNumber As String = Microsoft.VisualBasic.Right(ex.ToString, 8)
        Dim procName As String = ""
        For Each sf As StackFrame In ex.GetFrames
            procName = sf.GetMethod.Name & vbCrLf
        Next
        ' Lock and "could not update" errors are logged, then after a two-second pause Resume
        ' re-runs the statement that failed, so the export waits for the lock to clear.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & LineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procName & vbCrLf, True)
            Threading.Thread.Sleep(2000) ' If You Want to Wait 2 seconds before executing next line of code.
            Resume
        Else
            ' Any other error is logged, and Resume Next continues with the statement after the
            ' failing one, so a failed copy of one dependency does not stop the rest.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & LineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & procName & vbCrLf, True)
        End If
        Resume Next
    End Function




End Module
