' Imports a folder of dBase IV files into the application's Access tables over a Jet OLE DB
' connection, using table names built from a prefix the user types in. The first phase walks the
' prefixed group table. Each group becomes a party with account type 2, and each old product whose
' group code matches becomes a product row, numbered on from the current highest product number,
' with pack sizes parsed from its packing text. If a prefixed batch file exists, the second phase
' copies the batches of the matching products into two stock tables, marks those products as
' having opening stock, and then merges duplicate batch rows. The last phase adds the customers
' for an entered customer number as parties with account type 1, then restores the group index and
' the marquee display.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop.Access.Dao
Imports System.IO
Imports System.Data.OleDb

Partial Module Module17
    ''' <summary>
    ''' Runs every phase in one call. Only a refused confirmation or an empty folder choice stops it
    ''' early; the prefix, company code and customer prompts do not.
    ''' </summary>
    Public Sub OpenTable()
        ' With Resume Next, a failing statement is skipped and the next one runs. A missing .dbf
        ' table or field leaves that recordset closed or that value unset instead of aborting the
        ' import, which is why the State checks below matter.
        On Error Resume Next
        Dim rs_master_old As New ADODB.Recordset
        Dim prefix As String = String.Empty
        Dim rtot As Object
        Dim rs_TranBatch As New ADODB.Recordset
        Dim CodeStr As String = String.Empty
        Dim pr As Integer
        Dim rs_master As New ADODB.Recordset
        Dim GPNO As Integer
        Dim PackFirst As Integer
        Dim codeno As String = String.Empty
        Dim PackName As String = String.Empty
        Dim noprd As Integer
        Dim rs_tran_old As New ADODB.Recordset
        Dim ptot As Integer
        Dim Len1 As Integer
        Dim rs_gpg_mast As New ADODB.Recordset
        Dim prodcode As Object
        Dim strsql As String
        Dim retval As MsgBoxResult
        Dim PD_Mst As String
        Dim PGP_Mst As String
        Dim PartyMst As String
        Dim prodgroupprefix As String
        Dim cmd As String
        Dim cn As Integer
        Dim PackUnit As Integer
        Dim m As Object

        Dim CsName As String = String.Empty

        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the conversion.
        retval = MsgBox("Convert Data ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2)
        If retval = MsgBoxResult.No Then
            Exit Sub
        Else
            ' The marquee picture and its timers stay off while data is written; the end of the
            ' method turns them back on only when the scrollexpiry parameter allows it.
            pms.MDIForm1.Picture1.Visible = False
            pms.MDIForm1.Timer1.Enabled = False
            pms.MDIForm1.Timer2.Enabled = False
            pmsmarquee.ProcessClose()
            ' Switches the group table to the index that the Seek on the old group code uses
            ' further down; "group1" is put back near the end.
            Mytable7.Index = "group2"
            Dim f As New FolderBrowserDialog
            Dim currentdirectory As String
            f.ShowDialog()
            currentdirectory = f.SelectedPath
            If currentdirectory = "" Then
                Exit Sub
            End If
            Dim cs As New ADODB.Connection
            Dim conoledb As String

            Dim pnoo As String
            ' The Jet dBase IV provider treats the chosen folder as the database and each .dbf
            ' file in it as a table named after the file.
            conoledb = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & currentdirectory & ";Extended Properties=dBase IV"
            cs = New ADODB.Connection
            cs.Open(conoledb)

            ' The prefix is upper-cased together with the base name, so prefix "ab" gives
            ' ABPRODUCT, ABBATCH and ABGROUP. The customer table name never takes the prefix.
            prefix = InputBox("Enter Prefix")
            PD_Mst = UCase(prefix & "product")
            PartyMst = UCase(prefix & "batch")
            PGP_Mst = UCase("customer")
            prodgroupprefix = UCase(prefix & "GROUP")

            rs_master_old = New ADODB.Recordset

            Dim sqlt4 As String = String.Empty

            sqlt4 = "Select * from " & PD_Mst & ""
            ' A keyset cursor gives a usable RecordCount and allows the MoveFirst rescans that
            ' happen once per group.
            rs_master_old.Open(sqlt4, cs, CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            rs_gpg_mast = New ADODB.Recordset

            Dim sqlt3 As String = String.Empty

            sqlt3 = "Select * from " & prodgroupprefix & ""
            ' A static cursor supplies the RecordCount that sets the progress bar maximum.
            rs_gpg_mast.Open(sqlt3, cs, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' The new product numbers continue after the highest pno1 already stored, or start at
            ' 1 when the table is empty. For example, a maximum of 250 makes the first imported
            ' product 251.
            strsql = "Select max(product.pno1) As sn from product "
            Dim rs333 As Microsoft.Office.Interop.Access.Dao.Recordset
            rs333 = pms.Db.OpenRecordset(strsql, RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(rs333.Fields("SN").Value) Then
                prodcode = 1
            Else
                prodcode = rs333.Fields("SN").Value + 1
            End If
            ' Under Option Strict Off, the typed text converts implicitly to Integer. cn is used
            ' only by the party Seek inside the field loop.
            cn = InputBox("Enter Company Code No.")
            Dim cnt As Integer
            cnt = 1
            ' The whole product phase depends on the group table having opened; otherwise it goes
            ' straight to the batch check.
            If rs_gpg_mast.State = ADODB.ObjectStateEnum.adStateOpen Then
                Wait.Show()
                Wait.ProgressBar1.Minimum = 0
                Wait.ProgressBar1.Maximum = rs_gpg_mast.RecordCount
                Wait.ProgressBar1.Update()
                Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
                Wait.Command1.Update()
                If rs_gpg_mast.RecordCount > 0 Then
                    rs_gpg_mast.MoveFirst()
                    ' The starting party code is the highest existing pcode, or 11 when that
                    ' maximum is null. If the party table has no rows, ptot keeps its default 0,
                    ' so the first group party gets code 1. A maximum of 40 makes it 41.
                    If pms.Mytable3.RecordCount > 0 Then
                        Dim sqlt1 As String = String.Empty
                        Dim rs0 As Microsoft.Office.Interop.Access.Dao.Recordset
                        sqlt1 = "Select max(party.pcode) As ptot from party"
                        rs0 = pms.Db.OpenRecordset(sqlt1, RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(rs0.Fields("pTot").Value) Then
                            ptot = rs0.Fields("pTot").Value
                        Else
                            ptot = 11
                        End If
                    End If
                    Do While Not rs_gpg_mast.EOF
                        Wait.ProgressBar1.Value = Wait.ProgressBar1.Value + 1
                        Wait.ProgressBar1.Update()
                        ' Each old group becomes one party of account type 2 named after the
                        ' group, whether or not any product matches it.
                        pms.Mytable3.AddNew()

                        ptot = ptot + 1
                        pms.Mytable3.Fields("pcode").Value = ptot
                        pms.Mytable3.Fields("accounttype").Value = 2
                        pms.Mytable3.Fields("pname").Value = rs_gpg_mast.Fields("gpname").Value

                        ' CsName holds the group name for the mfg field of the products added
                        ' under this group; a null name becomes an empty string.
                        If Not IsDBNull(rs_gpg_mast.Fields("gpname").Value) Then
                            CsName = rs_gpg_mast.Fields("gpname").Value
                        Else
                            CsName = ""
                        End If
                        pms.Mytable3.Update()

                        ' The old product table is scanned from the top again for every group, so
                        ' the work grows with groups times products.
                        If rs_master_old.RecordCount > 0 Then
                            rs_master_old.MoveFirst()
                        End If
                        Do While Not rs_master_old.EOF
                            ' Products with no group code can never match a group and are passed
                            ' over.
                            If IsDBNull(rs_master_old.Fields("PDGPCODE").Value) Then
                                rs_master_old.MoveNext()
                            Else
                                Dim pp As String = String.Empty
                                pp = rs_master_old.Fields("PDGPCODE").Value.ToString
                                Dim na As String = String.Empty
                                na = rs_gpg_mast.Fields("gpcode").Value.ToString
                                ' Both codes are compared as upper-cased strings, so "ab1" and
                                ' "AB1" count as the same group.
                                If UCase(pp) = UCase(na) Then
                                    pms.Mytable8.AddNew()
                                    ' pno1 takes the running product number, and company takes the
                                    ' pcode of the group party just written, linking the product
                                    ' to that party.
                                    pms.Mytable8.Fields("pno1").Value = prodcode
                                    pms.Mytable8.Fields("company").Value = ptot

                                    ' Walks every field of the old product row and maps it by
                                    ' name. Both PDNAME and PNAME feed pname, and the two tax
                                    ' sequence fields feed the sale and purchase tax columns.
                                    For fld As Integer = 0 To (rs_master_old.Fields.Count - 1)
                                        If rs_master_old.Fields(fld).Name.ToUpper = "PDNAME" Or rs_master_old.Fields(fld).Name.ToUpper = "PNAME" Then
                                            pms.Mytable8.Fields("pname").Value = rs_master_old.Fields(fld).Value

                                        ElseIf rs_master_old.Fields(fld).Name.ToUpper = "PDSTXSEQNO" Then
                                            pms.Mytable8.Fields("saletax").Value = rs_master_old.Fields(fld).Value

                                        ElseIf rs_master_old.Fields(fld).Name.ToUpper = "PDPTXSEQNO" Then
                                            pms.Mytable8.Fields("purchasetax").Value = rs_master_old.Fields(fld).Value

                                        ElseIf rs_master_old.Fields(fld).Name.ToUpper = "PDGPCODE" Then
                                            pms.Mytable8.Fields("groupname").Value = rs_master_old.Fields(fld).Value
                                            ' Looks the old group code up in the group table. On a
                                            ' miss, a new group row is added with gno one above
                                            ' the current maximum, or 1 when the table is empty,
                                            ' and the code as its groupname.
                                            pms.Mytable7.Seek("=", rs_master_old.Fields(fld).Value)
                                            If pms.Mytable7.NoMatch Then
                                                Dim rs_cmst As Microsoft.Office.Interop.Access.Dao.Recordset
                                                Dim strsqlg As String = String.Empty
                                                Dim GNo As Integer
                                                strsqlg = "Select max(group.gno) As gno from [group]"
                                                rs_cmst = pms.Db.OpenRecordset(strsqlg, RecordsetTypeEnum.dbOpenDynaset)
                                                If IsDBNull(rs_cmst.Fields("gno").Value) Then
                                                    GNo = 1
                                                Else
                                                    GNo = Val(rs_cmst.Fields("gno").Value) + 1
                                                End If
                                                pms.Mytable7.AddNew()
                                                pms.Mytable7.Fields("gno").Value = GNo
                                                pms.Mytable7.Fields("groupname").Value = rs_master_old.Fields(fld).Value
                                                pms.Mytable7.Update()
                                            End If
                                            ' pno is the old group code followed by the current
                                            ' product number rendered through the "0000" format.
                                            pnoo = rs_master_old.Fields(fld).Value & Format(prodcode.ToString.Trim, "0000")
                                            pms.Mytable8.Fields("pno").Value = CStr(pnoo)
                                        End If
                                        ' The packing text is upper-cased and split at the first
                                        ' "X", or else at the first "*". The part before the
                                        ' separator goes to pack1 and the part after it to pack2;
                                        ' Val keeps only the leading digits. "10X10" gives 10 and
                                        ' 10, and "1*15" gives 1 and 15.
                                        If IsDBNull(rs_master_old.Fields("pdpacking").Value) Then
                                            PackName = ""
                                        Else
                                            PackName = rs_master_old.Fields("pdpacking").Value
                                        End If


                                        PackName = PackName.ToUpper
                                        Len1 = InStr(PackName, "X")
                                        If Len1 = 0 Then
                                            Len1 = InStr(PackName, "*")
                                            If Len1 = 0 Then

                                                ' With no separator, pack1 is 1 and pack2 is the
                                                ' number at the start of the text, so "200ML" gives
                                                ' 1 and 200, and an empty packing gives 1 and 0.
                                                PackUnit = 1
                                                GPNO = Val(PackName)
                                            Else
                                                PackFirst = PackName.Trim.Length
                                                PackUnit = Val(Mid$(PackName, 1, Len1 - 1))
                                                ' The length passed to Mid$ is the full text length,
                                                ' which is at least the remainder, so everything
                                                ' after the separator is taken.
                                                GPNO = Val(Mid$(PackName, Len1 + 1, PackFirst))

                                            End If

                                        Else
                                            PackFirst = PackName.Trim.Length
                                            PackUnit = Val(Mid$(PackName, 1, Len1 - 1))
                                            GPNO = Val(Mid$(PackName, Len1 + 1, PackFirst))
                                        End If


                                        pms.Mytable8.Fields("pack1").Value = PackUnit
                                        pms.Mytable8.Fields("pack2").Value = GPNO
                                        pms.Mytable8.Fields("mfg").Value = CsName
                                        pms.Mytable3.Seek("=", cn)
                                    Next
                                    ' The product row is saved only after all its fields are
                                    ' mapped. The product number then advances so the next match
                                    ' gets the following pno1.
                                    pms.Mytable8.Update()
                                    prodcode = prodcode + 1
                                    cnt = cnt + 1
                                End If
                                rs_master_old.MoveNext()
                            End If

                        Loop
                        rs_gpg_mast.MoveNext()

                    Loop

                End If
                Wait.Hide()
                MsgBox("Product Completed")
            End If
            ' rtot is the Jet external-database clause: the quoted folder path followed by the
            ' dBASE IV connect string. It lets queries on the main connection read .dbf tables
            ' through IN.
            rtot = """" & currentdirectory & """ ""dBASE IV;"""
            ' The stock phase runs only if the prefixed batch .dbf exists. Its query runs on G_Con
            ' and picks the stored products whose names equal an old product name that has at
            ' least one batch row.
            If File.Exists(currentdirectory & "\" & PartyMst & ".dbf") Then
                codeno = "Select product.* from product where pname In (Select " & PD_Mst & ".pdname  from " & PD_Mst & " In " & rtot & _
                " where pdcode In (Select " & PartyMst & ".bhpdcode from " & PartyMst & " In " & rtot & "))"
                rs_master = New ADODB.Recordset
                rs_master.Open(codeno, G_Con, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If rs_master.RecordCount > 0 Then
                    Wait.Show()
                    Wait.ProgressBar1.Minimum = 0
                    Wait.ProgressBar1.Maximum = rs_master.RecordCount
                    Wait.ProgressBar1.Update()
                    Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
                    Wait.Command1.Update()
                    rs_master.MoveFirst()
                    Do While Not rs_master.EOF
                        ' The progress bar follows the cursor position rather than a counter, so
                        ' it tracks the product being processed.
                        Wait.ProgressBar1.Value = rs_master.AbsolutePosition
                        Wait.ProgressBar1.Update()
                        ' The status line shows the product number and the batch counter pr; pr
                        ' still holds the last product's batch count until the batch loop below
                        ' resets it.
                        Wait.Command1.Text = rs_master.Fields("pno1").Value & "   " & pr & "   " & rs_master.RecordCount
                        Wait.Command1.Update()
                        If Not IsDBNull(rs_master.Fields("pname").Value) Then
                            CodeStr = rs_master.Fields("pname").Value
                        Else
                            CodeStr = ""
                        End If

                        ' noprd records whether any batch was copied for this product, which
                        ' decides if it gets the opening flag.
                        noprd = 0

                        rs_tran_old = New ADODB.Recordset
                        ' Fetches the batches of every old product code sharing this name.
                        ' Doubling apostrophes keeps the literal valid, so O'NEIL is sent as
                        ' 'O''NEIL'.
                        codeno = "Select " & PartyMst & ".* from " & PartyMst & " where bhpdcode In (Select " & PD_Mst & _
                                        ".pdcode As pcode from " & PD_Mst & " where pdname = '" & CodeStr.Trim.Replace("'", "''") & "' order by pdcode)"
                        rs_tran_old.Open(codeno, cs, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        If rs_tran_old.RecordCount > 0 Then
                            rs_tran_old.MoveFirst()
                            ' pno2 numbers a product's batches from 0 in the order the query
                            ' returns them.
                            pr = 0
                            Do While Not rs_tran_old.EOF
                                pms.Mytable2.AddNew()

                                pms.Mytable2.Fields("pno1").Value = rs_master.Fields("pno1").Value
                                pms.Mytable2.Fields("pno2").Value = pr
                                pms.Mytable2.Fields("batchno").Value = rs_tran_old.Fields("bhno").Value
                                pms.Mytable2.Fields("expdate").Value = rs_tran_old.Fields("bhexpiry").Value
                                ' The main stock table stores one quantity that combines current
                                ' and free quantities, for example 100 current plus 10 free gives
                                ' 110.
                                pms.Mytable2.Fields("quantity").Value = pms.Mytable2.Fields("quantity").Value + rs_tran_old.Fields("bhcurqty").Value + rs_tran_old.Fields("bhcurfrqty").Value
                                pms.Mytable2.Fields("Purchaserate").Value = rs_tran_old.Fields("bhpprice").Value
                                pms.Mytable2.Fields("mrp").Value = rs_tran_old.Fields("bhmrp").Value
                                pms.Mytable2.Fields("salerate").Value = rs_tran_old.Fields("bhsprice").Value
                                pms.Mytable2.Fields("instrate").Value = rs_tran_old.Fields("bhiprice").Value
                                pms.Mytable2.Fields("traderate").Value = rs_tran_old.Fields("bhtprice").Value
                                pms.Mytable2.Fields("netrate").Value = rs_tran_old.Fields("bhnprice").Value
                                pms.Mytable2.Update()

                                pms.Mytable319.AddNew()
                                pms.Mytable319.Fields("pno1").Value = rs_master.Fields("pno1").Value
                                pms.Mytable319.Fields("batchno").Value = rs_tran_old.Fields("bhno").Value
                                pms.Mytable319.Fields("expdate").Value = rs_tran_old.Fields("bhexpiry").Value
                                ' The opening-stock table keeps current and free quantities in
                                ' separate columns, unlike the main stock table.
                                pms.Mytable319.Fields("quantity").Value = pms.Mytable319.Fields("quantity").Value + rs_tran_old.Fields("bhcurqty").Value
                                pms.Mytable319.Fields("quantityfree").Value = pms.Mytable319.Fields("quantityfree").Value + rs_tran_old.Fields("bhcurfrqty").Value
                                pms.Mytable319.Fields("Purchaserate").Value = rs_tran_old.Fields("bhpprice").Value
                                pms.Mytable319.Fields("mrp").Value = rs_tran_old.Fields("bhmrp").Value
                                pms.Mytable319.Fields("salerate").Value = rs_tran_old.Fields("bhsprice").Value
                                pms.Mytable319.Fields("instrate").Value = rs_tran_old.Fields("bhiprice").Value
                                pms.Mytable319.Fields("traderate").Value = rs_tran_old.Fields("bhtprice").Value
                                pms.Mytable319.Fields("netrate").Value = rs_tran_old.Fields("bhnprice").Value
                                ' Every opening row is dated with the yearfrom value of the
                                ' current row of Mytable1000.
                                pms.Mytable319.Fields("openingdate").Value = pms.Mytable1000.Fields("yearfrom").Value
                                pms.Mytable319.Update()
                                noprd = 1
                                rs_tran_old.MoveNext()
                                pr = pr + 1
                            Loop
                        End If
                        ' The opening flag is written through rs_master, so it updates the stored
                        ' product over G_Con, not the dBase files.
                        If noprd = 1 Then
                            rs_master.Fields("opening").Value = True
                            rs_master.Update()
                        End If
                        pms.Mytable8.MoveNext()
                        rs_master.MoveNext()
                    Loop
                End If
                ' Runs only after every batch is copied, merging duplicate batch rows in the stock
                ' table and then in the opening-stock table.
                pmsCommon.pmsMergeDuplicateStockBatchRows(Nothing, True)
                pmsCommon.pmsMergeDuplicateProdStockOpeningBatchRows(Nothing, True)
                MsgBox("Stock Completed")
            End If

            Wait.Hide()

            ' The party counter is read again because the group parties changed the maximum. With
            ' an empty party table it stays at 11, so the first customer becomes party 12.
            ptot = 11
            If pms.Mytable3.RecordCount > 0 Then
                Dim sqlt2 As String = String.Empty
                Dim rs0 As Microsoft.Office.Interop.Access.Dao.Recordset
                sqlt2 = "Select max(party.pcode) As ptot from party"
                rs0 = pms.Db.OpenRecordset(sqlt2, RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(rs0.Fields("pTot").Value) Then
                    ptot = rs0.Fields("pTot").Value
                Else
                    ptot = 11
                End If
            End If

            Dim sflesk As String
            ' An empty answer skips the customer phase entirely.
            sflesk = InputBox("Enter Customer No.")
            If sflesk = "" Then
            Else
                ' Val on the trimmed input keeps the customer number numeric in the SQL; text such
                ' as "abc" becomes 0. Rows come back ordered by customer name, so party codes
                ' follow name order.
                cmd = "select " & PGP_Mst & ".* from " & PGP_Mst & " where cuscisno = " & Val(sflesk.Trim) & " order by cuname"
                rs_TranBatch.Open(cmd, cs, CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)


                If rs_TranBatch.State = ADODB.ObjectStateEnum.adStateOpen Then
                    If rs_TranBatch.RecordCount > 0 Then
                        rs_TranBatch.MoveFirst()
                        Do While Not rs_TranBatch.EOF

                            ' Each customer becomes a party of account type 1 with fixed status
                            ' "Continue" and billing "SaleRate".
                            pms.Mytable3.AddNew()
                            ptot = ptot + 1
                            pms.Mytable3.Fields("pcode").Value = ptot
                            pms.Mytable3.Fields("accounttype").Value = 1
                            pms.Mytable3.Fields("pname").Value = rs_TranBatch.Fields("cuname").Value
                            pms.Mytable3.Fields("status").Value = "Continue"
                            ' Calling ToString turns null text fields into empty strings, while
                            ' the credit days and limit are copied as they are.
                            pms.Mytable3.Fields("address1").Value = rs_TranBatch.Fields("cuaddress1").Value.ToString()
                            pms.Mytable3.Fields("address2").Value = rs_TranBatch.Fields("cuaddress2").Value.ToString()
                            pms.Mytable3.Fields("city").Value = rs_TranBatch.Fields("custation").Value.ToString().Trim()
                            pms.Mytable3.Fields("contactperson").Value = rs_TranBatch.Fields("cuperson").Value.ToString()
                            pms.Mytable3.Fields("pincode").Value = rs_TranBatch.Fields("cupincode").Value.ToString()
                            pms.Mytable3.Fields("phone1").Value = rs_TranBatch.Fields("cuphone").Value.ToString()
                            pms.Mytable3.Fields("dlno").Value = rs_TranBatch.Fields("cudlno").Value.ToString()
                            pms.Mytable3.Fields("cstno").Value = rs_TranBatch.Fields("cucstno").Value.ToString()
                            pms.Mytable3.Fields("bstno").Value = rs_TranBatch.Fields("custno").Value.ToString()
                            pms.Mytable3.Fields("bname").Value = rs_TranBatch.Fields("cubank").Value.ToString()
                            pms.Mytable3.Fields("transport").Value = rs_TranBatch.Fields("cutrans").Value.ToString()
                            pms.Mytable3.Fields("creditdays").Value = rs_TranBatch.Fields("cucreditdy").Value
                            pms.Mytable3.Fields("creditlimit").Value = rs_TranBatch.Fields("cucrlimit").Value
                            pms.Mytable3.Fields("billingon").Value = "SaleRate"
                            pms.Mytable3.Update()
                            rs_TranBatch.MoveNext()
                        Loop
                    End If
                    MsgBox("Party Completed")
                End If
            End If

            ' Restores the group index the rest of the program expects, undoing the switch made
            ' before the import.
            pms.Mytable7.Index = "group1"


            ' The marquee picture and timers come back only when the scrollexpiry parameter is
            ' true; otherwise they stay off as set at the start.
            If GetParameterDataTable("scrollexpiry", False, 0) = False Then
                pms.MDIForm1.Picture1.Visible = False
                pms.MDIForm1.Timer1.Enabled = False
                pms.MDIForm1.Timer2.Enabled = False
            Else
                pms.MDIForm1.Picture1.Visible = True
                pms.MDIForm1.Timer1.Enabled = True
                pms.MDIForm1.Timer2.Enabled = True
                m = pms.MDIForm1.Width
                pmsmarquee.ProcessStart()
            End If
            Exit Sub
ErrPart:
            MsgBox(Err.Description)
            Resume Next
        End If

    End Sub

End Module
