' Event handlers for a product entry form in a partial Form4 class. Buttons open master and party
' forms, add rows to the opening grid, or pick a font and save its name in the parameter2 table.
' The DText2 box floats over the current DGrid cell and writes its text back to the cell on Enter
' or the arrow keys. Labels can be edited in place through TxtEditable by admin users, with the
' target's name kept in MasCtrlName. The Command17 caption (BROWSE or REMOVE) decides what a
' double-click on Picture1 does. Every handler starts with On Error Resume Next, so a failing
' statement is skipped and the rest still runs.
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms

Imports System.IO
Imports System.Management


Partial Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The purchase rate is worked out first: mode 3 prompts for the net rate instead of
    ''' calculating it. The duplicate-batch check comes after this, so the rate step runs even when
    ''' the row is then refused. A duplicate sends focus back to Text12 and adds nothing. Otherwise
    ''' ProdOpeningGridAdd appends the row.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If dmGetPurchaseRateCalMode() = 3 Then
            dmPromptMode2NetRateOnFocus()
        Else
            dmRunPurchaseRateCalByMode()
        End If
        If rkBatchduplicatecheck(Me) = True Then
            MsgBox("Duplicate Batch Not Allowed !", MsgBoxStyle.Information)
            Text12.Focus()
            Exit Sub
        End If
        ProdOpeningGridAdd(Me)
    End Sub

    ''' <summary>
    ''' Opens a font dialog preset to "krishna", not bold, size 9. It copies the chosen font's name,
    ''' size and style flags onto Text33. It then stores the font name against the CurrentLanguage
    ''' parameter row.
    ''' </summary>
    Private Sub Command32_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command32.Click
        On Error Resume Next
        Dim Row As New ADODB.Recordset
        Dim SqlStr As String = String.Empty
        SqlStr = ""
        Dim Count As Integer = 0
        Dim fDialouge As System.Windows.Forms.FontDialog
        fDialouge = New System.Windows.Forms.FontDialog
        With fDialouge
            .ShowEffects = True
            ' Font objects are immutable, so each VB6.FontChange* call returns a new Font that
            ' must be assigned back before the next change.
            .Font = VB6.FontChangeName(.Font, "krishna")
            .Font = VB6.FontChangeBold(.Font, False)
            .Font = VB6.FontChangeSize(.Font, 9)
            .ShowDialog()
            Text33.Font = VB6.FontChangeName(Text33.Font, .Font.Name)
            Text33.Font = VB6.FontChangeSize(Text33.Font, .Font.Size)
            Text33.Font = VB6.FontChangeBold(Text33.Font, .Font.Bold)
            Text33.Font = VB6.FontChangeItalic(Text33.Font, .Font.Italic)
            Text33.Font = VB6.FontChangeUnderline(Text33.Font, .Font.Underline)
            Text33.Font = VB6.FontChangeStrikeout(Text33.Font, .Font.Strikeout)
        End With

        If Row.State = 1 Then Row.Close()
        ' The second column is aliased as asFontName, and the update below writes through that
        ' alias. The static cursor gives a usable RecordCount, and pessimistic locking lets the
        ' row be edited in place.
        SqlStr = "select FieldValue1, FiledValue2 as asFontName from parameter2 where FieldName1='CurrentLanguage'"
        Row.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Count = Row.RecordCount

        ' Only the current record, which is the first match right after Open, is updated. With no
        ' matching row nothing is written.
        If Count > 0 Then
            Row.Fields("asFontName").Value = fDialouge.Font.Name
            Row.Update()
        End If
        If Not Row Is Nothing Then Row.Close()


        fDialouge.Dispose()
        Row = Nothing
        SqlStr = Nothing

    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' Hands the shared connection and Mytable328 to the conversion object before the unit
        ' master form opens bound to txtUnit.
        Dim objjk As New PmsConversionNet4.Main
        objjk.G_conJK = G_Con
        objjk.Mytable328JK = Mytable328

        Dim unitMaster As New PmsConversionNet4.PmsUnitMaster
        SK_MasterForm(Me.txtUnit, unitMaster, 1)
    End Sub

    ''' <summary>
    ''' Command6 turns red while it has focus and lime when focus leaves. Command7, 8 and 9 use the
    ''' same pair of colours.
    ''' </summary>
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = Color.Red
    End Sub

    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = Color.Lime
    End Sub

    Private Sub Command6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseDown
        On Error Resume Next

    End Sub

    Private Sub Command6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseMove
        On Error Resume Next

    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ' A new, non-modal instance is created on each click, so repeated clicks open separate
        ' group master windows.
        Dim Button As New SK_frmGroupmaster
        Button.BringToFront()
        Button.Show()

    End Sub

    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = Color.Red
    End Sub

    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = Color.Lime

    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        ' Makes Form16 a child of this form using both window handles. It then sets PartyCre and
        ' points globalPartyCtr at txtCompany before firing the party entry menu item. The group
        ' text and group number are set after the menu click, so they land on the form the menu
        ' has just shown.
        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Me.txtCompany
        MDIForm1.mnupartyent.PerformClick()
        Form16.Combo2.Text = "COMPANY(Sundry Cre)"
        Form16.TxtgroupNo.Text = 2
    End Sub

    Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
        On Error Resume Next
        Command8.BackColor = Color.Red
    End Sub

    Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = Color.Lime

    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        ' Opens the purchase plan master bound to TextPPlan in mode 1, the same mode used for the
        ' unit master.
        SK_MasterForm(TextPPlan, Sk_FrmPurchasePlan, 1)
    End Sub

    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = Color.Red
    End Sub

    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = Color.Lime

    End Sub

    ''' <summary>
    ''' Places DText2 over the cell just entered. The flex grid reports cell offsets and sizes in
    ''' twips, but the grid's own Left and Top are pixels. So the grid position is converted to
    ''' twips, the cell offset is added, and the sum is converted back to pixels. The box is 10
    ''' twips shorter and 20 twips narrower than the cell. Val shows only the numeric value: "12abc"
    ''' becomes 12 and an empty cell becomes 0.
    ''' </summary>
    Public Sub DGrid_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DGrid.EnterCell
        On Error Resume Next

        DText2.Visible = True
        DText2.Focus()
        DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
        DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
        DText2.Height = VB6.TwipsToPixelsY(DGrid.CellHeight - 10)
        DText2.Width = VB6.TwipsToPixelsX(DGrid.CellWidth - 20)
        DText2.Text = Val(DGrid.Text)
    End Sub
    Private Sub DGrid_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles DGrid.KeyDownEvent
        On Error Resume Next
        ' Enter (code 13) closes the grid frame and moves on to Text15. The KeyPress handler below
        ' repeats this for the key's character form.
        If eventArgs.keyCode = 13 Then
            DFrame2.Visible = False
            Text15.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub DGrid_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles DGrid.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            DFrame2.Visible = False
            Text15.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub DGrid_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DGrid.RowColChange
        On Error Resume Next
        ' Only the text is refreshed here; the overlay is repositioned only by EnterCell and the
        ' arrow-key handler.
        DText2.Text = DGrid.Text
        DText2.Focus()
    End Sub
    Private Sub DText2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DText2.Enter
        On Error Resume Next
        DText2.SelectAll()
    End Sub

    Private Sub DText2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DText2.KeyDown
        On Error Resume Next
        ' Editing always moves along row 2. Left or Right first writes the box's text into the
        ' current cell, then moves one column and reloads the box from the new cell. For example,
        ' at Col 3, Right stores the text, goes to row 2 column 4, and shows that cell's text.
        ' Only the box's position is recalculated, not its size.
        Dim R, C As Integer
        R = 2
        C = DGrid.Col

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
            C = C - 1
            DGrid.Text = DText2.Text
            DGrid.Row = R
            DGrid.Col = C
            DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
            DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
            DText2.Text = DGrid.Text
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
            C = C + 1
            DGrid.Text = DText2.Text
            DGrid.Row = R
            DGrid.Col = C
            DText2.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(DGrid.Left) + DGrid.CellLeft)
            DText2.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(DGrid.Top) + DGrid.CellTop)
            DText2.Text = DGrid.Text
            Exit Sub
        End If
    End Sub

    Private Sub DText2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DText2.KeyPress
        On Error Resume Next
        ' Asc of the Enter character is 13, the value of Keys.Return, so pressing Enter commits
        ' the text to the grid cell and closes the frame.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            DGrid.Text = DText2.Text
            DFrame2.Visible = False
            Text15.Focus()
        End If
        ' Rebuilding the character from its own code leaves it unchanged, so every key still
        ' reaches the box.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Form4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Alt+R or Alt+F3 runs Command2's click handler directly, as if the button had been
        ' pressed.
        If eventArgs.Alt = True And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then Call Command2_Click(Command2, New System.EventArgs())

        Dim ArrForm As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Shift = False Then

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F11 And eventArgs.Shift = False Then

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F11 And eventArgs.Control = True Then

        End If
        ' F1 without Ctrl opens help only when pms.Menu4 is 501, 502 or 503. For any other value
        ' F1 does nothing here.
        If pms.Menu4 = 501 Then
            If eventArgs.Control = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
                GlobalHelpLauncher.ShowCurrentHelp(Me)
            End If
        ElseIf pms.Menu4 = 502 Then
            If eventArgs.Control = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
                GlobalHelpLauncher.ShowCurrentHelp(Me)
            End If
        ElseIf pms.Menu4 = 503 Then
            If eventArgs.Control = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
                GlobalHelpLauncher.ShowCurrentHelp(Me)
            End If
        End If
        ArrForm = Nothing
    End Sub
    Private Sub Form4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' This is a shared static setting, so it turns off cross-thread access checks for every
        ' control in the application, not just this form.
        Control.CheckForIllegalCrossThreadCalls = False
        AddHandler lblSno.TextChanged, AddressOf lblSno_TextChanged
        P_Cl = My.Computer.Name.ToString
        Dim Response As String = String.Empty
        Dim LabelCaption As String = String.Empty
        Dim FullCapt As String = String.Empty
        Dim m As String = String.Empty
        Command2.CausesValidation = False
        ' The form matches the MDI parent's position and is 100 twips narrower and 800 twips
        ' shorter. At 15 twips per pixel, a 1200-pixel parent gives 18000 − 100 = 17900 twips,
        ' which is about 1193 pixels.
        Me.Top = MDIForm1.Top
        Me.Left = MDIForm1.Left
        Me.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(MDIForm1.Width) - 100)
        Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(MDIForm1.Height) - 800)
        Capt = My.Application.Info.Title & "(" & Me.Text & ")"
        m = "Stock:{F2}:Form4"
        FullCapt = "Addl Info:{F11}:form4"
        ' Tag holds two caption:key:form segments joined by "::", giving "Stock:{F2}:Form4::Addl
        ' Info:{F11}:form4".
        Me.Tag = m & "::" & FullCapt

        LabelCaption = "BROWSE"
        Response = "REMOVE"

        ' The starting caption follows whether Image3 already holds an image, and the Picture1
        ' double-click handler uses this caption to decide whether to browse or remove.
        If IsNothing(Image3.Image) Then
            Command17.Text = LabelCaption
        Else
            Command17.Text = Response
        End If

        pmsCreateLogFile("PRODUCTFORM", "FORM LOAD START: 4", 0)
        asResizeForm(Me, False, 100, 0)

        DataGridView1.ClearSelection()

        Dim TmpDt_P2 = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        ' useMultiUnit changes only when a USECOMPOUNDUNIT row exists. Val turns a non-numeric
        ' value into 0.
        If TmpDt_P2.Length > 0 Then useMultiUnit = Val(TmpDt_P2(0).Item("FieldValue1").ToString)


        Dim modifyCtr As Integer = 0
        modifyCtr = asProductPartyModifyCounter("PRODUCT", True)

        ' The opening-stock image appears once the modify counter reaches 3 or more, and only if
        ' the gif file is present. Below 3 the box is hidden.
        If Not modifyCtr < 3 Then
            pbOpng.Visible = True
            If File.Exists(Application.StartupPath & "\impImg\prodopng.gif") Then
                pbOpng.Image = System.Drawing.Image.FromFile(Application.StartupPath & "\impImg\prodopng.gif")
            End If
        Else
            pbOpng.Visible = False
        End If
        ' Keeps the search panel 5 pixels narrower than Panel1.
        pnlProductSearch.Width = Panel1.Width - 5

        ScheduleHShiftedAlert()

        ' The label stores the folder for product photographs, under the application directory, as
        ' its text.
        LblPorductimageshow.Text = My.Application.Info.DirectoryPath & "\ProductPhotograph"
        Response = Nothing
        LabelCaption = Nothing
        FullCapt = Nothing
        m = Nothing
    End Sub

    Private Sub Form4_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Runs the serial-number check on the product table's pno1 and pname columns, using Text7,
        ' Txtpno1 and this window's handle as text. The general close cleanup and the memory flush
        ' follow it.
        SK_CheckMultiIntSno(Text7, Txtpno1, "pno1", "pname", "product", G_Con, Me.Handle.ToInt32.ToString)
        dmRunProductCloseCleanup()

        'Memory Released After Close events
        Dim mCleaner As New jkMemoryCleaner
        mCleaner.FlushMem()
    End Sub

    Private Sub Image3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image3.DoubleClick
        On Error Resume Next
        ' Shows the picture viewer at this form's top and 6210 twips from the left. It copies
        ' Picture1's background into Picture2 and Image3's image into Image1. Clicking Label76
        ' hides the viewer again.
        FrmShowPicture.Top = Me.Top
        FrmShowPicture.Left = VB6.TwipsToPixelsX(6210)
        FrmShowPicture.Visible = True
        Picture2.BackgroundImageLayout = ImageLayout.None
        Picture2.BackgroundImage = Picture1.BackgroundImage
        Image1.Image = Image3.Image
        Picture2.Focus()
    End Sub

    ''' <summary>
    ''' Only users whose group, trimmed and lower-cased, is "admin", or whose login is exactly
    ''' "Programmer", may rename the label. TxtEditable is laid over the label's bounds, and
    ''' MasCtrlName records which label is being edited. Nothing happens while TxtEditable is
    ''' already visible, so an edit in progress is not moved to another label. Label33 and Label35
    ''' follow the same steps.
    ''' </summary>
    Private Sub Label28_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label28.Click
        On Error Resume Next
        Dim Row As String = String.Empty
        Row = K_Return_Group(LoginOperator)
        If Row.Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            If Not TxtEditable.Visible = True Then
                MasCtrlName = Label28.Name
                TxtEditable.Visible = True
                TxtEditable.Top = Label28.Top
                TxtEditable.Left = Label28.Left
                TxtEditable.Width = Label28.Width
                TxtEditable.Height = Label28.Height
                TxtEditable.Focus()
                TxtEditable.Text = Label28.Text
            End If
        End If
        Row = Nothing
    End Sub

    Private Sub Label33_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label33.Click
        On Error Resume Next
        Dim Row As String = String.Empty
        Row = K_Return_Group(LoginOperator)
        If Row.Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            If Not TxtEditable.Visible = True Then
                MasCtrlName = Label33.Name
                TxtEditable.Visible = True
                TxtEditable.Top = Label33.Top
                TxtEditable.Left = Label33.Left
                TxtEditable.Width = Label33.Width
                TxtEditable.Height = Label33.Height
                TxtEditable.Focus()
                TxtEditable.Text = Label33.Text
            End If
        End If
        Row = Nothing
    End Sub

    Private Sub Label35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label35.Click
        On Error Resume Next
        Dim Row As String = String.Empty
        Row = K_Return_Group(LoginOperator)
        If Row.Trim.ToLower = "admin" Or LoginOperator = "Programmer" Then
            If Not TxtEditable.Visible = True Then
                MasCtrlName = Label35.Name
                TxtEditable.Visible = True
                TxtEditable.Top = Label35.Top
                TxtEditable.Left = Label35.Left
                TxtEditable.Width = Label35.Width
                TxtEditable.Height = Label35.Height
                TxtEditable.Focus()
                TxtEditable.Text = Label35.Text
            End If
        End If
        Row = Nothing
    End Sub

    Private Sub Label76_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label76.Click
        On Error Resume Next
        FrmShowPicture.Visible = False
    End Sub

    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        MaskEdBox1.SelectAll()
    End Sub

    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        ' The Up arrow sends Shift+Tab, moving focus to the previous control in tab order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next
        MaskEdBox1.SelectionLength = 0
    End Sub

    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        ' Text that is not a date is accepted only when IsMaskDateBlankExp approves it; otherwise
        ' validation is cancelled and focus stays. A real date is passed on to the month/year
        ' check.
        If IsDate(MaskEdBox1.Text) = False Then
            If IsMaskDateBlankExp(MaskEdBox1, False) = False Then
                eventArgs.Cancel = True
                Me.ActiveControl.Focus()
            End If
        Else
            Call Sk_ValidMSKDateMMYY(MaskEdBox1)
        End If
    End Sub
    ''' <summary>
    ''' No Handles clause is attached, so this runs only when called. It applies the BROWSE/REMOVE
    ''' caption rule using Picture1's background instead of Image3.
    ''' </summary>
    Private Sub Picture1_Change()
        On Error Resume Next
        Dim Response As String = String.Empty
        Dim LabelCaption As String = String.Empty
        LabelCaption = "BROWSE"
        Response = "REMOVE"
        If IsNothing(Picture1.BackgroundImage) Then
            Command17.Text = LabelCaption
        Else
            Command17.Text = Response
        End If
        Response = Nothing
        LabelCaption = Nothing
    End Sub
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        On Error Resume Next
        Dim Response As String = String.Empty
        Dim LabelCaption As String = String.Empty
        LabelCaption = "BROWSE"
        Response = "REMOVE"
        ' When the caption reads BROWSE, a picture is loaded into Picture1. When it reads REMOVE,
        ' Picture1, Image3 and the Text53 field are all cleared. Any other caption does nothing.
        If Command17.Text = LabelCaption Then
            K_Id_Proof_Browsep(Me, Me.Picture1, Nothing)
        ElseIf Command17.Text = Response Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            If CDbl(CObj(Picture1.BackgroundImage)) = 0 Then Me.Text53.Text = ""
            If IsNothing(Image3.Image) = True Then Me.Text53.Text = ""
        End If
        Response = Nothing
        LabelCaption = Nothing
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        ' Selects the whole text on entry; an empty box is left as it is.
        Dim ll As Integer = Text1.Text.Length
        If ll > 0 Then
            Text1.SelectionStart = 0
            Text1.SelectionLength = ll
        End If
        ll = 0
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        ' Lime marks the focused box, and Leave sets it back to white.
        Text10.BackColor = Color.Lime

        Text10.SelectAll()
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        keyB(eventArgs)
    End Sub

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = Color.White
    End Sub

    Private Sub Text10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text10.MouseMove
        On Error Resume Next

    End Sub

    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        ' Blank or numeric text is accepted. For example, "12.5" passes, spaces only pass because
        ' of Trim, and "abc" cancels validation and keeps focus.
        If Not IsNumeric(Text10.Text) Then
            If Text10.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text101_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text101.Enter
        On Error Resume Next
        Text101.SelectAll()
    End Sub

    Private Sub Text101_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text101.KeyDown
        On Error Resume Next
        keyB(eventArgs)
    End Sub

    Private Sub Text101_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text101.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text101_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text101.Validating
        On Error Resume Next
        Dim dd As Integer
        Dim isBlank As Boolean
        ' Non-date text passes only if IsMaskDateBlank returns True. For a real date, a DateCheck
        ' result of 1 cancels validation. The text is reformatted through DateFormat even when
        ' validation is cancelled.
        If IsDate(Text101.Text) = False Then
            isBlank = IsMaskDateBlank(Text101)
            If isBlank = False Then
                eventArgs.Cancel = True
                Text101.Focus()
            End If
        Else
            dd = DateCheck(Text101)
            If dd = 1 Then eventArgs.Cancel = True
            Text101.Text = DateFormat(Text101)
        End If
        dd = 0
        isBlank = False
    End Sub

    Private Sub Text102_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text102.Enter
        On Error Resume Next
        ' Selects the whole text on entry, so typing replaces the date rather than adding to it.
        Text102.SelectAll()
    End Sub

    Private Sub Text102_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text102.KeyDown
        On Error Resume Next
        keyB(eventArgs)
    End Sub

    Private Sub Text102_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text102.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

End Class
