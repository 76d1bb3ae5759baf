' Copies product records from another Access database, picked by the user, into the tables held in
' the module's shared recordsets, together with the parties, groups and units those products need.
' CopyProducts opens the chosen file through DAO and lists its parties of account type 2 in the
' CustomParty dialog. For each party ticked there, it reads that party's products from the source
' file. Mytable3, Mytable8, Mytable7 and Mytable4 are switched to other indexes so they can be
' searched by name during the copy, then switched back at the end. New key numbers come from max
' queries on Db.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Partial Module pms

    Function CopyProducts()
        ' Leaves at once, returning Nothing, when the maintenance check refuses the "Copy
        ' Products" operation.
        If Not JK_CanRunServerDatabaseMaintenance("Copy Products", True) Then Return Nothing

        ' From here on, any runtime error jumps to errhandler, which resumes at the statement
        ' after the failing one. A bad row can therefore be left half copied while the loops carry
        ' on.
        On Error GoTo errhandler
        Dim mysub1 As Integer
        Dim Rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs3 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim cname As String = ""
        Dim sql As String = [String].Empty
        Dim sql2 As String = [String].Empty
        Dim sql3 As String = [String].Empty
        Dim sql4 As String = [String].Empty
        Dim sql5 As String = [String].Empty
        Dim sql6 As String = [String].Empty
        Dim sqlr As String = [String].Empty
        Dim MaxNo As Integer
        Dim FileName As String = [String].Empty


        Dim RsCustomParty As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ii As Integer


        Menu = -101

        MDIForm1.CommonDialog1Open.Filter = "*.accdb"
        MDIForm1.CommonDialog1Open.InitialDirectory = WArea
        MDIForm1.CommonDialog1Open.FileName = "*.accdb"
        ' The dialog's file name starts as the "*.accdb" mask, so that text surviving the dialog
        ' means nothing was chosen and the copy is abandoned.
        MDIForm1.CommonDialog1Open.ShowDialog()

        FileName = MDIForm1.CommonDialog1Open.FileName
        If FileName = "*.accdb" Then Return Nothing

        Dim PartyName As String = String.Empty


        Dim MyWorkspace As Microsoft.Office.Interop.Access.Dao.Workspace
        Dim MyDatabase As Microsoft.Office.Interop.Access.Dao.Database

        MyWorkspace = DAODBEngine_definst.Workspaces(0)
        ' The file is opened non-exclusive and not read-only, using D_pwd as its password in the
        ' DAO connect string.
        MyDatabase = MyWorkspace.OpenDatabase(FileName, False, False, ";pwd=" + D_pwd)


        sql = "select party.* from party where accounttype=2 order by pname"

        ' Source parties of account type 2, sorted by name, fill the first list in the dialog.
        RsCustomParty = MyDatabase.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


        CustomParty.List1.Items.Clear()
        CustomParty.List1.SelectionMode = SelectionMode.MultiSimple

        ' The RecordCount check guards MoveFirst, which raises an error on an empty recordset.
        If RsCustomParty.RecordCount > 0 Then
            RsCustomParty.MoveFirst()
            While RsCustomParty.EOF = False
                CustomParty.List1.Items.Add(RsCustomParty.Fields("pname").Value.ToString.Trim)
                RsCustomParty.MoveNext()
            End While
        End If


        CustomParty.List2.Items.Clear()
        ' Fills a second list with two fixed choices. The copy loop below reads only the
        ' selections in List1.
        CustomParty.List2.SelectionMode = SelectionMode.MultiExtended
        CustomParty.List2.Items.Add("Only Products")
        CustomParty.List2.Items.Add("Products & Rate")


        ' The dialog is modal, so the selections are read only after the user closes it.
        CustomParty.ShowDialog()

        ' These indexes must match the name values passed to Seek below: party name, product name,
        ' group name and unit name.
        Mytable3.Index = "party2"
        Mytable8.Index = "product3"
        Mytable7.Index = "group2"
        Mytable4.Index = "unit2"
        ii = 0
        Dim PartyCode As Integer
        Dim Dlist As ListBox = CustomParty.List1
        Dim Rs5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim UnitNo As Integer
        ' Walks every item of List1 by position and handles only the selected ones.
        While ii < CustomParty.List1.Items.Count
            If Dlist.GetSelected(ii) = True Then
                PartyName = Dlist.GetItemText(Dlist.Items(ii))
                PartyCode = 0

                ' Apostrophes in the name are doubled so the SQL literal stays valid, for example
                ' O'Neil becomes O''Neil.
                sql4 = "select product.* from product where company in (select party.pcode from party where pname='" + Replace(PartyName, "'", "''") + "') order by pname"
                Rs5 = MyDatabase.OpenRecordset(sql4, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                ' A party already in the target keeps its own pcode, and its products are linked
                ' to that code.
                Mytable3.Seek("=", PartyName)
                If Mytable3.NoMatch = False Then
                    PartyCode = Mytable3.Fields("pcode").Value
                Else
                    Mytable3.MoveLast()

                    ' The new party code is one more than the largest pcode in Db. For example, a
                    ' max of 57 gives 58. A Null max, from an empty table, or a max of zero or
                    ' less gives 1.
                    sql2 = "select max(pcode) as asss from party"
                    Rs1 = Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    mysub1 = 0
                    If IsDBNull(Rs1.Fields("asss").Value) = False Then
                        mysub1 = Rs1.Fields("asss").Value
                    End If
                    If mysub1 > 0 Then
                        PartyCode = Rs1.Fields("asss").Value + 1
                    Else
                        PartyCode = 1
                    End If
                    ' The party is added only when the source party has products. Otherwise the
                    ' computed code goes unused.
                    If Rs5.RecordCount > 0 Then
                        Mytable3.AddNew()

                        Mytable3.Fields("pcode").Value = PartyCode
                        Mytable3.Fields("pname").Value = PartyName
                        Mytable3.Fields("accounttype").Value = 2
                        Mytable3.Update()
                    End If

                End If



                If Rs5.RecordCount > 0 Then
                    Rs5.MoveFirst()

                    While Rs5.EOF = False
                        cname = Rs5.Fields("pname").Value
                        Mytable8.Seek("=", cname)
                        ' Products whose name already exists in the target are skipped, so running
                        ' the copy again adds no duplicates by name.
                        If Mytable8.NoMatch = True Then

                            If Mytable8.RecordCount > 0 Then
                                Mytable8.MoveLast()
                            End If

                            ' pno1 numbering follows the same max-plus-one rule: a max of 120
                            ' gives 121, and an empty table gives 1.
                            sql3 = "select max(pno1) as asss from product"
                            Rs4 = Db.OpenRecordset(sql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            mysub1 = 0
                            If IsDBNull(Rs4.Fields("asss").Value) = False Then
                                mysub1 = Rs4.Fields("asss").Value
                            End If
                            If mysub1 > 0 Then
                                MaxNo = Rs4.Fields("asss").Value + 1
                            Else
                                MaxNo = 1
                            End If


                            Mytable8.AddNew()
                            Mytable8.Fields("pno1").Value = MaxNo
                            Mytable8.Fields("pno").Value = Rs5.Fields("pno").Value
                            Mytable8.Fields("pname").Value = Rs5.Fields("pname").Value
                            ' This Seek runs while the product's AddNew is still pending. A
                            ' missing group is added with gno set by the max-plus-one rule.
                            Mytable7.Seek("=", Rs5.Fields("groupname").Value)
                            If Mytable7.NoMatch = True Then
                                If Mytable7.RecordCount > 0 Then
                                    Mytable7.MoveLast()
                                End If

                                sql5 = "select max(gno) as asss from group"
                                Rs3 = Db.OpenRecordset(sql5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                mysub1 = 0
                                If IsDBNull(Rs3.Fields("asss").Value) = False Then
                                    mysub1 = Rs3.Fields("asss").Value
                                End If
                                If mysub1 > 0 Then
                                    mysub1 = Rs3.Fields("asss").Value + 1
                                Else
                                    mysub1 = 1
                                End If
                                Mytable7.AddNew()
                                Mytable7.Fields("gno").Value = mysub1
                                Mytable7.Fields("groupname").Value = Rs5.Fields("groupname").Value
                                Mytable7.Update()
                            End If

                            ' The product keeps the group name as text, whether the group was
                            ' found or just added.
                            Mytable8.Fields("groupname").Value = Rs5.Fields("groupname").Value

                            UnitNo = Rs5.Fields("unit").Value
                            sql6 = "select * from unit where unitno=" + UnitNo.ToString.Trim
                            ' Reads the product's unit row from the source file by its unit
                            ' number.
                            Rs2 = MyDatabase.OpenRecordset(sql6, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


                            ' The next unitno in Db is computed for every new product, but it is
                            ' written only when a unit is actually added below.
                            sqlr = "select max(unitno) as asss from unit"
                            Rs1 = Db.OpenRecordset(sqlr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            mysub1 = 0
                            If IsDBNull(Rs1.Fields("asss").Value) = False Then
                                mysub1 = Rs1.Fields("asss").Value
                            End If
                            If mysub1 > 0 Then
                                mysub1 = Rs1.Fields("asss").Value + 1
                            Else
                                mysub1 = 1
                            End If

                            ' A unit is added only when the source row exists and no target unit
                            ' already has that name.
                            If Rs2.RecordCount > 0 Then
                                Mytable4.Seek("=", Rs2.Fields("unitname").Value)
                                If Mytable4.NoMatch = True Then
                                    Mytable4.AddNew()

                                    Mytable4.Fields("unitno").Value = mysub1
                                    Mytable4.Fields("unitname").Value = Rs2.Fields("unitname").Value
                                    Mytable4.Fields("subhead1").Value = Rs2.Fields("subhead1").Value
                                    Mytable4.Fields("subhead2").Value = Rs2.Fields("subhead2").Value

                                    Mytable4.Update()
                                End If
                            End If
                            ' Unit, packing, scheme and limit values are copied as stored in the
                            ' source. Company is set to the target PartyCode, so the product
                            ' points at the party found or added above.
                            Mytable8.Fields("unit").Value = Rs5.Fields("unit").Value
                            Mytable8.Fields("packing").Value = Rs5.Fields("packing").Value
                            Mytable8.Fields("pack1").Value = Rs5.Fields("pack1").Value
                            Mytable8.Fields("pack2").Value = Rs5.Fields("pack2").Value
                            Mytable8.Fields("company").Value = PartyCode
                            Mytable8.Fields("scheme1").Value = Rs5.Fields("scheme1").Value
                            Mytable8.Fields("scheme2").Value = Rs5.Fields("scheme2").Value
                            Mytable8.Fields("minimum").Value = Rs5.Fields("minimum").Value
                            Mytable8.Fields("maximum").Value = Rs5.Fields("maximum").Value
                            Mytable8.Fields("less").Value = Rs5.Fields("less").Value
                            ' Each rate is formatted to two decimals before it is stored. For
                            ' example, 12.5 becomes "12.50" and 7 becomes "7.00".
                            Mytable8.Fields("purchaserate").Value = Format(Rs5.Fields("purchaserate").Value, "########0.00")
                            Mytable8.Fields("salerate").Value = Format(Rs5.Fields("salerate").Value, "########0.00")

                            Mytable8.Fields("instrate").Value = Format(Rs5.Fields("instrate").Value, "########0.00")
                            Mytable8.Fields("msrrate").Value = Format(Rs5.Fields("msrrate").Value, "########0.00")
                            Mytable8.Fields("mrp").Value = Format(Rs5.Fields("mrp").Value, "########0.00")
                            Mytable8.Fields("traderate").Value = Format(Rs5.Fields("traderate").Value, "########0.00")

                            Mytable8.Fields("purchasetax").Value = Rs5.Fields("purchasetax").Value
                            Mytable8.Fields("saletax").Value = Rs5.Fields("saletax").Value
                            Mytable8.Fields("mfg").Value = Rs5.Fields("mfg").Value
                            Mytable8.Fields("noofcase").Value = Rs5.Fields("noofcase").Value
                            ' Every copied product is marked saleable, whatever the source says.
                            Mytable8.Fields("saleable").Value = True
                            Mytable8.Fields("touttax").Value = Rs5.Fields("touttax").Value
                            Mytable8.Fields("tintax").Value = Rs5.Fields("tintax").Value
                            Mytable8.Fields("commission").Value = Rs5.Fields("commission").Value
                            Mytable8.Fields("flat").Value = Rs5.Fields("flat").Value
                            ' Update commits the pending AddNew. Without it the new product row
                            ' would be discarded.
                            Mytable8.Update()


                        End If
                        ' Advances within the inner loop only, so the same cursor position is
                        ' never processed twice.
                        Rs5.MoveNext()


                    End While
                End If
            End If
            ii += 1
        End While

        ' Restores the indexes the rest of the program uses on these shared recordsets. An error
        ' before this point still reaches here, because of Resume Next.
        Mytable3.Index = "party1"
        Mytable8.Index = "product1"
        Mytable7.Index = "group1"
        Mytable4.Index = "unit1"
        MsgBox("Conversion Of Product Is Completed")

        ' Clears the local references after the completion message has been shown.
        Rs1 = Nothing
        Rs2 = Nothing
        Rs3 = Nothing
        MaxNo = 0
        PartyName = Nothing
        UnitNo = 0
        MyWorkspace = Nothing
        MyDatabase = Nothing
        RsCustomParty = Nothing
        Rs5 = Nothing
        Rs4 = Nothing
        cname = Nothing
        sql = Nothing
        sqlr = Nothing
        sql4 = Nothing
        sql2 = Nothing
        sql6 = Nothing
        sql5 = Nothing
        sql3 = Nothing
        mysub1 = 0
        PartyCode = 0
        ii = 0
        FileName = Nothing
        PartyName = Nothing
        Exit Function
errhandler:
        ' Execution continues at the statement after the one that raised the error, with no
        ' message and no rollback.
        Resume Next
    End Function


End Module
