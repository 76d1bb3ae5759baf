' Saves and deletes multi-journal vouchers held in a form, using the shared ADODB connection
' pms.G_Con. Both save routines first delete every Mjournaldetail row carrying the voucher number
' in Text1. They then rebuild those rows from MSHFlexGrid1, starting at row 1 so the header row is
' skipped. The delete routine removes detail rows, then the Mjournal header, then bill adjustments
' and account-head group entries, and finally puts the number back into Text1. On Error Resume
' Next is used throughout, so a failed step does not stop the steps after it.
Option Strict Off
Option Explicit On
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports PmsUtl
Partial Module SK_ModMultiVoucher


    ''' <summary>
    ''' Type 3 save: each grid row becomes one detail row, with account type, party code, credit and
    ''' debit taken directly from columns 0, 4, 2 and 3. Val turns blank or non-numeric amount cells
    ''' into 0, so such a row is still stored, with zero amounts.
    ''' </summary>
    Public Sub Sk_SaveMultiVoucherdetailType3(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim I As Integer
        Dim Strsql As String = String.Empty
        Dim strsqldetail As String = String.Empty
        Dim rs As ADODB.Recordset
        With SK_FrmMultiVoucher
            rs = New ADODB.Recordset
            ' Doubling single quotes keeps a number like O'1 from breaking the SQL literal.
            ' Because rows are wiped and then inserted, a line removed from the grid also
            ' disappears from the table.
            Strsql = "Delete * From Mjournaldetail Where Mno = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            rs.Open(Strsql, pms.G_Con, 3, 2)
            '//  MAIN LOOP
            For I = 1 To .MSHFlexGrid1.Rows - 1
                ' Each pass opens a fresh recordset over the whole table just to add one row, so
                ' the previous one is closed first.
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()
                rs = New ADODB.Recordset
                strsqldetail = "Select * From Mjournaldetail"
                rs.Open(strsqldetail, pms.G_Con, 3, 2)
                rs.AddNew()
                rs.Fields("Mno").Value = .Text1.Text.Trim
                ' A blank mask leaves only the two slashes once spaces are removed, so Mdate is
                ' left unset.
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then rs.Fields("Mdate").Value = .MaskEdBox1.Text
                If .MSHFlexGrid1.TextMatrix(I, 0).Trim <> "" Then rs.Fields("Acctype").Value = .MSHFlexGrid1.TextMatrix(I, 0).Trim
                If .MSHFlexGrid1.TextMatrix(I, 4).Trim <> "" Then rs.Fields("Pcode").Value = .MSHFlexGrid1.TextMatrix(I, 4).Trim


                rs.Fields("Cramount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 2))
                rs.Fields("DrAmount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 3))
                If .Text2.Text.Trim <> "" Then rs.Fields("Type").Value = .Text2.Text.Trim
                rs.Update()
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()
            Next
        End With
        ' These assignments clear only this routine's locals; the form is passed ByVal, so the
        ' caller's reference is unchanged.
        SK_FrmMultiVoucher = Nothing : I = Nothing : Strsql = Nothing : strsqldetail = Nothing : rs = Nothing
    End Sub

    ''' <summary>
    ''' Type 1 save writes two balancing rows for each grid row, both using the amount in column 1.
    ''' The grid party takes the side chosen by Text14 (1 = credit, 2 = debit), and the party code
    ''' in Text20 takes the opposite side. Example: with Text14 = 1 and an amount of 500, it writes
    ''' CR 500 for the grid party and DR 500 for Text20's party. Any other Text14 value leaves
    ''' Acctype and both amounts unset.
    ''' </summary>
    Public Sub Sk_SaveMultiVoucherdetailType1(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim I As Integer
        Dim Strsql As String = String.Empty
        Dim strsqldetail As String = String.Empty
        Dim strsqdetail1 As String = String.Empty
        Dim rs As ADODB.Recordset
        With SK_FrmMultiVoucher
            rs = New ADODB.Recordset
            Strsql = "Delete * From Mjournaldetail Where Mno = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            rs.Open(Strsql, pms.G_Con, 3, 2)
            '//  MAIN LOOP
            For I = 1 To .MSHFlexGrid1.Rows - 1
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()
                rs = New ADODB.Recordset
                strsqldetail = "Select * From Mjournaldetail"
                rs.Open(strsqldetail, pms.G_Con, 3, 2)
                rs.AddNew()
                rs.Fields("Mno").Value = .Text1.Text.Trim
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then rs.Fields("Mdate").Value = .MaskEdBox1.Text
                If Val(.Text14.Text) = 1 Then rs.Fields("Acctype").Value = "CR"
                If Val(.Text14.Text) = 2 Then rs.Fields("Acctype").Value = "DR"
                ' The party code is stored only when the cell holds a positive number.
                If Val(.MSHFlexGrid1.TextMatrix(I, 2)) > 0 Then rs.Fields("Pcode").Value = Val(.MSHFlexGrid1.TextMatrix(I, 2))
                If Val(.Text14.Text) = 1 Then rs.Fields("Cramount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 1))
                If Val(.Text14.Text) = 2 Then rs.Fields("Dramount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 1))
                If .Text2.Text.Trim <> "" Then rs.Fields("Type").Value = .Text2.Text.Trim
                rs.Update()
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()

                ' Contra row: the same amount on the opposite side, against the single party in
                ' Text20.
                rs = New ADODB.Recordset
                strsqdetail1 = "Select * From Mjournaldetail"
                rs.Open(strsqdetail1, pms.G_Con, 3, 2)
                rs.AddNew()
                rs.Fields("Mno").Value = .Text1.Text.Trim
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then rs.Fields("Mdate").Value = .MaskEdBox1.Text
                If Val(.Text14.Text) = 1 Then rs.Fields("Acctype").Value = "DR"
                If Val(.Text14.Text) = 2 Then rs.Fields("Acctype").Value = "CR"
                rs.Fields("Pcode").Value = Val(.Text20.Text)
                If Val(.Text14.Text) = 1 Then rs.Fields("Dramount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 1))
                If Val(.Text14.Text) = 2 Then rs.Fields("Cramount").Value = Val(.MSHFlexGrid1.TextMatrix(I, 1))
                If .Text2.Text.Trim <> "" Then rs.Fields("Type").Value = .Text2.Text.Trim
                rs.Update()
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()

            Next
        End With
        SK_FrmMultiVoucher = Nothing : I = Nothing : Strsql = Nothing : strsqldetail = Nothing : strsqdetail1 = Nothing : rs = Nothing
    End Sub

    ''' <summary>
    ''' Nothing is changed unless the user answers Yes to the prompt.
    ''' </summary>
    Public Sub SK_DeleteMultiVoucherNo(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal frmAcGroupHeadJRL As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim I As String = String.Empty
        Dim Strsql As String = String.Empty
        Dim StrsqlDetail As String = String.Empty
        Dim Cnt As Integer
        Dim vbMsgResult As MsgBoxResult
        Dim rs As ADODB.Recordset
        With SK_FrmMultiVoucher
            vbMsgResult = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If vbMsgResult = MsgBoxResult.Yes Then
                If .Command3.Text <> "&Accept" Then
                    pmsessgballMjournal.JK_DeleteAll(.Text1.Text, "mjournal", .Handle.ToInt32)
                End If
                ' The loop count follows the grid's selected row, not the row count: with Row = 3,
                ' Cnt runs from 0 to 2 and adds three delete entries, each keyed by Val of Text1.
                For Cnt = 0 To Val(.MSHFlexGrid1.Row - 1)
                    userLogProduct.Add(New PmsUtl.UserLogModel(Val(.Text1.Text), "", 0, 0, "D", 0))
                Next
                rs = New ADODB.Recordset
                ' Detail rows are removed before their Mjournal header.
                StrsqlDetail = "Delete * From Mjournaldetail Where Mno = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
                rs.Open(StrsqlDetail, pms.G_Con, 3, 2)
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()

                rs = New ADODB.Recordset
                Strsql = "delete * From Mjournal Where Mno = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
                rs.Open(Strsql, pms.G_Con, 3, 2)
                If rs IsNot Nothing Then If rs.State = 1 Then rs.Close()
                ' The labels show whatever Sk_DeleteBillAdjDetail returns for the credit and debit
                ' adjustment types.
                .LBLCRADJ.Text = SK_ModAdjustBill.Sk_DeleteBillAdjDetail(.Text1.Text, SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR)
                .LBLDRADJ.Text = SK_ModAdjustBill.Sk_DeleteBillAdjDetail(.Text1.Text, SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR)
                '//Add For Ac Head Group
                pmsAddModDelete_AcHeadGroup(frmAcGroupHeadJRL, .Text1.Text, "DELETE")
                ' Clearing and then restoring Text1 changes its text twice for the same number
                ' before focus moves to Text3.
                I = .Text1.Text
                .Text1.Text = "" : .Text1.Text = I : .Text3.Focus()
            End If
        End With
        SK_FrmMultiVoucher = Nothing : I = Nothing : Strsql = Nothing : Cnt = Nothing : vbMsgResult = Nothing : rs = Nothing : StrsqlDetail = Nothing
    End Sub

End Module
