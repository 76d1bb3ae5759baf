' Runs profit-analysis reports from menu clicks and shows the results in a grid, either on this
' form or on a new Form11New when NewWinFlag is positive. Each report handler takes the shared
' cdt1/cdt2 range, passes it with ADOStrcnn, DispStack and DispRecord to a ReportEssNet method,
' and copies the returned table into DispRecord. It then reads the report's own date range from
' that table back into cdt1/cdt2 and calls JK_SettingDisplayBoard on the form that was used. The
' customer date-wise single handler instead loads a customer picker into Combo1.
Option Strict Off
Option Explicit On
Imports PmsEssReportNet
Partial Friend Class Form11New

  Inherits System.Windows.Forms.Form

  Implements IAnalyticsReportHost

  ''' <summary>
  ''' Gives the sale-transfer invoice report. The sibling handlers below follow the same steps and
  ''' differ only in the ReportEssNet method they call.
  ''' </summary>
  Public Sub mnuanalysisprofitbillwisedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitbillwisedetail.Click
    ' Any failing step, such as a bad cast or an index out of range, is skipped silently, so the
    ' handler can finish with DispRecord only partly filled and cdt1/cdt2 unchanged.
    On Error Resume Next
    Dim dtfrom As Date
    Dim dtto As Date
    ' Local copies hold the range to send. cdt1/cdt2 are overwritten only after the report
    ' returns, from the dates stored in DispRecord.
    dtfrom = cdt1
    dtto = cdt2

    Dim obj1 As New PmsEssReportNet.ReportEssNet

    'To show report in fresh window
    Dim obb2 As New Form11New
    Dim frm2 As New Form11New

    ' A positive NewWinFlag sends the report to frm2, a fresh Form11New. Otherwise this form is
    ' cleared and reused.
    If NewWinFlag > 0 Then
      obb2 = frm2
      ' Item "2" of the returned collection holds the result table. Item "1" holds the value used
      ' for DispStack and as a row index further down.
      retval2 = obj1.SK_SaleTransferInvReport(obb2, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      Dim demo As Object = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      ' The copy covers the full bounds of the returned array. DispRecord must be at least that
      ' large, or the assignments outside it fail and are skipped.
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      frm2.MSHFlexGrid1.Focus()

    Else

      ' Clearing the grid and hiding both combos comes before the report writes into this form, so
      ' no earlier output or picker stays visible.
      Call Form11Clear()
      Combo1.Visible = False
      Combo2.Visible = False

      Dim demo As Object
      retval2 = obj1.SK_SaleTransferInvReport(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      demo = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      MSHFlexGrid1.Focus()
    End If


    ' DispStack and jj come from the same Item "1". The row that was just pushed is also the row
    ' whose first cell gives the date columns.
    DispStack = retval2.Item("1")
    Dim jj As Integer
    jj = CInt(retval2("1"))
    Dim input() As String
    ' The first cell of row jj is a "|PMS|"-separated string, and its second piece is a column
    ' number. For a first cell "x|PMS|7", the dates are read from columns 7 and 8.
    input = Split(DispRecord(jj, 0), "|PMS|")


    ' With Option Strict Off, the string input(1) is converted to a number when used as an index.
    ' The expression input(1) + 1 therefore adds numerically, giving 8 from "7", and does not
    ' concatenate.
    dtfrom = CDate(DispRecord(jj, input(1)))
    dtto = CDate(DispRecord(jj, input(1) + 1))
    cdt1 = dtfrom
    cdt2 = dtto

    ' IIf evaluates both branches, but only the chosen form is passed. It is the new window when
    ' NewWinFlag is positive and this form otherwise.
    JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obb2, Me), 0)

  End Sub

  ''' <summary>
  ''' Commission report handler. It calls ProductWiseSaleReportCommission_Main_Fast and otherwise
  ''' matches the bill-wise handler step for step.
  ''' </summary>
  Public Sub mnuanalysisprofitcommission_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcommission.Click
    On Error Resume Next
    Dim dtfrom As Date
    Dim dtto As Date
    dtfrom = cdt1
    dtto = cdt2

    Dim obj1 As New PmsEssReportNet.ReportEssNet

    'To show report in fresh window
    Dim obb2 As New Form11New
    Dim frm2 As New Form11New

    ' Because frm2 is assigned to obb2 here, the form used for display and the one passed to
    ' JK_SettingDisplayBoard are the same object.
    If NewWinFlag > 0 Then
      obb2 = frm2
      retval2 = obj1.ProductWiseSaleReportCommission_Main_Fast(obb2, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      Dim demo As Object = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      frm2.MSHFlexGrid1.Focus()

    Else

      Call Form11Clear()
      Combo1.Visible = False
      Combo2.Visible = False

      Dim demo As Object
      retval2 = obj1.ProductWiseSaleReportCommission_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      demo = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      MSHFlexGrid1.Focus()
    End If


    DispStack = retval2.Item("1")
    Dim jj As Integer
    jj = CInt(retval2("1"))
    Dim input() As String
    input = Split(DispRecord(jj, 0), "|PMS|")


    dtfrom = CDate(DispRecord(jj, input(1)))
    dtto = CDate(DispRecord(jj, input(1) + 1))
    cdt1 = dtfrom
    cdt2 = dtto

    JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obb2, Me), 0)

  End Sub

  ''' <summary>
  ''' Company-wise profit handler, which calls ProfitCompanyWise_Main with the same arguments and
  ''' post-processing.
  ''' </summary>
  Public Sub mnuanalysisprofitcompanywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcompanywise.Click
    On Error Resume Next
    Dim dtfrom As Date
    Dim dtto As Date
    dtfrom = cdt1
    dtto = cdt2

    Dim obj1 As New PmsEssReportNet.ReportEssNet

    'To show report in fresh window
    Dim obb2 As New Form11New
    Dim frm2 As New Form11New

    If NewWinFlag > 0 Then
      obb2 = frm2
      ' After the call, the empty strings and trailing 0 passed are the same across every handler.
      retval2 = obj1.ProfitCompanyWise_Main(obb2, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      Dim demo As Object = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      frm2.MSHFlexGrid1.Focus()

    Else

      Call Form11Clear()
      Combo1.Visible = False
      Combo2.Visible = False

      Dim demo As Object
      retval2 = obj1.ProfitCompanyWise_Main(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      demo = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      MSHFlexGrid1.Focus()
    End If


    DispStack = retval2.Item("1")
    Dim jj As Integer
    jj = CInt(retval2("1"))
    Dim input() As String
    input = Split(DispRecord(jj, 0), "|PMS|")


    dtfrom = CDate(DispRecord(jj, input(1)))
    dtto = CDate(DispRecord(jj, input(1) + 1))
    cdt1 = dtfrom
    cdt2 = dtto

    JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obb2, Me), 0)

  End Sub

  ''' <summary>
  ''' Fills Combo1 with customers instead of running a report. It has no Handles clause, so it runs
  ''' only where it is called by name.
  ''' </summary>
  Private Sub mnuanalysisprofitcustomerdatewisesingle_Click()
    On Error Resume Next
    ' Menu_Renamed is set before the picker is shown, so later code can tell which menu filled
    ' Combo1.
    Menu_Renamed = 11607

    Call Form11Clear()
    Combo1.Visible = True
    ' Rewinding only when records exist avoids MoveFirst on an empty set. In that case EOF is
    ' already true and the loop adds nothing.
    If Mytable3.RecordCount > 0 Then
      Mytable3.MoveFirst()
    End If
    Combo1.Items.Clear()
    Do While Not Mytable3.EOF
      ' Only rows with accounttype 1 are listed. Str puts a leading space before a positive
      ' number, the trims remove it, and Val turns it back to a number. For pcode 42, an entry
      ' reads "name    42".
      If Mytable3.Fields("accounttype").Value = 1 Then Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
      Mytable3.MoveNext()
    Loop
    Combo1.Focus()

  End Sub

  ''' <summary>
  ''' Party bill-wise profit handler built on ProfitPartyBillWise_Main.
  ''' </summary>
  Public Sub mnuanalysisprofitcustomerbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerbillwise.Click
    On Error Resume Next
    Dim dtfrom As Date
    Dim dtto As Date
    dtfrom = cdt1
    dtto = cdt2

    Dim obj1 As New PmsEssReportNet.ReportEssNet

    'To show report in fresh window
    Dim obb2 As New Form11New
    Dim frm2 As New Form11New

    If NewWinFlag > 0 Then
      obb2 = frm2
      retval2 = obj1.ProfitPartyBillWise_Main(obb2, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      Dim demo As Object = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      frm2.MSHFlexGrid1.Focus()

    Else

      Call Form11Clear()
      Combo1.Visible = False
      Combo2.Visible = False

      Dim demo As Object
      retval2 = obj1.ProfitPartyBillWise_Main(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      demo = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      MSHFlexGrid1.Focus()
    End If


    DispStack = retval2.Item("1")
    Dim jj As Integer
    jj = CInt(retval2("1"))
    Dim input() As String
    input = Split(DispRecord(jj, 0), "|PMS|")


    dtfrom = CDate(DispRecord(jj, input(1)))
    dtto = CDate(DispRecord(jj, input(1) + 1))
    cdt1 = dtfrom
    cdt2 = dtto

    JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obb2, Me), 0)

  End Sub

  ''' <summary>
  ''' Despite the name, this calls ProfitPartyDateWiseSingle_Main, the same report family as the
  ''' picker above, but it runs straight from the shared date range without using Combo1.
  ''' </summary>
  Public Sub mnuanalysisprofitcustomerdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcustomerdatewise.Click
    On Error Resume Next
    Dim obj1 As New PmsEssReportNet.ReportEssNet

    Dim dtfrom As Date
    Dim dtto As Date
    dtfrom = cdt1
    dtto = cdt2

    'To show report in fresh window
    Dim obb2 As New Form11New
    Dim frm2 As New Form11New

    If NewWinFlag > 0 Then
      obb2 = frm2
      retval2 = obj1.ProfitPartyDateWiseSingle_Main(obb2, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      Dim demo As Object = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      frm2.MSHFlexGrid1.Focus()

    Else

      Call Form11Clear()
      Combo1.Visible = False
      Combo2.Visible = False

      Dim demo As Object
      retval2 = obj1.ProfitPartyDateWiseSingle_Main(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtto, DispStack, DispRecord, LoginOperator, "", "", 0) 'Mantis2787
      demo = retval2.Item("2")
      Dim i As Object
      Dim j As Object
      For i = LBound(demo, 1) To UBound(demo, 1)
        For j = LBound(demo, 2) To UBound(demo, 2)
          DispRecord(i, j) = demo(i, j)
        Next j
      Next i

      MSHFlexGrid1.Focus()
    End If

    ' As in the other handlers, the stack value must be set before jj, because both come from Item
    ' "1".
    DispStack = retval2.Item("1")
    Dim jj As Integer
    jj = CInt(retval2("1"))
    Dim input() As String
    input = Split(DispRecord(jj, 0), "|PMS|")

    ' If the split yields fewer than two pieces or a cell is not a date, these casts fail and are
    ' skipped. cdt1/cdt2 then take the local values, which still hold the previous range.
    dtfrom = CDate(DispRecord(jj, input(1)))
    dtto = CDate(DispRecord(jj, input(1) + 1))
    cdt1 = dtfrom
    cdt2 = dtto

    ' The board is set up last, after the dates have been written back, so it reflects the
    ' report's own range.
    JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obb2, Me), 0)

  End Sub


End Class
