Option Strict Off
Option Explicit On

Imports System.Data.OleDb

' Party inventory (Form82): header in inventory, one inventorydetail row per product line and the
' transit invoices in inventorydetailtransitsale / inventorydetailtransittout.
' Menu82: 2081 add, 2082 modify, 2083 delete.
Partial Module pmsmodinven

    Private Function InvCode(ByVal s As String) As Integer
        ' List and combo items are "name  code": the code follows the last space.
        Return Val(Mid(s, InStrRev(s, " ") + 1))
    End Function

    Private Sub InvExec(ByVal cn As OleDbConnection, ByVal sql As String, ByVal ParamArray v() As Object)
        Dim cmd As New OleDbCommand(sql, cn)
        For Each x As Object In v
            cmd.Parameters.AddWithValue("?", x)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ' Total quantity is closing plus transit; amount is total quantity times rate.
    Public Sub InvenCal(ByVal frm As Object)
        On Error Resume Next
        frm.Text4.Text = (Val(frm.Text10.Text) + Val(frm.Text11.Text)).ToString
        frm.Text2.Text = Format(Val(frm.Text4.Text) * Val(frm.Text5.Text), "########0.00")
    End Sub

    Public Function InventoryCheck(ByVal frm As Object) As Integer
        On Error Resume Next
        InventoryCheck = 0
        If frm.Text1.Text.Trim = "" Then MsgBox("Serial No. Cannot Blank") : frm.Text1.Focus() : Exit Function
        If DateFormatDll.IsMaskDateBlankExp(frm.Text3) = True Then MsgBox("Please Enter the Inventory Date") : frm.Text3.Focus() : Exit Function
        If frm.Combo1.Text.Trim = "" Then MsgBox("Party Name Not Selected ") : frm.Combo1.Focus() : Exit Function
        If frm.List1.Items.Count = 0 Then MsgBox("No. Item  Selected ") : frm.Combo3.Focus() : Exit Function
        InventoryCheck = 1
    End Function

    Public Sub InventoryClear(ByVal frm As Object)
        On Error Resume Next
        frm.Combo1.Text = ""
        frm.Text9.Text = ""
        frm.Combo3.Text = ""
        frm.Combo5.Text = ""
        frm.Combo6.Text = ""
        For Each n As String In New String() {"Text2", "Text4", "Text5", "Text10", "Text11"}
            CallByName(frm, n, CallType.Get).Text = "0"
        Next
        For Each n As String In New String() {"Text6", "Text7", "Text8"}
            CallByName(frm, n, CallType.Get).Text = ""
        Next
        For Each n As String In New String() {"List1", "List2", "List3", "List4", "List5", "List6", "List7", "List8"}
            CallByName(frm, n, CallType.Get).Items.Clear()
        Next
    End Sub

    Public Sub InventoryLoad(ByVal frm As Object)
        On Error Resume Next
        Menu82 = 2081
        frm.Combo4.Items.Clear()
        frm.Combo4.Items.AddRange(New Object() {"PurchaseRate", "TradeRate", "SaleRate", "MSRRate", "InstRate", "MRP"})
        frm.Show()
        InventoryClear(frm)
        frm.Text1.Text = SK_NewMultiIntSNo("inventoryno", "inventory", G_Con, Nothing, "")
        frm.Text3.Text = Format(Today, "MM/yyyy")
        frm.Combo4.Text = "PurchaseRate"
        frm.Command1.Text = "&Accept"
        frm.Command4.Text = "Accept &Print"
        frm.Text1.Focus()
    End Sub

    Public Sub InventoryRead(ByVal frm As Object)
        On Error Resume Next
        Dim no As Integer = Val(frm.Text1.Text)
        Using cn As New OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cmd As New OleDbCommand("select * from inventory where inventoryno=?", cn)
            cmd.Parameters.AddWithValue("?", no)
            Using rd As OleDbDataReader = cmd.ExecuteReader()
                If Not rd.Read() Then
                    Menu82 = 2081
                    frm.Command1.Text = "&Accept"
                    frm.Command4.Text = "Accept &Print"
                    Exit Sub
                End If
                Menu82 = 2082
                frm.Command1.Text = "&Modify"
                frm.Command4.Text = "Modify &Print"
                If Not IsDBNull(rd("dateofinventory")) Then frm.Text3.Text = Format(CDate(rd("dateofinventory")), "MM/yyyy")
                Dim pc As Integer = Val(rd("Pcode").ToString)
                mytable3.Index = "party1"
                mytable3.Seek("=", pc)
                If Not mytable3.NoMatch Then
                    frm.Combo1.Text = mytable3.Fields("pname").Value.ToString.Trim & "   " & pc
                    frm.Text9.Text = mytable3.Fields("city").Value.ToString
                End If
                frm.Combo4.Text = rd("calculationon").ToString
                frm.Text6.Text = Val(rd("noofitem").ToString).ToString
                frm.Text7.Text = Val(rd("quantity").ToString).ToString
                frm.Text8.Text = Format(Val(rd("amount").ToString), "########0.00")
            End Using
            cmd = New OleDbCommand("select d.*, p.pname from inventorydetail as d left join product as p on d.pno = p.pno1 where d.inventoryno=?", cn)
            cmd.Parameters.AddWithValue("?", no)
            Using rd As OleDbDataReader = cmd.ExecuteReader()
                Do While rd.Read()
                    frm.List1.Items.Add(rd("pname").ToString.Trim & "  " & Val(rd("pno").ToString))
                    frm.List2.Items.Add(Val(rd("quantity").ToString).ToString)
                    frm.List3.Items.Add(DecimalUpto24Num(Val(rd("rate").ToString)).ToString)
                    frm.List4.Items.Add(Format(Val(rd("amount").ToString), "########0.00"))
                    frm.List5.Items.Add(Val(rd("closingquantity").ToString).ToString)
                    frm.List6.Items.Add(Val(rd("transitquantity").ToString).ToString)
                Loop
            End Using
            For Each t As String() In New String()() {New String() {"inventorydetailtransitsale", "List7"}, New String() {"inventorydetailtransittout", "List8"}}
                cmd = New OleDbCommand("select transitinvno from " & t(0) & " where inventoryno=?", cn)
                cmd.Parameters.AddWithValue("?", no)
                Using rd As OleDbDataReader = cmd.ExecuteReader()
                    Do While rd.Read()
                        CallByName(frm, t(1), CallType.Get).Items.Add(rd(0).ToString.Trim)
                    Loop
                End Using
            Next
        End Using
    End Sub

    ' P_Mode 2081 adds, 2082 replaces, 2083 deletes the inventory in Text1.
    Public Sub InventoryAdd(ByVal frm As Object, ByVal P_Mode As Integer)
        On Error Resume Next
        Dim no As Integer = Val(frm.Text1.Text)
        Using cn As New OleDbConnection(ADOStrcnn)
            cn.Open()
            For Each t As String In New String() {"inventorydetail", "inventorydetailtransitsale", "inventorydetailtransittout"}
                InvExec(cn, "delete from " & t & " where inventoryno=?", no)
            Next
            If P_Mode = 2083 Then
                InvExec(cn, "delete from inventory where inventoryno=?", no)
                Exit Sub
            End If
            Dim d As String = frm.Text3.Text
            Dim dt As Date = DateSerial(Val(Mid(d, 4, 4)), Val(Left(d, 2)), 1)
            If P_Mode = 2081 Then
                InvExec(cn, "insert into inventory (inventoryno, dateofinventory, Pcode, amount, calculationon, noofitem, quantity) values (?,?,?,?,?,?,?)", no, dt, InvCode(frm.Combo1.Text), Val(frm.Text8.Text), frm.Combo4.Text, Val(frm.Text6.Text), Val(frm.Text7.Text))
            Else
                InvExec(cn, "update inventory set dateofinventory=?, Pcode=?, amount=?, calculationon=?, noofitem=?, quantity=? where inventoryno=?", dt, InvCode(frm.Combo1.Text), Val(frm.Text8.Text), frm.Combo4.Text, Val(frm.Text6.Text), Val(frm.Text7.Text), no)
            End If
            For i As Integer = 0 To frm.List1.Items.Count - 1
                InvExec(cn, "insert into inventorydetail (pno, inventoryno, quantity, rate, closingquantity, transitquantity, amount) values (?,?,?,?,?,?,?)", InvCode(frm.List1.Items(i).ToString), no, Val(frm.List2.Items(i).ToString), Val(frm.List3.Items(i).ToString), Val(frm.List5.Items(i).ToString), Val(frm.List6.Items(i).ToString), Val(frm.List4.Items(i).ToString))
            Next
            For Each it As Object In frm.List7.Items
                InvExec(cn, "insert into inventorydetailtransitsale (inventoryno, transitinvno) values (?,?)", no, it.ToString.Trim)
            Next
            For Each it As Object In frm.List8.Items
                InvExec(cn, "insert into inventorydetailtransittout (inventoryno, transitinvno) values (?,?)", no, it.ToString.Trim)
            Next
        End Using
    End Sub

End Module
