Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports PmsConversionNet4.clsConversion

Imports PmsMGTReportNet4
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form
	
  ''' <summary>
  ''' Translates the mouse event into VB6-style values. Integer division of the button flags by
  ''' &amp;H100000 gives Left 1, Right 2 and Middle 4. Dividing the modifier keys by &amp;H10000
  ''' gives Shift 1, Control 2 and Alt 4. The pixel position is then scaled onto the form's user
  ''' coordinate range.
  ''' </summary>
  Private Sub Form111_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    Dim Button As Short = eventArgs.Button \ &H100000
    Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
    Dim X As Single = VB6.FromPixelsUserX(eventArgs.X, 0, 3346980000.0, 803)
    Dim Y As Single = VB6.FromPixelsUserY(eventArgs.Y, 0, 49339.5, 391)
    On Error Resume Next
  End Sub
  ''' <summary>
  ''' Each "moved" menu handler only shows an information box. Chr(13) puts the new menu path on its
  ''' own line.
  ''' </summary>
  Sub mnu2Msrrate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2Msrrate.Click
    MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PRODUCT MSRRATE'", MsgBoxStyle.Information)
  End Sub
  Sub mnu2MsrSaleTransfer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2MsrSaleTransfer.Click
    MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > MSR SALE TRANSFER'", MsgBoxStyle.Information)
  End Sub
  Sub mnu2Partydetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2Partydetail.Click
    MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PARTY DETAIL'", MsgBoxStyle.Information)
  End Sub
  Sub mnu2productdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2productdetail.Click
    ' Any error raised while showing the message is ignored, and the handler ends normally.
    On Error Resume Next
    MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PRODUCT DETAIL'", MsgBoxStyle.Information)
  End Sub
  Sub mnu2productdetaildescription_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2productdetaildescription.Click
    ' The shared report range pms.cdt1/pms.cdt2 is copied into locals, and the locals are handed
    ' to the library call. They are written back to pms after the call, so the shared range ends
    ' up holding whatever the locals hold at that point.
    On Error Resume Next  'case of other then manager & sgca rightss
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll

    ' With As New, each of the two variables gets its own new Form111 instance. Inside this method
    ' the local name Form111 hides the class name.
    Dim Form111, Form111Temp As New Form111 'Creating Instance			
    ' When NewWinFlag is positive, the report is drawn into the new instance and this form stays
    ' as it is. Otherwise this form is reused, and its two combo boxes are hidden first.
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      ' Both variables now refer to one new instance, so focusing Form111Temp afterwards focuses
      ' the grid the report was drawn into.
      Form111 = Form111Temp  'manager
      SK_PmsMGTReportNet.Sk_ProductDetailDescription(Form111, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      Combo1.Visible = False
      Combo2.Visible = False
      SK_PmsMGTReportNet.Sk_ProductDetailDescription(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      MSHFlexGrid1.Focus()
    End If
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    ' This always runs against Me, even when the report went to the new window.
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form

  End Sub
  Sub mnu2saletype_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2saletype.Click
    MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > SALE TYPE'", MsgBoxStyle.Information)
  End Sub
  ''' <summary>
  ''' The analytical handlers below share one flow. The library call returns pms.retval2, keyed by
  ''' strings. Entry "2" is a two-dimensional result table that is copied into pms.DispRecord. Entry
  ''' "1" is a column index that becomes dispstack and locates the date range stored in that table.
  ''' </summary>
  Sub mnuanalyticalmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticalmsr.Click
    On Error Resume Next 'Case of Others Rights            '/ENABLE FOR SLN3121001
    Dim CheckRow, i, j As Object
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll
    Dim Form111, Form111Temp As New Form111 'Creating Instance	
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      Form111 = Form111Temp
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisMsr_Main(Form111, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      ' CheckRow is late bound as Object, so the bounds below come from whatever array the library
      ' returned under key "2".
      CheckRow = pms.retval2("2")
      ' The copy walks CheckRow's own bounds. Cells outside pms.DispRecord's bounds raise an error
      ' that On Error Resume Next passes over, so only the overlapping cells are copied.
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      Combo1.Visible = False
      Combo2.Visible = False
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisMsr_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      MSHFlexGrid1.Focus()
    End If
    ' The same value from key "1" is kept both as dispstack and as the column index used just
    ' below.
    dispstack = pms.retval2("1")
    Dim CheckColumn As Integer
    CheckColumn = pms.retval2("1")
    ' The header cell in row 0 of that column holds text separated by "|PMS|". Its second piece is
    ' a row index where the date range is stored.
    Dim RangeString() As String = Split(pms.DispRecord(CheckColumn, 0), "|PMS|")
    ' Option Strict Off turns the text index into a number. For a header "X|PMS|5", cdt1 is read
    ' from row 5 and cdt2 from row "5"+1, which is 6.
    cdt1 = pms.DispRecord(CheckColumn, RangeString(1))
    ' If the header has no "|PMS|", RangeString(1) raises an error that is skipped, so cdt1 and
    ' cdt2 keep the values copied from pms at entry. The shared range is then rewritten unchanged.
    cdt2 = pms.DispRecord(CheckColumn, RangeString(1) + 1)
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form

  End Sub
  ''' <summary>
  ''' This overall variant builds its new-window instance from Form11 rather than Form111. It passes
  ''' pms.cdt1 and pms.cdt2 straight to the library instead of the locals, so only the header lookup
  ''' below changes the locals.
  ''' </summary>
  Sub mnuanalyticaloverallall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticaloverallall.Click
    On Error Resume Next

    Dim CheckRow, i, j As Object
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll
    ' Both variables receive separate Form11 instances, and one is then pointed at the other, the
    ' same way as in the Form111 handlers.
    Dim Form111Asm, Form111Temp As New Form11 'Creating Instance			
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      Form111Asm = Form111Temp
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysis_Main(Form111Asm, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      ' When reusing this form, this path clears it with Form11Clear and hides only Combo2,
      ' leaving Combo1 as it was.
      Call Form11Clear()
      Combo2.Visible = False
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysis_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      MSHFlexGrid1.Focus()
    End If
    dispstack = pms.retval2("1")
    Dim CheckColumn As Integer
    CheckColumn = pms.retval2("1")
    Dim RangeString() As String = Split(pms.DispRecord(CheckColumn, 0), "|PMS|")
    cdt1 = pms.DispRecord(CheckColumn, RangeString(1))
    cdt2 = pms.DispRecord(CheckColumn, RangeString(1) + 1)
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form
  End Sub
  ''' <summary>
  ''' This ASM variant follows the MSR flow. When reusing this form, it first resets it with
  ''' Form111Clear and then hides both combo boxes before the library draws into it.
  ''' </summary>
  Sub mnuanalyticaloverallasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticaloverallasm.Click
    On Error Resume Next
    Dim CheckRow, i, j As Object
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll
    Dim Form111, Form111Temp As New Form111 'Creating Instance			
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      Form111 = Form111Temp
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisAsm_Main(Form111, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      ' The clearing step runs before the library call, so the new report is drawn onto a reset
      ' form.
      Call Form111Clear()
      Combo1.Visible = False
      Combo2.Visible = False
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisAsm_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      MSHFlexGrid1.Focus()
    End If
    dispstack = pms.retval2("1")
    Dim CheckColumn As Integer
    CheckColumn = pms.retval2("1")
    Dim RangeString() As String = Split(pms.DispRecord(CheckColumn, 0), "|PMS|")
    cdt1 = pms.DispRecord(CheckColumn, RangeString(1))
    cdt2 = pms.DispRecord(CheckColumn, RangeString(1) + 1)
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form
  End Sub
  ''' <summary>
  ''' This RSM variant has the same steps as the ASM handler. Only the library entry point differs,
  ''' and it returns the same "1"/"2" pair.
  ''' </summary>
  Sub mnuanalyticalrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticalrsm.Click
    On Error Resume Next
    Dim CheckRow, i, j As Object
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll
    Dim Form111, Form111Temp As New Form111 'Creating Instance			
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      Form111 = Form111Temp
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisRsm_Main(Form111, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      ' Form111Clear runs before the combo boxes are hidden and before the report is drawn into
      ' this form.
      Call Form111Clear()
      Combo1.Visible = False
      Combo2.Visible = False
      pms.retval2 = SK_PmsMGTReportNet.SalesAnalysisRsm_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      MSHFlexGrid1.Focus()
    End If
    dispstack = pms.retval2("1")
    Dim CheckColumn As Integer
    CheckColumn = pms.retval2("1")
    Dim RangeString() As String = Split(pms.DispRecord(CheckColumn, 0), "|PMS|")
    cdt1 = pms.DispRecord(CheckColumn, RangeString(1))
    cdt2 = pms.DispRecord(CheckColumn, RangeString(1) + 1)
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form
  End Sub
  ''' <summary>
  ''' This product-wise report uses the same window choice, result copy and date-range lookup as the
  ''' analytical handlers. It calls MR_SaleReportProductWise_Main.
  ''' </summary>
  Sub mnuasmrsmdsmwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuasmrsmdsmwise.Click
    On Error Resume Next
    Dim CheckRow, i, j As Object
    Dim cdt1, cdt2 As Date
    cdt1 = pms.cdt1
    cdt2 = pms.cdt2
    Dim SK_PmsMGTReportNet As New PmsMGTReportNet4.PmsMGTReportNet4 'Dll
    Dim Form111, Form111Temp As New Form111 'Creating Instance			
    If NewWinFlag > 0 Then 'use when manager and SG option selected then open next form padding
      Form111 = Form111Temp
      pms.retval2 = SK_PmsMGTReportNet.MR_SaleReportProductWise_Main(Form111, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      Form111Temp.MSHFlexGrid1.Focus()
    Else
      ' This form is reset before it is reused, as in the ASM and RSM handlers.
      Call Form111Clear()
      Combo1.Visible = False
      Combo2.Visible = False
      pms.retval2 = SK_PmsMGTReportNet.MR_SaleReportProductWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
      CheckRow = pms.retval2("2")
      For i = LBound(CheckRow, 1) To UBound(CheckRow, 1)
        For j = LBound(CheckRow, 2) To UBound(CheckRow, 2)
          pms.DispRecord(i, j) = CheckRow(i, j)
        Next
      Next
      MSHFlexGrid1.Focus()
    End If
    dispstack = pms.retval2("1")
    Dim CheckColumn As Integer
    CheckColumn = pms.retval2("1")
    ' If the returned column index points to a column whose header lacks the separator, the shared
    ' date range stays at its entry values, because the failing lines are skipped.
    Dim RangeString() As String = Split(pms.DispRecord(CheckColumn, 0), "|PMS|")
    cdt1 = pms.DispRecord(CheckColumn, RangeString(1))
    cdt2 = pms.DispRecord(CheckColumn, RangeString(1) + 1)
    pms.cdt1 = cdt1
    pms.cdt2 = cdt2
    ' The display board is refreshed last, after the shared range in pms has been updated.
    JK_SettingDisplayBoard(Me, 0)  'buttons setting modular is used in whole form
  End Sub
End Class
