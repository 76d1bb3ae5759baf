' Sums the adjustment amounts in column 6 of a flex grid's rows, starting below header row 0. One
' function checks that sum against the total stored in the grid's Tag; the other returns it as a
' two-decimal string.
Imports System.Windows.Forms
Imports Microsoft
Imports MSHierarchicalFlexGridLib
Imports ADODB
Partial Module SK_ModAdjustBill
#Region "Functions and ENUMS"

    Enum ADJ_TYPE
        ADJ_SALE = 1
        ADJ_TOUT = 2
        ADJ_PUR = 3
        ADJ_TIN = 4
        ADJ_CDT = 5
        ADJ_DBT = 6
        ADJ_MRT = 7
        ADJ_VHR = 8
        ADJ_JRNCR = 9
        ADJ_JRNDR = 10
        ADJ_MJRNCR = 11
        ADJ_MJRNDR = 12
        ADJ_ORDERIN = 13
        ADJ_COMPANYORDER = 14
        ADJ_QUOTATION = 15
        ADJ_SALEIMPEXP = 16
        ADJ_PURIMPEXP = 17
        ADJ_ORDERIMPEXP = 18
        ADJ_DMWREPORT = 19
        ADJ_LMASTER = 20
        ADJ_DISPATCH = 21
        ADJ_EMI = 22
        ADJ_EMIALERT = 23
        ADJ_PACK = 24
        ADJ_SAMPLE = 25
    End Enum

    ''' <summary>
    ''' Returns True only when the column total exceeds the Tag amount. P_RemAmt receives what is
    ''' left for P_AdjAmt's row: Tag 1000, rows 300 and 500, P_AdjAmt 500 gives 1000-(800-500)=700.
    ''' </summary>
    Public Function Sk_InValidAdjAmt(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_AdjAmt As Object, ByRef P_RemAmt As Double) As Boolean

        Dim l_Amount As Double
        Dim l_TotAdj As Object
        Dim l_Amt As Double
        Dim l_Row As Integer

        Sk_InValidAdjAmt = False

        For l_Row = 1 To P_Tgt.Rows - 1
            l_Amt = P_Tgt.TextMatrix(l_Row, 6)
            l_TotAdj = Val(l_TotAdj) + Val(l_Amt)
        Next

        l_Amount = Val(P_Tgt.Tag)

        P_RemAmt = Val(l_Amount) - (Val(l_TotAdj) - Val(P_AdjAmt))

        If (Val(l_TotAdj) > Val(l_Amount)) Then
            Sk_InValidAdjAmt = True
        End If

    End Function

    Public Function Sk_TotalAdjAmt(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object

        Dim l_TotAdj As Object
        Dim l_Amt As Object
        Dim l_Row As Object

        For l_Row = 1 To P_Tgt.Rows - 1
            l_Amt = P_Tgt.TextMatrix(l_Row, 6)
            l_TotAdj = Val(l_TotAdj) + Val(l_Amt)
        Next

        ' The pattern always shows two decimals, so 1234.5 becomes "1234.50".
        Sk_TotalAdjAmt = Format(Val(l_TotAdj), "########0.00")

    End Function

#End Region

End Module
