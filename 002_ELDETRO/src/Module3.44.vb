' Lets the user pick a trial balance report layout through two grid picker dialogs, then previews
' the chosen report. TrailBalanceAllRptSelection first shows a picker of drill-down layout rows
' and reads the dialog's options. It then makes sure the default layout rows exist in
' distributionparameter, shows a second picker and returns the chosen value from column 3.
' TrailBalanceAllWithGroupPrint takes such a report name, checks that the file exists and hands a
' list of source queries to the preview routine. Both work through the shared SK_FrmCusparty form,
' which Sk_LoadCusparty fills and which each method closes on its main path.
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Module Module3
    ''' <summary>
    ''' Returns column 3 of the chosen row in the second picker. It returns Nothing when the user
    ''' does not confirm, when the grid has no data rows or when no row is ticked, so callers must
    ''' handle an empty result.
    ''' </summary>
    Public Function TrailBalanceAllRptSelection() As String
        ' Under On Error Resume Next a failed query or form access does not stop the function, and
        ' execution moves on to the next statement.
        On Error Resume Next
        Dim JA As Object
        Dim Accde As Object
        Dim Accde1 As Object
        Dim cnt As New ADODB.Connection
        cnt.Open(ADOStrcnn)
        Dim diccurrency As New ADODB.Recordset
        Dim str46, str47, str48 As String
        Dim str49, str50 As String
        Dim str51, str52, str53 As String
        Dim str54, str55, str56 As String
        str46 = String.Empty
        str47 = String.Empty
        str48 = String.Empty
        str49 = String.Empty
        str50 = String.Empty
        str51 = String.Empty
        str52 = String.Empty
        str53 = String.Empty
        str54 = String.Empty
        str55 = String.Empty
        str56 = String.Empty
        str46 = "select recordname,headline10 from distributionparameter where remarksstyle = 9007 Order by val(partynameprintsize)"
        str48 = "Select Group OR Drilldown Wise Rpt"

        ' The first picker lists remarksstyle 9007 rows. The confirm checkbox cbCheckReject must
        ' be ticked or the function ends here.
        Call Sk_LoadCusparty(str46, "Only Transaction", "Show Drill Down", 1, "", "3000", "1", 2, cnt, "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, str48, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Function
        End If
        ' A row count of 1 means only the header row is present, so there is nothing to pick.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If
        JA = 0
        Accde = 0
        Accde1 = 0
        ' Column 1 holds the tick flag (1 means selected) and column 3 holds the value. Ticked
        ' values are joined with commas, so ticked rows holding A and C give "A,C".
        For J As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 1) = 1 Then
                If str51 = "" Then
                    str51 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 3)
                Else
                    str51 = str51 & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 3)
                End If
                Accde1 = 1
            End If
        Next
        ' When nothing is ticked, every row's value is joined instead.
        If Accde1 = 0 Then
            For J As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If str51 = "" Then
                    str51 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 3)
                Else
                    str51 = str51 & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(J, 3)
                End If
            Next
        End If

        Dim JaE As Object
        Dim JaC As Object
        Dim Jc As Object
        Dim Jc1 As Object

        If SK_FrmCusparty.Check1.Checked = True Then
            JaE = 1
        Else
            JaE = 0
        End If

        ' The first data row of the second grid decides which layout list the second picker shows:
        ' ticked selects the 9007 list, otherwise the 9006 list.
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then
            JaC = 1
        Else
            JaC = 0
        End If

        diccurrency = Nothing
        diccurrency = New ADODB.Recordset
        ' The first returned RemarksStyle is compared with 9006, and otherwise a default
        ' TrialPrint row pointing at TrialBalance.rpt is inserted.
        diccurrency.Open("select RemarksStyle from distributionparameter where RemarksStyle = 9006 ", cnt, ADODB.CursorTypeEnum.adOpenStatic)
        If diccurrency.Fields("RemarksStyle").Value = "9006" Then
        Else
            cnt.Execute("insert into distributionparameter(recordname, RemarksStyle, headline10) values ('TrialPrint',9006,'TrialBalance.rpt')")
        End If

        diccurrency = Nothing
        diccurrency = New ADODB.Recordset
        ' Same check for 9007, inserting a Trial_DrillDown row pointing at Trial_DrillDown.rpt
        ' when the lookup does not yield it.
        diccurrency.Open("select RemarksStyle from distributionparameter where RemarksStyle = 9007 Order by val(partynameprintsize) ", cnt, ADODB.CursorTypeEnum.adOpenStatic)
        If diccurrency.Fields("RemarksStyle").Value = "9007" Then
        Else
            cnt.Execute("insert into distributionparameter(recordname, RemarksStyle, headline10) values ('Trial_DrillDown',9007,'Trial_DrillDown.rpt')")
        End If

        If JaC = 0 Then
            str46 = "select recordname,headline10 from distributionparameter where remarksstyle=9006 "
        Else
            str46 = "select recordname,headline10 from distributionparameter where remarksstyle=9007 Order by val(partynameprintsize) "
        End If
        str48 = "select Trail Print RPT"

        Call Sk_LoadCusparty(str46, 0, "PRINT FORMAT, HEADLINE10", "2500,2000", "1,1", 2, cnt, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, str48, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Function
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If
        Jc = ""
        ' The loop overwrites Jc on each ticked row, so with several ticks the lowest ticked row
        ' in the grid wins.
        For Jc1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(Jc1, 1) = 1 Then
                Jc = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(Jc1, 3)
            End If
        Next

        If Jc = "" Then
            Exit Function
        End If
        ' The form is closed only on this success path; the earlier exits leave it open.
        Call SK_FrmCusparty.Close()
        TrailBalanceAllRptSelection = Jc
    End Function
    ''' <summary>
    ''' RptName is checked as a report file name. A nonzero show_drill adds the temp1 query to the
    ''' data sources.
    ''' </summary>
    Public Sub TrailBalanceAllWithGroupPrint(Optional ByVal RptName As String = "", Optional ByVal show_drill As Integer = 0)
        On Error Resume Next
        Dim cnt As New ADODB.Connection
        cnt.Open(ADOStrcnn)
        Dim AFDF As New ADODB.Recordset

        Dim str As String
        Dim str1 As String
        Dim str2 As String
        Dim str3 As String
        Dim str6 As String
        Dim str7 As String

        Dim str8 As String
        Dim str9 As String
        Dim str10 As String
        Dim str4 As String
        Dim str5 As String

        ' When the file is missing, the shared form is closed and disposed and nothing is
        ' previewed.
        If CheckRPTFile(RptName) = False Then
            MsgBox("File Name: " & RptName & " Does Not Exists ! " & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            Call SK_FrmCusparty.Close()
            Call SK_FrmCusparty.Dispose()
            Exit Sub
        End If

        str1 = "select * from company"
        str10 = "select * from groupaccount"
        str2 = "select * from temp3"
        ' Queries are joined with "::" in the order company, groupaccount, temp3, and then temp1
        ' when drilling. For example, show_drill 1 gives four queries passed as one string
        ' together with cdt1 and cdt2.
        If show_drill = 0 Then
            str = str1 & "::" & str10 & "::" & str2
        Else
            str3 = "select * from temp1"
            str = str1 & "::" & str10 & "::" & str2 & "::" & str3
        End If
        Call RG_CustomWinPreview(str, RptName, cdt1, cdt2, , 5)
        Call SK_FrmCusparty.Close()
    End Sub
End Module
