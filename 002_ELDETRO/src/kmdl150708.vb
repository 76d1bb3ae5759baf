''' <summary>
''' Drives the doctor prescription form kfrm150708 by reading and writing its controls directly. It
''' moves data between the form and the doctorprescription, medicineRecommended,
''' prescriptionDiagnosisDetail, patient and party tables, and the [money], moneydetail and
''' adjustvalue ledger. K_Read_150708 loads a number and switches the form between add and modify
''' mode by setting captions. The save, party and money routines later test those exact caption
''' strings, so the captions act as the shared mode state. Saving goes through K_EditAdd_150708,
''' which upserts the patient and then rewrites the child medicine and diagnosis rows; money posting
''' and party creation are separate routines. Most routines run under On Error Resume Next and build
''' SQL by concatenation, with text values quoted through SqlText.
''' </summary>
Module kmdl150708

#Region "Opd_Single"

    ''' <summary>
    ''' Resets the entry fields, the doctor regno label and both option buttons to blank, and sets
    ''' MaskEdBox1 to today so a fresh entry starts dated today.
    ''' </summary>
    Sub K_Clear_150708()
        On Error Resume Next
        With kfrm150708
            .Text12.Text = ""
            .Text13.Text = ""
            .lblregno.Text = ""
            .Text4.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text1.Text = ""
            .Text14.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text17.Text = ""
            .Text18.Text = ""
            .Text19.Text = ""
            .Text20.Text = ""
            .Text21.Text = ""
            .Text22.Text = ""
            .Text23.Text = ""
            .Text25.Text = ""
            .Txtmobileno.Text = ""
            .MaskEdBox1.Text = Now.Date
            .Text2.Text = ""
            .Text3.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text11.Text = ""
            .Option1.Checked = False
            .Option2.Checked = False
            .txtageIntext.Text = ""

            .txtPcode.Text = ""

        End With

    End Sub


    ''' <summary>
    ''' Saves the prescription whose number is in Text1. It looks up sno in doctorprescription to
    ''' choose between insert and update, then upserts the patient row, replaces every
    ''' medicineRecommended row for the number from the grid, and finally rewrites the diagnosis
    ''' rows through dm_saveDiagnosisDetail. All statements share one connection with no
    ''' transaction, and On Error Resume Next lets later steps run even when an earlier one fails.
    ''' </summary>
    Sub K_EditAdd_150708()
        On Error Resume Next
        Dim K_Exist_Rec As Integer, K_Srno As Integer
        Dim Sqlstr As String = String.Empty
        Dim SqlEecstr As String = String.Empty
        Dim JV_Sno As String

        Dim K_Gcon As New OleDb.OleDbConnection(ADOStrcnn)

        K_Gcon.Open()

        Dim K_dt As New DataTable
        Dim K_ole_Cmd As New OleDb.OleDbCommand

        With kfrm150708

            ' Declared Integer, so True is stored as -1 and False as 0. That number is what lands
            ' in the cashreceipt column of the SQL text, and K_Read_150708 later compares the
            ' column with True.
            Dim cashDirxada As Integer

            If .Check4.Checked = True Then
                cashDirxada = True
            Else
                cashDirxada = False
            End If

            Dim sdate As String = ""

            ' Each date field becomes either a quoted yyyy-MM-dd literal or the bare word NULL, so
            ' it can be spliced into the SQL without further quoting. A blank or unparseable mask
            ' gives NULL rather than an error.
            If IsDate(.MaskEdBox1.Text) = True Then
                sdate = "'" & Format(CDate(.MaskEdBox1.Text), "yyyy-MM-dd") & "'"
            Else
                sdate = "NULL"
            End If

            Dim nextvisitdate As String = ""

            If IsDate(.MaskEdBox2.Text) = True Then
                nextvisitdate = "'" & Format(CDate(.MaskEdBox2.Text), "yyyy-MM-dd") & "'"
            Else
                nextvisitdate = "NULL"
            End If


            Dim PrescriptionExpireDate As String = ""

            If IsDate(.Text28.Text) = True Then
                PrescriptionExpireDate = "'" & Format(CDate(.Text28.Text), "yyyy-MM-dd") & "'"
            Else
                PrescriptionExpireDate = "NULL"
            End If

            ' The trimmed prescription number keys the header, the medicine rows, the diagnosis
            ' rows and the user log entry.
            JV_Sno = .Text1.Text.Trim

            Sqlstr = "select * from doctorprescription where sno='" & SqlText(JV_Sno) & "'"

            K_dt = pmsFillDataTable(Sqlstr, ADOStrcnn)
            K_Exist_Rec = K_dt.Rows.Count

            ' A row found for the number means edit and none means a new entry. The same count
            ' later picks the log text and the action code 2 or 1.
            If Val(K_Exist_Rec) > 0 Then
                ' doctorname receives the numeric doctor number from Text17, not a name.
                ' K_Read_150708 relies on this when it looks up doctor.sno from this column.
                SqlEecstr = "Update doctorprescription Set " & _
                                        "sdate=" & sdate & ",doctorname=" & Val(.Text17.Text) & ",regno='" & SqlText(.Text14.Text.Trim) & "'" & ",Patientname='" & SqlText(.Text6.Text.Trim) & "',fatherhusbandname='" & SqlText(.Text25.Text.Trim) & "'" & ",mobileno='" & SqlText(.Txtmobileno.Text.Trim) & "',problem='" & SqlText(.Text4.Text.Trim) & "',diagnosis='" & SqlText(.Text8.Text.Trim) & "',prescription='" & SqlText(.Text9.Text.Trim) & "',nextvisitdate=" & nextvisitdate & ",consultfees=" & Val(.Text22.Text) & ",validdays=" & Val(.Text23.Text) & ",cashreceipt=" & cashDirxada & ",consultAfterDay=" & Val(.txtConsultAfter.Text) & ",problemCode='" & SqlText(.txtListProb.Text.Trim) & "',diagDoneCode='" & SqlText(.txtListDiag.Text.Trim) & "',precautionCode='" & SqlText(.txtListPrecaution.Text) & "'" & ",PrescriptionExpireDate=" & PrescriptionExpireDate & " Where sno='" & SqlText(JV_Sno) & "'"
            Else
                ' Same values as the update plus sno. The column list and the Values list must
                ' stay in the same order, one for one.
                SqlEecstr = "Insert Into doctorprescription(sno,sdate,doctorname,regno,Patientname,fatherhusbandname,mobileno,problem,diagnosis,prescription,nextvisitdate,consultfees,validdays,cashreceipt,consultAfterDay,problemCode,diagDoneCode,precautionCode,PrescriptionExpireDate)" & _
                                        "Values('" & SqlText(JV_Sno) & "'," & sdate & "," & Val(.Text17.Text) & ",'" & SqlText(.Text14.Text.Trim) & "','" & SqlText(.Text6.Text.Trim) & "','" & SqlText(.Text25.Text.Trim) & "','" & SqlText(.Txtmobileno.Text.Trim) & "','" & SqlText(.Text4.Text.Trim) & "','" & SqlText(.Text8.Text.Trim) & "','" & SqlText(.Text9.Text.Trim) & "'," & nextvisitdate & "," & Val(.Text22.Text) & "," & Val(.Text23.Text) & "," & cashDirxada & "," & Val(.txtConsultAfter.Text) & ",'" & SqlText(.txtListProb.Text.Trim) & "','" & SqlText(.txtListDiag.Text.Trim) & "','" & SqlText(.txtListPrecaution.Text) & "'," & PrescriptionExpireDate & ")"
            End If
            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()
            ' Logs the fee from Text22 against the prescription number. Action 1 is written for a
            ' new entry and 2 for an edit; both delete routines write 3.
            WriteUserlog_Thread(IIf(Val(K_Exist_Rec) > 0, "Doctor Prescription Edit", "Doctor Prescription Entry"), JV_Sno, "PRESCRIPTION", Val(.Text22.Text), "", "", "", "", Nothing, IIf(Val(K_Exist_Rec) > 0, 2, 1), 0)
            ' Upserts the patient row for the registration number in Text14 from the same form
            ' fields before the medicine rows are touched.
            K_Update_Patientdetail(.Text6.Text)

            K_ole_Cmd = New OleDb.OleDbCommand

            ' Medicine rows are replaced wholesale: every row for the number is deleted and the
            ' grid is written back, so rows removed from the grid also disappear from the table.
            SqlEecstr = "delete from medicineRecommended where sno='" & SqlText(JV_Sno) & "'"

            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()

            For K_Srno = 0 To .dg.Rows.Count - 1
                ' Only grid rows whose column 0 (the medicine name shown) is non-blank are stored,
                ' so rows blanked by rkMedicineEcomaddUp are skipped.
                If .dg.Item(0, K_Srno).Value.ToString.Trim <> "" Then


                    Dim MedRec_ole_Cmd As New OleDb.OleDbCommand

                    ' OleDb binds parameters by position, so the Add calls below must stay in the
                    ' order of the VALUES list; the @ names only label them.
                    Sqlstr = "insert into medicineRecommended(sno,medicinename,dosage,noofdays)values (@_sno,@_medicinename,@_dosage,@_noofdays)"
                    MedRec_ole_Cmd = New OleDb.OleDbCommand(Sqlstr, K_Gcon)

                    MedRec_ole_Cmd.Parameters.Add("@_sno", OleDb.OleDbType.VarChar).Value = JV_Sno
                    ' Column 3 holds the medicine number, column 4 the dosage number and column 2
                    ' the day count, all stored as integers. Val reads only the leading number, so
                    ' a cell reading 12 days stores 12 and a blank cell stores 0.
                    MedRec_ole_Cmd.Parameters.Add("@_medicinename", OleDb.OleDbType.Integer).Value = Val(.dg.Item(3, K_Srno).Value.ToString)
                    MedRec_ole_Cmd.Parameters.Add("@_dosage", OleDb.OleDbType.Integer).Value = Val(.dg.Item(4, K_Srno).Value.ToString)
                    MedRec_ole_Cmd.Parameters.Add("@_noofdays", OleDb.OleDbType.Integer).Value = Val(.dg.Item(2, K_Srno).Value.ToString)
                    MedRec_ole_Cmd.ExecuteNonQuery()
                    MedRec_ole_Cmd.Dispose()
                End If
            Next

            ' Diagnosis rows are written last, keyed by the same trimmed number.
            dm_saveDiagnosisDetail(.Text1.Text.Trim)

        End With
        ' Errors are resumed, so Close is reached even when a statement above failed.
        K_Gcon.Close()
    End Sub


    Sub K_Increament_150708()

    End Sub

    Sub K_Increament_150708_Insert(ByRef K_Keycode As Short)
    End Sub


    ''' <summary>
    ''' Deletes the header and the medicine rows for the number in Text1 and logs action 3. Unlike
    ''' K_Delete_150708, it leaves the prescriptionDiagnosisDetail rows and the form focus
    ''' untouched.
    ''' </summary>
    Sub K_DeleteReject_150708()
        On Error Resume Next

        Dim K_Gcon As New OleDb.OleDbConnection(ADOStrcnn)

        K_Gcon.Open()

        Dim K_JV_Sno As String = String.Empty

        With kfrm150708

            K_JV_Sno = .Text1.Text.Trim
            Dim K_ole_Cmd As New OleDb.OleDbCommand
            Dim SqlEecstr As String = String.Empty

            ' The header is deleted before the child medicine rows, and both deletes run even if
            ' the first one fails, because errors are resumed.
            SqlEecstr = "delete from doctorprescription where sno='" & SqlText(K_JV_Sno) & "'"

            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()

            K_ole_Cmd = New OleDb.OleDbCommand

            SqlEecstr = "delete from medicineRecommended where sno='" & SqlText(K_JV_Sno) & "'"

            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()


            'Delete Complete
            WriteUserlog_Thread("Doctor Prescription Delete", K_JV_Sno, "PRESCRIPTION", Val(kfrm150708.Text22.Text), "", "", "", "", Nothing, 3, 0)

        End With

        K_Gcon.Close()

    End Sub

    Sub K_150708_List(Optional ByRef KSort As Object = 0)
    End Sub

    ''' <summary>
    ''' Loads prescription Kno into the form. When the number exists, it switches the form to modify
    ''' mode and fills the header, doctor, patient, medicine grid and diagnosis grid; otherwise it
    ''' switches to add mode and clears everything. The button and window captions set here are read
    ''' back as mode flags by MoneyReceiptDoctorPrescriptionFormAdd, dm_CreatePartyOfPatient and
    ''' GenPatientNo, so their exact text matters.
    ''' </summary>
    Sub K_Read_150708(ByRef Kno As String)

        On Error Resume Next

        Dim K_sqlStr As String = String.Empty
        Dim Kdtfff As Integer
        Dim MedRecrecordcount As Integer
        Dim SqlStr As String = String.Empty
        Dim MedRec_dta As New DataTable
        Dim K_dt As New DataTable
        Dim K_dtMedName As New DataTable
        Dim K_dtDosage As New DataTable
        Dim K_ole_Cmd As New OleDb.OleDbCommand
        Dim SqlEecstr As String = String.Empty

        ' Rebuilds the empty diagnosis grid before anything is loaded, so a number without
        ' diagnosis rows shows three blank input rows.
        dm_CreateOtherDetailGridStructure()

        With kfrm150708

            .Text16.Text = ""
            .cmbAgeMask.Text = ""
            .Text6.Text = "" 'Patient name
            .Text5.Text = "" 'Age
            .Text3.Text = "" 'City
            .Text2.Text = "" 'Address
            .Text7.Text = "" 'Weight
            .Text4.Text = "" 'Problem
            .Text8.Text = "" 'Diagnosis
            .Text9.Text = "" 'Prescription
            .txtListDiag.Text = ""
            .txtListProb.Text = ""
            .txtListPrecaution.Text = ""
            .txtConsultAfter.Text = ""
            .txtageIntext.Text = ""

            'Clear Medicine Recommendations Grid
            .dg.DataSource = Nothing
            .dg.Rows.Clear()

            SqlEecstr = "SELECT doctorprescription.* from doctorprescription where doctorprescription.sno='" & SqlText(Kno) & "'"

            K_dt = pmsFillDataTable(SqlEecstr, ADOStrcnn)

            If K_dt.Rows.Count > 0 Then
                .Command1.Text = "&Modify"
                .Command4.Text = "Modify &Print"
                ' MoneyReceiptDoctorPrescriptionFormAdd compares this caption literally to pick
                ' its modification branch.
                .Text = "Doctor Prescription Modification"


                dm_readDiagnosisDetail(Kno)

                ' The first letter of the number sets Text13. A number starting with N gives 0 and
                ' clears the registration number, and one starting with O gives 1. Any other first
                ' letter leaves Text13 as it was.
                If Microsoft.VisualBasic.Left$(Kno, 1) = "N" Then
                    .Text13.Text = 0
                    .Text14.Text = ""
                ElseIf Microsoft.VisualBasic.Left$(Kno, 1) = "O" Then
                    .Text13.Text = 1
                End If

                ' Values are assigned straight from the row. A NULL in one of these columns raises
                ' an error that On Error Resume Next skips, leaving that field as it was cleared
                ' above.
                .MaskEdBox1.Text = K_dt.Rows(0).Item("sdate")
                .Text6.Text = K_dt.Rows(0).Item("patientname")
                .Text14.Text = K_dt.Rows(0).Item("regno")
                .Text4.Text = K_dt.Rows(0).Item("problem")
                .Text8.Text = K_dt.Rows(0).Item("diagnosis")
                .Text9.Text = K_dt.Rows(0).Item("prescription")
                .txtListProb.Text = K_dt.Rows(0).Item("problemCode")
                .txtListDiag.Text = K_dt.Rows(0).Item("diagDoneCode")
                .txtListPrecaution.Text = K_dt.Rows(0).Item("precautionCode")

                ' nextvisitdate and PrescriptionExpireDate may be NULL, because K_EditAdd_150708
                ' writes NULL for an unparseable date. They are copied only when present;
                ' otherwise the fields keep what they held.
                If Not IsDBNull(K_dt.Rows(0).Item("nextvisitdate")) Then
                    .MaskEdBox2.Text = K_dt.Rows(0).Item("nextvisitdate")
                End If
                .Text22.Text = K_dt.Rows(0).Item("consultfees")
                .Text23.Text = K_dt.Rows(0).Item("validdays")

                If Not IsDBNull(K_dt.Rows(0).Item("PrescriptionExpireDate")) Then
                    .Text28.Text = K_dt.Rows(0).Item("PrescriptionExpireDate")
                End If
                .txtConsultAfter.Text = K_dt.Rows(0).Item("consultAfterDay")
                .Txtmobileno.Text = K_dt.Rows(0).Item("mobileno")

                ' cashreceipt was written as -1 or 0, and comparing it with True covers both.
                ' chkReceipt then mirrors Check4 so the two controls agree.
                If K_dt.Rows(0).Item("cashreceipt") = True Then
                    .Check4.Checked = True
                Else
                    .Check4.Checked = False
                End If

                .chkReceipt.Checked = .Check4.Checked

                ' doctorname holds the doctor's sno, so the doctor table is matched on that
                ' number. Text17 gets the number back so that a later save writes the same value.
                SqlStr = "select pname,regno from doctor where sno=" & K_dt.Rows(0).Item("doctorname")
                K_dtMedName = pmsFillDataTable(SqlStr, ADOStrcnn)

                .Text16.Text = K_dtMedName.Rows(0).Item("pname")  'Doctor Name
                .Text17.Text = Val(K_dt.Rows(0).Item("Doctorname").ToString)
                If Not IsDBNull(K_dtMedName.Rows(0).Item("regno")) Then
                    .lblregno.Text = K_dtMedName.Rows(0).Item("regno")
                End If

                ' Type 1 makes the called routine use Text14 as the registration number exactly as
                ' is, without cutting it at a space.
                K_Read_PatientDetails_By_RegNo(.Text14.Text, 1, 0)


                ' For each stored medicine row, the product name and dosage name are looked up
                ' again by number. A grid row is then rebuilt in the layout the save code expects:
                ' 0 name, 1 dosage name, 2 days, 3 medicine number, 4 dosage number.
                SqlStr = "select * from medicineRecommended where sno='" & SqlText(Kno) & "'"
                MedRec_dta = pmsFillDataTable(SqlStr, ADOStrcnn)
                MedRecrecordcount = MedRec_dta.Rows.Count

                If Val(MedRecrecordcount) > 0 Then

                    For Each K_Pro_Rw As DataRow In MedRec_dta.Rows

                        .dg.Rows.Add()
                        Kdtfff = .dg.RowCount - 1
                        SqlStr = "select pname,pno1 from product where pno1=" & Val(K_Pro_Rw("medicinename").ToString)
                        K_dtMedName = pmsFillDataTable(SqlStr, ADOStrcnn)

                        K_sqlStr = "select * from dosage where dosageno=" & Val(K_Pro_Rw("dosage").ToString)
                        K_dtDosage = pmsFillDataTable(K_sqlStr, ADOStrcnn)

                        .dg.Item(0, Kdtfff).Value = K_dtMedName.Rows(0).Item("pname")
                        .dg.Item(3, Kdtfff).Value = Val(K_Pro_Rw("medicinename").ToString)

                        .dg.Item(1, Kdtfff).Value = K_dtDosage.Rows(0).Item("dosagename")
                        .dg.Item(2, Kdtfff).Value = Val(K_Pro_Rw("noofdays").ToString)
                        .dg.Item(4, Kdtfff).Value = K_dtDosage.Rows(0).Item("dosageno")
                    Next

                End If

                ' Copies the patient number for this registration into Text15.
                GenPatientNo()
            Else
                ' Add mode: GenPatientNo reads the &Accept caption, and the money receipt routine
                ' reads the Addition window caption.
                .Command1.Text = "&Accept"
                .Command4.Text = "Accept &Print"
                .Text = "Doctor Prescription Addition"
                .Option2.Checked = False

                'Clear Medicine Recommendations Grid
                .dg.DataSource = Nothing
                .dg.Rows.Clear()

                .Text16.Text = "" 'Doctor Name

                ' A new entry is dated today. Text28 and Check4 are cleared below so that no
                ' expiry date or cash flag carries over from the previous record.
                .MaskEdBox1.Text = Today

                .txtOtherMove.Text = ""

                .Text6.Text = "" 'Patient name
                .Text5.Text = "" 'Age
                .Text3.Text = "" 'City
                .Text2.Text = "" 'Address
                .Text7.Text = "" 'Weight
                .Text4.Text = "" 'Problem
                .Text8.Text = "" 'Diagnosis
                .Text9.Text = "" 'Prescription

                'clear other details
                .Text14.Text = ""
                .Text15.Text = ""
                .Text16.Text = ""
                .Text17.Text = ""
                .Text18.Text = ""
                .Text19.Text = ""
                .Text20.Text = ""
                .Text21.Text = ""
                .Text22.Text = ""
                .Text23.Text = ""
                .Text25.Text = ""
                .Txtmobileno.Text = ""
                .Text28.Text = ""             'Prescription Valid Date

                .Check4.Checked = False
                .chkReceipt.CheckState = .Check4.CheckState
                .lblregno.Text = ""

            End If

        End With

    End Sub
    ''' <summary>
    ''' Full delete for the number in Text1: the header, the medicine rows and the diagnosis rows.
    ''' The delete is then logged with action 3 and the fee in Text22, and focus returns to Text12
    ''' highlighted in lime. The logged amount comes from Text22, so this must run before the form
    ''' is cleared.
    ''' </summary>
    Sub K_Delete_150708()
        On Error Resume Next

        Dim K_Gcon As New OleDb.OleDbConnection(ADOStrcnn)

        K_Gcon.Open()

        Dim K_JV_Sno As String = String.Empty
        Dim K_ole_Cmd As New OleDb.OleDbCommand
        Dim SqlEecstr As String = String.Empty

        With kfrm150708

            K_JV_Sno = .Text1.Text.Trim
            SqlEecstr = "delete from doctorprescription where sno='" & SqlText(K_JV_Sno) & "'"

            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()

            K_ole_Cmd = New OleDb.OleDbCommand

            SqlEecstr = "delete from medicineRecommended where sno='" & SqlText(K_JV_Sno) & "'"

            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()


            K_ole_Cmd = New OleDb.OleDbCommand

            SqlEecstr = "delete from prescriptionDiagnosisDetail where sno='" & SqlText(K_JV_Sno) & "'"
            K_ole_Cmd = New OleDb.OleDbCommand(SqlEecstr, K_Gcon)
            K_ole_Cmd.ExecuteNonQuery()
            K_ole_Cmd.Dispose()

            'Delete Complete
            WriteUserlog_Thread("Doctor Prescription Delete", K_JV_Sno, "PRESCRIPTION", Val(.Text22.Text), "", "", "", "", Nothing, 3, 0)

            .Text12.Focus()
            .Text12.BackColor = Color.Lime
        End With

        K_Gcon.Close()


    End Sub

#End Region

    ''' <summary>
    ''' Checks the medicine, dosage and day-count inputs in that order and stops at the first
    ''' failure, showing a message and moving focus to that field. Only when all three pass does it
    ''' return True and clear the inputs. A blank, zero or negative day count fails, because Val
    ''' then gives a number not above zero.
    ''' </summary>
    Function K_Medicine_ListAdd() As Boolean
        On Error Resume Next

        With kfrm150708
            ' SK_Strvalidate receives the code and name textboxes with the product table columns
            ' pno1 and pname; a False result rejects the entry.
            If SK_Strvalidate(.Text18, .Text19, "pno1", "pname", "product", G_Con, "") = False Then
                K_Medicine_ListAdd = False
                MsgBox("Please Select Medicine", MsgBoxStyle.Information, )
                .Text18.Focus()
                Exit Function
            End If

            'Dosage validation
            If SK_Strvalidate(.Text20, .Text21, "dosageno", "dosagename", "dosage", G_Con, "") = False Then
                K_Medicine_ListAdd = False
                MsgBox("Please Select Dosage Type", MsgBoxStyle.Information, )
                .Text20.Focus()
                Exit Function
            End If


            If Val(.Text11.Text) <= 0 Then
                K_Medicine_ListAdd = False
                MsgBox("Please enter No Of Days", MsgBoxStyle.Information, )
                .Text11.Focus()
                Exit Function
            End If

            K_Medicine_ListAdd = True

            .Text18.Text = ""
            .Text20.Text = ""
            .Text11.Text = ""
            .Text18.Focus()

        End With

    End Function

    Sub K_150708Print(ByRef k_Sno)

    End Sub


    ''' <summary>
    ''' Builds a history query for the registration number chosen in cmbregno, joining each
    ''' prescription to its doctor by number and to the patient by name, and reads the row count
    ''' into rcds.
    ''' </summary>
    Sub K_Report_NEW_OLD_HISTORY()
        On Error Resume Next

        Dim rcds As Integer
        Dim SqlStr As String = String.Empty
        Dim K_dt As New DataTable

        With kfrm150708
            SqlStr = "SELECT doctorprescription.sno, doctorprescription.sdate, doctorprescription.nextvisitdate, doctorprescription.problem, doctorprescription.diagnosis, doctorprescription.prescription, doctor.pname, doctor.regno AS dregno, patient.patientname, patient.address, patient.city, patient.sex, patient.age, patient.weight, doctorprescription.regno FROM (doctorprescription LEFT JOIN doctor ON doctorprescription.doctorname = doctor.sno) LEFT JOIN patient ON doctorprescription.Patientname = patient.patientname WHERE ((([doctorprescription]![regno])='" & SqlText(.cmbregno.Text) & "'))"
            K_dt = pmsFillDataTable(SqlStr, ADOStrcnn)
            rcds = K_dt.Rows.Count
            If Val(rcds) > 0 Then
            End If
        End With
    End Sub

#Region "Medicine_Recommendations_Pannel"


    ''' <summary>
    ''' Fills the doctor name, doctor regno, fee, valid days and expiry date from the doctor number
    ''' in Text17. A NEW patient gets the doctor's fee (blank if the doctor has none) and a fresh
    ''' expiry date. For an OLD patient, the stored prescription expiry date, found by the
    ''' registration number in Text14, decides the charge. That patient pays again only when the
    ''' stored date is before the visit date in MaskEdBox1; otherwise the fee is 0 and the stored
    ''' expiry date is kept.
    ''' </summary>
    Sub K_Read_DoctorsDetails_By_SNo()

        On Error Resume Next

        Dim SQLStr As String = String.Empty
        Dim rcds As Integer
        Dim KVchntype As String
        Dim kk_doctorno As Integer
        Dim TmpSrch As String = String.Empty
        Dim K_dt As New DataTable
        Dim K_dt1 As New DataTable

        With kfrm150708

            TmpSrch = ""
            TmpSrch = .Text14.Text.Trim
            kk_doctorno = Val(.Text17.Text)
            KVchntype = "  /  /    "

            SQLStr = "select * from patient where regno = '" & SqlText(TmpSrch) & "'"
            K_dt = pmsFillDataTable(SQLStr, ADOStrcnn)
            rcds = K_dt.Rows.Count
            If rcds > 0 Then
                If Not IsDBNull(K_dt.Rows(0).Item("presexpiredate")) Then
                    KVchntype = K_dt.Rows(0).Item("presexpiredate")

                Else
                    KVchntype = CDate("  /  /    ")
                End If
            End If

            SQLStr = "SELECT sno,pname,regno,consultfees,validdays,addinformation,qualification,address1,address2,city,phone1, PrescriptionExpireDate FROM doctor WHERE sno=" & kk_doctorno & ""
            K_dt1 = pmsFillDataTable(SQLStr, ADOStrcnn)
            rcds = K_dt1.Rows.Count
            If rcds > 0 Then

                If Not IsDBNull(K_dt1.Rows(0).Item("pname")) Then
                    .Text16.Text = K_dt1.Rows(0).Item("pname")
                    .Text16.Tag = Val(K_dt1.Rows(0).Item("sno").ToString)
                Else
                    .Text16.Text = ""
                    .Text16.Tag = 0
                End If
                If Not IsDBNull(K_dt1.Rows(0).Item("regno")) Then
                    .lblregno.Text = K_dt1.Rows(0).Item("regno")
                Else
                    .lblregno.Text = ""
                End If

                If .Text12.Text = "NEW" Then
                    If Not IsDBNull(K_dt1.Rows(0).Item("consultfees")) Then
                        .Text22.Text = K_dt1.Rows(0).Item("consultfees")
                    Else
                        .Text22.Text = ""
                    End If
                    If Not IsDBNull(K_dt1.Rows(0).Item("validdays")) Then
                        .Text23.Text = K_dt1.Rows(0).Item("validdays")
                    Else
                        .Text23.Text = ""
                    End If
                    'Prescription Expiry Date

                    .Text28.Text = DateAdd(DateInterval.Day, Val(K_dt1.Rows(0).Item("validdays").ToString), CDate(.MaskEdBox1.Text))
                Else
                    ' A stored expiry earlier than the visit date means the earlier prescription
                    ' has lapsed, so the full fee and a new expiry apply. If the stored expiry is,
                    ' for example, three days after the visit date, the fee becomes 0 and that
                    ' stored date is shown.
                    If CDate(K_dt.Rows(0).Item("PresExpireDate")) < CDate(.MaskEdBox1.Text) Or CDate(K_dt.Rows(0).Item("PresExpireDate")) < CDate(.MaskEdBox1.Text) Then
                        If Not IsDBNull(K_dt1.Rows(0).Item("consultfees")) Then
                            .Text22.Text = K_dt1.Rows(0).Item("consultfees")
                        Else
                            .Text22.Text = ""
                        End If

                        If Not IsDBNull(K_dt1.Rows(0).Item("validdays")) Then
                            .Text23.Text = K_dt1.Rows(0).Item("validdays")
                        Else
                            .Text23.Text = ""
                        End If
                        'Prescription Expiry Date
                        .Text28.Text = DateAdd(DateInterval.Day, Val(K_dt1.Rows(0).Item("validdays").ToString), CDate(.MaskEdBox1.Text))
                    Else
                        .Text22.Text = 0
                        If Not IsDBNull(K_dt1.Rows(0).Item("validdays")) Then
                            .Text23.Text = K_dt1.Rows(0).Item("validdays")
                        Else
                            .Text23.Text = ""
                        End If

                        If Not IsDBNull(K_dt.Rows(0).Item("PresExpireDate")) Then
                            .Text28.Text = K_dt.Rows(0).Item("PresExpireDate")
                        Else
                            .Text28.Text = ""
                        End If
                    End If

                End If
            Else
                ' No doctor row for that number: every doctor-derived field is blanked and the Tag
                ' is reset to 0.
                .Text16.Text = ""
                .Text16.Tag = 0
                .lblregno.Text = ""
                .Text22.Text = ""
                .Text23.Text = ""
                .Text28.Text = ""
            End If
            ' A blank fee sends focus to the highlighted fee box so the user fills it in;
            ' otherwise entry moves on to Text4.
            If .Text22.Text <> "" Then
                .Text4.Focus()
            Else
                .Text22.Focus()
                .Text22.BackColor = Color.Lime
            End If
        End With
    End Sub

    Sub K_Medicine_Recom_ResizeGrid()
    End Sub

    ''' <summary>
    ''' Adds or replaces one medicine row from the entry boxes. Three blank checks come first, then
    ''' a duplicate check of column 3 against Text19, and then the target row is chosen. A blank or
    ''' negative txtMIndex appends a row; any other value overwrites that row index.
    ''' </summary>
    Sub K_Medicine_Recom_GridAdd()
        On Error Resume Next

        Dim K_NRCNT As Integer
        Dim MedNo As Integer

        With kfrm150708

            If .Text18.Text = "" Then
                MsgBox("Pls Select Recomended Medicine from the Selection Box !!!")
                .Text18.Focus()
                .Text18.BackColor = Color.Lime
                Exit Sub
            End If

            'Dosage
            If .Text20.Text = "" Then
                MsgBox("Pls Select Dosage from the Selection Box !!!")
                .Text20.Focus()
                .Text20.BackColor = Color.Lime
                Exit Sub
            End If

            If .Text11.Text = "" Then          'no of days
                MsgBox("Pls Enter No. of Days !!!")
                .Text11.Focus()
                .Text11.BackColor = Color.Lime
                Exit Sub
            End If
            .lblCompHeading.Text = ""
            .lblComposition.Text = ""

            ' The duplicate test compares the medicine number, not the name. A row blanked by
            ' rkMedicineEcomaddUp has an empty column 3, so re-entering the same medicine into
            ' that row passes.
            For K_NRCNT = 0 To .dg.Rows.Count - 1
                If .dg.Item(3, K_NRCNT).Value.ToString = .Text19.Text.Trim Then
                    MsgBox("Duplicate Medicine Not Allowed.")
                    .Text18.Focus()
                    Exit Sub
                End If
            Next

            ' rkMedicineEcomaddUp sets txtMIndex to the row being edited. For example, after
            ' editing row 2, txtMIndex holds 2 and the new values overwrite row 2 instead of being
            ' appended.
            If .txtMIndex.Text = "" Then
                .dg.Rows.Add()
                MedNo = .dg.RowCount - 1
            Else
                If Val(.txtMIndex.Text) <= -1 Then
                    .dg.Rows.Add()
                    MedNo = .dg.RowCount - 1
                Else
                    MedNo = Val(.txtMIndex.Text)
                End If
            End If
            ' Columns: 0 medicine name, 1 dosage name, 2 days, 3 medicine number, 4 dosage number.
            ' K_EditAdd_150708 stores columns 3, 4 and 2 and skips rows whose column 0 is blank.
            .dg.Item(0, MedNo).Value = .Text18.Text
            .dg.Item(1, MedNo).Value = .Text20.Text
            .dg.Item(2, MedNo).Value = .Text11.Text
            .dg.Item(3, MedNo).Value = .Text19.Text
            .dg.Item(4, MedNo).Value = .Text21.Text

            .Text18.Text = ""
            .Text19.Text = ""
            .Text20.Text = ""
            .Text21.Text = ""
            .Text11.Text = ""
            ' With chkF9 ticked, focus stays where it is; otherwise it returns to Text18 for the
            ' next medicine.
            If .chkF9.Checked = True Then
            Else
                .Text18.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Moves the current grid row back into the entry boxes for editing. It copies the five cells
    ''' into Text18, Text19, Text20, Text21 and Text11, stores the row index in txtMIndex, and
    ''' blanks the row's cells so K_Medicine_Recom_GridAdd can write the edited values back into the
    ''' same row. A row whose name cell is already blank is left alone.
    ''' </summary>
    Sub rkMedicineEcomaddUp()
        On Error Resume Next

        Dim K_Col As Integer

        With kfrm150708
            Dim crow As Integer = .dg.CurrentRow.Index
            If crow < 0 Then
            Else
                If .dg.Item(0, crow).Value.ToString = "" Then
                    Exit Sub
                End If
                .Text18.Text = .dg.Item(0, crow).Value
                .Text19.Text = .dg.Item(3, crow).Value
                .Text20.Text = .dg.Item(1, crow).Value
                .Text21.Text = .dg.Item(4, crow).Value
                .Text11.Text = .dg.Item(2, crow).Value
                .txtMIndex.Text = crow

                For K_Col = 0 To 4
                    .dg.Item(K_Col, crow).Value = ""
                Next
                .Text18.Focus()
            End If
        End With
    End Sub


    Sub K_CheckDpl_Medicine_Recom_InGrid()
        With kfrm150708
        End With
    End Sub


    Sub K_Clear_Medicine_Recom_Grid()
    End Sub

#End Region

    ''' <summary>
    ''' Treats the text in Text6 as a patient number and looks the patient up by patientno. When a
    ''' row is found, Text6 is replaced with the patient name, the registration number, patient
    ''' number, sex, age, weight, address and city are filled, and focus moves to Text16. When no
    ''' patient matches, every field stays as typed.
    ''' </summary>
    Sub K_ShowPatient()
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim KPatientNo As Integer
        Dim rcds As Integer
        Dim K_dt As New DataTable

        With kfrm150708
            ' Val takes only the leading number, so a name typed into Text6 gives 0.
            KPatientNo = Val(.Text6.Text)
            SqlStr = "SELECT * from patient where patientno=" & KPatientNo
            K_dt = pmsFillDataTable(SqlStr, ADOStrcnn)
            rcds = K_dt.Rows.Count
            If rcds > 0 Then
                If Not IsDBNull(K_dt.Rows(0).Item("patientname")) Then
                    .Text6.Text = K_dt.Rows(0).Item("patientname")
                Else
                    .Text6.Text = ""
                End If

                If Not IsDBNull(K_dt.Rows(0).Item("regno")) Then
                    .Text14.Text = K_dt.Rows(0).Item("regno")
                    .Text15.Text = K_dt.Rows(0).Item("patientno")
                Else
                    .Text14.Text = ""
                    .Text15.Text = 0
                End If

                ' Only F and M are mapped. Any other stored sex value leaves both option buttons
                ' as they were, while NULL clears both.
                If Not IsDBNull(K_dt.Rows(0).Item("sex")) Then
                    If K_dt.Rows(0).Item("sex").ToString = "F" Then
                        .Option2.Checked = True
                        .Option1.Checked = False
                    End If
                    If K_dt.Rows(0).Item("sex").ToString = "M" Then
                        .Option2.Checked = False
                        .Option1.Checked = True
                    End If
                Else
                    .Option2.Checked = False
                    .Option1.Checked = False
                End If

                If Not IsDBNull(K_dt.Rows(0).Item("age")) Then
                    .Text5.Text = K_dt.Rows(0).Item("age")
                Else
                    .Text5.Text = 0
                End If

                If Not IsDBNull(K_dt.Rows(0).Item("weight")) Then
                    .Text7.Text = K_dt.Rows(0).Item("weight")
                Else
                    .Text7.Text = 0
                End If

                If Not IsDBNull(K_dt.Rows(0).Item("address")) Then
                    .Text2.Text = K_dt.Rows(0).Item("address")
                Else
                    .Text2.Text = ""
                End If

                If Not IsDBNull(K_dt.Rows(0).Item("city")) Then
                    .Text3.Text = K_dt.Rows(0).Item("city")
                Else
                    .Text3.Text = ""
                End If

                .Text16.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, removes the current grid row's medicine from
    ''' medicineRecommended, matched by prescription number and medicine number, and then from the
    ''' grid. Answering No changes nothing and highlights Text18.
    ''' </summary>
    Sub K_Delete_Recomended_Medicine()
        On Error Resume Next
        Dim msg As String
        Dim dal As OleDb.OleDbCommand
        Dim SqlEXEc As String

        Dim K_GCon As New OleDb.OleDbConnection(ADOStrcnn)
        K_GCon.Open()
        Dim tmed As Integer
        Dim crow As Integer

        With kfrm150708

            crow = .dg.CurrentRow.Index

            ' Column 3 holds the medicine number; a blank cell gives 0 through Val, which matches
            ' no stored medicine.
            If IsDBNull(.dg.Item(3, crow).Value) = False Then
                tmed = Val(.dg.Item(3, crow).Value)
            End If

            msg = "Delete Medicine !!!" & Chr(13) & "Are You Sure ?"

            If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                SqlEXEc = "delete from MedicineRecommended where sno='" & SqlText(LTrim(RTrim(.Text1.Text))) & "' And MedicineName=" & Val(tmed.ToString)
                dal = New OleDb.OleDbCommand(SqlEXEc, K_GCon)
                dal.ExecuteNonQuery()
                dal.Dispose()

                .dg.Rows.RemoveAt(crow)


            Else
                .Text18.Focus()
                .Text18.BackColor = Color.Lime
            End If

        End With

    End Sub

    ''' <summary>
    ''' Posts the consultation fee in Text22 to the money ledger for the prescription in Text1, with
    ''' the window caption choosing the branch. Addition takes a new [money] number. Modification
    ''' uses adjustvalue to find the earlier posting and reverses it, including its effect on the
    ''' patient's balance. Deletion reverses a posting whose [money] row has fromwhere 115 and
    ''' exits. The common tail stamps the [money] header, writes Cr and Dr lines to moneydetail,
    ''' raises the patient's credit and debit, and records the link in adjustvalue.
    ''' </summary>
    Sub MoneyReceiptDoctorPrescriptionFormAdd(ByRef myform As Object)

        On Error Resume Next
        Dim dt As New DataTable
        Dim dt1moneydetail As New DataTable
        Dim dt1patient As New DataTable
        Dim dt1 As New DataTable
        Dim sqlstradj, Sqlstr1, Sqlstr2 As String
        Dim dt14moneyasset As OleDb.OleDbCommand
        Dim dt13 As New OleDb.OleDbCommand
        Dim dtdt As OleDb.OleDbCommand
        Dim dt12moneydetail As OleDb.OleDbCommand
        Dim dt14save As OleDb.OleDbCommand
        Dim PMnoChk As String
        Dim provisionno As String
        Dim PAccountno As String
        Dim PRegNo As String
        Dim SrchTmpNo As String
        Dim PdMOP As String
        Dim sql As String
        Dim kslno As String
        Dim orderNo As Integer
        Dim vouchertype As String
        Dim gk_No As Integer
        Dim Total_row As Integer
        Dim Rd1money As Double

        Dim KVchntype As Integer
        Dim ininitials As String
        Dim KOldadjust As Integer

        Dim K_Gcon As New OleDb.OleDbConnection(ADOStrcnn)

        K_Gcon.Open()


        ' An addition marked as a cash receipt but with no positive fee posts nothing.
        If ((kfrm150708.Text = "Doctor Prescription Addition") And (kfrm150708.Check4.Checked) And (Val(kfrm150708.Text22.Text) <= 0)) Then
            Exit Sub
        End If

        If kfrm150708.Text = "Doctor Prescription Addition" Then

Find:
            provisionno = SK_NewMultiIntSNo("Mno", "[Money]", G_Con, Nothing, "")


            PMnoChk = provisionno
            ' Retries from the Find label with a fresh number whenever SK_MultiIntNoCreatable_No
            ' returns False.
            If Not SK_MultiIntNoCreatable_No(provisionno, "mno", "", "[money]", G_Con, SrchTmpNo) Then GoTo Find

            vouchertype = kfrm150708.Text1.Text

            If Val(kfrm150708.Text22.Text) > 0 Then
                sqlstradj = "select max(numberd) as numd from [money]"
                dt1 = New DataTable
                dt1 = pmsFillDataTable(sqlstradj, ADOStrcnn)
                Dim GstChk As Double = IIf(IsDBNull(dt1.Rows(0).Item("numd")), 0, Val(dt1.Rows(0).Item("numd").ToString))
                If GstChk > 0 Then
                    gk_No = 0
                Else
                    gk_No = 0
                End If
            Else
                gk_No = 0
            End If

            ' Creates the [money] header row with numberd 0 when the number is new. An existing
            ' row gets numberd set to gk_No, which this branch leaves at 0.
            Sqlstr1 = "Select * from [money] where mno='" & provisionno & "'"
            dt = New DataTable
            dt = pmsFillDataTable(Sqlstr1, ADOStrcnn)
            Total_row = dt.Rows.Count
            If Total_row = 0 Then
                Sqlstr2 = "Insert Into [money](mno,numberd) Values('" & provisionno & "',0)"
            Else
                Sqlstr2 = "Update [money] Set numberd=" & gk_No & " Where mno='" & provisionno & "'"
            End If
            dtdt = New OleDb.OleDbCommand(Sqlstr2, K_Gcon)
            dtdt.ExecuteNonQuery()
            dtdt.Dispose()

        ElseIf kfrm150708.Text = "Doctor Prescription Modification" And kfrm150708.Check4.Checked Then

            vouchertype = kfrm150708.Text1.Text
            KVchntype = 0

            KVchntype = 15
            ininitials = "Prescription"

            PAccountno = LTrim(RTrim(kfrm150708.Text1.Text))
            KOldadjust = Len(PAccountno)
            Dim pacc As String
            pacc = PAccountno


            ' adjustvalue links a prescription number (tono, with totype Prescription and type 15)
            ' to the [money] number (fromno) and the amount posted for it. The tail of this
            ' routine writes that link, and here it is read back to undo the earlier posting.
            sqlstradj = "select * from adjustvalue where tono ='" & SqlText(LTrim(pacc)) & "' and totype = '" & LTrim(RTrim("Prescription")) & "' and type =" & KVchntype & ""
            dt1 = New DataTable
            dt1 = pmsFillDataTable(sqlstradj, ADOStrcnn)
            Dim GstChk As Integer = dt1.Rows.Count


            If GstChk > 0 Then
                provisionno = dt1.Rows(0).Item("fromno")
                Rd1money = dt1.Rows(0).Item("amount")


                dt14moneyasset = New OleDb.OleDbCommand
                ' Reverses what the earlier link added to paid and padjustment, then removes the
                ' link so the tail can write a fresh one with the current fee. For example, a fee
                ' of 200 posted earlier takes 200 off both columns. LTrim and RTrim strip the
                ' leading blank that Str puts before a positive number.
                sqlstradj = "update moneydetail set paid=paid - " & LTrim(RTrim(Str(Rd1money))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
                dt14moneyasset = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
                dt14moneyasset.ExecuteNonQuery()
                dt14moneyasset.Dispose()

                dt14moneyasset = New OleDb.OleDbCommand
                sqlstradj = "update moneydetail set padjustment=padjustment-" & LTrim(RTrim(Str(Rd1money))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
                dt14moneyasset = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
                dt14moneyasset.ExecuteNonQuery()
                dt14moneyasset.Dispose()


                dt14moneyasset = New OleDb.OleDbCommand
                sqlstradj = "Delete from adjustvalue where tono ='" & SqlText(LTrim(pacc)) & "' and totype = '" & LTrim(RTrim("Prescription")) & "' and type =" & KVchntype & ""
                dt14moneyasset = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
                dt14moneyasset.ExecuteNonQuery()
                dt14moneyasset.Dispose()
            End If


            ' When the linked [money] row exists, each of its moneydetail lines is subtracted from
            ' the patient's debit and credit before the lines are deleted. With a Cr line of 200
            ' and a Dr line of 200, credit and debit each drop by 200. The tail then re-adds the
            ' current fee, so an edit nets out to the new amount.
            sqlstr2 = "Select * from [money] where mno='" & provisionno & "'"
            dt = New DataTable
            dt = pmsFillDataTable(sqlstr2, ADOStrcnn)
            Total_row = dt.Rows.Count
            If Total_row > 0 Then

                sqlstr1 = "select moneydetail.* from moneydetail where mno ='" & LTrim(provisionno) & "'"
                dt1moneydetail = New DataTable
                dt1moneydetail = pmsFillDataTable(sqlstr1, ADOStrcnn)
                If dt1moneydetail.Rows.Count > 0 Then

                    For Each myrow8 As DataRow In dt1moneydetail.Rows
                        sql = "select * from patient where regno='" & SqlText(LTrim(RTrim(kfrm150708.Text14.Text))) & "'"

                        dt1patient = New DataTable
                        dt1patient = pmsFillDataTable(sql, ADOStrcnn)
                        If dt1patient.Rows.Count > 0 Then
                            dtdt = New OleDb.OleDbCommand

                            Sqlstr1 = "Update patient Set debit=" & Val(dt1patient.Rows(0).Item("debit").ToString) - Val(myrow8.Item("dramount").ToString) & ",credit=" & Val(dt1patient.Rows(0).Item("credit").ToString) - Val(myrow8.Item("cramount").ToString) & " where regno='" & SqlText(LTrim(RTrim(kfrm150708.Text14.Text))) & "'"
                            dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                            dtdt.ExecuteNonQuery()
                            dtdt.Dispose()
                        End If

                    Next
                    dtdt = New OleDb.OleDbCommand
                    Sqlstr1 = "Delete from moneydetail where mno ='" & LTrim(provisionno) & "'"
                    dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                    dtdt.ExecuteNonQuery()
                    dtdt.Dispose()

                End If
            Else
' No [money] row exists for the linked number, so a fresh number is taken with the same retry loop
' used in the Addition branch.
NewMoney:
                provisionno = SK_NewMultiIntSNo("Mno", "[Money]", G_Con, Nothing, "")
                PMnoChk = provisionno
                If Not SK_MultiIntNoCreatable_No(provisionno, "mno", "", "[money]", G_Con, SrchTmpNo) Then GoTo NewMoney

                If Val(kfrm150708.Text22.Text) > 0 Then
                    sqlstradj = "select max(numberd) as numd from [money]"
                    dt1 = New DataTable
                    dt1 = pmsFillDataTable(sqlstradj, ADOStrcnn)

                    ' numberd for the new row is one past the highest in [money], or 1 when none
                    ' is above 0; for example, a highest numberd of 41 gives 42. A fee of 0 or
                    ' less gives 0.
                    If Val(dt1.Rows(0).Item("numd").ToString) > 0 Then
                        gk_No = Val(dt1.Rows(0).Item("numd").ToString) + 1
                    Else
                        gk_No = 1
                    End If
                Else
                    gk_No = 0
                End If

                vouchertype = LTrim(RTrim(kfrm150708.Text1.Text))

                Sqlstr1 = "Select * from [money] where mno='" & Str(CDbl(LTrim(RTrim(gk_No)))) & "'"
                dt = New DataTable
                dt = pmsFillDataTable(Sqlstr1, ADOStrcnn)
                If dt.Rows.Count > 0 Then

                    dtdt = New OleDb.OleDbCommand
                    Sqlstr2 = "Insert Into [money](mno,numberd) Values('" & provisionno & "'," & gk_No & ")"
                    dtdt = New OleDb.OleDbCommand(Sqlstr2, K_Gcon)
                    dtdt.ExecuteNonQuery()
                    dtdt.Dispose()

                End If

            End If

        ElseIf kfrm150708.Text = "Doctor Prescription Deletion" Then

            vouchertype = LTrim(RTrim(kfrm150708.Text1.Text))

            Dim slpl As String
            slpl = LTrim(RTrim(kfrm150708.Text1.Text))
            KOldadjust = Len(slpl)
            PAccountno = slpl


            ' Same link lookup as in the modification branch, written with the literal type 15.
            sqlstradj = "select adjustvalue.* from adjustvalue where tono ='" & SqlText(LTrim(PAccountno)) & "' and totype = 'Prescription' and type = 15"
            dt1 = New DataTable
            dt1 = pmsFillDataTable(sqlstradj, ADOStrcnn)
            Dim GstChk As Integer = dt1.Rows.Count
            If GstChk > 0 Then

                provisionno = dt1.Rows(0).Item("fromno")
                Rd1money = dt1.Rows(0).Item("amount")
                sqlstradj = "Select * from [money] where mno='" & provisionno & "'"
                dt = New DataTable
                dt = pmsFillDataTable(sqlstradj, ADOStrcnn)
                Total_row = dt.Rows.Count
                If Total_row > 0 Then

                    ' Only a [money] row with fromwhere 115, the value the tail of this routine
                    ' stamps, is reversed; fromwhere 0 leaves the ledger untouched.
                    If Val(dt.Rows(0).Item("fromwhere").ToString) = 0 Then

                        Exit Sub

                    ElseIf Val(dt.Rows(0).Item("fromwhere").ToString) = 115 Then
                        dt14moneyasset = New OleDb.OleDbCommand
                        sqlstradj = "update moneydetail set paid=paid - " & LTrim(RTrim(Str(Rd1money))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
                        dt14moneyasset = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
                        dt14moneyasset.ExecuteNonQuery()
                        dt14moneyasset.Dispose()

                        dt14moneyasset = New OleDb.OleDbCommand
                        sqlstradj = "update moneydetail set padjustment=padjustment-" & LTrim(RTrim(Str(Rd1money))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
                        dt14moneyasset = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
                        dt14moneyasset.ExecuteNonQuery()
                        dt14moneyasset.Dispose()

                        dt14moneyasset = New OleDb.OleDbCommand
                        Sqlstr1 = "Delete from adjustvalue where tono ='" & SqlText(LTrim(PAccountno)) & "' and totype = 'Prescription' and type = 15"
                        dt14moneyasset = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                        dt14moneyasset.ExecuteNonQuery()
                        dt14moneyasset.Dispose()


                        sqlstr2 = "Select * from [money] where mno='" & provisionno & "'"
                        dt = New DataTable
                        dt = pmsFillDataTable(sqlstr2, ADOStrcnn)
                        If dt.Rows.Count > 0 Then

                            sqlstr1 = "select moneydetail.* from moneydetail where mno ='" & LTrim(provisionno) & "'"
                            dt1moneydetail = New DataTable
                            dt1moneydetail = pmsFillDataTable(sqlstr1, ADOStrcnn)
                            If dt1moneydetail.Rows.Count > 0 Then

                                For Each myrow48 As DataRow In dt1moneydetail.Rows

                                    sql = "select * from patient where  regno='" & SqlText(LTrim(RTrim(kfrm150708.Text14.Text))) & "'"

                                    dt1patient = New DataTable
                                    dt1patient = pmsFillDataTable(sql, ADOStrcnn)
                                    If dt1patient.Rows.Count > 0 Then
                                        dtdt = New OleDb.OleDbCommand

                                        Sqlstr1 = "Update patient Set debit=" & Val(dt1patient.Rows(0).Item("debit").ToString) - Val(myrow48.Item("dramount").ToString) & ",credit=" & Val(dt1patient.Rows(0).Item("credit").ToString) - Val(myrow48.Item("cramount").ToString) & " where regno='" & SqlText(LTrim(RTrim(kfrm150708.Text14.Text))) & "'"
                                        dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                                        dtdt.ExecuteNonQuery()
                                        dtdt.Dispose()
                                    End If

                                Next

                                dtdt = New OleDb.OleDbCommand
                                Sqlstr1 = "Delete from moneydetail where mno ='" & LTrim(provisionno) & "'"
                                dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                                dtdt.ExecuteNonQuery()
                                dtdt.Dispose()

                            End If

                            ' Unlike the modification branch, this one also deletes the [money]
                            ' header itself, because no new posting follows.
                            dtdt = New OleDb.OleDbCommand
                            Sqlstr1 = "Delete from [money] where mno='" & provisionno & "'"
                            dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
                            dtdt.ExecuteNonQuery()
                            dtdt.Dispose()

                        End If
                        Exit Sub

                    End If
                End If
            Else
                Exit Sub
            End If

        End If

        ' mop is C for a cash receipt. When Check4 is clear, PdMOP stays Nothing, which
        ' concatenates as an empty string.
        If kfrm150708.Check4.Checked Then
            PdMOP = "C"
        End If

        dt14save = New OleDb.OleDbCommand

        ' Stamps the header with the visit date, two items (the Cr and Dr lines below) and
        ' fromwhere 115, which the Deletion branch checks before reversing.
        Sqlstr1 = "Update [money] Set mdate='" & Format(CDate(kfrm150708.MaskEdBox1.Text), "yyyy-MM-dd") & "',noofitem=" & 2 & ",fromwhere=" & 115 & ",mop='" & PdMOP & "' Where mno='" & provisionno & "'"
        dt14save = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
        dt14save.ExecuteNonQuery()
        dt14save.Dispose()

        PRegNo = LTrim(RTrim(kfrm150708.Text14.Text))

        PAccountno = LTrim(RTrim(kfrm150708.Text1.Text))  ' For Voucher No
        KOldadjust = Len(PAccountno)
        kslno = PAccountno

        sqlstr2 = "select * from moneydetail where mno='" & provisionno & "'"
        dt = New DataTable
        dt = pmsFillDataTable(sqlstr2, ADOStrcnn)
        Total_row = dt.Rows.Count
        ' The Cr line for the party in txtPcode and the matching credit to the patient are written
        ' only while the [money] number has no moneydetail lines. For an existing header, the
        ' modification branch deletes the old lines first, so an edit re-creates both.
        If Total_row = 0 Then

            dtdt = New OleDb.OleDbCommand
            Sqlstr1 = "Insert Into moneydetail(mno,acctype,pcode,cramount,mdate) Values('" & provisionno & "','Cr'," & Val(kfrm150708.txtPcode.Text) & "," & Val(kfrm150708.Text22.Text) & ",'" & Format(CDate(kfrm150708.MaskEdBox1.Text), "yyyy-MM-dd") & "')"
            dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
            dtdt.ExecuteNonQuery()
            dtdt.Dispose()

            '================Update patient ======================
            dt13 = New OleDb.OleDbCommand
            Sqlstr1 = "Update patient Set credit=credit + " & Val(kfrm150708.Text22.Text) & " where regno='" & SqlText(PRegNo) & "'"
            dt13 = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
            dt13.ExecuteNonQuery()
            dt13.Dispose()
        End If

        dtdt = New OleDb.OleDbCommand
        ' The Dr line goes to pcode 1 for the fee, and the patient's debit rises by the same
        ' amount.
        Sqlstr1 = "Insert Into moneydetail(mno,acctype,pcode,dramount,mdate) Values('" & provisionno & "','Dr',1," & Val(kfrm150708.Text22.Text) & ",'" & Format(CDate(kfrm150708.MaskEdBox1.Text), "yyyy-MM-dd") & "')"
        dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
        dtdt.ExecuteNonQuery()
        dtdt.Dispose()

        '================Update patient ======================
        dt13 = New OleDb.OleDbCommand
        Sqlstr1 = "Update patient Set debit=debit + " & Val(kfrm150708.Text22.Text) & " where regno='" & SqlText(PRegNo) & "'"  'For Patient Account No Debit Value
        dt13 = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
        dt13.ExecuteNonQuery()
        dt13.Dispose()

        ininitials = LTrim(RTrim("Prescription"))
        orderNo = 1

        ' The link is written once per prescription number. With it, paid and padjustment on the
        ' [money] lines rise by the fee, and these are the amounts the Modification and Deletion
        ' branches subtract.
        Sqlstr1 = "select * from adjustvalue where tono='" & SqlText(kslno) & "' And totype='" & ininitials & "'"
        dt1 = New DataTable
        dt1 = pmsFillDataTable(Sqlstr1, ADOStrcnn)
        Total_row = dt1.Rows.Count
        If Total_row = 0 Then
            dtdt = New OleDb.OleDbCommand
            Sqlstr1 = "Insert Into adjustvalue(orderby,type,fromno,amount,tono,totype) Values(" & orderNo & ",15" & ",'" & provisionno.Trim & "'," & Val(kfrm150708.Text22.Text) & ",'" & SqlText(vouchertype.Trim) & "', '" & "Prescription" & "')"
            dtdt = New OleDb.OleDbCommand(Sqlstr1, K_Gcon)
            dtdt.ExecuteNonQuery()
            dtdt.Dispose()

            'For adjustment update Commission Money
            Rd1money = Val(kfrm150708.Text22.Text)

            dt12moneydetail = New OleDb.OleDbCommand
            sqlstradj = "update moneydetail Set paid=paid + " & LTrim(RTrim(Str(Rd1money))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
            dt12moneydetail = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
            dt12moneydetail.ExecuteNonQuery()
            dt12moneydetail.Dispose()


            Dim RD1money1 As Integer = Val(kfrm150708.Text22.Text)
            dt12moneydetail = New OleDb.OleDbCommand

            sqlstradj = "update moneydetail set padjustment=padjustment+" & LTrim(RTrim(Str(RD1money1))) & " where mno='" & LTrim(RTrim(provisionno)) & "'"
            dt12moneydetail = New OleDb.OleDbCommand(sqlstradj, K_Gcon)
            dt12moneydetail.ExecuteNonQuery()
            dt12moneydetail.Dispose()

            SK_CheckMultiStrSno_No(provisionno, provisionno, "mno", "", "[money]", G_Con)
        End If

        K_Gcon.Close()

    End Sub


    ''' <summary>
    ''' Looks up the patient by the registration number in Text14 and, when found, copies its
    ''' patientno into Text15; if no patient matches, the form does not change.
    ''' </summary>
    Sub GenPatientNo()
        On Error Resume Next
        'Function for New Patient No.
        Dim str1 As String = String.Empty
        Dim dt As New DataTable
        Dim regno As String
        Dim rows As Integer
        Dim newno As Integer
        With kfrm150708
            If .Command1.Text = "&Accept" Then
            End If
            regno = LTrim(RTrim(kfrm150708.Text14.Text))
            str1 = "select * from patient where regno='" & SqlText(regno) & "'"
            dt = pmsFillDataTable(str1, ADOStrcnn)
            rows = dt.Rows.Count

            If rows > 0 Then
                If Not IsDBNull(Val(dt.Rows(0).Item("patientno").ToString)) Then
                    newno = Val(dt.Rows(0).Item("patientno").ToString)
                    kfrm150708.Text15.Text = newno
                Else
                    newno = 0
                End If
            Else
                newno = 0
            End If
        End With
    End Sub


#Region "Prescription_Addon_Code"

    ''' <summary>
    ''' Writes the diagnosis grid for prescription sno into prescriptionDiagnosisDetail, tagged with
    ''' the registration number in Text14. Any existing rows for the number are deleted first, so
    ''' after a save the table mirrors the grid. Grid row 0 is the header, which is why both loops
    ''' start at 1, and rows with a blank name cell are skipped.
    ''' </summary>
    Sub dm_saveDiagnosisDetail(ByVal sno As String)

        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim I_Rec As Integer, Rec_cnt As Integer
        Dim Sqlexec As String = String.Empty
        Dim Kgcon As New OleDb.OleDbConnection(ADOStrcnn)

        Kgcon.Open()

        Dim K_ole_Cmd As New OleDb.OleDbCommand
        Dim K_dt As New DataTable

        SqlStr = "select sno,regno,diagnosisName,diagnosisValue,diagnosisNo from prescriptionDiagnosisDetail where sno ='" & SqlText(sno) & "'"
        K_dt = pmsFillDataTable(SqlStr, ADOStrcnn)

        With kfrm150708

            Rec_cnt = K_dt.Rows.Count
            If Rec_cnt = 0 Then

                For I_Rec = 1 To .MSFLEXOther.Rows - 1
                    If .MSFLEXOther.get_TextMatrix(I_Rec, 0) <> "" Then
                        K_ole_Cmd = New OleDb.OleDbCommand
                        ' Column 1 is stored as text and column 2 as a number through Val, so a
                        ' blank third cell stores 0.
                        Sqlexec = "Insert Into prescriptionDiagnosisDetail(sno,regno,diagnosisName,diagnosisValue,diagnosisNo) Values('" & SqlText(sno) & "','" & SqlText(.Text14.Text.Trim) & "','" & SqlText(.MSFLEXOther.get_TextMatrix(I_Rec, 0).ToString) & "','" & SqlText(.MSFLEXOther.get_TextMatrix(I_Rec, 1).ToString) & "'," & Val(.MSFLEXOther.get_TextMatrix(I_Rec, 2)) & ")"
                        K_ole_Cmd = New OleDb.OleDbCommand(Sqlexec, Kgcon)
                        K_ole_Cmd.ExecuteNonQuery()
                        K_ole_Cmd.Dispose()
                    End If
                Next
            Else
                K_ole_Cmd = New OleDb.OleDbCommand

                Sqlexec = "delete * from prescriptionDiagnosisDetail where sno ='" & SqlText(sno) & "'"
                K_ole_Cmd = New OleDb.OleDbCommand(Sqlexec, Kgcon)
                K_ole_Cmd.ExecuteNonQuery()
                K_ole_Cmd.Dispose()

                For I_Rec = 1 To .MSFLEXOther.Rows - 1
                    If .MSFLEXOther.get_TextMatrix(I_Rec, 0) <> "" Then
                        K_ole_Cmd = New OleDb.OleDbCommand
                        Sqlexec = "Insert Into prescriptionDiagnosisDetail(sno,regno,diagnosisName,diagnosisValue,diagnosisNo) Values('" & SqlText(sno) & "','" & SqlText(.Text14.Text.Trim) & "','" & SqlText(.MSFLEXOther.get_TextMatrix(I_Rec, 0).ToString) & "','" & SqlText(.MSFLEXOther.get_TextMatrix(I_Rec, 1).ToString) & "'," & Val(.MSFLEXOther.get_TextMatrix(I_Rec, 2)) & ")"
                        K_ole_Cmd = New OleDb.OleDbCommand(Sqlexec, Kgcon)
                        K_ole_Cmd.ExecuteNonQuery()
                        K_ole_Cmd.Dispose()
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Binds the diagnosis rows of sno, sorted by name, to MSFLEXOther through an ADODB recordset
    ''' on G_Con. The aliases supply the header captions Diagnosis Name and Value plus a third DID
    ''' column. With no rows, the freshly built empty structure is kept.
    ''' </summary>
    Sub dm_readDiagnosisDetail(ByVal sno As String)

        On Error Resume Next

        Dim rsOther As New ADODB.Recordset
        Dim dm_ssql As String = String.Empty

        dm_ssql = "select diagnosisName as [Diagnosis Name],diagnosisValue as [Value],diagnosisNo as 'DID' from prescriptionDiagnosisDetail where sno ='" & SqlText(sno) & "' order by diagnosisName"
        rsOther.Open(dm_ssql, G_Con, 3, 2)

        dm_CreateOtherDetailGridStructure()
        If rsOther.RecordCount = 0 Then
            Exit Sub
        End If
        Dim KK As Integer = rsOther.RecordCount
        With kfrm150708
            .MSFLEXOther.DataSource = rsOther
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the diagnosis grid as three columns with one header row and three blank rows. The
    ''' third column, which carries diagnosisNo, gets width 1 so it stays practically hidden. The
    ''' cursor is left on row 1, column 0, ready for the first entry.
    ''' </summary>
    Sub dm_CreateOtherDetailGridStructure()
        On Error Resume Next

        With kfrm150708
            .MSFLEXOther.Clear()
            .MSFLEXOther.ClearStructure()

            .MSFLEXOther.Cols = 3
            .MSFLEXOther.Rows = 4

            .MSFLEXOther.set_ColWidth(0, "2150")
            .MSFLEXOther.set_ColWidth(1, "1200")
            .MSFLEXOther.set_ColWidth(2, "1")

            .MSFLEXOther.set_TextMatrix(0, 0, "Diagnosis Name")
            .MSFLEXOther.set_TextMatrix(0, 1, "Value")
            .MSFLEXOther.Col = 0
            .MSFLEXOther.Row = 1

        End With
    End Sub

    ''' <summary>
    ''' When Parameter2 holds HidePrescriptionDetail with FieldValue1 1, the problem frame is
    ''' hidden. Frame6 and frameOther then move up to its top and Frame2 is placed right below
    ''' frameOther, closing the gap.
    ''' </summary>
    Sub dm_hideProblemDiag()

        On Error Resume Next


        Dim SqlStr As String = String.Empty
        Dim K_dt As New DataTable

        SqlStr = "select * from Parameter2 where FieldName1='HidePrescriptionDetail' and FieldValue1=1 "
        K_dt = pmsFillDataTable(SqlStr, ADOStrcnn)

        If K_dt.Rows.Count > 0 Then
            With kfrm150708
                .frameProblem.Visible = False

                .Frame6.Top = .frameProblem.Top
                .frameOther.Top = .frameProblem.Top
                .Frame2.Top = .frameOther.Top + .frameOther.Height
            End With
        End If
        K_dt.Dispose()
    End Sub

    ''' <summary>
    ''' Makes sure the patient has a party account. In modify mode, the code already in txtPcode is
    ''' reused; otherwise a new pcode comes from SK_NewMultiIntSNo. The party row is inserted or
    ''' updated from the name, address and city fields, the patient row with registration number
    ''' Text14 gets that pcode, and txtPcode is set to it. The tail of
    ''' MoneyReceiptDoctorPrescriptionFormAdd posts its Cr line to the pcode in txtPcode.
    ''' </summary>
    Sub dm_CreatePartyOfPatient()
        On Error Resume Next


        Dim dt2 As New DataTable
        Dim Sqlstr As String = String.Empty

        Dim rcd, Kpno As Integer
        Dim SqlExec As String = String.Empty

        Dim K_gcon As New OleDb.OleDbConnection(ADOStrcnn)
        K_gcon.Open()


        Dim TodayDt As Date = Now.Date
        Dim dt6 As New OleDb.OleDbCommand

        ' &Modify is the caption K_Read_150708 sets for an existing prescription.
        If kfrm150708.Command1.Text = "&Modify" Then
            Kpno = Val(kfrm150708.txtPcode.Text)
        Else
            Kpno = SK_NewMultiIntSNo("pcode", "party", G_Con, "", "")
        End If


        Sqlstr = "select * from party where pcode=" & Kpno & ""
        dt2 = pmsFillDataTable(Sqlstr, ADOStrcnn)
        rcd = dt2.Rows.Count

        If rcd = 0 Then
            With kfrm150708
                SqlExec = "Insert Into Party(pcode,pname,address1,city,accounttype,odate,cdate,status,billingon) " & _
                "Values(" & Kpno & ",'" & SqlText(.Text6.Text.Trim) & "','" & SqlText(.Text2.Text.Trim) & "','" & SqlText(.Text3.Text.Trim) & "',1,'" & Format(TodayDt, "yyyy-MM-dd") & "','" & Format(TodayDt, "yyyy-MM-dd") & "','Continue','SaleRate')"
            End With
        Else
            With kfrm150708
                ' An update also resets odate and cdate to today and sets the account type, status
                ' and billing exactly as for a new row.
                SqlExec = "Update Party Set pname='" & SqlText(.Text6.Text.Trim) & "',address1='" & SqlText(.Text2.Text.Trim) & "',city='" & SqlText(.Text3.Text.Trim) & "',accounttype=1, odate='" & Format(TodayDt, "yyyy-MM-dd") & "',CDate='" & Format(TodayDt, "yyyy-MM-dd") & "',status='" & "Continue" & "',billingon='" & "SaleRate" & "' Where pcode=" & Kpno & ""
            End With
        End If

        dt6 = New OleDb.OleDbCommand(SqlExec, K_gcon)
        dt6.ExecuteNonQuery()
        dt6.Dispose()

        dt6 = New OleDb.OleDbCommand
        SqlExec = "update patient set pcode=" & Val(Kpno.ToString) & " where regno='" & SqlText(kfrm150708.Text14.Text) & "'"
        dt6 = New OleDb.OleDbCommand(SqlExec, K_gcon)
        dt6.ExecuteNonQuery()
        dt6.Dispose()

        kfrm150708.txtPcode.Text = Kpno
        SK_CheckMultiIntSno(kfrm150708.txtPcode, kfrm150708.txtPcode, "pcode", "pcode", "party", G_Con, "")

    End Sub


    ''' <summary>
    ''' Appends a numbered list of the composition names of product prdno to lblComposition, one per
    ''' line separated by vbCr. The label is not cleared here; K_Medicine_Recom_GridAdd clears it
    ''' after each add. For a product without compositions, the left joins return one row with a
    ''' blank name, and blank names are skipped without using up a number. For example, two
    ''' compositions give 1.) first and 2.) second on two lines.
    ''' </summary>
    Sub dm_GetProductComposition(ByRef prdno As Integer)

        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim I As Integer
        Dim rt1 As Integer
        Dim K_dt As New DataTable

        SqlStr = "SELECT comp.compname FROM (product LEFT JOIN prodcompdetail  ON product.pno1 = prodcompdetail.pno) LEFT JOIN comp ON prodcompdetail.compno = comp.compno where product.pno1 = " & prdno & ""
        I = 1
        K_dt = pmsFillDataTable(SqlStr, ADOStrcnn)
        rt1 = K_dt.Rows.Count
        If rt1 > 0 Then
            For Each KrowR As DataRow In K_dt.Rows
                If KrowR("compname").ToString <> "" Then
                    If kfrm150708.lblComposition.Text = "" Then
                        kfrm150708.lblComposition.Text = I & ".) " & KrowR("compname").ToString
                    Else
                        kfrm150708.lblComposition.Text = kfrm150708.lblComposition.Text & vbCr & I & ".) " & KrowR("compname").ToString
                    End If
                    I = I + 1
                End If
            Next
        Else
            kfrm150708.lblComposition.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Builds text of the form &lt;year&gt; YEAR &lt;month&gt; MONTH &lt;day&gt; DAY from the three
    ''' combo boxes. A filled year must have four digits, a filled month must lie in 1 to 12, and a
    ''' filled day in 1 to 31; a year of 12 fails because it has two digits. A failed check shows a
    ''' message and returns an empty string. A blank combo skips its check through the GoSkip
    ''' labels, but its part is still appended.
    ''' </summary>
    Function dmReturnYearMonthDayFromDOB() As String

        On Error Resume Next
        Dim KYear As String
        Dim KMonth As String
        Dim KDay As Short
        Dim DOBText As String

        With kfrm150708

            KYear = .cmbYear.Text
            KMonth = .cmbMonth.Text
            KDay = .cmbDay.Text
            If (.cmbYear.Text = "") Then GoTo GoSkip

            If Not (Len(KYear) = 4 And IsNumeric(KYear)) Then
                MsgBox("Invalid Year,Please Select Valid Year.")
                dmReturnYearMonthDayFromDOB = ""
                Exit Function
            End If
GoSkip:

            DOBText = KYear & " " & "YEAR "

            If (.cmbMonth.Text = "") Then GoTo GoSkip1

            If (KMonth < 1) Or (KMonth > 12) Or Not (IsNumeric(KMonth)) Then
                MsgBox("Invalid Month,Please Select Valid Month.")
                dmReturnYearMonthDayFromDOB = ""
                Exit Function
            End If

GoSkip1:

            DOBText = DOBText & KMonth & " " & "MONTH "

            If (.cmbDay.Text = "") Then GoTo GoSkip2

            If (KDay < 1) Or (KDay > 31) Or Not (IsNumeric(KDay)) Then
                MsgBox("Invalid Day,Please Select Valid Day.")
                dmReturnYearMonthDayFromDOB = ""
                Exit Function
            End If

GoSkip2:

            DOBText = DOBText & CStr(KDay) & " " & "DAY"

            dmReturnYearMonthDayFromDOB = DOBText

        End With

    End Function

    Sub dm_printPresCription(ByVal sno As String, ByVal RegNo As String)
    End Sub

    ''' <summary>
    ''' Writes the age as &lt;years&gt; (Y) &lt;months&gt; (M) &lt;days&gt; (D) into txtAge rather
    ''' than returning it. It measures from a date built from the combos, with the current year,
    ''' month 1 and day 1 standing in for blanks. All three combos blank gives empty text.
    ''' </summary>
    Function dmCalculateAge(ByRef txtAge As TextBox)

        On Error Resume Next
        Dim kYr, Kdt, Ken As Object
        Dim Kd As Short

        With kfrm150708

            If (.cmbYear.Text = "") Then
                Kdt = Year(Today)
            Else
                Kdt = .cmbYear.Text
            End If

            If (.cmbMonth.Text = "") Then
                Ken = 1
            Else
                Ken = .cmbMonth.Text
            End If

            If (.cmbDay.Text = "") Then
                Kd = 1
            Else
                Kd = .cmbDay.Text
            End If

            ' The date text is joined as year/month/day and parsed by CDate, so it depends on the
            ' culture accepting that order.
            Dim tempdat As Date = CDate(Kdt & "/" & Ken & "/" & Kd)

            Dim td As Object
            Dim Kmm As Short
            ' Counts whole months between the two dates, then the days left after adding those
            ' months. A negative day count means the last month was not complete, so one month is
            ' dropped and the days are counted again. For example, a birth day of the 20th against
            ' today's 5th gives one month fewer and about 15 days.
            td = DateDiff(DateInterval.Month, tempdat, Today)
            Kmm = DateDiff(DateInterval.Day, DateAdd(DateInterval.Month, td, tempdat), Today)
            If Kmm < 0 Then
                td = td - 1
                Kmm = DateDiff(DateInterval.Day, DateAdd(DateInterval.Month, td, tempdat), Today)
            End If
            ' Years are the total months divided by 12 and rounded, and months are the remainder,
            ' so 40 months give 3 (Y) 4 (M).
            kYr = td / 12
            kYr = Math.Round(kYr, 0)
            td = td Mod 12

            If .cmbYear.Text = "" And .cmbMonth.Text = "" And .cmbDay.Text = "" Then
                txtAge.Text = ""
            Else
                txtAge.Text = kYr & " (Y) " & td & " (M) " & Kmm & " (D)"
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns the birth date from the combos, with the current year, month 1 and day 1 for blanks,
    ''' or today when all three are blank. The text is built as day/month/year and converted on
    ''' assignment to Date, so the result follows the culture's reading of that order.
    ''' K_Update_Patientdetail stores this value as dob.
    ''' </summary>
    Function dmCalculateDOBfromComboBoxValue() As DateTime

        On Error Resume Next

        Dim KYear As Object
        Dim KMonth As Object
        Dim KDay As Short

        Dim DOBText As Date

        With kfrm150708

            KYear = Val(.cmbYear.Text)
            KMonth = Val(.cmbMonth.Text)
            KDay = Val(.cmbDay.Text)

            If KYear = 0 Then KYear = Year(Today)
            If KMonth = 0 Then KMonth = 1
            If KDay = 0 Then KDay = 1

            If .cmbYear.Text = "" And .cmbMonth.Text = "" And .cmbDay.Text = "" Then
                DOBText = Today
            Else
                DOBText = KDay & "/" & KMonth & "/" & KYear
            End If

            dmCalculateDOBfromComboBoxValue = DOBText

        End With

    End Function
#Region "Master_Entry_New"

    ''' <summary>
    ''' Fills LitMas from the master table chosen by Tag. DIAGNOSIS, PROBLEM and PRECAUTION map to
    ''' DiagDoneMaster, ProblemMaster and PrecautionMaster and set txtListID to 1, 2 and 3. Any
    ''' other tag leaves txtListID at 0 and the list untouched.
    ''' </summary>
    Sub dmShowMasterList(ByVal Tag As String, ByVal LitMas As ListBox)

        On Error Resume Next
        Dim K_tblMain As String
        Dim K_si As Integer
        Dim K_dt As New DataTable

        kfrm150708.txtListID.Text = 0

        If Tag = "DIAGNOSIS" Then
            K_tblMain = "DiagDoneMaster"
            kfrm150708.txtListID.Text = 1

        ElseIf Tag = "PROBLEM" Then
            K_tblMain = "ProblemMaster"
            kfrm150708.txtListID.Text = 2

        ElseIf Tag = "PRECAUTION" Then
            K_tblMain = "PrecautionMaster"
            kfrm150708.txtListID.Text = 3
        Else
            Exit Sub
        End If

        Dim kstr As String = "select sno,sname from " & K_tblMain

        K_dt = pmsFillDataTable(kstr, ADOStrcnn)
        LitMas.Items.Clear()

        If K_dt.Rows.Count > 0 Then
            For K_si = 0 To K_dt.Rows.Count - 1
                ' Each item is the name, eight spaces, then the sno; for example, name Fever with
                ' sno 7 gives Fever followed by eight spaces and 7.
                LitMas.Items.Add(K_dt.Rows(K_si).Item("sname").ToString & Space(8) & K_dt.Rows(K_si).Item("sno").ToString)
            Next
        End If
        LitMas.Focus()

    End Sub

#End Region

    ''' <summary>
    ''' Inserts or updates the patient row for the registration number in Text14 from the form. It
    ''' writes the name, father or husband name, address, city, weight, age, sex, date of birth and
    ''' the prescription expiry date from Text28.
    ''' </summary>
    Sub K_Update_Patientdetail(ByRef K_Pname As String)


        On Error Resume Next

        Dim LastVchSrno As String
        Dim SqlStr As String = String.Empty
        Dim dt1 As DataTable
        Dim sqlst1 As String
        Dim KNewDate As DateTime
        Dim address As String
        Dim rcd1 As Integer
        Dim SqlExec As String = String.Empty

        Dim Gender As String
        Dim No As Integer
        Dim dob As DateTime

        Dim dt2 As New OleDb.OleDbConnection(ADOStrcnn)
        dt2.Open()


        Dim dt As New OleDb.OleDbCommand
        LastVchSrno = LTrim(RTrim(kfrm150708.Text14.Text))
        SqlStr = "select * from patient where regno='" & SqlText(LastVchSrno) & "'"
        dt1 = pmsFillDataTable(SqlStr, ADOStrcnn)

        With kfrm150708

            'for validation of prescription expire date
            Dim premdate As String = ""

            ' The expiry date becomes a quoted yyyy-MM-dd literal or the bare word NULL, ready to
            ' splice into either statement.
            If IsDate(.Text28.Text) = True Then
                premdate = "'" & Format(CDate(.Text28.Text), "yyyy-MM-dd") & "'"
            Else
                premdate = "NULL"
            End If

            KNewDate = dmCalculateDOBfromComboBoxValue()

            If KNewDate = Now.Date Then
                dob = KNewDate
            Else
                dob = KNewDate
            End If
            ' Sex is M only when Option1 is checked; anything else, including neither option
            ' checked, stores F.
            If .Option1.Checked = True Then
                Gender = "M"
            Else
                Gender = "F"
            End If

            If .cmbAgeMask.Text <> "" Then
                address = .txtageIntext.Text & ":::" & LTrim(RTrim(.cmbAgeMask.Text))
            Else
                address = .txtageIntext.Text
            End If


            rcd1 = dt1.Rows.Count
            If rcd1 > 0 Then
                SqlExec = "Update patient Set " & _
                "patientname='" & SqlText(.Text6.Text.Trim) & "',fatherhusbandname='" & SqlText(.Text25.Text.Trim) & "',address='" & SqlText(.Text2.Text.Trim) & "',age=" & Val(.txtageIntext.Text) & ",city='" & SqlText(.Text3.Text.Trim) & "',regno='" & SqlText(.Text14.Text.Trim) & "',weight=" & Val(.Text7.Text) & ",presexpiredate=" & premdate & ",ageText='" & SqlText(address) & "',sex='" & Gender & "',dob='" & Format(dob, "yyyy-MM-dd") & "' where regno='" & SqlText(LastVchSrno) & "'"
            Else
                ' A new patient gets a patientno one above the highest stored, or 1 on an empty
                ' table; for example, a highest of 57 gives 58.
                sqlst1 = "select max(Val(patientno)) as ptno from patient"
                Dim dt14 As DataTable = pmsFillDataTable(sqlst1, ADOStrcnn)
                If IsDBNull(dt14.Rows(0).Item("ptno").ToString) Or Val(dt14.Rows(0).Item("ptno").ToString) = 0 Then
                    No = 1
                Else
                    No = Val(dt14.Rows(0).Item("ptno").ToString) + 1
                End If

                dt14.Dispose()

                SqlExec = "Insert Into patient(patientno,patientname,fatherhusbandname,address,age,city,weight,regno,presexpiredate,ageText,sex,dob)" & _
               "Values(" & Val(No) & ",'" & SqlText(.Text6.Text.Trim) & "','" & SqlText(.Text25.Text.Trim) & "','" & SqlText(.Text2.Text.Trim) & "'," & Val(.txtageIntext.Text) & ",'" & SqlText(.Text3.Text.Trim) & "'," & Val(.Text7.Text) & ",'" & SqlText(.Text14.Text.Trim) & "'," & premdate & ",'" & SqlText(address) & "','" & Gender & "','" & Format(dob, "yyyy-MM-dd") & "')"
            End If

        End With

        dt = New OleDb.OleDbCommand(SqlExec, dt2)
        dt.ExecuteNonQuery()
        dt.Dispose()

    End Sub

    ''' <summary>
    ''' Fills the patient fields for a registration number. With k_type 0, the number is the text
    ''' before the first space of Kregno, so R1 Someone gives R1; with any other k_type, Kregno is
    ''' used as is. The latest prescription for that number, by sdate, supplies the patient name.
    ''' The patient row must match both name and registration number; when none does, the patient
    ''' fields are cleared and Option1 is checked.
    ''' </summary>
    Sub K_Read_PatientDetails_By_RegNo(ByVal Kregno As String, Optional ByVal k_type As Integer = 0, Optional ByVal k_By As Integer = 0)

        On Error Resume Next

        Dim k_dt As New DataTable
        Dim k_dt1 As New DataTable
        Dim k_regno As String = String.Empty
        Dim SqlStr As String = String.Empty
        Dim k_Name As String = String.Empty
        Dim k_doctorno As Integer

        If k_By = 0 Then
            If k_type = 0 Then
                k_regno = Mid(Kregno, 1, InStr(1, Kregno, " ") - 1)
            Else
                k_regno = Kregno
            End If
            SqlStr = "select patientname,doctorname from doctorprescription where regno='" & SqlText(k_regno) & "' order by sdate desc"
        Else
            k_Name = Kregno
            GoTo nextstep
        End If

        SqlStr = "select patientname,doctorname from doctorprescription where regno='" & SqlText(k_regno) & "' order by sdate desc"

        k_dt = pmsFillDataTable(SqlStr, ADOStrcnn)
        Dim rcd As Integer = k_dt.Rows.Count
        If rcd <= 0 Then
            k_Name = ""
            k_doctorno = ""
        End If
        k_Name = k_dt.Rows(0).Item("patientname").ToString
        k_doctorno = k_dt.Rows(0).Item("doctorname").ToString
        k_dt.Dispose()
nextstep:

        SqlStr = "select * from patient where patientname='" & SqlText(k_Name) & "' and regno='" & SqlText(k_regno) & "'"
        k_dt1 = pmsFillDataTable(SqlStr, ADOStrcnn)

        rcd = k_dt1.Rows.Count
        If rcd <= 0 Then
            With kfrm150708
                .Text6.Text = ""
                .Text2.Text = ""
                .Text3.Text = ""
                .Text5.Text = ""
                .Text7.Text = ""
                .Text25.Text = ""
                .txtPcode.Text = ""
                .Option1.Checked = True
            End With

            Exit Sub
        End If
        Dim ageTextString As String
        Dim ageString() As String

        With kfrm150708

            ' Splits ageText at ::: into the free text and the cmbAgeMask value written by
            ' K_Update_Patientdetail.
            ageTextString = If(IsDBNull(k_dt1.Rows(0).Item("ageText").ToString), "", k_dt1.Rows(0).Item("ageText").ToString)

            If ageTextString <> "" Then
                ageString = Split(ageTextString, ":::")
                .txtageIntext.Text = ageString(0)
                .cmbAgeMask.Text = ageString(1)
            Else
                .txtageIntext.Text = k_dt1.Rows(0).Item("ageText")
            End If

            .txtPcode.Text = Val(k_dt1.Rows(0).Item("pcode").ToString)
            .Text6.Text = k_dt1.Rows(0).Item("patientname")
            .Text2.Text = If(IsDBNull(k_dt1.Rows(0).Item("address").ToString), "", k_dt1.Rows(0).Item("address").ToString)
            .Text3.Text = If(IsDBNull(k_dt1.Rows(0).Item("city").ToString), "", k_dt1.Rows(0).Item("city").ToString)
            .Text5.Text = If(IsDBNull(k_dt1.Rows(0).Item("age").ToString), "", k_dt1.Rows(0).Item("age").ToString)
            .Text7.Text = If(IsDBNull(k_dt1.Rows(0).Item("weight").ToString), "", k_dt1.Rows(0).Item("weight").ToString)
            .Text25.Text = If(IsDBNull(k_dt1.Rows(0).Item("fatherhusbandname")), "", k_dt1.Rows(0).Item("fatherhusbandname"))
            .Text28.Text = If(IsDBNull(k_dt1.Rows(0).Item("presexpiredate")), "", k_dt1.Rows(0).Item("presexpiredate"))

            If k_dt1.Rows(0).Item("sex").ToString = "M" Then
                .Option1.Checked = True
            Else
                .Option2.Checked = True
            End If

            .txtPcode.Text = Val(k_dt1.Rows(0).Item("pcode").ToString)

            ' The combos are reset to their first entry before the stored date of birth, if any,
            ' overwrites them; a patient without a dob keeps the first entries.
            .cmbYear.SelectedIndex = 0
            .cmbMonth.SelectedIndex = 0
            .cmbDay.SelectedIndex = 0

            If Not IsDBNull(k_dt1.Rows(0).Item("dob")) Then
                Dim KDT As Date = k_dt1.Rows(0).Item("dob")

                Dim KYear As Integer = Year(KDT)
                Dim KMonth As Integer = Month(KDT)
                Dim KDay As Integer = KDT.Day

                .cmbYear.Text = KYear
                .cmbMonth.Text = KMonth
                .cmbDay.Text = KDay
            End If
        End With
    End Sub

    ''' <summary>
    ''' For NEW, proposes the next registration number for the visit date in MaskEdBox1, or today
    ''' when the mask is blank, in the form yy-MM-dd-NNN. Numbering restarts at 001 for each date
    ''' and continues from the highest serial among matching patient regno values. For OLD, Text14
    ''' is cleared and disabled.
    ''' </summary>
    Sub K_New_Old_Operation()

        On Error Resume Next

        Dim rs As New DataTable
        Dim a As Date
        Dim p1, p2 As String
        Dim sqlstr As String = String.Empty

        With kfrm150708
            If .Text12.Text = "NEW" Then
                .Text12.Enabled = True
                If Not (DateFormatDll.Module1.IsMaskDateBlank(.MaskEdBox1)) Then
                    a = CDate(.MaskEdBox1.Text)
                Else
                    a = Now.Date
                End If

                ' Characters 1-2, 4-5 and 7-8 of regno hold the year, month and day, and the
                ' serial starts at character 10, after the third dash.
                sqlstr = "SELECT max(val(mid(regno,10))) From patient WHERE left(regno,2)='" & Format(a, "yy") & "' and mid(regno,4,2)='" & Format(a, "MM") & "' and  mid(regno,7,2)='" & Format(a, "dd") & "'"
                rs = pmsFillDataTable(sqlstr, ADOStrcnn)
                If IsDBNull(rs.Rows(0).Item(0)) Or Val(rs.Rows(0).Item(0).ToString) = 0 Then
                    .Text14.Text = Format(a, "yy-MM-dd") & "-001"
                    Exit Sub
                Else

                    p1 = Trim(Str(rs.Rows(0).Item(0).ToString))
                    ' Pads the next serial to three digits: a highest of 7 gives -008, 9 gives
                    ' -010, and 99 gives -100.
                    If Len(p1) = 1 And Val(p1) < 9 Then
                        p2 = "-00" & rs.Rows(0).Item(0) + 1
                    ElseIf Len(p1) = 2 And Val(p1) < 99 Or Val(p1) = 9 Then
                        p2 = "-0" & rs.Rows(0).Item(0) + 1
                    ElseIf Len(p1) = 3 Or Val(p1) = 99 Then
                        p2 = "-" & rs.Rows(0).Item(0) + 1
                    End If
                    .Text14.Text = Format(a, "yy-MM-dd") & p2
                End If
            ElseIf .Text12.Text = "OLD" Then
                .Text14.Enabled = False
                .Text14.Text = ""

            End If

        End With

    End Sub
#End Region

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Module
