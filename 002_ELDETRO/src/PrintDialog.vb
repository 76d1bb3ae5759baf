Imports System.Data.OleDb

''' <summary>
''' The program's print dialog. Callers use it three ways:
''' - format print: Frame8 shown, Combo1 = distributionparameter record name, Tag = document type,
'''   Text5 = document number(s); the chosen format is printed through WindowsPrintingCustom;
''' - grid print: PTempFormforPrint = the report grid, Label14/Label15 = Row/RowSel, lblTitle = title;
''' - file print: nothing set, after a DOS routine has written pms.PFile; the file goes to the printer.
''' </summary>
Partial Class PrintDialog

    ' Set by dorlelioShowPrintDialog before New, so the constructor's own steps are traced too.
    Public Shared PendingSaleModifyTraceEnabled As Boolean
    Public Shared PendingSaleModifyTraceInvoice As String = String.Empty
    Public SaleModifyTraceEnabled As Boolean
    Public SaleModifyTraceInvoice As String = String.Empty
    ' True while JK_LoadPrinter fills Combo2, so the selection change is not saved as the user's choice.
    Public PrinterListLoading As Boolean
    Public EachInvoicePerPrint As Boolean
    ' The grid to print, and the caller's title label.
    Public PTempFormforPrint As Object
    Public lblRK As System.Windows.Forms.Label
    ' The form that was active when the dialog loaded (the MDI child, not the MDI window).
    Private _opener As Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        SaleModifyTraceEnabled = PendingSaleModifyTraceEnabled
        SaleModifyTraceInvoice = PendingSaleModifyTraceInvoice
        LogSaleModifyPrintDialogStep("001", "START constructor", "PrintDialog.New")
        InitializeComponent()
    End Sub

    Public Sub LogSaleModifyPrintDialogStep(ByVal stepNumber As String, ByVal message As String, ByVal functionName As String)
        If SaleModifyTraceEnabled = False Then Exit Sub
        Try
            GlobalErrorHandler.LogMessage("SALE-MODIFY [PD-" & stepNumber & "] invoice=" & SaleModifyTraceInvoice.Trim() & " | " & message, functionName, "print.vb")
        Catch
        End Try
    End Sub

    Private ReadOnly Property IsFormatPrint() As Boolean
        Get
            Return Combo1.Text.Trim <> ""
        End Get
    End Property

    Private Sub PrintDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LogSaleModifyPrintDialogStep("010", "START Load", "PrintDialog_Load")
        _opener = Form.ActiveForm
        If _opener IsNot Nothing AndAlso _opener.IsMdiContainer Then _opener = _opener.ActiveMdiChild
        Frame8.Visible = IsFormatPrint
        Frame1.Visible = Not IsFormatPrint AndAlso GridTarget() IsNot Nothing
        Frame2.Visible = Frame1.Visible
        Command2.Enabled = IsFormatPrint OrElse Frame1.Visible
        If IsFormatPrint Then
            Dim chosen As String = Combo1.Text
            Combo1.Items.Clear()
            Try
                Dim dt As DataTable = KbModCommonForAll.pmsFillDataTable("SELECT recordname FROM distributionparameter ORDER BY recordname", pms.ADOStrcnn)
                For Each dr As DataRow In dt.Rows
                    Combo1.Items.Add(UCase(Trim(dr(0).ToString)))
                Next
            Catch
            End Try
            Combo1.Text = chosen
            Option14.Checked = ReportFileOf(chosen) <> ""
        End If
        JK_LoadPrinter(Combo2, Me)
        LogSaleModifyPrintDialogStep("011", "END Load", "PrintDialog_Load")
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Option14.Checked = ReportFileOf(Combo1.Text) <> ""
    End Sub

    Private Sub Option14_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option14.CheckedChanged
        ' Windows and DOS formats keep separate saved printers.
        If Not PrinterListLoading AndAlso Me.Visible Then JK_LoadPrinter(Combo2, Me)
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If PrinterListLoading OrElse Combo2.Text = "" Then Exit Sub
        jkPrinterSetting.PrinterName = Combo2.Text
        JK_SaveLastSelectedPrinter(CShort(Option14.Checked), Combo2.Text)
    End Sub

    ' Report file (Headline10) of a distributionparameter format; "" for a DOS format or an unknown name.
    Private Function ReportFileOf(ByVal recordName As String) As String
        If recordName.Trim = "" Then Return ""
        Try
            Using cn As New OleDbConnection(pms.ADOStrcnn)
                Using cmd As New OleDbCommand("SELECT headline10 FROM distributionparameter WHERE recordname = ?", cn)
                    cmd.Parameters.AddWithValue("recordname", recordName.Trim)
                    cn.Open()
                    Dim v As Object = cmd.ExecuteScalar()
                    If v Is Nothing OrElse IsDBNull(v) Then Return ""
                    Return v.ToString.Trim
                End Using
            End Using
        Catch
            Return ""
        End Try
    End Function

    ' The grid handed over by the caller, else the flex grid of the form that opened the dialog.
    Private Function GridTarget() As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        If TypeOf PTempFormforPrint Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then Return PTempFormforPrint
        For Each frm As Form In New Form() {Me.Owner, If(Me.Parent Is Nothing, Nothing, Me.Parent.FindForm()), pms.PTempFormforPrint, _opener}
            If frm Is Nothing OrElse frm Is Me Then Continue For
            Dim found() As Control = frm.Controls.Find("MSHFlexGrid1", True)
            If found.Length > 0 AndAlso TypeOf found(0) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then Return found(0)
        Next
        Return Nothing
    End Function

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        PrintTo("PRINTER")
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        PrintTo("PREVIEW")
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Close()
    End Sub

    Private Sub PrintTo(ByVal device As String)
        LogSaleModifyPrintDialogStep("020", "START print; device=" & device & ", format=" & Combo1.Text & ", printer=" & Combo2.Text, "PrintTo")
        If Combo2.Text <> "" Then jkPrinterSetting.PrinterName = Combo2.Text
        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = GridTarget()
        If IsFormatPrint Then
            Dim recordName As String = UCase(Combo1.Text.Trim)
            If ReportFileOf(recordName) = "" Then
                MsgBox("Format " & recordName & " has no Windows report file.", MsgBoxStyle.Exclamation, "Print")
                Exit Sub
            End If
            WindowsPrintingCustom(recordName, recordName, Text5.Text.Trim, 0, 0, CInt(txtCopies.Value), device, "", txtMobileNo.Text.Trim, txtPartyName.Text.Trim, EachInvoicePerPrint, SaleModifyTraceEnabled)
        ElseIf grid IsNot Nothing Then
            ' The caller's Row/RowSel came as text; they mark the range to print.
            If IsNumeric(Label14.Text) Then grid.Row = CInt(Label14.Text)
            If IsNumeric(Label15.Text) Then grid.RowSel = CInt(Label15.Text)
            Sk_GridPrintPreview("grid_WithFormat.rpt", grid, lblTitle.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, If(Option2.Checked, 2, 1))
        ElseIf pms.PFile <> "" AndAlso System.IO.File.Exists(Module1.WAreaAppPath & pms.PFile) Then
            ' QuickPrintSale closes the default instance; this one is closed below.
            QuickPrintSale(pms.PFile)
        End If
        LogSaleModifyPrintDialogStep("021", "END print", "PrintTo")
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
