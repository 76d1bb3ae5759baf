' Handles keyboard and focus events on a product entry form: turning a scheme typed as two numbers
' joined by '+' into an effective per-unit rate, type-ahead search in a list grid, checking of the
' MRP field and resetting shared values on close. Both TextBox2 handlers take the rate from
' TextBox1 when it is nonzero, or else from Text6. They write the effective rate to Text6 and keep
' the rate before the scheme in TextBox1. Each run reads the ExciseBeforeScheme flag from the
' parameter2 table and checks the MrpChangeonScheme parameter. The Leave handler also calls
' SchemeCheck and CompanyorderInCal once the rate fields are set.
Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recalculates only on Enter (13). '!' (33) and '"' (34) move focus to txtPrdName and Command1
    ''' instead. On Error Resume Next skips any failing step, so variables keep their defaults and
    ''' execution goes on.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        On Error Resume Next
        Dim BeforeSchemeCalCheck As String = String.Empty
        Dim ExciseBeforeSchemeField As Integer
        Dim ExciseBeforeSchemeobj As ADODB.Recordset
        ExciseBeforeSchemeobj = New ADODB.Recordset
        Dim scheme1 As Double
        Dim scheme2 As Double
        Dim p As Object
        Dim q As Object
        Dim r As Object
        Dim t1 As Double
        Dim t2 As Double
        Dim t3 As Double
        Dim t4 As Double
        Dim ct As Control
        If Asc(e.KeyChar) = 13 Then


            ' The flag is on when at least one parameter2 row has FieldName1 'ExciseBeforeScheme'
            ' and FieldValue1 1. A static cursor is used so RecordCount gives a real count.
            BeforeSchemeCalCheck = "select * from parameter2 where FieldName1='ExciseBeforeScheme' and FieldValue1=1"
            ExciseBeforeSchemeobj.Open(BeforeSchemeCalCheck, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ExciseBeforeSchemeField = 0
            If ExciseBeforeSchemeobj.RecordCount > 0 Then
                ExciseBeforeSchemeField = 1
            End If
            scheme1 = 0
            scheme2 = 0
            r = TextBox2.Text
            Select Case r
                ' An empty scheme undoes an earlier one: the rate kept in TextBox1 is moved back
                ' into Text6, TextBox1 is cleared, and the handler jumps past the calculation.
                Case ""
                    If TextBox1.Text.Trim <> "" Then
                        Text6.Text = TextBox1.Text
                        TextBox1.Text = ""
                    End If
                    If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then
                        pms.MrpSchemeCal(CmbTax.Text, TextBox2.Text, "", TextBox3, Val(Text5.Text))
                    End If

                    Text6.Focus()
                    GoTo NextStep
            End Select
            ' For "10+2", p is 3, scheme1 is 10 and scheme2 is 2; taking q characters from p+1
            ' just runs to the end of the text. Without a '+', p is 0 and the Mid call for scheme1
            ' fails and is skipped. That leaves scheme1 at 0, so the else branch below clears the
            ' field.
            p = InStr(r, "+")
            q = Len(LTrim(RTrim(r)))
            scheme1 = Val(Mid(r, 1, p - 1))
            scheme2 = Val(Mid(r, p + 1, q))
            t2 = scheme1 + scheme2
            t1 = Val(Text4.Text)
            t3 = Val(Text6.Text)

            ' TextBox1 holds the rate from before any scheme, so a nonzero value there wins over
            ' Text6. This stops a re-entered scheme from reducing an already reduced rate.
            If Val(TextBox1.Text) <> 0 Then
                t3 = Val(TextBox1.Text)
            End If
            ' The price of the scheme1 units is spread over all scheme1 + scheme2 units. With
            ' "10+2" and t3 = 120, t4 = 10 * 120 / 12 = 100.
            t4 = scheme1 * t3 / t2
            ' Both parts must be positive. The scheme is then rewritten in plain form, e.g. " 10 +
            ' 2" becomes "10+2", and Text6 gets the effective rate.
            If scheme1 > 0 And scheme2 > 0 Then
                TextBox2.Text = scheme1.ToString.Trim & "+" & scheme2.ToString.Trim

                Text6.Text = DecimalUpto24Num(t4)

            Else
                TextBox2.Text = ""
                Text6.Focus()
                GoTo NextStep
            End If
            ' TextBox1 keeps the rate from before the scheme, so a later change to the scheme
            ' starts from it.
            If t4 > 0 Then
                TextBox1.Text = DecimalUpto24Num(t3)
            End If
            ' With ExciseBeforeScheme on, TextBox4's value is added to the rate kept in TextBox1.
            If ExciseBeforeSchemeField = 1 Then
                If t4 > 0 Then

                    TextBox1.Text = DecimalUpto24Num(t3) + Val(TextBox4.Text)
                End If
            End If

            'LOGIC WHICH CHECK TAX EMPTY OR NOT
            If CmbTax.Text.Trim.Length > 0 Then
                ' Focus moves to the control after Text4 only when a tax is chosen; Text6.Focus is
                ' still called after this.
                ct = Sk_GetNextControl(Text4)
                ct.Focus()
            End If

            ' With MrpChangeonScheme set to 1, pms.MrpSchemeCal gets the tax, the plain scheme
            ' text, TextBox3 and Text5's value.
            If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then
                pms.MrpSchemeCal(CmbTax.Text, TextBox2.Text, "", TextBox3, Val(Text5.Text))
            End If
            Text6.Focus()
        End If
        If Asc(e.KeyChar) = 33 Then
            txtPrdName.Focus()

        End If
        If Asc(e.KeyChar) = 34 Then
            Command1.Focus()

        End If
NextStep:


        ' Assigns back the same character, so every key passes through unchanged.
        e.KeyChar = Chr(Asc(e.KeyChar))
        t1 = 0
        t2 = 0
        t3 = 0
        t4 = 0
        p = Nothing
        q = Nothing
        r = Nothing
        scheme1 = Nothing
        scheme2 = Nothing
        ct = Nothing
        BeforeSchemeCalCheck = Nothing
        ExciseBeforeSchemeField = Nothing
        ExciseBeforeSchemeobj = Nothing
    End Sub
    ''' <summary>
    ''' Runs the same scheme calculation when focus leaves TextBox2, so a scheme typed without
    ''' pressing Enter still takes effect.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        On Error Resume Next
        Dim BeforeSchemeCalCheck As String = String.Empty
        Dim ExciseBeforeSchemeField As Integer
        Dim ExciseBeforeSchemeobj As ADODB.Recordset
        ExciseBeforeSchemeobj = New ADODB.Recordset


        BeforeSchemeCalCheck = "select * from parameter2 where FieldName1='ExciseBeforeScheme' and FieldValue1=1"
        ExciseBeforeSchemeobj.Open(BeforeSchemeCalCheck, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ExciseBeforeSchemeField = 0
        If ExciseBeforeSchemeobj.RecordCount > 0 Then
            ExciseBeforeSchemeField = 1
        End If


        Dim scheme1 As Double = 0
        Dim scheme2 As Double = 0
        Dim p As Object
        Dim q As Object
        Dim r As Object
        Dim t1 As Double
        Dim t2 As Double
        Dim t3 As Double
        Dim t4 As Double
        Dim ct As Control

        r = TextBox2.Text
        Select Case r
            ' Unlike the key handler, an empty scheme does not skip the calculation. With both
            ' parts 0, t2 is 0 and t4 is 0 / 0, which is NaN for Double. The else branch then
            ' clears TextBox2 and focuses Text6 after Text8.
            Case ""
                If LTrim(RTrim(TextBox1.Text)) <> "" Then
                    Text6.Text = TextBox1.Text
                    TextBox1.Text = ""
                End If

                If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then
                    pms.MrpSchemeCal(CmbTax.Text, TextBox2.Text, "", TextBox3, Val(Text5.Text))
                End If
                Text8.Focus()
            Case Else
                p = InStr(r, "+")
                ' q is the trimmed length, which is enough for Mid to reach the end from p+1.
                q = r.ToString.Trim.Length
                scheme1 = Val(Mid(r, 1, p - 1))
                scheme2 = Val(Mid(r, p + 1, q))
        End Select

        t2 = scheme1 + scheme2
        t1 = Val(Text4.Text)
        t3 = Val(Text6.Text)

        If Val(TextBox1.Text) <> 0 Then
            t3 = Val(TextBox1.Text)
        End If
        t4 = scheme1 * t3 / t2
        If scheme1 > 0 And scheme2 > 0 Then
            TextBox2.Text = scheme1.ToString.Trim & "+" & scheme2.ToString.Trim

            Text6.Text = DecimalUpto24Num(t4)

        Else
            TextBox2.Text = ""
            Text6.Focus()
        End If
        If t4 > 0 Then
            TextBox1.Text = DecimalUpto24Num(t3)
        End If
        If ExciseBeforeSchemeField = 1 Then
            If t4 > 0 Then

                TextBox1.Text = DecimalUpto24Num(t3) + Val(TextBox4.Text)
            End If
        End If

        'LOGIC WHICH CHECK TAX EMPTY OR NOT
        If CmbTax.Text.Trim.Length > 0 Then
            ct = Sk_GetNextControl(Text4)
            ct.Focus()
        End If

        If GetParameterDataTable("MrpChangeonScheme", False, 0) = 1 Then
            pms.MrpSchemeCal(CmbTax.Text, TextBox2.Text, "", TextBox3, Val(Text5.Text))
        End If
        ' These calls run only after TextBox2, Text6 and TextBox1 hold their final values.
        SchemeCheck(TextBox2)
        CompanyorderInCal(Me)
        t1 = 0
        t2 = 0
        t3 = 0
        t4 = 0
        p = Nothing
        q = Nothing
        r = Nothing
        scheme1 = Nothing
        scheme2 = Nothing
        ct = Nothing
        BeforeSchemeCalCheck = Nothing
        ExciseBeforeSchemeField = Nothing
        ExciseBeforeSchemeobj = Nothing
    End Sub

    ''' <summary>
    ''' Sets the invoice, payment and party values held outside the form's controls to Nothing, then
    ''' forces a garbage collection.
    ''' </summary>
    Private Sub Form1001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        P_PrdCount = Nothing
        P_ProdForm = Nothing
        prdCheckBox = Nothing
        KCount = Nothing
        pmsFrmOtherInfoPurOrder = Nothing
        smsInvoiceNo = Nothing
        smsInvoiceDate = Nothing
        smsInvoiceTime = Nothing
        smsPayModeDate = Nothing
        smsPayModeTime = Nothing
        smsCashCredit = Nothing
        smsNOItem = Nothing
        smsGross = Nothing
        smsAmount = Nothing
        smsTaxAmt = Nothing
        smsDiscAmount = Nothing
        smsInvoiceType = Nothing
        smsPaidAmt = Nothing
        smsBalanceAmt = Nothing
        smsPartyName = Nothing
        smsPartyCode = Nothing
        smsPPhone1 = Nothing
        smsPPhone2 = Nothing
        smsPPhone3 = Nothing
        smsPAdd1 = Nothing
        smsPAdd2 = Nothing
        smsPAdd3 = Nothing
        smsPCity = Nothing
        smsPState = Nothing
        smsPBSTNo = Nothing
        smsPCSTNo = Nothing
        smsPContactPerson = Nothing
        smsPFax = Nothing
        smsPEmail = Nothing
        smsPDLNo = Nothing
        smsPPinCode = Nothing
        smsEntryName = Nothing
        smsPayBank = Nothing
        smsPayModeNo = Nothing
        smsPaybleAt = Nothing
        smsCHDDNo = Nothing
        smsCHDDClearDate = Nothing
        smsPayMode = Nothing
        smsCHDDDate = Nothing
        GC.Collect()
    End Sub
    Private Sub Text13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress

        On Error Resume Next
        ' Upper-cases each character as it is typed.
        e.KeyChar = e.KeyChar.ToString.ToUpper


    End Sub

    ''' <summary>
    ''' Key handling for Text10, Text11, Text12 and Command1's KeyUp is all passed to
    ''' DateFormatDll.Keyb.
    ''' </summary>
    Private Sub Text10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        DateFormatDll.Keyb(e)


    End Sub

    Private Sub Text11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        DateFormatDll.Keyb(e)


    End Sub

    Private Sub Text12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        DateFormatDll.Keyb(e)


    End Sub

    Private Sub Command1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyUp
        On Error Resume Next
        DateFormatDll.Keyb(e)


    End Sub

    Private Sub Text3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        ' Hides Frame6 whenever Text3 gets focus.
        If Frame6.Visible = True Then
            Frame6.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Keys build an uppercase search string in lblgrdSearch. After each change,
    ''' SK_ResetgridtextMultiColWnd_ListGrid_WithHeader gets the grid, that label, the current
    ''' column and Label2. Enter, Tab and Esc do nothing.
    ''' </summary>
    Private Sub MSHFlexList_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexList.KeyPressEvent
        On Error Resume Next
        Select Case e.keyAscii
            Case 13

            Case 9

            Case 27

            Case 8 ' BackSpace
                Dim keyl As Integer
                Dim keyb As Integer
                Dim gridCol As Integer
                ' Drops the last character of the trimmed search text: "ABC" gives keyl 3, keyb 2
                ' and "AB". Empty text stays empty.
                keyl = lblgrdSearch.Text.Trim.Length
                If keyl > 0 Then
                    keyb = keyl - 1
                    lblgrdSearch.Text = Mid(lblgrdSearch.Text.Trim, 1, keyb).ToUpper
                End If
                If lblgrdSearch.Text.Trim = "" Then
                    lblgrdSearch.Text = ""
                End If

                gridCol = MSHFlexList.Col
                SK_ResetgridtextMultiColWnd_ListGrid_WithHeader(MSHFlexList, lblgrdSearch, MSHFlexList.Col, Label2)

                ' After a backspace the Tag keeps the current search text; a typed character
                ' clears it.
                lblgrdSearch.Tag = lblgrdSearch.Text                 ''For Bar Code
                ' FixedRows is set back to 1 after each refresh, so the first row stays fixed as
                ' the header.
                MSHFlexList.FixedRows = 1

            Case Else
                lblgrdSearch.Text = lblgrdSearch.Text & Chr(e.keyAscii)
                lblgrdSearch.Text = lblgrdSearch.Text.ToUpper
                If lblgrdSearch.Text.Trim = "" Then
                    lblgrdSearch.Text = ""
                End If
                SK_ResetgridtextMultiColWnd_ListGrid_WithHeader(MSHFlexList, lblgrdSearch, MSHFlexList.Col, Label2)
                MSHFlexList.FixedRows = 1
                lblgrdSearch.Tag = "" ''For Bar Code
        End Select

    End Sub


    ''' <summary>
    ''' Non-numeric text keeps focus in TxtMrp unless the field is empty, which passes without
    ''' formatting. A negative value is also refused. Any other number is rewritten by
    ''' pms.DecimalUpto24.
    ''' </summary>
    Private Sub TxtMrp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtMrp.Validating
        On Error Resume Next
        If IsNumeric(TxtMrp.Text) = False Then
            If TxtMrp.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
            Exit Sub
        End If
        If Val(TxtMrp.Text) < 0 Then
            e.Cancel = True
        Else
            TxtMrp.Text = pms.DecimalUpto24(TxtMrp)
        End If

    End Sub

End Class
