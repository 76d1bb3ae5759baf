Option Strict Off
Option Explicit On
''' <summary>
''' Patient master routines of kfrmpatient: table patient (patientno, patientname, address, city,
''' age, weight, sex "M"/"F"). A new number is held in XXX under "DiagDoneMaster" &amp; number, as
''' kfrmpatient's own number check does, and K_RejNo keeps it until the entry is saved or rejected.
''' </summary>
Module Kmdlpatient
    Private Function PatientCmd(ByVal Sql As String, ByVal ParamArray Vals() As Object) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = G_Con
        cmd.CommandText = Sql
        For Each v As Object In Vals
            cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, v))
        Next
        Return cmd
    End Function

    ''' <summary>Empties the entry fields and hides the patient list.</summary>
    Sub K_Clear_Patient(ByVal frm As kfrmpatient)
        With frm
            For Each t As TextBox In {.Text2, .Text3, .Text4, .Text5, .Text7}
                t.Text = ""
            Next
            .Option1.Checked = False
            .Option2.Checked = False
            .Frame15.Visible = False
            .MSHFlexGrid1.Visible = False
        End With
    End Sub

    ''' <summary>Puts the next patient number in Text1 and holds it for this computer.</summary>
    Sub K_Increament_Patient(ByVal frm As kfrmpatient)
        On Error Resume Next
        Dim rs As ADODB.Recordset = G_Con.Execute("Select max(val(patientno)) as tot From patient")
        Dim no As Integer = Val(rs.Fields("tot").Value & "") + 1
        rs.Close()
        K_DeleteReject_Patient(frm)
        frm.Text1.Text = no
        If SK_SavemultiIntSno(frm.Text1, "Sno", "DiagDoneMaster", G_Con, "") Then frm.K_RejNo = no
    End Sub

    ''' <summary>Insert in the number box starts a new patient with the next number.</summary>
    Sub K_Increament_Patient_Insert(ByVal frm As kfrmpatient, ByVal KeyCode As Integer)
        If KeyCode = Keys.Insert Then
            K_Clear_Patient(frm)
            K_Increament_Patient(frm)
            frm.Text2.Focus()
        End If
    End Sub

    ''' <summary>Releases the number held by K_Increament_Patient, if any.</summary>
    Sub K_DeleteReject_Patient(ByVal frm As kfrmpatient)
        On Error Resume Next
        If frm.K_RejNo <> 0 Then SK_RemoveMultiStrSnoDAO(frm.K_RejNo, "DiagDoneMaster", Db)
        frm.K_RejNo = 0
    End Sub

    ''' <summary>True when another patient number already has the name in Text2.</summary>
    Function K_Duplicate_Patient(ByVal frm As kfrmpatient) As Boolean
        Dim rs As ADODB.Recordset = PatientCmd("Select patientno From patient Where patientname = ? And val(patientno) <> ?", frm.Text2.Text.Trim, CStr(Val(frm.Text1.Text))).Execute()
        K_Duplicate_Patient = Not rs.EOF
        rs.Close()
    End Function

    ''' <summary>Saves the entry: updates patient Text1 when it exists, else adds it.</summary>
    Sub K_EditAdd_Patient(ByVal frm As kfrmpatient)
        With frm
            Dim no As String = CStr(Val(.Text1.Text))
            Dim sex As String = If(.Option1.Checked, "M", "F")
            Dim rs As ADODB.Recordset = PatientCmd("Select patientno From patient Where val(patientno) = val(?)", no).Execute()
            Dim found As Boolean = Not rs.EOF
            rs.Close()
            If found Then
                PatientCmd("Update patient Set patientname = ?, address = ?, city = ?, age = ?, weight = ?, sex = ? Where val(patientno) = val(?)",
                           .Text2.Text.Trim, .Text3.Text.Trim, .Text4.Text.Trim, CStr(Val(.Text5.Text)), CStr(Val(.Text7.Text)), sex, no).Execute()
            Else
                PatientCmd("Insert Into patient (patientno, patientname, address, city, age, weight, sex) Values (?, ?, ?, ?, ?, ?, ?)",
                           no, .Text2.Text.Trim, .Text3.Text.Trim, .Text4.Text.Trim, CStr(Val(.Text5.Text)), CStr(Val(.Text7.Text)), sex).Execute()
            End If
        End With
        K_DeleteReject_Patient(frm)
    End Sub

    ''' <summary>Deletes patient Text1.</summary>
    Sub K_Delete_Patient(ByVal frm As kfrmpatient)
        PatientCmd("Delete From patient Where val(patientno) = val(?)", CStr(Val(frm.Text1.Text))).Execute()
    End Sub

    ''' <summary>Shows patient Kno, or empty fields when there is none.</summary>
    Sub K_Read_Patient(ByVal frm As kfrmpatient, ByVal Kno As Object)
        Dim rs As ADODB.Recordset = PatientCmd("Select * From patient Where val(patientno) = val(?)", CStr(Val(Kno))).Execute()
        K_Clear_Patient(frm)
        If Not rs.EOF Then
            With frm
                .Text2.Text = rs.Fields("patientname").Value & ""
                .Text3.Text = rs.Fields("address").Value & ""
                .Text4.Text = rs.Fields("city").Value & ""
                .Text5.Text = rs.Fields("age").Value & ""
                .Text7.Text = rs.Fields("weight").Value & ""
                .Option1.Checked = (rs.Fields("sex").Value & "") = "M"
                .Option2.Checked = (rs.Fields("sex").Value & "") = "F"
            End With
        End If
        rs.Close()
    End Sub
End Module
