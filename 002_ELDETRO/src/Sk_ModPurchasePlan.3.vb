' Loads the saved purchase plan whose name is typed in Mform.Text1 into the form passed as Mform.
' It first blanks the form's text boxes and checkboxes. It then reads the plan's Purchaseplan row
' into checkboxes, rate-type text boxes, discount labels and an ordered column list in List1. Next
' it fills MSHFlexGrid1 from PurchasePlanDetail, left-joined to party, and fills List2 from
' PurchasePlanCompany, inner-joined to Party. Command2 reads "&Modify" when a plan row is found
' and "&Accept" when none is, and every query runs on the shared connection G_Con.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_ModPurchasePlan

    ''' <summary>
    ''' Mform is typed Object, so each control reference such as Check18 or MSHFlexGrid1 is resolved
    ''' late, at run time; a form lacking one of these controls raises a runtime error that goes to
    ''' the handler below.
    ''' </summary>
    Sub Sk_GetPurchasePlan(ByRef Mform As Object)

        ' Any runtime error jumps to ErrFunConfirm, which shows Err.Description and resumes at the
        ' statement after the one that failed, so the load carries on through the remaining fields
        ' instead of stopping.
        On Error GoTo ErrFunConfirm

        Dim I As Integer
        Dim j As Integer
        Dim rs As ADODB.Recordset
        Dim RSSL As ADODB.Recordset

        Dim StrSql As String
        Dim StrSqlDetail As String
        Dim StrSqlCompany As String


        ' Clearing before the lookup keeps values from a previously shown plan from surviving when
        ' the new plan's fields are NULL or no plan row is found.
        Mform.Check18.Checked = False

        Mform.List1.Items.Clear()

        Mform.Text11.Text = ""
        Mform.Text2.Text = ""
        Mform.Text3.Text = ""
        Mform.Text4.Text = ""
        Mform.Text5.Text = ""
        Mform.Text6.Text = ""
        Mform.Text7.Text = ""
        Mform.Text8.Text = ""
        Mform.Text9.Text = ""
        Mform.Text10.Text = ""

        Mform.Check1.Checked = False
        Mform.Check2.Checked = False
        Mform.Check3.Checked = False
        Mform.Check4.Checked = False
        Mform.Check5.Checked = False
        Mform.Check6.Checked = False
        Mform.Check7.Checked = False
        Mform.Check8.Checked = False
        Mform.Check9.Checked = False
        Mform.Check10.Checked = False
        Mform.Check11.Checked = False
        Mform.Check12.Checked = False
        Mform.Check13.Checked = False
        Mform.Check14.Checked = False
        Mform.Check15.Checked = False
        Mform.Check16.Checked = False
        Mform.Check17.Checked = False
        Mform.Check19.Checked = False
        Mform.Text18.Text = ""
        Mform.Text19.Text = ""
        Mform.Text20.Text = ""
        ' Option1 is the default choice; when a plan row exists, calactualpurrate below decides
        ' between Option1 and Option2.
        Mform.Option1.Checked = True

        rs = New ADODB.Recordset
        ' The name is trimmed on both sides and compared with a trimmed column, and any single
        ' quote is doubled, so a name containing an apostrophe still forms a valid SQL string
        ' literal.
        StrSql = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & Replace(Mform.Text1.Text.ToString.Trim, "'", "''") & "'"
        If rs Is Nothing = False Then
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            rs = Nothing
        End If
        rs = New ADODB.Recordset
        ' A static cursor is used because ADO returns a real RecordCount for it, and the m_pnt > 0
        ' test below depends on that count.
        rs.Open(StrSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        Dim m_pnt As Integer

        ' If several rows share the trimmed name, only the first row is read, since the code never
        ' moves the cursor off it.
        m_pnt = rs.RecordCount

        If m_pnt > 0 Then
            ' The flag is accepted either as a boolean True or as the number 1, and either value
            ' selects Option1; any other value selects Option2.
            If rs.Fields("calactualpurrate").Value = True Or rs.Fields("calactualpurrate").Value = 1 Then
                Mform.Option1.Checked = True
            Else
                Mform.Option2.Checked = True
            End If
            ' These Stopon flags are compared with True, while the cal flags further down
            ' (calsales, caltrade, calInst, calMrp) are compared with the number 1.
            If rs.Fields("Stoponextrafields").Value = True Then
                Mform.Check2.Checked = True
            Else
                Mform.Check2.Checked = False
            End If
            If rs.Fields("Stoponremarks").Value = True Then
                Mform.Check3.Checked = True
            Else
                Mform.Check3.Checked = False
            End If
            If rs.Fields("StoponRpl").Value = True Then
                Mform.Check4.Checked = True
            Else
                Mform.Check4.Checked = False
            End If
            If rs.Fields("Stoponexcise").Value = True Then
                Mform.Check5.Checked = True
            Else
                Mform.Check5.Checked = False
            End If
            If rs.Fields("Stoponfalsescheme").Value = True Then
                Mform.Check6.Checked = True
            Else
                Mform.Check6.Checked = False
            End If
            If rs.Fields("Stoponexpdate").Value = True Then
                Mform.Check7.Checked = True
            Else
                Mform.Check7.Checked = False
            End If
            If rs.Fields("Stopontaxplan").Value = True Then
                Mform.Check8.Checked = True
            Else
                Mform.Check8.Checked = False
            End If
            If rs.Fields("Stopontrate").Value = True Then
                Mform.Check9.Checked = True
            Else
                Mform.Check9.Checked = False
            End If
            If rs.Fields("StoponSrate").Value = True Then
                Mform.Check10.Checked = True
            Else
                Mform.Check10.Checked = False
            End If
            If rs.Fields("StoponInstrate").Value = True Then
                Mform.Check11.Checked = True
            Else
                Mform.Check11.Checked = False
            End If
            If rs.Fields("StoponFExcise").Value = True Then
                Mform.Check15.Checked = True
            Else
                Mform.Check15.Checked = False
            End If
            If rs.Fields("calsales").Value = 1 Then
                Mform.Check12.Checked = True
            Else
                Mform.Check12.Checked = False
            End If
            If rs.Fields("caltrade").Value = 1 Then
                Mform.Check13.Checked = True
            Else
                Mform.Check13.Checked = False
            End If
            If rs.Fields("calInst").Value = 1 Then
                Mform.Check14.Checked = True
            Else
                Mform.Check14.Checked = False
            End If
            If rs.Fields("calMrp").Value = 1 Then
                Mform.Check19.Checked = True
            Else
                Mform.Check19.Checked = False
            End If

            ' The text fields all follow one pattern: a NULL or an empty string gives an empty
            ' box, and any other value is copied as it is.
            If IsDBNull(rs.Fields("Mrpratetype").Value) = False Then
                If rs.Fields("Mrpratetype").Value.ToString() <> "" Then
                    Mform.Text18.Text = rs.Fields("Mrpratetype").Value
                Else
                    Mform.Text18.Text = ""
                End If
            Else
                Mform.Text18.Text = ""
            End If
            If IsDBNull(rs.Fields("MrpRateTypeCal").Value) = False Then
                If rs.Fields("MrpRateTypeCal").Value.ToString() <> "" Then
                    Mform.Text19.Text = rs.Fields("MrpRateTypeCal").Value
                Else
                    Mform.Text19.Text = ""
                End If
            Else
                Mform.Text19.Text = ""
            End If
            If IsDBNull(rs.Fields("MrpRateTypePer").Value) = False Then
                If rs.Fields("MrpRateTypePer").Value.ToString() <> "" Then
                    Mform.Text20.Text = rs.Fields("MrpRateTypePer").Value
                Else
                    Mform.Text20.Text = ""
                End If
            Else
                Mform.Text20.Text = ""
            End If

            ' The sale-rate trio fills Text2 (type), Text3 (calculation) and Text4 (percentage);
            ' the trade and institutional trios further down use their boxes in reverse order.
            If IsDBNull(rs.Fields("Saleratetype").Value) = False Then
                If rs.Fields("Saleratetype").Value.ToString() <> "" Then
                    Mform.Text2.Text = rs.Fields("Saleratetype").Value
                Else
                    Mform.Text2.Text = ""
                End If
            Else
                Mform.Text2.Text = ""
            End If
            If IsDBNull(rs.Fields("Saleratetypecal").Value) = False Then
                If rs.Fields("Saleratetypecal").Value.ToString() <> "" Then
                    Mform.Text3.Text = rs.Fields("Saleratetypecal").Value
                Else
                    Mform.Text3.Text = ""
                End If
            Else
                Mform.Text3.Text = ""
            End If
            If IsDBNull(rs.Fields("saleratetypeper").Value) = False Then
                ' The string is compared with 0 numerically, so only a positive percentage is
                ' shown, with two to four decimals: 12.5 gives "12.50" and 3.14159 gives "3.1416".
                ' A zero or negative percentage leaves the box empty.
                If rs.Fields("saleratetypeper").Value.ToString() > 0 Then
                    Mform.Text4.Text = Format(Val(rs.Fields("saleratetypeper").Value), "########0.00##")
                Else
                    Mform.Text4.Text = ""
                End If
            Else
                Mform.Text4.Text = ""
            End If


            ' Trade rate type goes to Text7, its calculation to Text6 and its percentage to Text5,
            ' which is the reverse of the sale-rate numbering.
            If IsDBNull(rs.Fields("Traderatetype").Value) = False Then
                If rs.Fields("Traderatetype").Value.ToString() <> "" Then
                    Mform.Text7.Text = rs.Fields("Traderatetype").Value
                Else
                    Mform.Text7.Text = ""
                End If
            Else
                Mform.Text7.Text = ""
            End If
            If IsDBNull(rs.Fields("Traderatetypecal").Value) = False Then
                If rs.Fields("Traderatetypecal").Value.ToString() <> "" Then
                    Mform.Text6.Text = rs.Fields("Traderatetypecal").Value
                Else
                    Mform.Text6.Text = ""
                End If
            Else
                Mform.Text6.Text = ""
            End If
            If IsDBNull(rs.Fields("Traderatetypeper").Value) = False Then
                If rs.Fields("Traderatetypeper").Value.ToString() > 0 Then
                    Mform.Text5.Text = Format(Val(rs.Fields("Traderatetypeper").Value), "########0.00##")
                Else
                    Mform.Text5.Text = ""
                End If
            Else
                Mform.Text5.Text = ""
            End If

            ' The institutional rate trio is reversed the same way: type to Text10, calculation to
            ' Text9 and percentage to Text8.
            If IsDBNull(rs.Fields("Instratetype").Value) = False Then
                If rs.Fields("Instratetype").Value.ToString() <> "" Then
                    Mform.Text10.Text = rs.Fields("Instratetype").Value
                Else
                    Mform.Text10.Text = ""
                End If
            Else
                Mform.Text10.Text = ""
            End If
            If IsDBNull(rs.Fields("Instratetypecal").Value) = False Then
                If rs.Fields("Instratetypecal").Value.ToString() <> "" Then
                    Mform.Text9.Text = rs.Fields("Instratetypecal").Value
                Else
                    Mform.Text9.Text = ""
                End If
            Else
                Mform.Text9.Text = ""
            End If
            If IsDBNull(rs.Fields("Instratetypeper").Value) = False Then
                If rs.Fields("Instratetypeper").Value.ToString() > 0 Then
                    Mform.Text8.Text = Format(Val(rs.Fields("Instratetypeper").Value), "########0.00##")
                Else
                    Mform.Text8.Text = ""
                End If
            Else
                Mform.Text8.Text = ""
            End If

            If rs.Fields("StoponSdis").Value = True Then
                Mform.Check16.Checked = True
            Else
                Mform.Check16.Checked = False
            End If
            If rs.Fields("Stopondis").Value = True Then
                Mform.Check17.Checked = True
            Else
                Mform.Check17.Checked = False
            End If

            ' Kot is shown with two to six decimals, so a stored 2.5 appears as "2.50".
            If IsDBNull(rs.Fields("Kot").Value) = False Then
                If rs.Fields("Kot").Value.ToString() <> "" Then
                    Mform.Text11.Text = Format(Val(rs.Fields("Kot").Value), "########0.00####")
                Else
                    Mform.Text11.Text = ""
                End If
            Else
                Mform.Text11.Text = ""
            End If


            ' Each discount column stores a numeric code for what the discount is applied to, and
            ' each later discount allows one more choice. disc1 knows only 1 (BASE), disc2 adds 2
            ' (AFTER ALL), disc3 adds 3 (AFTER DISC1) and disc4 adds 4 (AFTER DISC2). An unknown
            ' code or a NULL gives an empty box.
            If IsDBNull(rs.Fields("disc1").Value) = False Then
                If rs.Fields("disc1").Value = 1 Then
                    Mform.txtdisc1.Text = "BASE"
                Else
                    Mform.txtdisc1.Text = ""
                End If
            Else
                Mform.txtdisc1.Text = ""
            End If
            If IsDBNull(rs.Fields("disc2").Value) = False Then
                If rs.Fields("disc2").Value = 1 Then
                    Mform.txtdisc2.Text = "BASE"
                ElseIf rs.Fields("disc2").Value = 2 Then
                    Mform.txtdisc2.Text = "AFTER ALL"
                Else
                    Mform.txtdisc2.Text = ""
                End If
            Else
                Mform.txtdisc2.Text = ""
            End If
            If IsDBNull(rs.Fields("disc3").Value) = False Then
                If rs.Fields("disc3").Value = 1 Then
                    Mform.txtdisc3.Text = "BASE"
                ElseIf rs.Fields("disc3").Value = 2 Then
                    Mform.txtdisc3.Text = "AFTER ALL"
                ElseIf rs.Fields("disc3").Value = 3 Then
                    Mform.txtdisc3.Text = "AFTER DISC1"
                Else
                    Mform.txtdisc3.Text = ""
                End If
            Else
                Mform.txtdisc3.Text = ""
            End If
            If IsDBNull(rs.Fields("disc4").Value) = False Then
                If rs.Fields("disc4").Value = 1 Then
                    Mform.txtdisc4.Text = "BASE"
                ElseIf rs.Fields("disc4").Value = 2 Then
                    Mform.txtdisc4.Text = "AFTER ALL"
                ElseIf rs.Fields("disc4").Value = 3 Then
                    Mform.txtdisc4.Text = "AFTER DISC1"
                ElseIf rs.Fields("disc4").Value = 4 Then
                    Mform.txtdisc4.Text = "AFTER DISC2"
                Else
                    Mform.txtdisc4.Text = ""
                End If
            Else
                Mform.txtdisc4.Text = ""
            End If

            If rs.Fields("Discplan").Value = 1 Then
                Mform.chkdisc.Checked = True
            Else
                Mform.chkdisc.Checked = False
            End If

            ' Rebuilds the entry-column order in List1 by scanning positions 1 to 20 and adding
            ' every field whose stored position equals the current one. For example, Qtypos=1,
            ' Batchpos=2 and MRPpos=2 give QUANTITY, BATCH NO, MRP, because fields that share a
            ' position are added in the order of these If checks. A field whose position is 0 or
            ' above 20 never appears in the list.
            For I = 1 To 20
                If rs.Fields("Batchpos").Value = I Then
                    Mform.List1.Items.Add("BATCH NO")
                End If
                If rs.Fields("MRPpos").Value = I Then
                    Mform.List1.Items.Add("MRP")
                End If
                If rs.Fields("Pratepos").Value = I Then
                    Mform.List1.Items.Add("PURCHASE RATE")
                End If
                If rs.Fields("Qtypos").Value = I Then
                    Mform.List1.Items.Add("QUANTITY")
                End If
                If rs.Fields("Freepos").Value = I Then
                    Mform.List1.Items.Add("FREE")
                End If
                If rs.Fields("Disperpos").Value = I Then
                    Mform.List1.Items.Add("DISCOUNTPER")
                End If
                If rs.Fields("Disper2pos").Value = I Then
                    Mform.List1.Items.Add("DISCOUNT2")
                End If
                If rs.Fields("Expdatepos").Value = I Then
                    Mform.List1.Items.Add("EXP DATE")
                End If
                If rs.Fields("mfgdatepos").Value = I Then
                    Mform.List1.Items.Add("MFG DATE")
                End If
                If rs.Fields("Taxplanpos").Value = I Then
                    Mform.List1.Items.Add("TAXPLAN")
                End If
                If rs.Fields("Excisepos").Value = I Then
                    Mform.List1.Items.Add("EXCISE")
                End If
                If rs.Fields("Cstsuffpos").Value = I Then
                    Mform.List1.Items.Add("CSTSUFF")
                End If
                If rs.Fields("Instratepos").Value = I Then
                    Mform.List1.Items.Add("INSTRATE")
                End If
                If rs.Fields("Rplpos").Value = I Then
                    Mform.List1.Items.Add("RPL")
                End If
                If rs.Fields("Falseschemepos").Value = I Then
                    Mform.List1.Items.Add("FALSE SCHEME")
                End If
                If rs.Fields("Sratepos").Value = I Then
                    Mform.List1.Items.Add("SALERATE")
                End If
                If rs.Fields("Tratepos").Value = I Then
                    Mform.List1.Items.Add("TRADERATE")
                End If
                If rs.Fields("AmountPos").Value = I Then
                    Mform.List1.Items.Add("AMOUNT")
                End If
                If rs.Fields("Fexcisepos").Value = I Then
                    Mform.List1.Items.Add("FEXCISE")
                End If
                If rs.Fields("SdisPos").Value = I Then
                    Mform.List1.Items.Add("SDIS")
                End If
                If rs.Fields("Kotmasterpos").Value = I Then
                    Mform.List1.Items.Add("KOTMASTER")
                End If
                If rs.Fields("kotpos").Value = I Then
                    Mform.List1.Items.Add("KOT")
                End If
            Next I

            RSSL = New ADODB.Recordset
            With Mform

                ' The left outer join keeps detail rows that have no matching party; their pname
                ' comes back NULL and is shown as an empty string at column 0.
                StrSqlDetail = "Select *,party.pname From PurchasePlanDetail left outer join party on PurchasePlanDetail.CmpCode=party.pcode" & _
                         " Where Ltrim(Rtrim(PlanName)) = '" & Replace(LTrim(RTrim(.Text1.Text)), "'", "''") & "'"
                RSSL.Open(StrSqlDetail, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The grid gets one row per detail record plus row 0 as the fixed header, and
                ' Check18 marks that the plan has per-company detail. When there are no detail
                ' rows, the grid is not resized and the loop below does not run.
                If RSSL.RecordCount > 0 Then
                    .Check18.Checked = True
                    .MSHFlexGrid1.Rows = RSSL.RecordCount + 1
                    .MSHFlexGrid1.FixedRows = 1
                    RSSL.MoveFirst()
                End If

                ' Grid columns are filled as follows: 0 party name, 1 group, 2–3 sale rate name
                ' and percentage, 4–5 trade rate, 6–7 institutional rate, 8 company code, 9–10 MRP
                ' rate. Record j goes to grid row j, starting at 1, below the header.
                For j = 1 To RSSL.RecordCount
                    If IsDBNull(RSSL.Fields("CmpCode").Value) = False Then
                        ' The raw CmpCode is kept in column 8, next to the display name in column
                        ' 0, so each grid row carries both the name and the code.
                        .MSHFlexGrid1.set_TextMatrix(j, 8, RSSL.Fields("CmpCode").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 8, "")
                    End If

                    ' IIf evaluates both of its arguments, which works here because reading Value
                    ' on a NULL field just yields DBNull and does not raise an error.
                    .MSHFlexGrid1.set_TextMatrix(j, 0, IIf(IsDBNull(RSSL.Fields("pname").Value), "", RSSL.Fields("pname").Value))

                    If IsDBNull(RSSL.Fields("GroupName").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 1, RSSL.Fields("GroupName").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 1, "")
                    End If

                    If IsDBNull(RSSL.Fields("SRateName").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 2, RSSL.Fields("SRateName").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 2, "")
                    End If
                    If IsDBNull(RSSL.Fields("SRatePer").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 3, RSSL.Fields("SRatePer").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 3, "")
                    End If

                    If IsDBNull(RSSL.Fields("TrateName").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 4, RSSL.Fields("TrateName").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 4, "")
                    End If
                    If IsDBNull(RSSL.Fields("TratePer").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 5, RSSL.Fields("TratePer").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 5, "")
                    End If

                    If IsDBNull(RSSL.Fields("InstRateName").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 6, RSSL.Fields("InstRateName").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 6, "")
                    End If
                    If IsDBNull(RSSL.Fields("InstRatePer").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 7, RSSL.Fields("InstRatePer").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 7, "")
                    End If
                    If IsDBNull(RSSL.Fields("MrpRateName").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 9, RSSL.Fields("MrpRateName").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 9, "")
                    End If
                    If IsDBNull(RSSL.Fields("MrpRatePer").Value) = False Then
                        .MSHFlexGrid1.set_TextMatrix(j, 10, RSSL.Fields("MrpRatePer").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(j, 10, "")
                    End If
                    RSSL.MoveNext()
                Next j
                ' With the plan loaded, the button caption switches the form to editing an
                ' existing plan.
                .Command2.Text = "&Modify"
            End With
        Else
            ' When no plan has the typed name, the form is reset through dmClearPurPlanForm on
            ' Sk_FrmPurchasePlan rather than on Mform, and the caption is set for accepting a new
            ' plan. The detail grid is not filled in this case.
            dmClearPurPlanForm(Sk_FrmPurchasePlan)
            Mform.Command2.Text = "&Accept"
        End If


        ' The plan recordset opened above is closed so that the same variable can hold the company
        ' list.
        If rs Is Nothing = False Then rs.Close()
        rs = New ADODB.Recordset

        ' The inner join returns only companies that have a Party row, ordered by party name,
        ' using the same trimmed and quote-doubled plan name as the first query.
        StrSqlCompany = "Select Party.Pname As Party, Party.Pcode As Pcode From" & _
                " PurchasePlanCompany INNER JOIN Party On PurchasePlanCompany.Pcode = Party.Pcode" & _
                " Where Ltrim(Rtrim(PurchasePlanCompany.PlanName)) = '" & Replace(Mform.Text1.Text.ToString.Trim, "'", "''") & _
                "' order By Party.Pname"
        rs.Open(StrSqlCompany, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        m_pnt = rs.RecordCount

        If m_pnt > 0 Then

            I = 0
            Do While Not rs.EOF
                Call SetItemString(Mform.List2, I, rs.Fields("Party").Value)
                Call SetItemData(Mform.List2, I, rs.Fields("Pcode").Value)
                I = I + 1
                rs.MoveNext()
            Loop
        End If

        ' The company recordset is closed; the detail recordset RSSL is only released below,
        ' together with the other local references.
        If rs Is Nothing = False Then rs.Close()

        I = 0
        m_pnt = 0
        rs = Nothing
        StrSql = Nothing
        RSSL = Nothing
        StrSqlDetail = Nothing
        StrSqlCompany = Nothing

        ' Leaving here keeps the normal path from falling through into the error handler.
        Exit Sub
ErrFunConfirm:
        MsgBox(Err.Description)
        ' Execution resumes after the statement that failed, so a single bad field or a failed
        ' query can produce several message boxes in turn while the rest of the load still runs.
        Resume Next

    End Sub

End Module
