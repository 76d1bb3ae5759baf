' Helpers for voucher entry: feeding blank lines to an open print file, checking a day's
' reverse-charge totals against a limit, and testing whether a recordset has a named field.
' RG_RCMFunction reads through the shared connection G_Con. It adds the day's purchase, voucher
' and journal reverse-charge amounts to an optional on-screen amount. When the total passes 5000
' it lists the bills still lacking the reverse-charge flag and hands the user's answer back
' through jkresult. Every routine runs under On Error Resume Next, so failures pass silently.
Imports ADODB

Imports System.Windows.Forms

Imports pmsCommonModuleN4
Imports pmsCommonModuleNa4
Imports PMSWNET.P_Common

Partial Module P_ModVoucher

    ''' <summary>
    ''' Writes line feeds to file number 1 only when the "tearoff" parameter is True, so the caller
    ''' must already have that file open.
    ''' </summary>
    Public Sub TearOffPrint()
        On Error Resume Next
        Dim ctrFor As Object
        If GetParameterDataTable("tearoff", False, 0) = True Then
            ' The count comes from the "notearspace" parameter, so a value of zero or less writes
            ' nothing.
            For ctrFor = 1 To GetParameterDataTable("notearspace", False, 0)
                Print(1, Chr(10))
            Next ctrFor
        End If
    End Sub

    ''' <summary>
    ''' Returns True whenever the day's total exceeds 5000, whatever the user answers, and otherwise
    ''' returns False.
    ''' </summary>
    Public Function RG_RCMFunction(ByVal vdate As Date, Optional ByVal jkt As System.Windows.Forms.Label = Nothing, Optional ByRef jkresult As MsgBoxResult = MsgBoxResult.No, Optional ByVal jkentryType As String = "", Optional ByVal StopMsgForCurr As Boolean = False, Optional ByVal vchno As String = "") As Boolean
        On Error Resume Next
        Dim CN As New ADODB.Connection
        Dim cons As Integer = 0
        CN = G_Con
        RG_RCMFunction = False
        Dim STRR As String = String.Empty
        Dim stra As String = String.Empty
        Dim strb As String = String.Empty
        Dim strm As String = String.Empty
        Dim typestr As String = String.Empty
        Dim RSF1 As New ADODB.Recordset
        Dim labelamt As Double = 0
        If IsNothing(jkt) = False Then
            ' In modify mode the label's amount is left out of the total; Val turns text that is
            ' not a number into 0.
            If jkentryType <> "&Modify" Then
                labelamt = Val(jkt.Text)
            End If
        End If

        ' Each of the three queries tags its rows with a source code (1 purchase, 2 voucher, 3
        ' journal) and sums quantity times rate minus discount per document and
        ' ReverseChargeBasis; the date goes in as a #MM/dd/yyyy# literal.
        STRR = "SELECT 1 AS TP, sum(purrevchargedetail.quantity * purrevchargedetail.purchaserate-purrevchargedetail.discountamount) as AMT ,purchase.sno as sno,  purchase.ReverseChargeBasis as rca " & _
          "FROM ((purchase INNER JOIN purrevchargedetail ON purchase.sno = purrevchargedetail.sno) INNER JOIN product ON purrevchargedetail.pno1 = product.pno1) INNER JOIN party ON purchase.pcode = party.pcode" & _
          " WHERE (((product.gstProdCategory) In (0,1))) " & _
          "and prodtax= 0 AND (party.bstno = '' OR party.bstno IS NULL) and purchase.sdate=#" & Format(vdate, "MM/dd/yyyy") & "# group by purchase.sno,purchase.ReverseChargeBasis"

        stra = "SELECT 2 AS TP, sum(voucherrevchargedetail.quantity * voucherrevchargedetail.purchaserate-voucherrevchargedetail.discountamount) as AMT ,voucher.mno as sno,  voucher.ReverseChargeBasis as rca " & _
                     "FROM (voucher INNER JOIN voucherrevchargedetail ON voucher.mno = voucherrevchargedetail.sno) INNER JOIN ProductServe ON voucherrevchargedetail.pno1 = ProductServe.ITEMNO" & _
                     " WHERE (((ProductServe.gstProdCategory) In (0,1))) and voucherstate=2 and voucher.mdate=#" & Format(vdate, "MM/dd/yyyy") & "# group by voucher.mno,voucher.ReverseChargeBasis"

        strb = "SELECT 3 AS TP, sum(mjournalrevchargedetail.quantity * mjournalrevchargedetail.purchaserate-mjournalrevchargedetail.discountamount) as AMT ,Mjournal.mno as sno,  Mjournal.ReverseChargeBasis as rca FROM (Mjournal INNER JOIN mjournalrevchargedetail ON Mjournal.mno = mjournalrevchargedetail.sno) INNER JOIN ProductServe ON mjournalrevchargedetail.pno1 = ProductServe.ITEMNO" & _
                     " WHERE (((ProductServe.gstProdCategory) In (0,1))) and voucherstate=2 and Mjournal.mdate=#" & Format(vdate, "MM/dd/yyyy") & "# group by Mjournal.mno,Mjournal.ReverseChargeBasis"


        ' Example: purchases 3000, vouchers 1500 and a label amount of 800 give 5300, which passes
        ' the limit.
        strm = "select sum(AMT) as totamt from (" & STRR & " union all " & stra & " union all " & strb & ")"
        RSF1.Open(strm, CN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        Dim tmptotamt As Double = 0
        If RSF1.RecordCount > 0 Then
            ' A null sum means no matching rows, so the label amount alone is the total.
            If IsDBNull(RSF1.Fields("totamt").Value) = False Then '( 12-Dec-2016)
                tmptotamt = RSF1.Fields("totamt").Value + Val(labelamt)
            Else
                tmptotamt = Val(labelamt)
            End If
        End If
        Dim erstr As String = ""
        ' The test is strictly greater than, so a total of exactly 5000 does not trigger the
        ' check.
        If tmptotamt > 5000 Then
            ' The same three queries run again without the outer sum, ordered by source code and
            ' then bill number, so purchases come first.
            strm = STRR & " union all " & stra & " union all " & strb & " order by tp,sno"
            If RSF1.State = 1 Then RSF1.Close()
            RSF1.Open(strm, CN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
            Do While RSF1.EOF = False
                ' Rows whose ReverseChargeBasis is 1 already carry the flag and are not listed.
                If RSF1.Fields("rca").Value = 1 Then
                    RSF1.MoveNext()
                    Continue Do
                End If
                ' When StopMsgForCurr is set, the document being edited (vchno) is left out of the
                ' list.
                If (vchno = RSF1.Fields("sno").Value) And StopMsgForCurr = True Then
                    RSF1.MoveNext()
                    Continue Do
                End If
                If RSF1.Fields("TP").Value = 1 Then
                    typestr = "PURCHASE"
                ElseIf RSF1.Fields("TP").Value = 2 Then
                    typestr = "VOUCHER"
                ElseIf RSF1.Fields("TP").Value = 3 Then
                    typestr = "MJOURNAL"
                End If
                If erstr = "" Then
                    erstr = "BILL FROM :: BILL NO. :: AMOUNT"
                    erstr &= vbCr & typestr & " :: " & RSF1.Fields("sno").Value & " :: " & RSF1.Fields("AMT").Value
                Else
                    erstr &= vbCr & typestr & " :: " & RSF1.Fields("sno").Value & " :: " & RSF1.Fields("AMT").Value
                End If

                RSF1.MoveNext()
            Loop
            RG_RCMFunction = True
            ' If no bill is listed, the general warning is shown only when prompting; if bills are
            ' listed, the longer instructions are appended after them.
            If erstr = "" And StopMsgForCurr = False Then
                erstr = "Transactions For Gst Applicable Product Exceeded From RS 5000.00 In A Day." & vbCr & "Reverse Charge Should Be Applied For This Transaction."
            ElseIf erstr <> "" Then
                erstr &= vbCr & "Transactions For Gst Applicable Product Exceeded From RS 5000.00 In A Day." & vbCr & "Reverse Charge Should Be Applied For This And Above Transaction." & vbCr & "You Have To Modify All Above Transaction To Apply Check To True For Self Invoice Applicable."
            End If
            If StopMsgForCurr = False Then
                If erstr.Trim = "" Then Return RG_RCMFunction
                erstr &= vbCr & "Would You Like To Apply Check To True For Self Invoice Applicable For This Transaction?"
                ' The Yes/No answer goes back to the caller through the ByRef jkresult.
                jkresult = MsgBox(erstr, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "PMS")
            Else
                ' In notice-only mode nothing is shown when no bill is listed, and an Ok click is
                ' reported as No.
                If erstr.Trim = "" Then Return RG_RCMFunction
                jkresult = MsgBox(erstr, MsgBoxStyle.Information, "PMS")
                If jkresult = MsgBoxResult.Ok Then
                    jkresult = MsgBoxResult.No
                End If
                Return RG_RCMFunction
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads the field's Name; a missing field raises an error that Resume Next swallows, leaving
    ''' Err.Number nonzero, so the result is False.
    ''' </summary>
    Public Function CheckRecordsetFieldExist(ByVal rs As Object, ByVal FieldName As String) As Boolean
        On Error Resume Next
        Dim TFlag As Boolean = False
        Dim retstr As String = String.Empty
        retstr = rs.Fields(FieldName).Name
        TFlag = (Err.Number = 0)
        CheckRecordsetFieldExist = TFlag
    End Function
End Module
