' Copies chosen product rows from another Access database into the open one, adding any missing
' group and unit rows, and separately builds number wording in a shared string.
' CopyProductsOProduct lets the user pick an .accdb file and lists its products by name in
' CustomParty. It then walks that same ordered recordset in step with the list indexes, so each
' selected entry matches the source row under the cursor. Around the copy it switches the shared
' Mytable indexes to name-based keys and restores the first indexes afterwards. conv only appends
' to the module-level rps, so callers must call it in the order the words should read.
Imports Microsoft.Office.Interop.Access
Partial Module pms

    Public Function CopyProductsOProduct()
        With MDIForm1
            ' When the maintenance check returns False, control jumps to predisplaycancel and the
            ' function ends before any dialog opens or any table is touched.
            If JK_CanRunServerDatabaseMaintenance("Copy Product Records", True) = False Then GoTo predisplaycancel

            ' From here on every runtime error goes to ErrHandler, which resumes at the following
            ' statement, so a failing step is skipped rather than stopping the copy.
            On Error GoTo ErrHandler
            Dim Q1 As String = String.Empty
            Dim q2 As String = String.Empty
            Dim Q3 As String = String.Empty
            Dim q4 As String = String.Empty
            Dim Uno As Integer
            Dim TB2 As Dao.Recordset
            Dim MyUnit As Dao.Recordset
            Dim tbss2 As Dao.Recordset
            Dim TBSs3 As Dao.Recordset
            Dim Mm As Integer
            Dim Hh As Integer
            Dim TmpAreaStr1 As String = String.Empty
            Menu = -101
            .CommonDialog1Open.Filter = "*.accdb"
            .CommonDialog1Open.InitialDirectory = WArea
            .CommonDialog1Open.FileName = "*.accdb"
            .CommonDialog1Open.ShowDialog()

            TmpAreaStr1 = .CommonDialog1Open.FileName
            ' If the file name is still the filter pattern, no file was picked, so the function
            ' returns before opening any database.
            If TmpAreaStr1 = "*.accdb" Then
                Exit Function
            End If
            Dim DBTMP As Dao.Database
            Dim WorkSPaceTMP As Dao.Workspace
            WorkSPaceTMP = DAODBEngine_definst.Workspaces(0)
            ' Opens the picked file with the D_pwd password, not exclusive and not read-only.
            DBTMP = WorkSPaceTMP.OpenDatabase(TmpAreaStr1, False, False, ";pwd=" + D_pwd)
            ' The order by pname matters: List1 is filled in this order and later read with the
            ' same cursor, so list index Hh points at the Hh-th row.
            Q1 = "select product.* from product order by pname"
            TB2 = DBTMP.OpenRecordset(Q1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            CustomParty.List1.Items.Clear()
            CustomParty.List1.SelectionMode = SelectionMode.MultiSimple
            If TB2.RecordCount > 0 Then
                TB2.MoveFirst()
                Do While Not TB2.EOF
                    CustomParty.List1.Items.Add(TB2.Fields("pname").Value.ToString.Trim)
                    TB2.MoveNext()
                Loop
            End If
            CustomParty.List2.Items.Clear()
            CustomParty.List2.SelectionMode = SelectionMode.MultiSimple
            CustomParty.List2.Items.Add("Only Products")
            CustomParty.List2.Items.Add("Products & Rate")
            CustomParty.ShowDialog()

            ' These indexes let the Seek calls below match on group and unit names. They are
            ' switched back after the loop.
            Mytable3.Index = "party2"
            Mytable8.Index = "product3"
            Mytable7.Index = "group2"
            Mytable4.Index = "unit2"
            Dim cmp As Integer
            If TB2.RecordCount > 0 Then TB2.MoveFirst()
            Hh = 0
            ' TB2.MoveNext runs for every list entry, selected or not, which keeps the cursor
            ' aligned with Hh. Example: with entries 0 and 2 selected, only the first and third
            ' rows by pname are written.
            Do While Hh < CustomParty.List1.Items.Count
                If CustomParty.List1.GetSelected(Hh) = True Then
                    ' Looks up the source product's group by name. A new group row is added only
                    ' when no match exists.
                    Mytable7.Seek("=", TB2.Fields("groupname").Value)
                    If Mytable7.NoMatch = True Then
                        If Mytable7.RecordCount > 0 Then Mytable7.MoveLast()
                        ' The new gno is max plus one. It is 1 when the table is empty (max is
                        ' Null) or the max is zero or less. Example: a max of 7 gives 8.
                        q2 = "select max(gno) as asss from group"
                        tbss2 = Db.OpenRecordset(q2, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        Mm = 0
                        If Not IsDBNull(tbss2.Fields("asss").Value) Then
                            Mm = tbss2.Fields("asss").Value
                        End If
                        If Mm > 0 Then
                            Mm = tbss2.Fields("asss").Value + 1
                        Else
                            Mm = 1
                        End If
                        Mytable7.AddNew()
                        Mytable7.Fields("gno").Value = Mm
                        Mytable7.Fields("groupname").Value = TB2.Fields("groupname").Value
                        Mytable7.Update()
                    End If
                    Mytable8.Fields("groupname").Value = TB2.Fields("groupname").Value
                    ' The source unit number finds the matching unit row in the source database,
                    ' not in the open one.
                    Uno = TB2.Fields("unit").Value
                    Q3 = "select * from unit where unitno=" & Uno.ToString.Trim
                    MyUnit = DBTMP.OpenRecordset(Q3, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' The next free unitno is worked out the same way as gno. This runs for every
                    ' selected product, whether or not a unit is added.
                    q4 = "select max(unitno) as asss from unit"
                    TBSs3 = Db.OpenRecordset(q4, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Mm = 0
                    If Not IsDBNull(TBSs3.Fields("asss").Value) Then
                        Mm = TBSs3.Fields("asss").Value
                    End If
                    If Mm > 0 Then
                        Mm = TBSs3.Fields("asss").Value + 1
                    Else
                        Mm = 1
                    End If
                    ' A unit row is added only when the source has the unit and no row with that
                    ' unitname exists here. It takes the number Mm and copies the source names and
                    ' subheads.
                    If MyUnit.RecordCount > 0 Then
                        Mytable4.Seek("=", MyUnit.Fields("unitname").Value)
                        If Mytable4.NoMatch = True Then
                            Mytable4.AddNew()
                            Mytable4.Fields("unitno").Value = Mm
                            Mytable4.Fields("unitname").Value = MyUnit.Fields("unitname").Value
                            Mytable4.Fields("subhead1").Value = MyUnit.Fields("subhead1").Value
                            Mytable4.Fields("subhead2").Value = MyUnit.Fields("subhead2").Value
                            Mytable4.Update()

                        End If

                    End If
                    ' The product keeps the source database's unit number exactly as read.
                    Mytable8.Fields("unit").Value = TB2.Fields("unit").Value
                    Mytable8.Fields("packing").Value = TB2.Fields("packing").Value
                    Mytable8.Fields("pack1").Value = TB2.Fields("pack1").Value
                    Mytable8.Fields("pack2").Value = TB2.Fields("pack2").Value
                    ' cmp is never assigned in this function, so this writes its default of 0.
                    Mytable8.Fields("company").Value = cmp
                    Mytable8.Fields("scheme1").Value = TB2.Fields("scheme1").Value
                    Mytable8.Fields("scheme2").Value = TB2.Fields("scheme2").Value
                    Mytable8.Fields("minimum").Value = TB2.Fields("minimum").Value
                    Mytable8.Fields("maximum").Value = TB2.Fields("maximum").Value
                    Mytable8.Fields("less").Value = TB2.Fields("less").Value
                    ' Each rate goes through Format with two decimals before it is stored. For
                    ' example, 12.5 becomes "12.50".
                    Mytable8.Fields("purchaserate").Value = Format(TB2.Fields("purchaserate").Value, "########0.00")
                    Mytable8.Fields("salerate").Value = Format(TB2.Fields("salerate").Value, "########0.00")
                    Mytable8.Fields("instrate").Value = Format(TB2.Fields("instrate").Value, "########0.00")
                    Mytable8.Fields("msrrate").Value = Format(TB2.Fields("msrrate").Value, "########0.00")
                    Mytable8.Fields("mrp").Value = Format(TB2.Fields("mrp").Value, "########0.00")
                    Mytable8.Fields("traderate").Value = Format(TB2.Fields("traderate").Value, "########0.00")
                    Mytable8.Fields("purchasetax").Value = TB2.Fields("purchasetax").Value
                    Mytable8.Fields("saletax").Value = TB2.Fields("saletax").Value
                    Mytable8.Fields("mfg").Value = TB2.Fields("mfg").Value
                    Mytable8.Fields("noofcase").Value = TB2.Fields("noofcase").Value
                    ' Every copied product is marked saleable, whatever the source row holds.
                    Mytable8.Fields("saleable").Value = True
                    Mytable8.Fields("touttax").Value = TB2.Fields("touttax").Value
                    Mytable8.Fields("tintax").Value = TB2.Fields("tintax").Value
                    Mytable8.Fields("commission").Value = TB2.Fields("commission").Value
                    Mytable8.Fields("flat").Value = TB2.Fields("flat").Value
                    Mytable8.Update()
                End If
                TB2.MoveNext()
                Hh += 1
            Loop
            ' Restores the first index on each shared table so later Seek calls elsewhere use
            ' their usual keys.
            Mytable3.Index = "party1"
            Mytable8.Index = "product1"
            Mytable7.Index = "group1"
            Mytable4.Index = "unit1"
            ' The message appears even if earlier steps failed, because ErrHandler resumes past
            ' errors.
            MsgBox("Conversion Of Product Is Completed")
            cmp = Nothing
            TBSs3 = Nothing
            MyUnit = Nothing
            Q1 = Nothing
            Mm = Nothing
            tbss2 = Nothing
            Hh = Nothing
            TmpAreaStr1 = Nothing
            WorkSPaceTMP = Nothing
            DBTMP = Nothing
            TB2 = Nothing
            Q1 = Nothing
            q2 = Nothing
            Q3 = Nothing
            q4 = Nothing
            Exit Function

' Resume Next goes back to the statement after the one that failed. Inside the loop, the rest of
' that product's steps and the MoveNext still run.
ErrHandler:
            Resume Next
' Reached only through the GoTo when the maintenance check fails.
predisplaycancel:
            Exit Function
        End With
    End Function
    ''' <summary>
    ''' Appends a space and the English word for F to rps. Only 1 to 20 and the tens 30 to 90 have
    ''' words; any other value, such as 0, 25 or 100, leaves rps unchanged. The function sets no
    ''' return value. A caller can build 45 from two calls, 40 then 5, which turns an empty rps into
    ''' " Forty Five".
    ''' </summary>
    Public Function conv(ByVal F As Short)


        On Error Resume Next
        Select Case F
            Case 1
                rps = rps & " " & "One"
            Case 2
                rps = rps & " " & "Two"
            Case 3
                rps = rps & " " & "Three"
            Case 4
                rps = rps & " " & "Four"
            Case 5
                rps = rps & " " & "Five"
            Case 6
                rps = rps & " " & "Six"
            Case 7
                rps = rps & " " & "Seven"
            Case 8
                rps = rps & " " & "Eight"
            Case 9
                rps = rps & " " & "Nine"
            Case 10
                rps = rps & " " & "Ten"
            Case 11
                rps = rps & " " & "Eleven"
            Case 12
                rps = rps & " " & "Twelve"
            Case 13
                rps = rps & " " & "Thirteen"
            Case 14
                rps = rps & " " & "Fourteen"
            Case 15
                rps = rps & " " & "Fifteen"
            Case 16
                rps = rps & " " & "Sixteen"
            Case 17
                rps = rps & " " & "Seventeen"
            Case 18
                rps = rps & " " & "Eighteen"
            Case 19
                rps = rps & " " & "Nineteen"
            Case 20
                rps = rps & " " & "Twenty"
            Case 30
                rps = rps & " " & "Thirty"
            Case 40
                rps = rps & " " & "Forty"
            Case 50
                rps = rps & " " & "Fifty"
            Case 60
                rps = rps & " " & "Sixty"
            Case 70
                rps = rps & " " & "Seventy"
            Case 80
                rps = rps & " " & "Eighty"
            Case 90
                rps = rps & " " & "Ninety"
        End Select
    End Function

End Module
