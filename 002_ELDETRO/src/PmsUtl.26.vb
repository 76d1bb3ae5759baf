' Settles unpaid cash invoices in bulk. The operator first picks which source documents to include
' in a selection dialog. The code then gathers each cash invoice (invoicetype = 1) from those
' tables that has no adjustvalue record yet. For each one it books a balancing entry and marks the
' invoice fully paid. Sales-side rows (type 15) become a [money] receipt and purchase-side rows
' (type 4) become a [voucher]. A progress window reports each row and lets the operator stop
' between rows, and the function returns how many rows were processed.
Imports ADODB
Imports ADOX
Imports System.Math
Imports System.Security.Cryptography
Partial Module PmsUtl

    ''' <summary>
    ''' Returns the number of invoices settled. It returns 0 when the dialog is cancelled or when no
    ''' option is ticked.
    ''' </summary>
    Public Function as_UpdateMoney141012()

        ' With On Error Resume Next, a statement that raises an error is skipped and execution
        ' carries on with the next line, so the loop keeps going to the following statements and
        ' rows.
        On Error Resume Next
        Dim lnProgBarStep As Integer
        Dim lsProgBarCaption As String
        Dim lsProgBarMaxValue As Integer
        Dim lsProgBarStepValue As Integer
        Dim lsProgBarStepText As String
        Dim lnCounter As Integer
        Dim Sql As String


        Dim Rs1 As New ADODB.Recordset
        ' A second connection built from G_Con's connection string. It carries both the read query
        ' and every insert, update and delete below.
        Dim newconn As New ADODB.Connection

        Dim lsSql As String

        Dim lsFromSql_D_S As String
        Dim lsFromSql_T_O As String
        Dim lsFromSql_Pur As String
        Dim lsFromSql_T_I As String

        Dim lbDistribution As Boolean
        Dim lbSale As Boolean
        Dim lbPurchase As Boolean
        Dim lbTransferin As Boolean
        Dim LsTYPE As String
        Dim ls As String


        Dim varTno As String
        Dim varTotType As String
        Dim varFromWhere As Short
        Dim varGross As Double
        Dim varPcode As Integer
        Dim varSalesPerson As Integer
        Dim varToType As Short


        newconn.ConnectionString = G_Con.ConnectionString
        newconn.Open()

        LsTYPE = ""
        ' The four choices offered in the dialog. Grid rows 1 to 4 are read in this same order
        ' further down.
        LsTYPE = "VERIFY CASH SALE,VERIFY TRANSFEROUT CASH,VERIFY PURCHASE CASH,VERIFY TRANSFER IN CASH"


        Dim s5 As String
        s5 = "7500"

        Call SK_LoadCusparty(LsTYPE, 1, "", s5, "1", 1, newconn, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' The dialog is inspected after SK_LoadCusparty returns. An unchecked cbCheckReject means
        ' the operator backed out, so nothing is written.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then ' If Operator cancel the vocherwise
            MsgBox("Process discared by the user!", vbInformation + vbOKOnly, "Discared")
            as_UpdateMoney141012 = 0
            SK_FrmCusparty.Close()
            Exit Function
        End If

        lbDistribution = False
        lbSale = False
        lbPurchase = False
        lbTransferin = False

        ' Column 1 of grid rows 1 to 4 holds 1 for a ticked option. Row 1 drives the sale-table
        ' query, and row 2 (lbSale) drives the Transferout query.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            lbDistribution = True
        End If

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            lbSale = True
        End If

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            lbPurchase = True
        End If

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            lbTransferin = True
        End If

        ls = ""

        If lbDistribution = True Then
            ' Each source query is reshaped into the same eight columns so the queries can be
            ' UNIONed. Sale and Transferout keep their salesperson and are type 15. Purchase and
            ' transferin map sno/sdate to invno/invdate, use salesperson 0 and are type 4.
            ' FromWhere is 1 for the sale and purchase tables and 2 for the transfer tables. The
            ' NOT IN subquery skips invoices already recorded in adjustvalue with the same type
            ' and totype.
            lsFromSql_D_S = "SELECT invno,invdate,gross,pcode,salespersonno as sm,15 as Type1,'Distribution' as Type2,1 as FromWhere From sale WHERE " & _
                "    (invoicetype = 1) AND (invno NOT IN (SELECT     tono FROM          adjustvalue WHERE      (type = 15) AND (totype = 'Distribution')))"

            ' ls builds a readable list of the chosen sources for the progress caption. For
            ' example, ticking rows 1 and 3 gives "Distribution, Purchase".
            If ls = "" Then ls = "Distribution" Else ls = ls & ", " & "Distribution"
        Else
            lsFromSql_D_S = ""
        End If

        If lbSale = True Then
            lsFromSql_T_O = "SELECT invno,invdate,gross,pcode,salespersonno as sm,15 as Type1,'TransferOut' as Type2,2 as FromWhere From Transferout WHERE " & _
                "    (invoicetype = 1) AND (invno NOT IN (SELECT     tono FROM          adjustvalue WHERE      (type = 15) AND (totype = 'TransferOut')))"

            If ls = "" Then ls = "Transferout" Else ls = ls & ", " & "Transferout"
        Else
            lsFromSql_T_O = ""
        End If

        If lbPurchase = True Then
            lsFromSql_Pur = "SELECT sno as invno,sdate as invdate,gross,pcode,0 as sm,4 as Type1,'Purchase' as Type2,1 as FromWhere From Purchase WHERE " & _
                "    (invoicetype = 1) AND (sno NOT IN (SELECT     tono FROM          adjustvalue WHERE      (type = 4) AND (totype = 'Purchase')))"

            If ls = "" Then ls = "Purchase" Else ls = ls & ", " & "Purchase"
        Else
            lsFromSql_Pur = ""
        End If

        If lbTransferin = True Then
            lsFromSql_T_I = "SELECT sno as invno,sdate as invdate,gross,pcode,0 as sm,4 as Type1,'TransferIn' as Type2,2 as FromWhere From transferin WHERE " & _
                "    (invoicetype = 1) AND (sno NOT IN (SELECT     tono FROM          adjustvalue WHERE      (type = 4) AND (totype = 'TransferIn')))"

            If ls = "" Then ls = "Transferin" Else ls = ls & ", " & "Transferin"
        Else
            lsFromSql_T_I = ""
        End If
        ' The dialog is closed only after all four grid rows have been read from it.
        SK_FrmCusparty.Close()

        lsSql = ""
        ' The first non-empty query starts lsSql, and each later one is appended after " UNION ".
        ' For example, ticking only rows 2 and 4 yields the Transferout query, then UNION, then
        ' the transferin query.
        If lsFromSql_D_S <> "" Then
            If lsSql = "" Then
                lsSql = lsFromSql_D_S
            Else
                lsSql = lsSql & " UNION " & lsFromSql_D_S
            End If
        End If

        If lsFromSql_T_O <> "" Then
            If lsSql = "" Then
                lsSql = lsFromSql_T_O
            Else
                lsSql = lsSql & " UNION " & lsFromSql_T_O
            End If
        End If

        If lsFromSql_Pur <> "" Then
            If lsSql = "" Then
                lsSql = lsFromSql_Pur
            Else
                lsSql = lsSql & " UNION " & lsFromSql_Pur
            End If
        End If

        If lsFromSql_T_I <> "" Then
            If lsSql = "" Then
                lsSql = lsFromSql_T_I
            Else
                lsSql = lsSql & " UNION " & lsFromSql_T_I
            End If
        End If


        ' lsSql can only be empty here when none of the four options was ticked.
        If Trim(lsSql) = "" Then
            MsgBox("Sorry! Please select the option first to verify the cash!")
            as_UpdateMoney141012 = 0
            SK_FrmCusparty.Close()
            Exit Function
        End If

        ' A static cursor is used so that RecordCount returns the full row count. That count sets
        ' the progress maximum and the "n of m" text.
        Rs1.Open(lsSql, newconn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        lnCounter = 0

        lsProgBarMaxValue = Rs1.RecordCount()
        lsProgBarStepValue = 1

        lsProgBarCaption = "Cash verification" & IIf(ls = "", "", " In " & ls)
        lsProgBarStepText = "Please Wait !!! Preparing Report....."
        Call Sk_ShowProgressWnd(lsProgBarMaxValue, lsProgBarStepValue, lsProgBarStepText, lsProgBarCaption, Nothing, True, 1, 6, "&H8000000F")
        lsProgBarStepText = "Gathering Information....."
        ' A return value above 0 from Sk_SetProgress is treated as a cancel request. It is checked
        ' once before the loop and again after each row.
        lnProgBarStep = Sk_SetProgress(lsProgBarStepText, lsProgBarMaxValue, lsProgBarStepValue, True)
        If Val(lnProgBarStep) > 0 Then
            ' Build has been cancel.
            Call Sk_HideProgressWnd()
            Rs1.Close()
            newconn.Close()
            as_UpdateMoney141012 = lnCounter
            Exit Function
        End If

        Dim lsCurrentCustomerName As String
        Dim varTran As String

        lsCurrentCustomerName = ""
        varTran = String.Empty
        varTno = String.Empty
        varTotType = String.Empty
        Dim AA5 As String
        AA5 = String.Empty

        While Not (Rs1.EOF)

            ' Every per-row value is reset so nothing from the previous record carries over.
            varTran = ""
            varTno = ""
            varToType = 0
            varTotType = ""
            varGross = 0.0R
            varPcode = 0
            varSalesPerson = 0
            varFromWhere = 0

            If Not (IsDBNull(Rs1.Fields.Item("type1").Value)) Then varToType = Rs1.Fields.Item("type1").Value Else varToType = CShort("")
            AA5 = ""
            ' Type 15 rows take their entry number from the [money] series through pmsEssGbNetAll,
            ' which writes the number into a temporary TextBox. JK_AcceptAll is then called with
            ' that number. Type 4 rows get their number from SK_NewMultiIntSNo for [voucher] on
            ' the same connection.
            If varToType = 15 Then

                Dim objMulseries As New pmsEssGbNetAll
                objMulseries.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                Dim Mutlttxt As New TextBox
                objMulseries.JK_NewMultiSeriesNo_All(Mutlttxt, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, MDIForm1.Handle.ToInt32, 1)
                AA5 = Mutlttxt.Text
                objMulseries.JK_AcceptAll(Mutlttxt.Text, "[money]", MDIForm1.Handle.ToInt32)
                ' varTran, varTno and varTotType are wrapped in single quotes so they can be
                ' placed straight into the SQL text. AA5 keeps the bare number for the csno
                ' column.
                varTran = "'" & AA5 & "'"

            Else
                AA5 = SK_NewMultiIntSNo("mno", "[voucher]", newconn, Nothing, "")
                varTran = "'" & AA5 & "'"
            End If
            varTno = "'" & Rs1.Fields.Item("invno").Value & "'"
            varTotType = "'" & Rs1.Fields.Item("type2").Value & "'"
            varGross = Rs1.Fields.Item("gross").Value

            varPcode = Rs1.Fields.Item("pcode").Value
            varSalesPerson = Rs1.Fields.Item("sm").Value
            varFromWhere = Rs1.Fields.Item("fromwhere").Value
            ' Builds the label shown in the progress text from the quoted type, the quoted invoice
            ' number and the invoice date. The quotes are removed before display.
            lsCurrentCustomerName = varTotType & "-" & varTno & "(" & Format(Rs1.Fields.Item("invdate").Value, "dd/MM/yy") & ")"


            ' This adjustvalue row links the new entry number to the invoice. The NOT IN filters
            ' above test for it, so a recorded invoice is not selected on a later run.
            Sql = "Insert into adjustvalue (fromno,tono,amount,type,totype) values(" & varTran & "," & varTno & "," & varGross & "," & varToType & "," & varTotType & ")"
            newconn.Execute(Sql)

            If varToType = 15 Then

                ' Receipt header for a sales-side invoice, dated with the invoice date as a
                ' #MM/dd/yyyy# literal. It is marked mode 'C' with two detail lines, and the
                ' salesperson fills both SalesPersonNo and collectedby. The two detail lines
                ' credit the party (pcode) and debit account 1 by the gross. For example, a gross
                ' of 500 gives Cr 500 on the party and Dr 500 on account 1.
                Sql = "insert into [money] (mno,mdate,mop,noofitem,SalesPersonNo,collectedby,FromWhere,csno)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'C',2," & varSalesPerson & "," & varSalesPerson & "," & varFromWhere & "," & AA5 & ")"
                newconn.Execute(Sql)

                Sql = ""
                Sql = "insert into [moneydetail] (mno,mdate,acctype,pcode,cramount)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'Cr'," & varPcode & "," & varGross & ")"
                newconn.Execute(Sql)

                Sql = ""
                Sql = "insert into [moneydetail] (mno,mdate,acctype,pcode,dramount)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'Dr',1," & varGross & ")"
                newconn.Execute(Sql)

                Sql = ""
            Else
                If varToType = 4 Then

                    ' Purchase-side rows use the voucher tables and reverse the legs: account 1 is
                    ' credited and the party is debited by the gross. SalesPersonNo is 0 here
                    ' because both purchase-side queries set sm to 0.
                    Sql = "insert into [voucher] (mno,mdate,mop,noofitem,SalesPersonNo,FromWhere,csno)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'C',2," & varSalesPerson & "," & varFromWhere & "," & AA5 & ")"
                    newconn.Execute(Sql)

                    Sql = ""
                    Sql = "insert into [voucherdetail] (mno,mdate,acctype,pcode,cramount)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'Cr',1," & varGross & ")"
                    newconn.Execute(Sql)

                    Sql = ""
                    Sql = "insert into [voucherdetail] (mno,mdate,acctype,pcode,dramount)values(" & varTran & ",#" & Format(Rs1.Fields.Item("invdate").Value, "MM/dd/yyyy") & "#,'Dr'," & varPcode & "," & varGross & ")"
                    newconn.Execute(Sql)

                    Sql = ""
                End If

            End If

            ' varTotType still carries its quotes, so the compared text includes them. The
            ' matching update sets paid and adjustment both to the gross. Sale and transferout are
            ' keyed on invno, while purchase and transferin are keyed on sno.
            If UCase(varTotType) = "'DISTRIBUTION'" Then
                Sql = "Update sale set paid=" & varGross & ", adjustment=" & varGross & " where invno=" & varTno & ""
            Else
                If UCase(varTotType) = "'TRANSFEROUT'" Then
                    Sql = "Update transferout set paid=" & varGross & ", adjustment=" & varGross & " where invno=" & varTno & ""
                Else
                    If UCase(varTotType) = "'PURCHASE'" Then
                        Sql = "Update purchase set paid=" & varGross & ", adjustment=" & varGross & " where sno=" & varTno & ""
                    Else
                        If UCase(varTotType) = "'TRANSFERIN'" Then
                            Sql = "Update transferin set paid=" & varGross & ", adjustment=" & varGross & " where sno=" & varTno & ""
                        End If
                    End If
                End If
            End If
            newconn.Execute(Sql)

            If varToType = 15 Then
                ' Deletes the xxx row whose sno is the table name followed by the bare entry
                ' number. For example, entry 42 in [money] matches "[money]42".
                Sql = "delete * from xxx where sno='" & "[money]" & Replace((varTran), "'", "") & "'"
            Else
                Sql = "delete * from xxx where sno='" & "[voucher]" & Replace((varTran), "'", "") & "'"
            End If
            newconn.Execute(Sql)
            lnCounter = lnCounter + 1
            ' The counter has already been incremented, so the first row shows "1 of" the total.
            lsProgBarStepText = Replace(lsCurrentCustomerName, "'", "") & "    " & "[" & lnCounter & " of " & Rs1.RecordCount & "]"
            lnProgBarStep = Sk_SetProgress(lsProgBarStepText, lsProgBarMaxValue, lsProgBarStepValue, True)
            If Val(lnProgBarStep) > 0 Then
                ' Build has been cancel.
                Call Sk_HideProgressWnd()
                If Not (Rs1 Is Nothing) Then Rs1.Close()
                newconn.Close()
                as_UpdateMoney141012 = lnCounter
                Exit Function
            End If
            ' For [money] entries, SK_CheckMultiStrSno_No is called with the new number as both
            ' bounds.
            If varToType = 15 Then
                Call SK_CheckMultiStrSno_No(AA5, AA5, "mno", "", "[money]", newconn)
            End If
            Rs1.MoveNext()
        End While
        ' Normal end after the last row: the recordset and connection are closed before the
        ' progress window is hidden.
        If Not (Rs1 Is Nothing) Then Rs1.Close()
        newconn.Close()


        If Val(lnProgBarStep) > 0 Then
            ' Build has been cancel.
            Call Sk_HideProgressWnd()
            as_UpdateMoney141012 = lnCounter
            Exit Function
        End If
        ' The return value is the count of rows handled, which equals RecordCount when no cancel
        ' occurred.
        Call Sk_HideProgressWnd()
        as_UpdateMoney141012 = lnCounter

    End Function

End Module
