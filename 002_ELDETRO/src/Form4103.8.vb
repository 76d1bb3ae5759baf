' Drives the keyboard, focus and button events of the replacement-out entry screen, working on the
' REPLACEOUT table through the pmsessgballReplaceout helpers and the ReplaceOut* routines. Text5
' holds the invoice number and Text6 its date; key releases in Text5 step through records, F2
' opens a list of existing entries and Insert starts a new one. Command2 saves and Command11
' deletes; both confirm first and log the action under code 3501, and pms.Menu4103 records whether
' the screen is in new-entry mode (201) or deleting (203). Product boxes fill tax, MRP and rates
' from pms.Mytable8, and Ctrl+D or F11 lists the product's stock rows in Grid1. Most handlers use
' On Error Resume Next, so a failing step is skipped and the next line still runs.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.BsTradersReports
Imports DorlelioUtl
Imports DateFormatDll
Partial Class Form4103
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs on every key release in the number box and passes the key code to
    ''' SK_PrevMultiStrSnoDAOAll, together with the REPLACEOUT table, the INVNO and INVDATE fields,
    ''' text5_1 and the form handle as a string.
    ''' </summary>
    Private Sub Text5_KeyUp(sender As Object, e As KeyEventArgs) Handles Text5.KeyUp
        On Error Resume Next
        ' Text6 is passed as the record date below, so a value that is not a date is replaced with
        ' today's date first.
        If Not IsDate(Text6.Text) Then Text6.Text = Format(Today, "dd/MM/yyyy")
        pmsessgballReplaceout.SK_PrevMultiStrSnoDAOAll((Me), e.KeyCode, Text5, "", "INVNO", "", "REPLACEOUT", pms.Db, Text6.Text, "INVDATE", 0, 0, 0, text5_1.Text, 0, "", Me.Handle.ToInt32.ToString, False)
        Dim selSchsql As String = String.Empty: Dim selSchCondsql As String = String.Empty
        ' The parameter table is read only for comboascdsc, which sets the sort direction of the
        ' F2 list; cursor type 3 is a static ADO cursor.
        Dim Rsc1 As New ADODB.Recordset
        If (Rsc1.State = 1) Then Rsc1.Close()
        selSchCondsql = "Select * from parameter"
        Rsc1.Open(selSchCondsql, G_Con, 3)
        Dim strcols As String = String.Empty
        Dim strwidth As String = String.Empty
        Dim strAlign As String = String.Empty
        Dim CurrCompName As String = String.Empty
        CurrCompName = My.Computer.Name
        ' F2 shows five columns of existing entries. Widths and alignment codes are matched to the
        ' columns by their position in the comma lists.
        If e.KeyCode = Keys.F2 Then
            strcols = "INVNO,DATE ,GROSS AMT.,NO. OF ITEMS,CALCULATION ON"
            strwidth = "1000,1200,1300,1400,2500"
            strAlign = "7,1,7,7,1"
            ' When comboascdsc is True the list is in ascending invoice number, otherwise
            ' descending. Invoice date breaks ties in ascending order in both cases.
            If Rsc1!comboascdsc = True Then
                selSchsql = "SELECT replaceout.invno, format(replaceout.invdate,'dd/MM/yyyy'), format(replaceout.gross,'#########0.00'), replaceout.noitem, replaceout.calculationon FROM replaceout Order By invno,invdate"
            Else
                selSchsql = "SELECT replaceout.invno, format(replaceout.invdate,'dd/MM/yyyy'), format(replaceout.gross,'#########0.00'), replaceout.noitem, replaceout.calculationon FROM replaceout Order By invno  desc,invdate"
            End If
            Sk_MultiColSelectionWindow((Me.Text5), selSchsql, G_Con, Me.Text6, strcols, strwidth, strAlign, 0, 0, Nothing, "REPLACEOUT EXISTING RECORDS", 1, 1, String.Empty, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

            ' After the list closes, the number now in Text5 is checked with this computer's name
            ' and the form handle. A False result shows the computer name in the message and
            ' returns focus to Text5.
            If Sk_MultiIntNoCreatable(Me.Text5, "INVNO", "", "replaceout", G_Con, CurrCompName, "", Me.Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & CurrCompName & " ???", MsgBoxStyle.Information)
                Me.Text5.Focus()
            End If
        End If
        ' Insert removes the mask before emptying Text6, then puts "##/##/####" back before
        ' writing today's date.
        If e.KeyCode = Keys.Insert Then
            Me.Text6.Mask = ""
            Me.Text6.Text = ""
            Me.Text6.Mask = "##/##/####"
            Me.Text6.Text = Format(Today, "dd/MM/yyyy")
            ' JK_AcceptAll is called for a new entry only while no number has been typed.
            If Text5.Text.Trim.Length = 0 Then pmsessgballReplaceout.JK_AcceptAll(Me.Text5.Text, "REPLACEOUT", Me.Handle.ToInt32)
        End If
        selSchsql = Nothing : selSchCondsql = Nothing : Rsc1 = Nothing : strcols = Nothing : strwidth = Nothing : strAlign = Nothing : CurrCompName = Nothing
    End Sub
    ''' <summary>
    ''' Accept / Modify after ReplaceOutCheck and the usual confirmation, as the delete button does it:
    ''' ReplaceOutAdd saves the replacement out (header, lines, stock, party balance), the action is
    ''' logged under 3501, and a new entry leaves the screen ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(sender As Object, e As EventArgs) Handles Command2.Click
        On Error Resume Next
        ' A result of 2 from ReplaceOutCheck stops the save before the confirmation prompt
        ' appears.
        If ReplaceOutCheck(Me) = 2 Then Exit Sub
        Dim s As String = Command2.Text.Trim
        ' Mid from the second character drops the leading accelerator sign, so the caption
        ' "&Accept" is shown as "Accept !!!".
        If MsgBox(Space(4) & Mid(s, 2, Len(s)) & " !!! " & Chr(13) & "Are You Sure ?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title + "(" + Me.Text + ")") <> MsgBoxResult.Yes Then Exit Sub
        Dim DorlelioUserLogModel As New List(Of PmsUtl.UserLogModel)
        ' JK_AcceptAll runs before ReplaceOutAdd, and only in new-entry mode.
        If Command2.Text = "&Accept" Then pmsessgballReplaceout.JK_AcceptAll(Text5.Text, "REPLACEOUT", Me.Handle.ToInt32)
        ReplaceOutAdd(Me, DorlelioUserLogModel)
        ' ReplaceOutAdd fills DorlelioUserLogModel, which is then logged. The action kind is 1 for
        ' a new entry and 2 for an edit. The Val calls turn empty or non-numeric boxes into 0.
        WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Replacement Out Entry", "Replacement Out Edit"), Val(Text5.Text), "REPLACEOUT", Val(Text14.Text), 0, 0, 0, "", DorlelioUserLogModel, IIf(Command2.Text = "&Accept", 1, 2), 3501)
        ' 201 is the value set together with the &Accept caption after a delete. ReplaceOutLoad is
        ' called with 1 only in that mode.
        If pms.Menu4103 = 201 Then ReplaceOutLoad(Me, 1)
    End Sub
    ''' <summary>
    ''' Deletes the current entry after confirmation, then returns the screen to new-entry mode with
    ''' the same number.
    ''' </summary>
    Private Sub Command11_Click(sender As Object, e As EventArgs) Handles Command11.Click
        On Error Resume Next
        Dim iExitCode As Integer
        Dim HelpContextID, response As Integer
        Dim msg As String = String.Empty
        Dim Title As String = String.Empty
        ' The record is looked up with key code 0 before the prompt, using the number and date on
        ' screen.
        pmsessgballReplaceout.SK_PrevMultiStrSnoDAOAll((Me), 0, Text5, "", "INVNO", "", "REPLACEOUT", pms.Db, Text6.Text, "INVDATE", 0, 0, 0, text5_1.Text, 0, "", Me.Handle.ToInt32, False)
        Dim Buttons As MsgBoxStyle = CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle)
        Title = My.Application.Info.Title + "(" + Me.Text + ")"
        Dim s As String = Command11.Text.Trim
        msg = Space(4) & Mid(s, 2, Len(s)) & " !!! " & Chr(13) & "Are You Sure ?"
        iExitCode = MsgBox(msg, Buttons, Title)
        Dim DorlelioUserLogModel As New List(Of PmsUtl.UserLogModel)
        If iExitCode = MsgBoxResult.Yes Then
            ' JK_DeleteAll runs only when the screen is editing an existing entry, not in
            ' new-entry mode.
            If Me.Command2.Text <> "&Accept" Then pmsessgballReplaceout.JK_DeleteAll(Text5.Text, "REPLACEOUT", Me.Handle.ToInt32)
            ' The number is captured before ReplaceOutDelete runs, so the log entry, action kind
            ' 3, uses the number that was deleted.
            HelpContextID = CInt(Text5.Text)
            ' Menu4103 is set to 203 while ReplaceOutDelete runs and goes back to 201 once the
            ' screen is cleared.
            pms.Menu4103 = 203
            ReplaceOutDelete((Me), DorlelioUserLogModel)
            WriteUserlog_Thread("Replacement Out Delete", HelpContextID, "REPLACEOUT", Val(Text14.Text), 0, 0, 0, "", DorlelioUserLogModel, 3, 3501)
            ' CInt normalises the number, so "0045" becomes 45. Both boxes are emptied and set to
            ' that value before ReplaceOutClear runs.
            response = CInt((Me.Text5.Text))
            text5_1.Text = ""
            Me.Text5.Text = ""
            text5_1.Text = response
            Me.Text5.Text = response
            ReplaceOutClear((Me))
            pms.Menu4103 = 201
            Me.Command2.Text = "&Accept"
            Me.Command4.Text = "Accept &Print"
            Me.Text5.Focus()
        End If
        ' These flags are set whether or not the delete was confirmed.
        ShowProd = True '21-Aug-2023 TASK-29217
        ShowPPcode_1 = True '21-Aug-2023 TASK-29217
        iExitCode = 0 : HelpContextID = 0 : msg = Nothing : s = Nothing : Title = Nothing : Buttons = CType(Nothing, MsgBoxStyle)
    End Sub
    Private Sub Text13_LostFocus(sender As Object, e As EventArgs) Handles Text13.LostFocus
        Text13.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Fills tax plan, MRP and sale rate for the product whose number is in txtPno. Nothing happens
    ''' while the form is closing or when txtPrd is empty.
    ''' </summary>
    Private Sub Text13_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text13.Validating
        On Error Resume Next
        Dim ProdCode As Integer
        Dim Pno As Integer
        Dim BT As String = String.Empty
        If isFormClosing Then e.Cancel = False : Exit Sub

        ' The index must be set before Seek. On a match, MRP is formatted to two decimals and the
        ' sale rate goes through DecimalUpto24Num.
        pms.Mytable8.Index = "Product1"
        BT = txtPrd.Text.Trim
        If BT = "" Then
        Else
            Pno = Val(txtPno.Text)
            pms.Mytable8.Seek("=", Pno)
            If Not pms.Mytable8.NoMatch Then
                Me.Combo10.Text = pms.Mytable8.Fields("saletax").Value
                Me.Text43.Text = Format(Val(pms.Mytable8.Fields("mrp").Value.ToString), "##########0.00")
                Me.Text8.Text = DecimalUpto24Num(Val(pms.Mytable8.Fields("salerate").Value.ToString))
            End If
        End If
        ' e.Cancel is left as it was, so this check never holds focus in Text13.
        e.Cancel = e.Cancel
        ProdCode = 0 : Pno = 0 : BT = Nothing
    End Sub
    ''' <summary>
    ''' Keyb handles the key first. Ctrl+D or F11 then builds a stock list for the product in
    ''' txtPno.
    ''' </summary>
    Private Sub Text13_KeyDown(sender As Object, e As KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Keyb(e)
        Dim ssql As Recordset
        Dim BT As String = String.Empty
        Dim vcash As Integer
        Dim BILL As String = String.Empty
        Dim pno2 As String = String.Empty
        Dim pno1, k, m, n As Integer
        Dim FldNo As String = String.Empty
        Dim FldW As String = String.Empty
        Dim FldV As String = String.Empty
        Dim i, Col, Col1 As Integer
        Dim sschno As String = String.Empty
        Dim vpno As Integer
        ' And binds tighter than Or, so the test means (Ctrl and D) or F11 on its own.
        If e.Control = True And e.KeyCode = Keys.D Or e.KeyCode = Keys.F11 Then
            pms.Mytable2.Index = "stock1"

            Dim FldHead(13) As String
            sschno = txtPrd.Text.Trim
            If sschno = "" Then Exit Sub
            vpno = Val(txtPno.Text)
            Me.Grid1.Visible = True
            Dim strSql As String = String.Empty
            ' Selects every stock row whose pno1 equals the product number.
            strSql = "select stock.* from stock where pno1 =" & vpno.ToString.Trim
            Dim rsAccount As Recordset = pms.Db.OpenRecordset(strSql, RecordsetTypeEnum.dbOpenDynaset)
            If rsAccount.RecordCount > 0 Then rsAccount.MoveFirst()
            ' The rows are counted by walking the recordset, because a DAO dynaset RecordCount is
            ' not complete until the last record is reached. With no rows, the grid is hidden and
            ' focus goes to txtPrd.
            i = 0
            Do While Not (rsAccount.EOF)
                i = i + 1
                rsAccount.MoveNext()
            Loop
            If i = 0 Then Me.Grid1.Visible = False : Me.txtPrd.Focus() : Exit Sub
            Me.Grid1.FixedCols = 0
            ' The headers start at index 1, and grid column j shows FldHead(j+1). Without expiry
            ' dates, Col1 ends at 12 (PNO1 to MRP), so Grid1 has 12 columns; with useexpdate True
            ' an Exp. Date header is inserted and there are 13.
            Col1 = 1 : FldHead(Col1) = "PNO1"
            Col1 = Col1 + 1 : FldHead(Col1) = "PNO2"
            Col1 = Col1 + 1 : FldHead(Col1) = FldNo
            Col1 = Col1 + 1
            If Not IsDBNull(pms.Mytable328!useexpdate.Value) Then
                If pms.Mytable328!useexpdate = True Then
                    FldHead(Col1) = "Exp. Date"
                    Col1 = Col1 + 1
                End If
            End If
            FldHead(Col1) = "Qty." : Col1 = Col1 + 1 : FldHead(Col1) = " " : Col1 = Col1 + 1
            FldHead(Col1) = "Sale Rate" : Col1 = Col1 + 1 : FldHead(Col1) = " " : Col1 = Col1 + 1
            FldHead(Col1) = "Scheme" : Col1 = Col1 + 1
            FldHead(Col1) = "Tax Plan" : Col1 = Col1 + 1
            FldHead(Col1) = "Pur. Rate" : Col1 = Col1 + 1
            FldHead(Col1) = "Trade Rate" : Col1 = Col1 + 1 : FldHead(Col1) = "MRP"
            Me.Grid1.Cols = Col1
            ' One grid row per stock row, plus the header row.
            Me.Grid1.Rows = i + 1
            For j As Integer = 0 To Col1 - 1
                Me.Grid1.Col = j : Me.Grid1.Row = 0 : Me.Grid1.Text = FldHead(j + 1) : Me.Grid1.ColWidth(j) = 1000
            Next
            m = 1
            If rsAccount.RecordCount > 0 Then rsAccount.MoveFirst()
            Do While Not (rsAccount.EOF)

                Col = 0
                ' Mytable8 is not sought again inside the loop. Rows are written only while its
                ' last seek matched, and m advances only then, so the same saletax value fills Tax
                ' Plan on every row.
                If Not pms.Mytable8.NoMatch Then
                    If Not IsDBNull(rsAccount.Fields("pno1").Value) Then
                        Me.Grid1.TextMatrix(m, Col) = rsAccount.Fields("pno1").Value.ToString.Trim
                    Else
                        Me.Grid1.TextMatrix(m, Col) = ""
                    End If
                    Col = Col + 1
                    If Not IsDBNull(rsAccount.Fields("pno2").Value) Then
                        Me.Grid1.TextMatrix(m, Col) = rsAccount.Fields("pno2").Value.ToString.Trim
                    Else
                        Me.Grid1.TextMatrix(m, Col) = ""
                    End If
                    Col = Col + 1
                    If Not IsDBNull(rsAccount.Fields("batchno").Value) Then
                        Me.Grid1.TextMatrix(m, Col) = rsAccount.Fields("batchno").Value
                    Else
                        Me.Grid1.TextMatrix(m, Col) = ""
                    End If
                    Col = Col + 1
                    If Not IsDBNull(pms.Mytable328!useexpdate.Value) Then
                        ' The expiry date shows the day only when pms.UseDateInDMY is set,
                        ' otherwise month and year.
                        If pms.Mytable328!useexpdate = True Then Me.Grid1.TextMatrix(m, Col) = Format(CDate(rsAccount.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")) : Col = Col + 1
                    End If
                    ' Col is advanced twice after the quantity, leaving the blank-headed column
                    ' after Qty empty.
                    Me.Grid1.TextMatrix(m, Col) = Format(Val(rsAccount.Fields("quantity").Value.ToString), "########0.0##") : Col = Col + 1 : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = DecimalUpto24Num(rsAccount.Fields("salerate").Value) : Col = Col + 1
                    pno1 = rsAccount.Fields("pno1").Value
                    If Not IsDBNull(rsAccount.Fields("batchno").Value) Then BT = rsAccount.Fields("batchno").Value Else BT = ""
                    If Not IsDBNull(rsAccount.Fields("scheme").Value) Then pno2 = rsAccount.Fields("scheme").Value Else pno2 = ""
                    k = 0 : BILL = pms.Mytable8.Fields("saletax").Value.ToString.Trim
                    ' k is always 0 here and fills the blank-headed column after Sale Rate.
                    Me.Grid1.TextMatrix(m, Col) = k : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = pno2 : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = BILL : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = DecimalUpto24Num(rsAccount.Fields("purchaserate").Value) : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = DecimalUpto24Num(rsAccount.Fields("traderate").Value) : Col = Col + 1
                    Me.Grid1.TextMatrix(m, Col) = Format(Val(rsAccount.Fields("mrp").Value.ToString), "########0.00") : Col = Col + 1

                    m = m + 1
                End If
                rsAccount.MoveNext()
                ' This exit check repeats the loop condition straight after MoveNext.
                If rsAccount.EOF = True Then Exit Do
            Loop

        End If
        ' Focus moves to the grid only when rows were shown.
        If Me.Grid1.Visible = True Then Me.Grid1.Focus()
        ssql = Nothing : BT = Nothing : vcash = 0 : BILL = Nothing : pno2 = Nothing : pno1 = 0 : k = 0 : m = 0 : n = 0 : FldNo = Nothing : FldW = Nothing : FldV = Nothing : i = 0 : Col = 0 : Col1 = 0 : sschno = Nothing : vpno = 0
    End Sub
    Private Sub Text43_KeyDown(sender As Object, e As KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        ' Plain D, with no modifier check, runs MrpToOtherRateReplaceOut before the key goes to
        ' Keyb.
        If e.KeyCode = Keys.D Then
            MrpToOtherRateReplaceOut(Me)
        End If
        Keyb(e)
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(sender As Object, e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        ' Key code 27 is Escape; it hides the grid, sends it behind the other controls and returns
        ' focus to txtPrd.
        If e.keyCode = 27 Then Me.MSHFlexGrid1.SendToBack() : Me.MSHFlexGrid1.Visible = False : Me.txtPrd.Focus()
    End Sub
    ''' <summary>
    ''' Passes the key to the shared Keyb routine, as do the other one-line KeyDown handlers that
    ''' follow.
    ''' </summary>
    Private Sub Text25_KeyDown(sender As Object, e As KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text7_KeyDown(sender As Object, e As KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this handler has no On Error Resume Next, so an error raised in Keyb
    ''' is not suppressed here.
    ''' </summary>
    Private Sub Text24_KeyDown(sender As Object, e As KeyEventArgs) Handles Text24.KeyDown
		Keyb(e)
	End Sub
    Private Sub Text26_KeyDown(sender As Object, e As KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Text18_KeyDown(sender As Object, e As KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text17_KeyDown(sender As Object, e As KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text22_KeyDown(sender As Object, e As KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text30_KeyDown(sender As Object, e As KeyEventArgs) Handles Text30.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text51_KeyDown(sender As Object, e As KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text19_KeyDown(sender As Object, e As KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text32_KeyDown(sender As Object, e As KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text9_KeyDown(sender As Object, e As KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text21_KeyDown(sender As Object, e As KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text33_KeyDown(sender As Object, e As KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text35_KeyDown(sender As Object, e As KeyEventArgs) Handles Text35.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text42_KeyDown(sender As Object, e As KeyEventArgs) Handles Text42.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text41_KeyDown(sender As Object, e As KeyEventArgs) Handles Text41.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text1_KeyDown(sender As Object, e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Command1_KeyDown(sender As Object, e As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text12_KeyDown(sender As Object, e As KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text40_KeyDown(sender As Object, e As KeyEventArgs) Handles Text40.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text4_KeyDown(sender As Object, e As KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text10_KeyDown(sender As Object, e As KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text11_KeyDown(sender As Object, e As KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text31_KeyDown(sender As Object, e As KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text52_KeyDown(sender As Object, e As KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text14_KeyDown(sender As Object, e As KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Command2_KeyDown(sender As Object, e As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Keyb(e)
        ' After Keyb, Escape on the Accept button returns focus to the number box.
        If e.KeyCode = Keys.Escape Then Me.Text5.Focus()
    End Sub
    Private Sub Command4_KeyDown(sender As Object, e As KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Command11_KeyDown(sender As Object, e As KeyEventArgs) Handles Command11.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Command3_KeyDown(sender As Object, e As KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Keyb(e)
        ' Escape on this button also returns focus to the number box after Keyb.
        If e.KeyCode = Keys.Escape Then Me.Text5.Focus()
    End Sub
    Private Sub Text3_KeyDown(sender As Object, e As KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text2_KeyDown(sender As Object, e As KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text6_KeyDown(sender As Object, e As KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' There is no Handles clause, so this runs only when attached with AddHandler. Escape selects
    ''' the first List1 item if the list has any, otherwise focus goes to txtPrd.
    ''' </summary>
    Private Sub Combo2_KeyDown(sender As Object, e As KeyEventArgs)
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If Me.List1.Items.Count > 0 Then Me.List1.Focus() : Me.List1.SetSelected(0, True) : Me.List1.SelectedIndex = 0 Else Me.txtPrd.Focus()
        End If

    End Sub
    Private Sub List1_LostFocus(sender As Object, e As EventArgs) Handles List1.LostFocus
        On Error Resume Next
        ' Clears the selection of the first item and resets the colour when the list loses focus.
        Me.List1.SetSelected(0, False) : Me.List1.BackColor = Color.White
    End Sub
    Private Sub Form4103_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' JK_RejectAll is called for the number on screen with the lower-case table name, the
        ' handle string and 1. Then less and L are zeroed and a garbage collection is forced.
        pmsessgballReplaceout.JK_RejectAll(Me.Text5.Text, "replaceout", Me.Handle.ToInt32.ToString, 1, Nothing)
        less = 0 : L = 0
        GC.Collect()
    End Sub

    ''' <summary>
    ''' The GotFocus handlers select the whole text and most of them colour the box Lime; Text22
    ''' only selects its text.
    ''' </summary>
    Private Sub Text17_GotFocus(sender As Object, e As EventArgs) Handles Text17.GotFocus
        On Error Resume Next
        Me.Text17.SelectAll()
        Me.Text17.BackColor = Color.Lime
    End Sub
	Private Sub Text22_GotFocus(sender As Object, e As EventArgs) Handles Text22.GotFocus
		On Error Resume Next
		Me.Text22.SelectAll()
	End Sub
    Private Sub Text30_GotFocus(sender As Object, e As EventArgs) Handles Text30.GotFocus
        On Error Resume Next
        Me.Text30.SelectAll()
        Me.Text30.BackColor = Color.Lime
    End Sub
	Private Sub Text18_GotFocus(sender As Object, e As EventArgs) Handles Text18.GotFocus
		On Error Resume Next
		Me.Text18.SelectAll()
		Me.Text18.BackColor = Color.Lime
	End Sub
	Private Sub Command11_GotFocus(sender As Object, e As EventArgs) Handles Command11.GotFocus
		On Error Resume Next
		' The delete button turns red while focused and Lime when focus leaves.
		Me.Command11.BackColor = Color.Red
	End Sub
    Private Sub Command11_Leave(sender As Object, e As EventArgs) Handles Command11.Leave
        On Error Resume Next
        Me.Command11.BackColor = Color.Lime
    End Sub
    Private Sub Text6_GotFocus(sender As Object, e As EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        Me.Text6.SelectAll()
        Me.Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_GotFocus(sender As Object, e As EventArgs) Handles Text21.GotFocus
        On Error Resume Next
        Me.Text21.SelectAll()
        Me.Text21.BackColor = Color.Lime
    End Sub
    Private Sub Text23_GotFocus(sender As Object, e As EventArgs) Handles Text23.GotFocus
        On Error Resume Next
        ' The multi-unit panel is loaded only for sector 5 or when useMultiUnit is 1. It receives
        ' the unit number, pack text, product number, Text13's text, dtMUnitrplout and the names
        ' of the rate and quantity boxes.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim Pno As Integer = 0
            Pno = Val(txtPno.Text)
            Dim obj_MultiUnit As New pmsClsMultiUnit_UC
            obj_MultiUnit.dmLoadMultiUnitPanelForRetail(Me.Text23, Me.txtStripBoxLocation, Me.PmsUCMultiUnit1, lblUnitNo.Text, Pno, Text13.Text, dtMUnitrplout, False, lblpack.Text, (Me.Text19.Name), (Me.Text43.Name), (Me.Text23.Name), "Q", Me.txtMUnitShow)
            Me.Text23.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Every text change opens a new OleDb connection and reads unit, pack1 and pack2 for product
    ''' pno1 = Val(txtProdCode). Non-numeric text becomes 0.
    ''' </summary>
    Private Sub txtProdCode_TextChanged(sender As Object, e As EventArgs) Handles txtProdCode.TextChanged
        On Error Resume Next
        Dim selectsql As String = String.Empty
        Dim con As New OleDbConnection(pms.ADOStrcnn)
        con.Open()
        Dim dta As New DataTable
        Dim da As New OleDbDataAdapter
        selectsql = "select unit,pack1,pack2 from product where pno1=" & Val(txtProdCode.Text)
        da = New OleDbDataAdapter(selectsql, con)
        da.Fill(dta)
        Dim i As Integer = 0
        i = dta.Rows.Count
        ' The labels change only when a row is found. pack1 10 and pack2 15 give "10X15", and the
        ' unit is shown through Val as a number.
        If i > 0 Then
            lblUnitNo.Text = Val(dta.Rows(0).Item("unit").ToString())
            lblpack.Text = dta.Rows(0).Item("pack1").ToString() & "X" & dta.Rows(0).Item("pack2").ToString()
        End If
        dta.Clear()
        da.Dispose()
        con.Close()
    End Sub

End Class
