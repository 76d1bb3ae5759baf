' Moves entries on the credit-sale form Form12 between its pending lists and its edit fields,
' derives a rate for the entered quantity from stock prices, and looks up the discount for a party
' and product. All three routines read their inputs from the form's controls and write results
' straight back to them. They share the pms object: its table indexes, its database and the single
' recordset pms.mytemp, which each query replaces. The discount lookup also leaves a less-by
' figure in pms.less for the caller to read after the call.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Module Module16
    Public pmsessgballCredit As New pmsEssGbNetAll
    ''' <summary>
    ''' Takes the entry selected in List19 and the amount at the same position in List20. It fills
    ''' the date and amount fields from the record the entry refers to, then removes the pair from
    ''' both lists. Combo7 decides where the record is looked for: a seek on Mytable5 for
    ''' Distribution, a query on openingbalance for Opening, and a seek on Mytable1101 for
    ''' TransferOut.
    ''' </summary>
    Public Sub CreditSaleListAddUp(ByVal frmCrd As Form12)
        ' With errors resumed, a failed seek or a missing field skips only that statement, so any
        ' field it would have set keeps its previous text.
        On Error Resume Next
        Dim cnt As String = String.Empty
        Dim tblname As String = String.Empty
        Dim rl As String = String.Empty
        Dim s As String = String.Empty
        Dim k As Integer

        ' DAO Seek searches on the recordset's current index, so both tables are switched to the
        ' sale1 index before any Seek below.
        pms.Mytable5.Index = "sale1"
        pms.Mytable1101.Index = "sale1"
        ' List19 and List20 are parallel lists; selecting the same index in List20 makes its Text
        ' the amount paired with the chosen entry. With nothing selected k is -1 and no entries
        ' are removed later.
        k = frmCrd.List19.SelectedIndex
        frmCrd.List20.SelectedIndex = k ' 05/01/2009 
        rl = frmCrd.Combo7.Text.Trim '06/01/2009 
        If rl = "Distribution" Then


            pms.Mytable5.Seek("=", frmCrd.List19.Text.Trim)
            If pms.Mytable5.NoMatch = False Then

                If IsDBNull(pms.Mytable5.Fields("invdate").Value) = False Then
                    frmCrd.Text15.Text = Format(pms.Mytable5.Fields("invdate").Value, "dd/MM/yyyy")
                Else
                    frmCrd.Text15.Text = ""
                End If

                ' Text27 shows the full gross, Text34 the List20 amount, and Text46 what remains.
                ' For a gross of 1500 and a List20 amount of 400, Text46 becomes 1100, written
                ' without the two-decimal format used for the other two.
                frmCrd.Text27.Text = Format(Val(pms.Mytable5.Fields("gross").Value.ToString), "########0.00")
                frmCrd.Text46.Text = Val(pms.Mytable5.Fields("gross").Value) - Val(frmCrd.List20.Text) '06/01/2009' 
                frmCrd.Text34.Text = Format(Val(frmCrd.List20.Text), "########0.00") '06/01/2009
            End If
        ElseIf rl = "Opening" Then
            cnt = "openingbalance"
            tblname = frmCrd.List19.Text.Trim
            ' The entry text goes through Val, so "12" gives the filter no1 =12 and non-numeric
            ' text gives no1 =0; only rows of type Distribution are considered.
            s = "select " & cnt & ".* from " & cnt & " where no1 =" & Val(tblname.ToString.Trim) & " and type='Distribution'"
            pms.mytemp = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If pms.mytemp.RecordCount > 0 Then
                pms.mytemp.MoveFirst()
                '11/12/2008
                If IsDBNull(pms.mytemp.Fields("date").Value) = False Then
                    frmCrd.Text15.Text = Format(pms.mytemp.Fields("date").Value, "dd/MM/yyyy")
                Else
                    frmCrd.Text15.Text = ""
                End If
                frmCrd.Text27.Text = Format(Val(pms.mytemp.Fields("dramount").Value.ToString), "########0.00")
                frmCrd.Text46.Text = Val(pms.mytemp.Fields("dramount").Value.ToString) - Val(frmCrd.List20.Text) '06/01/2009
                frmCrd.Text34.Text = Format(Val(frmCrd.List20.Text), "########0.00") '06/01/2009
            End If
        Else
            ' For any other Combo7 text no date or amount field is filled, but the steps below
            ' still run and the entry is still removed.
            If rl = "TransferOut" Then
                pms.Mytable1101.Seek("=", frmCrd.List19.Text.Trim)
                If pms.Mytable1101.NoMatch = False Then

                    If IsDBNull(pms.Mytable1101.Fields("invdate").Value) = False Then
                        frmCrd.Text15.Text = Format(pms.Mytable1101.Fields("invdate").Value, "dd/MM/yyyy")
                    Else
                        frmCrd.Text15.Text = ""
                    End If
                    frmCrd.Text27.Text = Format(Val(pms.Mytable1101.Fields("gross").Value.ToString), "########0.00")
                    frmCrd.Text46.Text = Val(pms.Mytable1101.Fields("gross").Value.ToString) - Val(frmCrd.List20.Text) '06/01/2009'
                    frmCrd.Text34.Text = Format(Val(frmCrd.List20.Text), "########0.00") '06/01/2009
                End If
            End If
        End If
        ' Text48 holds a running balance that drops by each entry taken; for Text48 "5000.00" and
        ' a List20 amount of 400 it becomes "4600.00".
        frmCrd.Combo6.Text = frmCrd.List19.Text
        frmCrd.Text47.Text = frmCrd.List20.Text
        frmCrd.Text48.Text = Format(Val(frmCrd.Text48.Text) - Val(frmCrd.List20.Text), "########0.00")


        ' Both lists lose the same index so the remaining entries stay paired. This comes after
        ' every read of List19.Text and List20.Text, because removal changes what those return.
        If k >= 0 Then
            Call frmCrd.List19.Items.RemoveAt(k)
            Call frmCrd.List20.Items.RemoveAt(k)
        End If
        frmCrd.Combo6.Focus()

        cnt = Nothing
        tblname = Nothing
        rl = Nothing
        s = Nothing
        k = Nothing
    End Sub

    ''' <summary>
    ''' Scales the sale rate of the product in Text45 to the quantity in Text21 as a share of the
    ''' MRP and writes it to Text10. It shows a message when Text44 is empty, and stops silently,
    ''' leaving Text10 unchanged, when the quantity is zero or not numeric.
    ''' </summary>
    Public Sub MrpToOtherRateCredit(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim pcode As Integer
        Dim s As String = String.Empty
        Dim salerate, mrp As Double, qty As Double
        Dim ss As String = String.Empty
        qty = 0
        salerate = 0
        mrp = 0
        s = frmCrd.Text44.Text

        If s = "" Then MsgBox("Product Not Found") : Exit Sub
        pcode = Val(frmCrd.Text45.Text)
        qty = Val(frmCrd.Text21.Text)
        If qty = 0 Then Exit Sub
        ss = "select stock.*  from  stock where pno1 = " & pcode.ToString.Trim & " order by pno2 desc"
        pms.mytemp = pms.Db.OpenRecordset(ss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' On an empty result EOF is already true, so the loop is skipped and Text10 gets the
        ' formatted value of 0.
        If pms.mytemp.RecordCount > 0 Then pms.mytemp.MoveFirst()


        ' Rows are scanned with pno2 descending. The first row whose mrp and salerate are both
        ' positive sets the result, and a nonzero salerate keeps later rows from replacing it. For
        ' a salerate of 90, an mrp of 100 and a quantity of 50, the result is 90 * 50 / 100 = 45.
        While pms.mytemp.EOF = False
            If pms.mytemp.Fields("mrp").Value > 0 Then
                If pms.mytemp.Fields("salerate").Value > 0 And salerate = 0 Then
                    salerate = Val(pms.mytemp.Fields("salerate").Value) * qty / Val(pms.mytemp.Fields("mrp").Value.ToString)
                End If
            End If
            pms.mytemp.MoveNext()

        End While

        frmCrd.Text10.Text = pms.DecimalUpto24Num(salerate)

        pcode = Nothing
        s = Nothing
        salerate = Nothing
        mrp = Nothing
        qty = Nothing
        ss = Nothing
    End Sub

    ''' <summary>
    ''' Finds the discount for the party in Text42 and the product in Text45 by trying eight rules,
    ''' from most to least specific, and using the first discount row found. Declared without a
    ''' return type, it returns Object: the row's cash or credit figure, or no assigned value on an
    ''' early exit. It also copies the row's lessby into pms.less.
    ''' </summary>
    Public Function DiscountMasterCredit(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim ff As String = String.Empty
        Dim rt As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pr As Integer = 0, dsc As Double
        Dim s As String = String.Empty
        Dim p As Integer

        Dim sss As String = String.Empty
        Dim pty As Integer
        Dim ssss As String = String.Empty
        Dim s5 As String = String.Empty
        Dim s6 As String = String.Empty
        Dim s7 As String = String.Empty, s8A As String = String.Empty
        Dim s9 As String = String.Empty, s10 As String = String.Empty
        Dim cmp As Integer

        ' A fixed-length string holds exactly 20 characters, padding shorter group names with
        ' spaces and cutting longer ones, so grp is trimmed before it goes into a query.
        Dim grp As New VB6.FixedLengthString(20)
        ' Cleared first so that an early exit or an unmatched lookup leaves pms.less at 0 rather
        ' than a value from an earlier product.
        pms.less = 0
        ff = frmCrd.Text41.Text
        If ff = "" Then Exit Function
        pty = Val(frmCrd.Text42.Text)
        ff = frmCrd.Text44.Text
        If ff = "" Then Exit Function
        p = Val(frmCrd.Text45.Text)
        s = "select * from product where pno1=" & p & ""
        rt = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        pr = rt.RecordCount
        ' The product row supplies the company code and group name for the company and group
        ' rules; if the product is not found, the function ends without a discount.
        If pr > 0 Then
            ' A null company becomes 0, the same value the discount table uses for no company, so
            ' the party-and-company rule then matches the same rows as the party-only rule.
            If IsDBNull(rt.Fields("company").Value) = False Then
                cmp = rt.Fields("company").Value
            Else
                cmp = 0
            End If
            If IsDBNull(rt.Fields("groupname").Value) = False Then
                grp.Value = rt.Fields("groupname").Value
            Else
                grp.Value = ""
            End If
        Else
            Exit Function
        End If
        If Not rt Is Nothing Then rt.Close()
        'are finding discount for That Product prodcode & That Party
        sss = "select discount.* from  discount where partycode = " & pty.ToString.Trim & " and prodcode=" & p.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        pms.mytemp = pms.Db.OpenRecordset(sss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim saleType As Integer
        ' The column read depends on saleType: cash for 2, credit for 1. For any other value dsc
        ' stays 0 while lessby is still copied, and every rule below handles its row the same way.
        If pms.mytemp.RecordCount > 0 Then
            If saleType = 2 Then
                dsc = pms.mytemp.Fields("cash").Value
            End If
            If saleType = 1 Then
                dsc = pms.mytemp.Fields("credit").Value
            End If
            pms.less = pms.mytemp.Fields("lessby").Value
            DiscountMasterCredit = dsc
        Else 'if there is not line then find 2nd level for disc
            'are finding discount for thatParty And this Group of That Product
            ssss = "select discount.* from  discount where partycode = " & pty.ToString.Trim & " and groupname='" & Replace(grp.Value.ToString.Trim, "'", "''") & "' and prodcode=0 and companycode=0"
            pms.mytemp = pms.Db.OpenRecordset(ssss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If pms.mytemp.RecordCount > 0 Then
                If saleType = 2 Then
                    dsc = pms.mytemp.Fields("cash").Value
                End If

                If saleType = 1 Then
                    dsc = pms.mytemp.Fields("credit").Value
                End If
                pms.less = pms.mytemp.Fields("lessby").Value
                DiscountMasterCredit = dsc
            Else 'if there is not line then find next level for disc

                'are finding discount for thatParty And That company of That Product
                s5 = "select discount.* from  discount where partycode = " & pty.ToString.Trim & " and companycode=" & cmp.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                pms.mytemp = pms.Db.OpenRecordset(s5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If pms.mytemp.RecordCount > 0 Then
                    If saleType = 2 Then
                        dsc = pms.mytemp.Fields("cash").Value
                    End If
                    If saleType = 1 Then
                        dsc = pms.mytemp.Fields("credit").Value
                    End If
                    pms.less = pms.mytemp.Fields("lessby").Value
                    DiscountMasterCredit = dsc
                Else
                    'are finding discount for This product
                    s6 = "select discount.* from  discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & p.ToString.Trim
                    pms.mytemp = pms.Db.OpenRecordset(s6, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If pms.mytemp.RecordCount > 0 Then
                        If saleType = 2 Then
                            dsc = pms.mytemp.Fields("cash").Value
                        End If
                        If saleType = 1 Then
                            dsc = pms.mytemp.Fields("credit").Value
                        End If
                        pms.less = pms.mytemp.Fields("lessby").Value
                        DiscountMasterCredit = dsc
                    Else
                        'are finding discount for This Group of That Product
                        s7 = "select discount.* from  discount where partycode = 0 and groupname ='" & Replace(grp.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0"
                        pms.mytemp = pms.Db.OpenRecordset(s7, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If pms.mytemp.RecordCount > 0 Then
                            If saleType = 2 Then
                                dsc = pms.mytemp.Fields("cash").Value
                            End If
                            If saleType = 1 Then
                                dsc = pms.mytemp.Fields("credit").Value
                            End If
                            pms.less = pms.mytemp.Fields("lessby").Value
                            DiscountMasterCredit = dsc
                        Else
                            'are finding discount for company of That Product
                            s8A = "select discount.* from  discount where partycode = 0 and companycode =" & cmp.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                            pms.mytemp = pms.Db.OpenRecordset(s8A, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If pms.mytemp.RecordCount > 0 Then
                                If saleType = 2 Then
                                    dsc = pms.mytemp.Fields("cash").Value
                                End If
                                If saleType = 1 Then
                                    dsc = pms.mytemp.Fields("credit").Value
                                End If
                                pms.less = pms.mytemp.Fields("lessby").Value
                                DiscountMasterCredit = dsc
                            Else
                                'are finding discount for thatParty 
                                s9 = "select discount.* from  discount where partycode =" & pty.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                pms.mytemp = pms.Db.OpenRecordset(s9, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If pms.mytemp.RecordCount > 0 Then
                                    If saleType = 2 Then
                                        dsc = pms.mytemp.Fields("cash").Value
                                    End If
                                    If saleType = 1 Then
                                        dsc = pms.mytemp.Fields("credit").Value
                                    End If
                                    pms.less = pms.mytemp.Fields("lessby").Value
                                    DiscountMasterCredit = dsc
                                Else
                                    ' If no rule matches the party, product, group or company, the
                                    ' row whose codes are all zero and whose group is blank serves
                                    ' as the default discount.
                                    s10 = "select discount.* from  discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                                    pms.mytemp = pms.Db.OpenRecordset(s10, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    If pms.mytemp.RecordCount > 0 Then
                                        If saleType = 2 Then
                                            dsc = pms.mytemp.Fields("cash").Value
                                        End If
                                        If saleType = 1 Then
                                            dsc = pms.mytemp.Fields("credit").Value
                                        End If
                                        pms.less = pms.mytemp.Fields("lessby").Value
                                        DiscountMasterCredit = dsc
                                    Else
                                        ' If even the default row is missing, the locals are
                                        ' cleared and the return value is never assigned, so the
                                        ' caller receives Nothing and pms.less stays 0.
                                        ff = Nothing
                                        rt = Nothing
                                        pr = 0
                                        dsc = 0
                                        s = Nothing
                                        p = 0
                                        sss = Nothing
                                        pty = 0
                                        ssss = Nothing
                                        s5 = Nothing
                                        s6 = Nothing
                                        s7 = Nothing
                                        s8A = Nothing
                                        s9 = Nothing
                                        s10 = Nothing
                                        cmp = 0
                                        grp = Nothing
                                        saleType = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
End Module
