Imports System.Windows.Forms
Imports ELDETRO

' Settlement entries (issue 10, JOBS.md §2 D): each screen is opened the way its menu handler opens it (the …Load
' routine after the menu code), two items are added with the screen's own Add button, the screen's Accept button
' saves, and the header, detail and stock rows are read back from the company file; the saved number typed into
' the number box of a freshly opened screen reads it back for edit (Text5_TextChanged → HoldEditRead /
' ReleaseEditRead / ReplaceOutEditRead).
' - Settlement > Stock Hold (mnusethold_Click → Form3107, HoldLoad; Command2 → HoldAdd)
' - Settlement > Stock Release (mnurptstockrelease_Click → Form3109, ReleaseLoad; Command2 → ReleaseAdd)
' - Settlement > Replacement Out (mnusetreplout_Click → Form4103, ReplaceOutLoad; Command2 → ReplaceOutAdd)
' - Settlement > Transfer Out > New (mnusetttraoutent_Click → Form1101, TransferOutLoad; Command2 → TransferOutAdd)
Public Class SettlementEntryTests
    ' A company as the program opens it (pms.Dbopen), in its financial year, with two products in stock.
    Private Shared Sub OpenCompanyWithTwoProducts()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, city, statecode, debit, credit) Values (5, 'Ram Medicals', 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into taxplan (taxname, percent, orderby, applicablefor) Values ('GST 12', 12, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (2, 'Beta Syrup', 1, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B1', 5, 60, 50, 40)")
        pms.Dbopen()
    End Sub

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found As New List(Of String)
        Dim rs = pms.Db.OpenRecordset(sql)
        Do Until rs.EOF
            Dim cells As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                cells.Add(Convert.ToString(rs.Fields(i).Value))
            Next
            found.Add(String.Join("|", cells))
            rs.MoveNext()
        Loop
        Return found
    End Function

    ' A fresh screen (opened by load) with the saved number typed in: its button caption and the batch column of
    ' its item grid (rows 1 on). Closing it asks about the number's reservation.
    Private Shared Function Reopened(frm As Object, load As Action(Of Object)) As String
        Using New ModalAnswers()
            load(frm)
            frm.Text5.Text = "1"
            Dim found = frm.Command2.Text
            For r = 1 To frm.ListGrid.Rows - 1
                found &= "|" & frm.ListGrid.get_TextMatrix(r, 2)
            Next
            frm.Close()
            Return found
        End Using
    End Function

    ' The item boxes as the product and batch pickers leave them, then the screen's Add button.
    Private Shared Sub AddItems(frm As Object, ParamArray items As String()())
        For Each item In items
            frm.TextPrd.Text = item(0) : frm.TextPrd.AccessibleDescription = item(1) : frm.Text70.Text = item(1)
            frm.Text13.Text = item(2) : frm.Text23.Text = item(3) : frm.Text8.Text = item(4)
            frm.Command1.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub StockHoldSavesHeaderDetailsAndTakesTheQuantityOutOfStock()
        OpenCompanyWithTwoProducts()
        Dim frm As New Form3107
        frm.Text6.Text = Format(Now, "dd/MM/yyyy")
        pms.Menu3107 = 201
        HoldLoad(frm)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Text5.Text = "1"
            AddItems(frm, {"Alpha Tab", "1", "A1", "3", "8"}, {"Beta Syrup", "2", "B1", "2", "40"})
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
            frm.Close()
        End Using

        Assert.Equal({"1|2|104"}, Rows("Select invno, noitem, total From hold"))
        Assert.Equal({"1|1|A1|3|8|24", "1|2|B1|2|40|80"}, Rows("Select invno, pno1, batchno, quantity, rate, amount From holddetail Order By pno1"))
        Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
        Assert.Equal("&Modify|A1|B1", Reopened(New Form3107, Sub(f) HoldLoad(f)))
    End Sub

    <Fact>
    Public Sub StockReleaseSavesHeaderDetailsAndPutsTheQuantityBackInStock()
        OpenCompanyWithTwoProducts()
        pms.Menu3109 = 201
        Dim frm As New Form3109
        ReleaseLoad(frm)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Text5.Text = "1"
            AddItems(frm, {"Alpha Tab", "1", "A1", "3", "8"}, {"Beta Syrup", "2", "B1", "2", "40"})
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
            frm.Close()
        End Using

        Assert.Equal({"1|2|104"}, Rows("Select invno, noitem, total From [release]"))
        Assert.Equal({"1|1|A1|3|8|24", "1|2|B1|2|40|80"}, Rows("Select invno, pno1, batchno, quantity, rate, amount From releasedetail Order By pno1"))
        Assert.Equal({"1|A1|13", "2|B1|7"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
        Assert.Equal("&Modify|A1|B1", Reopened(New Form3109, Sub(f) ReleaseLoad(f)))
    End Sub

    <Fact>
    Public Sub ReplacementOutSavesHeaderDetailsTakesStockAndDebitsTheParty()
        OpenCompanyWithTwoProducts()
        Dim frm As New Form4103
        frm.Text6.Text = Format(Now, "dd/MM/yyyy")
        pms.Menu4103 = 201
        ReplaceOutLoad(frm, 0)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Text5.Text = "1"
            frm.txtParty.Text = "Ram Medicals" : frm.txtPcode.Text = "5"
            frm.Combo9.Text = "Credit"
            For Each item In {({"Alpha Tab", "1", "A1", "3", "8"}), ({"Beta Syrup", "2", "B1", "2", "40"})}
                frm.txtPrd.Text = item(0) : frm.txtPno.Text = item(1) : frm.Text13.Text = item(2)
                frm.Text23.Text = item(3) : frm.Text8.Text = item(4) : frm.Text9.Text = CStr(Val(item(3)) * Val(item(4)))
                frm.Combo10.Text = "GST 12"
                frm.Command1.PerformClick()
            Next
            frm.Text14.Text = "104"
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
            frm.Close()
        End Using

        Assert.Equal({"1|5|2|104"}, Rows("Select invno, pcode, noitem, gross From replaceout"))
        Assert.Equal({"1|1|A1|3|8|24", "1|2|B1|2|40|80"}, Rows("Select invno, pno1, batchno, quantity, rate, amount From replaceoutdetail Order By pno1"))
        Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
        Assert.Equal({"104"}, Rows("Select debit From party Where pcode = 5"))
        Using New ModalAnswers()
            Dim edit As New Form4103
            ReplaceOutLoad(edit, 0)
            edit.Text5.Text = "1"
            Assert.Equal("&Modify|Ram Medicals|A1|B1", edit.Command2.Text & "|" & edit.txtParty.Text & "|" & String.Join("|", edit.List3.Items.Cast(Of Object)()))
            edit.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TransferOutSavesHeaderDetailsAndTakesTheQuantityOutOfStock()
        OpenCompanyWithTwoProducts()
        pmsLockTOUTEntry_Reg = 0   ' a fresh company is inside its demo period: transfer out is not locked
        pms.Menu1101 = 201
        pms.MDIForm1 = New MDIFormNew   ' the screen makes itself a child of the main window
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form1101
            TransferOutLoad(frm, 0)
            frm.Text5.Text = "1"
            frm.TextParty.Text = "Ram Medicals 5"
            frm.txtCommon(5).Text = "09"
            frm.Combo9.Text = "Credit"
            For Each item In {({"Alpha Tab", "1", "A1", "3", "8"}), ({"Beta Syrup", "2", "B1", "2", "40"})}
                frm.TextPrd.Text = item(0) : frm.TextPrd.AccessibleDescription = item(1) : frm.Text13.Text = item(2)
                frm.Text23.Text = item(3) : frm.Text8.Text = item(4)
                frm.Combo10.Focus() : Application.DoEvents() : frm.Combo10.Text = "GST 12"
                frm.Command1.PerformClick()
            Next
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
        End Using

        Assert.Equal({"1|5|104"}, Rows("Select invno, pcode, gross From transferout"))
        Assert.Equal({"1|1|A1|3", "1|2|B1|2"}, Rows("Select invno, pno1, batchno, quantity From transferoutdetail Order By pno1"))
        Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
    End Sub

    ' Settlement > Stock Shortage, lines typed: a click on the product box (the first line) or Enter in it (the next)
    ' opens the product list, the product taken (Return) opens its batch list, the batch taken (Return) leaves the
    ' cursor in the quantity box with the batch; PageDown there adds the line (Command1). Then Accept (Command2 →
    ' ShortageAdd).
    <Fact>
    Public Sub StockShortageLinesEnteredByKeyboardAreSaved()
        OpenCompanyWithTwoProducts()
        Dim main As New Form With {.IsMdiContainer = True}
        main.Show()
        pms.MDIForm1 = main
        Dim frm As New Form3105
        frm.Text6.Text = Format(Now, "dd/MM/yyyy")
        pms.Menu3105 = 201
        ShortageLoad(frm)
        frm.Show()
        Dim productRow As Integer
        Using pick As New Timer With {.Interval = 50}
            AddHandler pick.Tick, Sub()
                                      For Each shown As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                                          If TypeOf shown Is SK_FrmMulticolSelection Then
                                              CType(shown, SK_FrmMulticolSelection).MSHFlexGrid1.Row = productRow
                                              shown.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shown, {New KeyEventArgs(Keys.Return)})
                                          ElseIf TypeOf shown Is asFrmBatchList Then
                                              shown.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shown, {New Message(), Keys.Return})
                                          End If
                                      Next
                                  End Sub
            pick.Start()
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Text5.Text = "1"
                For Each item In {({"1", "Alpha Tab", "A1", "3", "8"}), ({"2", "Beta Syrup", "B1", "2", "40"})}
                    productRow = CInt(item(0))
                    If frm.ActiveControl Is frm.TextPrd Then
                        frm.TextPrd.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.TextPrd, {New KeyPressEventArgs(ChrW(13))})
                    Else
                        ' A click on the product box (its mouse button pressed and let go).
                        For Each msg In {&H201, &H202}
                            frm.TextPrd.GetType().GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.TextPrd, {Message.Create(frm.TextPrd.Handle, msg, New IntPtr(If(msg = &H201, 1, 0)), New IntPtr(&H50005))})
                        Next
                    End If
                    Application.DoEvents()
                    Assert.Equal(item(1) & "|" & item(2) & "|" & frm.Text23.Name, frm.TextPrd.Text & "|" & frm.Text13.Text & "|" & frm.ActiveControl.Name)
                    frm.Text23.Text = item(3) : frm.Text8.Text = item(4)
                    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.Text23, {New KeyEventArgs(Keys.PageDown)})
                Next
                frm.Text14.Text = frm.Text12.Text
                frm.Command2.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
                frm.Close()
            End Using
        End Using
        main.Close()

        Assert.Equal({"1|2|104"}, Rows("Select invno, noitem, total From shortage"))
        Assert.Equal({"1|1|A1|3|8|24", "1|2|B1|2|40|80"}, Rows("Select invno, pno1, batchno, quantity, rate, amount From shortagedetail Order By pno1"))
        Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
    End Sub
End Class
