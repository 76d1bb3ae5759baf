' Maintains the doctor table behind the CK_RefBy_230509 form: it loads rows into the form's grid,
' looks one up by serial number into the text boxes, validates and saves the form as a new or
' changed row, and deletes rows. The form's controls are the shared state: Text1 holds the serial
' number (sno) that keys every query, and ACCEPTcmd's caption switches between "&Accept" and
' "&Modify" to show whether that serial already exists. A typical flow is search, then
' check-fill-all (which calls the duplicate test), then add, which clears the fields, proposes the
' next serial and reloads the grid.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.Compatibility
Imports Pms_Exe_To_SIS_LIC.PmsUtl
Module CK_RefBYModule_230509
    ''' <summary>
    ''' Reads the whole doctor table through OleDb and binds it to DG1. With AutoGenerateColumns
    ''' off, only columns already defined on the grid show. With zero rows the DataSource is not
    ''' touched, so the grid keeps whatever it showed before.
    ''' </summary>
    Public Function CK_ShowRefByRecInGrid_230509()
        Dim D1 As New DataTable
        Dim D2 As New OleDb.OleDbDataAdapter
        Dim Str As String = String.Empty
        Str = "select * from Doctor"
        D2 = New OleDb.OleDbDataAdapter(Str, ADOStrcnn)
        D2.Fill(D1)
        If D1.Rows.Count > 0 Then
            CK_RefBy_230509.DG1.AutoGenerateColumns = False
            CK_RefBy_230509.DG1.DataSource = D1
        End If
    End Function
    Public Function CK_GetRefByTopRow_230509()
        On Error Resume Next
        Dim Rs As Recordset
        Dim I As Short
        Rs = New Recordset
        Rs = New Recordset
        I = 0
        Rs.Open("select * from doctor ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If (Rs.RecordCount > 0) Then
            Do While Not Rs.EOF
                If Rs.Fields("sno").Value = CK_RefBy_230509.Text1.Text Then
                    I = I + 1
                    Exit Do
                Else
                    Rs.MoveNext()
                    I = I + 1
                End If
            Loop
        End If
        If I = 0 Then
            Exit Function
        End If
        Rs.Close()
    End Function
    ''' <summary>
    ''' Loads the row whose sno matches Text1 into the form. Val turns the text into a number, so
    ''' "12a" searches for 12 and non-numeric text searches for 0.
    ''' </summary>
    Public Function CK_SearchRefBySlRecord_230509()
        On Error Resume Next
        Dim Rs As Recordset
        Rs = New Recordset
        Rs.Open("select * from doctor where sno= " & Val(CK_RefBy_230509.Text1.Text) & "", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            ' A found row switches the button to modify mode, and the fields are cleared before
            ' filling so that null columns show blank rather than the previous record's text.
            CK_RefBy_230509.ACCEPTcmd.Text = "&Modify"
            CK_ClearRefByAllField_230509()
            CK_RefBy_230509.Text1.Text = Rs.Fields("sno").Value
            CK_RefBy_230509.Text2.Text = Rs.Fields("pname").Value
            If Not IsDBNull(Rs.Fields("address1").Value) Then
                CK_RefBy_230509.Text5.Text = Rs.Fields("address1").Value
            End If
            If Not IsDBNull(Rs.Fields("address2").Value) Then
                CK_RefBy_230509.Text6.Text = Rs.Fields("address2").Value
            End If
            If Not IsDBNull(Rs.Fields("city").Value) Then
                CK_RefBy_230509.Text7.Text = Rs.Fields("city").Value
            End If
            If Not IsDBNull(Rs.Fields("phone1").Value) Then
                CK_RefBy_230509.Text8.Text = Rs.Fields("phone1").Value
            End If
            If Not IsDBNull(Rs.Fields("qualification").Value) Then
                CK_RefBy_230509.Text9.Text = Rs.Fields("qualification").Value
            End If
            If Not IsDBNull(Rs.Fields("regno").Value) Then
                CK_RefBy_230509.Text10.Text = Rs.Fields("regno").Value
            End If
            If Not IsDBNull(Rs.Fields("specname").Value) Then
                CK_RefBy_230509.Text4.Text = Rs.Fields("specname").Value
            End If
            If Not IsDBNull(Rs.Fields("ValidDays").Value) Then
                CK_RefBy_230509.Text11.Text = Rs.Fields("ValidDays").Value
            End If
            If Not IsDBNull(Rs.Fields("ConsultFees").Value) Then
                CK_RefBy_230509.Text12.Text = Rs.Fields("ConsultFees").Value
            End If
            If Not IsDBNull(Rs.Fields("PrescriptionExpireDate").Value) Then
                CK_RefBy_230509.Text13.Text = Rs.Fields("PrescriptionExpireDate").Value
            End If
            If Not IsDBNull(Rs.Fields("DoctorPrintName").Value) Then
                CK_RefBy_230509.TxtprintName.Text = Rs.Fields("DoctorPrintName").Value
            End If
            ' AddInformation is read as a boolean and drives Check2.
            If (Rs.Fields("AddInformation").Value = True) Then
                CK_RefBy_230509.Check2.Checked = True
            Else
                CK_RefBy_230509.Check2.Checked = False
            End If
            CK_ShowRefByRecInGrid_230509()
        Else
            ' No match: the form is emptied (Text1 is kept) and put back into accept mode so
            ' saving inserts a new row.
            CK_ClearRefByAllField_230509()
            CK_RefBy_230509.ACCEPTcmd.Text = "&Accept"
        End If
        Rs.Close()
    End Function
    ''' <summary>
    ''' Blanks every entry field except Text1, so the serial number being worked on survives a
    ''' clear.
    ''' </summary>
    Public Function CK_ClearRefByAllField_230509()
        On Error Resume Next
        CK_RefBy_230509.Text2.Text = ""
        CK_RefBy_230509.Text4.Text = ""
        CK_RefBy_230509.Text5.Text = ""
        CK_RefBy_230509.Text6.Text = ""
        CK_RefBy_230509.Text7.Text = ""
        CK_RefBy_230509.Text8.Text = ""
        CK_RefBy_230509.Text9.Text = ""
        CK_RefBy_230509.Text10.Text = ""
        CK_RefBy_230509.Text11.Text = ""
        CK_RefBy_230509.Text12.Text = ""
        CK_RefBy_230509.Text13.Text = ""
        CK_RefBy_230509.Check2.Checked = False
        CK_RefBy_230509.TxtprintName.Text = ""
        CK_RefBy_230509.chkCallMaster.Checked = False
    End Function
    ''' <summary>
    ''' Returns 1 only when the serial and name are filled, the name is not a duplicate and the user
    ''' confirms; every other path leaves the Short at its default 0. Checks run in order and stop
    ''' at the first failure, focusing the offending box.
    ''' </summary>
    Public Function CK_RefByCheckFillAll_230509() As Short
        On Error Resume Next
        If CK_RefBy_230509.Text1.Text = "" Then
            MsgBox("Please Enter the Serial Number", MsgBoxStyle.Information, "Complete the entry")
            CK_RefBy_230509.Text1.Focus()
        ElseIf CK_RefBy_230509.Text2.Text = "" Then
            MsgBox("Please Enter the Ref Name", MsgBoxStyle.Information, "Complete the entry")
            CK_RefBy_230509.Text2.Focus()
        ElseIf CK_RefByDuplicate_230509() = 1 Then
            MsgBox("Duplicate Ref. Name Not Allowed", MsgBoxStyle.OkOnly, "Alert..")
            CK_RefBy_230509.Text2.Focus()
        Else
            ' Mid from position 2 drops the leading ampersand of the caption, so "&Modify" gives a
            ' prompt of "    Modify!!!" followed by the question.
            If MsgBox("    " & Mid(CK_RefBy_230509.ACCEPTcmd.Text, 2) & "!!!" & vbNewLine & " Are You sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm..?") = MsgBoxResult.Yes Then
                CK_RefByCheckFillAll_230509 = 1
            Else
                CK_RefByCheckFillAll_230509 = 0
            End If
        End If
    End Function
    ''' <summary>
    ''' Saves the form to doctor, inserting when no row has the serial in Text1 and updating that
    ''' row otherwise.
    ''' </summary>
    Public Function Ck_RefByAddRecord_230509()
        'Code to Add a Record
        On Error Resume Next
        Dim Rs As Recordset
        Dim Entrymode As Integer
        Rs = New Recordset
        Rs.Open("select * from doctor where sno= " & Val(CK_RefBy_230509.Text1.Text) & "", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' An empty recordset (BOF or EOF) means the serial is new, so Entrymode 1 marks an insert.
        If Rs.BOF Or Rs.EOF Then
            Entrymode = 1
            CK_RefBy_230509.ACCEPTcmd.Text = "&Accept"
            Rs.AddNew()
            Rs.Fields("sno").Value = Val(CK_RefBy_230509.Text1.Text)
            Rs.Fields("pname").Value = CK_RefBy_230509.Text2.Text
            If CK_RefBy_230509.Text5.Text <> "" Then
                Rs.Fields("address1").Value = CK_RefBy_230509.Text5.Text
            End If
            If CK_RefBy_230509.Text6.Text <> "" Then
                Rs.Fields("address2").Value = CK_RefBy_230509.Text6.Text
            End If
            If CK_RefBy_230509.Text7.Text <> "" Then
                Rs.Fields("city").Value = CK_RefBy_230509.Text7.Text
            End If
            If CK_RefBy_230509.Text8.Text <> "" Then
                Rs.Fields("phone1").Value = CK_RefBy_230509.Text8.Text
            End If
            If CK_RefBy_230509.Text9.Text <> "" Then
                Rs.Fields("qualification").Value = CK_RefBy_230509.Text9.Text
            End If
            If CK_RefBy_230509.Text10.Text <> "" Then
                Rs.Fields("regno").Value = CK_RefBy_230509.Text10.Text
            End If
            If CK_RefBy_230509.Text4.Text <> "" Then
                Rs.Fields("specname").Value = CK_RefBy_230509.Text4.Text
            End If
            If CK_RefBy_230509.Text11.Text <> "" Then
                Rs.Fields("ValidDays").Value = Val(CK_RefBy_230509.Text11.Text)
            End If
            If CK_RefBy_230509.Text12.Text <> "" Then
                Rs.Fields("ConsultFees").Value = Val(CK_RefBy_230509.Text12.Text)
            End If
            If CK_RefBy_230509.Text13.Text <> "" Then
                ' The date text is reformatted to day/month/year before being stored.
                Rs.Fields("PrescriptionExpireDate").Value = VB6.Format(CK_RefBy_230509.Text13.Text, "DD/MM/YYYY")
            End If
            If (CK_RefBy_230509.Check2.Checked = True) Then
                Rs.Fields("AddInformation").Value = 1
            Else
                Rs.Fields("AddInformation").Value = 0
            End If
            ' The print name is always written, trimmed on both sides, even when empty.
            Rs.Fields("DoctorPrintName").Value = LTrim(RTrim(CK_RefBy_230509.TxtprintName.Text))
            Rs.Update()
        Else
            ' Existing row: Entrymode 2 marks an edit. sno is not rewritten, and each optional
            ' column is written only when its box is non-empty, so blanking a box on the form
            ' leaves the stored value as it was.
            Entrymode = 2
            CK_RefBy_230509.ACCEPTcmd.Text = "&Modify"
            Rs.Fields("pname").Value = CK_RefBy_230509.Text2.Text
            If CK_RefBy_230509.Text5.Text <> "" Then
                Rs.Fields("address1").Value = CK_RefBy_230509.Text5.Text
            End If
            If CK_RefBy_230509.Text6.Text <> "" Then
                Rs.Fields("address2").Value = CK_RefBy_230509.Text6.Text
            End If
            If CK_RefBy_230509.Text7.Text <> "" Then
                Rs.Fields("city").Value = CK_RefBy_230509.Text7.Text
            End If
            If CK_RefBy_230509.Text8.Text <> "" Then
                Rs.Fields("phone1").Value = CK_RefBy_230509.Text8.Text
            End If
            If CK_RefBy_230509.Text9.Text <> "" Then
                Rs.Fields("qualification").Value = CK_RefBy_230509.Text9.Text
            End If
            If CK_RefBy_230509.Text10.Text <> "" Then
                Rs.Fields("regno").Value = CK_RefBy_230509.Text10.Text
            End If
            If CK_RefBy_230509.Text4.Text <> "" Then
                Rs.Fields("specname").Value = CK_RefBy_230509.Text4.Text
            End If
            If CK_RefBy_230509.Text11.Text <> "" Then
                Rs.Fields("ValidDays").Value = Val(CK_RefBy_230509.Text11.Text)
            End If
            If CK_RefBy_230509.Text12.Text <> "" Then
                Rs.Fields("ConsultFees").Value = Val(CK_RefBy_230509.Text12.Text)
            End If
            If CK_RefBy_230509.Text13.Text <> "" Then
                Rs.Fields("PrescriptionExpireDate").Value = VB6.Format(CK_RefBy_230509.Text13.Text, "DD/MM/YYYY")
            End If
            If (CK_RefBy_230509.Check2.Checked = True) Then
                Rs.Fields("AddInformation").Value = 1
            Else
                Rs.Fields("AddInformation").Value = 0
            End If
            Rs.Fields("DoctorPrintName").Value = LTrim(RTrim(CK_RefBy_230509.TxtprintName.Text))
            Rs.Update()
        End If
        ' The log entry is keyed on the trimmed serial and tagged 1 for an insert, 2 for an edit.
        WriteUserlog(IIf(Entrymode = 1, "Ref. By Entry", "Ref. By Edit"), CK_RefBy_230509.Text1.Text.Trim(), "ACCOUNTS", "", "", "", "", "", Nothing, Entrymode, 0)
        ' The Tag properties keep the serial and name just saved, because the next steps clear the
        ' fields and replace Text1.
        CK_RefBy_230509.Text1.Tag = CK_RefBy_230509.Text1.Text
        CK_RefBy_230509.Text2.Tag = CK_RefBy_230509.Text2.Text
        CK_ClearRefByAllField_230509()
        ' Text1 is filled with the value SK_NewMultiIntSNo returns for the sno column of doctor,
        ' so the form is ready for the next entry, then the grid is reloaded to show the saved
        ' row.
        CK_RefBy_230509.Text1.Text = SK_NewMultiIntSNo("sno", "doctor", G_Con, Nothing, "")
        CK_ShowRefByRecInGrid_230509()
        CK_RefBy_230509.Text1.Focus()
        Rs.Close()
    End Function
    ''' <summary>
    ''' Deletes the row whose sno matches Text1, reporting when none exists.
    ''' </summary>
    Public Function RefByDelRec_230509()
        On Error Resume Next
        Dim Rs As Recordset
        Rs = New Recordset
        Rs.Open("select * from doctor where sno= " & Val(CK_RefBy_230509.Text1.Text) & "", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount = 0 Then
            MessageBox.Show("Record of Sl. No. " & CK_RefBy_230509.Text1.Text & "  not found", "Result....")
            CK_RefBy_230509.Text1.Focus()
        Else
            ' Only the current record, the first match, is removed.
            Rs.Delete(AffectEnum.adAffectCurrent)
            ' Logged with mode 3, the delete counterpart of the 1 and 2 used when saving.
            WriteUserlog("Ref. By Delete", CK_RefBy_230509.Text1.Text.Trim(), "ACCOUNTS", "", "", "", "", "", Nothing, 3, 0)
            CK_ShowRefByRecInGrid_230509()
            CK_RefBy_230509.Text1.Text = SK_NewMultiIntSNo("sno", "doctor", G_Con, Nothing, "")
            CK_RefBy_230509.ACCEPTcmd.Text = "&Accept"
        End If
        Rs.Close()
    End Function
    Public Function CK_RefByPatternMatching_230509()

    End Function
    ''' <summary>
    ''' Returns 1 when some other row already carries the name in Text2, otherwise 0.
    ''' </summary>
    Public Function CK_RefByDuplicate_230509()
        On Error Resume Next
        Dim Rs As Adodb.Recordset
        Rs = New Adodb.Recordset
        Dim Entrymode As Short
        Entrymode = 0
        Rs.Open("select sno,pname from doctor", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Do While Not (Rs.EOF)
                ' The row being edited itself (same sno and same name) is skipped, so saving an
                ' unchanged record is not flagged. For example, with Text1 = 5 and Text2 = "ABC",
                ' the row 5/"ABC" is passed over, but a row 7/"ABC" sets the result to 1. The
                ' comparison is plain string equality on pname.
                If (Rs.Fields("sno").Value = Val(CK_RefBy_230509.Text1.Text)) And (Rs.Fields("pname").Value = CK_RefBy_230509.Text2.Text) Then
                    Rs.MoveNext()
                Else
                    If (CK_RefBy_230509.Text2.Text = Rs.Fields("pname").Value) Then
                        Entrymode = 1
                    End If
                    Rs.MoveNext()
                End If
            Loop
        End If
        CK_RefByDuplicate_230509 = Entrymode
        Rs.Close()
    End Function
End Module
