' Maintains a party's extra trading details on the kfrm310308 form and serves lookups from the
' same tables. K_Read_310308 loads the Partydetail row and its child tables, keyed by pcode, into
' text boxes and five flex grids. K_EditAdd_310308 writes them back: it updates or inserts the
' main row, then replaces each child table by deleting its rows for the pcode and inserting one
' row per grid row. In the grids, RowData carries the foreign key (product, operator or account
' code) and TextMatrix carries the display name and value, and both routines depend on that
' layout. The K_Return_* helpers are read-only queries over the same tables, and every routine
' uses the shared connection pms.G_Con.
Imports AxMSHierarchicalFlexGridLib
Imports DateFormatDll

Module kmdl310308
    ''' <summary>
    ''' Resets the form to a blank entry state, then replaces several caption labels with
    ''' user-configured text from the parameter table. The function never assigns a return value, so
    ''' callers receive Nothing.
    ''' </summary>
    Public Function K_Clear_310308(ByRef Mform As kfrm310308)
        ' Any failing statement is skipped and the next one runs, so a missing parameter row
        ' column or a non-numeric FieldValue1 only leaves that caption unchanged instead of
        ' stopping the reset.
        On Error Resume Next
        Dim I As Integer
        Dim a As String = String.Empty
        Dim b As String = String.Empty
        Dim c As String = String.Empty
        Dim esi() As DataRow
        Dim acc As String = String.Empty
        Dim CCity As String = String.Empty
        Dim CPIN As String = String.Empty
        Dim ECC As String = String.Empty
        Dim TIN As String = String.Empty
        With Mform
            ' The bound stops at Count - 9, so only controls at indexes 0 through Count - 9 of the
            ' form's Controls collection are blanked, and the last eight entries keep their text.
            For I = 0 To .Controls.Count - 9
                If TypeOf .Controls(I) Is System.Windows.Forms.TextBox Or TypeOf .Controls(I) Is System.Windows.Forms.ComboBox Then .Controls(I).Text = ""
            Next
            ' The grids are emptied and their columns resized here, and K_Read_310308 and
            ' K_EditAdd_310308 expect these column layouts.
            .Check1.Checked = False : .Check2.Checked = False : .Check3.Checked = False
            ' Grid 2 holds product rates: column 0 is the product name, column 1 is the rate, and
            ' RowData is the product number.
            .MSHFlexGrid2.Rows = 0 : .MSHFlexGrid2.Cols = 2 : .MSHFlexGrid2.set_ColWidth(0, 4270) : .MSHFlexGrid2.set_ColWidth(1, 1300)
            ' Grid 3 holds tax plans: column 0 is the group name, column 1 the product name and
            ' column 2 the tax, with RowData holding the product number.
            .MSHFlexGrid3.Rows = 0 : .MSHFlexGrid3.Cols = 3 : .MSHFlexGrid3.set_ColWidth(0, 1350) : .MSHFlexGrid3.set_ColWidth(1, 2850) : .MSHFlexGrid3.set_ColWidth(2, 1330)
            ' Grid 1 holds extra adjustments: column 0 is the account name, column 1 the
            ' percentage and column 2 the amount, with RowData holding the account's party code.
            .MSHFlexGrid1.Rows = 0 : .MSHFlexGrid1.Cols = 3 : .MSHFlexGrid1.set_ColWidth(0, 3630) : .MSHFlexGrid1.set_ColWidth(1, 800) : .MSHFlexGrid1.set_ColWidth(2, 1000)
            ' Column 1 of grid 4 is given a width of 1 so it is practically hidden; it still holds
            ' the company party codes that K_EditAdd_310308 joins and saves.
            .MSHFlexGrid4.Rows = 0 : .MSHFlexGrid4.Cols = 2 : .MSHFlexGrid4.set_ColWidth(0, 5300) : .MSHFlexGrid4.set_ColWidth(1, 1)

            ' The mask is removed before the text is emptied and then put back, which leaves a
            ' blank date field with its ##/##/#### mask still in place for entry.
            .Text25.Mask = "" : .Text25.Text = "" : .Text25.Mask = "##/##/####"
            .Text26.Mask = "" : .Text26.Text = "" : .Text26.Mask = "##/##/####"
            ' Text29 is the party code that saves and deletes use as their key, while Text30 and
            ' Text31 hold the sale type and bill series codes. Starting them at 0 means an
            ' untouched form saves with code 0.
            .Text29.Text = 0 : .Text30.Text = 0 : .Text31.Text = 0
            .Text32.Text = 0 : .Text33.Text = 0 : .Text34.Text = 0 : .Text35.Text = 0 : .Text36.Text = 0
            ' Each block follows the same rule: it reads the first parameter row for a key under
            ' PARTYDETAIL, and only when FieldValue1 is numerically 1 does the label take
            ' FiledValue2. Otherwise the label keeps its current caption. When several rows match,
            ' only esi(0) is used.
            esi = GetParameter2DataTable("FieldName1='PARTYRANGE' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label11.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label11.Text = .Label11.Text
                End If
            End If
            ' The DIVISION setting drives the caption of Label13.
            esi = GetParameter2DataTable("FieldName1='DIVISION' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label13.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label13.Text = .Label13.Text
                End If
            End If
            ' The TINNO setting drives the caption of Label18.
            esi = GetParameter2DataTable("FieldName1='TINNO' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label18.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label18.Text = .Label18.Text
                End If
            End If
            ' The SALETYPE setting drives the caption of Label1.
            esi = GetParameter2DataTable("FieldName1='SALETYPE' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label1.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label1.Text = .Label1.Text
                End If
            End If
            ' The ECC setting drives the caption of Label12.
            esi = GetParameter2DataTable("FieldName1='ECC' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label12.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label12.Text = .Label12.Text
                End If
            End If
            ' The COMMISSIONERATE setting drives the caption of Label14.
            esi = GetParameter2DataTable("FieldName1='COMMISSIONERATE' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label14.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label14.Text = .Label14.Text
                End If
            End If
            ' The DESTINATION setting drives the caption of Label22.
            esi = GetParameter2DataTable("FieldName1='DESTINATION' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label22.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label22.Text = .Label22.Text
                End If
            End If
            ' The CASHDIS setting drives the caption of Label19.
            esi = GetParameter2DataTable("FieldName1='CASHDIS' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label19.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label19.Text = .Label19.Text
                End If
            End If
            ' The DOB setting drives the caption of Label27.
            esi = GetParameter2DataTable("FieldName1='DOB' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label27.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label27.Text = .Label27.Text
                End If
            End If
            ' The IMPDATE setting drives the caption of Label28.
            esi = GetParameter2DataTable("FieldName1='IMPDATE' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label28.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label28.Text = .Label28.Text
                End If
            End If
            ' The BILLSERIES setting drives the caption of Label21.
            esi = GetParameter2DataTable("FieldName1='BILLSERIES' And FiledUsedName='PARTYDETAIL'", False, 0, False)
            If esi.Length > 0 Then
                If CDbl(esi(0).Item("FieldValue1").ToString) = 1 Then
                    .Label21.Text = esi(0).Item("FiledValue2").ToString
                Else
                    .Label21.Text = .Label21.Text
                End If
            End If
        End With
        I = Nothing : a = Nothing : b = Nothing : c = Nothing : acc = Nothing : CCity = Nothing : CPIN = Nothing : ECC = Nothing : TIN = Nothing

    End Function
    ''' <summary>
    ''' Saves the form for the party code in Text29. The main Partydetail row is updated if it
    ''' exists, or added if not. Then the rate, operator credit limit, tax, extra adjustment and
    ''' company tables are each rebuilt from their grids. This routine has no error handler, so any
    ''' database or conversion error goes back to the caller, and steps already executed stay done.
    ''' </summary>
    Public Function K_EditAdd_310308(ByRef Mform As kfrm310308)
        Dim a As String = String.Empty 'Sql Variable
        Dim b As String = String.Empty 'Sql Variable
        Dim c As String = String.Empty 'Sql Variable
        Dim d As String = String.Empty 'Sql Variable
        Dim e, k, M As Integer
        Dim F As String = String.Empty 'Sql Variable
        Dim G As String = String.Empty 'Sql Variable
        Dim H As String = String.Empty 'Sql Variable
        Dim I As String = String.Empty 'Sql Variable
        Dim L As String = String.Empty 'Sql Variable
        Dim N As String = String.Empty 'Sql Variable
        Dim O As String = String.Empty 'Sql Variable
        Dim P As String = String.Empty 'Sql Variable
        Dim Q As String = String.Empty 'Sql Variable
        Dim R As String = String.Empty
        Dim rsRdoParty As New ADODB.Recordset
        Dim rsGroup As New ADODB.Recordset
        Dim rsParty As New ADODB.Recordset
        Dim rsTax As New ADODB.Recordset



        ' Val turns a blank or non-numeric code into 0, so the query then looks for pcode 0.
        b = "select* from Partydetail where pcode=" & Val(Mform.Text29.Text) & ""
        ' A dynamic, optimistic-lock cursor is used so the fetched row can be edited in place, or
        ' a new row added, through the same recordset.
        rsRdoParty.Open(b, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        M = 0

        M = rsRdoParty.RecordCount
        Dim A_PcompanyNo As String = String.Empty
        Dim A_PcompanyNoArr As String = String.Empty
        With Mform
            ' k is the integer party code used as the key for every table written below.
            k = Val(.Text29.Text)
            ' EOF is tested first, and AndAlso keeps Fields from being read on an empty result.
            ' When a row for the code exists it is edited in place; otherwise the Else branch adds
            ' one.
            If Not rsRdoParty.EOF AndAlso rsRdoParty.Fields("pcode").Value = Val(.Text29.Text) Then
                rsRdoParty.Fields("pcode").Value = k
                ' Sale type and bill series are stored as codes taken from Text30 and Text31.
                ' K_Read_310308 fills those boxes from the saletype and billseries lookups.
                rsRdoParty.Fields("saletype").Value = .Text30.Text
                rsRdoParty.Fields("billseries").Value = .Text31.Text
                rsRdoParty.Fields("bankadd1").Value = .Text2.Text
                rsRdoParty.Fields("bankadd2").Value = .Text4.Text
                rsRdoParty.Fields("bankcity").Value = .Text6.Text
                rsRdoParty.Fields("bankpincode").Value = .Text8.Text
                rsRdoParty.Fields("cadd1").Value = .Text3.Text
                rsRdoParty.Fields("cadd2").Value = .Text5.Text
                rsRdoParty.Fields("ccity").Value = .Text7.Text
                rsRdoParty.Fields("cpincode").Value = .Text9.Text
                rsRdoParty.Fields("partyrange").Value = .Text10.Text
                rsRdoParty.Fields("ecc").Value = .Text11.Text
                rsRdoParty.Fields("tinno1").Value = .Text18.Text
                rsRdoParty.Fields("division").Value = .Text12.Text
                rsRdoParty.Fields("Commissionerate").Value = .Text13.Text
                ' Val makes a blank cash discount 0 rather than failing.
                rsRdoParty.Fields("cashdiscount").Value = Val(.Text14.Text)
                rsRdoParty.Fields("destination").Value = .Text1.Text
                ' A blank masked date is stored as NULL. Otherwise CDate parses the text using the
                ' current culture and Format writes it back as dd/MM/yyyy. For example, with a
                ' day-first culture, 05/03/2021 is read as 5 March and stored as 05/03/2021, and
                ' an invalid date raises an error out of the routine.
                If IsMaskDateBlank(.Text25) Then
                    rsRdoParty.Fields("dob").Value = DBNull.Value
                Else
                    rsRdoParty.Fields("dob").Value = Format(CDate(.Text25.Text), "dd/MM/yyyy")
                End If
                If IsMaskDateBlank(.Text26) Then
                    rsRdoParty.Fields("impdate").Value = DBNull.Value
                Else
                    rsRdoParty.Fields("impdate").Value = Format(CDate(.Text26.Text), "dd/MM/yyyy")
                End If
                ' CheckState is stored as its enum value: 0 for unchecked, 1 for checked and 2 for
                ' indeterminate. K_Read_310308 casts it back to a CheckState.
                rsRdoParty.Fields("p_mark").Value = .Check1.CheckState
                rsRdoParty.Fields("p_invno").Value = .Check2.CheckState
                rsRdoParty.Fields("p_cases").Value = .Check3.CheckState
                ' adAffectCurrent writes only the row the cursor is on, which is the edited
                ' Partydetail row.
                rsRdoParty.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                rsRdoParty.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

            Else

                ' This branch is reached when no Partydetail row exists for the code, and it fills
                ' the new row with the same field mapping as the update branch.
                rsRdoParty.AddNew()
                rsRdoParty.Fields("pcode").Value = k
                rsRdoParty.Fields("saletype").Value = .Text30.Text
                rsRdoParty.Fields("billseries").Value = .Text31.Text
                rsRdoParty.Fields("bankadd1").Value = .Text2.Text
                rsRdoParty.Fields("bankadd2").Value = .Text4.Text
                rsRdoParty.Fields("bankcity").Value = .Text6.Text
                rsRdoParty.Fields("bankpincode").Value = .Text8.Text
                rsRdoParty.Fields("cadd1").Value = .Text3.Text
                rsRdoParty.Fields("cadd2").Value = .Text5.Text
                rsRdoParty.Fields("ccity").Value = .Text7.Text
                rsRdoParty.Fields("cpincode").Value = .Text9.Text
                rsRdoParty.Fields("partyrange").Value = .Text10.Text
                rsRdoParty.Fields("ecc").Value = .Text11.Text
                rsRdoParty.Fields("tinno1").Value = .Text18.Text
                rsRdoParty.Fields("division").Value = .Text12.Text
                rsRdoParty.Fields("Commissionerate").Value = .Text13.Text
                rsRdoParty.Fields("cashdiscount").Value = Val(.Text14.Text)
                rsRdoParty.Fields("destination").Value = .Text1.Text
                If IsMaskDateBlank(.Text25) Then
                    rsRdoParty.Fields("dob").Value = DBNull.Value
                Else
                    rsRdoParty.Fields("dob").Value = Format(CDate(.Text25.Text), "dd/MM/yyyy")
                End If
                If IsMaskDateBlank(.Text26) Then
                    rsRdoParty.Fields("impdate").Value = DBNull.Value
                Else
                    rsRdoParty.Fields("impdate").Value = Format(CDate(.Text26.Text), "dd/MM/yyyy")
                End If
                rsRdoParty.Fields("p_mark").Value = .Check1.CheckState
                rsRdoParty.Fields("p_invno").Value = .Check2.CheckState
                rsRdoParty.Fields("p_cases").Value = .Check3.CheckState
                rsRdoParty.Update()
                rsRdoParty.Update()
                ' The user log call is made only on this insert path, with the form caption and
                ' party code, so edits to an existing row are not logged here.
                PmsUtl.WriteUserlog(Mform.Text, k, "", "", "", "", "", "", Nothing, 1, 0)
            End If

            ' Rates are rebuilt from scratch, first deleting every stored rate for the party. An
            ' empty grid 2 therefore leaves the party with no rates at all.
            c = "delete from partydetailrate where pcode=" & k
            pms.G_Con.Execute(c)
            d = "select * from Partydetailrate where pcode=" & k
            ' After the delete this select returns no rows; it is opened only to get an updatable
            ' recordset to add into.
            rsGroup.Open(d, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            For e = 0 To .MSHFlexGrid2.Rows - 1
                rsGroup.AddNew()
                rsGroup.Fields("pcode").Value = Val(k)
                ' The product number comes from RowData and the rate from column 1. Val turns a
                ' blank cell into 0.
                rsGroup.Fields("product").Value = Val(.MSHFlexGrid2.get_RowData(e))
                rsGroup.Fields("rate").Value = Val(.MSHFlexGrid2.get_TextMatrix(e, 1))
                rsGroup.Update()
            Next
            ' The recordset is closed so the same object can be reopened on the next table,
            ' because ADO will not open a recordset that is already open.
            If Not rsGroup Is Nothing Then rsGroup.Close()

            '-------------------------------------------------------------------------------------Operator  Wise Credit Limit 
            a = "delete from OperatorWiseCreditLimit where pcode=" & k
            pms.G_Con.Execute(a)
            b = "select * from OperatorWiseCreditLimit where pcode=" & k
            rsGroup.Open(b, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            For e = 0 To .MSHFlexGrid5.Rows - 1
                rsGroup.AddNew()
                rsGroup.Fields("pcode").Value = Val(k)
                rsGroup.Fields("OperatorNo").Value = Val(.MSHFlexGrid5.get_RowData(e))
                rsGroup.Fields("CreditLimit").Value = Val(.MSHFlexGrid5.get_TextMatrix(e, 1))
                rsGroup.Update()
                rsGroup.Update()
            Next
            If Not rsGroup Is Nothing Then rsGroup.Close()
            '----------------------------------------------------------------------------------------------

            G = "delete from partydetailtax where pcode=" & k
            pms.G_Con.Execute(G)
            F = "select * from Partydetailtax where pcode=" & k
            rsTax.Open(F, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            For e = 0 To .MSHFlexGrid3.Rows - 1
                rsTax.AddNew()
                rsTax.Fields("pcode").Value = Val(k)
                rsTax.Fields("product").Value = Val(.MSHFlexGrid3.get_RowData(e))
                ' Tax and group name are stored as the cell text, with no numeric conversion.
                rsTax.Fields("tax").Value = .MSHFlexGrid3.get_TextMatrix(e, 2)
                rsTax.Fields("groupname").Value = .MSHFlexGrid3.get_TextMatrix(e, 0)
                rsTax.Update()
                rsTax.Update()
            Next
            If Not rsTax Is Nothing Then rsTax.Close()
            '----------------------------------------------------------------------------------------------
            N = "delete from partydetailExtraAdj where pcode=" & k
            pms.G_Con.Execute(N)
            L = "select * from PartydetailExtraAdj where pcode=" & k
            rsParty.Open(L, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            For e = 0 To .MSHFlexGrid1.Rows - 1
                rsParty.AddNew()
                rsParty.Fields("pcode").Value = Val(k)
                rsParty.Fields("Account").Value = .MSHFlexGrid1.get_RowData(e).ToString.Trim
                rsParty.Fields("Perc").Value = .MSHFlexGrid1.get_TextMatrix(e, 1)
                rsParty.Fields("Amount").Value = .MSHFlexGrid1.get_TextMatrix(e, 2)
                rsParty.Update()
                rsParty.Update()
            Next
            If Not rsParty Is Nothing Then rsParty.Close()
            '-------------------------------------------
            O = "delete from PartyDetailCompanyforProd where pcode=" & k
            pms.G_Con.Execute(O)
            P = "select * from PartyDetailCompanyforProd where pcode=" & k
            rsParty.Open(P, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' Column 1 holds the codes. For example, rows holding 12, 40 and 7 produce "12,40,7",
            ' and the first code is written without a leading comma.
            For e = 0 To .MSHFlexGrid4.Rows - 1
                A_PcompanyNo = .MSHFlexGrid4.get_TextMatrix(e, 1).Trim
                If A_PcompanyNoArr = "" Then
                    A_PcompanyNoArr = A_PcompanyNo
                Else
                    A_PcompanyNoArr = A_PcompanyNoArr & "," & A_PcompanyNo
                End If
            Next
            ' This row is added even when grid 4 is empty, in which case PcompanyNo is stored as
            ' an empty string.
            rsParty.AddNew()
            rsParty.Fields("pcode").Value = Val(k)
            rsParty.Fields("PcompanyNo").Value = A_PcompanyNoArr
            rsParty.Update()
            rsParty.Update()
            If Not rsParty Is Nothing Then rsParty.Close()
            '--------------------------------------------------------------------------------------
        End With
        e = Nothing : k = Nothing : M = Nothing : F = Nothing : G = Nothing : H = Nothing : I = Nothing : L = Nothing : N = Nothing : O = Nothing : P = Nothing : Q = Nothing : R = Nothing

        rsRdoParty = Nothing : rsGroup = Nothing : rsParty = Nothing : rsTax = Nothing

    End Function
    ''' <summary>
    ''' Puts the product's sale rate into Text16 with two decimals. For example, 12.5 becomes 12.50,
    ''' and a NULL rate becomes 0.00 because its empty text passes through Val. If no product
    ''' matches, Text16 keeps its text.
    ''' </summary>
    Public Function K_Product_Read_RATE(ByRef Mform As kfrm310308, ByRef kpno As Object)
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        ' kpno goes through Val, so a blank or non-numeric value looks up product 0.
        a = "select * from product where pno1=" & Val(kpno)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        With Mform
            If rs.RecordCount > 0 Then
                .Text16.Text = Format(Val(rs.Fields("salerate").Value.ToString), "#######0.00")
            End If
        End With
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Shows the product's saletax value in Text27, or clears the box when the product number
    ''' matches nothing. Because of On Error Resume Next, a value that cannot be assigned is skipped
    ''' and Text27 keeps its previous text.
    ''' </summary>
    Public Function K_Product_Read_TAX(ByRef Mform As kfrm310308, ByRef kpno As Object)
        On Error Resume Next
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        a = "select * from product where pno1=" & Val(kpno)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        With Mform
            If rs.RecordCount > 0 Then
                .Text27.Text = rs.Fields("saletax").Value
            Else
                .Text27.Text = ""
            End If
        End With
        a = Nothing : rs = Nothing
    End Function
    ''INTERFACE CODE---------------------------------
    ''KMDL 310308
    Public Function K_Read_310308(ByRef Mform As kfrm310308, ByRef kno As Object)
        ' Errors in any single lookup or assignment are skipped, so a bad child row leaves its
        ' cell or field as it was while loading goes on.
        On Error Resume Next
        Dim a As String = String.Empty
        Dim b As String = String.Empty
        Dim C As String = String.Empty
        Dim d As String = String.Empty
        Dim e As String = String.Empty
        Dim F As String = String.Empty
        Dim G As String = String.Empty
        Dim H As String = String.Empty
        Dim I As String = String.Empty
        Dim J As String = String.Empty
        Dim K As String = String.Empty
        Dim L As String = String.Empty
        Dim rsRead, rsRdoRead, rsRdoProduct As New ADODB.Recordset
        Dim M_101 As Integer
        Dim A1 As Integer, A2 As Integer
        Dim A3() As String
        Dim A4 As Integer, A5 As Integer
        Dim A7 As String = String.Empty
        Dim A8 As String = String.Empty
        Dim A9 As String = String.Empty
        Dim A10 As String = String.Empty
        a = "select * from Partydetail where pcode = " & Val(kno)
        rsRead.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        M_101 = 0
        M_101 = rsRead.RecordCount
        With Mform
            ' Every grid is emptied first, so rows from the previously shown party never remain
            ' when the new party has fewer child rows.
            .MSHFlexGrid2.Rows = 0
            .MSHFlexGrid3.Rows = 0
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid4.Rows = 0
            .MSHFlexGrid5.Rows = 0
            If M_101 > 0 Then
                ' Each detail column follows the same pattern: a NULL value shows as an empty box,
                ' and any other value is shown as stored.
                If IsDBNull(rsRead.Fields("bankadd1").Value) = False Then
                    .Text2.Text = rsRead.Fields("bankadd1").Value

                Else
                    .Text2.Text = ""
                End If
                If IsDBNull(rsRead.Fields("bankadd2").Value) = False Then
                    .Text4.Text = rsRead.Fields("bankadd2").Value
                Else
                    .Text4.Text = ""
                End If
                If IsDBNull(rsRead.Fields("bankcity").Value) = False Then
                    .Text6.Text = rsRead.Fields("bankcity").Value
                Else
                    .Text6.Text = ""
                End If
                If IsDBNull(rsRead.Fields("bankpincode").Value) = False Then
                    .Text8.Text = rsRead.Fields("bankpincode").Value
                Else
                    .Text8.Text = ""
                End If
                If IsDBNull(rsRead.Fields("cadd1").Value) = False Then

                    .Text3.Text = rsRead.Fields("cadd1").Value
                Else
                    .Text3.Text = ""
                End If
                If IsDBNull(rsRead.Fields("cadd2").Value) = False Then
                    .Text5.Text = rsRead.Fields("cadd2").Value
                Else
                    .Text5.Text = ""
                End If
                If IsDBNull(rsRead.Fields("ccity").Value) = False Then
                    .Text7.Text = rsRead.Fields("ccity").Value
                Else
                    .Text7.Text = ""
                End If
                If IsDBNull(rsRead.Fields("cpincode").Value) = False Then
                    .Text9.Text = rsRead.Fields("cpincode").Value
                Else
                    .Text9.Text = ""
                End If

                If IsDBNull(rsRead.Fields("partyrange").Value) = False Then
                    .Text10.Text = rsRead.Fields("partyrange").Value
                Else
                    .Text10.Text = ""
                End If
                If IsDBNull(rsRead.Fields("ecc").Value) = False Then
                    .Text11.Text = rsRead.Fields("ecc").Value
                Else
                    .Text11.Text = ""
                End If
                If IsDBNull(rsRead.Fields("tinno1").Value) = False Then
                    .Text18.Text = rsRead.Fields("tinno1").Value
                Else
                    .Text18.Text = ""
                End If
                If IsDBNull(rsRead.Fields("division").Value) = False Then
                    .Text12.Text = rsRead.Fields("division").Value
                Else
                    .Text12.Text = ""
                End If
                If IsDBNull(rsRead.Fields("Commissionerate").Value) = False Then
                    .Text13.Text = rsRead.Fields("Commissionerate").Value
                Else
                    .Text13.Text = ""
                End If
                If IsDBNull(rsRead.Fields("cashdiscount").Value) = False Then
                    .Text14.Text = rsRead.Fields("cashdiscount").Value
                Else
                    .Text14.Text = ""
                End If
                If IsDBNull(rsRead.Fields("destination").Value) = False Then
                    .Text1.Text = rsRead.Fields("destination").Value
                Else
                    .Text1.Text = ""
                End If
                ' Dates are written into the masked boxes as dd/MM/yyyy, matching the format
                ' K_EditAdd_310308 parses back with CDate.
                If IsDBNull(rsRead.Fields("dob").Value) = False Then
                    .Text25.Text = Format(rsRead.Fields("dob").Value, "dd/MM/yyyy")
                Else
                    .Text25.Text = ""
                End If
                If IsDBNull(rsRead.Fields("impdate").Value) = False Then
                    .Text26.Text = Format(rsRead.Fields("impdate").Value, "dd/MM/yyyy")
                Else
                    .Text26.Text = ""
                End If

                ' A NULL flag shows as unchecked. Otherwise the stored integer becomes the
                ' CheckState directly, so 1 ticks the box.
                If IsDBNull(rsRead.Fields("p_mark").Value) = True Then
                    .Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    .Check1.CheckState = rsRead.Fields("p_mark").Value

                End If
                If IsDBNull(rsRead.Fields("p_invno").Value) = True Then
                    .Check2.CheckState = System.Windows.Forms.CheckState.Unchecked

                Else
                    .Check2.CheckState = rsRead.Fields("p_invno").Value

                End If
                If IsDBNull(rsRead.Fields("p_cases").Value) = True Then
                    .Check3.CheckState = System.Windows.Forms.CheckState.Unchecked

                Else
                    .Check3.CheckState = rsRead.Fields("p_cases").Value

                End If
                ''-------------------------------------------------
                If IsDBNull(rsRead.Fields("saletype").Value) = False Then
                    A5 = rsRead.Fields("saletype").Value
                Else
                    A5 = 0
                End If
                b = "select * from saletype where sno=" & A5
                rsRdoProduct.Open(b, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoProduct.RecordCount > 0 Then

                    If IsDBNull(rsRdoProduct.Fields("saletype").Value) = False Then
                        .Text20.Text = rsRdoProduct.Fields("saletype").Value
                    Else
                        .Text20.Text = ""
                    End If
                    .Text30.Text = rsRdoProduct.Fields("sno").Value
                Else
                    .Text20.Text = ""
                    .Text30.Text = ""
                End If
                If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()
                ''-------------------------------------------------
                If IsDBNull(rsRead.Fields("billseries").Value) = False Then
                    A5 = rsRead.Fields("billseries").Value
                Else
                    A5 = 0
                End If
                C = "select * from billseries where serialno=" & A5
                rsRdoProduct.Open(C, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoProduct.RecordCount > 0 Then

                    If IsDBNull(rsRdoProduct.Fields("seriesname").Value) = False Then
                        .Text21.Text = rsRdoProduct.Fields("seriesname").Value
                    Else
                        .Text21.Text = ""
                    End If
                    .Text31.Text = rsRdoProduct.Fields("serialno").Value
                Else
                    .Text21.Text = ""
                End If
                If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()

                ' Rates for the party fill grid 2. MoveLast and MoveFirst come before reading
                ' RecordCount, so the grid is sized to the full row count before the loop.
                d = "select * from partydetailrate where pcode=" & Val(kno)
                rsRdoRead.Open(d, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoRead.RecordCount > 0 Then
                    rsRdoRead.MoveLast()
                    .MSHFlexGrid2.Rows = rsRdoRead.RecordCount
                    rsRdoRead.MoveFirst()
                    ' A2 starts at -1 and is raised at the top of each pass, so it is the grid row
                    ' for the current record: 0, 1, 2 and so on.
                    A2 = -1

                    Do While rsRdoRead.EOF = False
                        A2 = A2 + 1
                        ' Each product number is looked up to get its name for column 0 and its
                        ' number for RowData. The rate is written to column 1 even when no product
                        ' matches.
                        A5 = rsRdoRead.Fields("product").Value
                        e = "select * from product where pno1=" & A5
                        rsRdoProduct.Open(e, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If rsRdoProduct.RecordCount > 0 Then
                            .MSHFlexGrid2.set_ColAlignment(0, 1)
                            If IsDBNull(rsRdoProduct.Fields("pname").Value) = False Then
                                .MSHFlexGrid2.set_TextMatrix(A2, 0, rsRdoProduct.Fields("pname").Value)
                            Else
                                .MSHFlexGrid2.set_TextMatrix(A2, 0, "")
                            End If
                            If IsDBNull(rsRdoProduct.Fields("pno1").Value) = False Then
                                .MSHFlexGrid2.set_RowData(A2, rsRdoProduct.Fields("pno1").Value)
                            Else
                                .MSHFlexGrid2.set_RowData(A2, 0)
                            End If
                        End If
                        .MSHFlexGrid2.set_TextMatrix(A2, 1, Format(rsRdoRead.Fields("rate").Value, "#######0.00"))
                        rsRdoRead.MoveNext()
                        ' The product recordset is closed at the end of every pass so it can be
                        ' reopened for the next record.
                        If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()
                    Loop
                End If
                If Not rsRdoRead Is Nothing Then rsRdoRead.Close()
                ''-------------------------------------------
                F = "select * from OperatorWiseCreditLimit where pcode=" & Val(kno)
                rsRdoRead.Open(F, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoRead.RecordCount > 0 Then
                    rsRdoRead.MoveLast()
                    .MSHFlexGrid5.Rows = rsRdoRead.RecordCount
                    rsRdoRead.MoveFirst()
                    A2 = -1
                    Do While rsRdoRead.EOF = False
                        .MSHFlexGrid5.set_ColWidth(0, 0, 3900)
                        .MSHFlexGrid5.set_ColWidth(0, 1, 2000)

                        A2 = A2 + 1
                        A5 = rsRdoRead.Fields("OperatorNo").Value
                        G = "select * from operator where sno=" & A5
                        rsRdoProduct.Open(G, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If rsRdoProduct.RecordCount > 0 Then
                            .MSHFlexGrid5.set_ColAlignment(0, 1)
                            .MSHFlexGrid5.set_ColAlignment(1, 7)
                            If IsDBNull(rsRdoProduct.Fields("username").Value) = False Then
                                .MSHFlexGrid5.set_TextMatrix(A2, 0, rsRdoProduct.Fields("username").Value)
                            Else
                                .MSHFlexGrid5.set_TextMatrix(A2, 0, "")
                            End If
                            .MSHFlexGrid5.set_RowData(A2, rsRdoProduct.Fields("sno").Value)


                        End If
                        .MSHFlexGrid5.set_TextMatrix(A2, 1, Format(rsRdoRead.Fields("CreditLimit").Value, "#######0.00"))
                        rsRdoRead.MoveNext()
                        If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()
                    Loop
                End If
                If Not rsRdoRead Is Nothing Then rsRdoRead.Close()
                ' Grid 3 is rebuilt from partydetailtax. When the product is not found, such as
                ' the product-0 group or default rows, column 1 is left blank and RowData is set
                ' to 0, so saving again writes product 0 and keeps those rows as group-level
                ' plans.
                H = "select * from partydetailtax where pcode=" & Val(kno)
                rsRdoRead.Open(H, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoRead.RecordCount > 0 Then
                    rsRdoRead.MoveLast()
                    .MSHFlexGrid3.Rows = rsRdoRead.RecordCount
                    rsRdoRead.MoveFirst()
                    A2 = -1
                    Do While rsRdoRead.EOF = False
                        A2 = A2 + 1
                        A5 = rsRdoRead.Fields("product").Value
                        I = "select* from product where pno1=" & A5
                        rsRdoProduct.Open(I, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If rsRdoProduct.RecordCount > 0 Then
                            .MSHFlexGrid3.set_ColAlignment(1, 1)
                            If IsDBNull(rsRdoProduct.Fields("pname").Value) = False Then
                                .MSHFlexGrid3.set_TextMatrix(A2, 1, rsRdoProduct.Fields("pname").Value)
                            Else
                                .MSHFlexGrid3.set_TextMatrix(A2, 1, "")
                            End If
                            .MSHFlexGrid3.set_RowData(A2, rsRdoProduct.Fields("pno1").Value)
                        Else
                            .MSHFlexGrid3.set_TextMatrix(A2, 1, "")
                            .MSHFlexGrid3.set_RowData(A2, 0)
                        End If
                        If IsDBNull(rsRdoRead.Fields("tax").Value) = False Then
                            .MSHFlexGrid3.set_TextMatrix(A2, 2, rsRdoRead.Fields("tax").Value)
                        Else
                            .MSHFlexGrid3.set_TextMatrix(A2, 2, "")
                        End If

                        If IsDBNull(rsRdoRead.Fields("groupname").Value) = False Then
                            .MSHFlexGrid3.set_TextMatrix(A2, 0, rsRdoRead.Fields("groupname").Value)
                        Else
                            .MSHFlexGrid3.set_TextMatrix(A2, 0, "")
                        End If
                        rsRdoRead.MoveNext()
                        If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()
                    Loop
                End If
                If Not rsRdoRead Is Nothing Then rsRdoRead.Close()

                ' Grid 1 is rebuilt from partydetailExtraAdj. Each Account code is looked up in
                ' the party table for its name, and RowData keeps the party code that
                ' K_EditAdd_310308 saves back.
                J = "select * from partydetailExtraAdj where pcode=" & Val(kno)
                rsRdoRead.Open(J, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoRead.RecordCount > 0 Then
                    rsRdoRead.MoveLast()
                    .MSHFlexGrid1.Rows = rsRdoRead.RecordCount
                    rsRdoRead.MoveFirst()
                    A2 = -1
                    Do While rsRdoRead.EOF = False
                        A2 = A2 + 1
                        A5 = rsRdoRead.Fields("Account").Value
                        K = "select * from party where pcode=" & A5
                        rsRdoProduct.Open(K, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If rsRdoProduct.RecordCount > 0 Then
                            If IsDBNull(rsRdoProduct.Fields("pname").Value) = False Then
                                .MSHFlexGrid1.set_TextMatrix(A2, 0, rsRdoProduct.Fields("pname").Value)
                            Else
                                .MSHFlexGrid1.set_TextMatrix(A2, 0, "")
                            End If
                            .MSHFlexGrid1.set_RowData(A2, rsRdoProduct.Fields("pcode").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(A2, 0, "")
                            .MSHFlexGrid1.set_RowData(A2, 0)
                        End If
                        If IsDBNull(rsRdoRead.Fields("perc").Value) = False Then
                            ' The percentage shows between two and four decimals. For example, 2.5
                            ' shows as 2.50 and 2.125 shows as 2.125, while the amount always
                            ' shows two decimals.
                            .MSHFlexGrid1.set_TextMatrix(A2, 1, Format(rsRdoRead.Fields("perc").Value, "#######0.00##"))
                        Else
                            .MSHFlexGrid1.set_TextMatrix(A2, 1, "")
                        End If
                        .MSHFlexGrid1.set_TextMatrix(A2, 2, Format(rsRdoRead.Fields("amount").Value, "#######0.00"))
                        rsRdoRead.MoveNext()
                        If Not rsRdoProduct Is Nothing Then rsRdoProduct.Close()
                    Loop
                End If
                If Not rsRdoRead Is Nothing Then rsRdoRead.Close()

                ' The company list is stored as comma-joined codes, as K_EditAdd_310308 writes it.
                ' Each code adds one row to grid 4, so "12,40" gives two rows, and an empty or
                ' NULL list adds none.
                L = "select * from PartyDetailCompanyforProd where pcode=" & Val(kno)
                rsRdoRead.Open(L, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRdoRead.RecordCount > 0 Then
                    rsRdoRead.MoveLast()
                    rsRdoRead.MoveFirst()
                    A1 = -1
                    Do While rsRdoRead.EOF = False
                        A1 = A1 + 1
                        .MSHFlexGrid4.set_ColAlignment(0, 1)
                        A7 = IIf(IsDBNull(rsRdoRead.Fields("PcompanyNo").Value) = True, "", rsRdoRead.Fields("PcompanyNo").Value)
                        If A7 <> "" Then
                            A3 = Split(A7, ",")
                            For A4 = LBound(A3) To UBound(A3)
                                A8 = A3(A4)
                                ' SK_CodeStr is given the pname and pcode columns, this code and
                                ' the Party table, and its result goes into visible column 0. The
                                ' code itself goes into the narrow column 1 that is saved.
                                A9 = SK_CodeStr("pname", "pcode", A8, "Party", pms.G_Con)
                                ' Rows are appended one at a time because grid 4 is not sized in
                                ' advance. A1 is reset to the new last row after each append.
                                .MSHFlexGrid4.Rows = .MSHFlexGrid4.Rows + 1
                                A1 = .MSHFlexGrid4.Rows - 1
                                ' RowData of each company row is set to the pcode of the stored
                                ' detail row, not to the company's own code.
                                .MSHFlexGrid4.set_RowData(A1, rsRdoRead.Fields("pcode").Value)
                                .MSHFlexGrid4.set_TextMatrix(A1, 1, A8)
                                .MSHFlexGrid4.set_TextMatrix(A1, 0, A9)
                            Next A4
                            A10 = ""
                        End If
                        rsRdoRead.MoveNext()
                    Loop
                End If
                If Not rsRdoRead Is Nothing Then rsRdoRead.Close()
                '------------------------------------------------------
                If Not rsRead Is Nothing Then rsRead.Close()
                ' The caption switches to &Modify because a saved detail row exists for this code.
                .Command1.Text = "&Modify"
            Else
                ' No detail row exists, so entry fields, party labels, grids and check boxes are
                ' reset for a new entry. The CST, LST and DL labels return to their bare prefixes.
                .Text1.Text = ""
                .Text2.Text = ""
                .Text4.Text = ""
                .Text6.Text = ""
                .Text8.Text = ""
                .Text3.Text = ""
                .Text5.Text = ""
                .Text7.Text = ""
                .Text9.Text = ""
                .Text10.Text = ""
                .Text11.Text = ""
                .Text12.Text = ""
                .Text13.Text = ""
                .Text14.Text = ""
                .Text15.Text = ""
                .Text17.Text = ""
                .Text18.Text = ""
                .Text20.Text = ""
                .Text21.Text = ""
                ' The mask is cleared, the text emptied and the mask restored, which leaves the
                ' date boxes blank for input, as K_Clear_310308 also does.
                .Text25.Mask = "" : .Text25.Text = "" : .Text25.Mask = "##/##/####"
                .Text26.Mask = "" : .Text26.Text = "" : .Text26.Mask = "##/##/####"
                .lbladd1.Text = ""
                .lbladd2.Text = ""
                .lbldistrict.Text = ""
                .lblcity.Text = ""
                .lblcst.Text = "CSTNO -"
                .lblbst.Text = "LSTNO -"
                .lbldl.Text = "DL NO -"
                .MSHFlexGrid2.Rows = 0
                .MSHFlexGrid3.Rows = 0
                .MSHFlexGrid1.Rows = 0
                .MSHFlexGrid5.Rows = 0
                .Check1.Checked = False : .Check2.Checked = False : .Check3.Checked = False
                .Command1.Text = "&Accept"
            End If
        End With
        a = Nothing : b = Nothing : C = Nothing : d = Nothing : e = Nothing : F = Nothing : G = Nothing : H = Nothing : I = Nothing : J = Nothing : K = Nothing : L = Nothing : rsRead = Nothing : rsRdoRead = Nothing : rsRdoProduct = Nothing : M_101 = Nothing : A1 = Nothing : A2 = Nothing : A3 = Nothing : A4 = Nothing : A5 = Nothing : A7 = Nothing : A8 = Nothing : A9 = Nothing : A10 = Nothing
    End Function
    ''' <summary>
    ''' Deletes the detail row and its rate, tax, extra adjustment and operator credit limit rows
    ''' for the party code in Text29.
    ''' </summary>
    Public Function K_Delete_310308(ByRef Mform As kfrm310308)
        ' Each delete runs on its own, so a failing statement is skipped and the remaining deletes
        ' are still attempted.
        On Error Resume Next
        Dim a As String = String.Empty
        Dim b As String = String.Empty
        Dim C As String = String.Empty
        Dim d As String = String.Empty
        Dim e As String = String.Empty
        Dim f As String = String.Empty
        Dim rsRdoDelete As New ADODB.Recordset
        Dim f_mt As Integer
        Dim g_mt As Integer
        a = "select * from partydetail"
        ' The whole partydetail table is opened only to count its rows. The deletes run only when
        ' the table holds at least one row, whichever party that row belongs to.
        rsRdoDelete.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        g_mt = 0
        g_mt = rsRdoDelete.RecordCount
        With Mform
            ' Val turns a blank code into 0, so the deletes then target pcode 0.
            f_mt = Val(.Text29.Text)
            If g_mt > 0 Then
                b = "delete from partydetail where pcode=" & f_mt
                pms.G_Con.Execute(b)
                C = "delete from partydetailrate where pcode=" & f_mt
                pms.G_Con.Execute(C)
                d = "delete from partydetailtax where pcode=" & f_mt
                pms.G_Con.Execute(d)
                e = "delete from partydetailextraadj where pcode=" & f_mt
                pms.G_Con.Execute(e)
                '---------------------------------------------------------------------------- Operator wise Credit limit

                f = "delete from OperatorWiseCreditLimit where pcode=" & f_mt
                pms.G_Con.Execute(f)
            End If
        End With
        a = Nothing : b = Nothing : C = Nothing : d = Nothing : e = Nothing : f = Nothing : rsRdoDelete = Nothing : f_mt = Nothing : g_mt = Nothing
    End Function
    ''' <summary>
    ''' Returns True when target2 matches column 0 of any row of the given grid, comparing trimmed
    ''' text without regard to case. For example, "  tablets " matches "TABLETS". An empty grid
    ''' returns False.
    ''' </summary>
    Public Function K_Duplicate_Group(ByRef target As AxMSHFlexGrid, ByRef target2 As Object) As Boolean
        On Error Resume Next
        Dim a As Integer
        K_Duplicate_Group = False
        With target
            For a = 0 To .Rows - 1
                If Trim(target2).ToUpper = Trim(.get_TextMatrix(a, 0)).ToUpper Then
                    K_Duplicate_Group = True
                    Exit Function
                End If
            Next
        End With
        a = Nothing
    End Function
    ''' <summary>
    ''' Runs the same trimmed, case-insensitive test against column 0 of the given grid, and returns
    ''' on the first match.
    ''' </summary>
    Public Function K_Duplicate_Product_MSHFlex2(ByRef target As AxMSHFlexGrid, ByRef target2 As Object) As Boolean
        On Error Resume Next
        Dim a As Integer
        K_Duplicate_Product_MSHFlex2 = False
        With target
            For a = 0 To .Rows - 1
                If UCase(Trim(target2)) = UCase(Trim(.get_TextMatrix(a, 0))) Then
                    K_Duplicate_Product_MSHFlex2 = True
                    Exit Function
                End If
            Next
        End With
        a = Nothing
    End Function
    ''' <summary>
    ''' Runs the same trimmed, case-insensitive test but against column 1, which in grid 3 holds the
    ''' product name rather than the group name.
    ''' </summary>
    Public Function K_Duplicate_Product(ByRef target As AxMSHFlexGrid, ByRef target2 As Object) As Boolean
        On Error Resume Next
        Dim a As Integer
        K_Duplicate_Product = False
        With target
            For a = 0 To .Rows - 1
                If UCase(Trim(target2)) = UCase(Trim(.get_TextMatrix(a, 1))) Then
                    K_Duplicate_Product = True
                    Exit Function
                End If
            Next
        End With
        a = Nothing
    End Function
    ''' <summary>
    ''' Reports whether the operator name typed in TxtOperatorName is already in column 0 of grid 5.
    ''' The comparison trims both sides but is case-sensitive, so "admin" and "ADMIN" count as
    ''' different operators.
    ''' </summary>
    Public Function rKDuplicateOperator(ByRef Mform As kfrm310308) As Boolean
        On Error Resume Next
        Dim a As Integer
        With Mform


            rKDuplicateOperator = False
            For a = 0 To .MSHFlexGrid5.Rows - 1
                If .MSHFlexGrid5.get_TextMatrix(a, 0).Trim = .TxtOperatorName.Text.Trim Then
                    rKDuplicateOperator = True
                    Exit For
                End If
            Next

        End With
        a = Nothing
    End Function
    ''' <summary>
    ''' Finds the tax plan for a party and product through three lookups, most specific first. It
    ''' tries an exact party-and-product row, then a product-0 or NULL row for the product's group,
    ''' then a product-0 or NULL row with a blank group. If none of these matches it returns an
    ''' empty string, and a found row with a NULL tax also returns an empty string.
    ''' </summary>
    Public Function K_Return_TaxPlan(ByRef K_Pcode, ByRef K_Pno1) As String
        On Error Resume Next
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        a = "select * from partydetailtax where pcode=" & Val(K_Pcode) & " and product=" & Val(K_Pno1)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            If IsDBNull(rs.Fields("tax").Value) = False Then
                K_Return_TaxPlan = rs.Fields("tax").Value
            Else
                K_Return_TaxPlan = ""
            End If
        Else
            ' A fresh recordset is created because the previous one is still open, and ADO will
            ' not reopen an open recordset.
            rs = New ADODB.Recordset
            ' The subquery takes the group name of the product itself. Str puts a leading space
            ' before a positive number, for example Str(15) gives " 15", and LTrim removes it.
            a = "select * from partydetailtax where pcode=" & Val(K_Pcode) & " and (product=0 or product is NULL) And groupname in (select Groupname from product where pno1 = " & LTrim(Str(Val(K_Pno1))) & " )"
            rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If rs.RecordCount > 0 Then
                If IsDBNull(rs.Fields("tax").Value) = False Then
                    K_Return_TaxPlan = rs.Fields("tax").Value
                Else
                    K_Return_TaxPlan = ""
                End If
            Else
                ' This last lookup matches a party-wide default: a row with no product whose
                ' trimmed group name has length zero.
                a = "select * from partydetailtax where pcode=" & Val(K_Pcode) & " and (product=0 or product is NULL) And (GroupName = Null or Len(ltrim(rtrim(groupname)))=0)"
                rs = New ADODB.Recordset
                rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    If IsDBNull(rs.Fields("tax").Value) = False Then
                        K_Return_TaxPlan = rs.Fields("tax").Value
                    Else
                        K_Return_TaxPlan = ""
                    End If
                Else
                    K_Return_TaxPlan = ""
                End If
            End If
        End If
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Returns the bill series name for a party by joining its detail row to billseries on the
    ''' serial number. It returns an empty string when the party has no detail row or its series
    ''' code matches no series.
    ''' </summary>
    Public Function K_Return_BillSeries(ByRef K_Pcode) As String
        On Error Resume Next
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        a = "select partydetail.*,billseries.seriesname from partydetail,billseries where partydetail.pcode=" & Val(K_Pcode) & " and partydetail.billseries=billseries.serialno"
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            If IsDBNull(rs.Fields("seriesname").Value) = False Then
                K_Return_BillSeries = rs.Fields("seriesname").Value
            Else
                K_Return_BillSeries = ""
            End If
        Else
            K_Return_BillSeries = ""
        End If
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Returns the party's stored rate for the product, converted to a string, or an empty string
    ''' when no rate row exists.
    ''' </summary>
    Public Function K_Return_ProductRate(ByRef K_Pcode, ByRef K_Pno1) As String
        On Error Resume Next
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        a = "select * from partydetailrate where pcode=" & Val(K_Pcode) & " and product=" & Val(K_Pno1)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            K_Return_ProductRate = rs.Fields("rate").Value

        Else
            K_Return_ProductRate = ""
        End If
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Returns the party's cash discount as a string. A zero discount or a missing detail row gives
    ''' an empty string, so callers can treat blank as no discount. This routine has no error
    ''' handler, so database errors reach the caller.
    ''' </summary>
    Public Function K_Return_CashDiscount(ByRef K_Pcode) As String
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        a = "select partydetail.* from partydetail where partydetail.pcode=" & Val(K_Pcode)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            If rs.Fields("cashdiscount").Value = 0 Or IsDBNull(rs.Fields("cashdiscount").Value) = True Then
                K_Return_CashDiscount = ""
            Else
                K_Return_CashDiscount = rs.Fields("cashdiscount").Value
            End If
        Else
            K_Return_CashDiscount = ""
        End If
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Fills the party information labels from the party table, each with its prefix. A NULL value
    ''' blanks its label, and a code with no party leaves all labels untouched.
    ''' </summary>
    Public Function K_Read_PARTY_CSTBST(ByRef Mform As kfrm310308, ByRef kno As Object)
        On Error Resume Next
        Dim a As String = String.Empty
        Dim rs As New ADODB.Recordset
        ' The LEFT JOIN keeps parties that have no matching district. For such parties
        ' districtname is NULL, so the Head Qtr label is blanked.
        a = "select party.*,district.districtname from (party LEFT JOIN district ON party.partydistrict=district.districtno) where pcode=" & Val(kno)
        rs.Open(a, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        With Mform
            If rs.RecordCount > 0 Then
                If IsDBNull(rs.Fields("address1").Value) = True Then
                    .lbladd1.Text = ""
                Else
                    .lbladd1.Text = "ADD1- " & rs.Fields("address1").Value
                End If
                If IsDBNull(rs.Fields("address2").Value) = True Then
                    .lbladd2.Text = ""
                Else
                    .lbladd2.Text = "ADD2- " & rs.Fields("address2").Value
                End If

                ' The bstno column is shown under a GSTIN- prefix when pmsGSTActive is set, and
                ' under BSTNO- otherwise.
                If pmsGSTActive Then
                    .lblbst.Text = "GSTIN- " & rs.Fields("bstno").Value
                Else
                    .lblbst.Text = "BSTNO- " & rs.Fields("bstno").Value
                End If
                If IsDBNull(rs.Fields("cstno").Value) = True Then
                    .lblcst.Text = ""
                Else
                    .lblcst.Text = "CSTNO- " & rs.Fields("cstno").Value
                End If
                If IsDBNull(rs.Fields("dlno").Value) = True Then
                    .lbldl.Text = ""
                Else
                    .lbldl.Text = "DLNO- " & rs.Fields("dlno").Value
                End If
                If IsDBNull(rs.Fields("city").Value) = True Then
                    .lblcity.Text = ""
                Else
                    .lblcity.Text = "CITY- " & rs.Fields("city").Value
                End If
                If IsDBNull(rs.Fields("districtname").Value) = True Then
                    .lbldistrict.Text = ""
                Else
                    .lbldistrict.Text = "Head Qtr- " & rs.Fields("districtname").Value
                End If
            Else

            End If
        End With
        a = Nothing : rs = Nothing
    End Function
    ''' <summary>
    ''' Returns the percentage and amount of a party's extra adjustment for one account through the
    ''' ByRef K_Perc and K_Amt arguments. The function's own return value is never assigned. When no
    ''' row matches, or a value is NULL, the argument is set to an empty string.
    ''' </summary>
    Public Function K_Return_ExtraAdj(ByRef K_Pcode, ByRef K_Account, ByRef K_Perc, ByRef K_Amt) As String
        On Error Resume Next
        Dim A As String = String.Empty
        Dim rsRead As New ADODB.Recordset
        ' Both codes pass through Val and are then trimmed, so blank input searches for 0, and the
        ' result matches the numeric Account values that K_EditAdd_310308 saves.
        A = "select * from partydetailExtraAdj where pcode = " & Val(K_Pcode).ToString.Trim & " And Account = " & Val(K_Account).ToString.Trim

        rsRead.Open(A, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsRead.RecordCount > 0 Then

            If IsDBNull(rsRead.Fields("Perc").Value) = False Then
                K_Perc = rsRead.Fields("Perc").Value
            Else
                K_Perc = ""
            End If
            If IsDBNull(rsRead.Fields("Amount").Value) = False Then
                K_Amt = rsRead.Fields("Amount").Value
            Else
                K_Amt = ""
            End If
        Else
            K_Perc = ""
            K_Amt = ""

        End If
        A = Nothing : rsRead = Nothing
    End Function
End Module
