' Runs three report menu commands through external report libraries and then keeps shared display
' state in step. Each handler passes a host form, either a new Form11New when NewWinFlag is
' positive or this form after clearing it. It then copies the returned grid array into DispRecord
' and takes the new stack position from retval2 item "1". From that row it reads the report's date
' range and publishes it to pms.cdt1 and pms.cdt2 before JK_SettingDisplayBoard refreshes the
' board. The group label command can also print a Crystal report of the returned party codes.
Option Strict Off
Option Explicit On
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
    Implements ELDETRO.IAnalyticsReportHost

    ''' <summary>
    ''' Builds the group label report and, when the library returns party codes in PStr, prints
    ''' party cards from them; On Error Resume Next means a failing step is skipped and the rest
    ''' still runs.
    ''' </summary>
    Public Sub mnuaccgrouplabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccgrouplabel.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim Pcode() As String
        Dim PcodeSql As Object
        Dim PStr As String
        Dim t As Object
        Dim TT As Object
        Dim SqlStr As Object
        Dim Rs() As ADODB.Recordset
        Dim D As CRAXDDRT.Report
        Dim FName As String
        Dim A As CRAXDDRT.Application
        Dim m As Object
        Dim SysFile As Object
        Dim k18() As String
        Dim CC As Integer
        Dim ReportAssembliyRefference As Object = If(pms.DotNetVal = "4.0", New PmsEssReport2Net.ReportEssReport2Net(), New PmsEssReport2Net.ReportEssReport2Net())
        ' Local copies of the date range are passed in and later overwritten with the range stored
        ' for the new stack row.
        Dim kcdt1 As Date = cdt1
        Dim kcdt2 As Date = cdt2

        PStr = ""

        Dim FrmObj, FrmObj2 As Form11New
        FrmObj = New Form11New
        FrmObj2 = New Form11New

        If NewWinFlag > 0 Then
            ' Both names now refer to the same new window, so FrmObj later passed to the display
            ' board is the form the report filled.
            FrmObj = FrmObj2
            PStr = ReportAssembliyRefference.SK_CreateGroupLabelReport_Main(FrmObj, pms.ADOStrcnn, pms.UseReportDateUniv, kcdt1, kcdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)

            ' Item "2" is a two-dimensional array; every cell is copied into DispRecord at the
            ' same indices, so its bounds must fit inside DispRecord.
            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For TT = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, TT) = i(t, TT)
                Next
            Next

            FrmObj2.MSHFlexGrid1.Focus()
        Else
            ' Reusing this window, so the old grid is cleared and the two combo boxes hidden
            ' before the library fills it again.
            Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            PStr = ReportAssembliyRefference.SK_CreateGroupLabelReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, kcdt1, kcdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)

            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For TT = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, TT) = i(t, TT)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If

        ' Item "1" is the stack position of the report just produced, and CC picks its row in
        ' DispRecord.
        pms.DispStack = retval2.Item("1")
        CC = retval2.Item("1")
        ' Column 0 of that row is a "|PMS|"-delimited string whose second field is the column
        ' holding the start date; the end date is in the next column. For example, with "R|PMS|5",
        ' k18(1) is "5", kcdt1 comes from column 5 and, because "5" + 1 converts to the number 6,
        ' kcdt2 comes from column 6.
        k18 = Split(DispRecord(CC, 0), "|PMS|")
        kcdt1 = DispRecord(CC, k18(1))
        kcdt2 = DispRecord(CC, k18(1) + 1)

        pms.cdt1 = kcdt1
        pms.cdt2 = kcdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmObj, Me), 0)


        D = New CRAXDDRT.Report
        FName = String.Empty
        A = New CRAXDDRT.Application

        ' An empty PStr means no parties were returned, so no printed report is built.
        If PStr <> "" Then

            SqlStr = "SELECT * FROM company"
            PcodeSql = "SELECT * FROM party where pcode in (" & PStr & ") "
            ' Both queries are joined with "::" and split again, so Rs(0) holds the company rows
            ' and Rs(1) the party rows, in that order.
            Dim PcodeStr As Object = SqlStr & "::" & PcodeSql

            Pcode = Split(PcodeStr, "::")

            ReDim Rs(UBound(Pcode))

            For SysFile = 0 To UBound(Pcode)
                Rs(SysFile) = New ADODB.Recordset
                Rs(SysFile).Open(Pcode(SysFile), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Next

            FName = WArea & "\PartyCard.rpt"
            D = Nothing

            D = A.OpenReport(FName, 1)

            ' Report tables are numbered from 1, so table n is bound to Rs(n - 1): the first table
            ' gets company, the second gets party.
            For SysFile = 1 To D.Database.Tables.Count
                D.Database.Tables(SysFile).SetDataSource(Rs(SysFile - 1))
                D.Database.Tables(SysFile).Location = pms.G_Con.Properties(7).Value

            Next

            ' Drops any data saved inside the .rpt file so the report shows only the recordsets
            ' bound above.
            D.DiscardSavedData()

            Dim CrystalForm As Sk_FrmReport = Sk_FrmReport
            ' Mode 1 shows the viewer modally, so the temporary-file handling below runs only
            ' after the viewer closes.
            Microsoft.VisualBasic.Compatibility.VB6.Support.ShowForm(Sk_FrmReport, 1)


            SysFile = "Sk_TempReport.rpt"
            ' When the viewer left Sk_TempReport.rpt in WArea, it is copied to another name there
            ' and the original deleted.
            If Sk_FileExists(SysFile) = True Then

                k = CreateObject("Scripting.FilesystemObject")

                i = WArea & "\Sk_TempReport.rpt"
                j = WArea & "\" & m

                k.CopyFile(i, j)
                k.DeleteFile(i)
            End If
            CrystalForm = Nothing

        End If

        ' Written again after the viewer closes, so the shared dates end as this report's range.
        pms.cdt1 = kcdt1
        pms.cdt2 = kcdt2

    End Sub
    ''' <summary>
    ''' Shows the individual age outstanding report, then records its stack position and date range
    ''' the same way as the group label handler.
    ''' </summary>
    Public Sub mnuaccountaccountageoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountageoutstanding.Click
        On Error Resume Next
        Dim i As Object
        Dim t As Object
        Dim tt As Object
        Dim kcdt1 As Date = cdt1
        Dim kcdt2 As Date = cdt2
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        Dim k1() As String
        Dim CC As Integer

        Dim FrmObj, FrmObj2 As Form11New
        FrmObj = New Form11New
        FrmObj2 = New Form11New

        If NewWinFlag > 0 Then
            FrmObj = FrmObj2
            ' Passes the form-level cdt1, cdt2, DispStack and DispRecord, not the local copies,
            ' with empty strings and 0 as the last three arguments.
            retval2 = PmsEssac.AgeOutStandingIndividual_MAIN(FrmObj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For tt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, tt) = i(t, tt)
                Next
            Next

            FrmObj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = PmsEssac.AgeOutStandingIndividual_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For tt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, tt) = i(t, tt)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = retval2.Item("1")
        CC = retval2.Item("1")
        k1 = Split(DispRecord(CC, 0), "|PMS|")
        kcdt1 = DispRecord(CC, k1(1))
        kcdt2 = DispRecord(CC, k1(1) + 1)

        pms.cdt1 = kcdt1
        pms.cdt2 = kcdt2
        ' FrmObj2 is the same new form that FrmObj points to here, so the board refresh targets
        ' the window that holds the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmObj2, Me), 0)
    End Sub
    ''' <summary>
    ''' Shows the group ledger report, choosing between the new and the original trial balance
    ''' routine.
    ''' </summary>
    Public Sub mnuaccountaccountgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountgroup.Click
        On Error Resume Next
        Dim i As Object
        Dim t As Object
        Dim tt As Object
        Dim k1() As String

        Dim CC As Integer

        Dim F1 As Boolean = False
        Dim Sno As Integer = 0
        Dim Flag As Integer = 0

        Dim FlagSaleTaxAc As Integer = 0
        Dim FlagToutTaxAc As Integer = 0
        Dim FlagCreditTaxAc As Integer = 0

        ' Each check that returns False sets its flag, and Flag becomes 1 only when all three tax
        ' account tables fail the check.
        F1 = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
        If F1 = False Then FlagSaleTaxAc = 1

        F1 = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
        If F1 = False Then FlagToutTaxAc = 1

        F1 = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
        If F1 = False Then FlagCreditTaxAc = 1


        If FlagSaleTaxAc = 1 And FlagToutTaxAc = 1 And FlagCreditTaxAc = 1 Then Flag = 1

        ' The style popup appears only if at least one table passed and AllowNew_TaxAc is True.
        ' For example, if only Sale_TaxAc fails, Flag stays 0 and the user chooses. Otherwise Sno
        ' is 1 and the original report runs.
        If Flag <> 1 And AllowNew_TaxAc = True Then
            Sno = AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Group Ledger Style", "&Old Group Ledger Report", "&New Group Ledger Report", True, True, 1, True, 0)
        Else
            Sno = 1
        End If

        Dim kcdt1 As Date = cdt1
        Dim kcdt2 As Date = cdt2
        Dim PmsEssac As New PmsEssacNet.PmsEssac4

        Dim FrmObj, FrmObj2 As Form11New
        FrmObj = New Form11New
        FrmObj2 = New Form11New

        If NewWinFlag > 0 Then
            FrmObj = FrmObj2
            ' Only Sno = 2 runs TrailBalance_Main; any other popup result falls back to
            ' TrailBalance_Main_Org.
            If Sno = 2 Then
                retval2 = PmsEssac.TrailBalance_Main(FrmObj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = PmsEssac.TrailBalance_Main_Org(FrmObj, pms.ADOStrcnn, pms.UseReportDateUniv, kcdt1, kcdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If

            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For tt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, tt) = i(t, tt)
                Next
            Next

            FrmObj2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            If Sno = 2 Then
                retval2 = PmsEssac.TrailBalance_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = PmsEssac.TrailBalance_Main_Org(Me, pms.ADOStrcnn, pms.UseReportDateUniv, kcdt1, kcdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If

            i = retval2.Item("2")
            For t = LBound(i, 1) To UBound(i, 1)
                For tt = LBound(i, 2) To UBound(i, 2)
                    DispRecord(t, tt) = i(t, tt)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        ' As in the other handlers, the returned stack row supplies the date range that becomes
        ' the shared pms.cdt1 and pms.cdt2.
        pms.DispStack = retval2.Item("1")
        CC = retval2.Item("1")
        k1 = Split(DispRecord(CC, 0), "|PMS|")
        kcdt1 = DispRecord(CC, k1(1))
        kcdt2 = DispRecord(CC, k1(1) + 1)

        pms.cdt1 = kcdt1
        pms.cdt2 = kcdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FrmObj2, Me), 0)
    End Sub
End Class
