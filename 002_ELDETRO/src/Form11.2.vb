' Handles the Enter key and button clicks on a grid report form. Enter in any of the three combo
' boxes clears the form through pms.Form11Clear and resets MSHFlexGrid1. It then picks the next
' focus from the shared code pms.Menu_Renamed, which Combo1 may overwrite so that Combo2's handler
' later sees a new code. Command1 closes the form or steps back through the drill-down stack kept
' in pms. Command2 and Command3 hand the grid to a print dialog and a toolbar form, and Command7
' sorts the grid.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Text
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Public WithEvents SettingBox As System.Windows.Forms.GroupBox
    Public WithEvents SettingMakeDefault As System.Windows.Forms.CheckBox
    Public WithEvents ColReportSavedBox As System.Windows.Forms.CheckedListBox
    Public WithEvents DelSetting As System.Windows.Forms.Button

    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' With On Error Resume Next, any failure while clearing or resetting the grid is skipped
        ' and the handler carries on with the next statement.
        On Error Resume Next
        If KeyAscii = 13 Then
            Dim obj As Object = Nothing
            ELDETRO.pms.Form11Clear(obj)
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Cols = 2
            Select Case pms.Menu_Renamed
                ' These codes have an empty body, and a VB Case never falls into the next one, so
                ' they skip the Tab and go straight to focusing the grid.
                Case 11498, 1111, 1112, 1113, 1115, 1129, 1133, 1134, 1135, 1137, 1141, 1142, 1143, 1145, 1148, 1151, 1152, 1153, 1154, 1155, 1156, 1158, 1160, 1161, 1166, 1171, 1172, 1173, -1173, 1176, 1181, 22282, 11811, 11609, 11616, 1182, 1184, 1185, 1186, 1195, 1196, -1167
                Case -1168
                    obj = Me
                    Module21.ConvMulPurchaseSinInv(obj)
                ' These codes show Combo2 and swap the menu code so that Combo2's handler sees
                ' 8881, 8882 or 8885, which it lists without a Tab; GoTo 12 jumps past the grid
                ' focus so that Combo2 keeps it.
                Case 9901
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8881
                    GoTo 12
                Case 9902
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8882
                    GoTo 12
                Case 9903
                    MsgBox("Under Developmenet")
                    GoTo 12
                Case 9904
                Case 9905
                    Combo2.Visible = True
                    Combo2.Focus()
                    pms.Menu_Renamed = 8885
                    GoTo 12
                Case 1188, 1191, 1192, 1193, 706, 7041, 8601, 9600, 9700, 9601, 9602, 9604, 2065, 20522, 321, 322, 323, 2072, 2071, 2110, 2111, -9995, -9996, -9997, -9998
                Case -9999
                    Combo2.Visible = True
                    Combo2.Focus()
                Case -1157, -1158, -1159, -1160, -1161, -2999, -3012, -3014, -4001
                Case Else
                    SendKeys.Send("{Tab}") ' To shift the focus to the next field
            End Select
            ' Rows was just set to 2, so this normally selects row 1, column 0 and moves focus
            ' into the grid.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Focus()
            End If
        End If
12:
        ' The key code is written back, and a code of zero marks the key as handled so that it is
        ' not typed into the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            Dim obj As Object = Nothing
            ELDETRO.pms.Form11Clear(obj)
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            Select Case pms.Menu_Renamed
                Case 15555
                    Combo2.Visible = False
                Case -9999
                    ' For -9999, a blank Combo2 opens List1 to choose from, while any text leaves
                    ' the focus where it is.
                    If Len(LTrim(RTrim(Combo2.Text))) = 0 Then
                        List1.Visible = True
                        List1.Focus()
                    Else
                    End If
                Case 8881, 8882, 8884, 8885, -4001
                Case Else
                    SendKeys.Send("{Tab}") ' To shift the focus to the next field
            End Select
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            Dim obj As Object = Nothing
            ELDETRO.pms.Form11Clear(obj)
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            ' Only -4001 keeps the focus in Combo3; every other code tabs on.
            If pms.Menu_Renamed = -4001 Then
            Else
                SendKeys.Send("{Tab}") ' To shift the focus to the next field
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Flag holds what PmsUtl.UpLoadStack returned, and Flag2 is set when drill-down levels remain;
    ''' b11 records which branch was taken.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim b11 As New System.Text.StringBuilder
        b11.Append("Closing 1" & vbNewLine)
        Dim Flag As Boolean = False
        Dim Flag2 As Boolean = False
        If pms.drildownvar Then
            b11.Append("Closing 2" & vbNewLine)
            Me.Hide()
            Application.DoEvents()
            If pms.upstackmodify = True And pms.DispStack > 0 Then
                b11.Append("Closing 3" & vbNewLine)
                ' A top entry of "Ledger " closes the form at once, though in this branch the
                ' stack upload still runs afterwards.
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then Combo1.Visible = False : Me.Close() : pms.MenuDisp = 0
                Flag = CBool(PmsUtl.UpLoadStack())
            Else
                b11.Append("Closing 4" & vbNewLine)
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then Combo1.Visible = False : Me.Close() : pms.MenuDisp = 0 : Exit Sub
                b11.Append("Closing 5" & vbNewLine)
                ' A stack depth of 0 drops to -1 here.
                If pms.DispStack >= 0 Then pms.DispStack = pms.DispStack - 1
                Flag = False
            End If
            If pms.DispStack <= 0 And Not Flag Then
                b11.Append("Closing 6" & vbNewLine)
                pms.drildownvar = False : Flag2 = False
            End If
            b11.Append("Closing 7" & vbNewLine)
            If pms.DispStack > 0 Then Flag2 = True
        End If
        b11.Append("Closing 8" & vbNewLine)
        ' The form closes only when no drill-down level remains. Example: DispStack 2 without
        ' upstackmodify becomes 1, so Flag2 is True and the form stays hidden rather than closed.
        If Flag2 = False And pms.drildownvar = False Then
            b11.Append("Closing 8-1" & vbNewLine)
            Combo1.Visible = False
            b11.Append("Closing 9" & vbNewLine)
            b11.Clear()
            pms.MenuDisp = 0
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens a print dialog owned by this form, passing the grid, its title label and the current
    ''' row span.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        pms.MenuDisp = 100
        Dim K1, K2 As Integer
        K1 = MSHFlexGrid1.Row
        K2 = MSHFlexGrid1.RowSel
        Dim obj As New PrintDialog()
        obj.lblRK = Label3
        obj.PTempFormforPrint = MSHFlexGrid1
        ' The Tag carries the handle of pms.PTempFormforPrint, not the handle of MSHFlexGrid1.
        obj.Tag = pms.PTempFormforPrint.Handle.ToInt32.ToString
        obj.Label14.Text = K1
        obj.Label15.Text = K2
        obj.lblTitle.Text = Label3.Text
        obj.Owner = Me
        obj.Show()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim obj As New kfrmToolBar
        ' Makes the toolbar window a child of this form through pms.ToChild before linking it to
        ' the form and the grid.
        pms.ToChild(CInt(Me.Handle), CInt(obj.Handle))
        obj.myfrm = Me
        obj.KGrid = MSHFlexGrid1
        obj.Show()
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim x As Object
        Dim a As Short
        x = MSHFlexGrid1.ColAlignment(MSHFlexGrid1.Col)
        ' A single-row selection is widened down to Rows - 3. Example: with Rows 10 and Row 1,
        ' RowSel becomes 7.
        If MSHFlexGrid1.RowSel <> MSHFlexGrid1.Row Then
        Else
            MSHFlexGrid1.RowSel = MSHFlexGrid1.Rows - 3
        End If
        ' A column alignment of 7 uses sort codes 3 or 4, and any other alignment uses 5 or 6,
        ' chosen by the option buttons; with neither option checked, a stays 0.
        If x = 7 Then
            If OptionButton1.Checked = True Then
                a = 3
            ElseIf OptionButton2.Checked = True Then
                a = 4
            End If
        Else
            If OptionButton1.Checked = True Then
                a = 5
            ElseIf OptionButton2.Checked = True Then
                a = 6
            End If
        End If
        MSHFlexGrid1.Sort = a
    End Sub

End Class
