' Maintains money-receipt issue records in the MReceiptissue table through the SK_FrmMRCPIssue
' form, and works out which receipt numbers are still free. Sk_GetMRCPIssueno loads the row for
' the issue number in Text1 and sets Command2's caption to "&Accept" or "&Modify".
' Sk_AcceptMRCPIssueno validates the form, calls Sk_DuplicateMRecieptIssue, then inserts or
' updates that row, reading the same caption to decide what comes next. Receipt numbers are built
' by joining the series name to each number from Fromno to Tono, and Sk_MReceiptIssued and
' Kb_GetMaxNo compare them with MRecno values already in the Money table. Every routine works
' directly on form controls and the shared G_Con connection.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module Sk_ModMRCPIssue

    ''' <summary>
    ''' Checks each entry in order and stops at the first failure with a message and focus on that
    ''' field, then saves one MReceiptissue row keyed by the issue number. Under On Error Resume
    ''' Next, a failing statement is skipped rather than ending the routine.
    ''' </summary>
    Public Sub Sk_AcceptMRCPIssueno()
        On Error Resume Next
        Dim Ii As Integer
        Dim rsCode As Recordset
        With SK_FrmMRCPIssue
            If .Text1.Text = "" Then
                MsgBox("Please Enter Issue No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text1.Text = "0" Then
                MsgBox("Issue No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            ' The masked box shows this literal pattern when no digits are entered, so comparing
            ' against it detects an empty date.
            If .MaskEdBox1.Text = "  /  /    " Then
                MsgBox("Please Enter Issue Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text2.Text)) = "" Then
                MsgBox("Please Enter Executive Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text4.Text)) = "" Then
                MsgBox("Please Enter From No ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text5.Text)) = "" Then
                MsgBox("Please Enter To No ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            ' Val returns 0 for blank or non-numeric text, so this also rejects entries such as
            ' "abc"; Val("12abc") still gives 12.
            If Val(.Text4.Text) = "0" Then
                MsgBox("From No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If Val(.Text5.Text) = "0" Then
                MsgBox("To No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            If Val(.Text4.Text) > Val(.Text5.Text) Then
                MsgBox("To No. Cannot Be More Than From No ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            ' Runs only after both range fields are known to be non-zero, since the overlap test
            ' compares them with Val.
            If Sk_DuplicateMRecieptIssue() = True Then
                MsgBox("Duplicate From-No Or To-No Not Allowed ???", MsgBoxStyle.Information)
                Exit Sub
            End If

            rsCode = New Recordset
            ' Static cursor (3) with pessimistic locking (2), so RecordCount is available and the
            ' row can be edited in place.
            rsCode.Open("Select * From MReceiptissue Where Issueno = (" & Val(.Text1.Text) & ")", G_Con, 3, 2)

            ' Zero rows means a new issue: a row is appended and the issue number is set only
            ' then, leaving the key of an existing row untouched.
            Ii = rsCode.RecordCount
            If Ii = 0 Then
                rsCode.AddNew()
            End If

            If Ii = 0 Then rsCode("Issueno").Value = Val(.Text1.Text)

            If .MaskEdBox1.Text <> "  /  /    " Then
                rsCode("Issuedate").Value = .MaskEdBox1.Text
            End If

            rsCode("Pcode").Value = Val(.Text7.Text)

            If LTrim(RTrim(.Text3.Text)) <> "" Then
                rsCode("SeriesName").Value = LTrim(RTrim(.Text3.Text))
            Else
                ' A blank series is stored as NULL rather than as an empty string.
                rsCode("SeriesName").Value = System.DBNull.Value
            End If

            rsCode("Fromno").Value = Val(.Text4.Text)
            rsCode("Tono").Value = Val(.Text5.Text)
            rsCode("MRCancelNo").Value = Trim(.Text8.Text)


            ' A new row is committed with Update; an existing row is written through UpdateBatch,
            ' restricted to the current record.
            If Ii = 0 Then
                rsCode.Update()
            Else
                rsCode.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If Ii = 0 Then
                rsCode.Update()
            Else
                rsCode.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            rsCode.Close()

            ' The caption was set by Sk_GetMRCPIssueno. After a new issue, Text1 receives the
            ' value SK_NewMultiIntSNo returns for Issueno in MReceiptissue, given the entered date
            ' and the Issuedate column. After a modification, focus returns to the issue number.
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("Issueno", "MReceiptissue", G_Con, .MaskEdBox1.Text, "Issuedate")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes the MReceiptissue row for the issue number in Text1, if one exists, and leaves that
    ''' number on the form.
    ''' </summary>
    Public Sub Sk_DeleteMRCPIssueno()
        On Error Resume Next
        Dim Ss As String = String.Empty
        Dim Ff As Integer
        Dim rsCode As Recordset
        With SK_FrmMRCPIssue
            rsCode = New Recordset
            rsCode.Open("Select * From MReceiptissue Where Issueno = (" & Val(.Text1.Text) & ")", G_Con, 3, 2)

            Ff = rsCode.RecordCount
            If Ff > 0 Then
                rsCode.Delete()
            End If

            rsCode.Close()
            ' Blanking Text1 and writing the same value back changes its text twice, which raises
            ' the control's text-changed event again for the same issue number.
            Ss = .Text1.Text
            .Text1.Text = ""
            .Text1.Text = Ss
            .Text1.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Clears the detail fields first, so nothing from a previous issue remains when the number is
    ''' not found.
    ''' </summary>
    Public Sub Sk_GetMRCPIssueno()
        On Error Resume Next
        Dim RSS As Recordset
        Dim Ii As Integer

        With SK_FrmMRCPIssue
            .Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
            RSS = New Recordset
            ' Static cursor (3), so RecordCount reflects the matching rows.
            RSS.Open("Select * From MReceiptissue Where Issueno = (" & Val(.Text1.Text) & ")", G_Con, 3, -1)
            Ii = RSS.RecordCount
            If Ii > 0 Then
                If CStr(RSS.Fields("Issuedate").Value) <> "" Then
                    .MaskEdBox1.Text = VB6.Format(RSS.Fields("Issuedate"), "dd/MM/yyyy")
                End If

                ' The party name is looked up only for a positive code; otherwise Text2 stays
                ' blank from the reset above.
                .Text7.Text = RSS.Fields("Pcode").Value
                If Val(.Text7.Text) > 0 Then
                    .Text2.Text = SK_CodeStr("Pname", "Pcode", Val(.Text7.Text), "Party", G_Con)
                End If

                If CStr(RSS.Fields("SeriesName").Value) <> "" Then
                    .Text3.Text = RSS.Fields("SeriesName").Value
                End If

                .Text4.Text = RSS.Fields("Fromno").Value
                .Text5.Text = RSS.Fields("Tono").Value
                .Text8.Text = RSS.Fields("MRCancelNo").Value
                ' Check3 mirrors the stored cancel number: it is ticked exactly when MRCancelNo
                ' holds non-blank text.
                If Len(Trim(.Text8.Text)) > 0 Then
                    .Check3.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    .Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If

                ' Command2's caption is how Sk_AcceptMRCPIssueno knows this issue already exists.
                .Command2.Enabled = True
                .Command2.Text = "&Modify"
            Else
                .Command2.Text = "&Accept"
            End If
            RSS.Close()

        End With
    End Sub

    ''' <summary>
    ''' Returns True when the form's From or To number falls inside the Fromno–Tono range of another
    ''' issue in the same series. Example: series "A" has issue 3 covering 100–150, and issue 4 is
    ''' entered with From 140 and To 160. Since 140 lies inside 100–150, Ll becomes 5 and the
    ''' function returns True.
    ''' </summary>
    Public Function Sk_DuplicateMRecieptIssue() As Boolean
        On Error Resume Next
        Sk_DuplicateMRecieptIssue = False

        Dim Ll As Integer
        Dim Ss As String = String.Empty
        Dim Ff As String = String.Empty
        Dim Ii As String = String.Empty

        Dim RSS As Recordset
        Dim RR As Integer

        With SK_FrmMRCPIssue
            RSS = New Recordset
            ' Single quotes are doubled so the series name stays a valid SQL string literal.
            RSS.Open("Select * From MReceiptissue Where Seriesname = '" & Replace(.Text3.Text, "'", "''") & "'", G_Con, 3, -1)
            RR = RSS.RecordCount
            If RR > 0 Then
                While Not RSS.EOF
                    Ii = RSS.Fields("Fromno").Value
                    Ff = RSS.Fields("Tono").Value
                    Ss = RSS.Fields("Issueno").Value

                    ' Rows with the same issue number are skipped, so modifying an issue is not
                    ' reported as clashing with itself.
                    If Val(Ss) <> Val(.Text1.Text) Then
                        '______ Check From
                        If Val(.Text4.Text) >= Val(Ii) And Val(.Text4.Text) <= Val(Ff) Then
                            Ll = 5
                        End If
                        '______ Check To
                        If Val(.Text5.Text) >= Val(Ii) And Val(.Text5.Text) <= Val(Ff) Then
                            Ll = 5
                        End If
                    End If

                    RSS.MoveNext()
                End While
            End If
            RSS.Close()

            If Val(Ll) > 0 Then
                Sk_DuplicateMRecieptIssue = True
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns a comma-joined list of receipt numbers issued to party P_PCODE on or before P_Date
    ''' that do not yet appear among that party's MRecno values in Money. Example: series "MR" with
    ''' Fromno 1 and Tono 3, where "MR2" is already used, gives "MR1,MR3".
    ''' </summary>
    Public Function Sk_MReceiptIssued(ByRef P_PCODE, ByRef P_Date) As Object
        On Error Resume Next

        Dim F_No As String = String.Empty
        Dim T_No As String = String.Empty
        Dim Ss As String = String.Empty
        Dim Ff As String = String.Empty
        Dim Str1 As String = String.Empty
        Dim Sstr As String = String.Empty
        Dim Ii As Integer

        Dim RSS As New Recordset

        ' Gathers every non-blank MRecno collected by this party into one comma-joined string, Ff.
        RSS.Open("Select * From [Money] Where Collectedby = (" & Val(P_PCODE) & ") And MRecno is not null", G_Con, 2, -1)
        While Not RSS.EOF
            '___ Used MR
            If CStr(RSS.Fields("MRecno").Value) <> "" Then
                Sstr = RSS.Fields("MRecno").Value
            Else
                Sstr = ""
            End If

            If LTrim(RTrim(Sstr)) <> "" Then
                If Ff = "" Then
                    Ff = Sstr
                Else
                    Ff = Ff & "," & Sstr
                End If
            End If
            RSS.MoveNext()
        End While
        RSS.Close()

        '___ Reciept Issue
        RSS.Open("Select * From MReceiptissue Where Pcode = (" & Val(P_PCODE) & ") and Issuedate <= #" & VB6.Format(P_Date, "MM/dd/yyyy") & "# Order By Seriesname,Fromno", G_Con, 3, -1)
        Ii = RSS.RecordCount

        If Ii > 0 Then
            While Not RSS.EOF
                If CStr(RSS.Fields("Seriesname").Value) <> "" Then
                    T_No = RSS.Fields("Seriesname").Value
                Else
                    T_No = ""
                End If

                '___ Money Reciept
                F_No = RSS.Fields("Fromno").Value
                Ss = RSS.Fields("TOno").Value
                '___ Check No
                Do While Val(F_No) <= Val(Ss)
                    Sstr = T_No & F_No
                    ' A number is treated as used when InStr finds it in Ff.
                    If InStr(Ff, Sstr) = 0 Then
                        If Str1 = "" Then
                            Str1 = Sstr
                        Else
                            Str1 = Str1 & "," & Sstr
                        End If
                    End If

                    F_No = Val(F_No) + 1
                Loop
                RSS.MoveNext()
            End While
        End If
        RSS.Close()

        Return Str1
    End Function

    ''' <summary>
    ''' Fills Sk_FrmCollbydetail from the date and the two labels, then shows it modally. The chosen
    ''' collector and receipt number are copied back to the labels only when Text4 is positive after
    ''' the dialog closes.
    ''' </summary>
    Public Function Sk_MoneyCollbydetail(ByRef P_Date As Object, ByRef P_LblCOllby As Label, ByRef P_LblCollbyReceipt As Label) As Object
        On Error Resume Next
        Dim SST As String = String.Empty

        Sk_FrmCollbydetail.MaskEdBox1.Text = P_Date

        Sk_FrmCollbydetail.Text3.Text = DateFormatDll.Module1.Cutting(P_LblCOllby)


        If Val(Sk_FrmCollbydetail.Text3.Text) > 0 Then
            Sk_FrmCollbydetail.Text2.Text = SK_CodeStr("Pname", "Pcode", Val(Sk_FrmCollbydetail.Text3.Text), "Party", G_Con)
        End If

        ' A receipt number already on the label is kept; otherwise the dialog is offered a number
        ' taken from the Sk_MReceiptIssued list.
        If P_LblCollbyReceipt.Text <> "" Then
            Sk_FrmCollbydetail.Text1.Text = P_LblCollbyReceipt.Text
        Else
            SST = Sk_MReceiptIssued(Val(Sk_FrmCollbydetail.Text3.Text), Sk_FrmCollbydetail.MaskEdBox1.Text)
            Dim RS() As String
            RS = Split(SST, ",")
            If UBound(RS) > 0 Then
                Sk_FrmCollbydetail.Text1.Text = RS(0)
            End If
        End If
        Sk_FrmCollbydetail.ShowDialog()


        If Val(Sk_FrmCollbydetail.Text4.Text) > 0 Then
            P_LblCOllby.Text = Val(Sk_FrmCollbydetail.Text3.Text)
            P_LblCollbyReceipt.Text = Sk_FrmCollbydetail.Text1.Text

        End If


        Sk_FrmCollbydetail.Close()
    End Function

    ''' <summary>
    ''' Follows the same steps as Sk_MReceiptIssued, but returns only the first unused receipt
    ''' number, scanning series by series in Fromno order. If every number is used, no Return runs
    ''' and the result is Nothing.
    ''' </summary>
    Public Function Kb_GetMaxNo(ByRef P_PCODE, ByRef P_Date) As String
        On Error Resume Next
        Dim F_No As String = String.Empty
        Dim T_No As String = String.Empty
        Dim Ss As String = String.Empty
        Dim Str1 As String = String.Empty
        Dim Sstr As String = String.Empty
        Dim Ii As Integer

        Dim RSS As New Recordset

        RSS.Open("Select * From [Money] Where Collectedby = (" & Val(P_PCODE) & ") And MRecno is not null", G_Con, 2, -1)
        While Not RSS.EOF
            '___ Used MR
            If CStr(RSS.Fields("MRecno").Value) <> "" Then
                Sstr = RSS.Fields("MRecno").Value
            Else
                Sstr = ""
            End If

            If LTrim(RTrim(Sstr)) <> "" Then
                If Str1 = "" Then
                    Str1 = Sstr
                Else
                    Str1 = Str1 & "," & Sstr
                End If
            End If
            RSS.MoveNext()
        End While
        RSS.Close()

        '___ Reciept Issue
        RSS.Open("Select * From MReceiptissue Where Pcode = (" & Val(P_PCODE) & ") and Issuedate <= #" & VB6.Format(P_Date, "MM/dd/yyyy") & "# Order By Seriesname,Fromno", G_Con, 3, -1)
        Ii = RSS.RecordCount

        If Ii > 0 Then
            While Not RSS.EOF
                If CStr(RSS.Fields("Seriesname").Value) <> "" Then
                    T_No = RSS.Fields("Seriesname").Value
                Else
                    T_No = ""
                End If

                '___ Money Reciept
                F_No = RSS.Fields("Fromno").Value
                Ss = RSS.Fields("TOno").Value
                '___ Check No
                Do While Val(F_No) <= Val(Ss)
                    Sstr = T_No & F_No
                    ' The first number that InStr does not find in Str1 ends the search at once.
                    If InStr(Str1, Sstr) = 0 Then
                        Return Sstr
                    End If
                    F_No = Val(F_No) + 1
                Loop
                RSS.MoveNext()
            End While
        End If
        RSS.Close()
    End Function

    ''' <summary>
    ''' Lists, comma-joined, every receipt number in the ranges of issue MReciept that is not
    ''' recorded as an MRCancelNo on any MReceiptissue row. Each candidate costs one query, so a
    ''' range of 50 numbers runs 50 lookups.
    ''' </summary>
    Public Function rKGetSeriesNo(ByRef MReciept As Integer) As Object
        On Error Resume Next

        Dim rs As New Recordset, rs1 As Recordset
        Dim sql As String = String.Empty
        sql = "Select * From [MReceiptissue] Where Issueno= " & MReciept & " Order by fromno"
        rs.Open(sql, G_Con, 3, -1)

        Dim str1 As String = String.Empty
        Dim seriesNo As String = String.Empty
        Dim startno, endno As Integer
        Dim seriesname As String = String.Empty

        If rs.RecordCount > 0 Then
            While rs.EOF = False
                startno = rs.Fields("Fromno").Value
                endno = rs.Fields("Tono").Value
                seriesname = rs.Fields("SeriesName").Value
                ' startno and endno are Integers, so the number appended to the series name has no
                ' leading zeros; Fromno 7 in series "C" yields "C7".
                While startno <= endno
                    seriesNo = seriesname & startno
                    sql = "select Issueno from MReceiptissue where MRCancelNo='" + Replace(seriesNo, "'", "''") + "'"
                    rs1 = New Recordset
                    rs1.Open(sql, G_Con, 3, -1)
                    If rs1.RecordCount = 0 Then
                        If str1 = "" Then
                            str1 = seriesNo
                        Else
                            str1 = str1 & "," & seriesNo
                        End If
                    End If

                    rs1.Close()
                    startno = startno + 1
                End While
                rs.MoveNext()
            End While
        End If

        Return str1
    End Function

    ''' <summary>
    ''' Builds the same series-plus-number list from the form's unsaved fields, without any database
    ''' lookup. Example: series "B" with From 5 and To 7 gives "B5,B6,B7"; a From greater than To
    ''' gives an empty string.
    ''' </summary>
    Public Function rKGetSeriesNo1() As String
        On Error Resume Next

        Dim str1 As String = String.Empty
        Dim seriesNo As String = String.Empty

        Dim startno, endno As Integer
        Dim seriesname As String = String.Empty

        With SK_FrmMRCPIssue
            startno = Val(.Text4.Text)
            endno = Val(.Text5.Text)
            seriesname = Trim(.Text3.Text)
            While startno <= endno
                seriesNo = seriesname & startno
                If str1 = "" Then
                    str1 = seriesNo
                Else
                    str1 = str1 & "," & seriesNo
                End If
                startno = startno + 1
            End While
        End With

        Return str1

    End Function

End Module
