' Builds the working schema for invoice-wise tax computation inside a Jet database file through
' ADOX, then gives its numeric columns a default of zero. asCreateTableForVatComputation creates a
' detail table and seven identically shaped wide summary tables, each with twenty numbered tax
' slots. It then creates a tax detail table, a parameter table and a breakage table, and seeds the
' parameter table through a separate ADO connection. The routine runs under On Error Resume Next,
' so a failing step, such as appending a table that already exists, is skipped and the next step
' still runs.
Imports ADODB
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports Microsoft.Vbe.Interop
Imports System
Imports System.Management
Partial Module as_mdlInvoiceWiseTaxCalculation

    ''' <summary>
    ''' sDatabaseToCreate is the Jet file path that the ADOX catalog writes into. The later UPDATE
    ''' runs on cnCon, which points at WArea\&lt;asVatDbName()&gt;.mdb, so the two connections reach
    ''' the same file only when those paths match.
    ''' </summary>
    Public Sub asCreateTableForVatComputation(ByRef sDatabaseToCreate)
        On Error Resume Next
        Dim SqlStr As String
        Dim intCount As Integer
        Dim intView As Integer
        Dim cnCon As New ADODB.Connection
        Dim catDatabase
        Dim tblNew
        Dim cnName As String
        Dim cmSqlFile As String
        Dim intCol As Integer
        Dim strTaxCol As String
        Dim i As Integer
        ' intView holds the Attributes value given to every text and date column named below.
        intView = 2
        Dim cmd As New ADODB.Command
        Dim ts As ADOX.Table
        cnName = asVatDbName()
        ' This connection is used only for the vatparameter UPDATE further down. Schema changes go
        ' through the catalog's own connection.
        cnCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & WArea & "\" & cnName & ".mdb;Persist Security Info=False;Jet OLEDB:Engine Type=4;")

        ' The catalog and the tables are late-bound COM objects. Each table is built in memory and
        ' is written to the file only when Tables.Append is called.
        catDatabase = CreateObject("ADOX.Catalog")
        catDatabase.ActiveConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDatabaseToCreate
        tblNew = CreateObject("ADOX.Table")
        ' This table takes one row per tax line of an invoice: identifiers, the tax account and
        ' percent, amounts, and running totals in the Total* columns.
        tblNew.Name = "invoicewisetaxdetail"

        With tblNew.Columns
            .Append("transname", DataTypeEnum.adVarWChar, 50)
            .Append("invno", DataTypeEnum.adVarWChar, 50)
            .Append("invdate", DataTypeEnum.adDate)
            .Append("pcode", DataTypeEnum.adInteger)
            .Append("taxpcode", DataTypeEnum.adInteger)
            .Append("taxname", DataTypeEnum.adVarWChar, 50)
            .Append("onAmount", DataTypeEnum.adDouble)
            .Append("NetAmount", DataTypeEnum.adDouble)
            .Append("taxAmount", DataTypeEnum.adDouble)
            .Append("saleAmount", DataTypeEnum.adDouble)
            .Append("pname", DataTypeEnum.adVarWChar, 60)
            .Append("freesaleamount", DataTypeEnum.adDouble)
            .Append("MrpValue", DataTypeEnum.adDouble)
            .Append("MrpFreeValue", DataTypeEnum.adDouble)
            .Append("MrpQtyFreeValue", DataTypeEnum.adDouble)
            .Append("TotalNetAmount", DataTypeEnum.adDouble)
            .Append("TotalSaleAmount", DataTypeEnum.adDouble)
            .Append("TotalFreeSaleAmount", DataTypeEnum.adDouble)
            .Append("TotalMrpValue", DataTypeEnum.adDouble)
            .Append("TotalMrpFreeValue", DataTypeEnum.adDouble)
            .Append("TotalMrpQtyFreeValue", DataTypeEnum.adDouble)
            .Append("type", DataTypeEnum.adInteger)
            .Append("taxpercent", DataTypeEnum.adDouble)
            .Append("cstno", DataTypeEnum.adVarWChar, 40)
            .Append("bstno", DataTypeEnum.adVarWChar, 40)
            .Append("sdate", DataTypeEnum.adDate)
        End With
        ' These are the text and date columns of invoicewisetaxdetail. The numeric columns keep
        ' their defaults here and get a default of 0 in the final pass.
        tblNew.Columns("Transname").Attributes = intView
        tblNew.Columns("invno").Attributes = intView
        tblNew.Columns("invdate").Attributes = intView
        tblNew.Columns("taxname").Attributes = intView
        tblNew.Columns("pname").Attributes = intView
        tblNew.Columns("cstno").Attributes = intView
        tblNew.Columns("bstno").Attributes = intView
        tblNew.Columns("sdate").Attributes = intView
        Dim colNew
        ' sno is built as a separate Column object because the Autoincrement property can only be
        ' set once ParentCatalog ties the column to the provider.
        colNew = CreateObject("ADOX.Column")
        With colNew
            .ParentCatalog = catDatabase
            .Type = DataTypeEnum.adInteger
            .Name = "sno"
            .Properties("Autoincrement") = True
        End With
        tblNew.Columns.Append(colNew)
        catDatabase.Tables.Append(tblNew)
        colNew = Nothing
        tblNew = Nothing
        Dim iTeMp As Integer
        ' Each pass creates one of seven summary tables with the same layout. Only the name chosen
        ' by the If chain differs, and the last one is tempPartyWiseVatCalculation rather than a
        ' numbered temp table.
        For iTeMp = 1 To 7
            If iTeMp = 1 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp01sale"
            ElseIf iTeMp = 2 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp02tout"
            ElseIf iTeMp = 3 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp03purchase"
            ElseIf iTeMp = 4 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp04tin"
            ElseIf iTeMp = 5 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp05debit"
            ElseIf iTeMp = 6 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "temp06credit"
            ElseIf iTeMp = 7 Then
                tblNew = CreateObject("ADOX.Table")
                tblNew.Name = "tempPartyWiseVatCalculation"
            End If
            With tblNew.Columns
                .Append("transname", DataTypeEnum.adVarWChar, 50)
                .Append("PartyType", DataTypeEnum.adVarWChar, 50)
                .Append("TotalNetAmount", DataTypeEnum.adDouble)
                .Append("TotalSaleAmount", DataTypeEnum.adDouble)
                .Append("TotalFreeAmount", DataTypeEnum.adDouble)
                .Append("TotalMrpValue", DataTypeEnum.adDouble)
                .Append("TotalMrpFreeValue", DataTypeEnum.adDouble)
                .Append("TotalMrpQtyFreeValue", DataTypeEnum.adDouble)
                ' VB.Format(i, "T00") copies the T literally and pads the number to two digits.
                ' For i = 1 the columns are T01_TaxName through T01_MrpQtyFreeValue, and for i =
                ' 20 they are T20_.... Eight fixed columns plus 20 × 12 slot columns give 248
                ' columns per table.
                For i = 1 To 20
                    .Append(VB.Format(i, "T00") & "_TaxName", DataTypeEnum.adVarWChar, 50)
                    .Append(VB.Format(i, "T00") & "_TaxPer", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_TaxPCode", DataTypeEnum.adInteger)
                    .Append(VB.Format(i, "T00") & "_TaxAccountOrder", DataTypeEnum.adInteger)
                    .Append(VB.Format(i, "T00") & "_OnAmount", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_TaxAmount", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_NetAmount", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_SaleAmount", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_FreeAmount", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_MrpValue", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_MrpFreeValue", DataTypeEnum.adDouble)
                    .Append(VB.Format(i, "T00") & "_MrpQtyFreeValue", DataTypeEnum.adDouble)
                Next
            End With
            ' A second loop builds the same T01 to T20 _TaxName names so that only the text slot
            ' columns receive the intView attribute.
            For intCount = 1 To 20
                strTaxCol = VB.Format(intCount, "T00") & "_TaxName"
                tblNew.Columns(strTaxCol).Attributes = intView
            Next intCount
            tblNew.Columns("Transname").Attributes = intView
            tblNew.Columns("PartyType").Attributes = intView
            ' Appending writes the table to the file. Setting tblNew to Nothing lets the next pass
            ' start from a fresh ADOX.Table.
            catDatabase.Tables.Append(tblNew)
            tblNew = Nothing
        Next iTeMp

        tblNew = CreateObject("ADOX.Table")
        ' invTaxDetail holds one row per tax account line of an invoice. It adds account order,
        ' product, quantity, unit, pack and party details to the amount and total columns used in
        ' invoicewisetaxdetail.
        tblNew.Name = "invTaxDetail"
        With tblNew.Columns
            .Append("Invno", DataTypeEnum.adVarWChar, 50)
            .Append("Account", DataTypeEnum.adInteger)
            .Append("Accountname", DataTypeEnum.adVarWChar, 50)
            .Append("TaxOnAmt", DataTypeEnum.adDouble)
            .Append("TaxAmt", DataTypeEnum.adDouble)
            .Append("Type", DataTypeEnum.adInteger)
            .Append("TaxPer", DataTypeEnum.adDouble)
            .Append("invdate", DataTypeEnum.adDate)
            .Append("pcode", DataTypeEnum.adInteger)
            .Append("typename", DataTypeEnum.adVarWChar, 50)
            .Append("NetAmount", DataTypeEnum.adDouble)
            .Append("SaleAmount", DataTypeEnum.adDouble)
            .Append("FreeSaleAmount", DataTypeEnum.adDouble)
            .Append("MrpValue", DataTypeEnum.adDouble)
            .Append("MrpFreeValue", DataTypeEnum.adDouble)
            .Append("MrpQtyFreeValue", DataTypeEnum.adDouble)
            .Append("accountorder", DataTypeEnum.adInteger)
            .Append("TotalNetAmount", DataTypeEnum.adDouble)
            .Append("TotalSaleAmount", DataTypeEnum.adDouble)
            .Append("TotalFreeSaleAmount", DataTypeEnum.adDouble)
            .Append("TotalMrpValue", DataTypeEnum.adDouble)
            .Append("TotalMrpFreeValue", DataTypeEnum.adDouble)
            .Append("TotalMrpQtyFreeValue", DataTypeEnum.adDouble)
            .Append("pno1", DataTypeEnum.adInteger)
            .Append("prdname", DataTypeEnum.adVarWChar, 50)
            .Append("quantity", DataTypeEnum.adDouble)
            .Append("prdunit", DataTypeEnum.adVarWChar, 50)
            .Append("productpackname", DataTypeEnum.adVarWChar, 50)
            .Append("salepurDate", DataTypeEnum.adDate)
            .Append("salepurInvno", DataTypeEnum.adVarWChar, 50)
            .Append("partyname", DataTypeEnum.adVarWChar, 60)
            .Append("cstno", DataTypeEnum.adVarWChar, 40)
            .Append("bstno", DataTypeEnum.adVarWChar, 40)
            .Append("sdate", DataTypeEnum.adDate)
        End With
        tblNew.Columns("InvNo").Attributes = intView
        tblNew.Columns("Accountname").Attributes = intView
        tblNew.Columns("typename").Attributes = intView
        tblNew.Columns("prdname").Attributes = intView
        tblNew.Columns("prdunit").Attributes = intView
        tblNew.Columns("productpackname").Attributes = intView
        tblNew.Columns("salepurDate").Attributes = intView
        tblNew.Columns("salepurInvno").Attributes = intView
        tblNew.Columns("partyname").Attributes = intView
        tblNew.Columns("sdate").Attributes = intView
        catDatabase.Tables.Append(tblNew)
        tblNew = Nothing

        tblNew = CreateObject("ADOX.Table")
        ' vatparameter is created with columns only and no rows. Its print flags and input-tax
        ' figures are filled by other code.
        tblNew.Name = "vatparameter"
        With tblNew.Columns
            .Append("onAmount", DataTypeEnum.adVarWChar, 50)
            .Append("includecst", DataTypeEnum.adInteger)
            .Append("printsale", DataTypeEnum.adInteger)
            .Append("printtout", DataTypeEnum.adInteger)
            .Append("printpur", DataTypeEnum.adInteger)
            .Append("printtin", DataTypeEnum.adInteger)
            .Append("printcredit", DataTypeEnum.adInteger)
            .Append("printdebit", DataTypeEnum.adInteger)
            .Append("printshortage", DataTypeEnum.adInteger)
            .Append("printbreakage", DataTypeEnum.adInteger)
            .Append("VoucherDrAmountCash", DataTypeEnum.adDouble)
            .Append("VoucherDrAmountCheque", DataTypeEnum.adDouble)
            .Append("inputtax", DataTypeEnum.adDouble)
            .Append("inputtaxonamount", DataTypeEnum.adDouble)
            .Append("inputtaxnetamount", DataTypeEnum.adDouble)
            .Append("sumfieldsforgrossturnover", DataTypeEnum.adInteger)
        End With
        catDatabase.Tables.Append(tblNew)
        tblNew = Nothing

        tblNew = CreateObject("ADOX.Table")
        ' temp07breakage keeps only a name and three amount columns, unlike the 248-column summary
        ' tables.
        tblNew.Name = "temp07breakage"
        With tblNew.Columns
            .Append("transname", DataTypeEnum.adVarWChar, 50)
            .Append("OnAmount", DataTypeEnum.adDouble)
            .Append("NetAmount", DataTypeEnum.adDouble)
            .Append("TaxAmount", DataTypeEnum.adDouble)
        End With
        catDatabase.Tables.Append(tblNew)
        tblNew = Nothing
        ' DoEvents lets the form's message queue run between the long schema steps so the window
        ' stays responsive.
        System.Windows.Forms.Application.DoEvents()

        ' The UPDATE runs only when asCheckTable090713 returns True for vatparameter. It sets
        ' onAmount to 'NETAMOUNT' on every existing row of that table, and it changes nothing when
        ' the table has no rows.
        If asCheckTable090713("vatparameter", False) = True Then
            cmSqlFile = "UPDATE vatparameter SET onAmount='NETAMOUNT'"
            cnCon.Execute(cmSqlFile)
        End If

        System.Windows.Forms.Application.DoEvents()
        ' The asSleep1 pause comes before the loop that alters the tables appended above.
        asSleep1(2000)

        Dim gotError = False
        cmd = New ADODB.Command
        ' The catalog's Tables collection is walked after every Append. The check on the first
        ' five characters, after ToUpper, leaves out any table whose name starts with MSys in any
        ' letter case.
        For Each ts In catDatabase.Tables
            If Left(ts.Name.ToUpper, 5) <> "MYSYS" Then
                For intCol = 0 To ts.Columns.Count - 1
                    ' A column gets a default only if it is neither adVarWChar nor adDate, so the
                    ' integer and double columns, including each T01 to T20 numeric slot, are
                    ' covered. For example, a column named TotalNetAmount of type adDouble gets
                    ' the statement Alter table <name> alter column [TotalNetAmount] set default
                    ' 0.
                    If ts.Columns(intCol).Type <> DataTypeEnum.adVarWChar And ts.Columns(intCol).Type <> ADOX.DataTypeEnum.adDate Then
                        cmSqlFile = "Alter table " & ts.Name & " alter column [" & ts.Columns(intCol).Name & "] set default 0"
                        cmd = New ADODB.Command
                        cmd.CommandText = cmSqlFile
                        ' A new Command is created for each statement and bound to the catalog's
                        ' connection string, so each ALTER is run as Jet SQL against that
                        ' connection. Any error it raises is skipped by On Error Resume Next, and
                        ' the loop moves on to the next column.
                        cmd.ActiveConnection = catDatabase.ActiveConnection
                        cmd.Execute()

                        System.Windows.Forms.Application.DoEvents()
                        cmd = Nothing
                    End If
                Next intCol
            End If
        Next
        ' The local references to the catalog, command, connection and loop variables are cleared
        ' before the routine returns.
        catDatabase = Nothing
        cmSqlFile = Nothing
        intCount = Nothing
        catDatabase = Nothing
        intCol = Nothing
        cnCon = Nothing
        cnName = Nothing
        colNew = Nothing
        iTeMp = Nothing
        SqlStr = Nothing
        gotError = Nothing
        cmd = Nothing
        ts = Nothing
    End Sub

End Module
