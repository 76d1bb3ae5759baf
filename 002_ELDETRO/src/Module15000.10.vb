' Looks up supplier discount rules in the discountsupp table for the purchase screens.
' DiscountMasterPurchase reads the party and product from the form and finds the product's company
' and group in Mytable8. It then tries a fixed chain of more and more general discount rows,
' stores the less-by value in pms.less, and writes the cash or credit percent into the form's
' discount boxes. Sk_ReturnSchemePerSuppQty reads a "buy+free" scheme string for a party and
' product and turns a quantity into the free quantity. Both run under On Error Resume Next, so a
' failing step is skipped rather than raised.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports pmsEngToHinConverter.EngToHin
Imports pmsEngToHinConverter
Imports ADODB
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Dao = Microsoft.Office.Interop.Access.Dao
Partial Module Module15000

    ''' <summary>
    ''' Takes a form that must expose Combo9, Text51, TextPrd, Text37, Text222 and txtDiscCommon(4),
    ''' and returns no value; its results are pms.less and the form fields.
    ''' </summary>
    Public Function DiscountMasterPurchase(ByVal myform As Object)
        On Error Resume Next
        Dim CreditDis As Double
        Dim Rs As Dao.Recordset
        Dim Str As String = String.Empty
        ' Seek below searches this index, so it must be set first; "product1" is keyed by the
        ' numeric product code.
        Mytable8.Index = "product1"
        Dim CashDis As Double
        Dim ProdCode As Integer, Pc As Integer, Cmp As Integer
        Dim GroupNam As New FixedLengthString(20)
        ' Reset before any early exit, so a missing party, product or rule leaves pms.less at
        ' zero.
        pms.less = 0
        Dim CashCreditFlg As Integer
        ' Only the exact text "Cash" selects the cash rate (flag 2); any other text, including
        ' blank, selects credit (flag 1).
        If myform.Combo9.Text = "Cash" Then
            CashCreditFlg = 2
        Else
            CashCreditFlg = 1
        End If
        Pc = Val(myform.Text51.Text)
        If Pc = 0 Then Exit Function
        Str = myform.TextPrd.Text
        If Str = "" Then
            Exit Function
        End If
        ' The product code is kept in AccessibleDescription; TextPrd.Text is only checked for
        ' being non-empty.
        ProdCode = Val(myform.TextPrd.AccessibleDescription)
        Mytable8.Seek("=", ProdCode)
        If Not Mytable8.NoMatch Then
            Cmp = Mytable8.Fields("company").Value
            GroupNam.Value = Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If
        ' First match wins, in this order: party+product, party+group, party+company, any
        ' party+product, any party+group, any party+company, party-wide default, global default. A
        ' blank groupname and zero codes mark a rule as not tied to that level.
        Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = " & Pc.ToString.Trim & " and prodcode=" & ProdCode.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Rs.RecordCount > 0 Then
            pms.less = Val(Rs.Fields("lessby").Value.ToString)
            CashDis = Val(Rs.Fields("cash").Value.ToString)
            CreditDis = Val(Rs.Fields("credit").Value.ToString)
        Else
            ' Single quotes in the group name are doubled so the SQL literal stays intact.
            Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = " & Pc.ToString.Trim & " and groupname='" & Replace(GroupNam.Value.ToString.Trim, "'", "''") & "' and prodcode=0 and companycode=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Rs.RecordCount > 0 Then
                pms.less = Val(Rs.Fields("lessby").Value.ToString)
                CashDis = Val(Rs.Fields("cash").Value.ToString)
                CreditDis = Val(Rs.Fields("credit").Value.ToString)
            Else
                Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = " & Pc.ToString.Trim & " and companycode=" & Cmp.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Rs.RecordCount > 0 Then
                    pms.less = Val(Rs.Fields("lessby").Value.ToString)
                    CashDis = Val(Rs.Fields("cash").Value.ToString)
                    CreditDis = Val(Rs.Fields("credit").Value.ToString)
                Else
                    Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & ProdCode.ToString.Trim, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Rs.RecordCount > 0 Then
                        pms.less = Val(Rs.Fields("lessby").Value.ToString)
                        CashDis = Val(Rs.Fields("cash").Value.ToString)
                        CreditDis = Val(Rs.Fields("credit").Value.ToString)
                    Else
                        Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = 0 and groupname ='" & Replace(GroupNam.Value.ToString.Trim, "'", "''") & "' and prodcode=0 and companycode=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Rs.RecordCount > 0 Then
                            pms.less = Val(Rs.Fields("lessby").Value.ToString)
                            CashDis = Val(Rs.Fields("cash").Value.ToString)
                            CreditDis = Val(Rs.Fields("credit").Value.ToString)
                        Else
                            Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode = 0 and companycode =" & Cmp.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If Rs.RecordCount > 0 Then
                                pms.less = Val(Rs.Fields("lessby").Value.ToString)
                                CashDis = Val(Rs.Fields("cash").Value.ToString)
                                CreditDis = Val(Rs.Fields("credit").Value.ToString)
                            Else

                                Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode =" & Pc.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If Rs.RecordCount > 0 Then
                                    pms.less = Val(Rs.Fields("lessby").Value.ToString)
                                    CashDis = Val(Rs.Fields("cash").Value.ToString)
                                    CreditDis = Val(Rs.Fields("credit").Value.ToString)
                                Else
                                    ' Last fallback is the global row where every key is zero; if
                                    ' even that is missing, all three values stay zero.
                                    Rs = Db.OpenRecordset("select lessby,cash,credit from discountsupp where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    If Rs.RecordCount > 0 Then
                                        pms.less = Val(Rs.Fields("lessby").Value.ToString)
                                        CashDis = Val(Rs.Fields("cash").Value.ToString)
                                        CreditDis = Val(Rs.Fields("credit").Value.ToString)

                                    Else

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' A zero rate is never written, so the form keeps whatever discount it already showed; the
        ' credit rate is used only when the flag is 1.
        If Not (Val(CreditDis) = 0) Then

            If CashCreditFlg = 1 Then
                myform.Text37.Text = CreditDis
                myform.Text222.Text = CreditDis
                myform.txtDiscCommon(4).Text = CreditDis
            End If
        End If
        ' Same rule for the cash rate, which is used only when Combo9 reads "Cash".
        If Not (Val(CashDis) = 0) Then
            If CashCreditFlg = 2 Then
                myform.Text37.Text = CashDis
                myform.Text222.Text = CashDis
                myform.txtDiscCommon(4).Text = CashDis
            End If
        End If
    End Function
         
    ''' <summary>
    ''' Returns the free quantity due for P_Qty under the supplier's scheme, or Nothing when no
    ''' discountsupp row matches.
    ''' </summary>
    Public Function Sk_ReturnSchemePerSuppQty(P_PCODE, P_Pno, P_Qty)
        On Error Resume Next
        Dim MyScheme As Double, MyScheme2 As Double, MyScheme1 As Double, St As String = String.Empty, St1 As String = String.Empty
        Dim P1 As Integer, Flag As Integer
        Dim AdoS1 As New ADODB.Recordset
        ' Val is applied to both stored codes, so padded or text-typed codes still match the
        ' numeric arguments.
        AdoS1.Open("Select Scheme From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Flag = AdoS1.RecordCount
        If Flag > 0 Then
            ' A scheme string looks like "10+2": buy 10, get 2 free.
            If AdoS1.Fields("Scheme").Value <> "" Then St1 = AdoS1.Fields("Scheme").Value
            P1 = Trim(St1).Length
            ' Scans for the first "+"; the text to its left is the buy quantity and the text to
            ' its right is the free quantity. With no "+" both parts stay zero.
            For i As Integer = 1 To P1
                St = Mid(St1, i, 1)
                If St = "+" Then
                    MyScheme1 = CDbl(Left(St1, i - 1))
                    MyScheme1 = MyScheme1.ToString.Trim
                    MyScheme2 = CDbl(Right(St1, P1 - i))
                    MyScheme2 = MyScheme2.ToString.Trim
                    Exit For
                End If
            Next i
            MyScheme = Val(P_Qty) / Val(MyScheme1)
            ' Fix truncates, so only whole multiples of the buy quantity earn free goods. For
            ' example, with "10+2" and qty 25: 25/10 = 2.5, Fix gives 2, and 2*2 = 4 free.
            MyScheme = Fix(Val(MyScheme))
            MyScheme = Val(MyScheme) * Val(MyScheme2)
            Sk_ReturnSchemePerSuppQty = Val(MyScheme)
        End If
        ' Closed on both paths; the connection pms.G_Con is shared and stays open.
        AdoS1.Close()
    End Function

End Module
