' Reads sale-entry settings from the parameter table through GetParameter2DataTable and turns them
' into menu check marks, module flags, button locks or validation codes for invoice entry. The two
' validation functions total batch free quantities or a party's collections from the database,
' compare them with a limit, show a message box when it is passed, and return 0, 1 or 2 as their
' header comments describe. Forms arrive as late-bound Objects, and each routine runs under On
' Error Resume Next, so a failing step is skipped and earlier defaults stay in place.
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop.Word
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms

Partial Module Module7

    ''' <summary>
    ''' Each of the three flags starts at 0 and becomes 1 only when its row exists with fieldvalue1
    ''' equal to 1. A missing row or any other value therefore unchecks the matching item on
    ''' PopupMenuFrm1.
    ''' </summary>
    Private Sub asSetCursorStopAccordingToParameter(ByRef asFrm As Object)
        On Error Resume Next
        Dim asCursorStopForExtraAdjst As Double = 0
        Dim asCursorStopForOtherAdjst As Double = 0
        Dim asCursorStopForCashDis As Double = 0
        Dim asChk As Integer = 0
        Dim asP2Rows() As DataRow
        asP2Rows = GetParameter2DataTable("fieldname1 in ('SALESTOPONEXTADJ','SALESTOPONOTHADJ','SALESTOPONCASHDIS')")
        asChk = asP2Rows.Length
        If asChk > 0 Then
            For Each asP2Rows2 As DataRow In asP2Rows
                ' Names go through UCase before comparison, so the loop matches them whatever case
                ' they are stored in.
                If asP2Rows2.Item("fieldvalue1") = 1 And UCase(asP2Rows2.Item("fieldname1")) = "SALESTOPONEXTADJ" Then
                    asCursorStopForExtraAdjst = 1
                ElseIf asP2Rows2.Item("fieldvalue1") = 1 And UCase(asP2Rows2.Item("fieldname1")) = "SALESTOPONOTHADJ" Then
                    asCursorStopForOtherAdjst = 1
                ElseIf asP2Rows2.Item("fieldvalue1") = 1 And UCase(asP2Rows2.Item("fieldname1")) = "SALESTOPONCASHDIS" Then
                    asCursorStopForCashDis = 1
                End If
            Next
        End If
        ' Check marks are set both ways, so calling this again after a parameter change also
        ' clears marks set by an earlier call.
        If asCursorStopForExtraAdjst = 1 Then
            PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Checked = True
        Else
            PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Checked = False
        End If
        If asCursorStopForOtherAdjst = 1 Then
            PopupMenuFrm1.mnuStopCursorOnOtherAdj.Checked = True
        Else
            PopupMenuFrm1.mnuStopCursorOnOtherAdj.Checked = False
        End If
        If asCursorStopForCashDis = 1 Then
            PopupMenuFrm1.mnuStopCursorOnCashDiscount.Checked = True
        Else
            PopupMenuFrm1.mnuStopCursorOnCashDiscount.Checked = False
        End If
    End Sub

    Public Sub asShowComapnyWiseProductInInvoiceMethod()
        On Error Resume Next
        ' Both flags are reset before the lookup, so a failed query or an absent row leaves the
        ' option switched off rather than keeping an older value.
        asShowComapnyWiseProductInInvoice = False
        asShowSoldProductInInvoice = False
        Dim asSql As String = ""
        Dim asP2Rows() As DataRow
        asP2Rows = GetParameter2DataTable("fieldname1 in ('SHOWCOMPANYWISEPRODUCT','SHOWSOLDPRODUCTONLY')")
        Dim asChk As Integer = asP2Rows.Length
        If asChk > 0 Then
            For Each asP2Row As DataRow In asP2Rows
                If UCase(asP2Row.Item("FIELDNAME1")) = "SHOWCOMPANYWISEPRODUCT" Then
                    If asP2Row.Item("FIELDVALUE1") = 1 Then
                        asShowComapnyWiseProductInInvoice = True
                    Else
                        asShowComapnyWiseProductInInvoice = False
                    End If
                ElseIf UCase(asP2Row.Item("FIELDNAME1")) = "SHOWSOLDPRODUCTONLY" Then
                    If asP2Row.Item("FIELDVALUE1") = 1 Then
                        asShowSoldProductInInvoice = True
                    Else
                        asShowSoldProductInInvoice = False
                    End If
                End If

            Next

        End If
    End Sub
    Public Function asCheckFreeQuantityAccordingToPurchaseDoneOfBatch(ByRef asProductCode As Integer, ByRef asBatchNO As String, ByRef asCurrentFreeQty As Double) As Integer
        'RETURN 0 : YOU MAY CONTINUE
        'RETURN 1 : YOU MAY CONTINUE THOUGH FREE QTY IS NOT AVAILABLE. [THIS IS WARNING]
        'RETURN 2 : YOU MAY NOT CONTINUE THOUGH FREE QTY IS NOT AVAILABLE. [THIS IS CRITICAL ERROR]
        On Error Resume Next
        ' A line with no free quantity cannot pass any limit, so the parameter and stock queries
        ' are skipped.
        If asCurrentFreeQty = 0 Then
            'IF FREE QTY IS ZERO THEN WHY WE SHOULD BOTHER
            asCheckFreeQuantityAccordingToPurchaseDoneOfBatch = 0
            Exit Function
        End If
        Dim asSql As String = ""
        Dim asP2Rows() As DataRow
        asP2Rows = GetParameter2DataTable("FIELDNAME1='CHECKSALEFREEQTY'")
        Dim asChk As Integer = asP2Rows.Length
        Dim asCheckFreeQty As Integer
        ' Only the first matching row is used. A missing row or a value of 0 turns the check off,
        ' and any other value is returned unchanged when the limit is exceeded.
        If asChk > 0 Then
            asCheckFreeQty = asP2Rows(0).Item("fieldvalue1")
        Else
            asCheckFreeQuantityAccordingToPurchaseDoneOfBatch = 0
            Exit Function
        End If
        If asCheckFreeQty = 0 Then
            asCheckFreeQuantityAccordingToPurchaseDoneOfBatch = 0
            Exit Function
        End If

        asSql = ""
        asChk = 0

        ' Doubling single quotes keeps a batch number that contains an apostrophe from ending the
        ' SQL string literal early.
        Dim asSafeBatchNO As String = Replace(asBatchNO, "'", "''")
        ' Each of the four SELECTs yields one aggregate row tagged IN or OUT. Purchases and posted
        ' transfers in count as received stock; sales and posted transfers out count as issued
        ' stock, all filtered to this product and batch.
        asSql = "select 'IN' as tp, sum(qtybilled) as totQty, sum(qtyFree) as totFree from purchasedetail where pno1=" & _
            asProductCode & " and Batchno='" & asSafeBatchNO & "' union " & _
            "  select 'IN' as tp, sum(qtybilled) as totQty, sum(qtyFree) as totFree  from transferin inner join  transferindetail on transferin.sno=transferindetail.sno  where pno1=" & _
            asProductCode & " and Batchno='" & asSafeBatchNO & "' and postinginaccount=true " & _
            " union " & _
            "  select 'OUT' as tp, sum(quantity) as totQty, sum(freequantity) as totFree from saledetail where pno1=" & _
             asProductCode & " and Batchno='" & asSafeBatchNO & "' " & _
             " union " & _
            "  select 'OUT' as tp, sum(quantity) as totQty, sum(freequantity) as totFree from transferout inner join transferoutdetail on transferout.invno=transferoutdetail.invno where pno1=" & _
             asProductCode & " and Batchno='" & asSafeBatchNO & "' and postinginaccount=true "
        Dim asTotInFree As Double
        Dim asTotInQty As Double
        Dim asTotOutFree As Double
        Dim asTotOutQty As Double
        Dim asRsTemp As Recordset
        asRsTemp = db.OpenRecordset(asSql, RecordsetTypeEnum.dbOpenDynaset)

        asChk = 0
        asChk = asRsTemp.RecordCount
        If asChk > 0 Then
            While Not asRsTemp.EOF
                If asRsTemp.Fields("tp").Value = "IN" Then
                    ' SUM returns Null when no detail rows match, so a null total is counted as 0
                    ' instead of breaking the addition.
                    asTotInQty = asTotInQty + IIf(IsDBNull(asRsTemp.Fields("totQty").Value), 0, asRsTemp.Fields("totQty").Value)
                    asTotInFree = asTotInFree + IIf(IsDBNull(asRsTemp.Fields("totFree").Value), 0, asRsTemp.Fields("totFree").Value)
                Else
                    asTotOutQty = asTotOutQty + IIf(IsDBNull(asRsTemp.Fields("totQty").Value), 0, asRsTemp.Fields("totQty").Value)
                    asTotOutFree = asTotOutFree + IIf(IsDBNull(asRsTemp.Fields("totFree").Value), 0, asRsTemp.Fields("totFree").Value)
                End If
                asRsTemp.MoveNext()
            End While
        End If
        asRsTemp.Close()
        ' Example: 10 free received, 8 already given and 3 on this line gives 10 < 11, so the
        ' message is shown. With 2 on this line, 10 < 10 is false and the function returns 0.
        If asTotInFree < (asTotOutFree + asCurrentFreeQty) Then
            Dim asMsg As String
            ' Parameter value 1 gets alert wording and any other value gets refusal wording. Both
            ' use the Information icon, and the severity reaches the caller only through the
            ' return value.
            If asCheckFreeQty = 1 Then
                asMsg = "Alert:  Free Quantity is exceeded to its limit." & Chr(13) & _
                    "Total IN Free Quantity : " & asTotInFree & Chr(13) & _
                    "Total OUT Free Quantity: [Previous Free Qty: " & asTotOutFree & " + Current Free Quantity: " & asCurrentFreeQty & "]= " & _
                    (asTotOutFree + asCurrentFreeQty)
            Else
                asMsg = "You can not give Free Quantity more than limits." & Chr(13) & _
                 "Total IN Free Quantity : " & asTotInFree & Chr(13) & _
                 "Total OUT Free Quantity: [Previous Free Qty: " & asTotOutFree & " + Current Free Quantity: " & asCurrentFreeQty & "]= " & _
                 (asTotOutFree + asCurrentFreeQty)
            End If
            MsgBox(asMsg, MsgBoxStyle.Information)
            asCheckFreeQuantityAccordingToPurchaseDoneOfBatch = asCheckFreeQty

            Exit Function
        End If
        asCheckFreeQuantityAccordingToPurchaseDoneOfBatch = 0
    End Function
    ''' <summary>
    ''' Splits a value such as "A:B" into txtCommon(0) = "A" and txtCommon(1) = "B", while an empty
    ''' value clears both boxes. Without a colon, reading asVlArr(1) raises an index error that is
    ''' skipped, so txtCommon(1) keeps its old text.
    ''' </summary>
    Public Function asSetSalePolDari(ByRef asFrm As Object, ByRef vl As String)
        On Error Resume Next
        If vl = "" Then
            asFrm.txtCommon(0).Text = ""
            asFrm.txtCommon(1).Text = ""
        Else
            Dim asVlArr() As String
            asVlArr = Split(vl, ":")
            asFrm.txtCommon(0).Text = asVlArr(0)
            asFrm.txtCommon(1).Text = asVlArr(1)
        End If
    End Function
    Public Sub asLockSale_Reg(ByRef asFrm As Object)
        On Error Resume Next
        ' The three buttons are only ever disabled here. Any other setting leaves their enabled
        ' state as it was.
        If pmsLockSALEEntry_Reg = 1 Then
            asFrm.Command2.Enabled = False
            asFrm.Command4.Enabled = False
            asFrm.Command18.Enabled = False
        End If
    End Sub
    Public Function asCheckCashCollectionOfParty(ByRef asPartyCode As Integer, ByRef asCurrentInvValue As Double) As Integer
        'RETURN 0 : YOU MAY CONTINUE
        'RETURN 1 : YOU MAY ASK IF USER WANTS TO CONTINUE [CONTINUE VALIDATION AS WARNING]
        'RETURN 2 : NO ACTIONS; NEED TO STOP PROCESSING [CONTINUE VALIDATION AS COMPULSORY]
        On Error Resume Next
        Dim asSQl As String
        Dim asRsTemp As New ADODB.Recordset
        Dim asChk As Integer
        ' The first CHECKSALECOLLECTION row selects the mode: 1 asks the user and 2 refuses. Its
        ' FiledValue2 column holds the collection limit, and Val turns blank or non-numeric text
        ' into 0.
        Dim asP2Rows() As DataRow = GetParameter2DataTable("fieldname1='CHECKSALECOLLECTION'")
        asChk = asP2Rows.Length
        Dim asCheckCashCollection As Integer ' 1: WARNING, 2:CRITICAL
        Dim asCollectionLimit As Double = 0
        Dim asPrevCollection As Double = 0
        Dim asMinOSLimit As Double = 0
        If asChk > 0 Then
            asCheckCashCollection = asP2Rows(0).Item("fieldvalue1")
            asCollectionLimit = Val(asP2Rows(0).Item("FiledValue2"))
            asMinOSLimit = Val(asP2Rows(0).Item("FiledUsedName"))
        Else
            asCheckCashCollection = 0
        End If
        If asCheckCashCollection > 0 Then
            ' The previous collection is the sum of cramount over the party's CR rows in
            ' moneydetail, read through the ADODB connection G_Con. If no rows match, the sum is
            ' Null; assigning it to a Double raises an error that is skipped, so the previous
            ' collection stays 0.
            asSQl = "select sum(cramount) as tot from moneydetail where pcode=" & asPartyCode.ToString() & " and ucase(acctype)='CR'"
            asRsTemp = New ADODB.Recordset

            asRsTemp.Open(asSQl, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If asRsTemp.RecordCount > 0 Then
                asPrevCollection = asRsTemp.Fields("tot").Value
            End If
            asRsTemp.Close()
        Else
            asCheckCashCollectionOfParty = 0
            Exit Function
        End If
        ' A limit of 0 or less means no limit and returns 0. Example: a limit of 50000, 42000
        ' collected and an invoice of 9000 give 51000, which exceeds the limit and raises the
        ' message.
        If asCollectionLimit > 0 Then
            If asCollectionLimit < asPrevCollection + asCurrentInvValue Then
                Dim asMsg As String = "Previous Collection:           " & Format(asPrevCollection, "######0.00") & vbCrLf & _
                    "Current Invoice Value:         " & Format(asCurrentInvValue, "#######0.00") & vbCrLf & _
                    "Total Amount Collected:        " & Format((asPrevCollection + asCurrentInvValue), "#######0.00") & vbCrLf & _
                    "Limit of Collection Amount:    " & Format(asCollectionLimit, "#######0.00") & vbCrLf & vbCrLf & vbCrLf & _
                    IIf(asCheckCashCollection = 1, "Do you want to Continue?", "Can not make invoice.")
                ' In mode 1 the user decides: No returns 2 so the caller stops, and Yes returns 1.
                ' Mode 2 shows a critical message and returns 2. Any other mode shows nothing and
                ' falls through to 0.
                If asCheckCashCollection = 1 Then
                    If MsgBox(asMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Collection Exceeding") = MsgBoxResult.No Then
                        asCheckCashCollectionOfParty = 2
                        Exit Function
                    Else
                        asCheckCashCollectionOfParty = 1 'continue
                        Exit Function
                    End If
                ElseIf asCheckCashCollection = 2 Then
                    MsgBox(asMsg, MsgBoxStyle.Critical, "Collection Exceeding")
                    asCheckCashCollectionOfParty = 2
                    Exit Function
                End If
            End If
        End If
        asCheckCashCollectionOfParty = 0
    End Function
End Module
