' Holds report menu handlers for the Extra1New form, plus a helper that joins one grid column into
' a delimited string. Four handlers share one flow. Each reads the current date range from cdt1
' and cdt2 and asks a PmsSmEssNet report method to fill a report target: a fresh Extra1New window
' when NewWinFlag is above zero, or this form otherwise. It then copies the returned array into
' DispRecord and recovers the report's date range from a "|PMS|"-packed cell. Finally it writes
' that range back to cdt1 and cdt2 before JK_SettingDisplayBoard runs on the target form. Two
' other handlers only open an xmlUtility screen with different mode arguments.
Option Strict Off
Option Explicit On
Imports System.Collections.Specialized
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
#Region "Declarations"



#End Region

#Region "Functions"


#End Region
    ''' <summary>
    ''' Joins the trimmed text of column col over data rows 1 to Rows-1, treating column 1 as a
    ''' check flag: if any row has Val 1 there, only those rows are joined, otherwise all rows are.
    ''' Example: column 1 holding 0,1,1 and column col holding A,B,C with "," gives "B,C"; with
    ''' column 1 all 0 the result is "A,B,C". Row 0 is never read.
    ''' </summary>
    Public Function AS_GetItemFromGridCustomeDelimetion_060311(ByVal Gridname As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal col As Integer, ByVal Delimeter As String) As String
        ' With Resume Next a failing grid read is skipped and the loop goes on, so the caller
        ' still gets whatever was joined so far.
        On Error Resume Next
        Dim i As Object
        Dim ShowFlag As Boolean
        Dim Str As String
        ShowFlag = False
        Str = String.Empty
        For i = 1 To Gridname.Rows - 1
            If Val(Gridname.get_TextMatrix(i, 1)) = 1 Then
                ShowFlag = True
                Exit For
            End If
        Next i
        If ShowFlag = False Then
            '' if row check is not found
            For i = 1 To Gridname.Rows - 1
                ' An empty Str decides whether a delimiter is written, so blank leading cells
                ' vanish: values "", "", X give "X", while a blank after a value still adds a
                ' delimiter, so X, "" gives "X,".
                If Str = "" Then
                    Str = VB.Trim(Gridname.get_TextMatrix(i, col))
                Else
                    Str = Str & Delimeter & VB.Trim(Gridname.get_TextMatrix(i, col))
                End If
            Next i
        Else
            '' if row check is found
            For i = 1 To Gridname.Rows - 1
                If Val(Gridname.get_TextMatrix(i, 1)) = 1 Then
                    If Str = "" Then
                        Str = VB.Trim(Gridname.get_TextMatrix(i, col))
                    Else
                        Str = Str & Delimeter & VB.Trim(Gridname.get_TextMatrix(i, col))
                    End If
                End If
            Next i
        End If
        Return Str
    End Function

    Sub mnuExecutiveGroupSaleSummaryTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExecutiveGroupSaleSummaryTE.Click
        ' Resume Next lets each step continue after an error, so a failed copy or lookup leaves
        ' the affected variable unchanged and the handler still reaches JK_SettingDisplayBoard.
        On Error Resume Next
        On Error Resume Next
        Dim Retval As Object
        Dim SP As String
        Dim I As Object
        Dim J As Object
        Dim dtfrom, dtTo As Date
        Dim Params(13) As String
        Dim BakupDate As Date
        Dim BakupDate2 As Date
        dtfrom = cdt1
        dtTo = cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim extra1 As New Extra1New
        Dim extra4 As New Extra1New
        ' Both names now refer to the same new form, so extra1 and extra4 below are one window;
        ' the instance first created for extra1 is not used.
        extra1 = extra4

        ' NewWinFlag above zero sends the report to that new window; otherwise this form is
        ' cleared, its two combos hidden and the report drawn into Me.
        If NewWinFlag > 0 Then
            extra1 = extra4
            retval2 = CType(SmEss.as_MonthExecutiveProductGroupWiseSummary_TE(extra1,
                                       ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord,
                                       LoginOperator, "", "", 0), ListDictionary)
            ' The result dictionary is read with string keys; "" & 2 & "" yields "2", whose value
            ' is a two-dimensional array copied cell by cell into DispRecord using the array's own
            ' bounds in both dimensions.
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            extra4.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = CType(SmEss.as_MonthExecutiveProductGroupWiseSummary_TE(Me,
                                       ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord,
                                       LoginOperator, "", "", 0), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            MSHFlexGrid1.Focus()
        End If
        ' The value under key "1" is kept as DispStack and, converted to Integer, also used as a
        ' row index into DispRecord.
        DispStack = retval2("" & 1 & "")
        Dim x, y As Integer
        y = retval2("" & 1 & "")
        Dim Parameters() As String
        ' Column 0 of that row packs fields split on "|PMS|". Field 2 gives the row holding the
        ' date range, and field 1 gives its from-date column, with the to-date in the next column.
        ' For a cell "a|PMS|3|PMS|7", y becomes 7, dtfrom = DispRecord(7, 3) and dtTo =
        ' DispRecord(7, 4); under Option Strict Off "3" + 1 evaluates to the number 4.
        Parameters = Split(DispRecord(y, 0), "|PMS|")
        y = Val(Parameters(2))
        dtfrom = DispRecord(y, Parameters(1))
        dtTo = DispRecord(y, Parameters(1) + 1)
        ' Writing the range back to cdt1 and cdt2 makes it the starting range for the next report
        ' run from any of these handlers.
        cdt1 = dtfrom
        cdt2 = dtTo
        ' IIf picks the form that received the report, so display settings go to the same window
        ' whose grid was filled.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, extra1, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same flow as the executive group summary handler, but the grid is filled by
    ''' RG_GodownWiseStock.
    ''' </summary>
    Sub mnugodownwisestockreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugodownwisestockreport.Click
        On Error Resume Next
        Dim Retval As Object
        Dim SP As String
        Dim I As Object
        Dim J As Object
        Dim dtfrom, dtTo As Date
        Dim Params(13) As String
        Dim BakupDate As Date
        Dim BakupDate2 As Date
        dtfrom = cdt1
        dtTo = cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim extra1 As New Extra1New
        Dim extra4 As New Extra1New
        extra1 = extra4

        If NewWinFlag > 0 Then
            extra1 = extra4
            retval2 = CType(SmEss.RG_GodownWiseStock(extra1, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            extra4.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = CType(SmEss.RG_GodownWiseStock(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord,
                                       LoginOperator, "", "", 0), ListDictionary)
            Retval = retval2("" & 2 & "")

            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("" & 1 & "")
        Dim x, y As Integer
        y = retval2("" & 1 & "")
        Dim Parameters() As String
        Parameters = Split(DispRecord(y, 0), "|PMS|")
        y = Val(Parameters(2))
        dtfrom = DispRecord(y, Parameters(1))
        dtTo = DispRecord(y, Parameters(1) + 1)
        cdt1 = dtfrom
        cdt2 = dtTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, extra1, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the xmlUtility screen on the G_Con connection with mode 0 and an empty extra string;
    ''' any error ends the handler with its description shown in a message box.
    ''' </summary>
    Sub mnuImportWebOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportWebOrder.Click
        On Error GoTo ErrPart
        Dim xmlUti As New pmsCommonNet4.xmlUtility

        Call xmlUti.pmsShowComfed(G_Con.ConnectionString, 0, "")

        Exit Sub
ErrPart:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Same report flow using RG_SalesManWiseMonthlyCollection_Main, which takes no trailing
    ''' numeric argument; this handler also tags the target form with an analytics report key.
    ''' </summary>
    Sub mnumonthlycollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlycollection.Click
        On Error Resume Next
        Dim Retval As Object
        Dim SP As String
        Dim I As Object
        Dim J As Object
        Dim dtfrom, dtTo As Date
        Dim Params(13) As String
        Dim BakupDate As Date
        Dim BakupDate2 As Date
        dtfrom = cdt1
        dtTo = cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim extra1 As New Extra1New
        Dim extra4 As New Extra1New
        extra1 = extra4

        If NewWinFlag > 0 Then
            extra1 = extra4
            retval2 = CType(SmEss.RG_SalesManWiseMonthlyCollection_Main(extra1, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack,
                    DispRecord, LoginOperator, "", ""), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            ' The key is set on extra1, the window now holding the report, so the analytics host
            ' matches what is shown there.
            extra1.SetAnalyticsReportKey("SalesMan_Collection_SalesManCollectionDetailSummary")
            extra4.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = CType(SmEss.RG_SalesManWiseMonthlyCollection_Main(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack,
                    DispRecord, LoginOperator, "", ""), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            ' In the same-form branch the key is set on Me, which received the report.
            SetAnalyticsReportKey("SalesMan_Collection_SalesManCollectionDetailSummary")
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("" & 1 & "")
        Dim x, y As Integer
        y = retval2("" & 1 & "")
        Dim Parameters() As String
        Parameters = Split(DispRecord(y, 0), "|PMS|")
        y = Val(Parameters(2))
        dtfrom = DispRecord(y, Parameters(1))
        dtTo = DispRecord(y, Parameters(1) + 1)
        cdt1 = dtfrom
        cdt2 = dtTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, extra1, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the same xmlUtility screen as the web order import, but passes mode 1 and ADOStrcnn3
    ''' as the extra string.
    ''' </summary>
    Sub mnuOrderToSaleInvoice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderToSaleInvoice.Click
        On Error GoTo ErrPart
        Dim xmlUti As New pmsCommonNet4.xmlUtility

        Call xmlUti.pmsShowComfed(G_Con.ConnectionString, 1, ADOStrcnn3)
        Exit Sub
ErrPart:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Purchase register run through the shared report flow; unlike the other report handlers it
    ''' passes D_pwd and WArea where the others pass two empty strings.
    ''' </summary>
    Sub mnupurchaser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurchaser.Click
        On Error Resume Next
        Dim Retval As Object
        Dim SP As String
        Dim I As Object
        Dim J As Object
        Dim dtfrom, dtTo As Date
        Dim Params(13) As String
        Dim BakupDate As Date
        Dim BakupDate2 As Date
        dtfrom = cdt1
        dtTo = cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim extra1 As New Extra1New
        Dim extra4 As New Extra1New
        extra1 = extra4

        If NewWinFlag > 0 Then
            extra1 = extra4
            retval2 = CType(SmEss.MR_PurchaseRegisterR_MAIN(extra1, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack,
                    DispRecord, LoginOperator, D_pwd, WArea), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            extra4.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = CType(SmEss.MR_PurchaseRegisterR_MAIN(Me, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack,
                    DispRecord, LoginOperator, D_pwd, WArea), ListDictionary)
            Retval = retval2("" & 2 & "")
            For I = LBound(Retval, 1) To UBound(Retval, 1)
                For J = LBound(Retval, 2) To UBound(Retval, 2)
                    DispRecord(I, J) = Retval(I, J)
                Next J
            Next I
            MSHFlexGrid1.Focus()
        End If

        ' From here the steps match the other handlers: the key "1" value feeds DispStack and the
        ' row lookup that restores cdt1 and cdt2.
        DispStack = retval2("" & 1 & "")
        Dim x, y As Integer
        y = retval2("" & 1 & "")
        Dim Parameters() As String
        Parameters = Split(DispRecord(y, 0), "|PMS|")
        y = Val(Parameters(2))
        dtfrom = DispRecord(y, Parameters(1))
        dtTo = DispRecord(y, Parameters(1) + 1)
        cdt1 = dtfrom
        cdt2 = dtTo
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, extra1, Me), 0)
        Exit Sub
    End Sub

End Class
