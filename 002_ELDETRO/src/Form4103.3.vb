' Handles focus, keyboard and validation events for the entry controls of Form4103, and adds one
' item line per Command1 click. Godown and group combo boxes are filled on entry from the DAO
' tables godown and Mytable7, and are only rebuilt when their item count differs from the table's
' row count. Command1_Click checks available stock against the quantity entered, validates the
' remaining fields, then appends one value to each of the parallel list boxes List1 to List21.
' Rows in those lists are tied together only by sharing the same index. Running totals are
' updated, ReplaceOutCalTotal recalculates the form and the entry fields are cleared for the next
' item.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports DateFormatDll
Imports VB = Microsoft.VisualBasic
Partial Class Form4103
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Combo12 and Combo11 are both emptied whenever the Combo4 selection changes, so their values
    ''' never outlast a change of group.
    ''' </summary>
    Public WithEvents Combo12 As System.Windows.Forms.ComboBox
    Public WithEvents Combo11 As System.Windows.Forms.ComboBox
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Hidden when Escape is pressed in Combo4.
    ''' </summary>
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' When Menu4103 is 202, Command1_Click reads this value as the invoice number for the
    ''' replaceoutdetail query.
    ''' </summary>
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Receives the batch part of the Combo7 text when Enter is pressed there.
    ''' </summary>
    Public WithEvents Text37 As System.Windows.Forms.RichTextBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the quantity placed in List2 for the extra row that Command1_Click adds from Label44.
    ''' </summary>
    Public WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' When not empty after an item is added, the number after its last space is used as the
    ''' product number for an extra row.
    ''' </summary>
    Public WithEvents Label44 As System.Windows.Forms.Label
#End Region 

    ''' <summary>
    ''' The list is rebuilt from godown only when the item count differs from the table's row count.
    ''' If the counts are equal the existing items are kept.
    ''' </summary>
    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        Dim mysrno1 As Integer
        Dim mysrno As Integer

        Dim myq1 As String = String.Empty
        Dim myq2 As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        mysrno1 = 0
        myq1 = "select count(*) as p1 from godown"
        rs = db.OpenRecordset(myq1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        mysrno = rs.Fields("p1").Value
        If Combo3.Items.Count = mysrno Then
        Else
            Combo3.Items.Clear()
            myq2 = "select godown.* from godown"
            rs = db.OpenRecordset(myq2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While rs.EOF = False
                Combo3.Items.Add((rs.Fields("godownname").Value))
                rs.MoveNext()
            Loop
        End If
        ' A name passed in NewGodownNameFromMasterCalling is matched case-insensitively. For
        ' example, items "Main" and "Back" with "back" passed set the text to "back", as given
        ' rather than the item's casing. It is cleared below so it applies to one entry only.
        If NewGodownNameFromMasterCalling <> "" Then
            For mysrno1 = 0 To Combo3.Items.Count - 1
                If Combo3.Items(mysrno1).ToString.ToUpper = NewGodownNameFromMasterCalling.ToUpper Then
                    Combo3.Text = NewGodownNameFromMasterCalling

                    Combo3.SelectAll()
                    DropCombo(Combo3, 0)
                    Exit For
                End If
            Next
        Else
            Combo3.SelectAll()
            DropCombo(Combo3, 0)
        End If
        NewGodownNameFromMasterCalling = ""
        Combo3.DroppedDown = True
        ' With no text and at least one item, the first godown is selected so the box is never
        ' left blank on entry.
        If Combo3.Text = "" And Combo3.Items.Count > 0 Then
            Combo3.SelectedIndex = 0
        End If
        Combo3.SelectAll()

        Combo3.BackColor = System.Drawing.Color.White
Ex1:
        rs = Nothing
        mysrno1 = Nothing
        mysrno = Nothing

        myq1 = Nothing
        myq2 = Nothing
        Exit Sub
    End Sub

    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next
        ' KeyF gets the event args first, and KeyChar is then rewritten from the value KeyF
        ' leaves.
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Exit Sub
    End Sub



    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        On Error Resume Next
        Combo3.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' While the form is closing, validation is skipped so an empty or invalid godown cannot
        ' block the close.
        If isFormClosing Then
            Cancel = False
            GoTo EXITLINE
        End If

        ' GodownValidTrue returning True is handled as a rejected name: the message is shown and
        ' Cancel keeps focus in Combo3.
        If GodownValidTrue(Combo3) = True Then

            MsgBox("Invalid Godown Name")
            Cancel = True


        End If
EXITLINE:
        eventArgs.Cancel = Cancel
        Exit Sub
    End Sub


    Private Sub Combo4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.SelectedIndexChanged
        On Error Resume Next
        Dim groupname As String = String.Empty
        ' Combo11 and Combo12 are cleared on any group change, even when the new group text is
        ' empty.
        Combo11.Text = "" : Combo12.Text = ""

        ' Sets the active index of Mytable8 to product3 so later Seek calls on that table use it.
        Mytable8.Index = "product3"
        groupname = Combo4.Text.Trim()
        If groupname = "" Then
            MsgBox("Group Not Found")
        Else
            groupname = Nothing

        End If
        Exit Sub
    End Sub
    Private Sub Combo4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.Enter
        On Error Resume Next
        ' Combo4 is refilled from Mytable7 only when the counts differ. MoveFirst is guarded
        ' because calling it on an empty recordset raises an error.
        If Combo4.Items.Count = Mytable7.RecordCount Then
        Else
            Combo4.Items.Clear()
            If Mytable7.RecordCount > 0 Then Mytable7.MoveFirst()
            Do While Mytable7.EOF = False
                Combo4.Items.Add((Mytable7.Fields("groupname").Value))
                Mytable7.MoveNext()
            Loop
        End If
        DropCombo(Combo4, 0)
        Exit Sub
    End Sub

    Private Sub Combo4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo4.KeyPress
        On Error Resume Next
        ' Escape (27) sends focus back to txtPrd and hides Frame3. KeyF still runs afterwards.
        If Asc(eventArgs.KeyChar) = 27 Then
            txtPrd.Focus()
            Frame3.Visible = False
        End If
        KeyF(eventArgs)


        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Exit Sub
    End Sub

    Private Sub Combo7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.Enter
        On Error Resume Next
        DropCombo(Combo7, 0)
        Exit Sub
    End Sub

    Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next
        Dim mbatch As String = String.Empty
        Dim tmpname As String = String.Empty
        Dim p As Integer, l As Integer
        Dim tmpcombo7Text As String = String.Empty
        ' On Enter (13), the text after the last space is taken as the batch. For "ABC 12 B7" the
        ' last space is at 6, so p is 7 and the batch is "B7". With no space, LastIndexOf gives
        ' -1, p is 0 and the whole text is used.
        If Asc(eventArgs.KeyChar) = 13 Then

            tmpcombo7Text = Combo7.Text
            l = Len(tmpcombo7Text)
            p = tmpcombo7Text.LastIndexOf(" ") + 1
            mbatch = tmpcombo7Text.Substring(p)
            Text37.Text = mbatch
            Text37.Focus()
            ' Combo7 is hidden once the batch is copied, so Text37 is the control left for
            ' editing.
            Combo7.Visible = False
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        mbatch = Nothing
        tmpname = Nothing
        p = Nothing
        l = Nothing
        tmpcombo7Text = Nothing
        Exit Sub
    End Sub

    Private Sub Combo9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.Enter
        On Error Resume Next
        DropCombo(Combo9, 0)
        Exit Sub
    End Sub

    Private Sub Combo9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo9.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Exit Sub
    End Sub


    Private Sub Combo9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.Leave
        On Error Resume Next
        Combo9.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    Private Sub Combo9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo9.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If isFormClosing Then
            Cancel = False
            GoTo EXITLINE
        End If

        Dim mcash As String = String.Empty
        ' The trimmed, lower-cased text is compared, so " CASH " passes. An empty value cancels
        ' without a message, and any other value shows "Invalid Entry" and cancels.
        mcash = Combo9.Text.Trim.ToLower
        If mcash = "Cash".ToLower Then
        ElseIf mcash = "Credit".ToLower Then
        ElseIf mcash = "" Then
            Cancel = True
        Else
            MsgBox("Invalid Entry")
            Cancel = True
        End If
EXITLINE:
        eventArgs.Cancel = Cancel
        mcash = Nothing
        Exit Sub
    End Sub


    ''' <summary>
    ''' Adds the product in txtPrd as a new row across the parallel lists after three stages of
    ''' checks. First, available stock covers the billed quantity. Second, available stock also
    ''' covers rows already listed for the same product and batch. Third, the product, quantity,
    ''' batch, tax plan, godown and rate fields pass. Any failed check shows a message, focuses the
    ''' field concerned and adds nothing.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim mbatch As String = String.Empty
        Dim mrpno As Double
        Dim tmp As String = String.Empty
        Dim mqty As Double
        Dim l As Integer, i As Integer
        Dim p As Integer
        Dim bs As Double
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mimpinvdetqty As Double
        Dim myBatch As String = String.Empty
        Dim mbilledQty As Double
        Dim myPno As Double
        Dim mcombo10Text As String = String.Empty
        Dim mstocktotalqty As Double
        Dim lastpos As Integer
        Dim mselpno As String = String.Empty
        Dim stockqty As Double
        Dim repoutqty As Double
        Dim Rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim myq3 As String = String.Empty
        Dim myq5 As String = String.Empty
        Dim myq4 As String = String.Empty

        ' Captures stockqty while it still holds its declared zero, before the stock checks change
        ' it.
        Dim tmprepqty As Double = stockqty
        stockqty = 0


        ' When negativebilling is False, the stock row for this product number and batch is opened
        ' for the availability check.
        If Mytable328.Fields("negativebilling").Value = False Then

            mselpno = txtPrd.Text.Trim
            If mselpno = "" Then
                Exit Sub
            Else
                myPno = Val(txtPno.Text)
                myBatch = Text13.Text.Trim

                ' Billed quantity is Text23 plus Text19, the two quantities later stored as the
                ' "Q" and "F" columns (List4 and List2).
                mbilledQty = Val(Text23.Text) + Val(Text19.Text)
                ' Single quotes in the batch are doubled so the value stays inside the SQL string
                ' literal.
                myq3 = "select stock.* from stock where (pno1=" & myPno.ToString.Trim & " and batchno='" & myBatch.Replace("'", "''") & "')"
                Rs = db.OpenRecordset(myq3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' When Menu4103 is 202, everything already recorded on invoice Text5 for this
                ' product and batch is added back as available. For example, stock 10 plus 4 on
                ' the invoice gives 14.
                If Menu4103 = 202 Then
                    mimpinvdetqty = Val(Me.Text5.Text)
                    myq4 = "select sum(quantity+freequantity+repqty) as qas1 from replaceoutdetail where ((pno1=" & myPno.ToString.Trim & " and batchno='" & myBatch.Replace("'", "''") & "') and invno=" & mimpinvdetqty.ToString.Trim & ")"
                    rs1 = db.OpenRecordset(myq4, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Not IsDBNull(rs1.Fields("qas1").Value) Then stockqty = (rs1.Fields("qas1").Value)

                End If

            End If
        Else
            stockqty = 0
        End If

        ' Available quantity is the stock row's quantity plus stockqty, rounded to two decimals by
        ' formatting and re-reading. For example, 10 + 4 gives 14.00.
        repoutqty = Val(Rs.Fields("quantity").Value.ToString) + stockqty : repoutqty = Val(Format(repoutqty, "########0.00"))

        If repoutqty < mbilledQty Then
            MsgBox("Negative Billing !!!!!")
            ' Text23 is reset to the available amount: a whole value such as 14 shows as "14", and
            ' 7.5 shows as "7.5".
            If Int(repoutqty) = repoutqty Then
                Me.Text23.Text = repoutqty
            Else
                Text23.Text = Format(repoutqty, "########0.0")
            End If
            Text23.Focus()
        Else
            l = Me.List1.Items.Count
            i = 0
            bs = 0


            ' Each row is read by selecting the same index in List1, List3, List4 and List2. A row
            ' counts when the number after the last space in List1 and the batch in List3 both
            ' match. Val reads only the leading number, so unit text appended to List4 or List2 is
            ' ignored. For example, a matching row with 3 and 1 adds 4 to bs.
            Do While i < l
                List1.SelectedIndex = i
                List3.SelectedIndex = i
                List4.SelectedIndex = i
                List2.SelectedIndex = i
                tmp = List1.Text.Trim
                p = tmp.LastIndexOf(" ") + 1
                mrpno = Val(tmp.Substring(p))
                mbatch = List3.Text
                If myPno = mrpno And myBatch = mbatch Then
                    bs = bs + Val(List4.Text) + Val(List2.Text)
                End If
                i = i + 1
            Loop

            ' The entry plus rows already listed must fit the available quantity. With 14
            ' available, bs of 4 and 12 entered, 14 < 16, so Text23 becomes 14 − 4 = 10.
            If repoutqty < mbilledQty + bs Then
                List1.SelectedIndex = -1
                List3.SelectedIndex = -1
                List4.SelectedIndex = -1
                List2.SelectedIndex = -1
                MsgBox("Negative Billing")
                Me.Text23.Text = repoutqty - bs
                Text23.Focus()
            Else
                ' Selections are cleared so no row stays highlighted after the scan.
                List1.SelectedIndex = -1
                List3.SelectedIndex = -1
                List4.SelectedIndex = -1
                List2.SelectedIndex = -1
                ' The taxplan1 index must be active before the Seek on the Combo10 text below.
                Mytable70.Index = "taxplan1"
                If txtPrd.Text = "" Or (Val(Text23.Text) + Val(Text19.Text)) <= 0 Then
                    MsgBox("Product Column Or Quantity Column Can not be Zero")
                    Text23.Focus()
                    Exit Sub
                End If

                If Text13.Text = "" Then
                    MsgBox("Please Enter The Batch No.")
                    Text13.Focus()
                    Exit Sub
                End If
                mcombo10Text = Combo10.Text.Trim
                If mcombo10Text.Length > 0 Then
                    Mytable70.Seek("=", Combo10.Text.Trim)
                    If Mytable70.NoMatch = True Then
                        MsgBox("Please Enter The Valid Tax Plan")
                        Combo10.Focus()
                        Exit Sub
                    End If
                ElseIf mcombo10Text.Length = 0 Then
                    MsgBox("Please Select The Tax Plan")
                    Combo10.Focus()
                    Exit Sub
                End If

                ' A godown is required only when the godown field of Mytable328 is True.
                If Mytable328.Fields("godown").Value = True Then
                    If Combo3.Text.Trim.Length = 0 Then
                        MsgBox("Please Select The Godown")
                        Combo3.Focus()
                        Exit Sub
                    End If
                End If

                If Text23.Text.Length > 0 Or Text8.Text.Length > 0 Then
                Else
                    MsgBox("Please Enter The Rate")
                    Text8.Focus()
                    Exit Sub
                End If

                ' A rate is required when a paid quantity is entered. A line with only Text19
                ' filled and Text23 zero may have no rate.
                If Val(Text23.Text) > 0 Then
                    If Val(Text8.Text) <= 0 Then
                        MsgBox("Please Enter The Rate")
                        Text8.Focus()
                        Exit Sub
                    End If
                End If
                ' Text20 counts rows, and Text12, Text40 and Text4 accumulate Text9, Text35 and
                ' Text33 in two-decimal format.
                Me.Text20.Text = Val(Me.Text20.Text) + 1
                Me.Text12.Text = Format(Val(Me.Text12.Text) + Val(Me.Text9.Text), "########0.00")
                Me.Text40.Text = Format(Val(Me.Text40.Text) + Val(Me.Text35.Text), "########0.00")
                Me.Text4.Text = Format(Val(Me.Text4.Text) + Val(Me.Text33.Text), "########0.00")
                ' Every list gets exactly one item for this row so that index i refers to the same
                ' line in all of them. The product number is also stored as List1 item data.
                List1.Items.Add(System.Convert.ToString(Me.txtPrd.Text))
                Microsoft.VisualBasic.Compatibility.VB6.SetItemData(List1, List1.Items.Count - 1, CInt(txtPno.Text))
                List3.Items.Add(Text13.Text)
                List5.Items.Add(DecimalUpto24(Me.Text8))
                List6.Items.Add(Format(Val(Me.Text9.Text), "########0.00"))
                List7.Items.Add((Me.Text21.Text))
                List8.Items.Add((Me.Text32.Text))
                List9.Items.Add(Format(Val(Me.Text33.Text), "########0.00"))
                List10.Items.Add(Combo10.Text)
                List13.Items.Add(Me.Combo3.Text)
                List11.Items.Add(Format(Val(Me.Text35.Text), "########0.00"))
                List12.Items.Add(Me.Text1.Text)
                List15.Items.Add(DecimalUpto24(Me.Text41))
                List16.Items.Add(Me.Text42.Text)
                List17.Items.Add(Format(Val(Me.Text43.Text), "########0.00"))
                List21.Items.Add(Me.Text51.Text)

                Dim prodcode As Integer = 0
                prodcode = CInt(txtPno.Text)
                Dim prodpos As Integer = 0
                l = Me.List1.Items.Count
                prodpos = 0
                ' In Accept mode the loop counts up to the row count, so prodpos is the new row's
                ' 1-based position; with 3 rows it is 3. Otherwise txtProdPos is used if set, else
                ' Count − 1 + 1, also 3.
                While Not prodpos >= l


                    If Command2.Text = "&Accept" Then
                        prodpos += 1
                    Else
                        If Me.txtProdPos.Text <> "" Then
                            prodpos = CInt(Me.txtProdPos.Text)
                        Else
                            prodpos = List1.Items.Count - 1
                            prodpos = prodpos + 1
                        End If
                    End If

                End While
                Me.listposition.Items.Add(prodpos)
                ' In multi-unit mode, the unit breakdown returned for "Q" and "F" is appended to
                ' the quantity text. Val on these strings still returns just the leading quantity.
                If sectorId = 5 Or useMultiUnit = 1 Then
                    Dim objMultiUnit As New pmsClsMultiUnit_UC
                    objMultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitrplout, prodcode, Text13.Text, prodpos, lblpack.Text, "Q")
                    Dim strInfo As String = String.Empty
                    strInfo = objMultiUnit.getTabStripQtyInfo(dtMUnitrplout, prodcode, Text13.Text, prodpos, "Q")
                    Me.List4.Items.Add(CStr(Val(Me.Text23.Text)) & strInfo)
                    strInfo = objMultiUnit.getTabStripQtyInfo(dtMUnitrplout, prodcode, Text13.Text, prodpos, "F")
                    Me.List2.Items.Add(CStr(Val(Me.Text19.Text)) & strInfo)
                Else
                    Me.List4.Items.Add(CStr(Val(Me.Text23.Text)))
                    Me.List2.Items.Add(CStr(Val(Me.Text19.Text)))
                End If



                ' Runs after all lists are filled so the recalculation includes the new row.
                Call ReplaceOutCalTotal(Me)

                Text13.Text = "" : Text23.Text = "" : Text8.Text = "" : Text9.Text = "" : Text19.Text = "" : Me.txtProdCode.Text = ""
                ' The mask is removed before clearing Text21 so the text can be emptied. It is
                ' then reapplied as a day-month-year or month-year pattern according to
                ' UseDateInDMY.
                Text21.Mask = "" : Text21.Text = "" : Text21.Mask = If(UseDateInDMY, "##/##/####", "##/####") : Text32.Text = less.ToString.Trim : Text33.Text = "" : Text35.Text = ""
                Me.Text41.Text = "" : Me.Text42.Text = "" : Me.Text43.Text = "" : Me.Combo10.Text = "" : Me.Combo3.Text = "" : Me.Text1.Text = ""
                Me.Text32.Text = "" : Me.Text51.Text = "" : Me.txtPrd.Text = "" : Me.Text33.Text = "" : Me.Combo10.Text = "" : Me.txtProdPos.Text = ""
                Me.txtPno.Text = ""
                Me.txtPrd.Focus()
                ' Adds a second row for the Label44 product, taking the batch from a stock row
                ' with positive quantity and the List2 quantity from Label46. Every other list
                ' gets an empty or date entry to keep indexes aligned.
                If Me.Label44.Text.Length > 0 Then
                    mselpno = Me.Label44.Text.Trim
                    If mselpno = "" Then
                        Exit Sub
                    Else

                        p = mselpno.LastIndexOf(" ") + 1
                        mrpno = Val(mselpno.Substring(p))
                        myq5 = "select stock.* from stock where (pno1=" & mrpno.ToString.Trim & " and quantity>0)"
                        rs = db.OpenRecordset(myq5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        List1.Items.Add(System.Convert.ToString(mselpno))
                        List2.Items.Add(CStr(Val(Me.Label46.Text)))
                        List3.Items.Add(rs.Fields("batchno").Value)
                        List4.Items.Add("")
                        List5.Items.Add("")
                        List6.Items.Add("")
                        ' A null expiry date gives an empty entry. Otherwise it is formatted to
                        ' match the Text21 mask pattern.
                        If IsDBNull(rs.Fields("expdate").Value) Then
                            List7.Items.Add("")
                        Else
                            List7.Items.Add(Format(rs.Fields("expdate").Value, If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        End If

                        List8.Items.Add("")
                        List9.Items.Add("")
                        List10.Items.Add("")
                        List13.Items.Add("")
                        List11.Items.Add("")
                        List12.Items.Add("")
                        List15.Items.Add("")
                        List16.Items.Add("")
                        List17.Items.Add("")
                        List21.Items.Add("")
                        Me.Text20.Text = Val(Me.Text20.Text) + 1
                    End If
                End If

            End If
        End If
' Locals are reset here. This label is reached by falling through from every path that does not
' leave with Exit Sub earlier.
EXITLINE:
        mbatch = Nothing
        mrpno = Nothing
        tmp = Nothing
        mqty = Nothing
        l = Nothing
        i = Nothing
        p = Nothing
        bs = Nothing
        Rs = Nothing
        mimpinvdetqty = Nothing
        myBatch = Nothing
        mbilledQty = Nothing
        myPno = Nothing
        mcombo10Text = Nothing
        mstocktotalqty = Nothing
        lastpos = Nothing
        mselpno = Nothing
        stockqty = Nothing
        repoutqty = Nothing
        rs1 = Nothing
        myq3 = Nothing
        myq5 = Nothing
        myq4 = Nothing
        tmprepqty = Nothing
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Red marks the focused button, and Leave restores Lime.
        Command1.BackColor = System.Drawing.Color.Red
        Exit Sub
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        Exit Sub
    End Sub

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        ' The Main object gets the shared connection G_Con and Mytable328, the recordset whose
        ' negativebilling and godown fields steer Command1_Click.
        Dim frm As New PmsConversionNet4.Main
        frm.G_conJK = G_Con
        frm.Mytable328JK = Mytable328

        ' Opens the godown master through SK_MasterForm, passing Command10 as the calling control.
        Call SK_MasterForm(Command10, New PmsConversionNet4.pmsgodownmaster, 1)
        Exit Sub
    End Sub


    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Red
        Exit Sub
    End Sub

    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub


    ''' <summary>
    ''' One handler serves Command8 and Command9, and the button is taken from eventSender.
    ''' </summary>
    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter, Command9.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' Restores Lime on whichever of Command8 or Command9 lost focus.
    ''' </summary>
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave, Command9.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub
End Class
