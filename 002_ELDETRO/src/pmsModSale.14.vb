' Builds the extra-adjustment text for a printed sale document. P_ExtraAdjustmentPrintWindows
' reads the footer-detail rows for one document number and type, joined to the party table to get
' the account name. It turns each row's party, on-amount, percentage, amount and remarks into
' display text. Each value is appended to the matching incoming parameter, so the caller gets one
' multi-line string per column, returned in a ListDictionary keyed by parameter name.
Imports pmsClosing.pmsClosingBAL
Imports Newtonsoft.Json
Imports System.Net.Http
Imports PmsGstValidationDll.ClsGstValidation
Imports PmsEssReport2Net4V2.PmsEssReport2BAL
Imports PmsEssReportRNet4v2.PmsEssReportRBAL
Imports PmsEssReportMNet4v2.PmsEssReportMBAL

Imports pmsCommonNet4v2.pmsCommonBAL
Imports MANTRA.MFS100


Partial Module pmsModSale

    ''' <summary>
    ''' The five P_TExtraAdj* string parameters are starting values: when one is non-empty, each
    ''' row's value is appended after it, separated by vbCr.
    ''' </summary>
    Public Function P_ExtraAdjustmentPrintWindows(ByVal P_Mno As String, ByVal P_Type As String, ByVal P_TExtraAdjAccount As String, ByVal P_TExtraAdjOnAmount As String, ByVal P_TExtraAdjOnAmountPer As String, ByVal P_TExtraAdjAmount As String, ByVal P_TExtraAdjRemarks As String, ByVal asCon As Object) As Specialized.ListDictionary
        ' Any runtime error skips only the failing line, and execution continues with the values
        ' assigned so far.
        On Error Resume Next
        Dim asSql As String = ""
        Dim TDTbl As New DataTable
        ' Single quotes are doubled so the values sit inside the SQL string literals. The INNER
        ' JOIN drops footer rows whose pcode has no matching Party row.
        asSql = "Select Party.Pname As Party ,Footerdetail.* From Footerdetail INNER JOIN Party On Footerdetail.pcode = Party.Pcode Where Footerdetail.mno = '" & Replace(P_Mno, "'", "''") & "' And Footerdetail.Type = '" & Replace(P_Type, "'", "''") & "'"
        TDTbl = pmsCommon.as_TableDataListInDataTable(asSql, asCon)

        Dim TTblRowCount As Long = 0
        TTblRowCount = TDTbl.Rows.Count

        Dim i As Integer = 0
        Dim AcType As String = ""
        Dim DrAmount As Double = 0.0
        Dim CrAmount As Double = 0.0
        Dim BillAmount As Double = 0.0

        Dim TListDic As New Specialized.ListDictionary

        ' With no rows, the five parameters are returned exactly as passed in.
        If TTblRowCount > 0 Then

            For i = 0 To TDTbl.Rows.Count - 1

                If TDTbl.Rows(i).Item("acctype") <> "" Then
                    AcType = TDTbl.Rows(i).Item("acctype")
                End If

                If Not IsDBNull(TDTbl.Rows(i).Item("dramount")) Then
                    DrAmount = CDbl(TDTbl.Rows(i).Item("dramount"))
                End If

                If Not IsDBNull(TDTbl.Rows(i).Item("cramount")) Then
                    CrAmount = CDbl(TDTbl.Rows(i).Item("cramount"))
                End If

                ' The credit amount is used when it is non-zero; otherwise the debit amount is
                ' used. For example, cramount 0 and dramount 250 give a bill amount of 250.
                If CrAmount <> 0 Then
                    BillAmount = Val(CrAmount)
                Else
                    BillAmount = Val(DrAmount)

                End If

                Dim TExtraAdjAccount As Object
                ' A null party name prints as "BLANK", and so does a null remark below. Null
                ' amounts print as "0.00".
                If Not IsDBNull(TDTbl.Rows(i).Item("Party")) Then
                    TExtraAdjAccount = TDTbl.Rows(i).Item("Party")
                Else
                    TExtraAdjAccount = "BLANK"
                End If

                Dim TExtraAdjOnAmount As Object
                If Not IsDBNull(TDTbl.Rows(i).Item("OnAmount")) Then
                    ' The "########0.00" pattern keeps at least one integer digit and exactly two
                    ' decimals, so 5 becomes "5.00" and 0.5 becomes "0.50".
                    TExtraAdjOnAmount = Format(TDTbl.Rows(i).Item("OnAmount"), "########0.00")
                Else
                    TExtraAdjOnAmount = "0.00"
                End If
                Dim TExtraAdjOnAmountPer As Object
                If Not IsDBNull(TDTbl.Rows(i).Item("OnAmountPer")) Then
                    TExtraAdjOnAmountPer = Format(TDTbl.Rows(i).Item("OnAmountPer"), "########0.00")
                Else
                    TExtraAdjOnAmountPer = "0.00"
                End If


                Dim TExtraAdjAmount As Double
                If Val(BillAmount) <> 0 Then
                    TExtraAdjAmount = Format(Val(BillAmount), "########0.00")
                Else
                    TExtraAdjAmount = "0.00"
                End If
                Dim TExtraAdjRemarks As Object
                If Not IsDBNull(TDTbl.Rows(i).Item("Remarks")) Then
                    TExtraAdjRemarks = TDTbl.Rows(i).Item("Remarks")
                Else
                    TExtraAdjRemarks = "BLANK"
                End If

                ' The first value starts the string and later ones follow a carriage return. For
                ' example, starting from "" with rows "A" and "B" gives "A" & vbCr & "B".
                If P_TExtraAdjAccount = "" Then
                    P_TExtraAdjAccount = TExtraAdjAccount
                Else
                    P_TExtraAdjAccount = P_TExtraAdjAccount & vbCr & TExtraAdjAccount
                End If

                If P_TExtraAdjOnAmount = "" Then
                    P_TExtraAdjOnAmount = TExtraAdjOnAmount
                Else
                    P_TExtraAdjOnAmount = P_TExtraAdjOnAmount & vbCr & TExtraAdjOnAmount
                End If

                If P_TExtraAdjOnAmountPer = "" Then
                    P_TExtraAdjOnAmountPer = TExtraAdjOnAmountPer
                Else
                    P_TExtraAdjOnAmountPer = P_TExtraAdjOnAmountPer & vbCr & TExtraAdjOnAmountPer
                End If

                If P_TExtraAdjAmount = "" Then
                    P_TExtraAdjAmount = TExtraAdjAmount
                Else
                    P_TExtraAdjAmount = P_TExtraAdjAmount & vbCr & TExtraAdjAmount
                End If

                If P_TExtraAdjRemarks = "" Then
                    P_TExtraAdjRemarks = TExtraAdjRemarks
                Else
                    P_TExtraAdjRemarks = P_TExtraAdjRemarks & vbCr & TExtraAdjRemarks
                End If

            Next
        End If

        ' The keys repeat the parameter names, so the caller reads each column by those exact
        ' strings.
        TListDic.Add("P_TExtraAdjAccount", P_TExtraAdjAccount)
        TListDic.Add("P_TExtraAdjOnAmount", P_TExtraAdjOnAmount)
        TListDic.Add("P_TExtraAdjOnAmountPer", P_TExtraAdjOnAmountPer)
        TListDic.Add("P_TExtraAdjAmount", P_TExtraAdjAmount)
        TListDic.Add("P_TExtraAdjRemarks", P_TExtraAdjRemarks)

        Return TListDic

    End Function

End Module
