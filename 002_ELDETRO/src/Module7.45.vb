' Shows one-time setup prompts and records each answer as a name/value row in the parameter2,
' parameter or InternalPara tables, and converts a discount into its tax-inclusive equivalent.
' Each prompt first looks up its key with GetParameter2DataTable and returns without asking if a
' row is found. Otherwise it calls ShowCustomeMsgBoxJK with comma-separated captions; the branches
' treat the result as the 1-based position of the chosen caption. The answer is written through
' OleDbCommand on the shared G_OleCon, and the key is then looked up again with a second argument
' of True.
Imports System.Data.OleDb

Partial Module Module7

    ''' <summary>
    ''' Returns False when a stored answer exists and displayOnKey is False; passing True asks again
    ''' even if a row exists. Yes stores 1 and No stores 0, also setting showSalesManAlways. Ignore
    ''' returns True and writes nothing, so the question comes back on the next call.
    ''' </summary>
    Public Function dmShowSalesManAlways(Optional ByVal displayOnKey As Boolean = False) As Boolean
        Dim str1 As New String("")
        Dim strInsertQuery As New String("")
        Dim str As String
        Dim imsgRtn As Integer
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='ShowSalesManAlways'")
        ' And evaluates both sides, so the stored row alone never suppresses the prompt when
        ' displayOnKey is True.
        If dr.Length > 0 And displayOnKey = False Then
            Return False
        End If
        str1 = "Do You Billing Continue Sales Man Wise ?" & Environment.NewLine & Environment.NewLine & "If Yes - It Will Keep Sales Man Name Selected." & Environment.NewLine & Environment.NewLine & "If No - It Will Give You Option To Select Sales Man " & Environment.NewLine & " On Every Bill."
        str = str1
        imsgRtn = ShowCustomeMsgBoxJK(str, "&Yes,&No,&Ignore", "Sales Man Selection.", "", "1", enmMsgBoxStyle.MsgInfo)
        If imsgRtn = 1 Then
            strInsertQuery = "Insert into parameter2(FieldName1,FieldValue1) values ('ShowSalesManAlways',1)"
            showSalesManAlways = 1
        ElseIf imsgRtn = 2 Then
            strInsertQuery = "Insert into parameter2(FieldName1,FieldValue1) values ('ShowSalesManAlways',0)"
            showSalesManAlways = 0
        ElseIf imsgRtn = 3 Then
            Return True
        End If
        Dim sqlCmd As New OleDbCommand(strInsertQuery, G_OleCon)
        sqlCmd.ExecuteNonQuery()
        ' The rows read here are reassigned but not used before returning.
        dr = GetParameter2DataTable("fieldname1='ShowSalesManAlways'", True)
        Return True
    End Function
    ''' <summary>
    ''' Has the same ask-once pattern for CursorDoNotStopOnExpPrint. The result is set through the
    ''' function name: True for Yes and False for No. Ignore returns True directly. There is no
    ''' later Return, so a completed write returns the Yes/No value.
    ''' </summary>
    Public Function dmStopCursorMovementOnExpPrint(Optional ByVal displayOnKey As Boolean = False) As Boolean
        Dim strMsg As New String("")
        Dim strInsertQuery As New String("")
        Dim imsgRtn As Integer
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='CursorDoNotStopOnExpPrint'")
        If dr.Length > 0 And displayOnKey = False Then
            Return False
        End If
        strMsg = "Do Not Stop Cursor On Exp. Print Box ?" & Environment.NewLine & Environment.NewLine & "If Yes - It Will Not Stop Cursor On Exp.Print Box." & Environment.NewLine & Environment.NewLine & "If No - It Will Stop Cursor On Exp.Print Box"
        imsgRtn = ShowCustomeMsgBoxJK(strMsg, "&Yes,&No,&Ignore", "Cursor Movement On Exp. Print.", "", "1", enmMsgBoxStyle.MsgInfo)
        If imsgRtn = 1 Then
            strInsertQuery = "Insert into parameter2(FieldName1,FieldValue1) values ('CursorDoNotStopOnExpPrint',1)"
            dmStopCursorMovementOnExpPrint = True
        ElseIf imsgRtn = 2 Then
            strInsertQuery = "Insert into parameter2(FieldName1,FieldValue1) values ('CursorDoNotStopOnExpPrint',0)"
            dmStopCursorMovementOnExpPrint = False
        ElseIf imsgRtn = 3 Then
            Return True
        End If
        Dim sqlCmd As New OleDbCommand()
        Try
            ' Deleting first means a re-ask through displayOnKey replaces the stored row instead
            ' of adding a second one. The empty Catch lets the insert still run if the delete
            ' fails.
            sqlCmd = New OleDbCommand("Delete from parameter2 where FieldName1='CursorDoNotStopOnExpPrint'", G_OleCon)
            sqlCmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        ' Insert errors are swallowed as well, so the function still returns the chosen value even
        ' when nothing was saved.
        Try
            sqlCmd = New OleDbCommand(strInsertQuery, G_OleCon)
            sqlCmd.ExecuteNonQuery()
            dr = GetParameter2DataTable("fieldname1='CursorDoNotStopOnExpPrint'", True)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' The decision marker is written to InternalPara, and its lookup passes a fourth argument of
    ''' True. The same holds for the other keys stored there in this module.
    ''' </summary>
    Public Function dmAlertAboutBillSeriesTypeIsTaxButWantToCreateBillofSupply() As Boolean
        Dim str1 As New String("")
        Dim str As String
        Dim imsgRtn As Integer
        Dim dr() As DataRow
        Dim sqlStr2 As String = String.Empty
        dr = GetParameter2DataTable("fieldname1='BillSeriesAndPartyTypeMismatch'", False, 0, True)
        If dr.Length > 0 Then
            Return False
        End If
        str1 = "When Bill Series Type Is Tax  Invoice And Going To Create Bill For Un-Registered Party OR " & vbCrLf & "Series Type Is Bill Of Supply And Going To Create Bill For Registered Party." & vbCrLf & "You Can Also Change This Option From Bill Series Master."
        str = str1
        ' Do Nothing (1) sets BLOCKINVOICEIFNOVATFOUND to 0 and PartyTaxRetailConv to 1. Alert (2)
        ' sets only PartyTaxRetailConv to 0. Lock (3) sets BLOCKINVOICEIFNOVATFOUND to 1 and
        ' PartyTaxRetailConv to 1. Do Later (4) exits with the default False and records no
        ' marker, so it asks again.
        imsgRtn = ShowCustomeMsgBoxJK(str, " & Do Nothing,&Alert Message,&Lock Billing,&Do Later", "Series And Party Type Mismatch Control.", "", "1", enmMsgBoxStyle.MsgInfo)
        If imsgRtn = 1 Then
            ' Updates the row if it exists and inserts it otherwise, so at most one
            ' BLOCKINVOICEIFNOVATFOUND row is created here.
            dr = GetParameter2DataTable("fieldname1='BLOCKINVOICEIFNOVATFOUND'")
            If dr.Length > 0 Then
                sqlStr2 = "update parameter2 set fieldvalue1=0 where fieldname1='BLOCKINVOICEIFNOVATFOUND'"
            Else
                sqlStr2 = "insert into parameter2 (fieldname1,fieldvalue1) values('BLOCKINVOICEIFNOVATFOUND',0)"
            End If
            ' Only branches 1 and 3 open G_OleCon when it is closed before writing.
            If G_OleCon.State = ConnectionState.Closed Then
                G_OleCon.Open()
            End If
            Dim sqlCmd As OleDbCommand = New OleDbCommand(sqlStr2, G_OleCon)
            sqlCmd.ExecuteNonQuery()
            dr = GetParameter2DataTable("fieldname1='BLOCKINVOICEIFNOVATFOUND'", True)
            sqlStr2 = "update parameter set PartyTaxRetailConv=1"
            sqlCmd = New OleDbCommand(sqlStr2, G_OleCon)
            sqlCmd.ExecuteNonQuery()
        ElseIf imsgRtn = 2 Then
            sqlStr2 = "update parameter set PartyTaxRetailConv=0"
            Dim sqlCmd As OleDbCommand = New OleDbCommand(sqlStr2, G_OleCon)
            sqlCmd.ExecuteNonQuery()
        ElseIf imsgRtn = 3 Then
            dr = GetParameter2DataTable("fieldname1='BLOCKINVOICEIFNOVATFOUND'")
            If dr.Length > 0 Then
                sqlStr2 = "update parameter2 set fieldvalue1=1 where fieldname1='BLOCKINVOICEIFNOVATFOUND'"
            Else
                sqlStr2 = "insert into parameter2 (fieldname1,fieldvalue1) values('BLOCKINVOICEIFNOVATFOUND',1)"
            End If
            If G_OleCon.State = ConnectionState.Closed Then
                G_OleCon.Open()
            End If
            Dim sqlCmd As OleDbCommand = New OleDbCommand(sqlStr2, G_OleCon)
            sqlCmd.ExecuteNonQuery()
            dr = GetParameter2DataTable("fieldname1='BLOCKINVOICEIFNOVATFOUND'", True)
            sqlStr2 = "update parameter set PartyTaxRetailConv=1"
            sqlCmd = New OleDbCommand(sqlStr2, G_OleCon)
            sqlCmd.ExecuteNonQuery()
        ElseIf imsgRtn = 4 Then
            Exit Function
        End If
        Dim sqlstr As New String("")
        ' Reached for choices 1–3. The marker makes the early return at the top fire on later
        ' calls.
        sqlstr = "Insert into InTernalPara(FieldName1,FieldValue1) values ('BillSeriesAndPartyTypeMismatch',1)"
        Dim sCmd As OleDbCommand = New OleDbCommand(sqlstr, G_OleCon)
        sCmd.ExecuteNonQuery()
        dr = KbModCommonForAll.GetParameter2DataTable("fieldname1='BillSeriesAndPartyTypeMismatch'", True)
        Return True
    End Function
    ''' <summary>
    ''' Acts only when sectorId is 5 and the hint has not yet been acknowledged. On Error Resume
    ''' Next lets any failing call continue silently. With no declared return type, the function
    ''' returns Nothing.
    ''' </summary>
    Function calculateDiscountOnMRPAlert()
        On Error Resume Next
        If sectorId <> 5 Then
            Exit Function
        End If
        Dim dmType As Integer
        Dim sqlstr As String = String.Empty
        Dim sCmd As OleDbCommand
        Dim dr() As DataRow
        dr = GetParameter2DataTable("fieldname1='calculateDiscountOnMRP'", False, 0, True)
        If dr.Length = 0 Then
            sqlstr = "To Calculate Discount On MRP (In Case Of Inclusive Tax) In Your Software : Pl Put M Followed By Discount Per. Ex- M10"
            dmType = ShowCustomeMsgBoxJK(sqlstr, " &Got It! Ok,&Ignore Msg", "Discount Calculate On MRP", "", "1", enmMsgBoxStyle.MsgInfo)
            ' Ignore leaves no marker, so the hint is shown again on the next call.
            If dmType = 2 Then
                Exit Function
            ElseIf dmType = 1 Then
                sCmd = New OleDbCommand("insert into InternalPara (fieldname1,FieldValue1) values ('calculateDiscountOnMRP',1)", G_OleCon)
                sCmd.ExecuteNonQuery()
                dr = GetParameter2DataTable("fieldname1='calculateDiscountOnMRP'", True, 2000, True)
            End If
        End If
    End Function
    ''' <summary>
    ''' ctrl 4 to 7 select txtDiscCommon(0) to (3); any other value skips the boxes and uses the
    ''' passed discount. frm is Object, so its members are resolved late, at run time.
    ''' </summary>
    Function calculateInclusiveDiscount(ByRef frm As Object, ByVal discount As Double, ByVal ctrl As Integer) As Double
        If ctrl = 4 Then
            ' Val gives 0 for blank or non-numeric text, so such a box keeps the passed discount.
            ' A nonzero box value overrides it, and the result is written back to the box.
            If Val(frm.txtDiscCommon(0).Text) <> 0 Then
                discount = frm.txtDiscCommon(0).Text
            End If
            frm.txtDiscCommon(0).Text = discount
        ElseIf ctrl = 5 Then
            If Val(frm.txtDiscCommon(1).Text) <> 0 Then
                discount = frm.txtDiscCommon(1).Text
            End If
            frm.txtDiscCommon(1).Text = discount
        ElseIf ctrl = 6 Then
            If Val(frm.txtDiscCommon(2).Text) <> 0 Then
                discount = frm.txtDiscCommon(2).Text
            End If
            frm.txtDiscCommon(2).Text = discount
        ElseIf ctrl = 7 Then
            If Val(frm.txtDiscCommon(3).Text) <> 0 Then
                discount = frm.txtDiscCommon(3).Text
            End If
            frm.txtDiscCommon(3).Text = discount
        End If

        ' This is the reduction of a price that includes an added percentage. For example, 10
        ' gives 1000/110 ≈ 9.0909 and 25 gives 2500/125 = 20. A discount of -100 divides by zero
        ' and yields Double infinity.
        Dim toMinus As Double = discount * 100 / (discount + 100)
        Return DecimalUpto24Num(toMinus)
    End Function
    ''' <summary>
    ''' Shows a one-time notice that F9 on the party box was replaced by ALT+F9. Got It stores a
    ''' marker in InternalPara; Ignore stores nothing, so the notice repeats.
    ''' </summary>
    Function PartysPendingOrdersF9()
        On Error Resume Next
        Dim sqlstr As String = String.Empty
        Dim dr() As DataRow
        Dim str As String = String.Empty
        Dim dmType As Integer
        dr = GetParameter2DataTable("fieldname1='PartysPendingOrdersF9'", False, 0, True)
        If dr.Length = 0 Then
            str = "There was an option to press F9 on the Party box,it has been changed." & vbCrLf & "F9 has been Replaced by ALT+F9."
            dmType = ShowCustomeMsgBoxJK(str, " &Got It! Ok,&Ignore Msg", "Party's Pending Orders to make a sale", "", "1", enmMsgBoxStyle.MsgInfo)
            If dmType = 2 Then
                Exit Function
            ElseIf dmType = 1 Then
                sqlstr = "insert into InternalPara (fieldname1,FieldValue1) values ('PartysPendingOrdersF9',1)"
                ' Using disposes the command after the insert, even if ExecuteNonQuery raises an
                ' error.
                Using sCmd01 As New OleDbCommand
                    sCmd01.Connection = G_OleCon
                    sCmd01.CommandText = sqlstr
                    sCmd01.ExecuteNonQuery()
                End Using
                dr = GetParameter2DataTable("fieldname1='PartysPendingOrdersF9'", True, 1000, True)
            End If
        End If
    End Function
End Module
