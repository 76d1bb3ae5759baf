' Supports the PMS forms. Two routines read the database provider's connection list and, if other
' computers are still connected, list them in pmsFrmCommanMsgDisplay before a database-wide
' operation. Date helpers check text-box dates against the financial year in Mytable1000 and work
' out month start and end into startmth and endmth. Grid-clearing routines reset the flex grid and
' analytics preview on report forms, and RoundT rounds amounts by a mode read through
' GetParameterDataTable. Every routine uses On Error Resume Next, so a failing step is skipped
' instead of reported.
Imports Newtonsoft.Json
Imports PmsGstValidationDll
Imports System.Data.SqlClient
Imports System.Net.Http
Imports ADOX
Imports System.Management
Imports System.Math
Imports System.Security.Cryptography


Partial Module pms

    ''' <summary>
    ''' Returns the flag set after the connection list is reduced to computers still running the
    ''' program. When any remain, it first shows a blocking dialog that lists them with their
    ''' program counts.
    ''' </summary>
    Public Function IsOpenCurrentAccdbOnNetwork() As Boolean
        On Error Resume Next
        Dim FlagShow As Boolean = False
        Dim objRec1 As New ADODB.Recordset
        Dim tb1 As New DataTable
        Dim tb2 As New DataTable
        Dim tb3 As New DataTable
        Dim dr() As DataRow
        Dim DV As DataView

        ' Reads the provider-specific schema rowset chosen by the GUID. The code relies on its
        ' COMPUTER_NAME and CONNECTED columns, and the adapter copies the ADODB recordset into
        ' tb2.
        objRec1 = G_Con.OpenSchema(ADODB.SchemaEnum.adSchemaProviderSpecific, , "{947bb102-5d43-11d1-bdbf-00c04fb92675}")
        Dim da As Object = New OleDb.OleDbDataAdapter
        da.Fill(tb2, objRec1)
        da.Dispose()
        ' Keeps only connected entries, sorted by name, in tb1, one row per entry. tb2 is then
        ' rebuilt as the distinct list of computer names.
        dr = tb2.Select("CONNECTED=true", "COMPUTER_NAME asc")
        tb1 = tb2.Clone()
        For Each row As DataRow In dr
            tb1.ImportRow(row)
        Next
        tb2.Clear()
        DV = tb1.DefaultView
        tb2 = DV.ToTable(True, "COMPUTER_NAME")
        If tb2.Rows.Count > 0 Then
            tb2.Columns.Add("PROGRAMME_COUNT")

            For I As Integer = 0 To tb2.Rows.Count - 1
                If My.Computer.Name = (tb2.Rows(I).Item(0).ToString().Split(DBNull.Value.ToString()))(0) Then
                    ' Each computer's entry count in tb1 is integer-divided by 2 to give its
                    ' number of running programs, so 4 entries give 2. For this computer, a result
                    ' of 1 means the only instance is the local one, so its row is removed.
                    ' Otherwise one is subtracted, so 6 entries show 2 other programs.
                    If CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2) = 1 Then
                        tb2.Rows(I).Delete()
                        tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2)
                    Else
                        tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2) - 1
                    End If
                Else
                    tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2)
                End If
            Next

            ' If no rows are left, the function exits with False and the dialog is never shown.
            If tb2.Rows.Count > 0 Then
                FlagShow = True
            Else
                FlagShow = False
                Exit Function
            End If

            tb3 = tb2.Clone()

            ' tb3 holds a single totals row whose count is the number of distinct computers left
            ' in tb2.
            Dim nR As DataRow = tb3.Rows.Add()
            nR(0) = "Total computer                "
            nR(1) = tb2.Compute("COUNT(COMPUTER_NAME)", "")
            With pmsFrmCommanMsgDisplay
                .Text = ""

                .DataGridView1.Visible = True
                .DataGridView1.Size = New System.Drawing.Size(418, 135)
                .DataGridView1.Location = New System.Drawing.Point(47, 135)
                ' Columns are not generated for the list grid, so they must already be defined on
                ' the form. The totals grid below generates its own columns from tb3.
                .DataGridView1.AutoGenerateColumns = False
                .DataGridView1.DataSource = tb2


                .DataGridView2.Visible = True
                .DataGridView2.Size = New System.Drawing.Size(418, 27)
                .DataGridView2.Location = New System.Drawing.Point(47, 271)
                .DataGridView2.AutoGenerateColumns = True
                .DataGridView2.DataSource = tb3

                .LabHeadMsg.Visible = True
                .LabHeadMsg.Location = New System.Drawing.Point(39, 8)
                .LabHeadMsg.Size = New System.Drawing.Size(432, 27)
                .LabHeadMsg.Text = "Repair Database"


                .labBodyMessage.Visible = True
                .labBodyMessage.Location = New System.Drawing.Point(44, 35)
                .labBodyMessage.Size = New System.Drawing.Size(421, 86)
                .labBodyMessage.Text = "Close all the running PMS software before start Repair Database." & vbCrLf & vbCrLf & "The PMS software is working on local network. Repair Database cannot perform until close the PMS software on all computer. The PMS software is working on following computer."

                .labFinalMessage.Visible = True
                .labFinalMessage.Location = New System.Drawing.Point(58, 308)
                .labFinalMessage.Size = New System.Drawing.Size(387, 27)
                .labFinalMessage.Text = "Conform all these computer to close the PMS software."

                .btnok.Location = New System.Drawing.Point(207, 344)
                .btnok.Size = New System.Drawing.Size(75, 23)
                .btnok.Visible = True
                .btnok.Text = "Ok"

                .btnCanc.Visible = False


                ' ShowDialog blocks until the user presses Ok, the only visible button. The form
                ' is then closed before the flag is returned.
                .ShowDialog()
                .Close()
            End With


        End If

        Return FlagShow

    End Function
    ''' <summary>
    ''' Does the same connection check as IsOpenCurrentAccdbOnNetwork, but the messages name
    ''' Discount Wise Rate Change. This computer's row is deleted in both branches, whatever its
    ''' count.
    ''' </summary>
    Public Function rkIsOpenCurrentAccdbOnNetwork() As Boolean
        On Error Resume Next
        Dim FlagShow As Boolean = False
        Dim objRec1 As New ADODB.Recordset
        Dim tb1 As New DataTable
        Dim tb2 As New DataTable
        Dim tb3 As New DataTable
        Dim dr() As DataRow
        Dim DV As DataView

        objRec1 = G_Con.OpenSchema(ADODB.SchemaEnum.adSchemaProviderSpecific, , "{947bb102-5d43-11d1-bdbf-00c04fb92675}")
        Dim da As Object = New OleDb.OleDbDataAdapter
        da.Fill(tb2, objRec1)
        da.Dispose()
        dr = tb2.Select("CONNECTED=true", "COMPUTER_NAME asc")
        tb1 = tb2.Clone()
        For Each row As DataRow In dr
            tb1.ImportRow(row)
        Next
        tb2.Clear()
        DV = tb1.DefaultView
        tb2 = DV.ToTable(True, "COMPUTER_NAME")
        If tb2.Rows.Count > 0 Then
            tb2.Columns.Add("PROGRAMME_COUNT")

            For I As Integer = 0 To tb2.Rows.Count - 1
                If My.Computer.Name = (tb2.Rows(I).Item(0).ToString().Split(DBNull.Value.ToString()))(0) Then
                    If CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2) = 1 Then
                        tb2.Rows(I).Delete()
                        tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2)
                    Else
                        ' Unlike the other routine, the local row is removed even when this
                        ' computer runs more than one instance.
                        tb2.Rows(I).Delete()
                        tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2) - 1

                    End If
                Else
                    tb2.Rows(I).Item(1) = CInt(tb1.Compute("COUNT(COMPUTER_NAME)", "COMPUTER_NAME='" & tb2.Rows(I).Item(0).ToString & "'") \ 2)
                End If
            Next

            If tb2.Rows.Count > 0 Then
                FlagShow = True
            Else
                FlagShow = False
                Exit Function
            End If

            tb3 = tb2.Clone()

            Dim nR As DataRow = tb3.Rows.Add()
            nR(0) = "Total computer                "
            nR(1) = tb2.Compute("COUNT(COMPUTER_NAME)", "")
            With pmsFrmCommanMsgDisplay
                .Text = ""

                .DataGridView1.Visible = True
                .DataGridView1.Size = New System.Drawing.Size(418, 135)
                .DataGridView1.Location = New System.Drawing.Point(47, 135)
                .DataGridView1.AutoGenerateColumns = False
                .DataGridView1.DataSource = tb2


                .DataGridView2.Visible = True
                .DataGridView2.Size = New System.Drawing.Size(418, 27)
                .DataGridView2.Location = New System.Drawing.Point(47, 271)
                .DataGridView2.AutoGenerateColumns = True
                .DataGridView2.DataSource = tb3

                .LabHeadMsg.Visible = True
                .LabHeadMsg.Location = New System.Drawing.Point(39, 8)
                .LabHeadMsg.Size = New System.Drawing.Size(432, 27)
                .LabHeadMsg.Text = "Discount Wise Rate Change"


                .labBodyMessage.Visible = True
                .labBodyMessage.Location = New System.Drawing.Point(44, 35)
                .labBodyMessage.Size = New System.Drawing.Size(421, 86)
                .labBodyMessage.Text = "Close all the running PMS software before start Discount Wise Rate Change." & vbCrLf & "The PMS software is working on local network. " & vbCrLf & " Discount Wise Rate Change cannot perform until close the PMS software on all computer." & vbCrLf & " The PMS software is working on following computer."

                .labFinalMessage.Visible = True
                .labFinalMessage.Location = New System.Drawing.Point(58, 308)
                .labFinalMessage.Size = New System.Drawing.Size(387, 27)
                .labFinalMessage.Text = "Conform all these computer to close the PMS software."

                .btnok.Location = New System.Drawing.Point(207, 344)
                .btnok.Size = New System.Drawing.Size(75, 23)
                .btnok.Visible = True
                .btnok.Text = "Ok"

                .btnCanc.Visible = False


                .ShowDialog()
                .Close()
            End With


        End If

        Return FlagShow

    End Function

    ''' <summary>
    ''' Sets startmth and endmth to the first and last day of mth's month as dd/MM/yyyy text; the
    ''' function itself assigns no return value. For example, 15 Feb 2024 gives 01/02/2024 and
    ''' 29/02/2024.
    ''' </summary>
    Public Function ReturnDate(ByVal mth As Date)
        On Error Resume Next
        Dim alldate As Integer
        Dim allmonth, allyear As Integer
        ' The month is read back from day-first text, so this line and the CDate calls below
        ' depend on a day-first date culture.
        allmonth = Month(Format(mth, "dd/MM/yyyy"))
        allyear = Year(mth)

        Select Case allmonth
            Case 1
                alldate = 31
            Case 2
                ' Applies the Gregorian leap rule: divisible by 4 but not by 100, or divisible by
                ' 400. So 2000 gives 29 days and 1900 gives 28.
                If ((allyear Mod 100) <> 0 And (allyear Mod 4 = 0)) Or (allyear Mod 400 = 0) Then
                    alldate = 29
                Else
                    alldate = 28
                End If
            Case 3
                alldate = 31
            Case 4
                alldate = 30
            Case 5
                alldate = 31
            Case 6
                alldate = 30
            Case 7
                alldate = 31
            Case 8
                alldate = 31
            Case 9
                alldate = 30
            Case 10
                alldate = 31
            Case 11
                alldate = 30
            Case 12
                alldate = 31
        End Select
        startmth = Format(CDate("01/" & allmonth.ToString().Trim() & "/" & allyear.ToString().Trim), "dd/MM/yyyy")
        endmth = Format(CDate(alldate.ToString().Trim() & "/" & allmonth.ToString().Trim() & "/" & allyear.ToString().Trim), "dd/MM/yyyy")
        alldate = 0
        allyear = 0
        allmonth = 0
    End Function
    ''' <summary>
    ''' Checks a control's Text as a date and returns 0 to accept or 1 to reject. Text that is not a
    ''' date, and empty masked input, return 0 without further checks.
    ''' </summary>
    Public Function DateCheck(ByRef target As Object)
        On Error Resume Next
        Dim TempDate As String = String.Empty
        TempDate = target.Text
        If Not IsDate(TempDate) Then
            DateCheck = 0
            Exit Function
        End If
        If TempDate = "  /  /" Or TempDate = "//" Or TempDate = "  /  /    " Then
            DateCheck = 0
            Exit Function
        End If
        ' A date past the first fixed cutoff calls the auto-update menu handler on the open
        ' MDIFormNew. A date past the second cutoff is rejected with no message.
        If CType(TempDate, Date) > CDate("15/08/2029") Then
            System.Windows.Forms.Application.OpenForms.OfType(Of MDIFormNew)().FirstOrDefault().mnuAutoUpdate_Click(Nothing, System.EventArgs.Empty)
        End If
        If CType(TempDate, Date) > CDate("15/09/2029") Then
            DateCheck = 1
            Exit Function
        End If
        ' Otherwise the date must fall between yearfrom and yearto in Mytable1000. An out-of-range
        ' date shows a message and puts focus back on the control.
        If CType(TempDate, Date) < Mytable1000.Fields("yearfrom").Value Or CType(TempDate, Date) > Mytable1000.Fields("yearto").Value Then
            DateCheck = 1
            MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
            target.Focus()
        Else
            DateCheck = 0
        End If
        TempDate = Nothing
    End Function

    ''' <summary>
    ''' Checks only the start of the financial year, so any later date passes.
    ''' </summary>
    Public Function DateCheckFinStart(ByRef target As Object)
        On Error Resume Next
        Dim TempDate As String = String.Empty
        TempDate = target.Text
        If CType(TempDate, Date) < Mytable1000.Fields("yearfrom").Value Then
            DateCheckFinStart = 1
            MsgBox("               PLEASE !!!" & Chr(13) & "Date Should be > Of Financial Year.")
            target.Focus()
        Else
            DateCheckFinStart = 0
        End If
        TempDate = Nothing
    End Function

    Public Function DateCheckExtra(ByRef target As Object)
        On Error Resume Next
        Dim TempDate As String = String.Empty
        TempDate = target.Text
        ' Allows a 30-day margin at both ends, and the comparisons are strict. For yearfrom
        ' 01/04/2024 the earliest accepted date is 02/03/2024; for yearto 31/03/2025 the latest is
        ' 30/04/2025.
        If CType(TempDate, Date) < CDate(Mytable1000.Fields("yearfrom").Value).AddDays(-30) Or CType(TempDate, Date) > CDate(Mytable1000.Fields("yearto").Value).AddDays(30) Then
            DateCheckExtra = 1
            MsgBox("               PLEASE !!!" & Chr(13) & "Date Beyond Range Of Financial Year.")
            target.Focus()
        Else
            DateCheckExtra = 0
        End If
        TempDate = Nothing
    End Function

    ''' <summary>
    ''' Returns the control's text reformatted as dd/MM/yyyy. If the text cannot be converted, the
    ''' return value stays Nothing.
    ''' </summary>
    Public Function DateFormat(ByRef target As Object)
        On Error Resume Next
        Dim TempDate As String = String.Empty
        TempDate = target.Text
        DateFormat = Format(CDate(target.Text), "dd/MM/yyyy")
        TempDate = Nothing
    End Function

    ''' <summary>
    ''' Clears the flex grid on Form11, or on the form passed in. It first hides the analytics
    ''' preview and clears the report key through late-bound calls, so a passed form must expose
    ''' those methods and MSHFlexGrid1.
    ''' </summary>
    Public Sub Form11Clear(Optional ByRef pmsfrm As Object = Nothing)
        On Error Resume Next
        Dim i, j As Integer
        If pmsfrm Is Nothing Then
            CallByName(Form11, "HideEmbeddedAnalyticsPreview", CallType.Method)
            CallByName(Form11, "SetAnalyticsReportKey", CallType.Method, String.Empty)
            ' Every cell is blanked before the grid is cut to two rows and its structure cleared.
            For j = 0 To Form11.MSHFlexGrid1.Rows - 1
                For i = 0 To Form11.MSHFlexGrid1.Cols - 1
                    Form11.MSHFlexGrid1.set_TextMatrix(j, i, "")
                Next
            Next
            Form11.MSHFlexGrid1.Rows = 2
            Form11.MSHFlexGrid1.ClearStructure()
        Else
            CallByName(pmsfrm, "HideEmbeddedAnalyticsPreview", CallType.Method)
            CallByName(pmsfrm, "SetAnalyticsReportKey", CallType.Method, String.Empty)
            For j = 0 To pmsfrm.MSHFlexGrid1.Rows - 1
                For i = 0 To pmsfrm.MSHFlexGrid1.get_Cols() - 1
                    pmsfrm.MSHFlexGrid1.set_TextMatrix(j, i, "")
                Next
            Next
            pmsfrm.MSHFlexGrid1.Rows = 2
            pmsfrm.MSHFlexGrid1.ClearStructure()
        End If
        i = 0
        j = 0
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears Form111 the same way, except that the preview is not hidden and the row count is not
    ''' reset.
    ''' </summary>
    Public Sub Form111Clear()
        On Error Resume Next
        Dim i, j As Integer
        CallByName(Form111, "SetAnalyticsReportKey", CallType.Method, String.Empty)
        For j = 0 To Form111.MSHFlexGrid1.Rows - 1
            For i = 0 To Form111.MSHFlexGrid1.Cols - 1
                Form111.MSHFlexGrid1.set_TextMatrix(j, i, "")
            Next
        Next
        Form111.MSHFlexGrid1.ClearStructure()
        i = 0
        j = 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' Rounds tt by the mode GetParameterDataTable returns for RoundField. Mode 0 keeps the value,
    ''' mode 2 rounds any fraction up, and mode 1 or any other value rounds half up.
    ''' </summary>
    Public Function RoundT(tt, RoundField)
        On Error Resume Next
        Dim X As Double
        Dim Y As Int64
        Dim actualValue As Double
        actualValue = tt
        ' Assigning a Double to Int64 rounds to the nearest integer, with ties going to even,
        ' instead of truncating, so X can be negative. For 2.7, Y is 3 and X is -0.3, so both
        ' modes give 3. For 2.5, Y is 2 and X is 0.5, giving 3. For 2.3, mode 1 gives 2 and mode 2
        ' gives 3.
        Y = actualValue
        X = actualValue - Y

        If GetParameterDataTable(RoundField, False, 0) = 0 Then
            RoundT = actualValue
        ElseIf GetParameterDataTable(RoundField, False, 0) = 1 Then
            If X >= 0.5 Then
                Y = Y + 1
                RoundT = Y
            ElseIf X < 0.5 Then
                Y = Y
                RoundT = Y
            End If
        ElseIf GetParameterDataTable(RoundField, False, 0) = 2 Then
            If X > 0 Then
                Y = Y + 1
            End If
            RoundT = Y
        Else
            If X >= 0.5 Then
                Y = Y + 1
                RoundT = Y
            ElseIf X < 0.5 Then
                Y = Y
                RoundT = Y
            End If
        End If
        X = 0
        Y = 0
        actualValue = 0
    End Function

End Module
