' Saves and deletes a monthly split of percentage shares between a party and a set of MSR numbers.
' The split is stored as one partyshare header per party per month, with partysharedetail rows
' under the same Sno. The accept routine reads the rows from the form's grid, replaces any header
' and detail rows already stored for that party and month, and writes a header carrying the row
' count and percentage total. Two checks read the same grid: one caps a new percentage at what
' remains of 100, and the other spots a repeated entry in the grid's first column. The delete
' routine removes one MSR number's or one party's detail rows for a month, drops headers left with
' no detail, and reloads the view for the selected tree node.
Option Strict Off
Option Explicit On
Imports System
Imports ADODB
Imports System.Linq
Imports pmsCommonNet4v2.pms
Imports pmsCommonNet4v2.PmsAllDatabaseOperation
Imports pmsCommonNet4v2.pmsReports
Imports pmsCommonNet4v2.pmsCommon
Imports pmsCommonNet4v2.PmsExprtToExcel
Imports PmsSmEssNet4v2.PmsSmEss

Partial Module Sk_ModPartySharing
    Public Sub Sk_AcceptPartyMsrSharing(ByVal SK_FrmPartyMsrSharing As Object)
        ' Every handler in this module jumps to a label that only does Resume Next, so a failing
        ' statement is skipped and the routine carries on with the next one instead of stopping.
        On Error GoTo QuitWithoutClosingRecordset
        Dim Rse As Recordset
        Dim SQr, SQr1, SQr2, SQr3, SQr4 As String
        Dim JJT, FNr, ZN, TT1, TT4 As Integer
        Dim MSR_Amt As Double
        Dim L_Str As Integer
        SQr = String.Empty : SQr1 = String.Empty : SQr2 = String.Empty
        SQr3 = String.Empty : SQr4 = String.Empty : JJT = 0
        With SK_FrmPartyMsrSharing
            Rse = New Recordset
            ' Sdate is matched on its month abbreviation and two-digit year text, so any day
            ' within the month of the date in MaskEdBox1 finds the same header for the party in
            ' Text5.
            SQr = "Select * From partyshare Where pcode = (" & Val(.Text5.Text) & ") And Format(Sdate,'MMM YY') = '" & Format(CDate(.MaskEdBox1.Text), "MMM yy") & "'"
            Rse.Open(SQr, G_Con, CursorTypeEnum.adOpenStatic)
            ZN = CInt(Rse.RecordCount)
            If ZN > 0 Then
                TT1 = Rse!Sno
            Else
                TT1 = 0
            End If
            If Not Rse Is Nothing Then Rse.Close()
            L_Str = ""
            ' If no header exists for that month, a new Sno is taken; otherwise the existing Sno
            ' is kept and its detail and header rows are deleted, so the grid's rows replace them
            ' wholly.
            If Val(TT1) = 0 Then
                TT1 = SK_NewMultiIntSNo("Sno", "partyshare", G_Con, Nothing, "")
                L_Str = "partyshare" & Val(TT1)
            Else
                SQr2 = "Delete * From partysharedetail Where Sno = (" & Val(TT1) & ")"
                Rse.Open(SQr2, G_Con, CursorTypeEnum.adOpenDynamic)
                SQr3 = "Delete * From partyshare Where Sno = (" & Val(TT1) & ")"
                Rse.Open(SQr3, G_Con, CursorTypeEnum.adOpenDynamic)
            End If
            ' Row 0 of the grid is skipped, and each later row becomes one detail row, with column
            ' 1 giving the percentage and column 2 the MSR number. JJT counts rows and MSR_Amt
            ' sums percentages: rows of 40 and 35 give a count of 2 and a total of 75.
            For FNr = 1 To .MSHFlexGrid1.Rows - 1
                SQr1 = "Select * From partysharedetail Where Sno = (" & Val(TT1) & ")"
                Rse.Open(SQr1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Rse.AddNew()
                Rse!Sno = Val(TT1)
                Rse!Sdate = .MaskEdBox1.Text
                Rse!msrper = Val(.MSHFlexGrid1.TextMatrix(FNr, 1))
                Rse!partycode = Val(.Text5.Text)
                Rse!msrno = Val(.MSHFlexGrid1.TextMatrix(FNr, 2))
                Rse.Update()
                If Not Rse Is Nothing Then Rse.Close()
                JJT = Val(JJT) + 1
                MSR_Amt = Val(MSR_Amt) + Val(.MSHFlexGrid1.TextMatrix(FNr, 1))
            Next
            ' After the deletes above, the header for a reused Sno is normally gone, so TT4 is 0
            ' and a new header is added under the same Sno, party and date in either case.
            SQr4 = "Select * From partyshare Where Sno = (" & Val(TT1) & ")" : Rse.Open(SQr4, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            TT4 = Rse.RecordCount
            If TT4 = 0 Then
                Rse.AddNew()
            End If
            If TT4 = 0 Then
                Rse!Sno = Val(TT1)
            End If
            If TT4 = 0 Then
                Rse!Sdate = .MaskEdBox1.Text
            End If
            If TT4 = 0 Then
                Rse!pcode = Val(.Text5.Text)
            End If
            Rse!noitem = Val(JJT)
            Rse!totalper = Val(MSR_Amt)
            ' ZN still records whether a header existed for the month when the routine began, and
            ' it picks between Update and UpdateBatch on the current record.
            If ZN = 0 Then
                Rse.Update()
            Else
                Rse.UpdateBatch(AffectEnum.adAffectCurrent)
            End If
            If ZN = 0 Then
                Rse.Update()
            Else
                Rse.UpdateBatch(AffectEnum.adAffectCurrent)
            End If
            If Not Rse Is Nothing Then Rse.Close()
            ' L_Str is only set when a new Sno was taken.
            If LTrim(RTrim(L_Str)) <> "" Then
                Rse.Open("Delete * From XXX Where Sno = '" & L_Str & "'", G_Con, CursorTypeEnum.adOpenDynamic)
            End If
        End With
        FNr = Nothing : JJT = Nothing : ZN = Nothing : TT1 = Nothing : L_Str = Nothing
        TT4 = Nothing : SQr = Nothing : SQr1 = Nothing
        SQr2 = Nothing : SQr3 = Nothing : SQr4 = Nothing : Rse = Nothing : MSR_Amt = Nothing
        Exit Sub
QuitWithoutClosingRecordset:
        Resume Next
    End Sub

    ''' <summary>
    ''' Sums the percentages in grid column 1 and compares the value in Text3 with what remains of
    ''' 100. With rows of 40 and 35 the remainder is 25: entering 30 returns False and sets P_Alp to
    ''' 25, while 25 itself passes because only a larger value fails.
    ''' </summary>
    Public Function Sk_ValidPartyMsrPer(SK_FrmPartyMsrSharing As Object, ByRef P_Alp As Object) As Boolean
        On Error GoTo ErrGrd
        Dim TP1, TP2 As Double
        Dim FNr As Integer
        With SK_FrmPartyMsrSharing
            Sk_ValidPartyMsrPer = True
            For FNr = 1 To .MSHFlexGrid1.Rows - 1
                TP2 = Val(TP2) + Val(.MSHFlexGrid1.TextMatrix(FNr, 1))
            Next
            TP1 = 100 - Val(TP2)
            If Val(.Text3.Text) > Val(TP1) Then
                Sk_ValidPartyMsrPer = False : P_Alp = Val(TP1)
            End If
        End With
        FNr = Nothing : TP1 = Nothing : TP2 = Nothing
        Exit Function
ErrGrd:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True at the first grid row whose column 0 equals Text2 once both are trimmed and
    ''' upper-cased. With no match, or a grid holding only its header row, the result stays False.
    ''' </summary>
    Public Function Sk_DuplicateMSRForPartyShare(SK_FrmPartyMsrSharing As Object) As Boolean
        On Error GoTo DupCanTreat
        Dim Fn As Integer
        With SK_FrmPartyMsrSharing
            For Fn = 1 To .MSHFlexGrid1.Rows - 1
                If UCase(LTrim(RTrim(.MSHFlexGrid1.TextMatrix(Fn, 0)))) = UCase(LTrim(RTrim(.Text2.Text))) Then Sk_DuplicateMSRForPartyShare = True : Exit For
            Next
        End With
        Fn = Nothing
        Exit Function
DupCanTreat:
        Resume Next
    End Function
    ''' <summary>
    ''' Text1.Tag chooses the scope: M removes one MSR number's rows and P removes one party's rows,
    ''' both limited to the month of MaskEdBox2; any other tag does nothing.
    ''' </summary>
    Public Sub Sk_DeleteMsrPartySharing(ByVal SK_FrmPartySharing As SK_FrmPartySharing)
        On Error GoTo ErrDelIt
        Dim Subitmsr, DelCt, DelSql, DelSql1, Alp, Pass_MM_YY, PrtChild, PartCheck As String
        Dim FN As Integer
        Dim Rse As Recordset
        PartCheck = String.Empty : PrtChild = String.Empty : DelCt = String.Empty : Pass_MM_YY = String.Empty
        Subitmsr = String.Empty : Alp = String.Empty : DelSql = String.Empty : DelSql1 = String.Empty
        With SK_FrmPartySharing
            Rse = New Recordset
            If .Text1.Tag = "M" Then
                ' The grid's Tag holds the MSR number to remove.
                FN = .MSHFlexGrid1.Tag
                Pass_MM_YY = Format(CDate(.MaskEdBox2.Text), "MMM yy")
                Subitmsr = "Delete * From Partysharedetail Where Partysharedetail.msrno = (" & Val(FN) & ") And Format(Partysharedetail.Sdate,'MMM YY') = '" & Pass_MM_YY & "'"
                Rse.Open(Subitmsr, G_Con, CursorTypeEnum.adOpenDynamic)
                DelCt = "Select Count(Partysharedetail.msrno) From Partysharedetail Where PartySharedetail.Sno = Partyshare.Sno"
                ' The correlated count removes every partyshare header in that month that is left
                ' with no detail rows, not only the headers tied to this MSR number.
                Alp = "Delete * From Partyshare Where (iif((" & DelCt & ")<>null,(" & DelCt & "),0)) = (0) And Format(Partyshare.Sdate,'MMM YY') = '" & Pass_MM_YY & "'"
                Rse.Open(Alp, G_Con, CursorTypeEnum.adOpenDynamic)
                If .TreeView1.SelectedNode IsNot Nothing Then
                    PrtChild = .TreeView1.SelectedNode.Name
                End If
                ' Text1 is reset to the selected node's path and the detail view is reloaded for
                ' that node, so the grid reflects the deletion.
                .Text1.Text = .TreeView1.Nodes(PrtChild).FullPath
                Sk_GetDSMRSMASMMSRDetail(SK_FrmPartySharing, PrtChild)
            ElseIf .Text1.Tag = "P" Then
                ' Here the grid's Tag holds the party code, so all of that party's detail rows for
                ' the month are deleted.
                PartCheck = .MSHFlexGrid1.Tag
                Pass_MM_YY = Format(CDate(.MaskEdBox2.Text), "MMM yy")
                DelSql = "Delete * From Partysharedetail Where Partysharedetail.Partycode = (" & Val(PartCheck) & ") And Format(Partysharedetail.Sdate,'MMM YY') = '" & Pass_MM_YY & "'"
                Rse.Open(DelSql, G_Con, CursorTypeEnum.adOpenDynamic)
                DelCt = "Select Count(Partysharedetail.msrno) From Partysharedetail Where PartySharedetail.Sno = Partyshare.Sno"
                DelSql1 = "Delete * From Partyshare Where (iif((" & DelCt & ")<>null,(" & DelCt & "),0)) = (0) And Format(Partyshare.Sdate,'MMM YY') = '" & Pass_MM_YY & "'"
                Rse.Open(DelSql1, G_Con, CursorTypeEnum.adOpenDynamic)
                If .TreeView1.SelectedNode IsNot Nothing Then
                    PrtChild = .TreeView1.SelectedNode.Name
                End If
                .Text1.Text = .TreeView1.Nodes(PrtChild).FullPath
                Sk_GetDSMRSMASMMSRDetail(SK_FrmPartySharing, PrtChild)
            End If
        End With
        Subitmsr = Nothing : DelCt = Nothing : DelSql = Nothing : DelSql1 = Nothing : Alp = Nothing : Pass_MM_YY = Nothing
        FN = Nothing : PrtChild = Nothing : PartCheck = Nothing
        Exit Sub
ErrDelIt:
        Resume Next
    End Sub

End Module
