Option Strict Off
Option Explicit On

Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module pms

    Public Function PvtMarkAutoCal(ByVal PartyCode As Object, ByVal PartyInvno As Object, ByVal PartyCases As Object)

        ' Resume Next in the handler skips any failing statement and carries on. A failed lookup
        ' therefore yields a partial or empty mark rather than an error.
        On Error GoTo MyErrHandler

        Dim PyMark, Pyinvno, Pycases As Integer
        Dim TmpPreFix, sql As String
        Dim Rs1 As Dao.Recordset

        TmpPreFix = String.Empty
        sql = String.Empty

        ' Seek works only after Index is set on this table-type recordset.
        Mytable3.Index = "party1"

        Mytable3.Seek("=", PartyCode)
        If Mytable3.NoMatch = False Then
            If Not IsDBNull(Mytable3.Fields("prefby").Value) Then
                ' The prefix plus "/" is used only when prefby has non-blank text.
                If Len(LTrim(RTrim(Mytable3.Fields("prefby").Value))) > 0 Then
                    TmpPreFix = RTrim(Mytable3.Fields("prefby").Value) & "/"
                End If
            End If
        Else
            TmpPreFix = ""
        End If

        sql = "select partydetail.* from partydetail where pcode =" & Val(PartyCode.ToString.Trim)

        Rs1 = Db.OpenRecordset(sql)
        If Rs1.RecordCount > 0 Then
            If Not IsDBNull(Rs1.Fields("P_mark").Value) Then
                PyMark = Rs1.Fields("P_mark").Value
            Else
                PyMark = 0
            End If
            If Not IsDBNull(Rs1.Fields("P_invno").Value) Then
                Pyinvno = Rs1.Fields("P_invno").Value
            Else
                Pyinvno = 0
            End If
            If Not IsDBNull(Rs1.Fields("P_cases").Value) Then
                Pycases = Rs1.Fields("P_cases").Value
            Else
                Pycases = 0
            End If

            ' Each partydetail flag equal to 1 adds one part of the mark. If no flag is 1, the
            ' result stays Nothing.
            If PyMark = 1 Then
                PvtMarkAutoCal = TmpPreFix
            End If

            If Pyinvno = 1 Then
                PvtMarkAutoCal = PvtMarkAutoCal & PartyInvno
            End If

            If Pycases = 1 Then
                PvtMarkAutoCal = PvtMarkAutoCal & "/" & PartyCases
            End If
        Else
            ' A party without a partydetail row gets every part. For example, prefix "AB/",
            ' invoice 45 and 3 cases give "AB/45/3".
            PvtMarkAutoCal = TmpPreFix & PartyInvno & "/" & PartyCases
        End If
        Rs1 = Nothing
        Pycases = 0
        Pyinvno = 0
        PyMark = 0
        TmpPreFix = Nothing
        sql = Nothing
        Exit Function

MyErrHandler:
        Resume Next
    End Function

    Public Function ReturnProdDetail(ByVal Pno1 As Object)

        On Error GoTo MyErrHandler

        Dim RsComp, Rs1 As Dao.Recordset
        Dim TmpPno, TmpPName As String
        Dim SelectSql, CompSql As String

        TmpPName = String.Empty
        TmpPno = String.Empty
        SelectSql = String.Empty
        CompSql = String.Empty

        TmpPName = ""
        TmpPno = ""

        SelectSql = "select product.* from Product where pno1=" & Val(Pno1.ToString.Trim)

        Rs1 = Db.OpenRecordset(SelectSql)
        ' An unknown product number returns an empty string.
        If Rs1.RecordCount > 0 Then
            CompSql = "select party.pname from party where pcode=" & Rs1.Fields("company").Value
            RsComp = Db.OpenRecordset(CompSql)
            ' When the NonPharma parameter is above 0, only the company name is returned.
            ' Otherwise the result is name + company + group, then a carriage return and the
            ' product number.
            If GetParameterDataTable("NonPharma", False, 0) > 0 Then
                TmpPName = LTrim(RTrim(RsComp.Fields("pname").Value))
            Else
                TmpPno = Rs1.Fields("pno").Value.ToString.Trim
                TmpPName = Rs1.Fields("pname").Value.ToString.Trim
                TmpPName = TmpPName + " + " + RsComp.Fields("pname").Value.ToString.Trim
                TmpPName = TmpPName + " + " + Rs1.Fields("groupname").Value.ToString.Trim
                TmpPName = TmpPName + vbCr + TmpPno
            End If
        End If
        ReturnProdDetail = TmpPName
        RsComp = Nothing
        Rs1 = Nothing
        TmpPno = Nothing
        TmpPName = Nothing
        SelectSql = Nothing
        Exit Function

MyErrHandler:
        Resume Next
    End Function

    Function BinarySearchInv(ByVal RecTarget As Dao.Recordset, ByVal RecField As Object, ByVal xa2 As Object)

        On Error Resume Next

        Dim i As Integer
        Dim lb As Integer : lb = 1
        Dim ub As Integer : ub = RecTarget.RecordCount
        i = Int((ub + lb) / 2)
        Dim Invnowork As Integer

        While i <= ub


            RecTarget.AbsolutePosition = i
            ' Mid from xa2 drops the leading characters so only the numeric tail is compared. With
            ' xa2 = 4, "AB/125" becomes 125.
            Invnowork = Val(Mid(RecTarget.Fields(RecField).Value, xa2))
            RecTarget.MoveNext()

            ' The search moves right while the next record's number is larger than the current
            ' one. Otherwise it moves left.
            If Val(Mid(RecTarget.Fields(RecField).Value, xa2)) > Invnowork Then
                lb = i + 1
            Else
                ub = i - 1
            End If

            i = Int((ub + lb) / 2)

            If RecTarget.EOF Then
                Exit While
            End If
        End While

        ' The result is the number read at the last position examined.
        BinarySearchInv = Invnowork


        i = Nothing
        lb = Nothing
        ub = Nothing
        Invnowork = Nothing

    End Function

    Public Function PrdBlockCheck(ByVal Pno1 As Object) As Boolean
        On Error GoTo MyErrHandler

        Dim Selectsql As String = String.Empty

        Dim Ans As MsgBoxResult
        Dim Pno As Integer


        Pno = Pno1


        Mytable8.Index = "product1"
        Mytable8.Seek("=", Pno)

        ' An unknown product number returns False.
        If Mytable8.NoMatch = False Then
            If Mytable8.Fields("prdblock").Value = True Then
                ' The default button is No, so pressing Enter keeps the block.
                Ans = MsgBox("Billing of This Product is Blocked" & vbCr & "Un Block it ?", vbDefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                ' Yes clears prdblock in the product table and lets billing go on.
                If Ans = vbYes Then
                    Selectsql = ""
                    Selectsql = "update product set prdblock = false where pno1 =" & Pno
                    Db.Execute(Selectsql)
                    PrdBlockCheck = False
                Else
                    ' Focus goes back to the control that was active, and True tells the caller to
                    ' refuse the product.
                    VB6.GetActiveControl().Focus()
                    PrdBlockCheck = True
                End If
            Else
                PrdBlockCheck = False
            End If
        End If


        Selectsql = Nothing
        Ans = Nothing
        Pno = Nothing
        Exit Function

MyErrHandler:
        Resume Next
    End Function

    Public Function COMPDETAIL()
        On Error Resume Next
        COMPDETAIL = Mytable1000.Fields("name").Value & "," & Mytable1000.Fields("address1").Value & "," & Mytable1000.Fields("address2").Value & "," & Mytable1000.Fields("city").Value
    End Function

    Public Function CompanyListReturn(Optional ByVal ptype As Object = Nothing)

        On Error GoTo MyErrHandler

        Dim i As Integer
        Dim Selectsql As String = String.Empty
        Selectsql = "select * from companylist order by companyno desc"
        Dim Ipyrec As Dao.Recordset = Db.OpenRecordset(Selectsql)
        ' A ptype of 0, or none given, returns the number of companies instead of a file.
        If ptype = 0 Then
            If Ipyrec.RecordCount > 0 Then
                CompanyListReturn = Ipyrec.RecordCount()
            Else
                CompanyListReturn = 0
            End If
        Else
            If Ipyrec.RecordCount > 0 Then
                Ipyrec.MoveFirst()
                i = Ipyrec.RecordCount()
                While Ipyrec.EOF = False
                    ' Rows come in descending companyno order while i counts down from the total.
                    ' So ptype 1 is the company with the lowest companyno. With companies 5, 7 and
                    ' 9, ptype 1 returns the datafile of 5.
                    If i = ptype Then
                        CompanyListReturn = Ipyrec.Fields("datafile").Value
                        Exit While
                    End If
                    Ipyrec.MoveNext()
                    i = i - 1
                End While

            End If
        End If
        i = Nothing
        Selectsql = Nothing
        Ipyrec = Nothing
        Exit Function

MyErrHandler:
        Resume Next
    End Function


    Public Function MrpSchemeCal(ByVal P_TaxPlan As Object, ByVal P_Scheme As Object, ByVal P_MrpTBox As Object, ByVal P_OrgMrpTBox As Object, ByVal P_FreeVal As Object) As Object

        On Error GoTo MyErrHandler

        Dim I_Sch1, I_Sch2, I_SchT As Integer
        Dim I_Pos, I_Len As Integer
        Dim I_OSch1 As Double
        Dim I_Mrp, I_OMrp As Double
        Dim T_TaxPlan As String = String.Empty
        Dim TmpSql As String = String.Empty
        Dim I_P_per, I_Tax_Rate As Double

        Dim TmpScheme As String = String.Empty

        TmpScheme = P_Scheme

        ' With no scheme, any leftover original MRP is cleared.
        If TmpScheme = "" Then
            If Val(P_OrgMrpTBox.Text) <> 0 Then
                P_OrgMrpTBox.Text = ""
            End If
        Else
            If Val(P_OrgMrpTBox.Text) > 0 Then
                I_OMrp = Val(P_MrpTBox.Text)
            End If

            ' A free quantity already entered clears the original MRP and stops here, so the MRP
            ' box is left as typed.
            If Val(P_FreeVal) > 0 Then
                P_OrgMrpTBox.Text = ""
                Exit Function
            End If

            I_Mrp = Val(P_MrpTBox.Text)
            T_TaxPlan = P_TaxPlan
            Dim Rs1 As Dao.Recordset
            ' Apostrophes are doubled so the tax name stays inside the SQL string literal.
            TmpSql = "select taxplan.* from TAXPLan where taxname ='" & Replace(T_TaxPlan, "'", "''") & "'"
            Rs1 = Db.OpenRecordset(TmpSql)
            If Rs1.RecordCount > 0 Then
                I_Tax_Rate = 0.0#
                I_P_per = 0.0#
                ' When several rows share the tax name, only the last row's taxonrate and percent
                ' are kept.
                Do While Rs1.EOF = False
                    I_Tax_Rate = IIf(IsDBNull(Rs1.Fields("taxonrate").Value), 0, Rs1.Fields("taxonrate").Value)
                    I_P_per = IIf(IsDBNull(Rs1.Fields("percent").Value), 0, Rs1.Fields("percent").Value)
                    Rs1.MoveNext()
                Loop

                ' Only tax plans whose taxonrate is 2 or 3 split the MRP by scheme. Any other plan
                ' reformats the MRP and clears the original-MRP box.
                If I_Tax_Rate = 2 Or I_Tax_Rate = 3 Then
                    I_Pos = InStr(TmpScheme, "+")
                    I_Len = TmpScheme.Trim.Length
                    ' The scheme is read as "charged+free". The parts before and after the first
                    ' "+" become I_Sch1 and I_Sch2.
                    I_Sch1 = Val(Mid(TmpScheme, 1, I_Pos - 1))
                    I_Sch2 = Val(Mid(TmpScheme, I_Pos + 1, I_Len))
                    I_SchT = I_Sch1 + I_Sch2
                    ' Charged share of the MRP. With scheme "10+2" and MRP 120, the original MRP
                    ' is 10 × 120 / 12 = 100.00.
                    I_OSch1 = (I_Sch1 * I_Mrp) / (I_SchT)
                    P_OrgMrpTBox.Text = Format(I_OSch1, "########0.00")
                    P_MrpTBox.Text = Format(I_Mrp, "########0.00")
                Else
                    P_MrpTBox.Text = Format(I_Mrp, "########0.00")
                    P_OrgMrpTBox.Text = ""
                End If
            End If
        End If


        I_OSch1 = Nothing
        I_Sch1 = Nothing : I_Sch2 = Nothing : I_SchT = Nothing
        I_Pos = Nothing : I_Len = Nothing
        I_P_per = 0.0# : I_Tax_Rate = 0.0#
        T_TaxPlan = Nothing : TmpSql = Nothing
        I_Mrp = Nothing : I_OMrp = Nothing : TmpScheme = Nothing

        Exit Function

MyErrHandler:
        Resume Next
    End Function

    Public Function RateChangeStock(ByVal PCombo As String, ByVal PBatch As String, Optional ByVal P_Mrp As Double = 0, Optional ByVal P_SRATE As Double = 0, Optional ByVal P_PRATE As Double = 0, Optional ByVal P_TRATE As Double = 0, Optional ByVal P_NRate As Double = 0, Optional ByVal PFlag As Short = 0, Optional ByVal asParam As Short = 1)
        On Error GoTo MyErrHandler
        ' ##########################################################
        '   It decides which Table  has to be updated in  Different cases
        '   asParam = 1  // stock + Prodstockopening are Updated.
        '   asParam = 2  // It Updates Only Product table
        '   asParam >= 3 // stock + Prodstockopening + Product are Updated.
        Dim StrPno As Integer
        Dim SqlCmdTmp As String = String.Empty
        Dim SqlCmd As String = String.Empty
        Dim SqlCmd1 As String = String.Empty
        Dim Rs1 As Dao.Recordset

        ' asParam 0 means no table is to be updated.
        If asParam = 0 Then
            Exit Function
        End If

        ' ##########################################################

        SqlCmdTmp = PCombo

        ' An empty product selection changes nothing.
        If SqlCmdTmp = "" Then
            Exit Function
        End If

        ' Val keeps only the leading number of the combo text, so "125 - Name" gives product 125.
        StrPno = Val(PCombo)

        If asParam = 1 Or asParam >= 3 Then
            SqlCmd = "select stock.* from stock where (pno1=" & StrPno.ToString.Trim & " and batchno='" & Replace(PBatch.Trim, "'", "''") & "')"

            Rs1 = Db.OpenRecordset(SqlCmd)

            ' Only the first row matching both product and batch is edited.
            If Rs1.RecordCount > 0 Then
                Rs1.Edit()

                ' A zero argument leaves the field as it is. A rate therefore cannot be set to
                ' zero through this function.
                If P_Mrp <> 0 Then
                    Rs1.Fields("mrp").Value = P_Mrp
                End If

                If P_SRATE <> 0 Then
                    Rs1.Fields("salerate").Value = P_SRATE
                End If

                If P_TRATE <> 0 Then
                    Rs1.Fields("traderate").Value = P_TRATE
                End If

                If P_PRATE <> 0 Then
                    Rs1.Fields("purchaserate").Value = P_PRATE
                End If


                If P_NRate <> 0 Then
                    Rs1.Fields("netrate").Value = P_NRate
                End If

                Rs1.Update()

            End If

            Rs1 = Nothing
        End If

        ' Opening stock for the same product and batch gets the same rates as the stock row.
        If asParam = 1 Or asParam >= 3 Then
            SqlCmd1 = "Select prodstockopening.* from prodstockopening where (pno1=" & StrPno.ToString.Trim & " And batchno='" & Replace(PBatch.Trim, "'", "''") & "')"

            Rs1 = Db.OpenRecordset(SqlCmd1)      'Open Recordset.

            If Rs1.RecordCount > 0 Then
                Rs1.Edit()

                If P_Mrp <> 0 Then
                    Rs1.Fields("mrp").Value = P_Mrp
                End If

                If P_SRATE <> 0 Then
                    Rs1.Fields("salerate").Value = P_SRATE
                End If

                If P_TRATE <> 0 Then
                    Rs1.Fields("traderate").Value = P_TRATE
                End If

                If P_PRATE <> 0 Then
                    Rs1.Fields("purchaserate").Value = P_PRATE
                End If

                If P_NRate <> 0 Then
                    Rs1.Fields("netrate").Value = P_NRate
                End If

                Rs1.Update()
            End If

            Rs1 = Nothing
        End If

        ' The product master row holds one set of rates for all batches, so the last batch updated
        ' sets them.
        If asParam >= 2 Then
            Rs1 = Db.OpenRecordset("select product.* from product where (pno1=" & StrPno.ToString.Trim & ")")

            If Rs1.RecordCount > 0 Then

                Rs1.Edit()

                If P_Mrp <> 0 Then
                    Rs1.Fields("mrp").Value = P_Mrp
                End If

                If P_SRATE <> 0 Then
                    Rs1.Fields("salerate").Value = P_SRATE
                End If

                If P_TRATE <> 0 Then
                    Rs1.Fields("traderate").Value = P_TRATE
                End If

                If P_PRATE <> 0 Then
                    Rs1.Fields("purchaserate").Value = P_PRATE
                End If
                If P_NRate <> 0 Then
                    Rs1.Fields("netrate").Value = P_NRate
                End If
                Rs1.Update()
            End If

            Rs1 = Nothing
        End If

        StrPno = Nothing
        SqlCmdTmp = Nothing
        SqlCmd = Nothing
        SqlCmd1 = Nothing
        Exit Function

MyErrHandler:
        Resume Next
    End Function
    Function PmsValidCheck()
        On Error GoTo ErrGrp

        Dim RegStatus As Integer
        Dim astr As String = String.Empty
        Dim I As String = String.Empty

        Dim k, n1 As Integer
        Dim dia As String = String.Empty
        Dim di As String = String.Empty

        Dim hGuardObj As Object = If(DotNetVal = "4.0", New PmsGuidSourceNet4.JK_ClassSyManager, New PmsGuidSourceNet4.JK_ClassSyManager)

        Dim nstr As String = String.Empty

        Dim X As String = String.Empty
        Dim Srno As String = String.Empty
        X = hGuardObj.JKGetHDSignature


        Dim hGuardKeyReg As Object = If(DotNetVal = "4.0", New PmsGuidSourceNet4.JK_KeyRegistration, New PmsGuidSourceNet4.JK_KeyRegistration)


        If Not IsDBNull(Mytable100.Fields("diskid").Value) Then
            Srno = Mytable100.Fields("diskid").Value
        Else
            Srno = ""
        End If
        If Not IsDBNull(Mytable100.Fields("serialno").Value) Then
            dia = Mytable100.Fields("serialno").Value
        Else
            dia = ""
        End If

        n1 = 0
        k = 0
        If Not IsDBNull(Mytable100.Fields("diskid2").Value) Then
            I = Mytable100.Fields("diskid2").Value
        Else
            I = ""
        End If
        di = ""
        ' The value written to diskid is built from the stored serial number and the disk
        ' signature read above.
        nstr = PmsUtl.CreateGuidNo(dia, X)
        astr = 2

        If astr = "2" Then
            PmsValidCheck = 2

            If RegStatus = 2 Then
                PmsValidCheck = 2
            ElseIf RegStatus = 1 Then
                Mytable100.Edit()
                Mytable100.Fields("diskid").Value = nstr

                Mytable100.Update(1)
                PmsValidCheck = 2
            Else
                PmsValidCheck = 0
            End If
        ElseIf astr = "1" Then
            PmsValidCheck = 1
            If RegStatus = 2 Then
                PmsValidCheck = 1
            ElseIf RegStatus = 1 Then
                Mytable100.Edit()
                Mytable100.Fields("diskid").Value = nstr
                Mytable100.Update(1)

                PmsValidCheck = 1
            Else
                PmsValidCheck = 0
            End If
        ElseIf astr = "3" Then
            PmsValidCheck = 3


        Else
            PmsValidCheck = 0

            RegStatus = hGuardKeyReg.JK_CreateAndSetKeys(nstr, "")

        End If
        di = Nothing
        I = Nothing
        k = Nothing
        n1 = Nothing
        dia = Nothing
        Srno = Nothing
        hGuardObj = Nothing
        nstr = Nothing
        RegStatus = Nothing
        astr = Nothing
        X = Nothing


        Exit Function
ErrGrp:
        Resume Next
    End Function

    Public Sub ToChild(ByVal Hwnd_Parent As Integer, ByVal Hwnd_Child As Integer)

        On Error Resume Next
        ' SetParent makes the child window live inside the parent window, and focus then moves to
        ' the parent.
        PmsUtl.SetParent(Hwnd_Child, Hwnd_Parent)
        putfocus(Hwnd_Parent)

    End Sub


End Module
