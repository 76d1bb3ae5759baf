' Backs a doctor prescription entry form: it checks the typed fields, saves or deletes the
' prescription, settles which party account code goes in txtPcode, and then decides whether to
' call the money receipt routine. Command1 saves, Command4 saves and then prints, Command3
' deletes, and the Load handler resets the form and is also called directly after an accepted save
' or a delete. The caption of Command1 carries the mode ("&Accept" for a new entry, "&Modify"
' otherwise) and is checked again after saving. The form caption is set to "Doctor Prescription
' Deletion" just before some receipt calls, which receive the form itself, and is set back
' afterwards.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Partial Friend Class kfrm150708
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check below shows a message, moves focus to the offending control and exits before
    ''' anything is saved. Only after all checks pass and the user answers Yes are the save, patient
    ''' number, party account and receipt steps run, in that order.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' With Resume Next, a failing query or conversion does not stop the handler; the next
        ' statement runs instead.
        On Error Resume Next
        Dim varstemp As String = String.Empty
        Dim varMsg As String
        Dim strquery As String = String.Empty
        Dim intmoneyreceiptnumber As Integer
        Dim mdatatable As New DataTable

        ' Len is zero only for empty text, so a serial made of spaces passes this check.
        If Len(Text1.Text) <= 0 Then
            MsgBox("Please Enter Valid S No.", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If


        If Len(Text6.Text) <= 0 Then
            MsgBox("Please Enter Patint Name", MsgBoxStyle.Information)
            Text6.Focus()
            Exit Sub
        End If

        ' Both branches require Text14; only the message differs. UCase lets "old" typed in any
        ' case choose the pick-from-list wording.
        If UCase(Text12.Text) = "OLD" Then
            If Text14.Text = "" Then
                MsgBox("Please Select Reg. No From List", MsgBoxStyle.Information)
                Text14.Focus()
                Exit Sub
            End If
        Else
            If Text14.Text = "" Then
                MsgBox("Please Enter Reg. No", MsgBoxStyle.Information)
                Text14.Focus()
                Exit Sub
            End If
        End If


        ' One of the two sex options must be chosen; both unchecked stops the save.
        If Option1.Checked = False And Option2.Checked = False Then
            MsgBox("Please Define Sex", MsgBoxStyle.Information)
            Option1.Focus()
            Exit Sub
        End If
        If MaskEdBox1.Text = "" Then
            MsgBox("Please enter S. date.")
            MaskEdBox1.Focus()
            Exit Sub
        End If
        ' A DateCheck result of 1 is treated as a bad date and stops here; any other value lets
        ' the save continue.
        intmoneyreceiptnumber = DateCheck(MaskEdBox1)
        If intmoneyreceiptnumber = 1 Then
            MaskEdBox1.Focus()
            Exit Sub
        End If
        If Text16.Text = "" Then
            MsgBox("Please Select Doctor From Selection Box", MsgBoxStyle.Information)
            Text16.Focus()
            Exit Sub
        End If


        ' When the picker date is later than the date in Text28, an empty Text22 is filled with 0
        ' so the field shows an explicit zero amount.
        If CDate(DTPicker1.Value) > CDate(Text28.Text) Then
            If Text22.Text = "" Then
                Text22.Text = 0
            End If
        End If

        ' The confirmation wording follows the button caption, which is the same mode flag tested
        ' again after the save.
        If CStr(Command1.Text) = "&Accept" Then
            varMsg = "Accept !!!" & Chr(13) & "Are You Sure ?"
        Else

            varMsg = "Modify !!!" & Chr(13) & "Are You Sure ?"
        End If
        varstemp = Text1.Text
        Dim ids As New DataTable

        If (MsgBox(varMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
            ' The save runs before the party account is settled, so the receipt step further down
            ' sees the saved record and the final txtPcode.
            Call K_EditAdd_150708()

            Call GenPatientNo()

            ' For a new entry with no party code, Yes creates the party account. No falls back to
            ' the DefPatientAccount value from parameter2, used only when it is above 0. If no
            ' such row exists, txtPcode stays empty, Val gives 0 and every receipt branch below is
            ' skipped.
            If CStr(Command1.Text) = "&Accept" Then

                If txtPcode.Text = "" Then
                    Dim ans As String
                    ans = MsgBox("Do you want to create party account.", MsgBoxStyle.YesNo, "Confirm")
                    If ans = vbYes Then
                        Call dm_CreatePartyOfPatient()

                    Else

                        strquery = "select FieldName1,FieldValue1 from parameter2 where FieldName1='DefPatientAccount' and FieldValue1 > 0"
                        mdatatable = pmsFillDataTable(strquery, ADOStrcnn)
                        If mdatatable.Rows.Count > 0 Then
                            txtPcode.Text = Val(mdatatable.Rows(0).Item("FieldValue1").ToString)
                        End If

                    End If
                End If
            Else


                ' In modify mode the user is not asked. An empty code takes the default account,
                ' and an existing code goes straight to dm_CreatePartyOfPatient.
                If txtPcode.Text = "" Then
                    strquery = "select FieldName1,FieldValue1 from parameter2 where FieldName1='DefPatientAccount' and FieldValue1 > 0"
                    mdatatable = pmsFillDataTable(strquery, ADOStrcnn)
                    If mdatatable.Rows.Count > 0 Then
                        txtPcode.Text = Val(mdatatable.Rows(0).Item("FieldValue1").ToString)
                    End If
                Else


                    Call dm_CreatePartyOfPatient()


                End If
            End If


            ' Example: Accept with txtPcode 15, amount 200 and Check4 ticked takes the first
            ' branch. Modify with amount 0 takes the second. Modify with amount 200 and Check4
            ' unticked takes the third. Accept with Check4 unticked calls nothing.
            If Val(txtPcode.Text) <> 0 And Val(Text22.Text) > 0 And Check4.CheckState = 1 Then
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)

            ElseIf Val(txtPcode.Text) <> 0 And Val(Text22.Text) = 0 And Command1.Text = "&Modify" Then
                ' Caption and checkbox are set before the call, and the form is passed in with
                ' them.
                Me.Text = "Doctor Prescription Deletion"
                Check4.CheckState = 1
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)

            ElseIf Val(txtPcode.Text) <> 0 And Val(Text22.Text) > 0 And Command1.Text = "&Modify" And Check4.CheckState = 0 Then
                Me.Text = "Doctor Prescription Deletion"
                Check4.CheckState = 1
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)
            End If
            ' An accepted entry resets the form through the Load handler for the next entry; a
            ' modification keeps its fields on screen.
            If Command1.Text = "&Accept" Then
                Call kfrm150708_Load(Me, New System.EventArgs())
            End If
            ' Puts the caption back after a deletion-caption receipt call in modify mode.
            If Command1.Text = "&Modify" And Me.Text = "Doctor Prescription Deletion" Then
                Me.Text = "Doctor Prescription Modification"
            End If

            ' Apostrophes in the serial are doubled so it stays a valid quoted SQL literal.
            strquery = "select cashreceipt from doctorprescription where sno='" & Replace(Text1.Text, "'", "''") & "'"
            ids = pmsFillDataTable(strquery, ADOStrcnn)

            ' The checkbox is reloaded from the stored cashreceipt value, so it shows what was
            ' saved rather than what was ticked.
            Check4.CheckState = Val(ids.Rows(0).Item("cashreceipt").ToString)

            ' Focus and green highlight return to Text12, ready for the next entry.
            Text12.Focus()
            Text12.BackColor = Color.Lime
            Command1.BackColor = Color.Lime
        Else
            Exit Sub
        End If


    End Sub

    Private Sub Command1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseMove

    End Sub

    ''' <summary>
    ''' Enter turns the button red and Leave turns it back to lime, so the focused button stands
    ''' out.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Escape (key code 27) sends focus back to the serial field without clicking the button.
    ''' </summary>
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If (KeyAscii = 27) Then
            Text1.Focus()
        End If

    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Load sets CausesValidation to False on this button, so clicking it does not validate the
    ''' control that is losing focus before the close prompt.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim varmsg As MsgBoxResult
        varmsg = MsgBox("   Reject !!!" & Chr(13) & "Close this window ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If varmsg = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub Command2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseMove

    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Same Escape-to-serial behaviour as the Accept button.
    ''' </summary>
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If (KeyAscii = 27) Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' The deletion caption is set before K_Delete_150708 and the receipt call run, and the form is
    ''' then reset through the Load handler.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim varMsg As String
        varMsg = "Delete !!!" & Chr(13) & "Are You Sure ?"
        If (MsgBox(varMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then

            Me.Text = "Doctor Prescription Deletion"
            Call K_Delete_150708()
            Call GenPatientNo()
            Call MoneyReceiptDoctorPrescriptionFormAdd(Me)
            kfrm150708_Load(Me, New System.EventArgs())


            ' Focus goes to cmbtype after the reset rather than to Text12 as after a save.
            cmbtype.Focus()
            Command3.BackColor = Color.Lime
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Command3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseMove

    End Sub

    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Escape moves focus to the serial field here as well.
    ''' </summary>
    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If (KeyAscii = 27) Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Runs the same checks, save and receipt steps as Command1_Click, without the zero default for
    ''' Text22, and then prints. The blank-form reset happens only after printing.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next

        Dim lngmsg As Integer
        Dim mdatatable As New DataTable

        Dim mdatatable1 As New DataTable
        Dim strquery As String = String.Empty

        Dim sno As String
        Dim varMsg As String
        Dim varNumber As String

        If Len(Text1.Text) <= 0 Then
            MsgBox("Please Enter Valid S No.", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If


        If Len(Text6.Text) <= 0 Then
            MsgBox("Please Enter Patint Name", MsgBoxStyle.Information)
            Text6.Focus()
            Exit Sub
        End If

        If UCase(Text12.Text) = "OLD" Then
            If Text14.Text = "" Then
                MsgBox("Please Select Reg. No From List", MsgBoxStyle.Information)
                Text14.Focus()
                Exit Sub
            End If
        Else
            If Text14.Text = "" Then
                MsgBox("Please Enter Reg. No", MsgBoxStyle.Information)
                Text14.Focus()
                Exit Sub
            End If
        End If


        If Option1.Checked = False And Option2.Checked = False Then
            MsgBox("Please Define Sex", MsgBoxStyle.Information)
            Option1.Focus()
            Exit Sub
        End If
        If MaskEdBox1.Text = "" Then
            MsgBox("Please enter S. date.")
            MaskEdBox1.Focus()
            Exit Sub
        End If
        ' The same DateCheck rule applies: a result of 1 stops here.
        lngmsg = DateCheck(MaskEdBox1)
        If lngmsg = 1 Then
            MaskEdBox1.Focus()
            Exit Sub
        End If
        If Text16.Text = "" Then
            MsgBox("Please Select Doctor From Selection Box", MsgBoxStyle.Information)
            Text16.Focus()
            Exit Sub
        End If

        varNumber = Text1.Text

        If CStr(Command1.Text) = "&Accept" Then
            varMsg = "Accept Print !!!! Are You Sure ?"


        Else
            varMsg = "Modify Print !!!! Are You Sure ?"


        End If

        If (MsgBox(varMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then

            ' sno is captured before the save calls, and this value is what the print dialog
            ' receives.
            sno = Text1.Text
            Call K_EditAdd_150708()


            Call GenPatientNo()


            If CStr(Command1.Text) = "&Accept" Then

                If txtPcode.Text = "" Then
                    Dim ans As String
                    ans = MsgBox("Do You Want to Create Party Account.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm")
                    If ans = vbYes Then
                        Call dm_CreatePartyOfPatient()

                    Else

                        strquery = "select FieldName1,FieldValue1 from parameter2 where FieldName1='DefPatientAccount' and FieldValue1 > 0"
                        mdatatable = pmsFillDataTable(strquery, ADOStrcnn)
                        If mdatatable.Rows.Count > 0 Then
                            txtPcode.Text = Val(mdatatable.Rows(0).Item("FieldValue1").ToString)
                        End If
                    End If
                End If
            Else


                If txtPcode.Text = "" Then
                    strquery = "select FieldName1,FieldValue1 from parameter2 where FieldName1='DefPatientAccount' and FieldValue1 > 0"
                    mdatatable = pmsFillDataTable(strquery, ADOStrcnn)
                    If mdatatable.Rows.Count > 0 Then
                        txtPcode.Text = Val(mdatatable.Rows(0).Item("FieldValue1").ToString)
                    End If
                Else
                    ' As in Command1_Click, modify mode with an existing party code goes to
                    ' dm_CreatePartyOfPatient without asking.
                    Call dm_CreatePartyOfPatient()

                End If
            End If


            ' Same three-way receipt decision as in Command1_Click; see the example there.
            If Val(txtPcode.Text) <> 0 And Val(Text22.Text) > 0 And Check4.CheckState = 1 Then
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)

            ElseIf Val(txtPcode.Text) <> 0 And Val(Text22.Text) = 0 And Command1.Text = "&Modify" Then
                Me.Text = "Doctor Prescription Deletion"
                Check4.CheckState = 1
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)

            ElseIf Val(txtPcode.Text) <> 0 And Val(Text22.Text) > 0 And Command1.Text = "&Modify" And Check4.CheckState = 0 Then
                Me.Text = "Doctor Prescription Deletion"
                Check4.CheckState = 1
                Call MoneyReceiptDoctorPrescriptionFormAdd(Me)
            End If
            If Command1.Text = "&Modify" And Me.Text = "Doctor Prescription Deletion" Then
                Me.Text = "Doctor Prescription Modification"
            End If

            Dim mrsinvoice As Recordset

            ' This reads through a DAO dynaset on Db rather than through pmsFillDataTable, but it
            ' fetches the same cashreceipt value for the serial.
            mrsinvoice = Db.OpenRecordset("select cashreceipt from doctorprescription where sno='" & Replace(Text1.Text, "'", "''") & "'", Type:=RecordsetTypeEnum.dbOpenDynaset)
            Check4.CheckState = mrsinvoice.Fields("cashreceipt").Value


            ' The first row's invoiceformatselection picks the print path. False only tags
            ' Option14 and shows nothing. True fills the PrintDialog form with the saved serial
            ' and "PRESCRIPTION" and shows it modally.
            strquery = "Select invoiceformatselection From Parameter"
            mdatatable1 = pmsFillDataTable(strquery, ADOStrcnn)

            If mdatatable1.Rows(0).Item("invoiceformatselection") = False Then
                PrintDialog.Option14.Tag = "PRESCRIPTION"
            Else
                PrintDialog.Frame8.Visible = True
                PrintDialog.Tag = "PRESCRIPTION"
                ELDETRO.PrintDialog.Text5.Text = sno
                PrintDialog.Combo1.Text = "PRESCRIPTION"
                PrintDialog.Option14.Tag = "PRESCRIPTION"
                ' ShowDialog blocks until the dialog closes, so the reset below happens after
                ' printing.
                PrintDialog.ShowDialog()

            End If

            ' An accepted entry is reset only now, after the dialog, so the serial shown during
            ' printing is the one just saved.
            If Command1.Text = "&Accept" Then
                Call kfrm150708_Load(Me, New System.EventArgs())
            End If

            Text12.Focus()
            Text12.BackColor = Color.Lime
        End If
    End Sub

    Private Sub Command4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command4.MouseMove

    End Sub

    ''' <summary>
    ''' The picked date is copied into the masked box in dd/MM/yyyy, the same format Load writes and
    ''' the save checks read.
    ''' </summary>
    Private Sub DTPicker1_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker1.CloseUp
        On Error Resume Next
        MaskEdBox1.Text = VB.Format(DTPicker1.Value, "dd/MM/yyyy")
    End Sub

    Private Sub DTPicker1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComCtl2.DDTPickerEvents_MouseMoveEvent) Handles DTPicker1.MouseMoveEvent

    End Sub
    ''' <summary>
    ''' RejectValidate may change the key code. When it comes back as 0, the key is marked handled
    ''' and never reaches the control.
    ''' </summary>
    Private Sub kfrm150708_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Call RejectValidate(KeyAscii, Check1)
        eventArgs.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Each activation, including returning from another window, puts focus on Text12.
    ''' </summary>
    Private Sub kfrm150708_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Text12.Focus()
    End Sub

    ''' <summary>
    ''' Besides running at form load, this is called directly after an accepted save and after a
    ''' delete to start a fresh entry. The clear step runs first, so the dates, serial and lists
    ''' below are written over blank fields.
    ''' </summary>
    Private Sub kfrm150708_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim varcount As Integer
        Dim varyearcount As Integer
        Dim varmonthcount As Integer
        Dim vardaycount As Integer


        Call K_Clear_150708()
        MaskEdBox1.Text = VB.Format(Today, "dd/MM/yyyy")
        DTPicker1.Value = VB.Format(Today, "dd/MM/yyyy")

        DTPicker2.Value = VB.Format(Today, "dd/MM/yyyy")


        ' The mask is removed before the text is cleared and then put back, leaving the box empty
        ' with the ##/##/#### pattern.
        MaskEdBox2.Mask = ""
        MaskEdBox2.Text = ""
        MaskEdBox2.Mask = "##/##/####"
        Command2.CausesValidation = False

        FLX3.Visible = False
        Label22.Visible = False

        Call GenPatientNo()

        Call dm_CreateOtherDetailGridStructure()
        Call dm_hideProblemDiag()

        Dim mstrno As String

        ' The serial prefix follows Text12 after the clear step: "NEW" gives an N- number and
        ' "OLD" an O- number, both based on today's date in MaskEdBox1. The test is case-sensitive
        ' here, and any other value leaves Text1 as the clear step left it.
        If Text12.Text = "NEW" Then
            mstrno = SK_NewMultiSeriesNoDAO("N-", "sno", "doctorprescription", Db, CDate(MaskEdBox1.Text), "sdate")
            Text1.Text = mstrno

        ElseIf Text12.Text = "OLD" Then
            mstrno = SK_NewMultiSeriesNoDAO("O-", "sno", "doctorprescription", Db, CDate(MaskEdBox1.Text), "sdate")
            Text1.Text = mstrno
        End If
        Dim strquery As String
        Dim mdatatable As New DataTable
        ' A blank first entry gets ItemData 0, and each diagnosis then goes one index later with
        ' its Sno as ItemData. For example, row 0 lands at index 1, so index 0 always means no
        ' diagnosis. With no rows, the combo stays empty with no blank entry.
        strquery = "select Sno,Sname from DiagMaster order by Sname"
        mdatatable = pmsFillDataTable(strquery, ADOStrcnn)
        comboDiag.Items.Clear()


        If mdatatable.Rows.Count > 0 Then
            comboDiag.Items.Add("")
            VB6.SetItemData(comboDiag, 0, 0)
            For varcount = 0 To mdatatable.Rows.Count - 1
                comboDiag.Items.Add((mdatatable.Rows(varcount).Item("Sname")))
                VB6.SetItemData(comboDiag, varcount + 1, Val(mdatatable.Rows(varcount).Item("Sno").ToString))

            Next


        End If
        mdatatable.Dispose()
        ' The year list has a leading blank and then runs from the current year down to 1930,
        ' newest first. Months 1 to 12 and days 1 to 31 follow the same blank-first pattern, with
        ' days not limited by month.
        Dim currentdate As Date = Today()


        Dim currentyear As Short
        currentyear = Year(currentdate)

        cmbYear.Items.Add("")

        For varyearcount = currentyear To 1930 Step -1
            cmbYear.Items.Add(varyearcount)
        Next
        cmbMonth.Items.Add("")
        For varmonthcount = 1 To 12
            cmbMonth.Items.Add(varmonthcount)
        Next
        cmbDay.Items.Add("")
        For vardaycount = 1 To 31
            cmbDay.Items.Add(vardaycount)
        Next

        dmShowAgeText()

        ' Resizing runs last, after every control has been filled.
        Call asResizeForm(Me, False)

    End Sub
    ''' <summary>
    ''' Fills cmbAgeMask from the FiledValue2 text of the Parameter2 row named PrescAgeText, and
    ''' only when that row's FieldValue1 is 1. The text is split on "::", so "Years::Months" gives
    ''' two items. When no row matches, the existing items are left untouched.
    ''' </summary>
    Private Sub dmShowAgeText()
        On Error Resume Next

        Dim varindex As Integer
        Dim strcaption As String
        Dim strcaption1() As String
        Dim strreadfield As String = String.Empty
        Dim mdatatable As New DataTable

        strreadfield = "select FieldName1,FiledValue2 from Parameter2 where FieldName1 = 'PrescAgeText' and FieldValue1 = 1"
        mdatatable = pmsFillDataTable(strreadfield, ADOStrcnn)
        If mdatatable.Rows.Count > 0 Then
            ' A null FiledValue2 is read as an empty caption so Split does not receive DBNull.
            strcaption = IIf(IsDBNull(mdatatable.Rows(0).Item("FiledValue2")), "", mdatatable.Rows(0).Item("FiledValue2"))
            strcaption1 = Split(strcaption, "::")
            cmbAgeMask.Items.Clear()
            For varindex = 0 To UBound(strcaption1)

                cmbAgeMask.Items.Add(strcaption1(varindex))

            Next
        End If

    End Sub

End Class
