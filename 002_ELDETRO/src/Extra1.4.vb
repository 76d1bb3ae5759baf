' Menu handlers on the report form that either fill a grid from report calls on a PmsSmEssNet
' object or launch a chart picked from a list. The three report handlers share one shape. Each
' reads the period from pms.cdt1 and pms.cdt2 and builds the report onto a new Extra1 when
' NewWinFlag is above zero, or onto this form after clearing it. Each then copies the returned
' array into the shared DispRecord and reads a new period back out of DispRecord into pms. The
' fields retval2, DispStack and DispRecord carry the result from the report call to that shared
' tail.
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    Sub mnuExecutiveGroupSaleSummaryTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExecutiveGroupSaleSummaryTE.Click
        ' Any failing statement is skipped and the handler carries on, so later steps run on
        ' whatever values earlier ones left in retval2 and DispRecord.
        On Error Resume Next
        Dim cdt1, cdt2 As Date, t1 As Object
        Dim colnxxliiiy, rownxxliiiy As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmssmess As New PmsSmEssNet.PmsSmEssNet
        Dim ffrm2 As New Extra1, Newfrm As New Extra1
        ' A positive NewWinFlag sends the report to a fresh Extra1 instead of this form; ffrm2 is
        ' pointed at Newfrm so the grid focused below is the one the report was built on.
        If NewWinFlag > 0 Then
            ffrm2 = Newfrm
            retval2 = pmssmess.as_MonthExecutiveProductGroupWiseSummary_TE(ffrm2, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator, "", "", 0)
            t1 = retval2.Item("2")
            ' Copies the array under key "2" cell by cell into DispRecord, walking t1's own bounds
            ' in both dimensions, so DispRecord must reach at least those bounds.
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            Newfrm.MSHFlexGrid1.Focus()
            ' Skips the same-window branch and joins the shared tail.
            GoTo Apoint
        Else
            ' Same-window path: this form is cleared and both combo boxes hidden before the report
            ' is built onto Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmssmess.as_MonthExecutiveProductGroupWiseSummary_TE(Me, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator, "", "", 0)
            t1 = retval2.Item("2")
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            MSHFlexGrid1.Focus()
        End If
Apoint:
        ' Key "1" is both the new DispStack and the DispRecord row whose column 0 holds a
        ' "|PMS|"-separated pointer.
        DispStack = retval2.Item("1")
        Dim dpoint As Integer : dpoint = retval2.Item("1")
        Dim wordarray() As String
        wordarray = Split(DispRecord(dpoint, 0), "|PMS|")
        ' Field 2 gives the row and field 1 the column of the period start, with the end in the
        ' next column; for example "a|PMS|3|PMS|5" reads row 5, columns 3 and 4.
        dpoint = Val(wordarray(2))
        cdt1 = CDate(DispRecord(dpoint, CInt(wordarray(1))))
        cdt2 = CDate(DispRecord(dpoint, (wordarray(1) + 1)))
        ' Writing the dates back to pms makes them the period the next report handler starts from.
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow as the executive summary handler, with RG_GodownWiseStock as the report call.
    ''' </summary>
    Sub mnugodownwisestockreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugodownwisestockreport.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date, t1 As Object
        Dim colnxxliiiy, rownxxliiiy As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmssmess As New PmsSmEssNet.PmsSmEssNet
        Dim ffrm2 As New Extra1, Newfrm As New Extra1
        If NewWinFlag > 0 Then
            ffrm2 = Newfrm
            retval2 = pmssmess.RG_GodownWiseStock(ffrm2, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator, "", "", 0)
            t1 = retval2.Item("2")
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            Newfrm.MSHFlexGrid1.Focus()
            GoTo Apoint
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmssmess.RG_GodownWiseStock(Me, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator, "", "", 0)
            t1 = retval2.Item("2")
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            MSHFlexGrid1.Focus()
        End If
Apoint:
        DispStack = retval2.Item("1")
        Dim dpoint As Integer : dpoint = retval2.Item("1")
        Dim wordarray() As String
        wordarray = Split(DispRecord(dpoint, 0), "|PMS|")
        dpoint = Val(wordarray(2))
        cdt1 = CDate(DispRecord(dpoint, CInt(wordarray(1))))
        cdt2 = CDate(DispRecord(dpoint, (wordarray(1) + 1)))
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Sub mnugraphicalreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugraphicalreport.Click
        On Error Resume Next
        Dim tmprptname, strsql, strstr As String
        tmprptname = String.Empty : strsql = String.Empty : strstr = String.Empty
        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        ' Without the Report_Rpt folder under WArea the handler stops before temp333 is touched.
        If fs.FolderExists(WArea & "\Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' temp333 is emptied and given a single row with dinteger 1 before the pick list opens.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        ' Pick list text offering two options after the "|SL|" prefix.
        strstr = "|SL|Sales Analysis Monthly,Income / Expence Analysis"
        strsql = " Select Invoice Type RPT"
        Sk_ModCusparty.Sk_LoadCusparty(strstr, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, strsql, "")
        ' An unchecked cbCheckReject, or a grid holding only its header row, ends the handler
        ' without a chart.
        If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' Row 1 is tested first, so if both rows hold 1 only the sales graph runs; if neither
        ' does, nothing runs.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            RG_MonthlySaleGraph()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            RG_MonthlyIncomeExpenceChart()
        End If
    End Sub

    Sub mnugstinputoutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugstinputoutput.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date, t1 As Object
        Dim colnxxliiiy, rownxxliiiy As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        ' Declared As Object, so RG_GstInputOutput is bound at run time; it takes eight arguments
        ' where the other report calls take eleven.
        Dim pmssmess As Object = New PmsSmEssNet.PmsSmEssNet
        Dim ffrm2 As New Extra1, Newfrm As New Extra1
        If NewWinFlag > 0 Then
            ffrm2 = Newfrm
            retval2 = pmssmess.RG_GstInputOutput(ffrm2, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator)
            t1 = retval2.Item("2")
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            Newfrm.MSHFlexGrid1.Focus()
            GoTo Apoint
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmssmess.RG_GstInputOutput(Me, ADOStrcnn, useReportDateUniv, cdt1, cdt2, DispStack, DispRecord, loginoperator)
            t1 = retval2.Item("2")
            For rownxxliiiy = LBound(t1) To UBound(t1)
                For colnxxliiiy = LBound(t1, 2) To UBound(t1, 2)
                    DispRecord(rownxxliiiy, colnxxliiiy) = t1(rownxxliiiy, colnxxliiiy)
                Next colnxxliiiy
            Next rownxxliiiy
            MSHFlexGrid1.Focus()
        End If
Apoint:
        ' Same pointer tail as the other report handlers, reading the next period out of
        ' DispRecord.
        DispStack = retval2.Item("1")
        Dim dpoint As Integer : dpoint = retval2.Item("1")
        Dim wordarray() As String
        wordarray = Split(DispRecord(dpoint, 0), "|PMS|")
        dpoint = Val(wordarray(2))
        cdt1 = CDate(DispRecord(dpoint, CInt(wordarray(1))))
        cdt2 = CDate(DispRecord(dpoint, (wordarray(1) + 1)))
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
