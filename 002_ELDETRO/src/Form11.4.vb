' Menu handlers of Form11 that run accounting reports through external report components and load
' the results into the shared display arrays. Each handler starts from the report dates cdt1 and
' cdt2. It calls a component with either a new window (when NewWinFlag is above zero) or the
' current form. It then copies the array in retval2 item "2" into DispRecord and takes the stack
' number from item "1". That stack row supplies the dates written back into cdt1 and cdt2 before
' JK_SettingDisplayBoard runs. The party label handler also opens a report file bound to two
' recordsets.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

#Region "CriPartyGrpLabel change"
    Public Sub mnuaccgrouplabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccgrouplabel.Click
        'Party Group Label
        On Error Resume Next
        'Create Object
        Dim retval As Object
        Dim I As Object
        Dim J As Object
        Dim K As Object
        Dim dotnetobj As Object

        If DotNetVal = "4.0" Then
            dotnetobj = New PmsEssReport2Net.ReportEssReport2Net()
        Else
            dotnetobj = New PmsEssReport2Net.ReportEssReport2Net()
        End If


        'Report Starting Time and to dtm form
        Dim dtm As Date
        Dim dtm2 As Date
        ' The current range is copied first. Under On Error Resume Next, if reading the new dates
        ' from DispRecord fails, dtm and dtm2 keep these values and cdt1 and cdt2 end up
        ' unchanged.
        dtm = cdt1
        dtm2 = cdt2
        Dim sPCodes As String
        sPCodes = String.Empty
        '-----------------------------------------
        Dim frm As New Form11
        Dim frm1 As New Form11

        If NewWinFlag > 0 Then
            frm = frm1
            ' The component returns the selected party codes as text; an empty result skips the
            ' label report below.
            sPCodes = dotnetobj.SK_CreateGroupLabelReport_Main(frm, ADOStrcnn, UseReportDateUniv, dtm, dtm2, DispStack, DispRecord, LoginOperator)
            retval = CType(retval2.Item("2"), Object)
            ' Copies the returned two-dimensional array cell by cell into DispRecord using its own
            ' bounds, so only the cells it covers are overwritten.
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            frm1.MSHFlexGrid1.Focus()
        Else
            ' Current-window path: the form is cleared and both combo boxes are hidden before the
            ' component fills it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            sPCodes = dotnetobj.SK_CreateGroupLabelReport_Main(Me, ADOStrcnn, UseReportDateUniv, dtm, dtm2, DispStack, DispRecord, LoginOperator)
            retval = CType(retval2.Item("2"), Object)
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim StackNo As Integer
        StackNo = CType(CType(retval2.Item("1"), Object), Integer)
        Dim spit() As String
        ' The first column of the current stack row holds text split on "|PMS|". Its second piece
        ' is the column index of the start date, and the end date is in the next column. For
        ' example, "...|PMS|5" reads dates from columns 5 and 6, since Option Strict Off lets the
        ' string "5" plus 1 evaluate to 6.
        spit = Split(DispRecord(StackNo, 0), "|PMS|")
        dtm = CType(DispRecord(StackNo, spit(1)), Date)
        dtm2 = CType(DispRecord(StackNo, spit(1) + 1), Date)
        cdt1 = dtm
        cdt2 = dtm2
        JK_SettingDisplayBoard(Me, 0)

        Dim rptt As New CRAXDDRT.Report
        Dim strpath As String
        strpath = String.Empty
        Dim cryapp As New CRAXDDRT.Application
        ' Runs only when party codes came back. sPCodes is inserted directly inside IN (...), so
        ' it must already be a comma-separated list in SQL form.
        If sPCodes <> "" Then
            'set connetion & recordset
            Dim strcompany As Object
            Dim strparty As Object

            strcompany = "SELECT * FROM company"
            strparty = "SELECT * FROM party where pcode in (" & sPCodes & ") "

            Dim strsql As Object
            ' The two queries are joined with "::" and split again, giving Qry(0) for company and
            ' Qry(1) for party, with one static recordset opened per query on G_Con.
            strsql = strcompany & "::" & strparty
            Dim Qry() As String
            Qry = Split(strsql, "::")

            Dim rs1() As ADODB.Recordset
            ReDim rs1(UBound(Qry))
            For K = 0 To UBound(Qry)
                rs1(K) = New ADODB.Recordset
                rs1(K).Open(Qry(K), G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Next

            'set report path
            strpath = WArea & "\PartyCard.rpt"
            rptt = Nothing
            rptt = cryapp.OpenReport(strpath, 1)

            ' Report tables are 1-based and recordsets 0-based, so table 1 receives the company
            ' rows and table 2 the party rows. Each table's location is also set from a property
            ' of G_Con.
            For K = 1 To rptt.Database.Tables.Count
                rptt.Database.Tables.Item(K).SetDataSource(rs1(K - 1))
                rptt.Database.Tables.Item(K).Location = CStr(G_Con.Properties(7).Value)
            Next

            ' Drops data saved inside the .rpt so the report shows the recordsets just bound.
            rptt.DiscardSavedData()

            Dim FRep As Sk_FrmReport

            FRep = Sk_FrmReport
            ' Style 1 shows the report form modally, so the file handling below runs only after it
            ' closes.
            Microsoft.VisualBasic.Compatibility.VB6.Support.ShowForm(Sk_FrmReport, 1)

            Dim obj As Object
            Dim strSourceFile As Object
            Dim strDestination As Object
            Dim strFileName As Object
            ' If the temporary report file exists in the working area, it is copied with the file
            ' system object and the original is deleted.
            If Sk_FileExists("Sk_TempReport.rpt") = True Then
                obj = CreateObject("Scripting.FilesystemObject")
                strSourceFile = WArea & "\Sk_TempReport.rpt"
                strDestination = WArea & "\" & strFileName
                obj.CopyFile(strSourceFile, strDestination)
                obj.DeleteFile(strSourceFile)
            End If

            FRep = Nothing
        End If
        ' The dates read from the stack row are written again after the report steps.
        cdt1 = dtm
        cdt2 = dtm2
    End Sub

    ''' <summary>
    ''' Age outstanding per account follows the same flow as the other handlers. It passes cdt1 and
    ''' cdt2 directly, with empty strings and zero for the last three arguments.
    ''' </summary>
    Public Sub mnuaccountaccountageoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountageoutstanding.Click
        On Error Resume Next
        'Create Object
        Dim retval As Object
        Dim I As Object
        Dim J As Object

        'Report Starting Time and to dtm form
        Dim dtm As Date
        Dim dtm2 As Date
        dtm = cdt1
        dtm2 = cdt2
        '---------------------------------------
        'Age Outstanding Account wise
        '---------------------------------------
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        Dim frm As New Form11
        Dim frm1 As New Form11

        If NewWinFlag > 0 Then
            frm = frm1
            retval2 = PmsEssac.AgeOutStandingIndividual_MAIN(frm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = CType(retval2.Item("2"), Object)
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            frm1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsEssac.AgeOutStandingIndividual_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = CType(retval2.Item("2"), Object)
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If
        ' DispStack takes item "1" as returned, and StackNo holds the same value as an Integer for
        ' indexing DispRecord.
        DispStack = retval2.Item("1")
        Dim StackNo As Integer
        StackNo = CType(CType(retval2.Item("1"), Object), Integer)
        Dim spit() As String
        ' The stack row's first column, split on "|PMS|", names the column holding the start date;
        ' the following column holds the end date.
        spit = Split(DispRecord(StackNo, 0), "|PMS|")
        dtm = CType(DispRecord(StackNo, spit(1)), Date)
        dtm2 = CType(DispRecord(StackNo, spit(1) + 1), Date)
        cdt1 = dtm
        cdt2 = dtm2
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Trial balance picks between the new grouping report and the original one, then runs the
    ''' common display flow.
    ''' </summary>
    Public Sub mnuaccountaccountgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountgroup.Click
        'Trail Balance
        On Error Resume Next
        'Create Object
        Dim retval As Object
        Dim I As Object
        Dim J As Object
        Dim Flag As Boolean = False
        Dim FStat1 As Integer = 0
        Dim FStat2 As Integer = 0
        Dim FStat3 As Integer = 0
        Dim FStat4 As Integer = 0

        ' Each of the three tax account tables that MR_PMSCheckTable reports as absent sets its
        ' flag to 1. Only when all three are absent is the original report forced (FStat1 = 1).
        Flag = MR_PMSCheckTable("Sale_TaxAc", ADOStrcnn, True)
        If Flag = False Then FStat2 = 1
        Flag = MR_PMSCheckTable("Tout_TaxAc", ADOStrcnn, True)
        If Flag = False Then FStat3 = 1
        Flag = MR_PMSCheckTable("Credit_TaxAc", ADOStrcnn, True)
        If Flag = False Then FStat4 = 1

        If FStat2 = 1 And FStat3 = 1 And FStat4 = 1 Then
            FStat1 = 1
        End If
        ' With at least one table present and AllowNew_TaxAc set, the popup's return value
        ' decides: 2 selects the new grouping report and any other value the original. Example:
        ' Sale_TaxAc absent and the other two present gives FStat1 = 0 here, so the popup is
        ' shown.
        If FStat1 <> 1 And AllowNew_TaxAc = True Then
            FStat1 = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "PMS REPORT", "Group Ledger Style", "&Old Group Ledger Report", "&New Group Ledger Report", True, True, 1, True, 0)
        Else
            FStat1 = 1
        End If

        'Report Starting Time and to dtm form
        Dim dtm As Date
        Dim dtm2 As Date
        dtm = cdt1
        dtm2 = cdt2
        '---------------------------------------
        'Trail Balance
        '---------------------------------------
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        ' Unlike the other handlers, the separate window here is a Form11New.
        Dim frm As New Form11New
        Dim frm1 As New Form11New

        If NewWinFlag > 0 Then
            frm = frm1
            'New Grouping 
            If FStat1 = 2 Then
                'New Grouping Trail Balance
                retval2 = PmsEssac.TrailBalance_Main(frm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                'Original Trail Balance
                retval2 = PmsEssac.TrailBalance_Main_Org(Me, ADOStrcnn, UseReportDateUniv, dtm, dtm2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If


            retval = CType(retval2.Item("2"), Object)
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            frm1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            'New Grouping 
            If FStat1 = 2 Then
                'New Grouping Trail Balance
                retval2 = PmsEssac.TrailBalance_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                'Original Trail Balance
                retval2 = PmsEssac.TrailBalance_Main_Org(Me, ADOStrcnn, UseReportDateUniv, dtm, dtm2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If

            ' Same cell-by-cell copy of item "2" into DispRecord as in the new-window branch.
            retval = CType(retval2.Item("2"), Object)
            For I = LBound(retval, 1) To UBound(retval, 1)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next J
            Next I
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim StackNo As Integer
        StackNo = CType(CType(retval2.Item("1"), Object), Integer)
        Dim spit() As String
        ' As in the other handlers, this row's first column gives the date columns that refresh
        ' cdt1 and cdt2.
        spit = Split(DispRecord(StackNo, 0), "|PMS|")
        dtm = CType(DispRecord(StackNo, spit(1)), Date)
        dtm2 = CType(DispRecord(StackNo, spit(1) + 1), Date)
        cdt1 = dtm
        cdt2 = dtm2
        JK_SettingDisplayBoard(Me, 0)

    End Sub
#End Region
End Class
