' Five menu handlers each run one report from the PmsMGTReportNet4 component over the shared date
' range in pms.cdt1 and pms.cdt2; they differ only in which report method they call. When
' NewWinFlag is positive, the report gets a freshly created Form111. Otherwise this form is
' cleared, its two combo boxes are hidden, and the report gets Me. From the result held in
' pms.retval2, key "2" supplies a grid that is copied into pms.DispRecord, and key "1" supplies a
' row index that becomes dispstack. The dates stored in that row are written back to the shared
' range before JK_SettingDisplayBoard refreshes this form.
Option Strict Off
Option Explicit On

Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs TargetAsmReport_mAIN with the current date range, then adopts the row the report points
    ''' to as the new display position and date range.
    ''' </summary>
    Public Sub mnucriticaltargetasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucriticaltargetasm.Click
        ' Any failing statement is skipped and execution carries on with the next one, so a
        ' missing key or a non-array result never stops the handler; later steps simply work with
        ' whatever values are already in place.
        On Error Resume Next
        Dim par1 As Object
        Dim mystr1() As String
        Dim dastr1 As Date
        Dim dastr2 As Date
        Dim rowindex As Integer
        Dim colindex As Integer
        ' The locals start as the shared range, so if a later read of the row dates fails, the
        ' same range is written back unchanged.
        dastr1 = pms.cdt1
        dastr2 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        If NewWinFlag > 0 Then
            Dim NewtranDetail As New Form111
            Dim currentform As New Form111
            ' Both variables end up referring to the second new Form111, and that instance is what
            ' the report receives.
            NewtranDetail = currentform
            pms.retval2 = obj.TargetAsmReport_mAIN(NewtranDetail, pms.ADOStrcnn,
                                            pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                            pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            ' The copy runs over the bounds of the returned array only, so any cells of
            ' pms.DispRecord outside those bounds keep their earlier contents.
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            With currentform
                .MSHFlexGrid1.Focus()
            End With
        Else
            ' The same-window path resets this form through pms.Form111Clear before the report
            ' refills it.
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.TargetAsmReport_mAIN(Me, pms.ADOStrcnn,
                                         pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                         pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is stored as the new dispstack and is also used as the row to read back.
        dispstack = pms.retval2("1")
        Dim JMPtoIndex As Integer = pms.retval2("1")
        ' Column 0 of that row holds a "|PMS|"-separated text whose second part is the column
        ' where the dates start. For example, "x|PMS|3" gives mystr1(1) = "3". With Option Strict
        ' Off, "3" + 1 is numeric addition, so the dates come from columns 3 and 4.
        mystr1 = Split(pms.DispRecord(JMPtoIndex, 0), "|PMS|")
        dastr1 = pms.DispRecord(JMPtoIndex, mystr1(1))
        dastr2 = pms.DispRecord(JMPtoIndex, mystr1(1) + 1)
        ' The dates read from the row become the range that the next report handler starts from.
        pms.cdt1 = dastr1
        pms.cdt2 = dastr2
        ' The display board is always set up on Me, even when the report went to a new form.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, but with TargetMsrReport_mAIN as the report.
    ''' </summary>
    Public Sub mnucriticaltargetmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucriticaltargetmsr.Click
        On Error Resume Next
        Dim par1 As Object
        Dim mystr1() As String
        Dim dastr1 As Date
        Dim dastr2 As Date
        Dim rowindex As Integer
        Dim colindex As Integer
        dastr1 = pms.cdt1
        dastr2 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        If NewWinFlag > 0 Then
            Dim NewtranDetail As New Form111
            Dim currentform As New Form111
            ' As in the other handlers, the report receives the second new Form111 instance, and
            ' focus is later set on that form's grid.
            NewtranDetail = currentform
            pms.retval2 = obj.TargetMsrReport_mAIN(NewtranDetail, pms.ADOStrcnn,
                                            pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                            pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            With currentform
                .MSHFlexGrid1.Focus()
            End With
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The same blank strings and zero are passed as the last three arguments here as in
            ' every other call.
            pms.retval2 = obj.TargetMsrReport_mAIN(Me, pms.ADOStrcnn,
                                         pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                         pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim JMPtoIndex As Integer = pms.retval2("1")
        mystr1 = Split(pms.DispRecord(JMPtoIndex, 0), "|PMS|")
        dastr1 = pms.DispRecord(JMPtoIndex, mystr1(1))
        ' mystr1(1) + 1 selects the column just after the start date's column as the end date.
        dastr2 = pms.DispRecord(JMPtoIndex, mystr1(1) + 1)
        pms.cdt1 = dastr1
        pms.cdt2 = dastr2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, but with SK_AreaWiseStockHolding_mAIN as the report.
    ''' </summary>
    Public Sub mnuinventoryareastockhold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryareastockhold.Click
        On Error Resume Next
        Dim par1 As Object
        Dim mystr1() As String
        Dim dastr1 As Date
        Dim dastr2 As Date
        Dim rowindex As Integer
        Dim colindex As Integer
        dastr1 = pms.cdt1
        dastr2 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        If NewWinFlag > 0 Then
            Dim NewtranDetail As New Form111
            Dim currentform As New Form111
            NewtranDetail = currentform
            pms.retval2 = obj.SK_AreaWiseStockHolding_mAIN(NewtranDetail, pms.ADOStrcnn,
                                            pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                            pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    ' pms.DispRecord is passed into the report call and is also the copy target,
                    ' so after this loop it reflects the returned grid within that grid's bounds.
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            With currentform
                .MSHFlexGrid1.Focus()
            End With
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_AreaWiseStockHolding_mAIN(Me, pms.ADOStrcnn,
                                         pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                         pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' If key "1" is absent, the error is skipped and dispstack keeps its previous value, so
        ' the row read back is the one shown before.
        dispstack = pms.retval2("1")
        Dim JMPtoIndex As Integer = pms.retval2("1")
        mystr1 = Split(pms.DispRecord(JMPtoIndex, 0), "|PMS|")
        dastr1 = pms.DispRecord(JMPtoIndex, mystr1(1))
        dastr2 = pms.DispRecord(JMPtoIndex, mystr1(1) + 1)
        pms.cdt1 = dastr1
        pms.cdt2 = dastr2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, but with InventoryHeadQtrReport_mAIN as the report.
    ''' </summary>
    Public Sub mnuinventoryDetailallstockdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailallstockdetail.Click
        On Error Resume Next
        Dim par1 As Object
        Dim mystr1() As String
        Dim dastr1 As Date
        Dim dastr2 As Date
        Dim rowindex As Integer
        Dim colindex As Integer
        dastr1 = pms.cdt1
        dastr2 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        If NewWinFlag > 0 Then
            Dim NewtranDetail As New Form111
            Dim currentform As New Form111
            NewtranDetail = currentform
            pms.retval2 = obj.InventoryHeadQtrReport_mAIN(NewtranDetail, pms.ADOStrcnn,
                                            pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                            pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            With currentform
                .MSHFlexGrid1.Focus()
            End With
        Else
            ' Combo1 and Combo2 are hidden only on the same-window path; on the new-window path,
            ' this form's combos are left as they were.
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.InventoryHeadQtrReport_mAIN(Me, pms.ADOStrcnn,
                                         pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                         pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim JMPtoIndex As Integer = pms.retval2("1")
        mystr1 = Split(pms.DispRecord(JMPtoIndex, 0), "|PMS|")
        dastr1 = pms.DispRecord(JMPtoIndex, mystr1(1))
        ' If the split yields fewer than two parts, this read fails and is skipped, so dastr2
        ' keeps the original pms.cdt2.
        dastr2 = pms.DispRecord(JMPtoIndex, mystr1(1) + 1)
        pms.cdt1 = dastr1
        pms.cdt2 = dastr2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow, but with SK_InventoryReport_mAIN as the report.
    ''' </summary>
    Public Sub mnuinventoryDetailallstockdetailproductwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailallstockdetailproductwise.Click
        On Error Resume Next
        Dim par1 As Object
        Dim mystr1() As String
        Dim dastr1 As Date
        Dim dastr2 As Date
        Dim rowindex As Integer
        Dim colindex As Integer
        dastr1 = pms.cdt1
        dastr2 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        If NewWinFlag > 0 Then
            Dim NewtranDetail As New Form111
            Dim currentform As New Form111
            ' The first new Form111 is replaced by the second one and is not used further.
            NewtranDetail = currentform
            pms.retval2 = obj.SK_InventoryReport_mAIN(NewtranDetail, pms.ADOStrcnn,
                                            pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                            pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            With currentform
                .MSHFlexGrid1.Focus()
            End With
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.SK_InventoryReport_mAIN(Me, pms.ADOStrcnn,
                                         pms.UseReportDateUniv, dastr1, dastr2, dispstack, pms.DispRecord,
                                         pms.LoginOperator, "", "", 0)
            par1 = (pms.retval2("2"))
            For rowindex = LBound(par1, 1) To UBound(par1, 1)
                For colindex = LBound(par1, 2) To UBound(par1, 2)
                    pms.DispRecord(rowindex, colindex) = par1(rowindex, colindex)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The index from key "1" drives both the stored display position and the row whose dates
        ' become the shared range.
        dispstack = pms.retval2("1")
        Dim JMPtoIndex As Integer = pms.retval2("1")
        mystr1 = Split(pms.DispRecord(JMPtoIndex, 0), "|PMS|")
        dastr1 = pms.DispRecord(JMPtoIndex, mystr1(1))
        dastr2 = pms.DispRecord(JMPtoIndex, mystr1(1) + 1)
        pms.cdt1 = dastr1
        pms.cdt2 = dastr2
        ' The refresh comes last so that it sees the updated pms.cdt1, pms.cdt2 and
        ' pms.DispRecord.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
