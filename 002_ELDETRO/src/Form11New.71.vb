' Handles menu and label clicks on the form that open an advance-payment register, electronic cash
' and credit ledgers, and a help PDF. The report handlers share the global pms state: they read
' the report date range from pms.cdt1 and pms.cdt2 and write it back. They then close
' SK_FrmCusparty and refresh the display board through JK_SettingDisplayBoard. The ledger handlers
' need a Report_Rpt folder under WArea and reset table temp333 before generating. Every handler
' runs under On Error Resume Next, so a failing step is skipped and later steps still run.
Imports System.IO
Imports System
Imports Newtonsoft.Json.Linq
Imports pmsCommonNet
Imports PmsEssacNet
Imports PmsEssReport2Net
Imports PmsEngToHinConverterNet
Imports System.Data.OleDb
Imports System.Security.Cryptography

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

#Region "WGF11New"

    Sub AllToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles AllToolStripMenuItem5.Click
        On Error Resume Next

        Dim i As Object = 0
        Dim k As Object = 0
        Dim j As Object
        Dim obj As Object
        Dim buf As String = String.Empty
        Dim GData() As String
        Dim p As Integer
        Dim m As String = String.Empty
        Dim cdt1, cdt2 As New Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        ' Advance payment register

        Dim obj2
        Dim obj1 As Object = New PmsEssReportNet.ReportEssNet
        ' The returned collection is keyed by strings: "2" holds a two-dimensional record array
        ' and "1" holds the new display stack position.
        pms.retval2 = obj1.MR_Advancepayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=3)
        obj2 = pms.retval2.Item("2")
        ' Copies element by element into pms.DispRecord, using the returned array's bounds in both
        ' dimensions.
        For i = LBound(obj2) To UBound(obj2)
            For k = LBound(obj2, 2) To UBound(obj2, 2)
                pms.DispRecord(i, k) = obj2(i, k)
            Next k
        Next i
        pms.DispStack = pms.retval2.Item("1")
        p = pms.retval2.Item("1")
        ' Column 0 of the top record holds fields joined by "|PMS|". Field 2 is a row index and
        ' field 1 is a column index. The dates come from that column and the next one; for
        ' example, field 1 of "4" reads cdt1 from column 4 and cdt2 from column 5.
        GData = Split(pms.DispRecord(p, 0), "|PMS|")
        p = Val(GData(2))
        cdt1 = pms.DispRecord(p, GData(1))
        cdt2 = pms.DispRecord(p, CType(GData(1), Double) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)

    End Sub

    Sub ElectronicCashLedgerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ElectronicCashLedgerToolStripMenuItem.Click
        On Error Resume Next

        Dim cdt1, cdt2 As New Date
        Dim obj As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim buf As String = String.Empty
        Dim buf1 As String = String.Empty
        Dim INeztObj1 As New IWshRuntimeLibrary.FileSystemObject

        If INeztObj1.FolderExists(WArea & "\Report_Rpt") <> True Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' Empties temp333 and seeds it with a single row whose dinteger is 1 before the ledger
        ' routine runs.
        pms.G_Con.Execute("delete from temp333")
        pms.G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim Rpt As String = String.Empty
        Dim obj1 = New PmsEssReportNet.ReportEssNet

        Call RG_Electronic_Cash_Ledger()

        ' Writes back the range captured on entry, so the global dates stay as they were before
        ' the ledger call.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)

    End Sub

    Sub ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem.Click
        On Error Resume Next

        Dim cdt1, cdt2 As New Date
        Dim obj As Object
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim buf As String = String.Empty
        Dim buf1 As String = String.Empty
        Dim INeztObj1 As New IWshRuntimeLibrary.FileSystemObject

        If INeztObj1.FolderExists(WArea & "\Report_Rpt") <> True Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        pms.G_Con.Execute("delete from temp333")
        pms.G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim Rpt As String = String.Empty
        Dim obj1 = New PmsEssReportNet.ReportEssNet

        Call RG_Electronic_Credit_Ledger()

        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj, Me), 0)


    End Sub

    Private Sub lblCallHelp_Click(sender As Object, e As EventArgs) Handles lblCallHelp.Click
        On Error Resume Next
        Dim TempF As String = String.Empty
        ' Prefers the newer help PDF and falls back to the older one; nothing opens if neither
        ' file exists.
        TempF = Application.StartupPath & "\F6_ReportsNewMenuArrangement_V_11.4.pdf"
        If System.IO.File.Exists(TempF) = False Then
            TempF = Application.StartupPath & "\MainMenuF6PDF_11.1.pdf"
        End If
        If System.IO.File.Exists(TempF) Then Process.Start(TempF)
    End Sub
#End Region

End Class
