' Copies products from another Access database, chosen by the user, into the current one, for the
' source companies (party rows with account type 2) the user ticks in a dialog. The source file is
' opened and its company names fill the dialog. For each ticked company, a local party is found by
' name or created. Each source product whose name is not yet local is then added, with any missing
' group or unit record added first. The shared recordsets Mytable3, Mytable8, Mytable7 and
' Mytable4 are switched to the indexes used for name seeks during the copy and switched back at
' the end. New key numbers are the local maximum plus one.
Imports Ionic.Zip
Imports Microsoft.Office.Interop
Imports System.Net.HttpWebRequest
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop.Word
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MANTRA.MFS100
Imports ZXing
Imports System.Net.Mail
Imports ELDETRO.Module1
Partial Module pms

    Function CopyProducts_Multiutility()

        ' Returns before any dialog or database work if the maintenance check reports false.
        If JK_CanRunServerDatabaseMaintenance("Copy Products", True) = False Then
            Exit Function
        End If

        ' Together with Resume Next at Err1, any failing statement is skipped and execution
        ' carries on with the next one. A failed lookup or insert therefore does not stop the loop
        ' over companies and products.
        On Error GoTo Err1
        Dim mytable12 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Mytable13 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Mytable14 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim k As Integer
        Dim Mytable10 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mytable9 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mytable11 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim g, pno1, pcode, unitno As Integer
        Dim b1, v, Sql, Sql1, Sql2, Sql3, Sql5, Sql7, Sql8 As String
        Menu = -101

        ' The filename is preset to the filter pattern so the check below can tell whether the
        ' dialog returned without a file being picked.
        MDIForm1.CommonDialog1Open.Filter = "*.accdb"
        MDIForm1.CommonDialog1Open.InitialDirectory = ELDETRO.Module1.WArea
        MDIForm1.CommonDialog1Open.FileName = "*.accdb"
        MDIForm1.CommonDialog1Open.ShowDialog()
        v = MDIForm1.CommonDialog1Open.FileName

        ' If the filename is still the pattern, no database was chosen and nothing is copied.
        If v = "*.accdb" Then
            Exit Function


        End If

        Dim b As String = String.Empty

        Dim ws1 As Microsoft.Office.Interop.Access.Dao.Workspace
        ws1 = DAODBEngine_definst.Workspaces(0)
        Dim Dbs As Microsoft.Office.Interop.Access.Dao.Database
        ' Opens the chosen source file with the same password string used in D_pwd. All later
        ' reads from the source go through Dbs, and all number lookups for new keys go through Db.
        Dbs = ws1.OpenDatabase(v, False, False, ";pwd=" & D_pwd)


        ' Only account type 2 parties are listed, sorted by name. Their names are the keys matched
        ' against local parties below.
        Sql = "select party.* from party where accounttype=2 order by pname"
        Dim Mytable15 As Microsoft.Office.Interop.Access.Dao.Recordset
        Mytable15 = Dbs.OpenRecordset(Sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ModFunctions.CustomParty.List1.Items.Clear()
        ' MultiSimple lets each click toggle an item, so several companies can be ticked.
        ModFunctions.CustomParty.List1.SelectionMode = SelectionMode.MultiSimple
        If Mytable15.RecordCount > 0 Then

            Mytable15.MoveFirst()
            Do While Mytable15.EOF = False
                ModFunctions.CustomParty.List1.Items.Add(Mytable15.Fields("pname").Value.ToString.Trim)
                Mytable15.MoveNext()
            Loop
        End If
        ModFunctions.CustomParty.List2.Items.Clear()
        ModFunctions.CustomParty.List2.SelectionMode = SelectionMode.MultiExtended
        ModFunctions.CustomParty.List2.Items.Add("Only Products")
        ModFunctions.CustomParty.List2.Items.Add("Products & Rate")
        ' Shown modally, so the selection state of List1 is read only after the user closes the
        ' dialog.
        ModFunctions.CustomParty.ShowDialog()

        ' These index names are set so that each Seek below matches on the name value passed to
        ' it. The original indexes are restored after the loop.
        Mytable3.Index = "party2"
        Mytable8.Index = "product3"
        Mytable7.Index = "group2"
        Mytable4.Index = "unit2"
        k = 0
        Dim cb1 As ListBox = ModFunctions.CustomParty.List1
        ' Walks every list position by index and acts only on selected items.
        Do While k < ModFunctions.CustomParty.List1.Items.Count

            If cb1.GetSelected(k) = True Then
                b = cb1.GetItemText(cb1.Items(k))
                pcode = 0
                ' Fetches the source products whose company field equals the pcode of the source
                ' party with this name. Apostrophes are doubled for the SQL literal, so O'Neil
                ' becomes O''Neil.
                Sql2 = "select product.* from product where company in (select party.pcode from party where pname='" & b.Replace("'", "''") & "') order by pname"
                Mytable10 = Dbs.OpenRecordset(Sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' A local party with the same name keeps its existing pcode, and that pcode is
                ' stamped on the copied products.
                Mytable3.Seek("=", b)
                If Not Mytable3.NoMatch Then
                    pcode = Mytable3.Fields("pcode").Value
                Else
                    Mytable3.MoveLast()
                    ' The next pcode is the local maximum plus one. For example, a maximum of 41
                    ' gives 42, while a null or zero maximum gives 1.
                    Sql8 = "select max(pcode) as asss from party"
                    mytable9 = Db.OpenRecordset(Sql8, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    g = 0
                    If Not IsDBNull(mytable9.Fields("asss").Value) Then
                        g = (mytable9.Fields("asss").Value)
                    End If
                    If g > 0 Then
                        pcode = CInt(mytable9.Fields("asss").Value + 1)
                    Else
                        pcode = 1
                    End If
                    ' The new party row is written only when the source company has products.
                    ' Otherwise the computed pcode goes unused, because the product loop below
                    ' does not run.
                    If Mytable10.RecordCount > 0 Then
                        Mytable3.AddNew()
                        Mytable3.Fields("pcode").Value = pcode
                        Mytable3.Fields("pname").Value = b
                        Mytable3.Fields("accounttype").Value = 2
                        ' Update commits the row begun by AddNew.
                        Mytable3.Update(1)
                    End If
                End If

                If Mytable10.RecordCount > 0 Then
                    Mytable10.MoveFirst()
                    Do While Mytable10.EOF = False
                        b1 = Mytable10.Fields("pname").Value
                        ' Products are matched by name. An existing local product is left
                        ' untouched, so rates and fields are never overwritten, and only missing
                        ' names are inserted.
                        Mytable8.Seek("=", b1)
                        If Mytable8.NoMatch Then
                            If Mytable8.RecordCount > 0 Then
                                Mytable8.MoveLast()
                            End If
                            ' pno1 is renumbered locally as max plus one, or 1 when the table has
                            ' no positive maximum. pno is copied from the source unchanged.
                            Sql7 = "select max(pno1) as asss from product"
                            mytable11 = Db.OpenRecordset(Sql7, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            g = 0
                            If Not IsDBNull(mytable11.Fields("asss").Value) Then
                                g = (mytable11.Fields("asss").Value)
                            End If
                            If g > 0 Then
                                pno1 = CInt(mytable11.Fields("asss").Value + 1)
                            Else
                                pno1 = 1
                            End If
                            Mytable8.AddNew()
                            Mytable8.Fields("pno1").Value = pno1
                            Mytable8.Fields("pno").Value = Mytable10.Fields("pno").Value
                            Mytable8.Fields("pname").Value = Mytable10.Fields("pname").Value
                            ' Groups are matched by name. A missing group gets gno equal to the
                            ' local max gno plus one. The product itself stores the group name,
                            ' not the number.
                            Mytable7.Seek("=", Mytable10.Fields("groupname").Value)

                            If Mytable7.NoMatch Then
                                If Mytable7.RecordCount > 0 Then
                                    Mytable7.MoveLast()
                                End If
                                ' The table name is bracketed because group is a reserved word in
                                ' Access SQL.
                                Sql5 = "select max(gno) as asss from [group]"
                                Mytable14 = Db.OpenRecordset(Sql5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                g = 0
                                If Not IsDBNull(Mytable14.Fields("asss").Value) Then
                                    g = (Mytable14.Fields("asss").Value)
                                End If
                                If g > 0 Then
                                    g = CInt(Mytable14.Fields("asss").Value + 1)
                                Else
                                    g = 1
                                End If
                                Mytable7.AddNew()
                                Mytable7.Fields("gno").Value = g
                                Mytable7.Fields("groupname").Value = Mytable10.Fields("groupname").Value
                                Mytable7.Update(1)
                            End If
                            Mytable8.Fields("groupname").Value = Mytable10.Fields("groupname").Value
                            unitno = Mytable10.Fields("unit").Value
                            ' Reads the source unit row for this product's unit number so its name
                            ' and subheads can be copied.
                            Sql3 = "select * from unit where unitno=" & unitno.ToString.Trim
                            Mytable13 = Dbs.OpenRecordset(Sql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            ' Computes the next free local unitno in advance. It is used only if
                            ' the unit name is not found locally.
                            Sql1 = "select max(unitno) as asss from unit"
                            mytable12 = Db.OpenRecordset(Sql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            g = 0
                            If Not IsDBNull(mytable12.Fields("asss").Value) Then
                                g = (mytable12.Fields("asss").Value)
                            End If
                            If g > 0 Then
                                g = CInt(mytable12.Fields("asss").Value + 1)
                            Else
                                g = 1
                            End If

                            ' If the source has no unit row with that number, no unit is inserted.
                            If Mytable13.RecordCount > 0 Then
                                Mytable4.Seek("=", Mytable13.Fields("unitname").Value)

                                If Mytable4.NoMatch Then
                                    Mytable4.AddNew()
                                    Mytable4.Fields("unitno").Value = g
                                    Mytable4.Fields("unitname").Value = Mytable13.Fields("unitname").Value
                                    Mytable4.Fields("subhead1").Value = Mytable13.Fields("subhead1").Value
                                    Mytable4.Fields("subhead2").Value = Mytable13.Fields("subhead2").Value
                                    Mytable4.Update(1)
                                End If
                            End If
                            ' The unit number is copied unchanged from the source product.
                            Mytable8.Fields("unit").Value = Mytable10.Fields("unit").Value
                            Mytable8.Fields("packing").Value = Mytable10.Fields("packing").Value
                            Mytable8.Fields("pack1").Value = Mytable10.Fields("pack1").Value
                            Mytable8.Fields("pack2").Value = Mytable10.Fields("pack2").Value
                            ' company is set to the local pcode found or created above, linking
                            ' the product to the local party.
                            Mytable8.Fields("company").Value = pcode
                            Mytable8.Fields("scheme1").Value = Mytable10.Fields("scheme1").Value
                            Mytable8.Fields("scheme2").Value = Mytable10.Fields("scheme2").Value
                            Mytable8.Fields("minimum").Value = Mytable10.Fields("minimum").Value
                            Mytable8.Fields("maximum").Value = Mytable10.Fields("maximum").Value
                            Mytable8.Fields("less").Value = Mytable10.Fields("less").Value
                            ' Rates are written as text with two decimals and at least one integer
                            ' digit. For example, 12.5 becomes "12.50" and 0.5 becomes "0.50".
                            Mytable8.Fields("purchaserate").Value = Format(Mytable10.Fields("purchaserate").Value, "########0.00")
                            Mytable8.Fields("salerate").Value = Format(Mytable10.Fields("salerate").Value, "########0.00")
                            Mytable8.Fields("instrate").Value = Format(Mytable10.Fields("instrate").Value, "########0.00")
                            Mytable8.Fields("msrrate").Value = Format(Mytable10.Fields("msrrate").Value, "########0.00")
                            Mytable8.Fields("mrp").Value = Format(Mytable10.Fields("mrp").Value, "########0.00")
                            Mytable8.Fields("traderate").Value = Format(Mytable10.Fields("traderate").Value, "########0.00")
                            Mytable8.Fields("purchasetax").Value = Mytable10.Fields("purchasetax").Value
                            Mytable8.Fields("saletax").Value = Mytable10.Fields("saletax").Value
                            Mytable8.Fields("mfg").Value = Mytable10.Fields("mfg").Value
                            Mytable8.Fields("noofcase").Value = Mytable10.Fields("noofcase").Value
                            ' Every copied product is marked saleable, whatever the source value.
                            Mytable8.Fields("saleable").Value = True
                            Mytable8.Fields("touttax").Value = Mytable10.Fields("touttax").Value
                            Mytable8.Fields("tintax").Value = Mytable10.Fields("tintax").Value
                            Mytable8.Fields("commission").Value = Mytable10.Fields("commission").Value
                            Mytable8.Fields("flat").Value = Mytable10.Fields("flat").Value
                            Mytable8.Update(1)

                        End If
                        ' Advances to the next source product whether or not it was inserted.
                        Mytable10.MoveNext()
                    Loop
                End If
            End If
            k = k + 1
        Loop

        ' Restores the indexes that were replaced before the loop, leaving the shared recordsets
        ' as other code expects them.
        Mytable3.Index = "party1"
        Mytable8.Index = "product1"
        Mytable7.Index = "group1"
        Mytable4.Index = "unit1"
        MsgBox("Conversion Of Product Is Completed")
        ' Clears the local references. The source database object is dereferenced here rather than
        ' closed explicitly.
        mytable12 = Nothing
        Mytable13 = Nothing
        Mytable14 = Nothing
        pno1 = Nothing
        b = Nothing
        unitno = Nothing
        ws1 = Nothing
        Dbs = Nothing
        Mytable15 = Nothing
        Mytable10 = Nothing
        mytable11 = Nothing
        b1 = Nothing
        Sql = Nothing
        Sql1 = Nothing
        Sql2 = Nothing
        Sql8 = Nothing
        Sql3 = Nothing
        Sql5 = Nothing
        Sql7 = Nothing
        g = Nothing
        mytable9 = Nothing
        pcode = Nothing
        k = Nothing
        v = Nothing
        b = Nothing
        Exit Function
Err1:
        ' Skips the failing statement and continues after it. This is how errors anywhere in the
        ' function are handled.
        Resume Next

    End Function

End Module
