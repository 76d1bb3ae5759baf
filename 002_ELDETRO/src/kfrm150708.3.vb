' Keyboard, mouse and focus handlers for part of the kfrm150708 form. They cover choosing a NEW or
' OLD entry type and its serial number, picking a patient and a doctor from list windows, entering
' a number in Text11, and editing the MSFLEXOther grid. Text12 steers the rest: its value picks
' the serial prefix written to Text1, and when it is NEW the Text14 patient picker is skipped.
' Most handlers suppress errors with On Error Resume Next and move focus explicitly, so Enter and
' Escape walk the user along fixed chains; for example, Escape goes from the grid or Text14 to
' Text16, and from Text16 to Text18. Grid columns 0 and 1 are edited through comboDiag and
' txtOtherMove, which are passed to the DM_ helpers on each cell change, and txtOtherMove's text
' is copied back into the cell when arrow keys move away.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Math
Imports DateFormatDll
Partial Friend Class kfrm150708
    Inherits System.Windows.Forms.Form

    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        ' Enter and Escape both hand focus to Command1, so either key leaves the box the same way.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Command1.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        ' The Validating handler is called directly because moving focus here does not go through
        ' the usual validation path first; only then is focus sent to Command1.
        If Asc(eventArgs.KeyChar) = 13 Then
            MaskEdBox2_Validating(MaskEdBox2, New System.ComponentModel.CancelEventArgs(True))
            Command1.Focus()
        End If
    End Sub
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
        On Error Resume Next
    End Sub

    Private Sub MSFLEXOther_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSFLEXOther.ClickEvent
        On Error Resume Next
        ' Row 0 is the header row and is never edited; only columns 0 and 1 get an editor, and
        ' clicks on other columns do nothing.
        If MSFLEXOther.Row = 0 Then GoTo out
        If MSFLEXOther.Col = 0 Then
            Call DM_SetcursorForCombo((MSFLEXOther), (comboDiag))
        ElseIf MSFLEXOther.Col = 1 Then
            Call DM_SetcursorForOtherDetailEdit((MSFLEXOther), (txtOtherMove), (Picture1))
        End If
out:
    End Sub
    ''' <summary>
    ''' Has the same column-to-editor mapping as the click handler, so moving into a cell by
    ''' keyboard sets up the same editor as clicking it.
    ''' </summary>
    Private Sub MSFLEXOther_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSFLEXOther.EnterCell
        If MSFLEXOther.Row = 0 Then GoTo out
        If MSFLEXOther.Col = 0 Then
            Call DM_SetcursorForCombo((MSFLEXOther), (comboDiag))
        ElseIf MSFLEXOther.Col = 1 Then
            Call DM_SetcursorForOtherDetailEdit((MSFLEXOther), (txtOtherMove), (Picture1))
        End If
out:
    End Sub

    Private Sub MSFLEXOther_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSFLEXOther.KeyDownEvent
        Dim jvb As String = String.Empty
        Dim jjj As Integer
        Dim nord As Short
        Dim dsrno As Object
        Dim rrr As Integer
        ' Column 3 is left entirely to the grid's own key handling.
        If MSFLEXOther.Col = 3 Then GoTo out

        nord = MSFLEXOther.Rows
        dsrno = MSFLEXOther.Col
        rrr = MSFLEXOther.Row
        ' The editor's text length is captured before any write-back, and the Right-arrow branch
        ' uses it to decide whether to change column.
        jjj = Len(txtOtherMove.Text)
        If eventArgs.keyCode = 13 Then
            If dsrno = 0 Then
            ElseIf dsrno = 1 Then
            End If
            If MSFLEXOther.Col = 0 Then
                Call DM_SetcursorForCombo(MSFLEXOther, comboDiag)
            Else
                Call DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
            End If
        End If
        ' Left arrow: when on column 1, dsrno becomes the Boolean False, which converts to 0 when
        ' assigned to Col, so the cursor moves to column 0. From column 0 it stays at 0, and from
        ' column 2 it stays at 2.
        If eventArgs.keyCode = 37 Then
            If dsrno = 1 Then dsrno = (dsrno = 0)

            ' The editor text is copied into the current cell only when non-empty, so an empty
            ' editor does not blank an existing cell value.
            If txtOtherMove.Text <> "" Then MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = txtOtherMove.Text
            MSFLEXOther.Col = dsrno
            If MSFLEXOther.Col = 0 Then
                Call DM_SetcursorForCombo(MSFLEXOther, comboDiag)
            Else
                Call DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
            End If


        End If
        ' Right arrow moves column 0 to column 1, but only when txtOtherMove was empty at key-down
        ' (jjj = 0). With text present, the key stays inside the editor after the text is saved.
        If eventArgs.keyCode = 39 Then
            dsrno = MSFLEXOther.Col
            If txtOtherMove.Text <> "" Then MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = txtOtherMove.Text
            If dsrno = 0 Then dsrno = 1

            If jjj = 0 Then
                MSFLEXOther.Col = dsrno
                If MSFLEXOther.Col = 0 Then
                    Call DM_SetcursorForCombo(MSFLEXOther, comboDiag)
                Else
                    Call DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
                End If
            End If

        End If
        ' Up arrow saves the editor text and re-places the editor for the current column. The row
        ' change itself is left to the grid.
        If eventArgs.keyCode = 38 Then
            If txtOtherMove.Text <> "" Then MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = txtOtherMove.Text
            If MSFLEXOther.Col = 0 Then
                Call DM_SetcursorForCombo(MSFLEXOther, comboDiag)
            Else
                Call DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
            End If

        End If
        If eventArgs.keyCode = 40 Then
            rrr = MSFLEXOther.Row
            ' Unlike the other arrows, Down writes the editor text unconditionally, so an empty
            ' editor clears the cell.
            MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = txtOtherMove.Text

            If MSFLEXOther.Col = 0 Then
                Call DM_SetcursorForCombo(MSFLEXOther, comboDiag)
            Else
                Call DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
            End If
        End If
        If eventArgs.keyCode = 46 Then
            ' Rows > 2 means at least one data row remains after removal. For example, with a
            ' header and two data rows (Rows = 3), one may be deleted, but with a single data row
            ' (Rows = 2) Delete is ignored.
            If MSFLEXOther.Rows > 2 Then
                jvb = CStr(MsgBox("Are you sure for delete", MsgBoxStyle.YesNo, "DELETE !!!"))
                If jvb = vbYes Then
                    MSFLEXOther.RemoveItem(MSFLEXOther.Row)

                End If
            End If

        End If

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Text16.Focus()
        End If
out:
    End Sub
    Private Sub MSFLEXOther_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSFLEXOther.MouseMoveEvent
        On Error Resume Next
    End Sub

    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        ' Enter (13) or Escape (27) closes the pop-up frame and copies the grid's Tag back into
        ' cmbregno. The grid's Tag is expected to hold the chosen registration number.
        If eventArgs.keyAscii = 13 Or eventArgs.keyAscii = 27 Then
            Frame1.Visible = False
            cmbregno.Focus()
            cmbregno.Text = MSHFlexGrid2.Tag
        End If
    End Sub
    Private Sub MSHFlexGrid2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        ' Leaving the grid is treated as pressing Enter, so the frame is always hidden and
        ' cmbregno refilled however focus leaves.
        MSHFlexGrid2_KeyPressEvent(MSHFlexGrid2, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(13))
    End Sub


    Private Sub MSHFlexGrid5_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub MSHFlexGrid5_EnterCell(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub MSHFlexGrid5_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent)

    End Sub

    Private Sub MSHFlexGrid5_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
    End Sub


    Private Sub MSHFlexGrid5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub MSHFlexGrid5_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent)

    End Sub


    Private Sub Option1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option1.KeyPress
        On Error Resume Next
        ' Enter is turned into a Tab so the radio button behaves like the other fields and
        ' advances focus.
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Option1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option1.MouseMove
    End Sub
    Private Sub Option2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Option2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option2.MouseMove
    End Sub
    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim Cancel As Boolean
        Dim ff As String
        Dim tmpstr As String


        On Error Resume Next

        tmpstr = Text1.Text
        ' Only the first two characters are checked. For example, "N-15" and "O-3" pass, while
        ' "15" or "n-15" show the message.
        ff = Mid(tmpstr, 1, 2)
        If ff = "N-" Or ff = "O-" Then
            Cancel = False
        Else
            MsgBox("invalid S.No.")
            Cancel = True
        End If
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Me.ActiveControl)
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' PageDown commits the current entry to the recommendation grid, clears txtMIndex, and
        ' then re-checks Text11.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            K_Medicine_Recom_GridAdd()
            txtMIndex.Text = ""
            Call Text11_Validating(Text11, New System.ComponentModel.CancelEventArgs(False))
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Call Text11_Validating(Text11, New System.ComponentModel.CancelEventArgs(False))
        End If
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        ' Every typed character passes through valid_Entry_1 before the control sees it. Enter
        ' then commits the entry, as PageDown does in KeyDown, so a single Enter press triggers
        ' both the validation in KeyDown and the commit here.
        eventArgs.KeyChar = ChrW(valid_Entry_1(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            K_Medicine_Recom_GridAdd()
            txtMIndex.Text = ""
        End If
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text11.MouseMove
    End Sub
    ''' <summary>
    ''' Blank input is accepted, non-blank non-numeric input and negative numbers are rejected. For
    ''' example, "" passes, "abc" cancels, "-2" cancels, and "3" passes. Starting from the incoming
    ''' Cancel means a caller passing True keeps it True. The method is Public so other code can
    ''' call it directly.
    ''' </summary>
    Public Sub Text11_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        On Error Resume Next
        If Not IsNumeric(Text11.Text) Then
            If Len(LTrim(RTrim(Text11.Text))) > 0 Then Cancel = True
        Else
            If Val(Text11.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        Dim str As String
        On Error Resume Next
        ' The type decides the serial prefix. NEW asks SK_NewMultiSeriesNoDAO for an "N-" number
        ' from column sno of doctorprescription, using the date in MaskEdBox1 against sdate. OLD
        ' does the same with "O-". These prefixes are the only ones Text1_Validating accepts.
        If Text12.Text = "NEW" Then
            str = CStr(SK_NewMultiSeriesNoDAO("N-", "sno", "doctorprescription", pms.Db, CDate(MaskEdBox1.Text), "sdate", 0, ""))
            Text1.Text = str
            ' Only the NEW branch runs K_New_Old_Operation here.
            K_New_Old_Operation()
        ElseIf Text12.Text = "OLD" Then
            str = CStr(SK_NewMultiSeriesNoDAO("O-", "sno", "doctorprescription", pms.Db, CDate(MaskEdBox1.Text), "sdate", 0, ""))
            Text1.Text = str
        End If
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.Lime
        TextSelect(Text12)
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        Dim gg As String = String.Empty
        On Error Resume Next
        ' Enter opens a pick list limited to NEW and OLD, checks the choice against Text13, and
        ' then jumps to the serial number box.
        If Asc(eventArgs.KeyChar) = 13 Then
            gg = "NEW,OLD"
            Sk_SelectionwindowTx(Text12, gg, "TYPE LIST", Text13)
            Call SK_Strvalidate(Text12, Text13, "P_S", "", "", G_Con, "")


            Text1.Focus()
        End If
    End Sub
    Private Sub Text12_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.DoubleClick
        Dim gg As String = String.Empty
        On Error Resume Next
        gg = "NEW,OLD"
        Sk_SelectionwindowTx(Text12, gg, "TYPE LIST", Text13)
        Call SK_Strvalidate(Text12, Text13, "P_S", "", "", G_Con, "")
        ' Unlike the Enter path, a double-click also runs K_New_Old_Operation explicitly after the
        ' choice is made.
        K_New_Old_Operation()
        Text1.Focus()
    End Sub
    Private Sub Text12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text12.MouseMove
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        ' Leaving restores Text12's resting colour and highlights Command1 as the next control.
        Text12.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text14_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.DoubleClick
        On Error Resume Next
        Dim bStrTest As String = String.Empty
        ' The patient picker is offered only when the type is not NEW.
        If Text12.Text <> "NEW" Then
            If Text12.Text <> "NEW" Then
                Dim HdStr As String
                Dim ColStr As String
                Dim aligncol As String
                ' The header, width and alignment lists each have eight entries, matching the
                ' eight columns in the SELECT. Adding or removing a column means changing all four
                ' together, here and in the Enter and KeyPress handlers.
                HdStr = "PATIENT NO.,REG.NO.,PATIENT NAME,PRESCRIPTION EXPIRE DATE,ADDRESS,CITY,SEX,WEIGHT"
                ColStr = "1300,1200,2000,3000,3000,1200,500,600"
                aligncol = "7,1,1,1,1,1,1,7"
                bStrTest = "SELECT patientno,regno,patientname,presexpiredate,address,city,sex,weight FROM patient order by patientno asc"
                Call Sk_MultiColSelectionWindow(Text14, bStrTest, G_Con, Text15, HdStr, ColStr, aligncol, 1, 1, Nothing, "LIST OF PATIENTS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' After the pick, SK_Strvalidate checks Text14 against patientno or regno in the
                ' patient table. Text15's result is kept in Text14.Tag, and then the patient's
                ' details are loaded by the number in Text14.
                Call SK_Strvalidate(Text14, Text15, "patientno", "regno", "patient", G_Con, "")
                Text14.Tag = Text15.Text
                MSFLEXOther.Focus()
                K_Read_PatientDetails_By_RegNo((Text14.Text), 1, 0)
            End If
        Else
            GoTo out
        End If

out:
    End Sub
    Private Sub Text14_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text16.Focus()
        End If
    End Sub
    Private Sub Text14_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text14.MouseMove
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        Dim bStrTest As String = String.Empty
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.Lime
        TextSelect(Me.ActiveControl)

        Dim HdStr As String
        Dim ColStr As String
        Dim aligncol As String
        If Text12.Text <> "NEW" Then
            ' The picker opens on entry only when Text14 is still empty, so tabbing back into a
            ' filled field does not reopen it.
            If Text14.Text = "" And Text12.Text <> "NEW" Then
                HdStr = "PATIENT NO.,REG.NO.,PATIENT NAME,PRESCRIPTION EXPIRE DATE,ADDRESS,CITY,SEX,WEIGHT"
                ColStr = "1300,1200,2000,3000,3000,1200,500,600"
                aligncol = "7,1,1,1,1,1,1,7"
                bStrTest = "SELECT patientno,regno,patientname,presexpiredate,address,city,sex,weight FROM patient order by patientno asc"
                Call Sk_MultiColSelectionWindow(Text14, bStrTest, G_Con, Text15, HdStr, ColStr, aligncol, 1, 1, Nothing, "LIST OF PATIENTS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text14, Text15, "patientno", "regno", "patient", G_Con, "")
                Text14.Tag = Text15.Text
                MSFLEXOther.Focus()
                K_Read_PatientDetails_By_RegNo((Text14.Text), 1, 0)
            End If
        Else
            GoTo out
        End If


out:
    End Sub
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        Dim bStrTest As String = String.Empty
        On Error Resume Next
        ' Enter is turned into a Tab first. The picker block below runs for any key press, not
        ' only Enter, whenever the type is not NEW, and afterwards focus moves on to the doctor
        ' field Text16.
        If Asc(eventArgs.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
        If Text12.Text <> "NEW" Then
            If Text12.Text <> "NEW" Then

                Dim HdStr As String
                Dim ColStr As String
                Dim aligncol As String
                HdStr = "PATIENT NO.,REG.NO.,PATIENT NAME,PRESCRIPTION EXPIRE DATE,ADDRESS,CITY,SEX,WEIGHT"
                ColStr = "1300,1200,2000,3000,3000,1200,500,600"
                aligncol = "7,1,1,1,1,1,1,7"
                bStrTest = "SELECT patientno,regno,patientname,presexpiredate,address,city,sex,weight FROM patient order by patientno asc"
                Call Sk_MultiColSelectionWindow(Text14, bStrTest, G_Con, Text15, HdStr, ColStr, aligncol, 1, 1, Nothing, "LIST OF PATIENTS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(Text14, Text15, "patientno", "regno", "patient", G_Con, "")
                Text14.Tag = Text15.Text
                Text16.Focus()
                Text16.BackColor = System.Drawing.Color.Lime
                K_Read_PatientDetails_By_RegNo((Text14.Text), 1, 0)
            End If
        Else
            GoTo out
        End If
out:
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        ' Patient details are reloaded on every exit from Text14, whichever path set its value.
        K_Read_PatientDetails_By_RegNo((Text14.Text), 1, 0)
    End Sub
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text16_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.DoubleClick
        On Error Resume Next
        Dim bStrTest As String = String.Empty

        ' The doctor picker opens only while Text16 is empty. Both the header list and the column
        ' widths have ten entries, matching the ten selected doctor columns. The second query,
        ' limited to addinformation = true, is passed to the window as an alternative row source.
        If Text16.Text = "" Then

            Dim HdStr As String
            Dim ColStr As String
            Dim aligncol As String
            Dim selstr As String
            HdStr = "S.NO.,DOCTOR NAME,REG.NO.,QUALIFICATION,ADDRESS1,ADDRESS2,CITY,PHONE NO.,FEES,VALIDATION"
            ColStr = "675,2500,2000,2000,3000,3000,1500,1500,800,1500"
            aligncol = "7,1,1,1,1,1,1,1,7,7"
            bStrTest = "SELECT sno,pname,regno,qualification,address1,address2,city,phone1,consultfees,validdays FROM doctor  order by sno asc"
            selstr = "SELECT sno,pname,regno,qualification,address1,address2,city,phone1,consultfees,validdays FROM doctor where addinformation=true order by sno asc"
            Call Sk_MultiColSelectionWindow(Text16, bStrTest, G_Con, Text17, HdStr, ColStr, aligncol, 1, 1, Nothing, "LIST OF DOCTORS", 1, 1, selstr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(Text16, Text17, "sno", "pname", "doctor", G_Con, "")
            ' Text22 is read after the doctor details load. Val gives 0 for empty or non-numeric
            ' text. A value above 0, for example "150", checks Check4 and focuses it; otherwise
            ' Check4 is cleared and focus goes to txtConsultAfter.
            K_Read_DoctorsDetails_By_SNo()
            If (Val(Text22.Text) > 0) Then
                Check4.CheckState = System.Windows.Forms.CheckState.Checked
                Check4.Focus()
            Else
                txtConsultAfter.Focus()
                Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
    End Sub
    Private Sub Text16_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text16.MouseMove
    End Sub
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.BackColor = System.Drawing.Color.Lime
        TextSelect(Me.ActiveControl)
    End Sub
    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Escape skips ahead to Text18, continuing the Escape chain from the grid and Text14.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text18.Focus()
        End If
    End Sub

End Class
