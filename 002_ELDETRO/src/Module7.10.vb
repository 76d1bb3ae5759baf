' Two routines read a form passed in late-bound, working from its product text box and the product
' number held in that box's AccessibleDescription. FreeCalDistribution needs a product and a
' non-blank date. When Text41 holds no positive value, it queries the scheme rows that match that
' date and product. MrpToOtherRateDistribution rescales a stored sale rate to the MRP typed in
' Text43 and writes the result to Text8.
Imports System.Data.OleDb
Imports ELDETRO.pms
Partial Module Module7
    Public Function FreeCalDistribution(ByRef asFrm As Object) As Object
        ' A failing statement is skipped and the next one runs, so errors here never reach the
        ' caller.
        On Error Resume Next
        Dim cls As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim ldBackColor As Object
        Dim lsText As String = asFrm.TextPrd.Text
        If lsText = "" Then Exit Function
        Dim lnPnoon As Integer = Val(asFrm.TextPrd.AccessibleDescription)
        Dim ldDate As Date
        If DateFormatDll.IsMaskDateBlank(asFrm.Text6) = True Then Exit Function
        If Val(asFrm.Text41.Text) > 0 Then
            ldBackColor = asFrm.Text41.BackColor
            asFrm.Text41.BackColor = Color.Magenta
            asFrm.Text41.BackColor = ldBackColor
        Else
            ldDate = asFrm.Text6.Text
            ' Characters 4-5, 1-2 and 7-10 of the date's text are reordered into month-day-year
            ' for the # literals. A scheme matches when the date falls between its bounds, a null
            ' bound leaves that side open, and two null bounds match every date.
            cls = pms.Db.OpenRecordset("select scheme.* from scheme where ((#" & Mid(ldDate, 4, 2) & "-" & Mid(ldDate, 1, 2) & "-" & Mid(ldDate, 7, 4) & "# between from and to) or (#" & Mid(ldDate, 4, 2) & "-" & Mid(ldDate, 1, 2) & "-" & Mid(ldDate, 7, 4) & "# <= to and from=null) or (#" & Mid(ldDate, 4, 2) & "-" & Mid(ldDate, 1, 2) & "-" & Mid(ldDate, 7, 4) & "# >= from and to=null) or (from=null and to=null)) and" & " pnoon=" & lnPnoon.ToString.Trim & " order by orderby desc ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
    End Function
    Public Sub MrpToOtherRateDistribution(ByRef asFrm As Object)
        On Error Resume Next
        Dim tbl1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lsText As String = asFrm.TextPrd.Text
        If lsText = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If

        Dim ii As Integer
        For ii = Len(lsText) To 1 Step -1
            If Mid(lsText, ii, 1) = " " Then Exit For
        Next
        Dim lnPno As Integer = Val(asFrm.TextPrd.AccessibleDescription)
        Dim lnMrp As Double
        lnMrp = Val(asFrm.Text43.Text)
        If lnMrp <= 0 Then
            MsgBox("Please First Enter The MRP")
            asFrm.Text43.Focus()
            Exit Sub
        End If
        Dim lnNewRate As Double = 0
        Dim lnRate2 As Double = 0
        Dim lnPreRate As Double = 0

        tbl1 = Db.OpenRecordset("select stock.*  from stock where pno1 = " & lnPno.ToString.Trim & " order by pno2 desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If tbl1.RecordCount > 0 Then tbl1.MoveFirst()
        Do While tbl1.EOF = False
            If tbl1.Fields("mrp").Value > 0 Then
                ' The lnNewRate = 0 test keeps only the first row, in descending pno2 order, that
                ' has positive mrp and salerate. For example, salerate 90, mrp 100 and an entered
                ' MRP of 120 give 90*120/100 = 108.
                If tbl1.Fields("salerate").Value > 0 And lnNewRate = 0 Then
                    lnNewRate = (tbl1.Fields("salerate").Value * lnMrp) / tbl1.Fields("mrp").Value
                End If
            End If
            tbl1.MoveNext()
        Loop
        ' If no row qualifies, 0 is written.
        asFrm.Text8.Text = lnNewRate
        asFrm.Text8.Text = pms.DecimalUpto24(asFrm.Text8)
    End Sub
End Module
