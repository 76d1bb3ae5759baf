' Drives a stock release entry screen in which item lines are built up in ListGrid and the whole
' entry is then saved, edited or deleted. Command1_Click validates the item boxes, writes one grid
' row and clears the boxes for the next item. Command2_Click asks for confirmation and then calls
' ReleaseAdd or ReleaseDelete depending on pms.Menu3109. It then writes the user log, replaces the
' shared pmsFrmOtherInforelease form and commits the multi-unit rows kept in dtMUnitRelease. Every
' handler runs under On Error Resume Next, so a failing statement is skipped and execution
' continues with the next one.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility
Imports Newtonsoft.Json
Partial Friend Class Form3109
    Inherits System.Windows.Forms.Form
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents lblMSHSearch As System.Windows.Forms.Label
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblRelease As System.Windows.Forms.Label
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds an optional position value that Command1_Click writes into grid column 12 when the
    ''' caption is Modify; it is emptied after every added line, so it applies to one line only.
    ''' </summary>
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' When Label44 has text, Command1_Click takes the number after its last space as a stock
    ''' product id and writes a second set of values into the row it just filled.
    ''' </summary>
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents List12 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' In the Label44 branch of Command1_Click, an unchecked Check5 lowers ListGrid.Rows by one;
    ''' the box is then reset to unchecked.
    ''' </summary>
    Public WithEvents Check5 As System.Windows.Forms.CheckBox


    ''' <summary>
    ''' The flag is set before MyBase.WndProc, so code that runs while a message numbered 16 is
    ''' being processed sees it as True; the next message of any other number sets it back to False.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        On Error Resume Next
        If m.Msg = 16 Then
            isFormClosing = True
        Else
            isFormClosing = False
        End If

        ' The base call must stay, or the form would stop handling its window messages.
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Sets the type label to "RELEASE" before showing the shared other-info form; Command2_Click
    ''' later passes this same instance to ReleaseAdd and then closes and replaces it.
    ''' </summary>
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        cmdAddlInfo.TabStop = True

        pmsFrmOtherInforelease.lblOtherInfoType.Text = "RELEASE"

        pmsFrmOtherInforelease.Show()

        pmsFrmOtherInforelease.Text1.Focus()


    End Sub
    ''' <summary>
    ''' Buttons on this form turn Red while they have focus and Lime when focus leaves.
    ''' </summary>
    Private Sub cmdAddlInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub cmdAddlInfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Lime

    End Sub
    ''' <summary>
    ''' Forwards the click to Form3109_MouseDown with its coordinates rescaled by the VB6
    ''' compatibility helpers; every CommandN_MouseDown handler repeats the same call, so any change
    ''' to these arguments has to be made in all of them.
    ''' </summary>
    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub

    Private Sub Command2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub

    Private Sub Command3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub
    Private Sub Command4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command4.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub
    Private Sub Command5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub
    ''' <summary>
    ''' The two pms globals are set before the MDI product menu handler is invoked directly, so that
    ''' the handler can read them when it opens the product screen.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = TextPrd
        pms.MDIForm1.mnuprdent_Click(eventSender, System.EventArgs.Empty)
    End Sub
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Command6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command6.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub
    ''' <summary>
    ''' Passes the shared connection and pms.Mytable328 into a new PmsConversionNet4.Main, then
    ''' opens the godown master form through SK_MasterForm with Text7 as the box it works on.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim pmsgodown As New PmsConversionNet4.Main
        pmsgodown.G_conJK = pms.G_Con
        pmsgodown.Mytable328JK = pms.Mytable328
        Dim frm1 As New PmsConversionNet4.pmsgodownmaster
        SK_MasterForm(Text7, frm1, 1)
    End Sub
    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Command7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown
        On Error Resume Next
        Form3109_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(eventArgs.X, 500, 3.65599E+9, 793)), CInt(VB6.ToPixelsUserHeight(eventArgs.Y, 55905.8, 439)), 0))
    End Sub
    ''' <summary>
    ''' Shift+Escape closes the Frame7 panel: Frame2 and Frame5 are enabled again, Frame7 is hidden
    ''' and focus goes back to Command2. Check2_KeyUp below does the same.
    ''' </summary>
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Adds a new item line to ListGrid, or overwrites an existing one, from the entry boxes. It
    ''' runs the required-field checks, writes the row, optionally records a multi-unit breakdown
    ''' and then clears the boxes for the next item.
    ''' </summary>
    Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim rs As ADODB.Recordset
        Dim RitUpdate As Integer
        Dim Rs11 As ADODB.Recordset
        Dim BatchNo As String = String.Empty
        Dim pnoid As Integer
        Dim endpos As Integer
        Dim ref As String = String.Empty
        Dim Sql As String = String.Empty
        Rs11 = New ADODB.Recordset
        rs = New ADODB.Recordset
        If rs.State = 1 Then rs.Close()

        ' Only the godown field of the Parameter table is used, in the check further down.
        Sql = "Select * from Parameter"
        rs.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        Check9.CheckState = 0
        If TextPrd.Text = "" Then
            MsgBox("Product Column Can not be Blank")
            TextPrd.Focus()
            Exit Sub
        End If

        ' Val turns blank or non-numeric text into 0, so the two quantity boxes fail only when
        ' their sum is 0; for example 0 and 5 passes, but two blank boxes are stopped here.
        If Val(Text23.Text) + Val(Text19.Text) = 0 Then
            MsgBox("Quantity Column Can not be Zero")
            Text23.Focus()
            Exit Sub
        End If
        If Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Text13.Focus()
            Exit Sub
        End If

        ' Both rate checks only show a message and do not exit, so a line with a zero rate is
        ' still added.
        If Text23.Text.Length > 0 Then
            If Text8.Text.Length <= 0 Then MsgBox("Rate  Zero")
        End If
        If Val(Text23.Text) <> 0 Then
            If Val(Text8.Text) <= 0 Then MsgBox("Rate Zero")
        End If


        ' A godown is required only when the Parameter godown flag is True.
        If rs.Fields("godown").Value = True Then
            If Text7.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Godown")
                Text7.Focus()
                Exit Sub
            End If
        End If

        Call ReleaseCalTotal(Me)
        ' An empty Text11 means a new row. RitUpdate becomes the old row count and the grid grows
        ' by one; for example, with Rows = 3 the line goes into row 3 and Rows becomes 4.
        ' Otherwise Text11 gives the row being edited.
        If Text11.Text = "" Then
            RitUpdate = (CType(ListGrid.Rows, Integer) - 1) : RitUpdate = RitUpdate + 1 : ListGrid.Rows = ListGrid.Rows + 1
        Else
            RitUpdate = Val(Text11.Text)
        End If
        ' Text20 and the running total in Text12 are increased on every call, whether a row is
        ' added or an existing row is overwritten.
        Text20.Text = (Val(Text20.Text) + 1).ToString
        Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")
        ' Grid column layout: 0 product, 1 Text51, 2 batch, 3 masked date Text21, 4 Text43, 5
        ' Text23, 6 Text19, 7 rate, 8 amount Text9, 9 godown Text7, 10 Text1, 11 Text70 and 12
        ' position.
        ListGrid.set_TextMatrix(RitUpdate, 0, TextPrd.Text)
        ListGrid.set_TextMatrix(RitUpdate, 11, Text70.Text)
        ListGrid.set_TextMatrix(RitUpdate, 6, Text19.Text)
        ListGrid.set_TextMatrix(RitUpdate, 2, Text13.Text)
        ListGrid.set_TextMatrix(RitUpdate, 5, Text23.Text)
        ListGrid.set_TextMatrix(RitUpdate, 9, Text7.Text)
        ListGrid.set_TextMatrix(RitUpdate, 7, pms.DecimalUpto24(Text8))
        ListGrid.set_TextMatrix(RitUpdate, 8, Format(Val(Text9.Text), "########0.00"))
        ListGrid.set_TextMatrix(RitUpdate, 3, Text21.Text)
        ListGrid.set_TextMatrix(RitUpdate, 10, Text1.Text)
        ListGrid.set_TextMatrix(RitUpdate, 4, Format(Val(Text43.Text), "########0.00"))
        ListGrid.set_TextMatrix(RitUpdate, 1, Text51.Text)
        Dim pmsProdPos As Integer
        pmsProdPos = RitUpdate

        ' Column 12 holds the line position. Accept uses the row index. Modify uses txtProdPos
        ' when it is set, and otherwise the previous row's position plus one; for example, row 4
        ' after a row with position 7 gets 8. With any other caption, column 12 is left unchanged.
        If Command2.Text = "&Accept" Then
            ListGrid.set_TextMatrix(RitUpdate, 12, RitUpdate)
        Else
            If Command2.Text = "&Modify" Then
                If txtProdPos.Text <> "" Then
                    ' With Option Strict Off, the text is converted to Integer here; text that is
                    ' not a number raises an error, and the statement is skipped.
                    pmsProdPos = txtProdPos.Text
                    ListGrid.set_TextMatrix(RitUpdate, 12, pmsProdPos)
                Else
                    Dim IndexNo As Integer = RitUpdate - 1
                    pmsProdPos = CType(ListGrid.get_TextMatrix(IndexNo, 12), Integer)
                    pmsProdPos = pmsProdPos + 1
                    ListGrid.set_TextMatrix(RitUpdate, 12, pmsProdPos)
                End If
            End If
        End If
        txtProdPos.Text = ""

        ' Must run before the boxes are cleared below, because it reads
        ' TextPrd.AccessibleDescription as the product id and Text13 as the batch. The rows in
        ' dtMUnitRelease are keyed by product, batch and pmsProdPos, and the unit text for "Q" and
        ' "F" is appended after the plain numbers in columns 5 and 6.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim multiunit As New pmsClsMultiUnit_UC
            Call multiunit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitRelease, Val(TextPrd.AccessibleDescription), Text13.Text, pmsProdPos, lblRelease.Text, "Q")
            Dim strResult As String = String.Empty
            strResult = multiunit.getTabStripQtyInfo(dtMUnitRelease, CInt(Val(TextPrd.AccessibleDescription)), Text13.Text, CInt(pmsProdPos), "Q")
            ListGrid.set_TextMatrix(RitUpdate, 5, Val(Text23.Text) & strResult)
            strResult = multiunit.getTabStripQtyInfo(dtMUnitRelease, CInt(Val(TextPrd.AccessibleDescription)), Text13.Text, CInt(pmsProdPos), "F")
            ListGrid.set_TextMatrix(RitUpdate, 6, Val(Text19.Text) & strResult)


        End If
        ListGrid.FixedRows = 1
        TextPrd.Text = ""
        Text70.Text = ""
        Text13.Text = ""
        Text23.Text = ""
        Text7.Text = ""
        Text8.Text = ""
        Text9.Text = ""
        Text19.Text = ""
        ' The mask is removed so the text can be emptied, then restored: a full day/month/year
        ' mask when pms.UseDateInDMY is True, otherwise month/year only.
        Text21.Mask = ""
        Text21.Text = ""
        Text21.Mask = If(pms.UseDateInDMY = True, "##/##/####", "##/####")

        Text43.Text = ""
        Text51.Text = ""
        Text7.Text = ""
        Text10.Text = ""
        Text11.Text = ""
        TextPrd.Focus()

        ' Overwrites parts of the same row RitUpdate. The id is the text after the last space; for
        ' example, "ABC 125" gives endpos 4 and pnoid 125. The batch and expiry come from the
        ' first stock row for that id whose quantity is above zero.
        If Label44.Text.Length > 0 Then
            ref = Label44.Text
            If ref = "" Then Exit Sub
            endpos = ref.LastIndexOf(" ") + 1
            pnoid = Val(ref.Substring(endpos))

            If Rs11.State = 1 Then Rs11.Close()
            BatchNo = "select stock.* from stock where pno1=" & pnoid.ToString.Trim & " and quantity>0"
            Rs11.Open(BatchNo, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            ListGrid.set_TextMatrix(RitUpdate, 0, ref)
            ListGrid.set_TextMatrix(RitUpdate, 6, Val(Label46.Text))
            ListGrid.set_TextMatrix(RitUpdate, 2, Rs11.Fields("batchno").Value)
            ListGrid.set_TextMatrix(RitUpdate, 5, "")
            ListGrid.set_TextMatrix(RitUpdate, 7, "")
            ListGrid.set_TextMatrix(RitUpdate, 8, "")
            ' A null expiry date leaves the date column blank; otherwise it is formatted to match
            ' the Text21 mask in use.
            If Not IsDBNull(Rs11.Fields("expdate").Value) Then
                ListGrid.set_TextMatrix(RitUpdate, 3, Format(Rs11.Fields("expdate").Value, If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
            Else
                ListGrid.set_TextMatrix(RitUpdate, 3, "")
            End If
            List12.Items.Add("")
            ListGrid.set_TextMatrix(RitUpdate, 4, "")

            ListGrid.set_TextMatrix(RitUpdate, 1, "")
            ' The line counter is increased a second time for this branch.
            Text20.Text = (Val(Text20.Text) + 1).ToString
            If Check5.CheckState = 0 Then
                ListGrid.Rows = ListGrid.Rows - 1
            End If

            Check5.CheckState = 0
        End If

        BatchNo = Nothing
        pnoid = Nothing
        endpos = Nothing
        ref = Nothing
        RitUpdate = Nothing
        Sql = Nothing

        ' Both recordsets are closed and released at the end of the normal path.
        If Not Rs11 Is Nothing Then
            Rs11.Close()
        End If
        Rs11 = Nothing

        If Not rs Is Nothing Then
            rs.Close()
        End If
        rs = Nothing
    End Sub
    ''' <summary>
    ''' While Text7 is visible and empty, focus is sent back to Text7, so the add button cannot be
    ''' reached without a godown.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red

        If Text7.Visible = True Then
            If Text7.Text.Length = 0 Then
                Text7.Focus()
            End If
        End If
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime

    End Sub
    ''' <summary>
    ''' Saves or deletes the whole release entry after a Yes/No confirmation. The button caption
    ''' chooses Accept or Modify handling, and pms.Menu3109 chooses delete (203), or save followed
    ''' by clear and reload (201), or save followed by reload of the same entry (202).
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim SaleEntryNo As Integer
        Dim Response As MsgBoxResult
        Dim callMe As Integer
        Dim strMsg As String = String.Empty
        Dim xTitle As String = String.Empty
        Dim xStyle As MsgBoxStyle
        callMe = ReleaseCheck(Me)
        ' ReleaseCheck returning 2 stops the save before any question is asked.
        If callMe = 2 Then Exit Sub
        xStyle = CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle)
        xTitle = My.Application.Info.Title & "(" & Me.Text & ")"

        Dim lblMsg As String = Command2.Text.Trim
        ' Mid from character 2 drops the leading "&" of the caption; for example, "&Accept" gives
        ' four spaces, "Accept !!! ", a carriage return and "Are You Sure ?".
        strMsg = Space(4) & Mid(lblMsg, 2, lblMsg.Length) & " !!! " & vbCr & "Are You Sure ?"

        Response = MsgBox(strMsg, xStyle, xTitle)
        Dim itemPmsUserLg As New List(Of PmsUtl.UserLogModel)
        If Response = MsgBoxResult.No Then
            Exit Sub
        ElseIf Response = MsgBoxResult.Yes Then
            If Command2.Text = "&Accept" Then
                SaleEntryNo = CType(Text5.Text, Integer)
                ' Only for Accept, JK_AcceptAll runs before the save with the entry number,
                ' "release" and this window's handle as text.
                Call pmsessgballRelease.JK_AcceptAll(Text5.Text, "release", Me.Handle.ToInt32.ToString)
            Else
                SaleEntryNo = CType(Text5.Text, Integer)
            End If
            If Command2.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If
            SaleEntryNo = CType(Text5.Text, Integer)
            Dim opera As Integer
            ' The log operation code is 1 for Accept and 2 otherwise; the delete branch passes 3.
            opera = IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2)
            If pms.Menu3109 = 203 Then 'Delete mode
                ' itemPmsUserLg is handed to ReleaseDelete or ReleaseAdd first and then to
                ' WriteUserlog_Thread, so the log receives whatever the save step put in the list.
                Call ReleaseDelete(Me, itemPmsUserLg)
                Call PmsUtl.WriteUserlog_Thread("Stock Release Delete", SaleEntryNo, "RELEASE", Val(Text14.Text), "", "", "", "", itemPmsUserLg, 3, 31201)
                Call ReleaseClear(Me)
                Call ReleaseLoad(Me)
            Else
                Call ReleaseAdd(pmsFrmOtherInforelease, Me, itemPmsUserLg)
                Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text.Replace("&", "") = "Accept", "Stock Release Entry", "Stock Release Edit"), SaleEntryNo, "RELEASE", Val(Text14.Text), "", "", "", "", itemPmsUserLg, opera, 31201)
                If pms.Menu3109 = 201 Then
                    Call ReleaseClear(Me)
                    Call ReleaseLoad(Me)
                End If
            End If
        End If


        ' The other-info form is closed and a new JK_FrmSaleOtherInfo takes its place, so the next
        ' entry starts with empty extra details.
        pmsFrmOtherInforelease.Close()
        pmsFrmOtherInforelease = New JK_FrmSaleOtherInfo

        ' The handler is called directly because setting Text5 to its current value does not raise
        ' TextChanged, and the saved entry must still be reloaded.
        If pms.Menu3109 = 202 Then
            Text5.Text = SaleEntryNo
            Call Text5_TextChanged(Text5, New System.EventArgs())
            Text5.Focus()
        End If
        Dim pmsMultiunit As New pmsClsMultiUnit_UC
        If Command2.Text = "&Accept" Then
            ' The third argument is 0 for Accept and 1 for any other caption; both calls pass the
            ' entry number from Text5 and the same dtMUnitRelease table.
            pmsMultiunit.dmAcceptMultiUnit(dtMUnitRelease, Text5.Text, 0, 31201, 1, False)
        Else
            pmsMultiunit.dmAcceptMultiUnit(dtMUnitRelease, Text5.Text, 1, 31201, 1, False)
        End If
        'Create XML for Release
        AutoExport.dmCreateReleaseXml(CStr(SaleEntryNo))
        SaleEntryNo = Nothing
        Response = Nothing
        strMsg = Nothing
        lblMsg = Nothing
        xTitle = Nothing
        xStyle = Nothing
        callMe = Nothing
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red

    End Sub
    ''' <summary>
    ''' Escape (ASCII 27) on Command2, Command3 or Command4 sends focus to Text5; the KeyDown
    ''' handler below also reacts to Escape, and it sends focus to the same place.
    ''' </summary>
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress, Command3.KeyPress, Command4.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            If Text5.Visible = True Then Text5.Focus() Else Text5.Focus()
        End If
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown, Command3.KeyDown, Command4.KeyDown, Command5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text5.Focus()
    End Sub
    ''' <summary>
    ''' One handler serves Command3, Command4 and Command5 by casting eventSender, so another button
    ''' only has to be added to its Handles list; the Leave handler below works the same way.
    ''' </summary>
    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter, Command4.Enter, Command5.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave, Command4.Leave, Command5.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub
End Class
