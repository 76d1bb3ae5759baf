' Handles keyboard, focus and validation events for a hold-invoice entry form: the invoice number
' (Text5), its date (Text6), the godown name (Text7), the numeric fields Text8 and Text9, and the
' product field TextPrd. F2 on Text5 lists existing HOLD rows. Validating Text5 checks the number,
' saves it, and when Check3 is ticked reloads that record. Check7 and Check8 act as one-shot
' flags, so the godown and product pickers open only on the first entry until they are reset.
' Several handlers read the parameter table for sort order and product settings. Most handlers use
' On Error Resume Next, so a failing call is skipped and the next statement runs.
Imports ADODB

#Region " Imports Directives "

Imports PmsRmAppNet4V2
Imports pmsCommonNet4v2.pms
Imports pmsCommonNet4v2.Sm_Modules
Imports pmsCommonNet4v2.Sk_ModSelection
Imports pmsCommonNet4v2.pmsEssGbNetAll
Imports pmsCommonNet4v2.PmsUtl
Imports pmsCommonNet4v2.Sk_Mod_Req_Globalfunction

Imports DateFormatDll.Module1
Imports PmsPartyModificationNet4v2.Module1
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region

Partial Friend Class Form3107
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F2 shows the HOLD pick list and then re-checks the number. Every key, including F2, is then
    ''' passed to SK_PrevMultiStrSnoDAOAll. Insert resets the date to today and calls JK_AcceptAll
    ''' when the number is blank.
    ''' </summary>
    Private Sub Text5_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp

        On Error Resume Next
        ' Text6 must hold a valid date before it is passed to SK_PrevMultiStrSnoDAOAll below, so a
        ' blank or bad entry is replaced with today's date in dd/MM/yyyy form.
        If IsDate(Text6.Text) = False Then Text6.Text = Format(Today, "dd/MM/yyyy")
        Dim sSql As String = String.Empty
        Dim RsCompany As New ADODB.Recordset

        If RsCompany.State = 1 Then RsCompany.Close()
        sSql = "Select * from parameter"
        ' The fields are read from the current row of a static cursor over the parameter table,
        ' which is the first row right after Open.
        RsCompany.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim ss As String = String.Empty
        Dim m_Array As String = String.Empty
        m_Array = My.Computer.Name.ToString

        Dim strQuery As String = String.Empty
        Dim m_Width As String = String.Empty
        Dim Acceptable As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The heading, width and Acceptable lists each hold five comma-separated entries, one
            ' for each selected column, so keep all three in step with the SELECT column list.
            ss = "INVNO,DATE ,GROSS AMT.,NO. OF ITEMS,CALCULATION ON"
            m_Width = "1000,1200,1300,1400,2500"
            Acceptable = "7,1,7,7,1"
            ' If comboascdsc is True, rows are sorted by invoice number ascending; otherwise by
            ' invoice number descending. In both cases invdate is the ascending second key.
            If RsCompany.Fields("comboascdsc").Value = True Then
                strQuery = "SELECT HOLD.INVNO, format(HOLD.INVDATE,""dd/MM/yy""), format(HOLD.gross,'#########0.00'), HOLD.noitem, HOLD.calculationon FROM HOLD Order By invno,invdate"
            Else
                strQuery = "SELECT HOLD.INVNO, format(HOLD.INVDATE,""dd/MM/yy""), format(HOLD.gross,'#########0.00'), HOLD.noitem, HOLD.calculationon FROM HOLD Order By invno desc,invdate"
            End If
            Sk_MultiColSelectionWindow(Text5, strQuery, G_Con, Text6, ss, m_Width, Acceptable, 0, 0, Nothing, "HOLD EXISTING RECORDS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' Runs after the pick list closes. A False result shows the reservation message with
            ' m_Array in it and puts focus back on Text5.
            If Sk_MultiIntNoCreatable(Text5, "invno", "", "hold", G_Con, m_Array, "", Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & m_Array & " ???", MsgBoxStyle.Information) : Text5.Focus()
            End If
        End If
        ' This call is outside the F2 block, so it sees every key released in Text5, along with
        ' the hold table and its Invno and invdate fields, the current date text, Text78 and the
        ' window handle.
        pmsessgballHold.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "hold", Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            ' The mask is removed so the field can be emptied, then the ##/##/#### mask is
            ' restored before today's date is written in the matching dd/MM/yyyy shape.
            Text6.Mask = ""
            Text6.Text = ""
            Text6.Mask = "##/##/####"
            Text6.Text = Format(Today, "dd/MM/yyyy")
            If Text5.Text.Trim.Length = 0 Then
                pmsessgballHold.JK_AcceptAll(Text5.Text, "hold", Me.Handle.ToInt32)
            End If
        End If
        ss = Nothing
        m_Array = Nothing
        m_Width = Nothing
        Acceptable = Nothing
        strQuery = Nothing
        sSql = Nothing
        RsCompany = Nothing
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' A blank number passes without any checks. Otherwise the reservation check and then
    ''' SK_SavemultiIntSno must both succeed, or Cancel keeps focus in Text5. After a successful
    ''' save, a ticked Check3 clears the form, loads the record through HoldEditRead and unticks
    ''' Check3, so the reload happens once each time it is armed.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next

        Dim m_Array As String = String.Empty
        m_Array = My.Computer.Name.ToString
        Dim m_MNou As String = String.Empty
        If Trim(Text5.Text) = "" Then
        Else
            If Sk_MultiIntNoCreatable(Text5, "invno", "", "hold", G_Con, m_Array, "", Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & m_Array & " ???", MsgBoxStyle.Information)
                eventArgs.Cancel = True
            Else
                If SK_SavemultiIntSno(Text5, "invno", "hold", G_Con, "") = False Then
                    eventArgs.Cancel = True
                ElseIf Check3.Checked = True Then
                    HoldClear(Me)
                    HoldEditRead(Text5.Text, pmsFrmOtherInfohold, Me)
                    Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If

            ' The numeric test runs after the save and reload calls above. A value such as 12A is
            ' still refused here, but only after those calls have already run.
            If Not IsNumeric(Text5.Text) Then
                eventArgs.Cancel = True
            Else
            End If

            eventArgs.Cancel = eventArgs.Cancel
        End If

        m_Array = Nothing
    End Sub
    ''' <summary>
    ''' Enter selects the text and paints the field lime; Leave paints it white again. Most fields
    ''' on the form follow this colour pattern.
    ''' </summary>
    Private Sub Text51_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.SelectAll()
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text51_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next

        Text51.SelectAll()
        ' Keyb receives every KeyDown, and KeyF below receives every KeyPress. These two shared
        ' helpers do the common key handling for each field.
        Keyb(eventArgs)


    End Sub

    Private Sub Text51_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text51_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
        Text51.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next

        ' The tooltip is refreshed on every edit with the long-date form of the current text.
        ToolTip1.SetToolTip(Text6, Format(Text6.Text, "long date"))
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next


        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next


        Keyb(eventArgs)

    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

    End Sub

    Private Sub Text6_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' The masked text is converted first. An invalid date is accepted only if the mask is blank;
    ''' otherwise Cancel is set and focus returns. A valid date is checked by DateCheck, where a
    ''' result of 1 cancels, and is then rewritten through DateFormat.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim i_DateChk As Integer
        Dim b_Blank As Boolean
        Dim m_FYDate As String = String.Empty
        Text6.Text = Sk_MaskDateConversion(Text6.Text)
        ' Format with no format string just returns the converted text as a string, and that
        ' string is what SK_DateHolidayType receives.
        m_FYDate = Format(Text6.Text)

        SK_DateHolidayType(m_FYDate)
        If Not IsDate(Text6.Text) Then
            b_Blank = IsMaskDateBlank(Text6)
            If b_Blank = True Then
            Else
                eventArgs.Cancel = True
                Text6.Focus()
            End If
        Else
            i_DateChk = DateCheck(Text6)
            If i_DateChk = 1 Then
                eventArgs.Cancel = True
            End If
            ' The text is reformatted even when DateCheck returned 1, so the field shows the
            ' formatted value while focus is held.
            Text6.Text = DateFormat(Text6)
        End If
        i_DateChk = Nothing
        b_Blank = False
        m_FYDate = Nothing
    End Sub
    Private Sub Text7_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text7.TextChanged
        On Error Resume Next

        ' Any edit to the godown text unticks Check9, which TextPrd_Enter tests and then sets
        ' after it adds a grid row.
        Check9.Checked = False
    End Sub
    ''' <summary>
    ''' The field is widened while it has focus and restored on Leave. The first entry while Check7
    ''' is unticked sets Check7; if the field is empty it then opens the godown list and validates
    ''' the chosen name. Either way, focus moves to Command1. Later entries only widen and highlight
    ''' the field.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Dim sqlstring As String = String.Empty

        ' The width is saved in twips before it changes, because Leave restores the width from
        ' Tag. At 96 DPI a 100-pixel field is stored as 1500 twips, and 1200 twips widens it to 80
        ' pixels.
        Text7.Tag = VB6.PixelsToTwipsX(Text7.Width)
        Text7.Width = VB6.TwipsToPixelsX(1200)
        Text7.BringToFront()
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
        If Check7.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check7.CheckState = System.Windows.Forms.CheckState.Checked
            If Text7.Text.Length = 0 Then
                sqlstring = "Select GodownName From Godown Order By Godownname"

                Sk_Selectionwindow(Text7, sqlstring, "GODOWN LIST", G_Con, Text10, 0)
                SK_SNamevalidate(Text7, "Godownname", "Godown", G_Con)

                Command1.Focus()
            Else
                Command1.Focus()
            End If
        End If
        sqlstring = Nothing
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        ' Return sends focus to Command1 whether or not a name was typed. PageDown (Keys.Next)
        ' runs Command1_Click directly.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            If Len(Text7.Text) > 0 Then
                Command1.Focus()
            Else
                Command1.Focus()
            End If

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(Command1, New System.EventArgs())
        End If

        Keyb(eventArgs)

    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        Dim sSql As String = String.Empty
        Dim sSql1 As String = String.Empty

        eventArgs.KeyChar = eventSender(Asc(eventArgs.KeyChar))
        KeyF(eventArgs)
        ' This branch runs only when Check7 was unticked again after Text7_Enter set it. Only
        ' Enter opens the godown list; any other first key sets Check7 and keeps focus in Text7.
        If Check7.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check7.CheckState = System.Windows.Forms.CheckState.Checked
            If Asc(eventArgs.KeyChar) = 13 Then
                If Text7.Text.Length = 0 Then
                    sSql1 = "Select GodownName From Godown Order By Godownname"
                    Sk_Selectionwindow(Text7, sSql1, "GODOWN LIST", G_Con, Text10, 0)

                    SK_SNamevalidate(Text7, "Godownname", "Godown", G_Con)
                    Command1.Focus()
                Else
                    Command1.Focus()
                End If

            Else
                Text7.Focus()
            End If
        Else
        End If
        sSql1 = Nothing
    End Sub
    ''' <summary>
    ''' The width saved in twips in Tag on Enter is converted back to pixels, and the field takes a
    ''' fixed OLE colour instead of white. A name that Sk_Strvalidate refuses clears both Text7 and
    ''' Text10.
    ''' </summary>
    Private Sub Text7_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave

        On Error Resume Next
        Text7.Width = VB6.TwipsToPixelsX(CSng(Text7.Tag))

        Text7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Text7.SendToBack()
        If Sk_Strvalidate(Text7, Text10, "godownno", "godownname", "godown", G_Con, "") = False Then
            eventSender.Cancel = True
            Text7.Text = ""
            Text10.Text = ""
            Text7.Focus()
            If Text7.Visible = True Then
                If Text7.Text.Length = 0 Then
                    Text7.Focus()
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Both checks always run. Cancel is set if GodownValidTrue returns True or if Sk_Strvalidate
    ''' returns False.
    ''' </summary>
    Private Sub Text7_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating

        On Error Resume Next
        Dim b_Godown As Boolean

        b_Godown = GodownValidTrue(Text7)
        If b_Godown = True Then
            eventArgs.Cancel = True
        End If
        If Sk_Strvalidate(Text7, Text10, "godownno", "godownname", "godown", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If


        eventArgs.Cancel = eventArgs.Cancel
        b_Godown = False

    End Sub
    Private Sub Text70_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
        On Error Resume Next
        ' Keeps TextPrd.AccessibleDescription equal to Text70's text after each change.
        TextPrd.AccessibleDescription = Text70.Text

    End Sub
    Private Sub Text8_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next

        Keyb(eventArgs)


        ' PageDown reaches Command1_Click only after Keyb has already handled the same key.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' The character code is mapped through KeyValidate, and the returned code replaces the
        ' typed character.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        ' In WinForms, Leave fires before Validating, so HoldCalTotal runs on Text8's raw text
        ' before Validating checks it or DecimalUpto24 reformats it.
        HoldCalTotal(Me)
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blank text passes. Non-numeric text or a negative number cancels. Any other number is
    ''' rewritten by DecimalUpto24, for example 5 becomes whatever that routine returns for 5.
    ''' </summary>
    Private Sub Text8_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next


        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text8.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text8.Text = DecimalUpto24(Text8)
            End If
        End If


    End Sub
    Private Sub Text9_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next

        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
    Private Sub Text9_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next


        Text9.BackColor = System.Drawing.Color.White


    End Sub
    Private Sub Text9_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next

        ' Unlike Text8, a negative number passes here. Only non-blank, non-numeric text cancels.
        If Not IsNumeric(Text9.Text) Then
            If Text9.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    ''' <summary>
    ''' Clears TextPrd and opens the product browser for HOLD. It then runs
    ''' ProductShowPno1PNameFindTxt and HoldGridAdd, and sets Check8 so the next TextPrd_Enter does
    ''' not open the browser again.
    ''' </summary>
    Private Sub TextPrd_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim sqlstring As String = String.Empty
        Dim sqlString1 As String = String.Empty

        Dim RsCompany As New ADODB.Recordset
        If RsCompany.State = 1 Then RsCompany.Close()

        sqlstring = "Select * from Parameter"
        RsCompany.Open(sqlstring, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        TextPrd.Text = ""
        Dim i_Prdril As Integer = 1

        i_Prdril = RsCompany.Fields("prodselection").Value
        Dim i_BrowseResult As Integer
        i_BrowseResult = Sk_ModSelection.asBrowsProduct("HOLD", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, True, "", "HOLD", "", 0, JK_ProdForm, "")
        sqlString1 = ProductShowPno1PNameFindTxt(TextPrd, False)

        HoldGridAdd(Me)
        Check8.CheckState = System.Windows.Forms.CheckState.Checked
        i_Prdril = Nothing
        sqlstring = Nothing
        sqlString1 = Nothing
        RsCompany = Nothing
    End Sub
    Private Sub TextPrd_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error Resume Next
        Dim sSql As String = String.Empty
        Dim Modify As Integer
        Dim M_whereClause As String = String.Empty
        ' A product cannot be entered until Text3 has text; until then, focus is sent back to
        ' Text3.
        If Text3.Text.Trim.Length = 0 Then
            Text3.Focus()
            Exit Sub
        End If

        If Modify = 0 Then
            If M_whereClause <> "" Then
                TextPrd.Text = M_whereClause
            End If
            M_whereClause = ""
        End If

        Dim i_Prd_pno As Integer

        Dim RsCompany As New ADODB.Recordset
        If RsCompany.State = 1 Then RsCompany.Close()
        sSql = "Select * from Parameter"
        RsCompany.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        TextPrd.SelectAll()
        TextPrd.BackColor = System.Drawing.Color.Lime

        Dim i As Integer
        Dim j As Integer
        Dim i_Row As Integer = 0
        Dim i_Col As Integer = 0
        ' These six fields are cleared on every entry to TextPrd, whether or not the browser
        ' opens.
        Text13.Text = ""
        Text21.Text = ""
        Text43.Text = ""
        Text23.Text = ""
        Text8.Text = ""
        Text51.Text = ""
        ' Check8 is the one-shot flag: the browser opens only on the first entry while it is
        ' unticked, and only when TextPrd reads as zero, for example 0 or 0.00.
        If Check8.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check8.CheckState = System.Windows.Forms.CheckState.Checked
            If CDbl(TextPrd.Text.Trim) = 0 Then
                i_Prd_pno = 1
                i_Prd_pno = RsCompany.Fields("prodselection").Value
                Dim i_BrowseResult As Integer
                i_BrowseResult = Sk_ModSelection.asBrowsProduct("HOLD", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, True, "", "HOLD", "", 0, JK_ProdForm, "")
                ' HoldGridAdd runs whichever way Check9 is set, and Check9 is then set so the next
                ' godown edit is needed to clear it.
                If Check9.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    HoldGridAdd(Me)
                    If Command2.Text = "&Modify" Then
                        j = MSHFlexGrid2.Rows
                        i = 0
                        For j = 1 To MSHFlexGrid2.Rows - 1
                            If MSHFlexGrid2.get_TextMatrix(j, 0).Length > 0 Then i = i + 1
                        Next
                        If Val(i) > 0 Then
                        End If
                    End If
                Else
                    HoldGridAdd(Me)
                End If
                Check9.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
        ' The Command2 caption serves as the mode flag. In modify mode an empty product field
        ' hides MSHFlexGrid2 and shows ListGrid.
        If Command2.Text = "&Modify" And TextPrd.Text.Length = 0 Then
            MSHFlexGrid2.Visible = False
            ListGrid.Visible = True
        End If
        i = Nothing
        j = Nothing
        i_Prd_pno = Nothing
        sSql = Nothing
        Modify = Nothing
        i_Row = Nothing
        i_Col = Nothing
    End Sub

    Private Sub TextPrd_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next

        Dim i_Prd_pno As Integer
        Dim sSql As String = String.Empty
        Dim sSql1 As String = String.Empty

        Keyb(eventArgs)
        ' And binds tighter than Or, so the second test reads (Ctrl And A) Or (F9 And Not Shift).
        ' Ctrl+A or a plain F9 highlights the first ListGrid cell and moves focus there, while
        ' Ctrl+G does nothing.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.G Then

        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift Then
            ListGrid.Row = 1
            ListGrid.Col = 0
            ListGrid.CellBackColor = System.Drawing.Color.Lime
            ListGrid.Focus()
            ListGrid.BringToFront()

        End If
        Dim RsCompany As New ADODB.Recordset
        If RsCompany.State = 1 Then RsCompany.Close()
        sSql = "Select * from Parameter"
        RsCompany.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' The Down arrow follows the same path as a double-click: it clears the field, browses,
        ' looks up the product, adds the grid row and sets Check8.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            TextPrd.Text = ""
            i_Prd_pno = 1
            i_Prd_pno = RsCompany.Fields("prodselection").Value
            Dim i_BrowseResult As Integer
            i_BrowseResult = Sk_ModSelection.asBrowsProduct("HOLD", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, True, "", "HOLD", "", 0, JK_ProdForm, "")
            sSql1 = ProductShowPno1PNameFindTxt(TextPrd, False)
            HoldGridAdd(Me)
            Check8.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Escape moves to Command2 when MSHFlexGrid1 has any rows, and to Command3 otherwise.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 0 Then
                Command2.Focus()
            Else

                Command3.Focus()
            End If
        End If

        i_Prd_pno = Nothing
        sSql = Nothing
        sSql1 = Nothing
        RsCompany = Nothing

    End Sub
End Class
