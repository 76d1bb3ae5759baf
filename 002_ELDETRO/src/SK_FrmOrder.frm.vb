' Event handlers for the order form's masked date boxes, its main order grid MSHFlexGrid1, a
' search grid MSHFlexGrid3 and Option4. Date boxes are normalised, checked and re-formatted on
' Validating, and a failed check cancels the move so focus stays in the box. The main grid
' highlights the current cell and moves the cursor off columns 7, 9, 11 and 13. Clicks and
' keystrokes in the grid are passed to Sk_ModOrder.SK_OrderSplSel. The grid's KeyDown handler
' opens other features: delete or insert a row, previous-order history, and a previous-order frame
' filled through MaskEdBox5 and MaskEdBox6. Every handler starts with On Error Resume Next, so a
' failing statement is skipped and the rest of the handler still runs.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports pmsCommonNet4v2.PmsUtl
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Management
Imports Microsoft.VisualBasic.DateAndTime
Imports pmsRmAppNet4V2.Module1
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports pmsGuidSourceNet4v2.PmsGuidSrc
Imports PmsGstValidationDll.Module1
Imports DateFormatDll.Module1
Imports MANTRA.MFS100
Imports System.Xml.Serialization
Imports System.Data.Common
Imports pmsSmEssNet4v2.PmsSmEssFun
Imports pmsEssrepNet4v2.PmsesRmModul
Imports pmsMGTReportNet4v2.PmsMGTReport
Imports System.Math
Imports PmsEssacNet4v2.PmsSacFunc
Imports PmsPartyModificationNet4v2.PmsPartyModiFun
Imports PmsEssReport2Net4v2.PmsEssRep2
Imports PmsReportUpgradeNet4v2.PmsReportUpgrade
Imports pmsEssrepNet4v2.PmsesRmModul.clsStructure

Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

#Region "Key Press for the maskedtext boxes"

    Private Sub MaskEdBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress


        On Error Resume Next
        ' Enter lets Sk_Fulldate complete a partly typed date before KeyF handles the key, so the
        ' box holds a full date before Validating runs.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Sk_Fulldate(MaskEdBox4)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave

        On Error Resume Next
        MaskEdBox4.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Unlike MaskEdBox5 to 7, this box's text is not passed through Sk_MaskDateConversion first.
    ''' It must lie between the from date in MaskEdBox3 and the serial date in MaskEdBox1,
    ''' inclusive. An empty mask is accepted, and any other text that is not a date cancels the
    ''' move.
    ''' </summary>
    Private Sub MaskEdBox4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating
        On Error Resume Next
        Dim check As Integer

        ' IsMaskDateBlank separates an untouched mask from a wrong date, so leaving the field
        ' empty is allowed.
        If IsDate(MaskEdBox4.Text) = False Then
            If IsMaskDateBlank(MaskEdBox4) = False Then eventArgs.Cancel = True
        Else
            ' The serial date is checked first, so a date outside both limits gets only the
            ' serial-date message.
            If CDate(MaskEdBox4.Text) > CDate(MaskEdBox1.Text) Then
                MsgBox("To Date Cannot be Greater than Serial Date ???", MsgBoxStyle.Information)
                eventArgs.Cancel = True
                MaskEdBox4.Focus()
            ElseIf CDate(MaskEdBox4.Text) < CDate(MaskEdBox3.Text) Then
                MsgBox("To Date Cannot be Less than From Date ???", MsgBoxStyle.Information)
                eventArgs.Cancel = True
                MaskEdBox4.Focus()
            Else
                ' A DateCheck result of 1 cancels the move, but the text is still rewritten by
                ' DateFormat on the next line.
                check = DateCheck(MaskEdBox4)
                If check = 1 Then eventArgs.Cancel = True
                MaskEdBox4.Text = DateFormat(MaskEdBox4)
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        check = 0
    End Sub
    ''' <summary>
    ''' Lime marks the date box that has focus, and Leave sets it back to white. MaskEdBox6 and
    ''' MaskEdBox7 use the same pair.
    ''' </summary>
    Private Sub MaskEdBox5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Enter

        On Error Resume Next
        MaskEdBox5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Leave

        On Error Resume Next
        MaskEdBox5.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' MaskEdBox5 is the start date of the previous-order filter; the grid's Shift+D handler fills
    ''' it with a date 30 days before today. The text is normalised first, then must be either blank
    ''' or a date that passes DateCheck.
    ''' </summary>
    Private Sub MaskEdBox5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox5.Validating

        On Error Resume Next
        Dim check As Integer
        Dim check1 As Boolean
        MaskEdBox5.Text = Sk_MaskDateConversion(MaskEdBox5.Text)
        If IsDate(MaskEdBox5.Text) = False Then
            check1 = IsMaskDateBlank(MaskEdBox5)
            If check1 = False Then
                eventArgs.Cancel = True
                MaskEdBox5.Focus()
            End If
        Else
            check = DateCheck(MaskEdBox5)
            If check = 1 Then eventArgs.Cancel = True
            MaskEdBox5.Text = DateFormat(MaskEdBox5)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        check1 = False
        check = 0
    End Sub
    Private Sub MaskEdBox6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Enter

        On Error Resume Next
        MaskEdBox6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox6.KeyPress

        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub MaskEdBox6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Leave

        On Error Resume Next
        MaskEdBox6.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' MaskEdBox6 is the end date of the same previous-order filter; Shift+D fills it with today's
    ''' date. It follows the same normalise, blank-or-valid and reformat steps as MaskEdBox5.
    ''' </summary>
    Private Sub MaskEdBox6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox6.Validating

        On Error Resume Next
        Dim check As Integer
        Dim check1 As Boolean
        MaskEdBox6.Text = Sk_MaskDateConversion(MaskEdBox6.Text)
        If IsDate(MaskEdBox6.Text) = False Then
            check1 = IsMaskDateBlank(MaskEdBox6)
            If check1 = False Then
                eventArgs.Cancel = True
                MaskEdBox6.Focus()
            End If
        Else
            check = DateCheck(MaskEdBox6)
            If check = 1 Then eventArgs.Cancel = True
            MaskEdBox6.Text = DateFormat(MaskEdBox6)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        check = 0
        check1 = False
    End Sub
    Private Sub MaskEdBox7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Enter

        On Error Resume Next
        ' Selecting the whole text on entry lets the user type a new date over the old one.
        MaskEdBox7.SelectAll()
        MaskEdBox7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox7.KeyDown

        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub MaskEdBox7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox7.KeyPress

        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Sk_Fulldate(MaskEdBox7)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Leave

        On Error Resume Next
        MaskEdBox7.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Beyond the usual blank-or-date check, this date is limited by the year fields of
    ''' Mytable1000. It may not be later than yearto, and may not be earlier than yearfrom moved
    ''' back one year.
    ''' </summary>
    Private Sub MaskEdBox7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox7.Validating

        On Error Resume Next
        Dim mydate As DateTime
        Dim check As Integer
        Dim check1 As Boolean
        MaskEdBox7.Text = Sk_MaskDateConversion(MaskEdBox7.Text)
        If IsDate(MaskEdBox7.Text) = False Then
            check1 = IsMaskDateBlank(MaskEdBox7)
            If check1 = False Then
                eventArgs.Cancel = True
                MaskEdBox7.Focus()
            End If
        End If
        mydate = New DateTime
        ' Removing the slashes and trimming turns an empty date mask into an empty string, so the
        ' range checks are skipped for a blank box.
        If MaskEdBox7.Text.Replace("/", "").Trim <> "" Then
            ' AddDays(0) leaves yearto unchanged, so yearto itself is still an allowed date.
            mydate = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddDays(0)
            If CDate(MaskEdBox7.Text) > mydate Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                eventArgs.Cancel = True
                MaskEdBox7.Focus()
            End If
        End If
        If MaskEdBox7.Text.Replace("/", "").Trim <> "" Then
            ' AddYears(-1) moves the lower limit back a full year. If yearfrom is the first day of
            ' a year, a date on the first day of the year before is still accepted.
            mydate = Convert.ToDateTime(Mytable1000.Fields("yearfrom").Value).AddYears(-1)
            If CDate(MaskEdBox7.Text) < mydate Then
                MsgBox("Can Be Made One Year Behind The FinanCial Only LR Date")
                eventArgs.Cancel = True
                MaskEdBox7.Focus()
            End If
        End If
        check = 0
    End Sub
#End Region

#Region "For Flex Grid"

    ''' <summary>
    ''' The click handler only acts when the grid has at least one data row. Clicking a data row
    ''' selects the cell under the mouse. If the selected column is 7, 9, 11 or 13, SK_OrderSplSel
    ''' is called and the cursor moves one column right. After that, bounced products are checked,
    ''' and Frame9 and OrderFlash are refreshed even for an empty grid.
    ''' </summary>
    Private Sub MSHFlexGrid1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.ClickEvent

        On Error Resume Next

        Dim R As Object
        Dim C As Object

        ' Rows counts the fixed header row, so 1 means only the header is present.
        If MSHFlexGrid1.Rows > 1 Then
            If MSHFlexGrid1.MouseRow > 0 Then
                MSHFlexGrid1.Row = MSHFlexGrid1.MouseRow
                If MSHFlexGrid1.MouseCol >= 0 Then MSHFlexGrid1.Col = MSHFlexGrid1.MouseCol
                MSHFlexGrid1.Focus()
                ' The value 32 equals Keys.Space. The KeyDown handler passes a key code in this
                ' same argument of SK_OrderSplSel, so a click on a data row acts as if that key
                ' had been pressed. The R and C names swap in alternate blocks, but the form is
                ' always the first argument.
                If MSHFlexGrid1.Col = 7 Then
                    R = Me
                    C = 32
                    Sk_ModOrder.SK_OrderSplSel(R, C, MSHFlexGrid1)
                    ' The If blocks run one after another. Each jump lands on an even column (8,
                    ' 10, 12, 14), which none of the later tests match, so at most one block runs
                    ' per click.
                    MSHFlexGrid1.Col = 8
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 9 Then
                    C = Me
                    R = 32
                    Sk_ModOrder.SK_OrderSplSel(C, R, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 10
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 11 Then
                    R = Me
                    C = 32
                    Sk_ModOrder.SK_OrderSplSel(R, C, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 12
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 13 Then
                    C = Me
                    R = 32
                    Sk_ModOrder.SK_OrderSplSel(C, R, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 14
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
            Else
                ' A click on the header row does not change Row. It uses 114, which equals
                ' Keys.F3, and acts on whatever cell was already current.
                If MSHFlexGrid1.Col = 7 Then
                    R = Me
                    C = 114
                    Sk_ModOrder.SK_OrderSplSel(R, C, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 8
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 9 Then
                    C = Me
                    R = 114
                    Sk_ModOrder.SK_OrderSplSel(C, R, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 10
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 11 Then
                    R = Me
                    C = 114
                    Sk_ModOrder.SK_OrderSplSel(R, C, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 12
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                If MSHFlexGrid1.Col = 13 Then
                    C = Me
                    R = 114
                    Sk_ModOrder.SK_OrderSplSel(C, R, MSHFlexGrid1)
                    MSHFlexGrid1.Col = 14
                    MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
            End If
            ' These calls run after any special column was handled, so they see the final cell
            ' position.
            dmValidateBouncedProductBySupp(Me)
        End If
        Frame9.Visible = True
        OrderFlash(Me, 0)
    End Sub
    ''' <summary>
    ''' Entering a cell hides Picture2, the quantity editor opened on Enter, so the editor does not
    ''' stay over a cell that is no longer current.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell

        On Error Resume Next
        Dim check As Integer


        Picture2.Visible = False
        ' Columns 7, 9, 11 and 13 are left unhighlighted. Under Option Strict Off, the string
        ' column numbers are converted for the comparisons.
        If ((MSHFlexGrid1.Row > 0) And (MSHFlexGrid1.Col <> "7") And (MSHFlexGrid1.Col <> "9") And (MSHFlexGrid1.Col <> "11") And (MSHFlexGrid1.Col <> "13")) Then MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        ' The gross total is recalculated only while Command2 shows the Accept caption, so the
        ' figure follows each move between cells.
        If Command2.Text = "&Accept" Then
            check = dm_CalculateGross_Amount("Accept", 18, Me)

            txtGrossAmt.Text = Format(check, "########0.00")

        End If
        check = 0
    End Sub

    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter

        On Error Resume Next
        If ((MSHFlexGrid1.Row > 0) And (MSHFlexGrid1.Col <> "7") And (MSHFlexGrid1.Col <> "9") And (MSHFlexGrid1.Col <> "11") And (MSHFlexGrid1.Col <> "13")) Then MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Ctrl+D is handled first and exits, so no other key logic runs for it. Left holds the scroll
    ''' position from before the key, so column jumps cannot scroll the grid sideways.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim msgRes As MsgBoxResult
        Dim Left As Integer = MSHFlexGrid1.LeftCol

        If (eventArgs.shift And VB6.ShiftConstants.CtrlMask) = VB6.ShiftConstants.CtrlMask And eventArgs.keyCode = System.Windows.Forms.Keys.D Then
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
            msgRes = 0
            Left = 0
            Exit Sub
        End If

        ' Right arrow moves the cursor off column 7, 9, 11 or 13 to the column on its right.
        ' Restoring LeftCol stops the grid scrolling back to the left.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Right Then
            If MSHFlexGrid1.Col = 7 Then MSHFlexGrid1.Col = 8
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

            If MSHFlexGrid1.Col = 9 Then MSHFlexGrid1.Col = 10
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If MSHFlexGrid1.Col = 11 Then MSHFlexGrid1.Col = 12
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If MSHFlexGrid1.Col = 13 Then MSHFlexGrid1.Col = 14
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

            If MSHFlexGrid1.LeftCol < Left Then MSHFlexGrid1.LeftCol = Left
        End If
        ' Left arrow sends column 7 to column 5, and columns 9, 11 and 13 to 8, 10 and 12. LeftCol
        ' is not allowed to scroll further right than it was before the key.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Left Then
            If MSHFlexGrid1.Col = 7 Then MSHFlexGrid1.Col = 5
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If MSHFlexGrid1.Col = 9 Then MSHFlexGrid1.Col = 8
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If MSHFlexGrid1.Col = 11 Then MSHFlexGrid1.Col = 10
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If MSHFlexGrid1.Col = 13 Then MSHFlexGrid1.Col = 12
            MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

            If MSHFlexGrid1.LeftCol > Left Then MSHFlexGrid1.LeftCol = Left
        End If
        ' Every key code, after any column jump, goes to SK_OrderSplSel with the form and the
        ' grid, just as the click handler sends its fixed codes.
        SK_ModOrder.SK_OrderSplSel(Me, eventArgs.keyCode, MSHFlexGrid1)
        ' Delete passes the current row number to Sk_RemoveOrderGridProduct.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
            Sk_RemoveOrderGridProduct(Me, MSHFlexGrid1.Row)
        End If
        'To insert Other product in bill book Grid.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Insert Then
            ' Text9, txtQty and the form-name string go to Sk_AddOtherProductToOrderGrid together
            ' with the grid.
            Sk_AddOtherProductToOrderGrid(Me, MSHFlexGrid1, Text9, txtQty, "PMS_PurOrderForm")
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then Text7.Focus()

        ''Get UPC information in Grid
        Dim Row As Int32
        Dim UpcCode As String = String.Empty
        Dim LabProId As String = String.Empty
        Dim auto1 As Integer
        Dim dte1, dte2 As Date

        ' This branch runs only when the shift value equals -1 and UseEMilan is set. A UPC already
        ' in column 29 asks for confirmation before continuing. It reads the row's RowData and the
        ' column 0 text.
        If eventArgs.shift = -1 And eventArgs.keyCode = System.Windows.Forms.Keys.E Then
            If UseEMilan = True Then
                ' With only the header row present, there is no product to map, so the handler
                ' exits.
                If MSHFlexGrid1.Rows >= 2 Then

                    UpcCode = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 29)

                    If UpcCode <> "" Then
                        msgRes = MsgBox("Do you want to map again?", MsgBoxStyle.YesNo, "ALERT :: UPC have already mapped for selected product ::")

                        If msgRes = MsgBoxResult.No Then Exit Sub

                    End If

                    Row = MSHFlexGrid1.get_RowData(MSHFlexGrid1.Row)

                    LabProId = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 0)

                Else
                    Exit Sub

                End If
            End If
        End If

        'For Previous Purchase Order Report
        If (eventArgs.shift And VB6.ShiftConstants.ShiftMask) = VB6.ShiftConstants.ShiftMask And (eventArgs.shift And VB6.ShiftConstants.CtrlMask) = 0 And (eventArgs.shift And VB6.ShiftConstants.AltMask) = 0 And eventArgs.keyCode = System.Windows.Forms.Keys.D Then
            'To show Previous puchase order detail

            dmPlacePreviousOrderFrameInGrid()
            ' The previous-order frame opens with a last-30-days window: today minus 30 days in
            ' MaskEdBox5 and today in MaskEdBox6. Escape in MSHPrevOrd closes the frame again.
            framePrvOrd.Visible = True

            dte1 = Format(DateAdd(DateInterval.Day, -30, Now), "dd/MM/yyyy")
            dte2 = Format(Now, "dd/MM/yyyy")

            MaskEdBox5.Text = dte1
            MaskEdBox6.Text = dte2

            MaskEdBox5.Focus()

            ' The row's RowData is used as the number passed to dm_prevOrderReport. Val turns data
            ' that is not numeric into 0.
            auto1 = Val(MSHFlexGrid1.get_RowData(MSHFlexGrid1.Row))
            dm_prevOrderReport(auto1)
            MaskEdBox5.Focus()
        End If

        ' Moving between rows with Up or Down refreshes Frame9 and OrderFlash, the same as a
        ' click.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Down Or eventArgs.keyCode = System.Windows.Forms.Keys.Up Then
            Frame9.Visible = True
            OrderFlash(Me, 0)
        End If

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Text7.Focus()
        End If

        msgRes = 0
        Left = 0
        auto1 = 0
        dte1 = Nothing
        dte2 = Nothing
        Row = 0
        UpcCode = Nothing
        LabProId = Nothing
    End Sub


    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim check As Integer
        ' KeyAscii 4 is the control character produced by Ctrl+D. It runs the same history lookup
        ' as the KeyDown shortcut, and setting it to 0 discards the keystroke.
        If (eventArgs.keyAscii = 4) Then
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
            eventArgs.keyAscii = 0
            check = 0
            Exit Sub
        End If

        ' Enter opens the Text21 and Picture2 editor over the current cell through
        ' SK_SetcursorForOrderQtyEdit.
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
        If Command2.Text = "&Accept" Then
            check = dm_CalculateGross_Amount("Accept", 18, Me)
            txtGrossAmt.Text = Format(check, "########0.00")
        End If
        check = 0
    End Sub
    Private Sub MSHFlexGrid1_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyUpEvent) Handles MSHFlexGrid1.KeyUpEvent

        On Error Resume Next
        If eventArgs.keyCode = System.Windows.Forms.Keys.Up Or eventArgs.keyCode = System.Windows.Forms.Keys.Down Then
        End If

    End Sub
    ''' <summary>
    ''' The cell being left loses its highlight, except in columns 7, 9 and 11. The fixed column 0
    ''' of the row is also reset to the grid's fixed colours.
    ''' </summary>
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell

        On Error Resume Next
        If (MSHFlexGrid1.Row > 0 And MSHFlexGrid1.Col <> "7" And MSHFlexGrid1.Col <> "9" And MSHFlexGrid1.Col <> "11") Then MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
        Dim check As Integer
        If MSHFlexGrid1.Row > 0 Then
            ' check keeps the current column while Col is moved to 0 to recolour that cell, then
            ' Col is set back so the cursor does not move.
            check = MSHFlexGrid1.Col
            MSHFlexGrid1.Col = 0
            MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
            MSHFlexGrid1.CellForeColor = MSHFlexGrid1.ForeColorFixed
            MSHFlexGrid1.Col = check
        End If
        check = 0

    End Sub
    ''' <summary>
    ''' Leaving the grid removes the highlight from the current cell, under the same column test as
    ''' LeaveCell.
    ''' </summary>
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave

        On Error Resume Next
        If (MSHFlexGrid1.Row > 0 And MSHFlexGrid1.Col <> "7" And MSHFlexGrid1.Col <> "9" And MSHFlexGrid1.Col <> "11") Then MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    ''' <summary>
    ''' Scrolling moves the cells away from the open editor, so Picture2 and Text21 are hidden and
    ''' Check9 is cleared. Focus is then returned to the grid.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll

        On Error Resume Next
        If Picture2.Visible = True Then Picture2.Visible = False : Text21.Visible = False : Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        If MSHFlexGrid1.ContainsFocus = False Then MSHFlexGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Escape closes the previous-order frame opened by Shift+D and returns focus to the main order
    ''' grid.
    ''' </summary>
    Private Sub MSHPrevOrd_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHPrevOrd.KeyDownEvent

        'To exit from Previous Purchase Order Frame
        On Error Resume Next

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            framePrvOrd.Visible = False

            MSHFlexGrid1.Focus()
        End If
    End Sub
#End Region

#Region "For Flex Grid 3"
    ''' <summary>
    ''' MSHFlexGrid3 uses the same enter and leave cell highlight as the main grid, with no column
    ''' exceptions.
    ''' </summary>
    Private Sub MSHFlexGrid3_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.EnterCell
        On Error Resume Next
        MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
        On Error Resume Next

        ' Each typed character goes to Sk_Setsearchtext with Text1, Label11 and Frame7, so typing
        ' in this grid builds a search text.
        Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame7, 0)
    End Sub
    Private Sub MSHFlexGrid3_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.LeaveCell
        On Error Resume Next
        MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub

    Private Sub Option4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option4.KeyDown

        On Error Resume Next

        ' Escape moves focus into the order grid at row 1, column 1, highlighted. With only the
        ' header row present, focus goes to Text7 instead.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()

            Else
                Text7.Focus()
            End If
        End If

    End Sub
#End Region

End Class
