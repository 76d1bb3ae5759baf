Partial Module mdlTaxDetails

    ''' <summary>
    ''' Tax account preparation: makes the company's tax file from the st_pmstax template when it is
    ''' missing, and when Prepare is set (the refresh menu, a missing or foreign ParentDb) links its
    ''' tables and rebuilds the tax account rows (JK_UpdateTaxAcDetailsTable, which also writes
    ''' ParentDb). forReset and Ownerfrm go to the rebuild; mode is the caller's reason (0 refresh,
    ''' 2 no ParentDb row), which needs the same steps.
    ''' </summary>
    Public Sub JK_CopyDbForTaxAcDetailsTable(ByVal Prepare As Boolean, ByVal Ownerfrm As Object, ByVal forReset As Boolean, ByVal mode As Integer)
        On Error Resume Next
        CopyTaxDatabaseMain()
        If Not Prepare Then Exit Sub
        CreateLinkTablejk()
        JK_UpdateTaxAcDetailsTable(forReset, Ownerfrm)
    End Sub

End Module
