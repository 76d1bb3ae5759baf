' Event handlers for a breakage entry form: an invoice number box (Text5), a date box (Text6),
' numeric and pack boxes (Text8, Text9, Text51) and a product box (TextPrd) whose product number
' sits in Text70. Changing or committing the invoice number checks and saves the number through
' Sk_Mod_Req_Globalfunction, then clears and reloads the form through Module3101. Product
' selection fills Text70, which is mirrored into TextPrd.AccessibleDescription; TextPrd_Leave
' later reads that to seek pack sizes. Every handler starts with On Error Resume Next, so a
' failing step is skipped and the rest of the handler still runs.
Imports ADODB
Partial Public Class Form3101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' When checked, committing Text5 by Escape or validation clears and reloads the record, then
    ''' unchecks this box. It is also passed to SK_SerialNoValidate on each key press in Text5.
    ''' </summary>
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Holds the selected product number. Its TextChanged handler copies the value into
    ''' TextPrd.AccessibleDescription, and TextPrd_TextChanged queries the product table by it.
    ''' </summary>
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
#End Region
#Region "form Events"
    Dim L As Integer
    ''' <summary>
    ''' P_ProdForm and JK_ProdForm are passed to every asBrowsProduct call below, so all three
    ''' browse paths share these two form fields.
    ''' </summary>
    Dim P_ProdForm As ELDETRO.SK_FrmProdSelectionUnv
    Dim JK_ProdForm As KbFrmCommonDataGrid

    ''' <summary>
    ''' Runs on every change of the invoice number. When Text2 holds text, JK_RejectAll is called
    ''' first with it, the table name and this window's handle as a string. The check and save calls
    ''' follow, then the form is cleared and reloaded for the new number.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Text2.Text.Trim.Length > 0 Then
            Module3101.pmsessgballBreakage.JK_RejectAll(Text2.Text, "[breakage]", Me.Handle.ToInt32.ToString, 1, Text5)
        End If
        Sk_Mod_Req_Globalfunction.SK_CheckMultiIntSno(Text5, Text2, "invno", "", "[breakage]", pms.G_Con, Me.Handle.ToInt32.ToString)
        Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "invno", "[breakage]", pms.G_Con, Me.Handle.ToInt32.ToString)

        Module3101.BreakageClear(Me)
        Module3101.BreakageEditRead(Text5.Text, pmsFrmOtherInfoBreakage, Me)
        ' Multi-unit text is added only when sectorId is 5 or useMultiUnit is 1. Each grid row
        ' passes columns 11, 2 and 12 to getTabStripQtyInfo, once with "Q" and once with "F". The
        ' results are appended to columns 5 and 6, not written over them, so this depends on the
        ' grid having just been refilled above. Running it again without a reload would append the
        ' text a second time.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim pmsPrdMultiUnitGrid As pmsClsMultiUnit_UC
            pmsPrdMultiUnitGrid = New pmsClsMultiUnit_UC
            pmsPrdMultiUnitGrid.dmReadMultiUnit(dtMUnitBreakage, Text5.Text, 3801, 1, False)
            Dim JVCount As Integer
            For JVCount = 0 To grdItemList.Rows.Count - 1
                Dim strText As String = String.Empty
                strText = pmsPrdMultiUnitGrid.getTabStripQtyInfo(dtMUnitBreakage, grdItemList.Item(11, JVCount).Value, grdItemList.Item(2, JVCount).Value, grdItemList.Item(12, JVCount).Value, "Q")
                grdItemList.Item(5, JVCount).Value = grdItemList.Item(5, JVCount).Value & strText
                strText = pmsPrdMultiUnitGrid.getTabStripQtyInfo(dtMUnitBreakage, grdItemList.Item(11, JVCount).Value, grdItemList.Item(2, JVCount).Value, grdItemList.Item(12, JVCount).Value, "F")
                grdItemList.Item(6, JVCount).Value = grdItemList.Item(6, JVCount).Value & strText
            Next
        End If
        ' Called after each reload with zero, False, DateTime.MinValue and empty strings as its
        ' arguments.
        Call Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, DateTime.MinValue, "", "", False)
    End Sub


    ''' <summary>
    ''' On entry, the text is selected and the box is highlighted. SK_PrevMultiStrSnoDAOAll is then
    ''' called with key code 0, Text6 as the date and Text2 as the extra value. KeyUp uses the same
    ''' argument list with the real key code.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime

        Module3101.pmsessgballBreakage.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, "", "Invno", "", "[breakage]", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text2.Text, 0, "", Me.Handle.ToInt32, False)
    End Sub

    ''' <summary>
    ''' Escape acts as a commit. A number that is not creatable shows P_Cl in the message and stops
    ''' there, and a failed save also stops. Otherwise the record is reloaded if Check1 is set.
    ''' Focus then moves to the first grid cell, or to TextPrd when the grid has no rows.
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Not Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "invno", "", "[breakage]", pms.G_Con, P_Cl, "", Me.Handle.ToInt32.ToString) Then
                MsgBox("Please Try Other No !!!" + Chr(13) + "No Reserved By " + P_Cl + " ???", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Not Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "invno", "[breakage]", pms.G_Con, Me.Handle.ToInt32.ToString) Then Exit Sub

            If Me.Check1.CheckState = CheckState.Checked Then
                Module3101.BreakageClear(Me)
                Module3101.BreakageEditRead(Text5.Text, pmsFrmOtherInfoBreakage, Me)
                Me.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If grdItemList.Rows.Count > 0 Then
                grdItemList.Focus()
                grdItemList.Rows(0).Cells(0).Selected = True
            Else
                TextPrd.Focus()
            End If

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Every typed character passes through three filters in turn: KeyF, KeyValidate, and
    ''' SK_SerialNoValidate with Check1.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        Call Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar))
        Call Sk_Mod_Req_Globalfunction.SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check1)
    End Sub

    ''' <summary>
    ''' On F2, SK_PrevMultiStrSnoDAOAll runs before the selection window. After the window closes it
    ''' runs again at the end, and that final call happens for every key released.
    ''' </summary>
    Private Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
        On Error Resume Next
        Dim MyStr As String = String.Empty
        Dim TxtHead, TxtBreadth, JV_TxtAlignment As String
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Module3101.pmsessgballBreakage.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "[breakage]", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text2.Text, 0, "", Me.Handle.ToInt32, False)
        End If
        TxtHead = String.Empty
        TxtBreadth = String.Empty
        JV_TxtAlignment = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The headers, widths and alignments are comma lists of five entries each, one per
            ' column selected in the query below.
            TxtHead = "INVNO,DATE ,GROSS,NO. OF ITEMS,CALCULATION ON"
            TxtBreadth = "2000,2000,2000,2000,2000"
            JV_TxtAlignment = "1,1,7,7,1"
            ' When the comboascdsc parameter is True, existing records are listed by invno
            ' ascending. Otherwise they are listed by invno descending, so the highest numbers
            ' come first.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                MyStr = "SELECT BREAKAGE.INVNO, Format(BREAKAGE.INVDATE,'dd/MM/yyyy') as INVDATE, format(BREAKAGE.gross,'#########0.00'), BREAKAGE.noitem, BREAKAGE.calculationon FROM breakage Order By invno,invdate"
            Else
                MyStr = "SELECT BREAKAGE.INVNO, format(BREAKAGE.INVDATE,'dd/MM/yyyy') As INVDATE, format(BREAKAGE.gross,'#########0.00'), BREAKAGE.noitem, BREAKAGE.calculationon FROM breakage Order By invno DESC,invdate"
            End If
            ' Text5 and Text6 are passed as the target boxes of the selection window that lists
            ' existing breakage records.
            Call Sk_ModSelection.Sk_MultiColSelectionWindow(Text5, MyStr, pms.G_Con, Text6, TxtHead, TxtBreadth, JV_TxtAlignment, 0, 0, Nothing, "BREAKAGE EXISTING RECORDS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' The picked number is checked again. On failure, focus goes back to Text5, but
            ' nothing is cancelled.
            If Not Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "invno", "", "[breakage]", pms.G_Con, P_Cl, "", Me.Handle.ToInt32.ToString) Then
                MsgBox("Please Try Other No !!!" + Chr(13) + "No Reserved By " + P_Cl + " ???", MsgBoxStyle.Information)
                Text5.Focus()
            End If
        End If
        Module3101.pmsessgballBreakage.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "[breakage]", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text2.Text, 0, "", Me.Handle.ToInt32, False)
        TxtHead = Nothing
        TxtBreadth = Nothing
        JV_TxtAlignment = Nothing
        MyStr = Nothing
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave

        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Unlike the Escape path, an uncreatable number sets Cancel, so focus cannot leave Text5. A
    ''' failed save sets Cancel to False, so focus still leaves, just without the reload below.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating

        On Error Resume Next

        If Not Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "invno", "", "[breakage]", pms.G_Con, P_Cl, "", Me.Handle.ToInt32.ToString) Then
            MsgBox("Please Try Other No !!!" + Chr(13) + "No Reserved By " + P_Cl + " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            Exit Sub
        End If
        If Not Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "invno", "[breakage]", pms.G_Con, Me.Handle.ToInt32.ToString) Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        If Me.Check1.CheckState = CheckState.Checked Then
            Module3101.BreakageClear(Me)
            Module3101.BreakageEditRead(Text5.Text, pmsFrmOtherInfoBreakage, Me)
            Me.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

    End Sub


    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.SelectAll()
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab so focus moves to the next control. Text9 does the same.
    ''' </summary>
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

    End Sub

    Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave

        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The tooltip shows the typed text passed through Format with the "long date" style.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(Text6, Format(Text6.Text, "long date"))
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
        ' On entry, SK_PrevMultiIntSnoDAO receives the event, Text5, the invno and INVDATE column
        ' names, and the current date text.
        Sk_ModGlobalForDAO.SK_PrevMultiIntSnoDAO(eventArgs, Text5, "invno", "", "[breakage]", pms.Db, Text6.Text, "INVDATE", 0)
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The masked text is converted first, and P_Date is derived from it for SK_DateHolidayType. If
    ''' the text is not a date, leaving is allowed only when IsMaskDateBlank reports the mask as
    ''' blank. If it is a date, DateCheck returning True cancels the move, and the text is
    ''' reformatted by DateFormat either way.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Text6.Text = Sk_MaskDateConversion(Text6.Text)
        Dim P_Date As Date
        Dim iResult As Boolean
        Dim iResult1 As Boolean
        P_Date = Format(Text6.Text, "")
        Call pms.SK_DateHolidayType(P_Date)
        If Not IsDate(Text6.Text) Then
            iResult1 = DateFormatDll.Module1.IsMaskDateBlank(Text6)
            If Not iResult1 Then
                eventArgs.Cancel = True
                Text6.Focus()

            End If
        Else
            iResult = pms.DateCheck(Text6)
            If iResult = True Then
                eventArgs.Cancel = True
            End If
            Text6.Text = pms.DateFormat(Text6)
        End If

    End Sub

    ''' <summary>
    ''' Keeps TextPrd.AccessibleDescription equal to the product number, which TextPrd_Leave reads
    ''' later.
    ''' </summary>
    Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
        On Error Resume Next
        TextPrd.AccessibleDescription = Text70.Text
    End Sub

    ''' <summary>
    ''' Totals are recalculated on every change to Text8 and again when the box is left.
    ''' </summary>
    Private Sub Text8_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.TextChanged
        On Error Resume Next
        Module3101.BreakageCalTotal(Me)
    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave

        On Error Resume Next
        Module3101.BreakageCalTotal(Me)
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' An empty box passes. Non-numeric text cancels, and so does a negative value. Anything else
    ''' is normalised by DecimalUpto24. For example, "" leaves, "abc" and "-1" stay, and "5" is
    ''' rewritten.
    ''' </summary>
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text8.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text8.Text = pms.DecimalUpto24(Text8)
            End If
        End If

        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter

        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress

        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave

        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' Only non-numeric, non-empty text is rejected here. Negative values pass, and the text is not
    ''' reformatted.
    ''' </summary>
    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        If Not IsNumeric(Text9.Text) Then
            If Text9.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        End If

        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    ''' <summary>
    ''' Each change opens a new OleDb connection and closes it at the end. An empty TextPrd forces
    ''' Text70 to "0" before the query runs. Val keeps the SQL numeric: for example, "12abc" becomes
    ''' pno1=12.
    ''' </summary>
    Private Sub TextPrd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next
        Dim dtData As DataTable
        Dim dtAdapt As OleDb.OleDbDataAdapter
        Dim myConn As OleDb.OleDbConnection
        Dim strQuery As String = String.Empty
        Dim iTotalRecord As Integer = 0

        If TextPrd.Text = "" Then Text70.Text = "0"

        myConn = New OleDb.OleDbConnection(pms.ADOStrcnn)
        myConn.Open()
        dtData = New DataTable
        dtAdapt = New OleDb.OleDbDataAdapter
        strQuery = "select * from product where pno1=" & Val(Text70.Text)
        dtAdapt.SelectCommand = New OleDb.OleDbCommand(strQuery, myConn)
        dtAdapt.Fill(dtData)
        iTotalRecord = dtData.Rows.Count
        ' With a match, the unit label is filled and the pack label is built as "pack1 X pack2".
        ' For example, 12 and 6 give "12 X 6", and LTrim removes the leading space that Str adds
        ' to positive numbers. With no match, only the unit label is reset to "0"; the pack label
        ' keeps its old text.
        If iTotalRecord > 0 Then
            lblUnitNo.Text = dtData.Rows(0).Item("unit")
            lblbreakage.Text = LTrim(RTrim(Str(dtData.Rows(0).Item("pack1").ToString))) + " X " + LTrim(RTrim(Str(dtData.Rows(0).Item("pack2").ToString)))
        Else
            lblUnitNo.Text = "0"
        End If
        dtAdapt.Dispose()
        myConn.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking opens the product browse with the same arguments used on Enter and KeyPress.
    ''' </summary>
    Private Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim retval As Integer
        retval = Sk_ModSelection.asBrowsProduct("BREAKAGE", P_ProdForm, TextPrd, _
            Text70, Text13, Nothing, P_PrdCount, 1, True, "", "BREAKAGE", _
            "", 0, JK_ProdForm, "")
    End Sub

    ''' <summary>
    ''' Each entry clears Text13, Text43, Text8, Text21 and Text51. Check4 works as a one-time flag:
    ''' the first entry while it is unchecked sets it, opens the product browse and adds a grid row.
    ''' Later entries only clear the boxes.
    ''' </summary>
    Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error Resume Next
        Dim V1 As String
        V1 = ""
        TextPrd.SelectAll()
        TextPrd.BackColor = System.Drawing.Color.Lime
        Text13.Text = ""
        Text43.Text = ""
        Text8.Text = ""
        Text21.Text = ""
        Text51.Text = ""

        If Me.Check4.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Me.Check4.CheckState = System.Windows.Forms.CheckState.Checked
            If V1 <> "" Then
                TextPrd.Text = V1
            End If
            V1 = ""

            Call Sk_ModSelection.asBrowsProduct("BREAKAGE", P_ProdForm, TextPrd, _
                            Text70, Text13, Nothing, P_PrdCount, 1, True, "", "BREAKAGE", _
                            "", 0, JK_ProdForm, "")
            Call Module3101.BreakageGridAdd(Me)
        End If
        V1 = Nothing
    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the condition reads as Ctrl+A, or F9 without Shift. Either one
    ''' sends focus to the grid and selects its first cell when there are rows.
    ''' </summary>
    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        Dim tFound As Boolean
        Dim Shift As Object = ((eventArgs.Shift And 2) > 0)


        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            grdItemList.Focus()
            If grdItemList.Rows.Count > 0 Then
                grdItemList.Focus()
                grdItemList.Rows(0).Cells(0).Selected = True
            End If
        End If
        ' Escape moves to Command2 when the product box is empty or SK_StrvalidateProd accepts its
        ' text. Otherwise focus stays put.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            tFound = TextPrd.Text.Trim = ""
            If tFound Or Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(TextPrd, Text70, "Pno1", "pname", "Product", pms.G_Con, "PNo") Then Command2.Focus()
        End If

        Call DateFormatDll.Module1.Keyb(eventArgs)
        Shift = Nothing
    End Sub

    ''' <summary>
    ''' Lowercase letters a to z (codes 97 to 122) are uppercased as they are typed.
    ''' </summary>
    Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next
        Dim V1 As Object
        Dim tFound As Boolean

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        ' On Enter, an empty or unvalidated product first opens the browse window. Both branches
        ' then run ProductShowPno1PNameFindTxt and BreakageGridAdd, so every Enter tries to add a
        ' grid row.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            tFound = TextPrd.Text.Trim = ""
            If tFound Or Not Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(TextPrd, Text70, "Pno1", "pname", "Product", pms.G_Con, "PNo") Then
                Call asBrowsProduct("BREAKAGE", P_ProdForm, TextPrd, _
                            Text70, Text13, Nothing, P_PrdCount, 1, True, "", "BREAKAGE", _
                            "", 0, JK_ProdForm, "")
                V1 = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                Call Module3101.BreakageGridAdd(Me)
            Else
                V1 = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                Call Module3101.BreakageGridAdd(Me)
            End If
        End If
        ' Escape goes to Command2 when the grid has rows, and to Command3 when it has none.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            If grdItemList.Rows.Count > 0 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        V1 = Nothing
    End Sub

    ''' <summary>
    ''' The product box and Label14 take their resting colours, and the name lookup runs before the
    ''' empty check. An empty TextPrd stops here.
    ''' </summary>
    Private Sub TextPrd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave
        On Error Resume Next
        Dim ChNo As String = String.Empty
        Dim ChLoc As String = String.Empty
        Dim PValue As Double
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        ChLoc = pms.ProductShowPno1PNameFindTxt(TextPrd, False)

        ChNo = TextPrd.Text
        If ChNo = "" Then Exit Sub
        ' The seek key is the product number mirrored from Text70, not the visible text. It is
        ' sought on the product1 index of Mytable8. On a match, Text51 gets "pack1 X pack2", and
        ' on no match Text51 keeps whatever it held before.
        ChNo = TextPrd.AccessibleDescription
        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", Val(ChNo))
        If pms.Mytable8.NoMatch = False Then
            Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim + " X " + pms.Mytable8.Fields("pack2").Value.ToString.Trim
        End If

        ChNo = Nothing
        ChLoc = Nothing
        PValue = Nothing
    End Sub

#End Region
End Class
