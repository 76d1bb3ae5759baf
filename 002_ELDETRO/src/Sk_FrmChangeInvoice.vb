' Changes a purchase entry number, or hands a sale invoice change to Sk_ChangeSaleInvoice, by
' rewriting the old number to the new one across many tables. Command1 reads the type in Text1.
' For PURCHASE, ChangePurchaseEntryNo checks Text2 (old number, must exist) and Text3 (new number,
' must not exist) and asks for confirmation. It then runs a fixed sequence of UPDATE statements on
' the shared G_Con connection, reusing one recordset. Comma-separated bill lists in BillAdjustment
' are rewritten item by item in a client-side loop. The remaining handlers manage keyboard flow,
' upper-casing, button colours and the type pick-list.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Friend Class Sk_FrmChangeInvoice
	Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' The comparison uses ToUpper, so "sale" also matches. The text is not trimmed, so a
        ' trailing space matches neither branch and nothing happens.
        If Text1.Text.ToUpper = "SALE" Then
            Sk_ChangeSaleInvoice()
        ElseIf Text1.Text.ToUpper = "PURCHASE" Then
            ChangePurchaseEntryNo()
        End If
    End Sub
    ''' <summary>
    ''' Moves every reference to purchase entry Text2 onto Text3. Each table is updated separately
    ''' through the same recordset, in the order shown below.
    ''' </summary>
    Sub ChangePurchaseEntryNo()
        On Error Resume Next
        Dim Invno As String = String.Empty
        Dim newBillNo As String = String.Empty
        Dim CheckPur As String = String.Empty
        Dim OldBillDetail() As String
        Dim BillTypeDetail() As String
        Dim arridx As Integer
        Dim Tally As Integer
        Dim IsFoundInArray As Integer
        Dim SkBillDetail As String = String.Empty
        Dim SkOldBillDetail As String = String.Empty
        Dim ResultNo As MsgBoxResult
        Dim SkRs As ADODB.Recordset
        Dim mskQry1 As String = String.Empty
        Dim mskQry2 As String = String.Empty
        Dim mskQry3 As String = String.Empty
        Dim mskQry4 As String = String.Empty
        Dim msksql As String = String.Empty
        Dim mskQry5 As String = String.Empty
        Dim mskQry6 As String = String.Empty
        Dim mskQry7 As String = String.Empty
        Dim mskQry8 As String = String.Empty
        Dim mskQry9 As String = String.Empty
        Dim mskQry10 As String = String.Empty
        Dim mskQry12 As String = String.Empty
        Dim mskQry13 As String = String.Empty
        Dim mskQry14 As String = String.Empty
        Dim mskQry15 As String = String.Empty
        Dim mskQry16 As String = String.Empty
        Dim mskQry17 As String = String.Empty
        Dim Invno1 As String = String.Empty
        Dim Invno2 As String = String.Empty
        Dim mskQry18 As String = String.Empty
        Dim mskQry19 As String = String.Empty
        Dim mskQry20 As String = String.Empty
        Dim mskQry21 As String = String.Empty
        Dim SqlOldNo As String = String.Empty
        Dim SqlNewNo As String = String.Empty
        ' The checks run in order: type, then old number, then new number. Each failure puts focus
        ' back on the box at fault and exits before any update is sent.
        If Text1.Text.Trim = "" Then
            MsgBox("Please Enter Invoice Type ???", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If
        If Text2.Text.Trim = "" Then
            MsgBox("Please Enter Old Purchase Entry No ???", MsgBoxStyle.Information)
            Text2.Focus()
            Exit Sub
        Else
            If Not JK_ValidInvoiceForChangeNo(Text2.Text, "PURCHASE") Then
                MsgBox("Old Purchase Entry No Does Not Exist ???", MsgBoxStyle.Information)
                Text2.Focus()
                Exit Sub
            End If
        End If
        If Text3.Text.Trim = "" Then
            MsgBox("Please Enter New Purchase Entry No ???", MsgBoxStyle.Information)
            Text3.Focus()
            Exit Sub
        Else
            If JK_ValidInvoiceForChangeNo(Text3.Text, "PURCHASE") Then
                MsgBox("New Purchase Entry No. Exist ???", MsgBoxStyle.Information)
                Text3.Focus()
                Exit Sub
            End If
        End If
        ' Only Yes goes on to the updates. No falls through to the clearing block at the end.
        ResultNo = MsgBox("Change Purchase Entry No ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
        If ResultNo = MsgBoxResult.Yes Then
            SkRs = New ADODB.Recordset
            SqlOldNo = Replace(Text2.Text, "'", "''")
            SqlNewNo = Replace(Text3.Text, "'", "''")
            '-----Update AdjustValue(Charge/Discount Adjust)
            mskQry1 = "Update adjustvalue Set fromno = '" & SqlNewNo & "' Where fromno = '" & SqlOldNo & "' And Type In (6,7)"
            ' In adjustvalue, rows of Type 6 or 7 hold the purchase number in fromno. Rows of Type
            ' 4, 11 or 21 with Totype 'Purchase' hold it in tono (next statement).
            SkRs.Open(mskQry1, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry21 = "Update adjustvalue Set tono = '" & SqlNewNo & "' Where tono = '" & SqlOldNo & "' And Type IN (4,11,21) And Totype = 'Purchase'"
            SkRs.Open(mskQry21, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            '----Update Billno In Billadjustmnet For Charge/Discount Adjust
            mskQry2 = "Update BillAdjustment Set Billdetails = '" & SqlNewNo & "',Billno = 'PUR-' + '" & SqlNewNo & "' Where Billdetails = '" & SqlOldNo & "' And Type = (1)"
            ' BillAdjustment rows of Type 1 hold a single number in Billdetails. Billno is rebuilt
            ' as the PUR- prefix plus the new number, so new number 15 gives Billno PUR-15.
            SkRs.Open(mskQry2, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Type 2 rows hold parallel comma lists, so LIKE '%old%' is only a coarse filter. Old
            ' number 12 also matches rows containing 112 or 120, and the exact match is done in
            ' the loop.
            mskQry5 = "%" & SqlOldNo & "%"
            mskQry4 = "%Purchase%"
            mskQry3 = "Select * From Billadjustment Where Type = (2) And Billdetails Like '" & mskQry5 & "' And BillType Like '" & mskQry4 & "'"
            ' A static cursor gives a usable RecordCount, and pessimistic locking lets field
            ' values be written back to the current row.
            SkRs.Open(mskQry3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If SkRs.RecordCount > 0 Then
                While Not SkRs.EOF
                    IsFoundInArray = 0
                    If Not IsDBNull(SkRs.Fields("Billdetails").Value) Then
                        SkOldBillDetail = SkRs.Fields("Billdetails").Value
                    Else
                        SkOldBillDetail = ""
                    End If
                    If Not IsDBNull(SkRs.Fields("BillType").Value) Then
                        SkBillDetail = SkRs.Fields("BillType").Value
                    Else
                        SkBillDetail = ""
                    End If
                    ' The two splits make parallel arrays: item i of Billdetails pairs with item i
                    ' of BillType. Example: old 12, new 15, Billdetails "12,112", BillType
                    ' "Purchase,Sale". Index 0 matches and becomes 15, index 1 is left alone, and
                    ' the join gives "15,112".
                    OldBillDetail = Split(SkOldBillDetail, ",")
                    BillTypeDetail = Split(SkBillDetail, ",")
                    For arridx = LBound(OldBillDetail) To UBound(OldBillDetail)
                        ' Indexing BillTypeDetail by the Billdetails position assumes both lists
                        ' have the same number of items.
                        CheckPur = BillTypeDetail(arridx)
                        Invno = OldBillDetail(arridx)
                        ' The type test ignores case, but the number test is exact, so the entry
                        ' number must match letter for letter.
                        If CheckPur.ToUpper = "PURCHASE" And Invno = Text2.Text Then
                            OldBillDetail(arridx) = Text3.Text
                            ' Only a nonzero value matters here. It marks that at least one item
                            ' in this row was replaced.
                            IsFoundInArray = 5
                        End If
                    Next arridx
                    ' Only rows where an item changed are written back. Other rows matched by the
                    ' LIKE filter stay as they were.
                    If Val(IsFoundInArray) > 0 Then
                        newBillNo = Join(OldBillDetail, ",")
                        SkRs.Fields("Billdetails").Value = newBillNo
                        SkRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        SkRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    SkRs.MoveNext()
                End While
            End If
            ' The recordset is closed before the next Open reuses it for the remaining UPDATE
            ' statements.
            If Not SkRs Is Nothing Then
                SkRs.Close()
            End If
            ' Most of the following tables carry a type column filtered to 'PUR', so sale rows
            ' that happen to share the same number are not touched.
            mskQry6 = "Update purrevchargedetail Set sno = '" & SqlNewNo & "' Where sno = '" & SqlOldNo & "' And invtype = 'PUR'"
            SkRs.Open(mskQry6, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry7 = "Update PurchaseLabourDetail Set sno = '" & SqlNewNo & "' Where sno = '" & SqlOldNo & "' And Type = 'PUR'"
            SkRs.Open(mskQry7, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry9 = "Update SaleOtherInfo Set Invno = '" & SqlNewNo & "' Where Invno = '" & SqlOldNo & "' And invtype = 'PUR'"
            SkRs.Open(mskQry9, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ' In companyorderdetail, sno is written without quotes, so this update runs only when
            ' both numbers are numeric. Otherwise the table is skipped without a message.
            If IsNumeric(Text3.Text) And IsNumeric(Text2.Text) Then
                mskQry10 = "Update companyorderdetail Set sno = " & Text3.Text & " Where sno = " & Text2.Text
                SkRs.Open(mskQry10, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
            mskQry13 = "Update Footerdetail Set Mno = '" & SqlNewNo & "' Where Mno = '" & SqlOldNo & "' And Type = 'PUR'"
            SkRs.Open(mskQry13, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            '------Update In Purchase.
            mskQry12 = "Update purchase Set sno = '" & SqlNewNo & "', Invno = '" & SqlNewNo & "' Where sno = '" & SqlOldNo & "'"
            ' The purchase header is matched on sno alone, with no type filter, and both sno and
            ' Invno are set to the new number.
            SkRs.Open(mskQry12, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            '------Update In purchasedetail.
            mskQry14 = "Update purchasedetail Set sno = '" & SqlNewNo & "' Where sno = '" & SqlOldNo & "'"
            SkRs.Open(mskQry14, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            '------Update Purchase Return.
            mskQry8 = "Update PurReturnDetail Set Creditno = '" & SqlNewNo & "' Where Creditno = '" & SqlOldNo & "'"
            SkRs.Open(mskQry8, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            msksql = "Update CompanyOrderbilldetails Set Invno = '" & SqlNewNo & "' Where Invno = '" & SqlOldNo & "' And Type = 'PUR'"
            SkRs.Open(msksql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ' FormD11detail stores the prefixed form, so old 12 becomes PUR-12 and new 15 becomes
            ' PUR-15.
            Invno1 = "PUR-" & SqlOldNo
            Invno2 = "PUR-" & SqlNewNo
            mskQry15 = "Update FormD11detail Set Invno = '" & Invno2 & "' Where Invno = '" & Invno1 & "'"
            SkRs.Open(mskQry15, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry16 = "Update LRdetail Set Invno = '" & SqlNewNo & "' Where Invno = '" & SqlOldNo & "' And Type = 'PUR'"
            SkRs.Open(mskQry16, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry17 = "Update RsCollectionDetail Set Invno = '" & SqlNewNo & "' Where Invno = '" & SqlOldNo & "' And Invtype = 'PUR'"
            SkRs.Open(mskQry17, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry18 = "Update Sdatadetail Set Sno = '" & SqlNewNo & "' Where Sno = '" & SqlOldNo & "' And Stype = 'PUR'"
            SkRs.Open(mskQry18, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            mskQry19 = "Update SizeData Set rno = '" & SqlNewNo & "' Where rno = '" & SqlOldNo & "' And recordof = 'PUR'"
            SkRs.Open(mskQry19, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Because of the Exit Sub below, the clearing block after End If runs only when the
            ' user answered No.
            MsgBox("Purchase EntryNo Changed Successsfully !!!", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Every local is reset here. This block is reached only on the No path.
        Invno = Nothing
        newBillNo = Nothing
        CheckPur = Nothing
        arridx = Nothing
        BillTypeDetail = Nothing
        OldBillDetail = Nothing
        Tally = Nothing
        IsFoundInArray = Nothing
        SkBillDetail = Nothing
        SkOldBillDetail = Nothing
        ResultNo = Nothing
        SkRs = Nothing
        mskQry1 = Nothing
        mskQry2 = Nothing
        mskQry3 = Nothing
        mskQry4 = Nothing
        msksql = Nothing
        mskQry5 = Nothing
        mskQry6 = Nothing
        mskQry7 = Nothing
        mskQry8 = Nothing
        mskQry9 = Nothing
        mskQry10 = Nothing
        mskQry12 = Nothing
        mskQry13 = Nothing
        mskQry14 = Nothing
        mskQry15 = Nothing
        mskQry16 = Nothing
        mskQry17 = Nothing
        Invno1 = Nothing
        Invno2 = Nothing
        mskQry18 = Nothing
        mskQry19 = Nothing
        mskQry20 = Nothing
        mskQry21 = Nothing
    End Sub
	''' <summary>
	''' Escape on either button sends focus back to the type box so the entry can start again.
	''' </summary>
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then Text1.Focus()
	End Sub
	''' <summary>
	''' The focused button turns red, and Leave restores it to green (&amp;HFF00 as an OLE colour).
	''' </summary>
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
	End Sub
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	''' <summary>
	''' Closes the form after a confirmation. AutoValidate is disabled first, so validation of the
	''' focused control cannot stop the close.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim YesNo As String = String.Empty
        ' The MsgBox result is held as text and compared back to vbYes through Option Strict Off
        ' conversion.
        YesNo = MsgBox("Close !!!" & Chr(13) + "Close This Window ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If YesNo = vbYes Then
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
	End Sub
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then Text1.Focus()
	End Sub
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
	End Sub
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	''' <summary>
	''' Every key pressed on the form goes through RejectValidate together with Check1. The
	''' character is then reassigned from its own code.
	''' </summary>
	Private Sub Sk_FrmChangeInvoice_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        On Error Resume Next
        Call RejectValidate(Asc(eventArgs.KeyChar), Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
    ''' <summary>
    ''' Command2 does not cause validation, so clicking Close never fires validation on the textbox
    ''' being left.
    ''' </summary>
    Private Sub Sk_FrmChangeInvoice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Text1.TabStop = True
        Command2.CausesValidation = False
    End Sub
    ''' <summary>
    ''' For purchases the labels say SNO, because ChangePurchaseEntryNo matches on sno columns.
    ''' Every other type shows invoice wording.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        If Text1.Text.ToUpper = "PURCHASE" Then
            Label1.Text = "OLD SNO"
            Label3.Text = "NEW SNO"
        Else
            Label1.Text = "OLD INVOICE NO"
            Label3.Text = "NEW INVOICE NO"
        End If
    End Sub
    ''' <summary>
    ''' Double-click offers the two supported types through Sk_SelectionwindowTx, with Text2 passed
    ''' as the control that follows.
    ''' </summary>
    Private Sub Text1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.DoubleClick
        On Error Resume Next
        Dim mstrstring As String = String.Empty
        mstrstring = "SALE,PURCHASE"
        Sk_SelectionwindowTx(Text1, mstrstring, "List Of Type", Text2)
        mstrstring = Nothing
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' Lowercase a–z (codes 97–122) are raised to uppercase, so the typed type reads SALE or
        ' PURCHASE.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Dim mstrstring As String = String.Empty
        ' Enter on an empty type box opens the pick-list. When text is present, Enter goes to KeyF
        ' instead.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text1.Text = "" Then
                mstrstring = "SALE,PURCHASE"
                Sk_SelectionwindowTx(Text1, mstrstring, "List Of Type", Text2)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        mstrstring = Nothing
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        Call KeyF(eventArgs)
    End Sub
	
    ''' <summary>
    ''' Alt+R or Alt+F3 does the same as pressing Close, including the confirmation prompt.
    ''' </summary>
    Private Sub Sk_FrmChangeInvoice_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If e.Alt And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3) Then
            Command2_Click(Command2, New System.EventArgs())
        Else
        End If
    End Sub
    ''' <summary>
    ''' Passes the click to FrmMultiUtility. Unlike the other handlers, it sets no On Error Resume
    ''' Next.
    ''' </summary>
    Private Sub btnDataMaintenance_Click(sender As System.Object, e As System.EventArgs) Handles btnDataMaintenance.Click
        FrmMultiUtility.fn_lbldatamtns_Click_CallByFunction()
    End Sub
End Class
