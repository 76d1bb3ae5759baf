' Saves one party setting at a time from the form's single edit box into the parameter2 table when
' Enter is pressed. The module-level MasCtrlName names the label being edited, and that choice
' fixes the FieldName1 key, the label that shows the value and the control that gets focus next.
' Each branch asks for confirmation, opens the matching rows with FiledUsedName 'PARTY' on the
' shared connection G_Con, then edits the row found or appends a new one. It mirrors the text into
' the label, closes the recordset and moves focus on. MasCtrlName must therefore be set before the
' user presses Enter here.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Partial Friend Class Form16
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Only the Enter key does any work; every other key skips the branches, reaches the cleanup at
    ''' the end and is passed on to the text box as typed input. Each branch repeats the same
    ''' confirm, open, edit-or-append, close and refocus steps, so a change to one setting's
    ''' handling has to be made in its own branch.
    ''' </summary>
    Private Sub TxtEditable_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtEditable.KeyPress
        ' With resume-next error handling no failure stops the handler. If Open fails, for
        ' example, the following field writes and Update also fail and are skipped, and the label
        ' and focus steps still run.
        On Error Resume Next
        ' Always set to 1 before an existing row is edited, so FieldValue1 ends up holding 1
        ' there.
        Dim UserResponse As Integer
        Dim ChkValue As Integer
        Dim sSql As String = String.Empty
        Dim Resp As Integer
        Dim MsgName As String = String.Empty
        Dim TitleName As String = String.Empty
        Dim Title As String = String.Empty
        Dim DispMsgBox As String = String.Empty
        Dim StyleVal As Integer
        Dim Fax As String = String.Empty
        Dim Email As String = String.Empty
        Dim AdrTinVat As String = String.Empty
        Dim AdrCstTin As String = String.Empty
        Dim CrLimit As String = String.Empty
        Dim CrDays As String = String.Empty
        Dim BillLock As String = String.Empty
        Dim McMonthly As String = String.Empty
        Dim TransName As String = String.Empty
        Dim Contact As String = String.Empty
        Dim Bank As String = String.Empty

        Dim xRec As New ADODB.Recordset
        Dim YRec As New ADODB.Recordset
        ' Holds the row count of the current query and decides between editing the existing row
        ' and appending a new one.
        Dim RectCnt As Integer = 0
        ' Asc of the typed character is compared with Keys.Return, whose value is 13, the carriage
        ' return that Enter produces in KeyPress.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            ' MasCtrlName is trimmed before each comparison, so stray spaces around the stored
            ' label name still select a branch. A name that matches no branch falls through and
            ' saves nothing.
            If MasCtrlName.Trim = "Label10" Then
                ' OkCancel makes MsgBox return Ok or Cancel; only Ok leads to the database write.
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label10.Text.Trim
                ' Mid from position 1 over the full length returns the whole trimmed title. A
                ' label reading "Fax" gives four spaces, "Fax !!! ", a carriage return and "Update
                ' the Fax.".
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Fax."
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    Fax = TxtEditable.Text
                    ' The key pair FieldName1 plus FiledUsedName selects the setting row. The
                    ' WHERE text is fixed, so the typed value never becomes part of the SQL.
                    sSql = "select * from parameter2 where FieldName1='FAX' And FiledUsedName='PARTY'"
                    ' A dynamic cursor with optimistic locking makes the opened rows editable in
                    ' place. The row is locked only when Update is called.
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' ADO can report -1 when the provider cannot count rows for this cursor type.
                    ' Any value not above zero sends control to the append branch.
                    RectCnt = YRec.RecordCount
                    ' When several rows match, the cursor sits on the first one after Open, so
                    ' only that row is edited.
                    If RectCnt > 0 Then
                        UserResponse = 1
                        ' Val of the integer 1 converts it through its string form and yields the
                        ' Double 1, which is what FieldValue1 receives.
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = Fax
                        ' Reading the field back before Update returns the value just assigned.
                        ' The label therefore shows the typed text, and the DBNull test covers a
                        ' null value.
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label10.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label10.Text = ""

                        End If
                        ' Update commits the pending edits of the current row through the open
                        ' cursor.
                        YRec.Update()
                    Else
                        ' The fax append is the only new row that gets FieldValue1 written, and
                        ' the value it gets is 0. The other appends leave that column to the
                        ' table.
                        ChkValue = 0
                        YRec.AddNew()
                        YRec.Fields("FieldValue1").Value = Val(ChkValue)
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "FAX"
                        ' On append the label is filled straight from the edit box rather than
                        ' from the recordset. The new row gets only the two key columns written.
                        Label10.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    ' Closing here releases the cursor before focus moves, so the recordset object
                    ' is closed again before the next Enter reuses it.
                    If Not YRec Is Nothing Then YRec.Close()
                    ' For fax the focus move sits inside the Ok block, so after Cancel the focus
                    ' stays in the edit box.
                    Text11.Focus()
                End If
            ElseIf MasCtrlName.Trim = "Label11" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label11.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Trade.Rate."
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    Email = TxtEditable.Text

                    sSql = "select * from parameter2 where FieldName1='EMAIL' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = Email
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label11.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label11.Text = ""
                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "EMAIL"
                        Label11.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                    ' As in the fax branch, the move to Text12 happens only after Ok.
                    Text12.Focus()
                End If
            ElseIf MasCtrlName.Trim = "Label13" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label13.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the TinVat"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    AdrTinVat = TxtEditable.Text
                    ' TINVAT rows are matched by the same PARTY key pair, so at most one row per
                    ' setting is edited on each Enter.
                    sSql = "select * from parameter2 where FieldName1='TINVAT' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = AdrTinVat
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label13.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label13.Text = ""
                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "TINVAT"
                        Label13.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                ' This runs even after Cancel, leaving the edit box and moving on to Text14.
                Text14.Focus()
            ElseIf MasCtrlName.Trim = "Label12" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label12.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Cst.Tin"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    AdrCstTin = TxtEditable.Text
                    ' This branch keeps its query in TitleName rather than sSql, and so do the
                    ' credit-days, lock-days, transport and bank branches. Both are plain locals,
                    ' so the choice has no effect on the result.
                    TitleName = "select * from parameter2 where FieldName1='CSTTIN' And FiledUsedName='PARTY'"
                    YRec.Open(TitleName, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = AdrCstTin
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label12.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label12.Text = ""
                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "CSTTIN"
                        Label12.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                ' After Cancel or Ok the cursor lands on Text13, so a cancelled edit still moves
                ' the user forward.
                Text13.Focus()
            ElseIf MasCtrlName.Trim = "Label28" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label28.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Credit.Limit"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    ' The credit limit is stored as the typed text with no numeric check.
                    ' Something like "50000" or "abc" reaches FiledValue2 unchanged.
                    CrLimit = TxtEditable.Text
                    sSql = "select * from parameter2 where FieldName1='CRLIMIT' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = CrLimit
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label28.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label28.Text = ""
                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "CRLIMIT"
                        Label28.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text27.Focus()
            ElseIf MasCtrlName.Trim = "Label29" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label29.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Credit.Days"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    CrDays = TxtEditable.Text
                    TitleName = "select * from parameter2 where FieldName1='CRDAYS' And FiledUsedName='PARTY'"
                    YRec.Open(TitleName, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = CrDays
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label29.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label29.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "CRDAYS"
                        Label29.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text28.Focus()
            ElseIf MasCtrlName.Trim = "Label41" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label41.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Locking.Days"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    ' The value travels in CrDays, the same local the credit-days branch uses.
                    ' Only one branch runs per keypress, so the two never overlap.
                    CrDays = TxtEditable.Text
                    TitleName = "select * from parameter2 where FieldName1='LOCKDAYS' And FiledUsedName='PARTY'"
                    YRec.Open(TitleName, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = CrDays
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label41.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label41.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "LOCKDAYS"
                        Label41.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text35.Focus()
            ElseIf MasCtrlName.Trim = "Label39" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label39.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Bill Locks"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    BillLock = TxtEditable.Text
                    sSql = "select * from parameter2 where FieldName1='BILLLOCKS' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = BillLock
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label39.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label39.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "BILLLOCKS"
                        Label39.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text33.Focus()
            ElseIf MasCtrlName.Trim = "Label46" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label46.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the MGross"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    McMonthly = TxtEditable.Text
                    sSql = "select * from parameter2 where FieldName1='MGROSS' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = McMonthly
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label46.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label46.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "MGROSS"
                        Label46.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                txtmonthlygross.Focus()
            ElseIf MasCtrlName.Trim = "Label26" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label26.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Trans.Name"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    TransName = TxtEditable.Text
                    TitleName = "select * from parameter2 where FieldName1='TRANSNAME' And FiledUsedName='PARTY'"
                    YRec.Open(TitleName, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = TransName
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label26.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label26.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "TRANSNAME"
                        Label26.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text26.Focus()
            ElseIf MasCtrlName.Trim = "Label33" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label33.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Contact."
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    Contact = TxtEditable.Text
                    sSql = "select * from parameter2 where FieldName1='CONTACT' And FiledUsedName='PARTY'"
                    YRec.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = Contact
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label33.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label33.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "CONTACT"
                        Label33.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                Text31.Focus()
            ElseIf MasCtrlName.Trim = "Label19" Then
                StyleVal = MsgBoxStyle.OkCancel
                Title = Label19.Text.Trim
                MsgName = Space(4) & Mid(Title, 1, Len(Title)) & " !!! " & vbCr & "Update the Bank"
                Resp = MsgBox(MsgName, StyleVal)
                If Resp = MsgBoxResult.Ok Then
                    Bank = TxtEditable.Text
                    TitleName = "select * from parameter2 where FieldName1='BANK' And FiledUsedName='PARTY'"
                    YRec.Open(TitleName, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    RectCnt = YRec.RecordCount
                    If RectCnt > 0 Then
                        UserResponse = 1
                        YRec.Fields("FieldValue1").Value = Val(UserResponse)
                        YRec.Fields("FiledValue2").Value = Bank
                        If Not IsDBNull(YRec.Fields("FiledValue2").Value) Then
                            Label19.Text = YRec.Fields("FiledValue2").Value
                        Else
                            Label19.Text = ""

                        End If
                        YRec.Update()
                    Else
                        YRec.AddNew()
                        YRec.Fields("FiledUsedName").Value = "PARTY"
                        YRec.Fields("FieldName1").Value = "BANK"
                        Label19.Text = TxtEditable.Text
                        YRec.Update()
                    End If
                    If Not YRec Is Nothing Then YRec.Close()
                End If
                ' Focus moves to Text19 whether or not the update was confirmed.
                Text19.Focus()
            End If
        End If
        ' This reset runs after every keypress, Enter or not. Clearing the locals and the two
        ' recordset references has no effect beyond this call, because all of them are local to
        ' the handler.
        UserResponse = 0
        Title = Nothing
        StyleVal = 0
        MsgName = Nothing
        TitleName = Nothing
        Resp = 0
        DispMsgBox = Nothing
        Fax = Nothing
        Email = Nothing
        AdrTinVat = Nothing
        AdrCstTin = Nothing
        CrLimit = Nothing
        CrDays = Nothing
        BillLock = Nothing
        McMonthly = Nothing
        TransName = Nothing
        Contact = Nothing
        Bank = Nothing
        ' xRec is created at the top of the handler and only released here, so no database work
        ' goes through it.
        xRec = Nothing
        ' YRec is set to Nothing only after each branch has already closed it, so an open cursor
        ' is not left behind on the normal path.
        YRec = Nothing
        RectCnt = 0

    End Sub

   
	
	
End Class
