' Manages tax plans on Form19: a plan is a set of header settings plus an ordered list of tax
' account lines kept in the DgTaxPlan grid, and it is stored as one taxplan record per line. Lines
' are built from the input controls with TaxPlanListAdd and pulled back for editing with
' TaxPlanListAddUp. TaxPlanRead fills the form from the table through DAO, TaxPlanAdd replaces the
' stored records with the grid contents, and DeletetaxplanName removes them through ADO after
' TaxPlanCheck. The mode in menu19 and the Command1 caption (&Accept for a new plan, &Modify for a
' loaded one) are shared state: TaxPlanLoad and TaxPlanRead set them, and TaxPlanListAdd and
' TaxPlanCheck read them. Every procedure runs under On Error Resume Next, so a failing statement
' is skipped and the rest still runs.
Imports Dao = Microsoft.Office.Interop.Access.Dao

Module P_ModTaxPlan
    ''' <summary>
    ''' Sets up the form when it opens and gives the line-entry choices default texts that
    ''' TaxPlanAdd later maps to stored codes: TAX to taxsur 1, SALE RATE to taxonrate 1, SUB TOTAL
    ''' to calculateon 1, AFTER to afterbefore 1, TAX PAID to REIMBURSABLE -1, and USE INV RATE to
    ''' Schemewisetaxplan 0.
    ''' </summary>
    Public Sub TaxPlanLoad(ByVal Mform As Form19)
        On Error Resume Next
        ' Mode 801 is the new-plan mode that TaxPlanRead also sets when no record is found, so the
        ' tax name box is shown and the save button reads Accept.
        If menu19 = 801 Then
            Mform.Text1.Visible = True
            Mform.Command1.Text = "&Accept"
        ElseIf menu19 = 804 Or menu19 = 802 Then
        End If
        Mform.txtAccount.Text = ""
        ' An empty combo4 defaults to SALE. A value already present sets lblFromMaster to 1, which
        ' makes TaxPlanClear keep that posting place instead of blanking it.
        If Mform.combo4.Text.Trim = "" Then
            Mform.combo4.Text = ""
            Mform.combo4.Text = "SALE"
        Else
            Mform.lblFromMaster.Text = 1
        End If
        Mform.txtSurcharge.Text = ""
        Mform.txtSurcharge.Text = "TAX"
        Mform.txtTaxOn.Text = ""
        Mform.txtTaxOn.Text = "SALE RATE"
        Mform.txtCalculateOn.Text = ""
        Mform.txtCalculateOn.Text = "SUB TOTAL"
        Mform.txtDiscount.Text = ""
        Mform.txtDiscount.Text = "AFTER"
        Mform.txtReimbursable.Text = ""
        Mform.txtReimbursable.Text = "TAX PAID"
        Mform.txtSchemWiseTaxplan.Text = ""
        Mform.txtSchemWiseTaxplan.Text = "USE INV RATE"
        ' The TAXPLANSTYLE parameter decides whether lines carry a tax-in-quantity value. When it
        ' is 1, the quantity input and grid column 2 are shown and the frames, button and form are
        ' shifted or widened by about 64 units to make room. Any other value, including 0 when the
        ' parameter is absent, hides them and uses the narrower layout.
        If RkChkTaxInQty() = 1 Then
            Mform.Label17.Visible = True
            Mform.txtInQty.Visible = True
            Mform.DgTaxPlan.Columns(2).Visible = True
            Mform.Frame4.Left = 276
            Mform.Frame2.Width = 904
            Mform.Frame3.Left = 327
            Mform.Command3.Left = 875
            Mform.Width = 920
        Else
            Mform.Label17.Visible = False
            Mform.txtInQty.Visible = False
            Mform.DgTaxPlan.Columns(2).Visible = False
            Mform.Frame4.Left = 216
            Mform.Frame2.Width = 840
            Mform.Frame3.Left = 295
            Mform.Command3.Left = 811
            Mform.Width = 855
        End If
        Dim rsTP As Dao.Recordset = Nothing
    End Sub
    ''' <summary>
    ''' Validates the line inputs, runs the duplicate-account checks, then appends one grid row. The
    ''' row uses the fixed column layout that TaxPlanAdd and TaxPlanListAddUp rely on: 0 account
    ''' name, 1 percent, 2 in-qty, 3 tax/surcharge/discount, 4 after/before, 5 reimbursable type, 6
    ''' tax-on rate, 7 Check2 flag as 1 or 0, 8 calculate-on, 9 Text4 amount, 10 account code.
    ''' </summary>
    Public Sub TaxPlanListAdd(ByVal Mform As Form19)
        On Error Resume Next
        Dim msgtext As String = String.Empty
        Dim taxname As String = String.Empty
        Dim TaxAccode As Integer, AddIndex As Integer
        Dim FoundAt As Integer
        Dim msg = String.Empty
        Dim newmsg = String.Empty
        Dim Msgp As String = String.Empty
        Dim DupAccode, SelectedAccode As Integer
        Dim DupAccName As String
        Dim i As Integer

        With Mform
            ' Fields are checked in screen order, and only the first empty one is reported and
            ' focused. The percent (Text2) and Text4 are not required; an empty one becomes 0.00
            ' through Val.
            If .txtAccount.Text.Trim.Length = 0 Then
                MsgBox("Please Account !!!", MsgBoxStyle.OkOnly)
                .txtAccount.Focus()
                Exit Sub
            ElseIf .txtSurcharge.Text.Trim.Length = 0 Then
                MsgBox("Please Select !!! Tax / Surcharge / Discount", MsgBoxStyle.OkOnly)
                .txtSurcharge.Focus()
                Exit Sub
            ElseIf .txtTaxOn.Text.Trim.Length = 0 Then
                MsgBox("Please Select !!! SALE RATE / MRP / MRP INC.", MsgBoxStyle.OkOnly)
                .txtTaxOn.Focus()
                Exit Sub
            ElseIf .txtCalculateOn.Text.Trim.Length = 0 Then
                MsgBox("Please Select !!! Sub Total / Base Total ", MsgBoxStyle.OkOnly)
                .txtCalculateOn.Focus()
                Exit Sub
            ElseIf .txtDiscount.Text.Trim.Length = 0 Then
                MsgBox("Please Select !!! After / Before", MsgBoxStyle.OkOnly)
                .txtDiscount.Focus()
                Exit Sub
            ElseIf .txtReimbursable.Text.Trim.Length = 0 Then
                MsgBox("Please Select !!! TAX PAID / TAXABLE / VAT-2ND POINT", MsgBoxStyle.OkOnly)
                .txtReimbursable.Focus()
                Exit Sub
            End If

            ' In Modify mode the code first rejects, with no option to continue, an account code
            ' already present in grid column 10. Val makes the stored text comparable: code 12 is
            ' stored as "12.00", and Val gives 12 again, so a second add of 12 is refused.
            If .Command1.Text = "&Modify" Then

                TaxAccode = Val(.txtaccode.Text)
                Dim MyAccCode As Integer = 0

                For counter = 0 To .DgTaxPlan.Rows.Count - 1
                    If TaxAccode = Val(.DgTaxPlan.Item(10, counter).Value) Then
                        msg = "The Tax Account you want to add in allready exist in current taxplan: " & Msgp & ("." & vbCr & "Can not Add Duplicate Tax Account.")
                        MsgBox(msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, "Duplicate Tax Account")
                        Exit Sub
                    End If
                Next
                ' RKDupTaxAccForTaxplan reads only the form's account code and tax name, so every
                ' pass gets the same answer. While it is True the question is asked once per grid
                ' row, and any No aborts the add with focus back on the account.
                For AddIndex = 0 To .DgTaxPlan.Rows.Count - 1
                    MyAccCode = .DgTaxPlan.Item(10, AddIndex).Value
                    If RKDupTaxAccForTaxplan(Mform) Then
                        Msgp = Trim(.txtAccount.Text)
                        msg = "The Tax Account you want to add in allready exist in other/current taxplan: " & Msgp & vbCr & " Do you want to Continue?"
                        If MsgBox(msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Duplicate Tax Account") = MsgBoxResult.No Then
                            .txtAccount.Focus()
                            Exit Sub
                        End If
                    End If
                Next
            End If

            ' In Accept mode there is no grid check. Only the taxplan table is consulted, and the
            ' user may still go on after the warning.
            If .Command1.Text = "&Accept" Then
                If RKDupTaxAccForTaxplan(Mform) Then
                    Msgp = Trim(.txtAccount.Text)
                    msg = "The Tax Account you want to add in allready exist in other/current taxplan: " & Msgp & vbCr & " Do you want to Continue?"
                    If MsgBox(msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Duplicate Tax Account") = MsgBoxResult.No Then
                        .txtAccount.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' The new row always goes to the end, and FoundAt is its index because RowCount - 1 is
            ' the last row. Grid order therefore follows entry order, and TaxPlanAdd saves that
            ' order as orderby.
            .DgTaxPlan.Rows.Add()
            FoundAt = .DgTaxPlan.RowCount - 1

            .DgTaxPlan.Item(0, FoundAt).Value = Trim(.txtAccount.Text)
            ' Percent and Text4 are formatted with at least two and at most four decimals; for
            ' example, 7.5 becomes "7.50" and 12.125 stays "12.125".
            .DgTaxPlan.Item(1, FoundAt).Value = Format(Val(.Text2.Text), "########0.00##")
            .DgTaxPlan.Item(2, FoundAt).Value = Trim(.txtInQty.Text)
            .DgTaxPlan.Item(3, FoundAt).Value = Trim(.txtSurcharge.Text)
            .DgTaxPlan.Item(4, FoundAt).Value = Trim(.txtDiscount.Text)
            .DgTaxPlan.Item(5, FoundAt).Value = Trim(.txtReimbursable.Text)
            .DgTaxPlan.Item(6, FoundAt).Value = Trim(.txtTaxOn.Text)
            If Mform.Check2.Checked Then
                .DgTaxPlan.Item(7, FoundAt).Value = 1
            Else
                .DgTaxPlan.Item(7, FoundAt).Value = 0
            End If

            .DgTaxPlan.Item(8, FoundAt).Value = Trim(.txtCalculateOn.Text)
            .DgTaxPlan.Item(9, FoundAt).Value = Format(Val(.Text4.Text), "########0.00##")
            .DgTaxPlan.Item(10, FoundAt).Value = Format(Val(.txtaccode.Text), "########0.00##")
            ' Inputs are blanked rather than reset to the TaxPlanLoad defaults, so each later line
            ' must choose its options again.
            .txtInQty.Text = ""
            .txtAccount.Text = ""
            .Text2.Text = ""
            .txtSurcharge.Text = ""
            .txtDiscount.Text = ""
            .txtReimbursable.Text = ""
            .txtTaxOn.Text = ""
            .Check2.Checked = False
            .txtCalculateOn.Text = ""
            .Text4.Text = ""
            .txtAccount.Focus()

            TaxAccode = Nothing
            AddIndex = Nothing
            FoundAt = Nothing
            DupAccode = Nothing
            DupAccName = Nothing
            SelectedAccode = Nothing
            msg = Nothing
            newmsg = Nothing
            Msgp = Nothing
            i = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Pulls the current grid row back into the line inputs for editing and removes it from the
    ''' grid. Re-adding it with TaxPlanListAdd puts it at the end, which changes its saved orderby.
    ''' A row whose account name is blank is left alone.
    ''' </summary>
    Public Sub TaxPlanListAddUp(ByVal Mform As Form19)
        On Error Resume Next
        Dim rownum As Integer = Mform.DgTaxPlan.CurrentRow.Index
        If Mform.DgTaxPlan(0, rownum).Value.ToString.Trim.Length = 0 Then
            Exit Sub
        End If
        With Mform
            .txtAccount.Text = .DgTaxPlan(0, rownum).Value
            .Text2.Text = Format(Val(.DgTaxPlan(1, rownum).Value), "########0.00##")
            .txtInQty.Text = .DgTaxPlan(2, rownum).Value
            .txtSurcharge.Text = .DgTaxPlan(3, rownum).Value
            .txtDiscount.Text = .DgTaxPlan(4, rownum).Value
            .txtReimbursable.Text = .DgTaxPlan(5, rownum).Value
            .txtTaxOn.Text = .DgTaxPlan(6, rownum).Value

            ' Column 7 holds 1 or 0, which match the CheckState values Checked and Unchecked.
            .Check2.CheckState = .DgTaxPlan(7, rownum).Value
            .txtCalculateOn.Text = .DgTaxPlan(8, rownum).Value
            .Text4.Text = Format(Val(.DgTaxPlan(9, rownum).Value), "########0.00##")
            .txtaccode.Text = .DgTaxPlan(10, rownum).Value
            ' Once removed, the line is gone from the plan unless it is added again before
            ' TaxPlanAdd saves the grid.
            .DgTaxPlan.Rows.RemoveAt(rownum)
            rownum = 0
        End With

    End Sub
    ''' <summary>
    ''' Saves the plan by deleting every taxplan record with this tax name and then writing one new
    ''' record per grid row. Plan-wide settings from the header controls are repeated on every
    ''' record, while per-line values come from the grid columns laid out by TaxPlanListAdd.
    ''' </summary>
    Public Sub TaxPlanAdd(ByVal Mform As Form19)
        On Error Resume Next
        Dim taxonrate As String = String.Empty
        Dim taxplanacode As Integer, i As Integer = 0, taxpostingplace As String = String.Empty, a As Integer = 0, b As Integer = 0
        Dim SQLQUERY As String = String.Empty
        Dim searchstrinng As String = String.Empty, TmpSearchStr As String = String.Empty
        TmpSearchStr = ""
        searchstrinng = Mform.Text1.Text.Trim
        ' Deleting first makes the save a full replace, so lines removed from the grid disappear
        ' from the table. A quote in the name is doubled to keep the SQL literal intact.
        SQLQUERY = "delete  * from taxplan where  taxname='" & searchstrinng.Trim.Replace("'", "''") & "'"
        Db.Execute(SQLQUERY)
        With Mform
            Dim MyTaxOrderByNo As Integer = 1

            b = .DgTaxPlan.Rows.Count - 1
            a = 0

            ' This dynaset serves as the target for AddNew; the rows it selects are not read.
            TmpSearchStr = "Select * from taxplan where taxname=' " & searchstrinng.Replace("'", "''") & " ' "

            Mytable70 = Db.OpenRecordset(TmpSearchStr, Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' a walks the grid from 0 to b, the last row index. With an empty grid b is -1, so
            ' nothing is written after the delete; TaxPlanCheck reports an empty grid as an error.
            Do While a <= b
                Mytable70.AddNew()
                Mytable70.Fields("taxname").Value = Mform.Text1.Text
                taxpostingplace = Mform.combo4.Text.Trim
                ' Texts are mapped to stored codes here and below. A text that matches none of the
                ' listed choices leaves that field unassigned on the new record.
                If taxpostingplace = "SALE" Then
                    Mytable70.Fields("applicablefor").Value = 1
                ElseIf taxpostingplace = "PURCHASE" Then
                    Mytable70.Fields("applicablefor").Value = 2
                End If
                ' Only one of InclusiveInMrp or InclusiveInSaleRate is set to True, depending on
                ' the chosen text. TaxPlanRead checks InclusiveInMrp first when turning them back
                ' into text.
                taxpostingplace = Mform.txtTaxInclusiveInMrp.Text.Trim
                If taxpostingplace = "" Then
                    Mytable70.Fields("InclusiveInMrp").Value = 0
                ElseIf taxpostingplace = "TAX INCLUSIVE IN MRP" Then
                    Mytable70.Fields("InclusiveInMrp").Value = True
                ElseIf taxpostingplace = "TAX INCLUSIVE IN SALERATE" Then
                    Mytable70.Fields("InclusiveInSaleRate").Value = True
                End If
                taxpostingplace = Mform.txtSchemWiseTaxplan.Text.Trim
                ' Empty and USE INV RATE both store 0, which matches TaxPlanRead showing null or 0
                ' as USE INV RATE.
                If taxpostingplace = "" Then
                    Mytable70.Fields("Schemewisetaxplan").Value = 0
                ElseIf taxpostingplace = "USE INV RATE" Then
                    Mytable70.Fields("Schemewisetaxplan").Value = 0
                ElseIf taxpostingplace = "PRODUCT SALE RATE" Then
                    Mytable70.Fields("Schemewisetaxplan").Value = 1
                End If
                taxpostingplace = Mform.txtPostingIn.Text
                ' taxplanaccount stores the posting account code from txtpostcode; TaxPlanRead
                ' rebuilds the posting name from that code through Mytable3.
                taxplanacode = Val(.txtpostcode.Text)

                Mytable70.Fields("taxplanaccount").Value = taxplanacode
                Mytable70.Fields("printname").Value = Mform.Text3.Text
                If Mform.Check1.Checked Then
                    Mytable70.Fields("ExciseOnMrp").Value = 1
                Else
                    Mytable70.Fields("ExciseOnMrp").Value = 0
                End If
                ' MrpExcisePer stores Val of Text5, so an empty box saves 0.
                Mytable70.Fields("MrpExcisePer").Value = (Val(Mform.Text5.Text))
                If Mform.Check5.Checked Then
                    Mytable70.Fields("doinclusiveafterdiscount").Value = 1
                Else
                    Mytable70.Fields("doinclusiveafterdiscount").Value = 0
                End If

                If Mform.Check6.Checked Then
                    Mytable70.Fields("interstatetax").Value = 1
                Else
                    Mytable70.Fields("interstatetax").Value = 0
                End If
                ' Per-line fields start here: each row's account code, its percent rounded to two
                ' decimals (12.3456 becomes 12.35), and its in-quantity value.
                Mytable70.Fields("account").Value = (Mform.DgTaxPlan.Item(10, a).Value)
                Mytable70.Fields("percent").Value = Format(Val(Mform.DgTaxPlan.Item(1, a).Value), "########0.00")
                Mytable70.Fields("TAXINQTY").Value = Mform.DgTaxPlan.Item(2, a).Value
                ' Line type codes are TAX 1, SURCHARGE 2 and DISCOUNT 3; in the next block AFTER
                ' is 1 and BEFORE is 2.
                taxpostingplace = Trim(Mform.DgTaxPlan.Item(3, a).Value)
                If taxpostingplace = "TAX" Then
                    Mytable70.Fields("taxsur").Value = 1
                ElseIf taxpostingplace = "SURCHARGE" Then
                    Mytable70.Fields("taxsur").Value = 2
                ElseIf taxpostingplace = "DISCOUNT" Then
                    Mytable70.Fields("taxsur").Value = 3
                End If
                taxpostingplace = Mform.DgTaxPlan.Item(4, a).Value.ToString.Trim
                If taxpostingplace = "AFTER" Then
                    Mytable70.Fields("afterbefore").Value = 1
                ElseIf taxpostingplace = "BEFORE" Then
                    Mytable70.Fields("afterbefore").Value = 2
                End If
                taxpostingplace = Mform.DgTaxPlan.Item(5, a).Value.ToString.Trim
                ' REIMBURSABLE uses TAXABLE 0, TAX PAID -1, VAT-2ND POINT 1, EX CENVAT 2 and GST
                ' 3; TaxPlanRead reverses the same table.
                If taxpostingplace = "TAXABLE" Then
                    Mytable70.Fields("REIMBURSABLE").Value = 0
                ElseIf taxpostingplace = "TAX PAID" Then
                    Mytable70.Fields("REIMBURSABLE").Value = -1
                ElseIf taxpostingplace = "VAT-2ND POINT" Then
                    Mytable70.Fields("REIMBURSABLE").Value = 1
                ElseIf taxpostingplace = "EX CENVAT" Then
                    Mytable70.Fields("REIMBURSABLE").Value = 2
                ElseIf taxpostingplace = "GST" Then
                    Mytable70.Fields("REIMBURSABLE").Value = 3
                End If
                taxonrate = Mform.DgTaxPlan.Item(6, a).Value.ToString.Trim
                ' taxonrate codes are SALE RATE 1, MRP 2 and MRP INC. 3.
                If taxonrate = "SALE RATE" Then
                    Mytable70.Fields("taxonrate").Value = 1
                ElseIf taxonrate = "MRP" Then
                    Mytable70.Fields("taxonrate").Value = 2
                ElseIf taxonrate = "MRP INC." Then
                    Mytable70.Fields("taxonrate").Value = 3
                End If
                Mytable70.Fields("taxonfree").Value = Mform.DgTaxPlan.Item(7, a).Value

                taxonrate = Mform.DgTaxPlan.Item(8, a).Value.ToString.Trim
                ' calculateon codes are SUB TOTAL 1, BASE TOTAL 2 and 1 ABOVE TOTAL 3.
                If taxonrate = "BASE TOTAL" Then
                    Mytable70.Fields("calculateon").Value = 2
                ElseIf taxonrate = "SUB TOTAL" Then
                    Mytable70.Fields("calculateon").Value = 1
                ElseIf taxonrate = "1 ABOVE TOTAL" Then
                    Mytable70.Fields("calculateon").Value = 3
                End If
                Mytable70.Fields("LessPerOnAmt").Value = Format(Val(Mform.DgTaxPlan.Item(9, a).Value), "########0.00")
                ' orderby numbers the records in grid order, so a three-row grid stores orderby 1,
                ' 2 and 3.
                Mytable70.Fields("orderby").Value = MyTaxOrderByNo
                MyTaxOrderByNo = MyTaxOrderByNo + 1

                a = a + 1
                ' Update commits the record, and each pass starts with its own AddNew, giving one
                ' record per grid row.
                Mytable70.Update(, False)
            Loop
            taxonrate = Nothing
            taxplanacode = Nothing
            taxpostingplace = Nothing
            i = Nothing
            a = Nothing
            b = Nothing
            SQLQUERY = Nothing
            searchstrinng = Nothing
            TmpSearchStr = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Loads the plan named in Text1. Header controls come from the first taxplan record and every
    ''' record adds one grid row. The mode becomes 804/Modify when records exist and 801/Accept when
    ''' none do. Grid rows are written by index j from 0, so the grid should be empty beforehand, as
    ''' TaxPlanClear leaves it.
    ''' </summary>
    Public Sub TaxPlanRead(ByVal Mform As Form19)
        On Error Resume Next
        Dim taxonrate As String = String.Empty
        Dim taxplanacode As Integer, taxpostingplace As String = String.Empty, j As Integer, rstaxplanread As Dao.Recordset, taxnametoread As String = String.Empty
        ' Mytable3 is searched by code through its party1 index to turn stored account codes into
        ' names, both for the posting account and for each line.
        Mytable3.Index = "party1"
        taxnametoread = Mform.Text1.Text.Trim
        Dim strs = String.Empty
        strs = "select taxplan.* from taxplan where taxname='" & taxnametoread.Replace("'", "''") & "'"
        rstaxplanread = Db.OpenRecordset(strs, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' A RecordCount above zero is the found test; MoveFirst puts the cursor on the record
        ' whose header values are read.
        If rstaxplanread.RecordCount > 0 Then
            rstaxplanread.MoveFirst()
            If Not IsDBNull(rstaxplanread.Fields("applicablefor").Value) Then
                If (rstaxplanread.Fields("applicablefor").Value) = 1 Then
                    Mform.combo4.Text = "SALE"
                ElseIf rstaxplanread.Fields("applicablefor").Value = 2 Then
                    Mform.combo4.Text = "PURCHASE"
                End If
            Else
                Mform.combo4.Text = ""
            End If
            ' When the posting account code has no match, txtPostingIn and txtpostcode keep
            ' whatever they already held.
            Mytable3.Seek("=", rstaxplanread.Fields("taxplanaccount").Value)
            If Mytable3.NoMatch = False Then
                Mform.txtPostingIn.Text = Mytable3.Fields("pname").Value
                Mform.txtpostcode.Text = Str(Mytable3.Fields("pcode").Value)
            End If

            If IsDBNull(rstaxplanread.Fields("printname").Value) Then
                Mform.Text3.Text = ""
            Else
                Mform.Text3.Text = rstaxplanread.Fields("printname").Value
            End If
            ' A null InclusiveInMrp blanks the text. A False InclusiveInMrp with
            ' InclusiveInSaleRate True gives the sale-rate text, and both False leave the text
            ' unchanged.
            If Not IsDBNull(rstaxplanread.Fields("InclusiveInMrp").Value) Then
                If (rstaxplanread.Fields("InclusiveInMrp").Value) = True Then
                    Mform.txtTaxInclusiveInMrp.Text = "TAX INCLUSIVE IN MRP"
                ElseIf (rstaxplanread.Fields("InclusiveInSaleRate").Value) = True Then
                    Mform.txtTaxInclusiveInMrp.Text = "TAX INCLUSIVE IN SALERATE"
                End If
            Else
                Mform.txtTaxInclusiveInMrp.Text = ""
            End If
            If Not IsDBNull(rstaxplanread.Fields("doinclusiveafterdiscount").Value) Then
                If (rstaxplanread.Fields("doinclusiveafterdiscount").Value) = 1 Then
                    Mform.Check5.Checked = True
                Else
                    Mform.Check5.Checked = False
                End If
            Else
                Mform.Check5.Checked = False
            End If
            If Not IsDBNull(rstaxplanread.Fields("interstatetax").Value) Then
                If (rstaxplanread.Fields("interstatetax").Value) = 1 Then
                    Mform.Check6.Checked = True
                Else
                    Mform.Check6.Checked = False
                End If
            End If
            ' ExciseOnMrp 1 ticks Check1. Otherwise an unticked Check1 is only made visible, since
            ' TaxPlanClear hides it.
            If Not IsDBNull(rstaxplanread.Fields("ExciseOnMrp").Value) Then
                If (rstaxplanread.Fields("ExciseOnMrp").Value) = 1 Then
                    Mform.Check1.Checked = True
                Else
                    If Mform.Check1.Checked = False Then
                        Mform.Check1.Visible = True
                    End If
                End If
            End If
            If IsDBNull(rstaxplanread.Fields("MrpExcisePer").Value) Then
                Mform.Text5.Text = ""
            Else
                ' Val keeps only the leading number of the stored value, so the box shows a plain
                ' number.
                Mform.Text5.Text = Val(rstaxplanread.Fields("MrpExcisePer").Value.ToString)
            End If
            ' A null Schemewisetaxplan is shown as USE INV RATE, the same as 0.
            If IsDBNull(rstaxplanread.Fields("Schemewisetaxplan").Value) Then
                Mform.txtSchemWiseTaxplan.Text = "USE INV RATE"
            ElseIf rstaxplanread.Fields("Schemewisetaxplan").Value = 0 Then
                Mform.txtSchemWiseTaxplan.Text = "USE INV RATE"
            ElseIf rstaxplanread.Fields("Schemewisetaxplan").Value = 1 Then
                Mform.txtSchemWiseTaxplan.Text = "PRODUCT SALE RATE"
            End If
            j = 0
            ' The header values came from the first record and the loop starts at that same
            ' record, so it also becomes the first grid row.
            Do While rstaxplanread.EOF = False
                Mform.DgTaxPlan.Rows.Add(1)
                Mytable3.Seek("=", rstaxplanread.Fields("account").Value)
                If Mytable3.NoMatch = False Then
                    Mform.DgTaxPlan.Item(0, j).Value = Mytable3.Fields("pname").Value
                End If
                ' Column 10 keeps the raw account code even when Mytable3 has no match; column 0
                ' is then left empty.
                Mform.DgTaxPlan.Item(10, j).Value = rstaxplanread.Fields("account").Value
                Mform.DgTaxPlan.Item(1, j).Value = Format(Val(rstaxplanread.Fields("percent").Value), "########0.00")
                Mform.DgTaxPlan.Item(2, j).Value = rstaxplanread.Fields("TAXINQTY").Value
                If (Not IsDBNull(rstaxplanread.Fields("taxsur").Value)) Then
                    If ((rstaxplanread.Fields("taxsur").Value)) = 1 Then
                        Mform.DgTaxPlan.Item(3, j).Value = "TAX"
                    ElseIf rstaxplanread.Fields("taxsur").Value = 2 Then
                        Mform.DgTaxPlan.Item(3, j).Value = "SURCHARGE"
                    ElseIf rstaxplanread.Fields("taxsur").Value = 3 Then
                        Mform.DgTaxPlan.Item(3, j).Value = "DISCOUNT"
                    End If
                Else
                    Mform.DgTaxPlan.Item(3, j).Value = ""
                End If

                If Not IsDBNull(rstaxplanread.Fields("afterbefore").Value) Then
                    If rstaxplanread.Fields("afterbefore").Value = 1 Then
                        Mform.DgTaxPlan.Item(4, j).Value = "AFTER"
                    ElseIf rstaxplanread.Fields("afterbefore").Value = 2 Then
                        Mform.DgTaxPlan.Item(4, j).Value = "BEFORE"
                    End If
                End If
                If Not IsDBNull(rstaxplanread.Fields("REIMBURSABLE").Value) Then
                    If rstaxplanread.Fields("REIMBURSABLE").Value = -1 Then
                        Mform.DgTaxPlan.Item(5, j).Value = "TAX PAID"
                    ElseIf rstaxplanread.Fields("REIMBURSABLE").Value = 0 Then
                        Mform.DgTaxPlan.Item(5, j).Value = "TAXABLE"
                    ElseIf rstaxplanread.Fields("REIMBURSABLE").Value = 1 Then
                        Mform.DgTaxPlan.Item(5, j).Value = "VAT-2ND POINT"
                    ElseIf rstaxplanread.Fields("REIMBURSABLE").Value = 2 Then
                        Mform.DgTaxPlan.Item(5, j).Value = "EX CENVAT"
                    ElseIf rstaxplanread.Fields("REIMBURSABLE").Value = 3 Then
                        Mform.DgTaxPlan.Item(5, j).Value = "GST"
                    End If
                Else
                    Mform.DgTaxPlan.Item(5, j).Value = ""
                End If
                If Not IsDBNull(rstaxplanread.Fields("taxonrate").Value) Then
                    If rstaxplanread.Fields("taxonrate").Value = 1 Then
                        Mform.DgTaxPlan.Item(6, j).Value = "SALE RATE"
                    ElseIf rstaxplanread.Fields("taxonrate").Value = 2 Then
                        Mform.DgTaxPlan.Item(6, j).Value = "MRP"
                    ElseIf rstaxplanread.Fields("taxonrate").Value = 3 Then
                        Mform.DgTaxPlan.Item(6, j).Value = "MRP INC."
                    End If
                Else
                    Mform.DgTaxPlan.Item(6, j).Value = ""
                End If
                ' taxonfree is compared with True and shown as 1 or 0, the same flag form that
                ' TaxPlanListAdd uses for Check2; null counts as 0.
                If IsDBNull(rstaxplanread.Fields("taxonfree").Value) Then
                    Mform.DgTaxPlan.Item(7, j).Value = 0
                Else
                    If (rstaxplanread.Fields("taxonfree").Value) = True Then
                        Mform.DgTaxPlan.Item(7, j).Value = 1
                    Else
                        Mform.DgTaxPlan.Item(7, j).Value = 0
                    End If
                End If
                If Not IsDBNull(rstaxplanread.Fields("calculateon").Value) Then
                    If rstaxplanread.Fields("calculateon").Value = 2 Then
                        Mform.DgTaxPlan.Item(8, j).Value = "BASE TOTAL"
                    ElseIf rstaxplanread.Fields("calculateon").Value = 1 Then
                        Mform.DgTaxPlan.Item(8, j).Value = "SUB TOTAL"
                    ElseIf rstaxplanread.Fields("calculateon").Value = 3 Then
                        Mform.DgTaxPlan.Item(8, j).Value = "1 ABOVE TOTAL"
                    End If
                Else
                    Mform.DgTaxPlan.Item(8, j).Value = ""
                End If
                Mform.DgTaxPlan.Item(9, j).Value = Format(Val(rstaxplanread.Fields("LessPerOnAmt").Value.ToString), "########0.00")
                j = j + 1
                rstaxplanread.MoveNext()

            Loop

            ' The mode and caption set here decide which duplicate checks TaxPlanListAdd runs:
            ' &Modify adds the in-grid check, and &Accept runs only the table check.
            pms.menu19 = 804
            Mform.Command1.Text = "&Modify"
        Else
            pms.menu19 = 801
            Mform.Command1.Text = "&Accept"
        End If
        Mform.DgTaxPlan.ClearSelection()
        taxonrate = Nothing
        taxplanacode = Nothing
        taxpostingplace = Nothing
        j = Nothing
        rstaxplanread = Nothing
        taxnametoread = Nothing
        strs = Nothing
    End Sub
    ''' <summary>
    ''' Resets every input, flag and the grid for the next plan. combo4 is kept when lblFromMaster
    ''' is non-zero, which TaxPlanLoad sets when the form opened with a posting place already
    ''' chosen. Check1 stays hidden until TaxPlanRead shows it.
    ''' </summary>
    Public Sub TaxPlanClear(ByVal Mform As Form19)
        On Error Resume Next
        If Val(Mform.lblFromMaster.Text) = 0 Then
            Mform.combo4.Text = ""
        End If
        Mform.Text3.Text = ""
        Mform.txtAccount.Text = ""
        Mform.txtSurcharge.Text = ""
        Mform.txtInQty.Text = ""
        Mform.txtTaxOn.Text = ""
        Mform.txtCalculateOn.Text = ""
        Mform.Text4.Text = ""
        Mform.txtDiscount.Text = ""
        Mform.txtReimbursable.Text = ""
        Mform.txtPostingIn.Text = ""
        Mform.txtSchemWiseTaxplan.Text = ""
        Mform.Check2.Checked = False
        Mform.txtTaxInclusiveInMrp.Text = ""
        Mform.Check5.Checked = False
        Mform.Check6.Checked = False
        Mform.DgTaxPlan.Rows.Clear()
        Mform.DgTaxPlan.ClearSelection()
        Mform.Text2.Text = ""
        Mform.Check1.Checked = False
        Mform.Check1.Visible = False
        Mform.Text5.Text = ""
    End Sub


    ''' <summary>
    ''' Validates a plan before it is saved or deleted, returning 2 after showing a message when the
    ''' plan may not proceed; DeletetaxplanName treats any other result as a pass. Checks run in
    ''' order: missing tax name, empty grid, then, in mode 802, any use reported by FindTaxPlan.
    ''' </summary>
    Public Function TaxPlanCheck(ByVal Mform As Form19)

        On Error Resume Next
        Dim alwc As String = String.Empty, ctrplc As String = String.Empty, msgpl As String = String.Empty, alwc2 As String = String.Empty
        If Mform.Text1.Text.Trim.Length = 0 Then
            MsgBox("Please Enter The Tax Name", MsgBoxStyle.OkOnly)
            Mform.Text1.Focus()
            TaxPlanCheck = 2
            Exit Function
        End If
        If menu19 = 802 Or menu19 = 804 Then
        End If
        If Mform.DgTaxPlan.Rows.Count <= 0 Then
            MsgBox("Please Tax Account For Tax Plan", MsgBoxStyle.OkOnly)
            Mform.txtAccount.Focus()
            TaxPlanCheck = 2
            Exit Function
        End If
        ' In mode 802 a non-empty text from FindTaxPlan is shown in the message and blocks
        ' deletion; a Nothing result is treated as empty.
        If menu19 = 802 Then
            msgpl = Mform.Text1.Text
            alwc2 = msgpl
            ctrplc = FindTaxPlan(alwc2, 1)
            If ctrplc Is Nothing Then
                ctrplc = ""
            End If
            If ctrplc.Trim.Length > 0 Then
                alwc = MsgBox("Can Not Delete TaxPlan" & vbCr & "  Transactions Exists In " & ctrplc & " ", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxSetForeground)
                Mform.Text1.Focus()
                TaxPlanCheck = 2
                Exit Function
            End If
        Else
            alwc = Nothing
            ctrplc = Nothing
            alwc2 = Nothing
            msgpl = Nothing
        End If
    End Function

    ''' <summary>
    ''' Deletes the plan named in Text1 after TaxPlanCheck passes and the user answers Yes. Every
    ''' taxplan record with that name is removed one by one through ADO, and a single user-log entry
    ''' is written when at least one record existed.
    ''' </summary>
    Public Sub DeletetaxplanName(ByVal Mform As Form19)
        On Error Resume Next
        Dim DeleteCount As Integer
        Dim DeleteTransactionConfirm As MsgBoxResult
        Dim MyDeleteMsg As String = String.Empty
        Dim MyDelTaxPl As String = String.Empty
        MyDeleteMsg = TaxPlanCheck(Mform)
        If MyDeleteMsg = 2 Then
            Exit Sub
        Else
            DeleteTransactionConfirm = MsgBox("Delete  !!!" & vbCr & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If DeleteTransactionConfirm = MsgBoxResult.Yes Then
                Dim rs As New ADODB.Recordset
                ' Cursor type 3 and lock type 2 are ADO's static cursor and pessimistic locking,
                ' which give a usable RecordCount and allow Delete on each record.
                rs.Open("Select * from taxplan Where taxname = '" & Mform.Text1.Text.Trim.Replace("'", "''") & "'", G_Con, 3, 2)
                DeleteCount = rs.RecordCount

                If DeleteCount > 0 Then
                    MyDelTaxPl = Mform.Text1.Text.Trim()
                    Do While rs.EOF = False
                        rs.Delete()
                        rs.MoveNext()
                    Loop
                    ' The log runs once per plan rather than once per record, and only when
                    ' records were found.
                    WriteUserlog_Thread("Tax Plan Delete", MyDelTaxPl, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                End If
                If Not (rs Is Nothing) Then
                    rs.Close()
                End If
                ' Text1 is cleared whether or not records were found, so the form is ready for
                ' another name.
                Mform.Text1.Text = ""
                Mform.Text1.Focus()
            End If
        End If
        DeleteCount = Nothing
        DeleteTransactionConfirm = Nothing
        MyDeleteMsg = Nothing
        MyDelTaxPl = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when the account code in txtaccode appears in taxplan and the first matching
    ''' record's first column differs from the tax name in Text1; only that first record is
    ''' compared. For example, if code 12 is first found under a plan other than the one being
    ''' edited, the result is True; if it is first found under the same name, the result is False.
    ''' </summary>
    Public Function RKDupTaxAccForTaxplan(ByVal Mform As Form19) As Boolean
        On Error Resume Next
        Dim Msgp As String = String.Empty
        Dim RecCount As Integer
        Dim DupAccName As String = String.Empty
        Dim selcondition As String = String.Empty
        DupAccName = ""
        Dim SelectedAccode As String = String.Empty
        Dim rsdup As New ADODB.Recordset
        Dim Mform2 As Form19 = Mform
        SelectedAccode = Mform.txtaccode.Text
        Dim ActualAccode As Integer = Val(Mform.txtaccode.Text)
        RKDupTaxAccForTaxplan = False
        selcondition = ""
        ' Val turns an empty or non-numeric code into 0, so the query then looks for account 0.
        selcondition = ("Select * from taxplan where account=" & Val(ActualAccode))
        rsdup.Open(selcondition, G_Con, 3, 2)
        RecCount = rsdup.RecordCount
        If RecCount > 0 Then
            DupAccName = rsdup.Fields(0).Value
            If Trim(DupAccName) <> Trim(Mform2.Text1.Text) Then
                RKDupTaxAccForTaxplan = True
            End If
        End If
        If Not (rsdup Is Nothing) Then
            rsdup.Close()
        End If
        Mform2 = Nothing
        Msgp = Nothing
        RecCount = Nothing
        DupAccName = Nothing
        selcondition = Nothing
        SelectedAccode = Nothing
        ActualAccode = Nothing
    End Function

    ''' <summary>
    ''' Returns FieldValue1 of the first TAXPLANSTYLE parameter row as an Integer, or 0 when there
    ''' is no such row. If the text cannot be converted, On Error Resume Next skips the assignment
    ''' and 0 remains. TaxPlanLoad treats 1 as the style that shows the in-quantity column.
    ''' </summary>
    Public Function RkChkTaxInQty() As Integer
        On Error Resume Next
        RkChkTaxInQty = 0
        Dim rowsTT As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='TAXPLANSTYLE'", False, 0, False)

        If (rowsTT.Length > 0) Then
            RkChkTaxInQty = (rowsTT(0)("FieldValue1").ToString())
        End If
    End Function

End Module
