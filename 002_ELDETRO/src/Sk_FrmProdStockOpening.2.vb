' Handles the events of a product opening-stock entry form, leaving the stock, product and image
' work to routines in SK_ModProdStockOpening and to shared helpers. Load reads flags from the
' internalpara table to set the mode radio buttons, chooses the grid tooltip and decides whether
' the delete button is shown. cmdDelete then branches on those radio buttons. Button focus
' handlers colour the buttons red on Enter and green on Leave. MaskEdBox2 works as an in-cell
' editor over MSHFlexGrid1: it writes its text back to column 2 as the user moves between rows,
' and hides on Escape or Leave.
Imports System.ComponentModel
Imports DateFormatDll
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	''' <summary>
	''' These radio buttons hold the form's working mode. Load sets them from internalpara flags,
	''' and cmdDelete_Click and Load read them to choose the delete routine and the grid tooltip.
	''' </summary>
	Public WithEvents RdbNoModification As System.Windows.Forms.RadioButton
    Public WithEvents RdbAllowModification As System.Windows.Forms.RadioButton
    Public WithEvents RdbAllowModificationbySave As System.Windows.Forms.RadioButton
    Public WithEvents RdbOnlyOpeningStock As System.Windows.Forms.RadioButton
    Public WithEvents RdbProductModification As System.Windows.Forms.RadioButton
    Public WithEvents RdbProductWithStock As System.Windows.Forms.RadioButton
    Public WithEvents RdbOpStockWithNoStockPrd As System.Windows.Forms.RadioButton
#End Region
	Private Sub ChkProductImage_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkProductImage.CheckStateChanged
        On Error Resume Next
        ' A CheckState of 1 is Checked. Unchecking the box does not hide FrmShowPicture; only
        ' Label30_Click hides it.
        If ChkProductImage.CheckState = 1 Then
            FrmShowPicture.Visible = True
        End If
    End Sub
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        On Error Resume Next
        Dim ciResult As Integer
        Dim msgVal As MsgBoxResult
        ' The delete routine depends on the mode. OpStockWithNoStockPrd and every mode not tested
        ' here delete all opening stock, ProductModification deletes product numbers, and
        ' ProductWithStock deletes nothing. A confirmation message appears only when the routine
        ' returns 1, so any other result, or an error skipped by On Error Resume Next, ends
        ' silently.
        If RdbOpStockWithNoStockPrd.Checked = True Then
            msgVal = MsgBox("Delete Product Wise Opening Stock ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If msgVal = MsgBoxResult.Yes Then
                ciResult = SK_ModProdStockOpening.rKChkAllDeleteProdstockopening(Me)
                If ciResult = 1 Then
                    MsgBox("Product Wise Opening Stock Is Deleted !!!", MsgBoxStyle.Information)
                End If
            End If
        Else
            If RdbProductModification.Checked = True Then
                msgVal = MsgBox("Delete Product No ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If msgVal = MsgBoxResult.Yes Then
                    ciResult = SK_ModProdStockOpening.RkDeleteWithALLProductNo(Me)
                    If ciResult = 1 Then
                        MsgBox("Product No Is Deleted !!!", MsgBoxStyle.Information)
                    End If
                End If
            Else
                ' In ProductWithStock mode the Delete button does nothing.
                If RdbProductWithStock.Checked = True Then
                Else
                    msgVal = MsgBox("Delete Product Wise Opening Stock ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If msgVal = MsgBoxResult.Yes Then
                        ciResult = SK_ModProdStockOpening.rKChkAllDeleteProdstockopening(Me)
                        If ciResult = 1 Then
                            MsgBox("Product Wise Opening Stock Is Deleted !!!", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            End If
        End If
        ciResult = 0
        msgVal = Nothing
    End Sub
	Private Sub cmdDelete_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Enter
        On Error Resume Next
        ' FromOle reads the colour as BGR, so &HFF is pure red here and &HFF00 on Leave is pure
        ' green, the same pair Command12 sets with Color.Red and Color.Lime.
        CmdDelete.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

    End Sub
	Private Sub cmdDelete_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Leave
        On Error Resume Next
        CmdDelete.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	Private Sub CmdUpdateImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdUpdateImage.Click
	    On Error Resume Next
        ' The two calls always run in this order. Under On Error Resume Next, a failure in the
        ' first call does not stop the second.
        SK_ModProdStockOpening.rKCreatFldForProductImageInStockEntry(Me)
        SK_ModProdStockOpening.rKUpdateImageFromStockEntry(Me)
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If SK_ModProdStockOpening.asProjectType() = "PMSR" Then
            If Check2.CheckState = 0 Then
                ' The net rate is recalculated only when Check2 is unchecked. Otherwise Text16
                ' keeps whatever it already holds, and the second argument is always passed as
                ' "0".
                Text16.Text = Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
            End If
            ' Only the PMSR project type uses this calculation; all others go through
            ' CalNetRateAlvalio. Both then accept the entry.
            Text17.Text = Val(Text7.Text)
            ' Text7 becomes the old Text7 minus Text10, and Text17 keeps the old value. For
            ' example, Text7 "100" and Text10 "5" leave Text17 "100" and Text7 "95.00". Each
            ' further click subtracts Text10 again from the new Text7, so a second click gives
            ' 90.00.
            Text7.Text = Val(Text17.Text) - Val(Text10.Text)
            Text7.Text = VB.Format(Val(Text7.Text), "########0.00")
        Else
            CalNetRateAlvalio(Me)
        End If
        ' Runs after either rate path, so the entry is accepted with the values just written into
        ' the text boxes.
        Sk_AcceptProdStockOpening(Me)
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
	    On Error Resume Next
        ' Escape moves focus back to Text5 without accepting anything.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Text5.Focus()
        End If
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        On Error Resume Next
        On Error Resume Next
        ' Opens the Sk_FrmProduct master through the shared helper, passing Text1 and the value 1.
        SK_G_Mod_Globalfunction.SK_MasterForm(Me.Text1, Sk_FrmProduct, 1)
    End Sub
	Private Sub Command12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Enter
        On Error Resume Next
        Command12.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Leave
        On Error Resume Next
        Command12.BackColor = System.Drawing.Color.Lime
    End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim ciStyle As MsgBoxStyle
        Dim CsMsg As String = String.Empty
        Dim C2msg As String = String.Empty
        Dim cimsgResult As MsgBoxResult
        ciStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
        CsMsg = Command3.Text.Trim()
        ' Mid from position 2 drops the first character of the trimmed caption. For example, a
        ' caption of "&Return" gives four spaces, "Return !!! ", a carriage return and "Close This
        ' Window.".
        C2msg = Space(4) & Mid(CsMsg, 2, CsMsg.Length) & " !!! " & Chr(13) & "Close This Window."
        cimsgResult = MsgBox(C2msg, ciStyle)
        If cimsgResult = MsgBoxResult.Ok Then
            ' Turning off AutoValidate stops Validating handlers from cancelling the close.
            ' Controls are cleared before Close runs.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Controls.Clear()
            Me.Close()
        End If
        ciStyle = Nothing
        CsMsg = Nothing
        C2msg = Nothing
        cimsgResult = Nothing
    End Sub
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

    End Sub
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
	    On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Focus goes to Text4 only when Text3 is filled and Text4 is empty. In every other
            ' case Escape returns focus to Text1.
            If Me.Text3.Text.Trim() <> "" Then
                If Me.Text4.Text.Trim() <> "" Then
                    Me.Text1.Focus()
                Else
                    Me.Text4.Focus()
                End If
            Else
                Me.Text1.Focus()
            End If
        End If
    End Sub
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim CsRemove As String = String.Empty
        Dim CsComm As String = String.Empty
        CsComm = "BROWSER"
        CsRemove = "REMOVE"
        If Command5.Text = CsComm Then
            ' Calls the picture box's double-click handler directly, so browsing uses the same
            ' code as double-clicking the image.
            Picture1_DoubleClick(Picture1, New System.EventArgs())
            Dim cscmd5text As String = Text53.Text

        ElseIf Command5.Text = CsRemove Then
            ' Both the background image and Image1 are cleared. The old file name is copied to
            ' TxtRemoveFileName before Text53 is emptied, so the removed file's name is still
            ' available afterwards.
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image1.Image = Nothing

            If Text53.Text.Trim() <> "" Then
                TxtRemoveFileName.Text = Text53.Text
            End If
            If Val(Picture1.BackgroundImage) = 0 Then
                Text53.Text = ""
            End If
            If Val(Image1.Image) = 0 Then
                Text53.Text = ""
            End If
            ' Image1 was just set to Nothing, so in the REMOVE path the caption returns to
            ' BROWSER.
            If IsNothing(Image1.Image) Then
                Command5.Text = CsComm
            Else
                Command5.Text = CsRemove
            End If
        End If

        CsRemove = Nothing
        CsComm = Nothing

    End Sub

	Private Sub Sk_FrmProdStockOpening_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
	    On Error Resume Next
        ' Alt+R or Alt+F3 behaves like clicking Command3, which asks before closing the form.
        If eventArgs.Alt = True And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            Command3.PerformClick()
        End If

        ' F1 opens help only when Ctrl is not held.
        If eventArgs.Control = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
    End Sub

	Private Sub Sk_FrmProdStockOpening_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Each key pressed on the form is passed as its character code, together with Check1, to
        ' RejectValidate.
        Call RejectValidate(KeyAscii, Check1)
    End Sub
	Private Sub Sk_FrmProdStockOpening_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
         ' ErrHand only does Resume Next, so an error skips just the failing statement and Load
         ' goes on.
         On Error GoTo ErrHand
        Dim ConsFilename As String = String.Empty
        Dim CsComm As String = String.Empty
        PBar1.Value = 0
        ' With CausesValidation off, clicking Command3 does not first validate the control that
        ' has focus, so the close prompt can always appear.
        Command3.CausesValidation = False
        LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) & "Press Alt+F2 On Grid Cell To Show All Products." & Chr(13) & "Press Ctrl+F2 on Group Coloumn Cell To Open Group Selection Dailog." & Chr(13) & "Insert Key On Particulars Column To Add New Row To Create New Batch From Grid." & Chr(13) & "Press Alt+K Key On Particulars Column To Open The Product Master To Create New Product."
        CsComm = "BROWSER"
        ConsFilename = "REMOVE"
        ' The image button starts as BROWSER when no background image is loaded, and as REMOVE
        ' otherwise.
        If Val(Picture1.BackgroundImage) = 0 Then
            Command5.Text = CsComm
        Else
            Command5.Text = ConsFilename
        End If
        ' When RkChkDeleteAllStockEntry returns 1, CmdDelete is shown and Command3 moves right by
        ' 1605 twips, converted to pixels. Otherwise Command3 takes the delete button's place at
        ' the left edge.
        If SK_ModProdStockOpening.RkChkDeleteAllStockEntry() = 1 Then
            CmdDelete.Visible = True
            Command3.Left = VB6.TwipsToPixelsX(1605)
        Else
            CmdDelete.Visible = False
            Command3.Left = 0
        End If
        Dim Message As String = String.Empty
        ' The tooltip is chosen from the radio states as they are at this point, before the
        ' internalpara queries below set them.
        If RdbProductModification.Checked = True Then
            Message = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) & "Press Alt+F2 On Grid Cell To Show All Products." & Chr(13) & "Press F3 On Grid Cell To Replace All Displaying Rows For a particular Column From The Current Cell Value." & Chr(13) & "Press Alt+K On Particulars Column To Open Product Master To Create New Product."
            ToolTip1.SetToolTip(MSHFlexGrid1, Message)
        Else
            If RdbProductWithStock.Checked = True Then
                If SK_ModProdStockOpening.asProjectType() = "PMSR" Then
                    Message = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) & "Press Alt+F2 On Grid Cell To Show All Products."
                Else
                    Message = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) & "Press Alt+F2 On Grid Cell To Show All Products." & Chr(13) & "User Can Edit Only SaleTax,ToutTax,PurTax And TinTax."
                End If
                ToolTip1.SetToolTip(MSHFlexGrid1, Message)
            Else
                Message = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) & "Press Alt+F2 On Grid Cell To Show All Products." & Chr(13) & "Press Ctrl+F2 on Group Coloumn Cell To Open Group Selection Dailog." & Chr(13) & "Insert Key On Particulars Column To Add New Row To Create New Batch From Grid." & Chr(13) & "Press Alt+K Key On Particulars Column To Open The Product Master To Create New Product."
                ToolTip1.SetToolTip(MSHFlexGrid1, Message)
            End If
        End If
        Dim dtGetInternalPara As New DataTable
        Dim cilngCount As Integer
        Dim CsQstr As String = String.Empty
        ' Each query counts the internalpara rows whose flag name matches in any letter case and
        ' whose FieldValue1 is 1. Any such row selects the mode.
        CsQstr = "Select * From internalpara Where Ucase(fieldName1) ='ALLOWMODIFICATION' And FieldValue1=1"
        dtGetInternalPara = KbModCommonForAll.pmsFillDataTable(CsQstr, pms.ADOStrcnn)
        cilngCount = dtGetInternalPara.Rows.Count
        If cilngCount > 0 Then
            RdbAllowModification.Checked = True
        Else
            ' Only the ALLOWMODIFICATION flag picks a button in both cases. For
            ' PRODUCTMODIFICATION, PRODUCTWITHSTOCK and OPSTOCKWITHNOSTOCKPRD, a missing flag
            ' leaves the button as it was.
            RdbNoModification.Checked = True
        End If
        ' The flags are applied in this order. If several are set and their buttons share a
        ' container, each later Checked = True clears the earlier button, so the last matching
        ' flag decides the mode.
        CsQstr = "Select * From internalpara Where Ucase(fieldName1) ='PRODUCTMODIFICATION' And FieldValue1=1"
        dtGetInternalPara = KbModCommonForAll.pmsFillDataTable(CsQstr, pms.ADOStrcnn)
        cilngCount = dtGetInternalPara.Rows.Count
        If cilngCount > 0 Then
            RdbProductModification.Checked = True
        End If


        CsQstr = "Select * From internalpara Where Ucase(fieldName1) ='PRODUCTWITHSTOCK' And FieldValue1=1"
        dtGetInternalPara = KbModCommonForAll.pmsFillDataTable(CsQstr, pms.ADOStrcnn)
        cilngCount = dtGetInternalPara.Rows.Count
        If cilngCount > 0 Then
            RdbProductWithStock.Checked = True
        End If

        CsQstr = "Select * From internalpara Where Ucase(fieldName1) ='OPSTOCKWITHNOSTOCKPRD' And FieldValue1=1"
        dtGetInternalPara = KbModCommonForAll.pmsFillDataTable(CsQstr, pms.ADOStrcnn)
        cilngCount = dtGetInternalPara.Rows.Count
        If cilngCount > 0 Then
            RdbOpStockWithNoStockPrd.Checked = True
        End If

        CsQstr = "Select * From internalpara Where Ucase(fieldName1) ='ONLYOPENINGSTOCK' And FieldValue1=1"
        dtGetInternalPara = KbModCommonForAll.pmsFillDataTable(CsQstr, pms.ADOStrcnn)
        cilngCount = dtGetInternalPara.Rows.Count
        If cilngCount > 0 Then
            ' RdbOnlyOpeningStock is set explicitly either way, so it always matches the flag
            ' after Load.
            RdbOnlyOpeningStock.Checked = True
        Else
            RdbOnlyOpeningStock.Checked = False
        End If
        ConsFilename = Nothing
        CsComm = Nothing
        Message = Nothing
        Exit Sub
ErrHand:
        Resume Next
    End Sub
	Private Sub Label30_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label30.Click
        On Error Resume Next
        ' Hides the picture panel and unchecks ChkProductImage together, keeping the check box in
        ' step with the panel.
        FrmShowPicture.Visible = False
        ChkProductImage.Checked = False
    End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        MaskEdBox1.SelectAll()
    End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        ' MaskEdBox1 key handling is passed to the shared Keyb and Keyf helpers.
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next

        Keyf(eventArgs)

    End Sub
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
    End Sub
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
    End Sub
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error GoTo ErrHand
        Dim I As Integer
        Dim K As Integer
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' The current row is saved and set back after moving to column 2, so the grid regains
            ' focus on the same row in the column this editor serves.
            K = MSHFlexGrid1.Row
            MSHFlexGrid1.Col = 2
            MSHFlexGrid1.Row = K
            MSHFlexGrid1.Focus()
            Picture2.Visible = False
            MaskEdBox2.Visible = False
        End If
        ' Row moves apply only while the grid's column is 2. After Escape this check still runs,
        ' but neither arrow branch matches.
        If MSHFlexGrid1.Col = 2 Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
                I = MSHFlexGrid1.Row
                ' The editor text is written to the current cell only when a move happens. For
                ' example, with Rows = 10, Down on row 9 does nothing and the typed text is not
                ' written to the grid.
                If I < MSHFlexGrid1.Rows - 1 Then
                    MSHFlexGrid1.Text = MaskEdBox2.Text
                    If I = MSHFlexGrid1.Rows Then
                        MSHFlexGrid1.Row = I
                    Else
                        MSHFlexGrid1.Row = I + 1
                    End If
                    ' Places MaskEdBox2 and Picture2 over the new current cell through the module
                    ' routine, which also receives Text13 and Text14.
                    SK_ModProdStockOpening.SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, MaskEdBox2, Picture2, Text13, Text14)
                End If
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                I = MSHFlexGrid1.Row
                ' Row 1 is the highest row Up moves to. Up on row 1 does nothing, and the editor
                ' text is not written to the grid.
                If I > 1 Then
                    MSHFlexGrid1.Text = MaskEdBox2.Text
                    MSHFlexGrid1.Row = I - 1
                    SK_ModProdStockOpening.SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, MaskEdBox2, Picture2, Text13, Text14)
                End If
            End If
        End If
        I = 0
        K = 0
        Exit Sub
ErrHand:
        Resume Next
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The key code is checked by the shared KeyValidate routine.
        KeyValidate(KeyAscii)
        If Asc(eventArgs.KeyChar) = 13 Then
        End If

    End Sub
	Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        ' Leaving the editor hides it without writing its text to the grid. Only the Up and Down
        ' moves above copy the text back.
        MaskEdBox2.Visible = False
    End Sub
End Class
