' Handles the cancel and delete buttons of a wholesale sale entry form. Both flows confirm with
' the user, then remove the invoice's dependent records in order: footer entry, money receipt,
' refund journal, distribution, tax detail forms, other info and stock. After that they clear the
' party fields. Delete also checks the party's DL and food licences and the distribution, guards
' invoices with an IRN, clears loyalty, and resets the form to new entry mode. Both handlers run
' under On Error Resume Next, so a failing step is skipped and the steps after it still run.
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB

Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ' For Last Invoice And Gross Function.

    Public WithEvents Text3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Party detail boxes and labels that both the cancel and delete handlers blank once the
    ''' invoice's records have been removed.
    ''' </summary>
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    ''' <summary>
    ''' Command10 cancels the current entry and Command17 deletes it; Command4's caption is set back
    ''' to "Accept &amp;Print" when delete returns the form to new entry mode.
    ''' </summary>
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command17 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = e.KeyCode
        ' Integer division by &H10000 moves the modifier bits of KeyData to the low bits, e.g.
        ' Ctrl+A gives &H20041 \ &H10000 = 2; only e itself is passed on to Keyb.
        Dim Shift As Short = e.KeyData \ &H10000
        Call Keyb(e)
    End Sub
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        Dim db As String
        Dim Ans As String
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        ' Space(4) indents the first line of the confirmation text.
        msg = Space(4) & "Cancel !!! " & vbCr & "Are You Sure ?"
        Ans = MsgBox(msg, style)
        Dim rs As New ADODB.Recordset
        Dim Tmoney As Double
        Dim tMno As String
        Dim isMnoAvaible As Boolean
        If Ans = vbYes Then
            Dim SALEO As String
            ' SALEO keeps the invoice number from Text5 before later steps clear or reload the
            ' form; both branches read the same box.
            If Command2.Text = "&Accept" Then
                SALEO = Text5.Text
            Else
                SALEO = Text5.Text
            End If
            ' The log records the invoice number together with the numeric values of Text14,
            ' Text40, Text4 and Text31.
            WriteUserlog("Whole Sale Delete", SALEO, "SALE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", Nothing, 1, 0)
            Sk_DeleteFooterMno(SALEO, Text6.Text, "SALE")
            Call Sk_FrmFooter.Close()

            ' When showcurrencybox is zero or more, the receipt is looked up in two steps: the
            ' collection row for this invoice gives the money number and amount, then that money
            ' row gives mode, date, pay and bank.
            If pms.Mytable328.Fields("showcurrencybox").Value >= 0 Then
                Dim Res As MsgBoxResult
                Dim rsread As New ADODB.Recordset
                ' Single quotes are doubled so an invoice number containing a quote stays inside
                ' the SQL literal.
                db = "select * from rscollectiondetail where Invno='" & Replace(Trim(Text5.Text), "'", "''") & "'"
                rs = Nothing
                rs = New ADODB.Recordset
                rs.Open(db, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' A static cursor is opened so RecordCount holds a real count; only the first
                ' matching row is read.
                If rs.RecordCount > 0 Then
                    tMno = rs.Fields("mno").Value
                    Tmoney = rs.Fields("CAmount").Value
                    isMnoAvaible = True
                Else
                    isMnoAvaible = False
                End If
                rs.Close()
                rs = New ADODB.Recordset
                Dim mop As String
                Dim mopdate As String
                Dim moneyflow As String
                Dim moneyPay As String
                Dim moneyBank As String
                db = "select * from [money] where mno='" & Replace(tMno, "'", "''") & "'"
                rs.Open(db, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    mop = rs.Fields("mop").Value
                    If IsDBNull(rs.Fields("mopdate").Value) Then
                        mopdate = ""
                    Else
                        ' The payment date is passed on as text in dd/MM/yyyy form, or as an empty
                        ' string when the column is null.
                        mopdate = Format(rs.Fields("mopdate").Value, "dd/MM/yyyy")
                    End If
                    moneyPay = IIf(IsDBNull(rs.Fields("moppay").Value), "", rs.Fields("moppay").Value)
                    moneyBank = IIf(IsDBNull(rs.Fields("mopbank").Value), "", rs.Fields("mopbank").Value)
                End If
                rs.Close()
                MoneyReceiptSaleFormDelete(Me, Tmoney, isMnoAvaible, mop, moneyflow, mopdate, moneyBank, moneyPay, 0)
            Else
                ' Without the currency box the receipt delete gets fixed defaults: zero amount, no
                ' money number and mode "C".
                MoneyReceiptSaleFormDelete(Me, 0, False, "C", "", "", "", "", 0)
            End If
            If Module7.useRefundAmountSale = True Then
                JournalReceiptSaleFormAdd(Me, "DELETE")
            End If

            ' The 1 and Nothing arguments here differ from the delete handler, which passes 0, the
            ' return form and a log list.
            DistributionDelete(Me, 1, Nothing, "SALE", Nothing)

            ' Tax details are removed twice, once for the sale and once for the return form's
            ' SALERET entries, both keyed by the same invoice number.
            Call pmsSaveModifyTaxDetails(Me.pmsFrmTaxDetail_SALE, "DELETE", "SALE", Me.Text5.Text, 0)
            Call pmsSaveModifyTaxDetails(Me.frmSaleF5.pmsFrmTaxDetail_RETURN, "DELETE", "SALERET", Me.Text5.Text, 0)
            Call asResetSavedTaxDetailForms()

            If Me.Command22(2).Visible = True Then
                Call asSaveOtherInfoForm(pmsFrmOtherInfo, Me.Text5.Text, "SALE", 2)
            End If
            Call asRemoveSaleStock()

            TextParty.Text = ""
            TextParty.AccessibleDescription = "0"
            Text2.Text = ""
            Text3.Text = ""
            Label43.Text = ""
            Label65.Text = ""

            Combo18.SelectedValue = 0

            Call DistributionLoad_Init(Me, 0, pmsFrmDistributionObjectControls)

            ' In modify mode the invoice number is put back and TextChanged is raised by hand so
            ' the stored invoice is loaded again instead of leaving a blank form.
            If Command2.Text = "&Modify" Then
                Text5.Text = SALEO
                Call Text5_TextChanged(Text5, New System.EventArgs())
            End If

        Else

        End If

        ' For Last Invoice And Gross Function.
        asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, _FLX1_2, "SALE", LoginOperator, True)
    End Sub
    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        ' The button is red while it has focus and lime once focus leaves.
        Command10.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command10_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command10.MouseDown
        On Error Resume Next
        ' MouseButtons values divided by &H100000 give VB6 style codes, e.g. Left &H100000 becomes
        ' 1 and Right &H200000 becomes 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' The coordinates go to twips and back to pixels, stay relative to the button, and are
        ' forwarded to the form's own MouseDown handler with XButton1 as the button.
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.XButton1, 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
    End Sub
    Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click
        On Error Resume Next
        Dim Party As String
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim Ans As Integer
        Dim i As Integer

        ' DL No validation
        Dim inPcode As Long = Val(txtDiscCommon(16).Text)
        ' Result 1 only warns and lets the delete go on; result 2 stops the delete and returns
        ' focus to the party box.
        Select Case Sk_Mod_Req_Globalfunction.asValidateDLNo(Val(inPcode), Text6.Text)
            Case 1
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
            Case 2
                MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                Exit Sub
        End Select

        ' Food licence validation
        Select Case dmValidateFoodLicNo(Val(inPcode), Text6.Text)
            Case 1
                MsgBox(partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
            Case 2
                MsgBox("Can not proceed with selected party!" & vbCr & partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
                TextParty.Focus()
                Exit Sub
        End Select

        q = DistributionCheck(Me, Sk_FrmFooter, frmSaleF5)

        ' A result of 2 from DistributionCheck ends the handler before the user is asked anything.
        If q = 2 Then
            Exit Sub
        End If

        style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Dim caption As String = Command17.Text.Trim()
        ' Mid from position 2 drops the first character of the caption, so "&Delete" is shown as
        ' "Delete".
        msg = Space(4) & Mid(caption, 2, Len(caption)) & " !!! " & vbCr & "Are You Sure ?"
        Ans = MsgBox(msg, style)

        Dim rs As New ADODB.Recordset
        Dim Tmoney As Double
        Dim tMno As String
        Dim isMnoAvaible As Boolean

        If Ans = vbYes Then
            ' In any mode other than new entry, JK_DeleteSale is called with the invoice number
            ' before the other records are removed.
            If Command2.Text <> "&Accept" Then
                pmsessgb.JK_DeleteSale(Text5.Text)
            End If
            Dim SALEO As String
            If Command2.Text = "&Accept" Then
                SALEO = Text5.Text
            Else
                SALEO = Text5.Text
            End If
            Sk_DeleteFooterMno(SALEO, Text6.Text, "SALE")
            Call Sk_FrmFooter.Close()

            ' This is the same two-step receipt lookup that the cancel handler uses, keyed by the
            ' invoice in Text5.
            If pms.Mytable328.Fields("showcurrencybox").Value >= 0 Then
                Dim Res As MsgBoxResult
                Dim rsread As New ADODB.Recordset
                Dim db As String
                db = "select * from rscollectiondetail where Invno='" & Replace(Trim(Text5.Text), "'", "''") & "'"
                rs = Nothing
                rs = New ADODB.Recordset
                rs.Open(db, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    tMno = rs.Fields("mno").Value
                    Tmoney = rs.Fields("CAmount").Value
                    isMnoAvaible = True
                Else
                    isMnoAvaible = False
                End If
                rs.Close()
                rs = New ADODB.Recordset
                Dim mop As String
                Dim mopdate As String
                Dim moneyflow As String
                Dim moneyPay As String
                Dim moneyBank As String
                db = "select * from [money] where mno='" & Replace(tMno, "'", "''") & "'"
                rs.Open(db, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rs.RecordCount > 0 Then
                    mop = rs.Fields("mop").Value
                    If IsDBNull(rs.Fields("mopdate").Value) Then
                        mopdate = ""
                    Else
                        mopdate = Format(rs.Fields("mopdate").Value, "dd/MM/yyyy")
                    End If
                    moneyPay = IIf(IsDBNull(rs.Fields("moppay").Value), "", rs.Fields("moppay").Value)
                    moneyBank = IIf(IsDBNull(rs.Fields("mopbank").Value), "", rs.Fields("mopbank").Value)
                End If
                rs.Close()
                MoneyReceiptSaleFormDelete(Me, Tmoney, isMnoAvaible, mop, moneyflow, mopdate, moneyBank, moneyPay, 0)
            Else
                MoneyReceiptSaleFormDelete(Me, 0, False, "C", "", "", "", "", 0)
            End If

            If Module7.useRefundAmountSale = True Then
                JournalReceiptSaleFormAdd(Me, "DELETE")
            End If

            Dim msgTitle As String = "This Invoice is Genrated IRN Do You want to Delete?"
            Dim styl As MsgBoxStyle
            styl = MsgBoxStyle.YesNo

            Dim URLS As New List(Of UserLogModel)
            Dim tbl As DataTable = pmsFillDataTable("Select IRN from sale where invno='" & Replace(Me.Text5.Text, "'", "''") & "' and IRN <> ''", G_Con.ConnectionString)
            ' Only a sale row whose IRN is not empty leads to this question. Yes copies the row
            ' into EInvoice with SaleState 0 and IRNState 1 before the delete goes on. No ends the
            ' handler here, so the steps from distribution delete onward do not run.
            If tbl.Rows.Count <> 0 Then
                Dim irnResponse As MsgBoxResult = MsgBox(msgTitle, styl)
                If irnResponse = MsgBoxResult.Yes Then
                    pmsRunQuery("INSERT INTO EInvoice SELECT autoinc as autoinc, invno AS invno, invdate AS invdate, pcode AS pcode, gross AS gross, noitem AS noitem, 0 AS SaleState, IRN AS IRN, AckNo AS AckNo, AckDt AS AckDt, 1 AS IRNState FROM sale WHERE invno='" & Replace(Me.Text5.Text, "'", "''") & "'  ")
                Else
                    Exit Sub
                End If
            End If

            ' URLS is passed to DistributionDelete and then, as the same list, to the threaded log
            ' write.
            DistributionDelete(Me, 0, frmSaleF5, "SALE", URLS)
            WriteUserlog_Thread("Whole Sale Delete", SALEO, "SALE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", URLS, 3, 1101)
            ' Command22 is tested for Nothing first, so the other info save is skipped rather than
            ' failing when the control array is absent.
            If Not Command22 Is Nothing Then
                If Command22(2).Visible = True Then
                    Call asSaveOtherInfoForm(Me.pmsFrmOtherInfo, Me.Text5.Text, "SALE", 2)
                End If
            End If
            ' The pending loyalty list is built before the loyalty rows are deleted.
            asMakeListOfPendingLoyalty(3)
            asDeleteLoyaltyInTable()
            Call pmsSaveModifyTaxDetails(Me.pmsFrmTaxDetail_SALE, "DELETE", "SALE", Me.Text5.Text, 0)
            Call pmsSaveModifyTaxDetails(Me.frmSaleF5.pmsFrmTaxDetail_RETURN, "DELETE", "SALERET", Me.Text5.Text, 0)
            Call asResetSavedTaxDetailForms()
            Call asRemoveSaleStock()
            TextParty.Text = ""
            TextParty.AccessibleDescription = "0"
            Text2.Text = ""
            Text3.Text = ""
            Label43.Text = ""
            Label65.Text = ""

            Combo18.SelectedValue = 0
            Me.Text = "Whole Sale Entry"

            ' Distribution fields, their object controls and the return form are all cleared so
            ' the next entry starts empty.
            Call DistributionClear(Me)
            Call Distribution_DistControlClear(pmsFrmDistributionObjectControls)
            Call Rk_ReturnClear(frmSaleF5)

            ' Button captions and the window title are set back to new entry mode.
            Command2.Text = "&Accept"
            Command4.Text = "Accept &Print"

            ' Text78 and Text5 are set to SALEO after the clearing above, so the invoice number
            ' box keeps that number.
            Text78.Text = SALEO
            Text5.Text = SALEO

            Text5.Focus()
        Else
            TextPrd.Focus()
        End If
        ' The last invoice display is refreshed only when FLX1 holds more than two entries.
        If FLX1.Count > 2 Then
            ' For Last Invoice And Gross Function.
            asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, _FLX1_2, "SALE", LoginOperator, True)
        End If
        ' Saves multi strings for invno
        Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(Text5, "invno", "sale", pms.Db, CStr(Me.Handle.ToInt32()))
    End Sub
    Private Sub Command17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Enter
        On Error Resume Next
        Command17.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Leave
        On Error Resume Next
        Command17.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command17_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command17.MouseDown
        On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' Unlike the cancel button, this forwards the button that was actually pressed to the
        ' form's MouseDown handler.
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button, 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
    End Sub
End Class
