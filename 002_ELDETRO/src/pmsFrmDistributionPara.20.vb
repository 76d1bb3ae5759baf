' Lets the user keep bar-code window-print report settings in the distributionparameter table: add
' them, look them up, change them and delete them. Each text box turns lime while it has focus and
' white when it loses focus. Keystrokes go to the shared KeyF and Keyb routines, and the size and
' position boxes also pass each typed character through KeyValidate. Pressing F2 in the
' record-name box lists the rows for the invoice type's code, fills the controls from the chosen
' row and changes the Accept caption to "&Modify". That caption then decides whether Accept
' inserts a row or updates one. Accept and Delete share the connection G_con1 and create and open
' it only when needed.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Odbc
Imports System.DateTime
Imports Newtonsoft.Json
Imports DateFormatDll

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every text box in this file uses the same highlight pair: lime when it gets focus, white
    ''' when it loses it.
    ''' </summary>
    Private Sub TxtWinRptRight_GotFocus(sender As Object, e As EventArgs) Handles TxtWinRptRight.GotFocus
        On Error Resume Next
        TxtWinRptRight.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptRight_LostFocus(sender As Object, e As EventArgs) Handles TxtWinRptRight.LostFocus
        On Error Resume Next
        TxtWinRptRight.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Changing ChkGetUp has no effect here; only its keystrokes are handled below.
    ''' </summary>
    Private Sub ChkGetUp_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGetUp.CheckedChanged

    End Sub

    ''' <summary>
    ''' The check box passes its keystrokes to KeyF but, unlike the numeric text boxes, does not
    ''' filter the character.
    ''' </summary>
    Private Sub ChkGetUp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkGetUp.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkGetUp_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkGetUp.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyF sees the raw key first, then the character is replaced by the code KeyValidate returns
    ''' for it. Swapping the two steps would hand KeyF the filtered character instead.
    ''' </summary>
    Private Sub txtGetupCol_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGetupCol.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub txtGetupCol_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGetupCol.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtGetupCol_GotFocus(sender As Object, e As EventArgs) Handles txtGetupCol.GotFocus
        On Error Resume Next
        txtGetupCol.BackColor = Color.Lime
    End Sub

    Private Sub txtGetupCol_LostFocus(sender As Object, e As EventArgs) Handles txtGetupCol.LostFocus
        On Error Resume Next
        txtGetupCol.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' TxtGetUpSize filters its characters through KeyValidate in the same way as txtGetupCol.
    ''' </summary>
    Private Sub TxtGetUpSize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtGetUpSize.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtGetUpSize_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtGetUpSize.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtGetUpSize_GotFocus(sender As Object, e As EventArgs) Handles TxtGetUpSize.GotFocus
        On Error Resume Next
        TxtGetUpSize.BackColor = Color.Lime
    End Sub

    Private Sub TxtGetUpSize_LostFocus(sender As Object, e As EventArgs) Handles TxtGetUpSize.LostFocus
        On Error Resume Next
        TxtGetUpSize.BackColor = Color.White
    End Sub


    Private Sub ChkPrinttaxtype_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPrinttaxtype.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkPrinttaxtype_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPrinttaxtype.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The tax column box uses the same KeyF then KeyValidate sequence as the get-up boxes.
    ''' </summary>
    Private Sub TxtTaxCol_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTaxCol.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTaxCol_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTaxCol.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtTaxCol_GotFocus(sender As Object, e As EventArgs) Handles TxtTaxCol.GotFocus
        On Error Resume Next
        TxtTaxCol.BackColor = Color.Lime
    End Sub

    Private Sub TxtTaxCol_LostFocus(sender As Object, e As EventArgs) Handles TxtTaxCol.LostFocus
        On Error Resume Next
        TxtTaxCol.BackColor = Color.White
    End Sub

    Private Sub TxtTaxPrintsize_GotFocus(sender As Object, e As EventArgs) Handles TxtTaxPrintsize.GotFocus
        On Error Resume Next
        TxtTaxPrintsize.BackColor = Color.Lime
    End Sub

    Private Sub TxtTaxPrintsize_LostFocus(sender As Object, e As EventArgs) Handles TxtTaxPrintsize.LostFocus
        On Error Resume Next
        TxtTaxPrintsize.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The tax print-size box also replaces each typed character with KeyValidate's result after
    ''' KeyF has seen it.
    ''' </summary>
    Private Sub TxtTaxPrintsize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTaxPrintsize.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTaxPrintsize_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTaxPrintsize.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Saves the current bar-code settings. It inserts a new row when the caption is "&amp;Accept"
    ''' and updates the row with the same record name otherwise. Because of On Error Resume Next, a
    ''' statement that fails does not stop the handler and the next line still runs.
    ''' </summary>
    Private Sub BtnWinRptBarCodeAccept_Click(sender As Object, e As EventArgs) Handles BtnWinRptBarCodeAccept.Click
        On Error Resume Next
        Dim MsgVal As String = String.Empty
        Dim Head As String = String.Empty
        Dim Msg As String = String.Empty
        Dim Cmd As System.Data.OleDb.OleDbTransaction
        Dim Affectedrows As Integer = 0
        Dim Str As String = String.Empty
        Dim RptFile As String = String.Empty

        RptFile = TxtWinRptBarCodeFileName.Text.Trim()
        ' The file-name check uses the untrimmed text, upper-cased. ".RPT" may appear anywhere in
        ' the name, "a.rpt" (5 characters) passes, and ".rpt" (4 characters) is rejected by the
        ' length check further down.
        If (TxtWinRptBarCodeFileName.Text.ToUpper().Contains(".RPT")) = False Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptBarCodeFileName.Focus()
            Exit Sub
        End If
        If (TxtWinRptBarCodeFileName.Text.ToUpper().Contains("..")) = True Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptBarCodeFileName.Focus()
            Exit Sub
        End If
        If TxtWinRptBarCodeFileName.Text.Length < 5 Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptBarCodeFileName.Focus()
            Exit Sub
        End If

        ' An invoice type is required because the saved RemarksStyle code is derived from it, and
        ' a record name is required because it is the key that updates and deletes match on.
        If TxtWinRptBarCodeInvoiceType.Text = "" Then
            MsgBox("Please Select Invoce Type.")
            TxtWinRptBarCodeInvoiceType.Focus()
            Exit Sub
        End If

        If TxtWinRptBarCodeRecordName.Text = "" Then
            MsgBox("Please Enter Record Name")
            TxtWinRptBarCodeRecordName.Focus()
            Exit Sub
        End If

        ' The shared connection is created on first use and opened only when it is closed, so
        ' later clicks reuse the same open connection.
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = pms.ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()

        ' The confirmation text comes from BtnAccept, not this button. Mid from position 2 drops
        ' the leading ampersand, so "&Accept" becomes "    Accept !!! " followed by a line break
        ' and "Are You Sure ?".
        MsgVal = VB.vbYesNo + VB.vbQuestion
        Msg = BtnAccept.Text.Trim
        Head = Space(4) & Mid(Msg, 2, Msg.Length) & " !!! " & VbCr & "Are You Sure ?"
        If MsgBox(Head, MsgVal) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim Cmd12 As New OleDb.OleDbCommand
        Dim inscmd As String = String.Empty
        Dim CustomFooter As Integer = 0
        Dim pheadertype As Integer = 0
        Dim bottomlinestyle As Integer = 0
        Dim Remarksstyle As String = String.Empty

        ' The flags are stored as numbers: custom footer 1 or 0, portrait 1 and landscape 2,
        ' custom paper size 256 or 0. The F2 lookup decodes these exact values back into the
        ' controls.
        If ChkWinRptBarCodeCustomFooter.Checked = True Then CustomFooter = 1 Else CustomFooter = 0
        If RdbWinRptBarCodePortrait.Checked = True Then pheadertype = 1 Else pheadertype = 2
        If ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = True Then bottomlinestyle = 256 Else bottomlinestyle = 0
        ' Val turns the code from Rk_GetBillcodeForBarCode into a number. Non-numeric text becomes
        ' 0, and the F2 lookup would then match only rows stored with RemarksStyle 0.
        Remarksstyle = Rk_GetBillcodeForBarCode(TxtWinRptBarCodeInvoiceType.Text)
        ' Single quotes in the text fields are doubled so they survive inside the SQL literals.
        ' Blank size and margin boxes are saved as 0 by Val, and the lookup shows 0 as blank
        ' again. The update keeps recordname in its WHERE clause and never rewrites it.
        If (BtnWinRptBarCodeAccept.Text = "&Accept") Then
            inscmd = "Insert into distributionparameter(RemarksStyle,recordname,HeadLine10,customfooter,pheadertype,bottomlinestyle,line10,line11,line12,line13,Line14,line15) values(" & Val(Remarksstyle) & ",'" & Replace(TxtWinRptBarCodeRecordName.Text.Trim, "'", "''") & "' ,'" & Replace(TxtWinRptBarCodeFileName.Text.Trim, "'", "''") & "', " & CustomFooter.ToString & ", " & pheadertype.ToString & ", " & bottomlinestyle.ToString & ", " & Val(TxtWinRptBarCodeHeight.Text) & ", " & Val(TxtWinRptBarCodeWidth.Text) & ", " & Val(TxtWinRptBarCodeTop.Text) & ", " & Val(TxtWinRptBarCodeBottom.Text) & ", " & Val(TxtWinRptBarCodeLeft.Text) & ", " & Val(TxtWinRptBarCodeRight.Text) & ")"
        Else
            inscmd = "Update distributionparameter Set  RemarksStyle=" & Val(Remarksstyle) & ",HeadLine10='" & Replace(TxtWinRptBarCodeFileName.Text.Trim, "'", "''") & "',customfooter=" & CustomFooter.ToString & ",pheadertype=" & pheadertype.ToString & ",bottomlinestyle=" & bottomlinestyle.ToString & ", line10=" & Val(TxtWinRptBarCodeHeight.Text) & ",line11=" & Val(TxtWinRptBarCodeWidth.Text) & ",line12=" & Val(TxtWinRptBarCodeTop.Text) & ",line13=" & Val(TxtWinRptBarCodeBottom.Text) & ",Line14=" & Val(TxtWinRptBarCodeLeft.Text) & ",line15=" & Val(TxtWinRptBarCodeRight.Text) & " where recordname='" & Replace(TxtWinRptBarCodeRecordName.Text.Trim, "'", "''") & "'"
        End If

        ' The single statement runs inside a ReadUncommitted transaction that is committed right
        ' after it executes. The command and the transaction are then disposed, while the shared
        ' connection stays open.
        Cmd = G_con1.BeginTransaction(IsolationLevel.ReadUncommitted)
        Affectedrows = 0
        Cmd12 = New OleDb.OleDbCommand(inscmd, G_con1)
        Cmd12.Transaction = Cmd
        Affectedrows = Cmd12.ExecuteNonQuery()
        Cmd.Commit()
        Cmd12.Dispose()
        Cmd.Dispose()

        ' After an insert every field except the invoice type is cleared, so the next record can
        ' be typed for the same type. After a modify the values and the "&Modify" caption stay,
        ' and focus returns to the record name.
        If (BtnWinRptBarCodeAccept.Text = "&Accept") Then
            TxtWinRptBarCodeRecordName.Text = ""
            TxtWinRptBarCodeFileName.Text = ""
            ChkWinRptBarCodeCustomFooter.Checked = False
            RdbWinRptBarCodePortrait.Checked = True
            RdbWinRptBarCodeLandScape.Checked = False
            ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptBarCodeHeight.Text = ""
            TxtWinRptBarCodeWidth.Text = ""
            TxtWinRptBarCodeTop.Text = ""
            TxtWinRptBarCodeBottom.Text = ""
            TxtWinRptBarCodeLeft.Text = ""
            TxtWinRptBarCodeRight.Text = ""
            TxtWinRptBarCodeInvoiceType.Focus()
        Else
            TxtWinRptBarCodeRecordName.Focus()
        End If

    End Sub

    ''' <summary>
    ''' AutoValidate is disabled before Close so that validation on any control cannot keep the
    ''' confirmed close from happening.
    ''' </summary>
    Private Sub BtnWinRptBarCodeClose_Click(sender As Object, e As EventArgs) Handles BtnWinRptBarCodeClose.Click
        On Error Resume Next
        Dim vbstyle As MsgBoxResult
        vbstyle = MsgBox("Close ???" & VbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If vbstyle = MsgBoxResult.Yes Then
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        vbstyle = Nothing
    End Sub


    ''' <summary>
    ''' Only F2 starts the lookup, and only once an invoice type has been chosen, because the list
    ''' is filtered by that type's code.
    ''' </summary>
    Private Sub TxtWinRptBarCodeRecordName_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtWinRptBarCodeRecordName.KeyUp
        On Error Resume Next
        If e.KeyCode = Windows.Forms.Keys.F2 Then
            If TxtWinRptBarCodeInvoiceType.Text.Trim = "" Then
                MsgBox("Please Select Invoce Type")
                TxtWinRptBarCodeInvoiceType.Focus()
                Exit Sub
            End If
            Dim SqlStr As String = String.Empty
            Dim Head As String = String.Empty
            Dim Norec As String = String.Empty
            Dim ColWidth As String = String.Empty
            Dim BindTable As New DataTable
            Dim FindStr As String = String.Empty
            Dim RptFileName As String = String.Empty
            Dim HeadLine10 As String = String.Empty
            Dim pheadertype As String = String.Empty
            Dim bottomlinestyle As String = String.Empty
            Dim customfooter As String = String.Empty
            Dim Remarksstyle As String = String.Empty
            Remarksstyle = Rk_GetBillcodeForBarCode(TxtWinRptBarCodeInvoiceType.Text)
            ' Head names the three columns the pick list shows. Norec and ColWidth each carry
            ' three comma-separated entries that line up with those columns.
            Head = "INVOICE TYPE,RECORD NAME,FILE NAME"
            Norec = "150,200,200"
            ColWidth = "16,16,16"
            ' The invoice-type text is selected as column 0. The columns of a picked row therefore
            ' come back as 0 type, 1 recordname, 2 HeadLine10, 3 customfooter, 4 pheadertype, 5
            ' bottomlinestyle, 6 to 11 line10 to line15, and 12 RemarksStyle. This matches the
            ' list "0,...,12" passed to the dialog.
            SqlStr = "SELECT '" & Replace(TxtWinRptBarCodeInvoiceType.Text, "'", "''") & "' AS INVTYPE ,distributionparameter.recordname,distributionparameter.HeadLine10,distributionparameter.customfooter,distributionparameter.pheadertype,distributionparameter.bottomlinestyle, distributionparameter.line10,distributionparameter.line11,distributionparameter.line12,distributionparameter.line13,distributionparameter.Line14,distributionparameter.line15,distributionparameter.RemarksStyle FROM distributionparameter WHERE distributionparameter.RemarksStyle=" & Val(Remarksstyle).ToString
            BindTable.Dispose()
            BindTable = Nothing
            BindTable = New DataTable
            BindTable = pmsFillDataTable(SqlStr, pms.ADOStrcnn)
            Dim HelpFrm As New pmsDialog
            FindStr = String.Empty
            ' The dialog returns the chosen row as one "::"-joined string. An empty result ends
            ' the handler and leaves the form unchanged.
            FindStr = HelpFrm.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmDISTRIBUTIONPARAlist"), "WINDOW PRINT REPORT SETTING LIST", BindTable, Head, Norec, ColWidth, 1, "0,1,2,3,4,5,6,7,8,9,10,11,12", pmsObjectClientLocation(TxtWinRptBarCodeRecordName), True, 600, 300, -1, 0, AsFillMethod.DoNot)
            BindTable.Dispose()
            BindTable = Nothing
            If FindStr = "" Then Exit Sub
            Dim SepratedWord() As String
            SepratedWord = Split(FindStr, "::")
            ' The indexes follow the column order of the SELECT above, so a new column put in
            ' front of these would shift every index that follows.
            TxtWinRptBarCodeRecordName.Text = SepratedWord(1)
            TxtWinRptBarCodeFileName.Text = SepratedWord(2)

            ' The clear and read routines run before the chosen row is copied into the controls,
            ' so the row's values are written after them. The caption then changes to "&Modify" so
            ' that the next Accept updates this record instead of inserting one.
            rK_WindowBarCodeReadClear()
            rKReadWindowPrintControlPanelForBarCode()
            BtnWinRptBarCodeAccept.Text = "&Modify"
            Dim Report1 As String = String.Empty
            Dim Remarks As Integer = 0
            Dim BillType As Integer = 0
            Dim other As String = String.Empty

            other = SepratedWord(3)
            ' CBool reads the stored flag: "1" or "True" turns the custom footer on, and "0" turns
            ' it off. Checking this box fires its CheckedChanged handler, and unchecking it clears
            ' the size boxes. For that reason the box is set before the size fields below are
            ' filled.
            If CBool(other) = True Then
                ChkWinRptBarCodeCustomFooter.Checked = True
            Else
                ChkWinRptBarCodeCustomFooter.Checked = False
            End If
            pheadertype = SepratedWord(4)
            ' A stored header type other than 1 or 2 leaves both radio buttons as they were, and
            ' likewise a bottom style other than 256 or 0 leaves the paper-size box untouched.
            If Val(pheadertype) = 1 Then
                RdbWinRptBarCodePortrait.Checked = True
            ElseIf Val(pheadertype) = 2 Then
                RdbWinRptBarCodeLandScape.Checked = True
            End If
            bottomlinestyle = SepratedWord(5)
            If Val(bottomlinestyle) = 256 Then
                ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(bottomlinestyle) = 0 Then
                ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
            End If
            ' Only the exact string "0" is shown as blank. This mirrors Accept, where a blank box
            ' is saved as 0 through Val.
            If SepratedWord(6) = "0" Then TxtWinRptBarCodeHeight.Text = "" Else TxtWinRptBarCodeHeight.Text = SepratedWord(6)
            If SepratedWord(7) = "0" Then TxtWinRptBarCodeWidth.Text = "" Else TxtWinRptBarCodeWidth.Text = SepratedWord(7)
            If SepratedWord(8) = "0" Then TxtWinRptBarCodeTop.Text = "" Else TxtWinRptBarCodeTop.Text = SepratedWord(8)
            If SepratedWord(9) = "0" Then TxtWinRptBarCodeBottom.Text = "" Else TxtWinRptBarCodeBottom.Text = SepratedWord(9)
            If SepratedWord(10) = "0" Then TxtWinRptBarCodeLeft.Text = "" Else TxtWinRptBarCodeLeft.Text = SepratedWord(10)
            If SepratedWord(11) = "0" Then TxtWinRptBarCodeRight.Text = "" Else TxtWinRptBarCodeRight.Text = SepratedWord(11)
            TxtWinRptBarCodeFileName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row whose recordname equals the trimmed record-name text. Unlike Accept, it
    ''' runs directly on the shared connection without a transaction.
    ''' </summary>
    Private Sub BtnWinRptBarCodeDelete_Click(sender As Object, e As EventArgs) Handles BtnWinRptBarCodeDelete.Click
        On Error Resume Next
        Dim MsgVal As String = String.Empty
        Dim Msg As String = String.Empty
        Dim Cmd12 As New OleDb.OleDbCommand
        Dim Affectedrows As Integer = 0
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = pms.ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()

        ' The statement is built before the confirmation is shown, but it runs only when the user
        ' answers Yes.
        Msg = "Delete * from distributionparameter where recordname= '" & Replace(TxtWinRptBarCodeRecordName.Text.Trim, "'", "''") & "'"
        MsgVal = MsgBox("Delete ???" & VbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If MsgVal = MsgBoxResult.Yes Then
            Cmd12 = New OleDb.OleDbCommand(Msg, G_con1)
            Cmd12.ExecuteNonQuery()
            Cmd12.Dispose()

            ' After deletion the settings return to their defaults: no custom footer, portrait, no
            ' custom paper size and empty boxes. The caption goes back to "&Accept" so the next
            ' save inserts. The invoice type is kept.
            ChkWinRptBarCodeCustomFooter.Checked = False
            RdbWinRptBarCodePortrait.Checked = True
            RdbWinRptBarCodeLandScape.Checked = False
            ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptBarCodeHeight.Text = ""
            TxtWinRptBarCodeWidth.Text = ""
            TxtWinRptBarCodeTop.Text = ""
            TxtWinRptBarCodeBottom.Text = ""
            TxtWinRptBarCodeLeft.Text = ""
            TxtWinRptBarCodeRight.Text = ""
            TxtWinRptBarCodeRecordName.Text = ""
            TxtWinRptBarCodeFileName.Text = ""
            BtnWinRptBarCodeAccept.Text = "&Accept"
            TxtWinRptBarCodeRecordName.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Panel34 is shown only while custom footer is checked. Unchecking it also resets the
    ''' paper-size flag, all six size and margin boxes and the orientation to portrait, so settings
    ''' on the hidden panel are saved as defaults. Setting Checked in code, as Accept, Delete and
    ''' the lookup do, runs this handler too.
    ''' </summary>
    Private Sub ChkWinRptBarCodeCustomFooter_CheckedChanged(sender As Object, e As EventArgs) Handles ChkWinRptBarCodeCustomFooter.CheckedChanged
        On Error Resume Next
        If ChkWinRptBarCodeCustomFooter.Checked = True Then
            Panel34.Visible = True
            RdbWinRptBarCodePortrait.Focus()
        Else
            Panel34.Visible = False
            ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptBarCodeHeight.Text = ""
            TxtWinRptBarCodeWidth.Text = ""
            TxtWinRptBarCodeTop.Text = ""
            TxtWinRptBarCodeBottom.Text = ""
            TxtWinRptBarCodeLeft.Text = ""
            TxtWinRptBarCodeRight.Text = ""
            RdbWinRptBarCodePortrait.Checked = True
            RdbWinRptBarCodeLandScape.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' The invoice-type box has only a KeyPress handler here. It has no KeyDown routing and no
    ''' focus highlight.
    ''' </summary>
    Private Sub TxtWinRptBarCodeInvoiceType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWinRptBarCodeInvoiceType.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Typing in the record name is not filtered. F2 on this box is handled separately in the KeyUp
    ''' handler above.
    ''' </summary>
    Private Sub TxtWinRptBarCodeRecordName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWinRptBarCodeRecordName.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtWinRptBarCodeRecordName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWinRptBarCodeRecordName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeRecordName_GotFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeRecordName.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeRecordName.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBarCodeRecordName_LostFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeRecordName.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeRecordName.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' File-name characters are not filtered while typing; the name is checked only when Accept is
    ''' clicked.
    ''' </summary>
    Private Sub TxtWinRptBarCodeFileName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWinRptBarCodeFileName.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtWinRptBarCodeFileName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWinRptBarCodeFileName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeFileName_GotFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeFileName.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeFileName.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBarCodeFileName_LostFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeFileName.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeFileName.BackColor = Color.White
    End Sub

    Private Sub ChkWinRptBarCodeCustomFooter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkWinRptBarCodeCustomFooter.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkWinRptBarCodeCustomFooter_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkWinRptBarCodeCustomFooter.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The portrait and landscape radio buttons pass their keystrokes to KeyF and Keyb in the same
    ''' way as the check boxes.
    ''' </summary>
    Private Sub RdbWinRptBarCodePortrait_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdbWinRptBarCodePortrait.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub RdbWinRptBarCodePortrait_KeyDown(sender As Object, e As KeyEventArgs) Handles RdbWinRptBarCodePortrait.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub RdbWinRptBarCodeLandScape_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RdbWinRptBarCodeLandScape.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub RdbWinRptBarCodeLandScape_KeyDown(sender As Object, e As KeyEventArgs) Handles RdbWinRptBarCodeLandScape.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkWinRptBarCodeCustomPaperSizeAndPageMargin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkWinRptBarCodeCustomPaperSizeAndPageMargin.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkWinRptBarCodeCustomPaperSizeAndPageMargin_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkWinRptBarCodeCustomPaperSizeAndPageMargin.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Height is typed through KeyValidate and saved into line10 with Val, so a blank box is stored
    ''' as 0.
    ''' </summary>
    Private Sub TxtWinRptBarCodeHeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWinRptBarCodeHeight.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBarCodeHeight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWinRptBarCodeHeight.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeHeight_GotFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeHeight.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeHeight.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBarCodeHeight_LostFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeHeight.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeHeight.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Width follows the same pattern as height and is stored into line11.
    ''' </summary>
    Private Sub TxtWinRptBarCodeWidth_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWinRptBarCodeWidth.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBarCodeWidth_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWinRptBarCodeWidth.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeWidth_GotFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeWidth.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeWidth.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBarCodeWidth_LostFocus(sender As Object, e As EventArgs) Handles TxtWinRptBarCodeWidth.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeWidth.BackColor = Color.White
    End Sub

End Class
