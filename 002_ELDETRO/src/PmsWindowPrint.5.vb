' Two independent helpers for printing: one picks the rate to use for a sale, and the other
' formats a positive number as text with a chosen count of decimals. The rate helper returns the
' original rate only when it is positive and some table row has a positive scheme-wise tax plan
' value; otherwise it returns the supplied sale rate.
Imports pmsCommonNet4v2.clsCommon
Imports pmsCommonNet4v2.clsConnection
Imports System.Data.OleDb
Imports PmsGuidSourceNet4v2.clsGuidSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data

Partial Module PmsWindowPrint


    Public Function RG_GetSaleRate_OLEDB(OrgRate As Double, ByVal salerate As Double, ByVal RS As DataTable) As Double
        On Error Resume Next
        RG_GetSaleRate_OLEDB = 0
        If OrgRate > 0 Then
            Dim intschemerecord As Boolean
            Dim i As Integer
            intschemerecord = False
            ' The scan stops at the first row with a positive plan value; an empty table leaves
            ' the flag False.
            For i = 0 To RS.Rows.Count - 1
                If RS.Rows(i)("schemewisetaxplan") > 0 Then
                    intschemerecord = True
                    Exit For
                End If
            Next
            If intschemerecord = True Then RG_GetSaleRate_OLEDB = OrgRate
        End If
        ' Example: OrgRate 120, salerate 100 and one row with plan 1 gives 120; with no such row
        ' it gives 100.
        If RG_GetSaleRate_OLEDB > 0 Then
            Exit Function
        Else
            RG_GetSaleRate_OLEDB = salerate
        End If
    End Function

    Public Function RG_DecimalUpto_NEW_NET(ByVal value_Fld As Double, ByVal D As Integer) As Object
        On Error Resume Next
        ' Zero or negative values skip every branch, so the function returns Nothing.
        If Val(value_Fld) > 0 Then
            If D = 4 Then
                RG_DecimalUpto_NEW_NET = Format(value_Fld, "########0.0000")
            Else
                If D = 3 Then
                    RG_DecimalUpto_NEW_NET = Format(value_Fld, "########0.000")
                Else
                    If D = 5 Then
                        RG_DecimalUpto_NEW_NET = Format(value_Fld, "########0.00000")
                    Else
                        If D = 6 Then
                            RG_DecimalUpto_NEW_NET = Format(value_Fld, "########0.000000")
                        Else
                            ' Any D other than 3, 4, 5 or 6 gets two decimals, so 12.5 with D = 2
                            ' gives "12.50".
                            RG_DecimalUpto_NEW_NET = Format(value_Fld, "########0.00")
                        End If
                    End If
                End If
            End If
        End If
    End Function

End Module
