' Keeps the rows of the CustomReport table (serial number, report name, print file name, report
' header) in step with the KfrmCustomReport form, using the shared connection pms.G_Con.
' K_Read_CustomReport loads a row into the text boxes and sets Command1's caption from whether the
' row exists. K_EditAdd_CustomReport then writes the boxes back by updating or adding the row
' keyed by Text1, and K_Delete_CustomReport removes that row. K_ShowData_CustomReport refills
' MSHFlexGrid1 with every row. Each routine runs under On Error Resume Next, so a failed step does
' not stop it and the later steps still run.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Module KmdlCustomReport
    ''' <summary>
    ''' Updates or inserts the row whose SNo is the number in Text1, opening it with a pessimistic
    ''' lock. On the update branch, only boxes that are non-blank after trimming overwrite their
    ''' fields, so a blank box keeps the stored value.
    ''' </summary>
    Public Sub K_EditAdd_CustomReport()
        On Error Resume Next
        Dim Reservno As Integer
        Dim Kr As New Recordset
        Dim KSql As String = String.Empty
        With KfrmCustomReport
            ' Val reads the leading number, so "12abc" gives 12 and an empty box gives 0.
            Reservno = Val(.Text1.Text)
            KSql = "select * from CustomReport where SNo=" & Reservno
            Kr.Open(KSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If Not Kr.EOF Then
                If .Text3.Text.Trim <> "" Then Kr.Fields("reportName").Value = .Text3.Text.Trim

                If .Text4.Text.Trim <> "" Then Kr.Fields("printfileName").Value = .Text4.Text.Trim

                If .Text5.Text.Trim <> "" Then Kr.Fields("reportheader").Value = .Text5.Text.Trim

                Kr.Update()
                If Kr IsNot Nothing Then Kr.Close()

                ' Only the update branch writes a user log entry, passing the form caption and the
                ' serial number. The add branch logs nothing.
                PmsUtl.WriteUserlog(KfrmCustomReport.Text, Reservno, "", "", "", "", "", "", Nothing, 1, 0)
            Else
                Kr.AddNew()
                ' SNo is assigned only when Text1 has text, so an empty Text1 leaves SNo unset in
                ' the new row.
                If .Text1.Text <> "" Then Kr.Fields("SNo").Value = Val(Reservno)
                If .Text3.Text.Trim <> "" Then Kr.Fields("reportName").Value = .Text3.Text.Trim

                If .Text4.Text.Trim <> "" Then Kr.Fields("printfileName").Value = .Text4.Text.Trim

                If .Text5.Text.Trim <> "" Then Kr.Fields("reportheader").Value = .Text5.Text.Trim


                Kr.Update()
                If Kr IsNot Nothing Then Kr.Close()

            End If
            ' Runs after both branches, so P_MasterStr holds the trimmed report name even when the
            ' box was blank and the field was left unchanged.
            P_MasterStr = .Text3.Text.Trim
            ' Both branches already close Kr, so this closes it only if an earlier Close was
            ' skipped by an error.
            If Kr.State = ObjectStateEnum.adStateOpen Then Kr.Close()
        End With
        Reservno = Nothing
        Kr = Nothing
        KSql = Nothing
    End Sub
    ''' <summary>
    ''' Converts kno with Val and puts the matching row's SNo into both Text1 and Text2. Null fields
    ''' become empty text.
    ''' </summary>
    Public Sub K_Read_CustomReport(ByRef kno As Object)
        On Error Resume Next
        Dim Kr As New Recordset
        Dim KSql As String = String.Empty
        With KfrmCustomReport
            KSql = "select * from CustomReport where SNo=" & Val(kno)
            Kr.Open(KSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Not Kr.EOF Then
                .Text1.Text = Kr.Fields("SNo").Value
                .Text2.Text = Kr.Fields("SNo").Value
                If Not IsDBNull(Kr.Fields("ReportName").Value) Then
                    .Text3.Text = Kr.Fields("ReportName").Value
                Else
                    .Text3.Text = ""
                End If


                If Not IsDBNull(Kr.Fields("PrintFileName").Value) Then
                    .Text4.Text = Kr.Fields("PrintFileName").Value
                Else
                    .Text4.Text = ""
                End If


                If Not IsDBNull(Kr.Fields("ReportHeader").Value) Then
                    .Text5.Text = Kr.Fields("ReportHeader").Value
                Else
                    .Text5.Text = ""
                End If

                ' The Modify caption marks an existing row, which K_EditAdd_CustomReport will
                ' update. The ampersand sets the access key.
                .Command1.Text = "&Modify"
            Else
                ' Text1 and Text2 are left unchanged when no row matches, so the typed number
                ' stays for a new entry under the Accept caption.
                .Text3.Text = ""
                .Text4.Text = ""
                .Text5.Text = ""

                .Command1.Text = "&Accept"
            End If
            If Kr.State = ObjectStateEnum.adStateOpen Then Kr.Close()
        End With
        Kr = Nothing
        KSql = Nothing
    End Sub
    ''' <summary>
    ''' Blanks only the three detail boxes and keeps the serial number boxes.
    ''' </summary>
    Public Sub K_Clear_CustomReport()
        On Error Resume Next
        With KfrmCustomReport
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""

        End With
    End Sub
    ''' <summary>
    ''' Opens the row keyed by Val(Text1) with a pessimistic lock and deletes it if it exists. If no
    ''' row matches, nothing is removed.
    ''' </summary>
    Public Sub K_Delete_CustomReport()
        On Error Resume Next
        Dim Reservno As Integer
        Dim Kr As Recordset
        Dim KSql As String = String.Empty
        With KfrmCustomReport
            Reservno = Val(.Text1.Text)
            Kr = New Recordset
            If Kr.State = ObjectStateEnum.adStateOpen Then Kr.Close()
            KSql = "select * from CustomReport where SNo=" & Reservno
            Kr.Open(KSql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If Not Kr.EOF Then
                Kr.Delete(AffectEnum.adAffectCurrent)
            End If
        End With
        Reservno = Nothing
        If Kr IsNot Nothing Then Kr.Close()
        Kr = Nothing
        KSql = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds MSHFlexGrid1 from all CustomReport rows in ascending SNo order, with a fixed header
    ''' row and four columns.
    ''' </summary>
    Public Sub K_ShowData_CustomReport()
        On Error Resume Next
        Dim I As Integer
        Dim KSql As String = String.Empty
        Dim Kr As Recordset
        With KfrmCustomReport
            .MSHFlexGrid1.Clear()
            ' One fixed header row plus one row ready for the first record. The loop adds a row
            ' after each record, so with 3 records rows 1–3 hold data and Rows ends at 5.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 4
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            Kr = New Recordset
            KSql = "SELECT SNo,ReportName,PrintFileName,ReportHeader FROM CustomReport order by SNo asc"
            If Kr.State = ObjectStateEnum.adStateOpen Then Kr.Close()
            Kr.Open(KSql, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            .MSHFlexGrid1.TextMatrix(0, 0) = "Serial No."
            .MSHFlexGrid1.ColWidth(0) = 970
            .MSHFlexGrid1.ColAlignment(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.TextMatrix(0, 1) = "Report Name"
            .MSHFlexGrid1.ColWidth(1) = 2500
            .MSHFlexGrid1.ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 2) = "Print File Name"
            .MSHFlexGrid1.ColWidth(2) = 2500
            .MSHFlexGrid1.ColAlignment(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 3) = "Report Header"
            .MSHFlexGrid1.ColWidth(3) = 2500
            .MSHFlexGrid1.ColAlignment(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter


            I = 1
            While Not Kr.EOF
                If Not IsDBNull(Kr.Fields("sno").Value) Then
                    .MSHFlexGrid1.TextMatrix(I, 0) = Kr.Fields("sno").Value
                Else
                    ' A null serial number is shown as 0, and the text columns show empty text for
                    ' nulls.
                    .MSHFlexGrid1.TextMatrix(I, 0) = 0
                End If

                If Not IsDBNull(Kr.Fields("reportname").Value) Then
                    .MSHFlexGrid1.TextMatrix(I, 1) = Kr.Fields("reportname").Value
                Else
                    .MSHFlexGrid1.TextMatrix(I, 1) = ""
                End If
                If Not IsDBNull(Kr.Fields("printfilename").Value) Then
                    .MSHFlexGrid1.TextMatrix(I, 2) = Kr.Fields("printfilename").Value
                Else
                    .MSHFlexGrid1.TextMatrix(I, 2) = ""
                End If
                If Not IsDBNull(Kr.Fields("reportheader").Value) Then
                    .MSHFlexGrid1.TextMatrix(I, 3) = Kr.Fields("reportheader").Value
                Else
                    .MSHFlexGrid1.TextMatrix(I, 3) = ""
                End If

                Kr.MoveNext()
                I = I + 1
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
            End While


        End With
        I = Nothing
        KSql = Nothing
    End Sub
End Module
