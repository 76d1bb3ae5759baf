' Holds shared transfer-out state and loads the scheme rows that apply to the form's product and
' date into the shared recordset mytemp.
Imports DateFormatDll

Partial Module Module1101
    Public pmsessgballTransferout As New pmsEssGbNetAll
    Public useToutFromShop As Boolean
    Public dmTransferOutShowTotalCase As Integer
    Public useRefundAmountTout As Boolean

    ''' <summary>
    ''' Returns early, leaving mytemp untouched, if the product text or the date mask is blank; the
    ''' product number comes from the field's AccessibleDescription.
    ''' </summary>
    Function FreeCalTransferOut(ByRef asFrm As Form1101) '13.05.2014
        On Error GoTo Err_Hand
        Dim lsprn As String = String.Empty
        Dim liPnoon As Integer
        Dim ldFrmDt As Date
        Dim lsSql As String = String.Empty
        lsprn = asFrm.TextPrd.Text
        If lsprn = "" Then Exit Function
        liPnoon = Val(asFrm.TextPrd.AccessibleDescription)
        If IsMaskDateBlank(asFrm.Text6) Then Exit Function
        ldFrmDt = CDate(asFrm.Text6.Text)

        ' Cleared first so a failed query leaves mytemp as Nothing rather than stale rows.
        mytemp = Nothing

        ' Rebuilds the date as an Access month-day-year literal by slicing its string form, so
        ' 13/05/2014 becomes #05-13-2014#; a null from or to bound counts as open-ended.
        lsSql = "select scheme.* from scheme where ((#" & _
             Mid(ldFrmDt, 4, 2) & "-" & _
             Mid(ldFrmDt, 1, 2) & "-" & _
             Mid(ldFrmDt, 7, 4) & _
             "# between from and to) or " & _
             "(#" & Mid(ldFrmDt, 4, 2) & "-" & _
             Mid(ldFrmDt, 1, 2) & "-" & Mid(ldFrmDt, 7, 4) & _
             "# <= to and from=null) or " & _
             "(#" & Mid(ldFrmDt, 4, 2) & "-" & _
             Mid(ldFrmDt, 1, 2) & "-" & Mid(ldFrmDt, 7, 4) & _
             "# >= from and to=null) or " & _
             "(from=null and to=null)) and pnoon=" & liPnoon.ToString.Trim & " order by orderby desc "

        mytemp = Db.OpenRecordset(lsSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        lsprn = Nothing
        liPnoon = Nothing
        ldFrmDt = Nothing
        lsSql = Nothing
        Exit Function
' Any error continues at the next statement, so failures are silently skipped.
Err_Hand:
        Resume Next
    End Function


    Public asCurTOUTInvNo As String = String.Empty
    Public seriesExistTout As Integer = 2
    Public _syncContextTOUT As WindowsFormsSynchronizationContext

End Module
