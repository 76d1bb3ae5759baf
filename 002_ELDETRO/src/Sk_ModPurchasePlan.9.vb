' Looks up purchase-plan data through the shared connection pms.G_Con, opening ADO recordsets with
' static cursors and closing each before reuse. One function reports whether a plan has any detail
' rows. Another finds a product's company and group, then builds a rate string from the matching
' plan detail. A third returns the plan linked to a supplier. Each function uses On Error GoTo
' with Resume Next, so a failing statement is skipped and the function returns whatever value it
' has reached.
Partial Module Sk_ModPurchasePlan
    Public Function dmDetectPlanDetail(ByRef planName As String) As Boolean
        On Error GoTo L0
        Dim strQuery As String = String.Empty
        Dim M_Rs As New ADODB.Recordset
        Dim M_Records As Integer
        ' Doubling single quotes keeps a plan name that contains an apostrophe inside the SQL
        ' string literal.
        strQuery = "Select * From Purchaseplandetail Where PlanName = '" & Replace(planName, "'", "''") & "'"
        ' A static cursor is used so that RecordCount gives the real row count rather than -1.
        M_Rs.Open(strQuery, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        M_Records = M_Rs.RecordCount
        ' This stays False when the query fails, because M_Records is then left at 0.
        dmDetectPlanDetail = False
        If M_Records > 0 Then
            dmDetectPlanDetail = True
        End If
        If M_Rs Is Nothing = False Then M_Rs.Close()
        M_Records = Nothing
        M_Rs = Nothing
        strQuery = Nothing
        Exit Function
L0:
        ' Execution resumes at the statement after the one that failed, so later steps still run
        ' and the cleanup lines are reached.
        Resume Next
    End Function
    Public Function dmDetectPlanDetailType(ByRef Pno1 As Object, ByRef planName As Object) As String
        On Error GoTo L0
        Dim M_Rs As New ADODB.Recordset
        Dim M_Records As Integer
        Dim strQuery As String = String.Empty
        Dim GroupName As String = String.Empty
        Dim Company As String = String.Empty
        ' Val turns a non-numeric product number into 0.
        strQuery = "select product.company,product.groupname from product  where pno1=" & Val(Pno1) & ""
        M_Rs.Open(strQuery, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        M_Records = M_Rs.RecordCount
        If M_Records > 0 Then
            If Not IsDBNull(M_Rs.Fields("groupname").Value) Then
                GroupName = M_Rs.Fields("groupname").Value
            Else
                GroupName = ""
            End If
            If Not IsDBNull(M_Rs.Fields("company").Value) Then
                Company = M_Rs.Fields("company").Value
            Else
                Company = ""
            End If
        End If
        If M_Rs Is Nothing = False Then M_Rs.Close()
        ' The detail query is built only when the product has a company code; CmpCode is compared
        ' without quotes, as a number.
        If Company.Length > 0 Then
            strQuery = "select * from PurchasePlanDetail where (planname='" & Replace(planName, "'", "''") & "' and CmpCode=" & Company & " and GroupName='" & Replace(GroupName, "'", "''") & "')"
        End If
        M_Rs.Open(strQuery, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        M_Records = M_Rs.RecordCount
        ' Fallback: when no row matches both company and group, any row for the plan that matches
        ' either one is accepted.
        If M_Records = 0 Then
            If M_Rs Is Nothing = False Then M_Rs.Close()
            If Company.Length > 0 Then
                strQuery = "select * from PurchasePlanDetail where (planname='" & Replace(planName, "'", "''") & "' and CmpCode=" & Company & ") or(planname='" & Replace(planName, "'", "''") & "' and GroupName='" & Replace(GroupName, "'", "''") & "') "
            End If
            M_Rs.Open(strQuery, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            M_Records = M_Rs.RecordCount
        End If
        Dim TexP As String = String.Empty
        If M_Records > 0 Then
            ' Only the first row is read, giving
            ' "SRateName:SRatePer::TrateName:TratePer::InstRateName:InstRatePer", e.g.
            ' "S:5::T:2::I:1" for rates 5, 2 and 1.
            TexP = M_Rs.Fields("SRateName").Value & ":" & M_Rs.Fields("SRatePer").Value
            TexP = TexP & "::" & M_Rs.Fields("TrateName").Value & ":" & M_Rs.Fields("TratePer").Value
            TexP = TexP & "::" & M_Rs.Fields("InstRateName").Value & ":" & M_Rs.Fields("InstRatePer").Value
        End If
        If M_Rs Is Nothing = False Then M_Rs.Close()
        dmDetectPlanDetailType = TexP
        M_Records = Nothing
        M_Rs = Nothing
        strQuery = Nothing
        GroupName = Nothing
        TexP = Nothing
        Company = Nothing
        Exit Function
L0:
        Resume Next
    End Function

    Public Function dmAutoSelectPurPlan(ByRef suppCode As Object) As String
        On Error GoTo L0
        Dim strQuery As String = String.Empty
        Dim purPlan As String = String.Empty
        Dim M_Rs As New ADODB.Recordset
        Dim M_Records As Integer
        ' Val gives 0 for a non-numeric supplier code; if the supplier has several plans, only the
        ' first returned row is used.
        strQuery = "select PlanName from PurchasePlanCompany where pcode =" & Val(suppCode) & "" & ""
        M_Rs.Open(strQuery, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        M_Records = M_Rs.RecordCount
        If M_Records > 0 Then
            ' A null PlanName becomes an empty string, which is the same result as when the
            ' supplier has no plan.
            purPlan = IIf(IsDBNull(M_Rs.Fields("PlanName").Value), "", M_Rs.Fields("PlanName").Value)
        End If
        If M_Rs Is Nothing = False Then M_Rs.Close()
        dmAutoSelectPurPlan = purPlan
        M_Records = Nothing
        M_Rs = Nothing
        purPlan = Nothing
        strQuery = Nothing
        Exit Function
L0:
        Resume Next
    End Function
End Module
