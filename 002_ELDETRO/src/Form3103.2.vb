' Runs a stock surplus entry window with several steps. Combo5 picks an existing surplus invoice,
' and the number is checked by a seek on pms.Mytable3103. Command1_Click validates one item and
' appends it as a row across parallel list boxes. Command2_Click confirms the whole entry, saves
' it through SurplusAdd, writes a user log, reloads and exports it. Each handler runs under On
' Error Resume Next, so a failing step is skipped silently rather than stopping the handler.
' Focused buttons and combos turn Red or Lime and go back to Lime or White when focus leaves.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Imports pmsConversionNet4v2.ClsConvEngHin
Imports pmsConversionNet4v2
Imports PMSWNET.Module1
Imports PMSWNET.Module10
Imports PMSWNET.Module3
Imports PMSWNET.Module3103

Imports pmsEssReportNet4v2
Imports pmsEssReportRNet4v2
Imports pmsEssReportMNet4v2
Imports DateFormatDll
Imports PmsUtl

Partial Friend Class Form3103
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	''' <summary>
	''' When sectorId = 5 or useMultiUnit = 1, Command1_Click passes this control to dmAddMultiUnit
	''' together with dtMUnitSurplus.
	''' </summary>
	Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
	Public WithEvents lblSurplus As System.Windows.Forms.Label
	Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its text is passed to dmAddMultiUnit as the pack information for the row being added.
    ''' </summary>
    Public WithEvents lblPack As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds an optional row position for the next item; when it is blank, Command1_Click uses the
    ''' new row's position at the end of List1.
    ''' </summary>
    Public WithEvents txtproductpos As System.Windows.Forms.TextBox
	''' <summary>
	''' Gets one position per item row added by Command1_Click, beside the matching entries in List1
	''' to List21.
	''' </summary>
	Public WithEvents lstproductPos As System.Windows.Forms.ListBox
#End Region

    ''' <summary>
    ''' Shift+Escape leaves the Frame7 panel: Frame2 and Frame5 are enabled again, Frame7 is hidden
    ''' and focus moves to Command2. Check2_KeyUp repeats the same steps.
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

    Private Sub Combo1_DropDown()
        On Error Resume Next
        DrpCm = True
    End Sub

    ''' <summary>
    ''' Opens pmsFrmOtherInfoSurplus as a modal dialog of type "SURPLUS". Command2_Click later
    ''' passes this same form to SurplusAdd, so values typed here are saved with the next confirmed
    ''' entry.
    ''' </summary>
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        cmdAddlInfo.TabStop = True
        pmsFrmOtherInfoSurplus.lblOtherInfoType.Text = "SURPLUS"
        pmsFrmOtherInfoSurplus.ShowDialog()
        pmsFrmOtherInfoSurplus.Text1.Focus()
    End Sub

    Private Sub cmdAddlInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub cmdAddlInfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Widens the combo while it has focus and refills the godown names only when the item count
    ''' differs from the row count of the godown table. For example, 5 rows and 5 items cause no
    ''' reload, while 5 rows and 4 items clear the list and refill it.
    ''' </summary>
    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next
        Dim rsTemp As Dao.Recordset


        Dim tempQry As String
        Dim counter As Integer
        ' The original width is kept in Tag in twips, and Combo2_Leave converts it back from
        ' twips, so both handlers must use the same unit.
        Combo2.Tag = VB6.PixelsToTwipsX(Combo2.Width)
        Combo2.Width = VB6.TwipsToPixelsX(1200)
        Combo2.SendToBack()

        Dim strCount As String = String.Empty
        counter = 0

        tempQry = String.Empty
        tempQry = "select count(*) as p1 from godown"
        rsTemp = pms.Db.OpenRecordset(tempQry, Dao.RecordsetTypeEnum.dbOpenDynaset)
        strCount = CStr(rsTemp.Fields("p1").Value)
        If Combo2.Items.Count = strCount Then
            'Do nothing
        Else
            Combo2.Items.Clear()

            Dim qry As String
            qry = String.Empty
            qry = " select godown.* from godown"

            rsTemp = pms.Db.OpenRecordset(qry, Dao.RecordsetTypeEnum.dbOpenDynaset)

            Do While rsTemp.EOF = False

                Combo2.Items.Add(rsTemp.Fields("godownname").Value)
                rsTemp.MoveNext()
            Loop

        End If


        ' A name left in NewGodownNameFromMasterCalling is matched without regard to case and
        ' selected; the variable is cleared further down, so it applies to one entry only.
        If NewGodownNameFromMasterCalling <> "" Then
            For counter = 0 To Combo2.Items.Count - 1

                If UCase(VB6.GetItemString(Combo2, counter)) = (UCase(NewGodownNameFromMasterCalling)) Then
                    Combo2.Text = NewGodownNameFromMasterCalling
                    Combo2.SelectAll()

                    DropCombo(Combo2, 0)
                    Exit For
                End If
            Next
        Else
            Combo2.SelectAll()

            DropCombo(Combo2, 0)
        End If
        ' With no text and at least one godown, the first item is selected so the field is never
        ' left empty by default.
        If Combo2.Text = "" And Combo2.Items.Count > 0 Then Combo2.SelectedIndex = 0
        Combo2.SelectAll()
        NewGodownNameFromMasterCalling = ""
        Combo2.BackColor = System.Drawing.Color.Lime
        rsTemp = Nothing

        counter = 0
        strCount = Nothing
        tempQry = Nothing
    End Sub
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

    End Sub
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        On Error Resume Next
        ' Restores the width that Combo2_Enter saved in Tag before it widened the combo to 1200
        ' twips.
        Combo2.Width = VB6.TwipsToPixelsX(CSng(Combo2.Tag))
        Combo2.SendToBack()
        Combo2.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' A True result from GodownValidTrue is handled as an invalid name: a message is shown and
    ''' focus stays in Combo2.
    ''' </summary>
    Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next
        Dim invalidGodown As Boolean
        invalidGodown = GodownValidTrue(Combo2)
        If invalidGodown Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        invalidGodown = False
    End Sub
    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        Combo3.SelectAll()
        Combo3.DroppedDown = True
    End Sub

    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Accepts only the six rate names, compared in lower case after trimming, so "  MRP " passes.
    ''' A blank value cancels silently and keeps focus here; any other text shows "Invalid Entry"
    ''' and also cancels.
    ''' </summary>
    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error Resume Next
        Dim _InputType As String = String.Empty
        _InputType = Combo3.Text.Trim.ToLower
        If _InputType = "SaleRate".ToLower Then
        ElseIf _InputType = "TradeRate".ToLower Then
        ElseIf _InputType = "InstRate".ToLower Then
        ElseIf _InputType = "PurchaseRate".ToLower Then
        ElseIf _InputType = "NetRate".ToLower Then
        ElseIf _InputType = "MRP".ToLower Then
        ElseIf _InputType = "" Then
            eventArgs.Cancel = True
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        _InputType = Nothing
    End Sub
    ''' <summary>
    ''' Choosing another invoice runs SurplusClear(Me); leaving the combo does the same.
    ''' </summary>
    Private Sub Combo5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.SelectedIndexChanged
        On Error Resume Next
        Call SurplusClear(Me)

    End Sub
    Private Sub Combo5_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.DropDown
        On Error Resume Next
        ' Sets DrpCm so that, in Combo5_KeyPress, the first Escape after opening the list only
        ' resets the flag, and a later Escape moves focus to List1.
        DrpCm = True
    End Sub

    ''' <summary>
    ''' Reloads the invoice numbers only when pms.Mytable3103.RecordCount differs from the item
    ''' count. The "comboascdsc" parameter picks the order: True gives ascending invoice numbers,
    ''' otherwise they are descending.
    ''' </summary>
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error Resume Next
        Dim DataSetUnit As Dao.Recordset

        If pms.Mytable3103.RecordCount = Combo5.Items.Count Then
            'Do nothing
        Else
            Combo5.Items.Clear()
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                Dim querysq As String = String.Empty
                querysq = "select surplus.invno from surplus order by invno asc"
                DataSetUnit = pms.Db.OpenRecordset(querysq, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                Dim sortflag As String
                sortflag = "" = String.Empty
                sortflag = "Select surplus.invno from surplus order by invno desc"
                DataSetUnit = pms.Db.OpenRecordset(sortflag, Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            ' MoveFirst is called only when rows exist; the loop then adds each invno until EOF.
            If DataSetUnit.RecordCount > 0 Then DataSetUnit.MoveFirst()
            Do While DataSetUnit.EOF = False
                Combo5.Items.Add(DataSetUnit.Fields("invno").Value)

                DataSetUnit.MoveNext()
            Loop


        End If
        ' The list is dropped open only when DispStack is zero or less.
        If DispStack <= 0 Then DropCombo(Combo5, 0)
        Combo5.BackColor = System.Drawing.Color.Lime
        DataSetUnit = Nothing
    End Sub

    Private Sub Combo5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Leave
        On Error Resume Next
        Call SurplusClear(Me)

        Combo5.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' Non-numeric text cancels silently. Numeric text is converted with Val and sought on the
    ''' "sale1" index, which is set first because Seek searches the current index; for example,
    ''' "105" seeks 105. No match shows "Not Found !!!!!" and keeps focus here.
    ''' </summary>
    Private Sub Combo5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo5.Validating
        On Error Resume Next

        Dim StockInvno As Integer

        pms.Mytable3103.Index = "sale1"
        If Not IsNumeric(Combo5.Text) Then
            eventArgs.Cancel = True
        Else

            StockInvno = Val(Combo5.Text)
            pms.Mytable3103.Seek("=", StockInvno)
            If pms.Mytable3103.NoMatch Then
                MsgBox("Not Found !!!!!")
                eventArgs.Cancel = True

            End If
        End If
        StockInvno = Nothing
    End Sub
    ''' <summary>
    ''' KeyF runs first, then Escape is handled through the DrpCm flag set by Combo5_DropDown.
    ''' </summary>
    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            If DrpCm = True Then
                DrpCm = False
            Else
                List1.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Checks run in this order: product, quantity, batch and rate, then the godown when the
    ''' "godown" parameter is on; the first failure shows a message and focuses that box. Quantity
    ''' is the sum of Text23 and Text19, so "0" plus "2" passes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim rs As Dao.Recordset
        Dim leng, comma As Integer
        Dim tempstr As String = String.Empty


        pms.Mytable70.Index = "taxplan1"
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked

        If TextPrd.Text = "" Then
            MsgBox("Product Box CannNot be Blank")
            TextPrd.Focus()

        ElseIf Val(Text23.Text) + Val(Text19.Text) = 0 Then
            MsgBox("Quantity Box CannNot be Zero")
            Text23.Focus()

        ElseIf Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Text13.Focus()

        ElseIf Text8.Text = "" Then
            MsgBox("Rate Box CannNot be Zero")
            Text8.Focus()

        Else
            If GetParameterDataTable("godown", False, 0) = True Then
                If Combo2.Text.Trim.Length = 0 Then
                    MsgBox("Please Select The Godown")
                    Combo2.Focus()
                    Exit Sub
                End If
            End If

            Call SurplusCalTotal(Me)
            ' Text20 counts rows and Text12 keeps a running sum of Text9 with two decimals; for
            ' example, 100.5 plus 20 gives "120.50".
            Text20.Text = (Val(Text20.Text) + 1).ToString
            Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")


            ' Each row is appended to every list box in the same order, so index i means the same
            ' item in List1, List3, List5 and the rest. The product id from
            ' TextPrd.AccessibleDescription is stored as the List1 item data.
            Me.List1.Items.Add(CObj(Me.TextPrd.Text))
            VB6.SetItemData(Me.List1, Me.List1.Items.Count - 1, CInt(TextPrd.AccessibleDescription))
            Me.List3.Items.Add(CObj(Text13.Text.Trim))
            Me.List8.Items.Add(CObj(Combo2.Text))
            Me.List5.Items.Add(CObj(pms.DecimalUpto24(Text8)))
            Me.List6.Items.Add(CObj(Format(Val(Text9.Text), "########0.00")))
            Me.List7.Items.Add(CObj(Text21.Text))
            Me.List12.Items.Add(CObj(Text1.Text))
            Me.List17.Items.Add(CObj(Format(Val(Text43.Text), "########0.00")))
            Me.List21.Items.Add(CObj(Text51.Text))

            Dim counterProd As Integer
            If txtproductpos.Text = "" Then
                ' List1 already holds the new row at this point, so with three earlier rows
                ' counterProd becomes 4.
                counterProd = List1.Items.Count ' value in case when product has to be placed to bottom
            Else
                counterProd = CInt(Val(txtproductpos.Text))
            End If

            Me.lstproductPos.Items.Add(CObj(counterProd))
            ' In multi-unit mode, List4 and List2 get the quantity followed by the tab-strip text
            ' of kind "Q" and "F" for the same product, batch and position; otherwise they get the
            ' plain numbers.
            If sectorId = 5 Or useMultiUnit = 1 Then
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                objMultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitSurplus, Val(TextPrd.AccessibleDescription), Text13.Text, counterProd, lblPack.Text, "Q")
                Dim tstr As String = String.Empty
                tstr = objMultiUnit.getTabStripQtyInfo(dtMUnitSurplus, TextPrd.AccessibleDescription, Text13.Text, counterProd, "Q")
                List4.Items.Add(CObj(Val(Text23.Text) & tstr))


                tstr = objMultiUnit.getTabStripQtyInfo(dtMUnitSurplus, TextPrd.AccessibleDescription, Text13.Text, counterProd, "F")
                List2.Items.Add(CObj(Val(Text19.Text) & tstr))
            Else

                List4.Items.Add(CObj(CStr(Val(Text23.Text))))
                List2.Items.Add(CObj(CStr(Val(Text19.Text))))
            End If

            ' Clears the entry boxes for the next item and returns focus to the product box.
            Text13.Text = ""
            Text23.Text = ""
            Combo2.Text = ""
            Text8.Text = ""
            Text9.Text = ""
            Text19.Text = ""
            ' The mask is removed before Text21 is cleared and then put back: "##/##/####" when
            ' UseDateInDMY is set, otherwise "##/####".
            Text21.Mask = ""
            Text21.Text = ""
            Text21.Mask = If(UseDateInDMY = True, "##/##/####", "##/####")
            Text43.Text = ""
            Text51.Text = ""
            TextPrd.Text = ""
            txtproductpos.Text = ""
            TextPrd.Focus()
            ' When Label44 has text, the part after its last space is read as a number and used as
            ' pno1 to find a stock row with quantity above 0. For "ITEM 42", leng is 5 and comma
            ' is 42. An extra row is added with the label text, the Label46 value, the batch
            ' number and the expiry as MM/yy; its other columns are blank.
            If Label44.Text.Length > 0 Then
                tempstr = Label44.Text


                If tempstr = "" Then Exit Sub
                leng = tempstr.LastIndexOf(" ") + 1
                comma = CInt(tempstr.Substring(leng))
                Dim qStr As String = String.Empty
                qStr = "Select stock.* from stock where (pno1=" & comma.ToString.Trim & " And quantity>0)"
                rs = pms.Db.OpenRecordset(qStr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                Me.List1.Items.Add(CObj(tempstr))
                Me.List2.Items.Add(CObj(Val(Label46.Text).ToString))
                Me.List3.Items.Add(CObj(rs.Fields("batchno").Value))
                Me.List4.Items.Add(CObj(""))
                Me.List5.Items.Add(CObj(""))
                Me.List6.Items.Add(CObj(""))
                Me.List7.Items.Add(CObj(Format(CDate(rs.Fields("expdate").Value), "MM/yy")))
                Me.List12.Items.Add(CObj(""))
                Me.List17.Items.Add(CObj(""))
                Me.List21.Items.Add(CObj(""))
                Text20.Text = (Val(Text20.Text) + 1).ToString
            End If
            leng = Nothing
            comma = Nothing
            tempstr = Nothing
        End If

    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' SurplusCheck returning 2 stops the save before any prompt. The prompt drops the first
    ''' character of the button text, so "&amp;Accept" gives "    Accept !!!" followed by "Are You
    ''' Sure ?".
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next

        Dim varCalling As String = String.Empty
        Dim intAns As Integer
        Dim strMessage As String = String.Empty
        Dim strCommand As String = String.Empty
        Dim msgstyle As Object
        Dim intCheck As Integer = SurplusCheck(Me)
        If intCheck = 2 Then Exit Sub
        msgstyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        strCommand = Command2.Text.Trim
        strMessage = Space(4) & Mid(strCommand, 2, strCommand.Length) _
              & " !!! " & vbCr & _
              "Are You Sure ?"
        intAns = MsgBox(strMessage, msgstyle)

        Dim _logs As New List(Of UserLogModel)

        If intAns = MsgBoxResult.Yes Then
            ' For "&Accept", JK_AcceptAll receives the entry number, the "surplus" table name and
            ' the window handle before SurplusAdd runs.
            If Command2.Text = "&Accept" Then
                varCalling = Text5.Text
                pmsessgballSurplus.JK_AcceptAll(Text5.Text, "surplus", Me.Handle.ToInt32)
            Else
                varCalling = Text5.Text
            End If
            ' Sets the shared upstackmodify flag from the button caption before SurplusAdd is
            ' called.
            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If
            varCalling = Text5.Text
            ' The same _logs list goes to SurplusAdd and then to WriteUserlog_Thread, together
            ' with the Text12 total. The log type is Add when the caption without "&" is "Accept",
            ' otherwise Modify.
            SurplusAdd(pmsFrmOtherInfoSurplus, Me, _logs)

            PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Surplus Entry", "Stock Surplus Edit"),
                                       varCalling,
                                       "SURPLUS",
                                       Val(Text12.Text),
                                       "", "", "", "",
                                       _logs,
                                       IIf(Command2.Text.Replace("&", "") = "Accept",
                                           UserLogEntryType.Add,
                                           UserLogEntryType.Modify),
                                       MenuId.Stock_Surplus)


            ' With Menu3103 = 202, the saved number is put back into Text5 and Text5_TextChanged
            ' is raised so that entry is shown again; otherwise SurplusLoad(Me) runs.
            If Menu3103 = 202 Then
                Text5.Text = varCalling
                Text5_TextChanged(Text5, New System.EventArgs)
                Text5.Focus()
            Else
                Call SurplusLoad(Me)
            End If

            ' Exports the entry just saved, identified by the number taken from Text5 before
            ' saving.
            AutoExport.dmCreateSurplusXml(varCalling)

        Else
        End If

        ' The other-info form is closed and replaced whether the answer was Yes or No, so the next
        ' entry starts with a fresh form. An early exit on SurplusCheck returning 2 skips this
        ' step.
        pmsFrmOtherInfoSurplus.Close()
        pmsFrmOtherInfoSurplus = New JK_FrmSaleOtherInfo
        varCalling = Nothing
        intAns = Nothing
        strMessage = Nothing
        strCommand = Nothing
        msgstyle = Nothing
        intCheck = Nothing
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' Escape moves focus back to Combo5 when it is visible, otherwise to Text5.
    ''' </summary>
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            If Combo5.Visible = True Then
                Combo5.Focus()
            Else
                Text5.Focus()
            End If
        End If
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter, Command4.Enter, Command5.Enter, Command6.Enter, Command7.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1 and Command2.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave, Command4.Leave, Command5.Leave, Command6.Leave, Command7.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' On OK, AutoValidate is disabled first, so Validating handlers that cancel on blank or
    ''' invalid input cannot stop the window from closing.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim title As String = Command3.Text.Trim
        If MsgBox(Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub
End Class
