' Records surplus entries as a header record plus one detail record per product line, and keeps
' the batch stock table and godown stock in step with every save or delete. SurplusLoad prepares
' the form, SurplusNo fills in the next entry number, and SurplusGridAdd shows a product's batches
' to pick from. Picked lines are held in parallel list boxes, one row index per line across List1
' to List21 and lstproductPos. SurplusCheck validates before SurplusAdd writes; SurplusEditRead
' loads a saved entry back, and SurplusDelete reverses one. The routines share the module-level
' recordsets mytable3103, mytable3104, mytable2, mytable8 and mytable3, the Menu3103 mode value,
' and the Command2 caption, which chooses between creating ("&Accept") and changing ("&Modify") an
' entry.
Imports ADODB
Imports ADOX
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Module3103
    ''' <summary>
    ''' Shared numbering object; SurplusNo re-initialises it with the connection and login globals
    ''' on each call, then asks it for the next entry number.
    ''' </summary>
    Public pmsessgballSurplus As New pmsEssGbNetAll
    ''' <summary>
    ''' Counts party rows with accounttype 1 and status 'Continue', then opens those rows.
    ''' SurplusLoad calls it during form setup.
    ''' </summary>
    Public Sub P_ComboAddSurplus(ByVal Form3103 As Form3103)
        ' The same pattern is used in every routine here: on any runtime error, control jumps to
        ' L0, where Resume Next continues at the statement after the failing one. A failed field
        ' read or conversion therefore leaves the target unchanged instead of stopping the
        ' routine.
        On Error GoTo L0
        Dim n As Integer
        Dim M As dao.Recordset
        Dim str As String = String.Empty
        str = "select count (*) as pp from party where accounttype = 1 and status ='Continue'"
        M = db.OpenRecordset(str, dao.RecordsetTypeEnum.dbOpenDynaset)
        n = M.Fields.Item("pp").Value
        Dim str1 As String = String.Empty
        str1 = "select party.*  from party where accounttype = 1 and status='Continue'"
        M = db.OpenRecordset(str1, dao.RecordsetTypeEnum.dbOpenDynaset)
        str1 = Nothing
        str = Nothing
        M = Nothing
        n = 0
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the form as one header row in mytable3103 and one detail row per list line in
    ''' mytable3104. In modify mode it first undoes the stock effect of the old detail rows and
    ''' deletes them, then adds every current line's quantity plus free quantity to the batch stock
    ''' and the godown stock. The header is updated only after all detail rows are written.
    ''' userLogProduct is replaced with a new list holding one "N" entry per saved line, and the
    ''' other-info and multi-unit data are saved last.
    ''' </summary>
    Public Sub SurplusAdd(ByRef pmsFrmOInfoSurplus As Object, ByVal Form3103 As Form3103, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error GoTo L0
        Dim colstock As dao.Recordset
        Dim n As Integer
        Dim M1 As dao.Recordset
        Dim k2 As Integer
        Dim str1 As String = String.Empty
        Dim p1, p2 As Integer
        Dim p As Integer
        Dim pname As String = String.Empty
        mytable3103.Index = "sale1"
        mytable3.Index = "party1"
        Dim PNO2 As Integer
        Dim QTY As Double
        Dim chk As Integer
        Dim I, UPPER, UPPER1, k As Integer
        Dim L9, invno As Integer
        ' The Command2 caption decides the mode. "&Accept" starts a new header row. "&Modify"
        ' seeks the existing header by the number in Text5 and opens it for edit. If that number
        ' is not found, the routine shows a message and leaves before touching any detail or
        ' stock.
        If Form3103.Command2.Text = "&Accept" Then
            If mytable3103.RecordCount > 0 Then mytable3103.MoveLast()
            mytable3103.AddNew()
            invno = Val(Form3103.Text5.Text)
        ElseIf Form3103.Command2.Text = "&Modify" Then
            invno = Val(Form3103.Text5.Text)
            ' The seek relies on the "sale1" index set at the top of the routine, which looks up
            ' headers by invno.
            mytable3103.Seek("=", invno)
            If Not mytable3103.NoMatch Then
                L9 = mytable3103.Fields.Item("invno").Value
                mytable3103.Edit()
            Else
                MsgBox("No. Not Found")
                Exit Sub
            End If
        End If
        ' Only a new row gets its invno from Text5; an edited row keeps its stored number.
        If Form3103.Command2.Text = "&Accept" Then mytable3103.Fields.Item("invno").Value = Val(Form3103.Text5.Text)
        ' A blank masked date is stored as Null. Otherwise the text is converted to a Date and
        ' written back as dd/MM/yyyy text, so 5/3/2024 typed as day-first is stored as
        ' "05/03/2024".
        If IsMaskDateBlank(Form3103.Text6) Then
            mytable3103.Fields.Item("invdate").Value = DBNull.Value
        Else
            mytable3103.Fields.Item("invdate").Value = Format(CType(Form3103.Text6.Text, Date), "dd/MM/yyyy")
        End If
        mytable3103.Fields.Item("noitem").Value = Val(Form3103.Text20.Text)
        ' The "########0.00" format always gives two decimals, for example 12.5 becomes "12.50".
        mytable3103.Fields.Item("total").Value = Format(Val(Form3103.Text12.Text), "########0.00")
        Dim remarks As String = String.Empty
        Dim remarks1 As String = String.Empty
        ' When multiline remarks are enabled, the text is split on carriage returns and the pieces
        ' are joined into one line cut to 80 characters for "remarks". The untouched text goes to
        ' "remarks2", which SurplusEditRead reads back in this mode.
        If RkCheckRemarksMultiline() = 1 Then
            remarks = Form3103.Text37.Text.Trim
            Dim remarks2() As String = Split(remarks, vbCr)
            Dim ktr As Integer
            For ktr = 0 To UBound(remarks2)
                chk += 1
                remarks1 = remarks1 & Mid(remarks2(ktr), chk)
            Next
            remarks = Left(remarks1, 80)
            mytable3103.Fields.Item("remarks").Value = remarks
            mytable3103.Fields.Item("remarks2").Value = Form3103.Text37.Text
        Else
            mytable3103.Fields.Item("remarks").Value = Form3103.Text37.Text
        End If

        ' INVMODE records "A" for a first save and "M" for a change, based on the captions of
        ' Command2 and Command4.
        If Form3103.Command2.Text = "&Accept" Or Form3103.Command4.Text = "Accept &Print" Then
            mytable3103.Fields.Item("INVMODE").Value = "A"
        Else
            If Form3103.Command2.Text = "&Modify" Or Form3103.Command4.Text = "Modify &Print" Then
                mytable3103.Fields.Item("INVMODE").Value = "M"
            End If
        End If
        ' The two check boxes are stored as 1 or 0. SurplusEditRead turns them back into check
        ' states by comparing the fields with True.
        If Form3103.Check1.Checked = True Then
            mytable3103.Fields.Item("postinginaccount").Value = 1
        Else
            mytable3103.Fields.Item("postinginaccount").Value = 0
        End If
        If Form3103.Check2.Checked = True Then
            mytable3103.Fields.Item("postinginreport").Value = 1
        Else
            mytable3103.Fields.Item("postinginreport").Value = 0
        End If
        mytable3103.Fields.Item("calculationon").Value = Form3103.Combo3.Text
        mytable3103.Fields.Item("gross").Value = Val(Form3103.Text14.Text)
        mytable8.Index = "product1"
        ' In modify mode, each old detail row for this invno is walked in "saledetail1" order. Its
        ' quantity plus free quantity is taken back out of the matching stock batch and the godown
        ' stock, and the row is deleted. The loop below then re-adds the current lines, so editing
        ' an entry never counts stock twice.
        If mytable3104.RecordCount > 0 Then mytable3104.MoveLast()
        mytable2.Index = "stock1"
        If Form3103.Command2.Text = "&Modify" Then
            mytable2.Index = "stock1"
            mytable3104.Index = "saledetail1"
            mytable3104.Seek("=", invno)
            If mytable3104.NoMatch = False Then
                ' The seek lands on the first detail row for invno. The loop stops when invno
                ' changes or at end of file.
                Do While mytable3104.Fields.Item("invno").Value = invno
                    mytable2.Seek("=", mytable3104.Fields.Item("pno1").Value)
                    If mytable2.NoMatch = False Then
                        ' The "stock1" index groups stock rows by pno1, so this walks every batch
                        ' row of the product until pno1 changes or the recordset ends.
                        Do While mytable2.Fields.Item("pno1").Value = mytable3104.Fields.Item("pno1").Value
                            Dim fstr1 As String = String.Empty
                            fstr1 = IIf(IsDBNull(mytable2.Fields("batchno").Value), "", mytable2.Fields("batchno").Value)
                            Dim fstr2 As String = String.Empty
                            fstr2 = IIf(IsDBNull(mytable3104.Fields("batchno").Value), "", mytable3104.Fields("batchno").Value)
                            ' Null batch numbers on either side are compared as empty strings, so
                            ' a detail line without a batch matches a stock row without a batch.
                            If fstr1 = fstr2 Then

                                If IsDBNull(mytable3104.Fields.Item("batchno").Value) = False Then
                                    Form3103.List3.Items.Add(mytable3104.Fields.Item("batchno").Value)
                                Else
                                    Form3103.List3.Items.Add("")
                                End If
                                mytable2.Edit()
                                ' The old line's total is subtracted: stock 100, old quantity 10
                                ' and free 2 leaves 88. Val on the text form turns Null fields
                                ' into 0.
                                mytable2.Fields.Item("quantity").Value = _
                                Val(mytable2.Fields.Item("quantity").Value.ToString) - _
                                (Val(mytable3104.Fields.Item("quantity").Value.ToString) + Val(mytable3104.Fields.Item("freequantity").Value.ToString))
                                mytable2.Update(1)
                            End If
                            mytable2.MoveNext()
                            If mytable2.EOF = True Then Exit Do
                        Loop
                    Else
                    End If
                    QTY = Val(mytable3104.Fields("quantity").Value.ToString) + Val(mytable3104.Fields("freequantity").Value.ToString)
                    ' The godown stock is reversed with mode value 2, the same value SurplusDelete
                    ' passes when removing lines.
                    Call asUpdateGodownStockFromInvoice(mytable3104.Fields("godownname").Value, mytable3104.Fields("pno1").Value, mytable3104.Fields("batchno").Value, QTY, 2, 0, "")
                    ' After Delete the current record is no longer valid, so MoveNext is needed to
                    ' reach the next detail row.
                    mytable3104.Delete()
                    mytable3104.MoveNext()
                    If mytable3104.EOF = True Then
                        Exit Do
                    End If
                Loop
            End If
        End If
        ' The log list is rebuilt from scratch on every save, whatever the caller passed in.
        userLogProduct = New List(Of UserLogModel)
        ' Text20 holds the line count, and row I-1 of each parallel list box is one line. A count
        ' of 0 writes no detail rows but still saves the header.
        For I = 1 To Val(Form3103.Text20.Text)
            PNO2 = -1
            mytable3104.AddNew()
            mytable3104.Fields.Item("invno").Value = invno
            Dim pnop As Integer
            Dim proId As Integer
            ' Setting SelectedIndex on every list makes each .Text return the same line. A list
            ' shorter than the count raises an error, which the handler skips, so that list's
            ' .Text keeps its previous selection.
            Form3103.List1.SelectedIndex = I - 1
            Form3103.List2.SelectedIndex = I - 1
            Form3103.List3.SelectedIndex = I - 1
            Form3103.List4.SelectedIndex = I - 1
            Form3103.List8.SelectedIndex = I - 1
            Form3103.List5.SelectedIndex = I - 1
            Form3103.List6.SelectedIndex = I - 1
            Form3103.List7.SelectedIndex = I - 1
            Form3103.List12.SelectedIndex = I - 1
            Form3103.List17.SelectedIndex = I - 1
            Form3103.List21.SelectedIndex = I - 1
            Form3103.lstproductPos.SelectedIndex = I - 1
            pname = Form3103.List1.Text
            ' A blank product name ends the loop. The detail row already started by AddNew above
            ' is then never updated.
            If pname = "" Then
                Exit For
            End If
            ' The product id is stored as item data on List1, parallel to the displayed name.
            proId = VB6.GetItemData(Form3103.List1, I - 1)


            ' Each saved line is logged with product id, batch, rate, the flag "N" and its
            ' position number.
            userLogProduct.Add(New UserLogModel(proId, Form3103.List3.Text, CDbl(DecimalUpto24(Form3103.List5)), 0, "N", Val(Form3103.lstproductPos.Text)))

            mytable3104.Fields.Item("pno1").Value = proId
            mytable3104.Fields.Item("freequantity").Value = Val(Form3103.List2.Text)
            mytable3104.Fields.Item("quantity").Value = Val(Form3103.List4.Text)
            mytable3104.Fields.Item("godownname").Value = Form3103.List8.Text
            mytable3104.Fields.Item("amount").Value = Val(Form3103.List6.Text)
            mytable3104.Fields.Item("rate").Value = DecimalUpto24(Form3103.List5)
            mytable3104.Fields.Item("batchtoprint").Value = Form3103.List12.Text
            ' CType of an empty or non-date text raises an error that the handler skips, leaving
            ' expdate unset for that line.
            mytable3104.Fields.Item("expdate").Value = CType(Form3103.List7.Text, Date)
            mytable3104.Fields.Item("batchno").Value = Form3103.List3.Text
            mytable3104.Fields.Item("mrp").Value = Val(Form3103.List17.Text)
            mytable3104.Fields.Item("packing").Value = Form3103.List21.Text
            mytable3104.Fields.Item("productPos").Value = Val(Form3103.lstproductPos.Text)


            ' Stock rises by quantity plus free quantity, for example 10 + 2 = 12, in both the
            ' godown stock (mode value 3) and the batch row below.
            QTY = Val(Form3103.List4.Text) + Val(Form3103.List2.Text)
            Call asUpdateGodownStockFromInvoice(Trim(Form3103.List8.Text), proId, Trim(Form3103.List3.Text), QTY, 3, 0, "")


            pnop = proId
            pname = Form3103.List3.Text
            ' pname now holds the batch text. Doubling single quotes keeps it a valid SQL literal,
            ' so A'1 becomes A''1.
            Dim formattedProductName As String = pname.ToString.Trim.Replace("'", "''")
            Dim str As String = String.Empty
            ' The stock row is matched on product id and trimmed batch number, so stored trailing
            ' spaces do not prevent a match.
            str = "select stock.* from stock where pno1 =" & pnop.ToString.Trim & " and Trim(batchno) ='" & formattedProductName & "'"
            colstock = db.OpenRecordset(str, dao.RecordsetTypeEnum.dbOpenDynaset)
            ' If the batch already exists, its quantity is increased and its pno2 is reused for
            ' the detail row.
            If colstock.RecordCount > 0 Then
                colstock.Edit()
                colstock.Fields("quantity").Value = Val(colstock.Fields("quantity").Value.ToString) + (Val(Form3103.List4.Text) + Val(Form3103.List2.Text))
                PNO2 = colstock.Fields.Item("pno2").Value
                colstock.Update(1)

            Else
                n = 0
                Dim str3 As String = String.Empty
                ' A new batch gets the next pno2 within its product. If existing pno2 values are
                ' 1, 2 and 5, the new row gets 6. With no rows, MAX is Null, Val gives 0, and the
                ' new row gets 1.
                str3 = "select max(pno2) as m1  from stock where pno1 = "
                M1 = db.OpenRecordset(str3 & proId.ToString.Trim, dao.RecordsetTypeEnum.dbOpenDynaset)
                k2 = Val(M1.Fields("m1").Value.ToString)
                k2 = k2 + 1
                PNO2 = k2

                mytable2.AddNew()
                mytable2.Fields.Item("pno1").Value = proId
                mytable2.Fields.Item("pno2").Value = k2
                mytable2.Fields.Item("batchno").Value = pname.Trim
                mytable2.Fields.Item("expdate").Value = CType(Form3103.List7.Text, Date)
                ' The entry date becomes the new batch's entry date. Purchase rate starts at 0,
                ' and sale rate and MRP come from the line.
                mytable2.Fields.Item("entdate").Value = CType(Form3103.Text6.Text, Date)
                mytable2.Fields.Item("quantity").Value = Val(Form3103.List4.Text) + Val(Form3103.List2.Text)
                mytable2.Fields.Item("purchaserate").Value = 0
                mytable2.Fields.Item("salerate").Value = DecimalUpto24(Form3103.List5)
                mytable2.Fields.Item("mrp").Value = Format(Val(Form3103.List17.Text), "########0.00")
                mytable2.Update(1)

            End If

            ' The detail row is linked to its stock batch through pno2 before it is committed.
            mytable3104.Fields.Item("pno2").Value = PNO2
            mytable3104.Update(1)

        Next I

        I = 1
        ' The header row stays in AddNew or Edit mode for the whole detail loop and is committed
        ' here, after every detail row.
        mytable3103.Update(1)

        ' Other-info data is saved under the entry number only when its button is shown.
        ' SurplusLoad sets that from the SHOWSALEOTHERINFO parameter.
        If Form3103.cmdAddlInfo.Visible = True Then asSaveOtherInfoForm(pmsFrmOInfoSurplus, Form3103.Text5.Text, "SURPLUS", 1)
        Dim mltUnit As New pmsClsMultiUnit_UC
        ' The multi-unit table is saved with 0 for a new entry and 1 for a changed one; the other
        ' arguments are the same in both calls.
        If Form3103.Command2.Text = "&Accept" Then
            mltUnit.dmAcceptMultiUnit(Form3103.dtMUnitSurplus, Form3103.Text5.Text, 0, 3701, 2, False)
        Else
            mltUnit.dmAcceptMultiUnit(Form3103.dtMUnitSurplus, Form3103.Text5.Text, 1, 3701, 2, False)
        End If
        n = 0
        M1 = Nothing
        k2 = 0
        colstock = Nothing
        str1 = Nothing
        p1 = 0
        p2 = 0
        p = 0
        pname = Nothing
        PNO2 = 0
        QTY = 0
        chk = 0
        I = 0
        UPPER = 0
        UPPER1 = 0
        k = 0
        L9 = 0
        invno = 0
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Recomputes the current line amount as quantity (Text23) times rate (Text8) into Text9, for
    ''' example 3 × 12.5 gives "37.50", and copies the running total in Text12 into the gross field
    ''' Text14.
    ''' </summary>
    Public Sub SurplusCalTotal(ByVal Form3103 As Form3103)
        On Error GoTo L0
        Dim num3, num4, num2 As Double
        num3 = Val(Form3103.Text23.Text) * Val(Form3103.Text8.Text)
        num4 = 0.0#
        Form3103.Text9.Text = Format(Val(num3), "########0.00")
        num2 = Val(Form3103.Text12.Text)
        Form3103.Text14.Text = Format(Val(num2), "########0.00")
        num2 = 0.0#
        num3 = 0.0#
        num4 = 0.0#
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Validates the form before saving and returns 2 for any rejection. In that case it shows a
    ''' message and focuses the field at fault; the date check is the only rejection without a
    ''' message here. If every check passes, the function keeps the value DateCheck returned.
    ''' </summary>
    Public Function SurplusCheck(ByVal Form3103 As Form3103) As Integer
        On Error GoTo L0
        mytable3103.Index = "sale1"
        ' Any positive DateCheck result is turned into 2 right away, so the other checks do not
        ' run.
        SurplusCheck = DateCheck(Form3103.Text6)
        If SurplusCheck > 0 Then
            SurplusCheck = 2
            Exit Function
        End If
        ' Only a new entry is checked for a duplicate number. In modify mode the number is
        ' expected to exist.
        If Form3103.Command2.Text = "&Accept" Then
            mytable3103.Seek("=", (Val(Form3103.Text5.Text)))
            If Not mytable3103.NoMatch Then
                MsgBox("Duplicate No. Can Not Be Accepted")
                Form3103.Text5.Focus()
                SurplusCheck = 2
                Exit Function
            End If
        End If
        ' The checks run in order (number, date, item count), and only the first failure is
        ' reported.
        If (Val(Form3103.Text5.Text) = 0) Then
            MsgBox("Please Enter The No.")
            Form3103.Text5.Focus()
            SurplusCheck = 2
            Exit Function
        ElseIf IsMaskDateBlank(Form3103.Text6) Then
            MsgBox("Please Enter The Date")
            Form3103.Text6.Focus()
            SurplusCheck = 2
            Exit Function
        ElseIf Val(Form3103.Text20.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            Form3103.TextPrd.Focus()
            SurplusCheck = 2
            Exit Function
        End If
        Exit Function
L0:
        Resume Next
    End Function

    ''' <summary>
    ''' Fills MSHFlexGrid2 with every stock batch of the product whose id is held in
    ''' TextPrd.AccessibleDescription. It shows packing, optional expiry, batch, quantity, several
    ''' rates and the purchase schemes for that batch, then focuses the grid for picking. The grid
    ''' is hidden when the product has no stock rows.
    ''' </summary>
    Public Sub SurplusGridAdd(ByVal Form3103 As Form3103)
        On Error GoTo L0
        Dim str1 As String = String.Empty
        Dim CNT1, CNT, n1, n2, PP As Integer
        Dim colstock As dao.Recordset
        Dim strName As String = String.Empty
        Dim n As Integer
        Dim M1 As dao.Recordset
        Dim pname As String = String.Empty
        mytable2.Index = "stock1"
        mytable3.Index = "party1"
        Dim n3, V As Integer
        Dim QQ As dao.Recordset
        Dim PNO2 As Integer
        Dim p1 As Integer
        Dim p2 As String = String.Empty
        Dim BT As String = String.Empty
        Dim STR9(14) As String
        n = 0
        If pname <> "" Then
            n3 = pname.LastIndexOf(" ") + 1
            n = pname.Substring(n3)
        End If
        pname = Form3103.TextPrd.Text
        If pname = "" Then Exit Sub
        ' SurplusListProdAddUp stores the product id in AccessibleDescription, and this routine
        ' reads it back as the stock filter.
        V = Form3103.TextPrd.AccessibleDescription
        strName = pname.Trim
        Dim str2 As String = String.Empty
        ' Str puts a leading space before a positive number, which LTrim removes, so 42 becomes
        ' "(pno1=42)".
        str2 = "select stock.* from stock where (pno1=" + LTrim(Str(V)) + ")"
        colstock = db.OpenRecordset(str2, dao.RecordsetTypeEnum.dbOpenDynaset)
        If colstock.RecordCount > 0 Then colstock.MoveFirst()
        CNT = 0
        ' Records are counted by walking to the end, so the grid can be sized before it is filled.
        Do While colstock.EOF = False
            CNT = CNT + 1
            colstock.MoveNext()
        Loop
        ' With no batches the grid is hidden and focus returns to the product box, but the caption
        ' setup below still runs.
        If CNT = 0 Then
            Form3103.MSHFlexGrid2.Visible = False
            Form3103.TextPrd.Focus()
        Else
            Form3103.MSHFlexGrid2.Visible = True
        End If
        ' The grid's column layout is cleared before captions are added, so columns from an
        ' earlier product do not remain.
        Form3103.MSHFlexGrid2.ClearStructure()
        Form3103.MSHFlexGrid2.FixedCols = 0

        ' Captions start at STR9(1), and CNT1 ends as the column count. With expiry dates enabled
        ' there are 14 captions, from "P No." to "Net Rate"; without them there are 13.
        CNT1 = 1

        STR9(CNT1) = "P No."
        CNT1 = CNT1 + 1
        STR9(CNT1) = "P Name"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "Packing"
        CNT1 = CNT1 + 1
        ' The expiry column appears only when the useexpdate parameter is on. The same test in the
        ' row loop keeps data columns aligned with the captions.
        If GetParameterDataTable("useexpdate", False, 0) = True Then
            STR9(CNT1) = "Exp. Date"
            CNT1 = CNT1 + 1
        End If
        STR9(CNT1) = batchName()
        CNT1 = CNT1 + 1
        STR9(CNT1) = "Quantity"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "P. Rate"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "T. Rate"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "S. Rate"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "M.R.P."
        CNT1 = CNT1 + 1
        STR9(CNT1) = "I. Rate"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "MR Rate"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "Scheme"
        CNT1 = CNT1 + 1
        STR9(CNT1) = "Net Rate"

        ' Rows are one caption row, one per stock row and one spare. Only stock rows whose product
        ' is found in mytable8 are filled, so trailing rows can stay blank.
        Form3103.MSHFlexGrid2.Cols = CNT1
        Form3103.MSHFlexGrid2.Rows = CNT + 2
        ' Grid column n1 takes caption STR9(n1 + 1), because captions start at index 1.
        For n1 = 0 To CNT1 - 1
            Form3103.MSHFlexGrid2.Col = n1
            Form3103.MSHFlexGrid2.Row = 0
            Form3103.MSHFlexGrid2.Text = STR9(n1 + 1)
        Next

        ' Data rows start at 1, below the caption row. CNT1 restarts at 0 for each row and walks
        ' the columns in caption order.
        CNT = 1
        If colstock.RecordCount > 0 Then colstock.MoveFirst()
        Do While colstock.EOF = False
            CNT1 = 0
            ' mytable8 is searched with whatever index it currently has. SurplusAdd and
            ' SurplusEditRead set that index to "product1".
            mytable8.Seek("=", colstock.Fields.Item("pno1").Value)
            If mytable8.NoMatch = False Then
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = colstock.Fields.Item("pno1").Value.ToString.Trim
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 800
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = mytable8.Fields.Item("pname").Value
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1200
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = mytable8.Fields.Item("pack1").Value.ToString.Trim & " X " & mytable8.Fields.Item("pack2").Value.ToString.Trim
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                CNT1 = CNT1 + 1
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    ' The expiry format follows UseDateInDMY: dd/MM/yyyy when it is set, MM/yyyy
                    ' otherwise.
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = Format(CDate(colstock.Fields.Item("expdate").Value), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                    CNT1 = CNT1 + 1
                End If
                If IsDBNull(colstock.Fields.Item("batchno").Value) Then
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = ""
                Else
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = colstock.Fields.Item("batchno").Value
                End If
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = Format(Val(colstock.Fields.Item("quantity").Value.ToString), "########0.0##")
                ' In multi-unit mode, the batch's unit breakdown text is appended after the
                ' numeric quantity.
                If sectorId = 5 Or useMultiUnitGlb = 1 Then
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) & getTabStripQtyInfoForBatchBrowser(colstock.Fields.Item("batchno").Value)
                End If
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                CNT1 = CNT1 + 1
                ' The purchase-rate column prefers PrateWExcise when it is positive. Otherwise it
                ' adds purchaserate and excise, for example 10 + 1.5 = 11.5.
                If colstock.Fields.Item("PrateWExcise").Value > 0 Then
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("PRateWExcise").Value.ToString))
                Else
                    Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("purchaserate").Value.ToString) + Val(colstock.Fields.Item("excise").Value.ToString))
                End If
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("traderate").Value.ToString))
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("salerate").Value.ToString))
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = Format(Val(colstock.Fields.Item("mrp").Value.ToString), "########0.00")
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1

                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("instrate").Value.ToString))
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1

                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("msrrate").Value.ToString))
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1

                p1 = colstock.Fields.Item("pno1").Value
                If IsDBNull(colstock.Fields.Item("batchno").Value) Then
                    p2 = ""
                Else
                    p2 = colstock.Fields.Item("batchno").Value
                End If
                BT = ""
                Dim str4 As String = String.Empty
                ' All purchase detail rows for the same product and trimmed batch are fetched to
                ' collect their scheme text. Quotes in the batch are doubled for the SQL literal.
                str4 = "select purchasedetail.* from purchasedetail where (pno1=" + LTrim(RTrim(Str(p1))) + " and batchno='" + LTrim(RTrim(p2)).Replace("'", "''") + "')"

                M1 = db.OpenRecordset(str4, dao.RecordsetTypeEnum.dbOpenDynaset)
                If M1.RecordCount > 0 Then M1.MoveFirst()
                ' Non-empty schemes are joined with " / ", so rows with "10+1", Null and "5%" give
                ' "10+1 / 5%".
                Do While M1.EOF = False
                    Dim MM As String = String.Empty
                    MM = IIf(IsDBNull(M1.Fields.Item("scheme").Value) = True, "", M1.Fields.Item("scheme").Value)
                    If Len(MM) > 0 Then
                        If Len(BT) > 0 Then
                            BT = BT & " / " & MM
                        Else
                            BT = MM
                        End If
                    End If
                    M1.MoveNext()
                Loop
                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = BT
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                CNT1 = CNT1 + 1


                Form3103.MSHFlexGrid2.TextMatrix(CNT, CNT1) = DecimalUpto24Num(Val(colstock.Fields.Item("netrate").Value.ToString))
                Form3103.MSHFlexGrid2.ColWidth(CNT1) = 1000
                Form3103.MSHFlexGrid2.ColAlignment(CNT1) = 7
                CNT1 = CNT1 + 1

                ' The row counter moves only when a row was written, so stock rows with an unknown
                ' product leave no gap.
                CNT = CNT + 1
            End If
            colstock.MoveNext()
            If colstock.EOF = True Then
                Exit Do
            End If

        Loop
        ' The selection starts on the first data row, and focus moves to the grid only if it is
        ' visible.
        Form3103.MSHFlexGrid2.Col = 0
        Form3103.MSHFlexGrid2.Row = 1
        If Form3103.MSHFlexGrid2.Visible = True Then
            Form3103.MSHFlexGrid2.BringToFront()
            Form3103.MSHFlexGrid2.Focus()
        End If
        BT = Nothing
        CNT1 = 0
        CNT = 0
        n1 = 0
        n2 = 0
        colstock = Nothing
        str1 = Nothing
        PP = 0
        strName = Nothing
        n = 0
        pname = Nothing
        n3 = 0
        V = 0
        QQ = Nothing
        PNO2 = 0
        STR9(14) = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the entry numbered by invno into the form. If it exists, the form switches to modify
    ''' mode and the parallel line lists are filled from its detail rows. If it does not exist, the
    ''' form is set back to new-entry mode with only other-info read. Multi-unit data is loaded and
    ''' joined to each line's quantities when that mode is active.
    ''' </summary>
    Public Sub SurplusEditRead(ByRef invno As Object, ByRef pmsFrmOInfoSurplus As Object, ByVal Form3103 As Form3103)
        On Error GoTo L0
        Dim k2 As Integer
        Dim n As Integer
        Dim CNT1 As Integer
        Dim str As String = String.Empty
        ' An empty number leaves the form unchanged. Otherwise the number is normalised through
        ' Val, so "0012" seeks "12".
        chk = invno
        If chk = "" Then Exit Sub
        str = Val(chk).ToString
        mytable3103.Index = "sale1"
        mytable3103.Seek("=", str)
        If Not mytable3103.NoMatch Then
            ' Menu3103 202 marks edit mode, and the captions set here are the ones SurplusAdd and
            ' SurplusCheck test.
            Menu3103 = 202
            Form3103.Text = "Surplus Edit"
            Form3103.Command2.Text = "&Modify"
            Form3103.Command4.Text = "Modify &Print"
            ' A Null date shows as blank; otherwise the date is shown as dd/MM/yyyy, matching how
            ' SurplusAdd stores it.
            If IsDBNull(mytable3103.Fields.Item("invdate").Value) Then
                Form3103.Text6.Text = ""
            Else
                Form3103.Text6.Text = Format(CDate(mytable3103.Fields.Item("invdate").Value), "dd/MM/yyyy")
            End If
            Form3103.Text20.Text = mytable3103.Fields.Item("noitem").Value
            Form3103.Text12.Text = Format(Val(mytable3103.Fields.Item("total").Value.ToString), "########0.00")
            ' In multiline mode the full text is read from "remarks2", since "remarks" only holds
            ' the shortened single line.
            If RkCheckRemarksMultiline() = 1 Then
                Form3103.Text37.Text = mytable3103.Fields.Item("remarks2").Value
            Else
                Form3103.Text37.Text = mytable3103.Fields.Item("remarks").Value
            End If
            If IsDBNull(mytable3103.Fields.Item("calculationon").Value) Then
                Form3103.Combo3.Text = " "
            Else
                Form3103.Combo3.Text = mytable3103.Fields.Item("calculationon").Value
            End If
            Form3103.Text14.Text = Format(Val(mytable3103.Fields.Item("gross").Value.ToString), "########0.00")
            If mytable3103.Fields.Item("postinginaccount").Value = True Then
                Form3103.Check1.Checked = True
            Else
                Form3103.Check1.Checked = False
            End If
            If mytable3103.Fields.Item("postinginreport").Value = True Then
                Form3103.Check2.Checked = True
            Else
                Form3103.Check2.Checked = False
            End If
            If mytable3104.RecordCount > 0 Then
                mytable3104.MoveFirst()
            End If
            ' The index must be "saledetail1" so the seek finds this entry's detail rows in order.
            mytable3104.Index = "saledetail1"
            mytable3104.Seek("=", str)
            ' The walk goes on to the end of the recordset, but only rows whose invno equals the
            ' number are added to the lists.
            Do While mytable3104.EOF = False
                n = 0
                If mytable3104.Fields.Item("invno").Value = str Then
                    k2 = mytable3104.Fields.Item("pno1").Value
                    mytable8.Index = "product1"
                    mytable8.Seek("=", k2)
                    If mytable8.NoMatch = False Then
                        ' The product name is shown, and its id is kept as item data at the same
                        ' row. SurplusAdd and SurplusListProdAddUp read it back from there.
                        Form3103.List1.Items.Add(mytable8.Fields.Item("pname").Value)
                        VB6.SetItemData(Form3103.List1, Form3103.List1.Items.Count - 1, mytable8.Fields.Item("pno1").Value)
                    Else
                    End If
                    ' Each list gets an entry for every matched row, using "" for Null fields, so
                    ' all lists keep the same row count. The exception is List1, which gets no row
                    ' when the product is missing from mytable8.
                    If IsDBNull(mytable3104.Fields.Item("batchno").Value) = False Then
                        Form3103.List3.Items.Add(mytable3104.Fields.Item("batchno").Value)
                    Else
                        Form3103.List3.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("expdate").Value) = False Then
                        ' Expiry uses the same UseDateInDMY format choice as the stock grid.
                        Form3103.List7.Items.Add(Format(CType(mytable3104.Fields.Item("expdate").Value, Date), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                    Else
                        Form3103.List7.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("quantity").Value) = False Then
                        Form3103.List4.Items.Add(mytable3104.Fields.Item("quantity").Value)
                    Else
                        Form3103.List4.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("godownname").Value) = False Then
                        Form3103.List8.Items.Add(mytable3104.Fields.Item("godownname").Value)
                    Else
                        Form3103.List8.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("amount").Value) = False Then
                        Form3103.List6.Items.Add(Format(Val(mytable3104.Fields.Item("amount").Value), "########0.00"))
                    Else
                        Form3103.List6.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("freequantity").Value) = False Then
                        Form3103.List2.Items.Add(mytable3104.Fields.Item("freequantity").Value)
                    Else
                        Form3103.List2.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("rate").Value) = False Then
                        Form3103.List5.Items.Add(DecimalUpto24Num(Val(mytable3104.Fields.Item("rate").Value.ToString)))
                    Else
                        Form3103.List5.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("batchtoprint").Value) = False Then
                        Form3103.List12.Items.Add(mytable3104.Fields.Item("batchtoprint").Value)
                    Else
                        Form3103.List12.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("mrp").Value) = False Then
                        Form3103.List17.Items.Add(Format(Val(mytable3104.Fields.Item("mrp").Value), "########0.00"))
                    Else
                        Form3103.List17.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("productPos").Value) = False Then
                        Form3103.lstproductPos.Items.Add(Val(mytable3104.Fields.Item("productPos").Value))
                    Else
                        Form3103.lstproductPos.Items.Add("")
                    End If
                    If IsDBNull(mytable3104.Fields.Item("packing").Value) = False Then
                        Form3103.List21.Items.Add(mytable3104.Fields.Item("packing").Value)
                    Else
                        Form3103.List21.Items.Add("")
                    End If
                End If
                mytable3104.MoveNext()
                If mytable3104.EOF = True Then Exit Do
            Loop
            If Form3103.cmdAddlInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOInfoSurplus, Form3103.Text5.Text, "SURPLUS", 1)
            ' In multi-unit mode, each line's quantity and free quantity items are replaced by the
            ' number followed by the unit breakdown text for that product, batch and position.
            If sectorId = 5 Or Form3103.useMultiUnit = 1 Then
                Dim mltUnit As New pmsClsMultiUnit_UC
                mltUnit.dmReadMultiUnit(Form3103.dtMUnitSurplus, Form3103.Text5.Text, 3701, 2, False)
                Dim cnt, particularsNo, productId As Integer
                Dim Qty, freeQty As Double
                ' Removing and re-inserting at the same index changes one item and keeps the list
                ' order intact.
                For cnt = 0 To Form3103.List1.Items.Count - 1
                    Dim tabStripString As String = String.Empty
                    Form3103.List1.SelectedIndex = cnt
                    Form3103.lstproductPos.SelectedIndex = cnt
                    Form3103.List3.SelectedIndex = cnt
                    Form3103.List4.SelectedIndex = cnt
                    Form3103.List2.SelectedIndex = cnt
                    mm = Form3103.List1.Text.LastIndexOf(" ") + 1
                    productId = VB6.GetItemData(Form3103.List1, cnt)
                    particularsNo = Form3103.lstproductPos.Text
                    Qty = Val(Form3103.List4.Text)
                    freeQty = Val(Form3103.List2.Text)

                    tabStripString = mltUnit.getTabStripQtyInfo(Form3103.dtMUnitSurplus, productId, Form3103.List3.Text, particularsNo, "Q")
                    Form3103.List4.Items.RemoveAt(cnt)
                    Form3103.List4.Items.Insert(cnt, Qty & tabStripString)
                    tabStripString = mltUnit.getTabStripQtyInfo(Form3103.dtMUnitSurplus, productId, Form3103.List3.Text, particularsNo, "F")
                    Form3103.List2.Items.RemoveAt(cnt)
                    Form3103.List2.Items.Insert(cnt, freeQty & tabStripString)
                Next cnt
            End If
        Else
            ' Menu3103 201 marks entry mode, with the captions that make SurplusAdd create a new
            ' header.
            Menu3103 = 201
            Form3103.Text = "Surplus Entry"
            Form3103.Command2.Text = "&Accept"
            Form3103.Command4.Text = "Accept &Print"
            If Form3103.cmdAddlInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOInfoSurplus, Form3103.Text5.Text, "SURPLUS", 1)
        End If
        str = Nothing
        CNT1 = 0
        n = 0
        k2 = 0
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Resets the entry date to today and empties the line-entry fields, every parallel line list
    ''' and the multi-unit table, ready for a new entry.
    ''' </summary>
    Public Sub SurplusClear(ByVal Form3103 As Form3103)
        On Error GoTo L0
        If Not Menu3103 = 201 Then
        End If
        ' The date is written as dd/MM/yyyy text, the same format used for saved entries.
        Form3103.Text6.Text = Format(Today(), "dd/MM/yyyy")
        Form3103.Text13.Text = ""
        Form3103.Combo2.Text = ""
        Form3103.Text8.Text = ""
        Form3103.Text9.Text = ""
        Form3103.Text51.Text = ""
        Form3103.List1.Items.Clear()
        Form3103.List2.Items.Clear()
        Form3103.List3.Items.Clear()
        Form3103.List4.Items.Clear()
        Form3103.List8.Items.Clear()
        Form3103.List5.Items.Clear()
        Form3103.List6.Items.Clear()
        Form3103.List7.Items.Clear()
        Form3103.List12.Items.Clear()
        Form3103.List17.Items.Clear()
        Form3103.List21.Items.Clear()
        Form3103.lstproductPos.Items.Clear()
        Form3103.Text14.Text = ""
        Form3103.Text12.Text = ""
        Form3103.Text37.Text = ""
        Form3103.Text20.Text = ""
        Form3103.Text21.Text = ""
        Form3103.Text43.Text = ""
        Form3103.Text23.Text = ""
        Form3103.Text19.Text = ""
        Form3103.txtproductpos.Text = ""
        Form3103.dtMUnitSurplus.Rows.Clear()
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the entry numbered in Text5. The entry is first passed to SK_SendToRecycle along
    ''' with its detail key columns, and the header is deleted. Then each detail row's quantity plus
    ''' free quantity is taken out of godown and batch stock, and the row is deleted. userLogProduct
    ''' gets one "D" entry per removed line.
    ''' </summary>
    Public Sub SurplusDelete(ByVal Form3103 As Form3103, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error GoTo L0
        Dim CHK As String = String.Empty
        Dim N As Integer
        Dim N1, N2 As String
        Dim QTY As Double
        Dim K As String = String.Empty
        Dim K2 As String = String.Empty
        Dim strSql As String
        mytable3103.Index = "sale1"
        ' A missing entry is reported and nothing else is changed.
        CHK = Val(Form3103.Text5.Text)
        If CHK = "" Then
            MsgBox("Entry Not Found")
            Exit Sub
        End If
        mytable3103.Seek("=", CHK)
        If Not mytable3103.NoMatch Then
            SK_SendToRecycle(CHK, "invno", 1, "surplus", "SURPLUS", "surplusdetail", "invno", "Pno1", "batchno", "quantity,freequantity", "0,1", "", "", "", "", "", "", "DEL")
            mytable3103.Delete()
        Else
            MsgBox("Entry Not Found")
            Exit Sub
        End If
        mytable2.Index = "stock1"
        userLogProduct = New List(Of UserLogModel)
        ' The loop runs Text20 times, not once per stored row. Each pass seeks the first detail
        ' row still left for this number, because the previous one has just been deleted.
        For N = 1 To Val(Form3103.Text20.Text)
            mytable3104.Index = "saledetail1"
            mytable3104.Seek("=", CHK)
            If Not mytable3104.NoMatch Then
                ' The log entry is taken before the row is deleted, since the row's fields are not
                ' available after Delete.
                userLogProduct.Add(New UserLogModel(mytable3104.Fields("pno1").Value, mytable3104.Fields("batchno").Value, mytable3104.Fields("rate").Value, 0, "D", mytable3104.Fields("ProductPos").Value))

                ' Null quantity and free quantity fields are skipped, so only the non-null parts
                ' are summed.
                If Not IsDBNull(mytable3104.Fields.Item("quantity").Value) Then
                    QTY = mytable3104.Fields.Item("quantity").Value
                End If
                If Not IsDBNull(mytable3104.Fields.Item("freequantity").Value) Then
                    QTY += mytable3104.Fields.Item("freequantity").Value
                End If
                N1 = mytable3104.Fields.Item("pno1").Value
                N2 = mytable3104.Fields.Item("pno2").Value
                If IsDBNull(mytable3104.Fields.Item("batchno").Value) = False Then
                    K = mytable3104.Fields.Item("batchno").Value
                Else
                    K = ""
                End If
                If IsDBNull(mytable3104.Fields.Item("godownname").Value) = False Then
                    K2 = mytable3104.Fields.Item("godownname").Value
                Else
                    K2 = ""
                End If
                ' Godown stock is reversed with mode value 2, the same value used when SurplusAdd
                ' removes old lines.
                Call asUpdateGodownStockFromInvoice(K2, N1, K, QTY, 2, 0, "")
                ' Batch stock is reduced by a direct SQL update matched on product and trimmed
                ' batch, for example stock 50 with quantity 12 becomes 38.
                strSql = "update  stock set quantity=quantity-" + LTrim(RTrim(Str(QTY))) + " where pno1=" + LTrim(RTrim(Str(N1))) + " and batchno='" + LTrim(RTrim(K)).Replace("'", "''") + "'"
                db.Execute(strSql)
                mytable3104.Delete()
            End If
        Next N
        strSql = Nothing
        QTY = 0
        N = 0
        CHK = Nothing
        N1 = Nothing
        N2 = Nothing
        K2 = Nothing
        K = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills Combo5 with every saved entry number for choosing one to edit. The comboascdsc
    ''' parameter picks ascending order; otherwise the order is descending.
    ''' </summary>
    Public Sub SurplusEditInvComboAdd(ByVal Form3103 As Form3103)
        On Error GoTo L0
        Form3103.Combo5.Items.Clear()
        Dim M2 As dao.Recordset
        If GetParameterDataTable("comboascdsc", False, 0) = True Then
            Dim str1 As String = String.Empty
            str1 = "select surplus.invno from surplus order by invno asc"
            M2 = db.OpenRecordset(str1, dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            Dim str As String = String.Empty
            str = "select surplus.invno from surplus order by invno desc"
            M2 = db.OpenRecordset(str, dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If M2.RecordCount > 0 Then M2.MoveFirst()
        Do While M2.EOF = False
            Form3103.Combo5.Items.Add(M2.Fields.Item("invno").Value)
            M2.MoveNext()
            If M2.EOF = True Then
                Exit Do
            End If
        Loop
        M2 = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves the selected line back into the line-entry fields so it can be edited. It removes that
    ''' line's count and amount from the running totals, restores its multi-unit data, then removes
    ''' the row from every parallel list.
    ''' </summary>
    Public Sub SurplusListProdAddUp(ByVal Form3103 As Form3103)
        On Error GoTo L0
        ' The List1 selection picks the row, and every other list is pointed at the same index so
        ' their .Text values belong to that line.
        Dim LISTA As Integer = Form3103.List1.SelectedIndex
        If Len(LTrim(RTrim(Form3103.List1.Text))) > 0 Then
            Form3103.List1.SelectedIndex = LISTA
            Form3103.List2.SelectedIndex = LISTA
            Form3103.List3.SelectedIndex = LISTA
            Form3103.List4.SelectedIndex = LISTA
            Form3103.List8.SelectedIndex = LISTA
            Form3103.List5.SelectedIndex = LISTA
            Form3103.List6.SelectedIndex = LISTA
            Form3103.List7.SelectedIndex = LISTA
            Form3103.List12.SelectedIndex = LISTA
            Form3103.List17.SelectedIndex = LISTA
            Form3103.List21.SelectedIndex = LISTA
            Form3103.lstproductPos.SelectedIndex = LISTA
            ' The totals are reduced before the row is removed. A total of 250 with a line amount
            ' of 40 becomes 210, and the count drops by one.
            Form3103.Text20.Text = Val(Form3103.Text20.Text) - 1
            Form3103.Text12.Text = Val(Form3103.Text12.Text) - Val(Form3103.List6.Text)
            ' The product id is restored into AccessibleDescription, where SurplusGridAdd expects
            ' it.
            Form3103.TextPrd.AccessibleDescription = VB6.GetItemData(Form3103.List1, LISTA)
            Form3103.TextPrd.Text = Form3103.List1.Text
            Form3103.Text19.Text = Val(Form3103.List2.Text)
            Form3103.Text13.Text = Form3103.List3.Text
            Form3103.Text23.Text = Val(Form3103.List4.Text)
            Form3103.Combo2.Text = Form3103.List8.Text
            Form3103.Text8.Text = Form3103.List5.Text
            Form3103.Text9.Text = Form3103.List6.Text
            ' Expiry is re-shown in the UseDateInDMY format. A blank value raises an error that
            ' the handler skips, leaving Text21 as it was.
            Form3103.Text21.Text = Format(CType(Form3103.List7.Text, Date), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            Form3103.Text1.Text = Form3103.List12.Text
            Form3103.Text43.Text = Form3103.List17.Text
            Form3103.Text51.Text = Form3103.List21.Text
            Form3103.txtproductpos.Text = Val(Form3103.lstproductPos.Text)

            If sectorId = 5 Or Form3103.useMultiUnit = 1 Then
                Dim mlt As New pmsClsMultiUnit_UC
                mlt.dmAddUpMultiUnitList(Form3103.PmsUCMultiUnit1, Form3103.Text23, Form3103.dtMUnitSurplus, Form3103.TextPrd.AccessibleDescription, LISTA + 1, Form3103.Text13.Text, Form3103.lblUnitNo.Text, Form3103.txtStripBoxLocation, False, Form3103.lblPack.Text, False, Form3103.Text19.Name, Form3103.Text43.Name, Form3103.Text23.Name, Form3103.Text78)
            End If

            ' Removing the same index from every list keeps the lists aligned row for row.
            Form3103.List1.Items.RemoveAt(LISTA)
            Form3103.List2.Items.RemoveAt(LISTA)
            Form3103.List3.Items.RemoveAt(LISTA)
            Form3103.List4.Items.RemoveAt(LISTA)
            Form3103.List8.Items.RemoveAt(LISTA)
            Form3103.List5.Items.RemoveAt(LISTA)
            Form3103.List6.Items.RemoveAt(LISTA)
            Form3103.List7.Items.RemoveAt(LISTA)
            Form3103.List12.Items.RemoveAt(LISTA)
            Form3103.List17.Items.RemoveAt(LISTA)
            Form3103.List21.Items.RemoveAt(LISTA)
            Form3103.lstproductPos.Items.RemoveAt(LISTA)
            Form3103.Text43.Focus()
            LISTA = 0
        End If
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens or reuses the surplus form and prepares it for a new entry. It clears the fields, sets
    ''' batch and print labels, fills the entry number, the edit combo and the rate-basis choices,
    ''' and shows or hides the godown and other-info controls from parameters.
    ''' </summary>
    Public Sub SurplusLoad(Optional ByVal MyForm As Object = Nothing)
        On Error GoTo L0
        Dim MS3 As Object
        Dim MYI As Integer = 0
        Dim dr() As DataRow = Nothing
        ' With no form passed in, multi-window mode always makes a new instance. Otherwise the
        ' default instance is used when it is hidden, and MYI = 1 marks a form that still needs
        ' parenting and showing.
        If MyForm Is Nothing Then
            If UseMultiWindow = True Then
                MyForm = New Form3103
                MYI = 1
            Else
                If Form3103.Visible = True Then
                    MYI = 0
                Else
                    MyForm = Form3103
                    MYI = 1
                End If
            End If
        Else
            MYI = 0
        End If
        If MYI = 1 Then
            MyForm.MdiParent = MDIForm1
            MyForm.Show()
            MYI = 0
        End If
        MyForm.Text = "Surplus Entry"
        ' The fields are cleared first, so later defaults such as captions and the number are not
        ' wiped.
        Call SurplusClear(MyForm)
        MyForm.Label15.Text = batchName()
        MS3 = HideExpiry(MyForm.Label21, MyForm.Text21, MyForm.List7)
        MyForm.Label47.Text = BatchToPrintName()
        MyForm.Command2.Text = "&Accept"
        MyForm.Combo5.Visible = False
        MyForm.Text5.Visible = True
        MyForm.Text37.Focus()
        Call P_ComboAddSurplus(MyForm)
        ' The number is filled after Command2 is set to "&Accept", which lets SurplusNo also reset
        ' the date.
        Call SurplusNo(MyForm)
        ' Menu3103 values 202 and 203 make the form list existing entry numbers in Combo5.
        If Menu3103 = 202 Or Menu3103 = 203 Then
            Call SurplusEditInvComboAdd(MyForm)
        End If
        ' These items are the rate-basis choices saved to "calculationon"; new entries default to
        ' PurchaseRate.
        MyForm.Combo3.Items.Clear()
        MyForm.Combo3.Items.Add("PurchaseRate")
        MyForm.Combo3.Items.Add("NetRate")
        MyForm.Combo3.Items.Add("TradeRate")
        MyForm.Combo3.Items.Add("SaleRate")
        MyForm.Combo3.Items.Add("MSRRate")
        MyForm.Combo3.Items.Add("InstRate")
        MyForm.Combo3.Items.Add("MRP")
        MyForm.Combo3.Text = "PurchaseRate"
        ' The godown label, combo, list column and button are shown only when the godown parameter
        ' is on.
        If GetParameterDataTable("godown", False, 0) = False Then
            MyForm.Label2.Visible = False
            MyForm.Combo2.Visible = False
            MyForm.List8.Visible = False
            MyForm.Command6.Visible = False
        ElseIf GetParameterDataTable("godown", False, 0) = True Then
            MyForm.Label2.Visible = True
            MyForm.Combo2.Visible = True
            MyForm.List8.Visible = True
            MyForm.Command6.Visible = True
        End If

        ' Other-info is offered only when some parameter row has SHOWSALEOTHERINFO set to 1.
        dr = GetParameter2DataTable("fieldname1='SHOWSALEOTHERINFO' AND fieldvalue1=1", False, 0, False)
        MYI = dr.Length
        If MYI > 0 Then
            MyForm.cmdAddlInfo.Visible = True
        Else
            MyForm.cmdAddlInfo.Visible = False
        End If

        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Puts the next entry number into Text5 through the shared numbering object, based on the
    ''' surplus table's invno and invdate columns and the current date and series text.
    ''' </summary>
    Public Sub SurplusNo(ByVal Form3103 As Form3103)
        On Error GoTo L0
        pmsessgballSurplus.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        pmsessgballSurplus.JK_NewMultiSeriesNo_All(Form3103.Text5, "", Form3103.Text6.Text, Form3103.Text78.Text, "surplus", "invno", "invdate", False, 0, Form3103.Handle.ToInt32, 0)
        ' DoEvents lets the form process pending messages after the number is written.
        System.Windows.Forms.Application.DoEvents()
        ' Only a new entry has its date reset to today; in modify mode the loaded date is kept.
        If Form3103.Command2.Text = "&Accept" Then
            Form3103.Text6.Text = Format(Today(), "dd/MM/yyyy")
        End If
        Dim MYCNT As Integer = 0
        Exit Sub
L0:
        Resume Next
    End Sub

End Module
