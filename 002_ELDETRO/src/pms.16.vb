' Resolves typed text into product and party records and rewrites the bound control's text with
' the record found. The product and party lookups seek the shared indexed DAO tables Mytable8 and
' Mytable3, and product lookups fall back to SQL queries on Db. The product lookups set
' Mytable8.Index, so later seeks by other code depend on the index left selected. Errors are
' absorbed with On Error handlers, so a failed lookup returns quietly instead of raising.
Partial Module pms

#Region "COMMON FUNCTION"

    ''' <summary>
    ''' Any value that is not one of the twelve three-letter codes, including Nothing, gives 0; for
    ''' example "MAR" gives 3.
    ''' </summary>
    Public Function ReturnMonthNo(ByVal mm)
        On Error Resume Next
        Select Case mm
            Case "JAN" : ReturnMonthNo = 1
            Case "FEB" : ReturnMonthNo = 2
            Case "MAR" : ReturnMonthNo = 3
            Case "APR" : ReturnMonthNo = 4
            Case "MAY" : ReturnMonthNo = 5
            Case "JUN" : ReturnMonthNo = 6
            Case "JUL" : ReturnMonthNo = 7
            Case "AUG" : ReturnMonthNo = 8
            Case "SEP" : ReturnMonthNo = 9
            Case "OCT" : ReturnMonthNo = 10
            Case "NOV" : ReturnMonthNo = 11
            Case "DEC" : ReturnMonthNo = 12
            Case Else : ReturnMonthNo = 0
        End Select
    End Function
    ''' <summary>
    ''' Looks up product a1 on index product1 and multiplies the case count a2 by its noofcase; for
    ''' example 3 cases × 12 gives 36. A noofcase of 0 returns a2 unchanged, and no match leaves the
    ''' result Nothing.
    ''' </summary>
    Public Function ConvertToPcs(ByVal a1 As Integer, ByVal a2 As Short)
        On Error Resume Next
        Mytable8.Index = "product1"
        Mytable8.Seek("=", a1)
        If Mytable8.NoMatch = False Then
            If Mytable8.Fields.Item("noofcase").Value <> 0 Then
                ConvertToPcs = a2 * Mytable8.Fields.Item("noofcase").Value
            Else
                ConvertToPcs = a2
            End If
        End If
    End Function

    Public Function ProductShowPno1PNameFind(ByRef ComboTarget) 'combo for pno1 no
        On Error GoTo ErrorHandler ' Enable error-handling routine.
        Dim pos As Integer
        Dim pno As Integer
        Dim str1 As String = String.Empty
        Dim str2 As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset

        Mytable8.Index = "product1"
        str1 = ComboTarget.Text
        If str1 = "" Then Exit Function
        ' With no space, LastIndexOf returns -1, so pos is 0 and the whole text is parsed; "Soap
        ' 105" yields "105".
        pos = str1.LastIndexOf(" ") + 1
        If IsNumeric(str1.Substring(pos)) Then
            pno = CInt(str1.Substring(pos))
        Else
            pno = 0
        End If
        Mytable8.Seek("=", pno)
        If Mytable8.NoMatch = False Then
            ComboTarget.Text = Mytable8.Fields.Item("pname").Value & "   " & Trim(Mytable8.Fields.Item("pno1").Value.ToString())
            Exit Function
        Else
            ' Fallback treats the whole text as a pno code, doubling single quotes so the SQL
            ' literal stays valid.
            str2 = "select product.* from product where pno='" & str1.Trim.Replace("'", "''") & "'"
            rs = Db.OpenRecordset(str2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                ComboTarget.Text = rs.Fields.Item("pname").Value & "   " & Trim(rs.Fields.Item("pno1").Value.ToString())
                Exit Function
            End If
            rs = Nothing
            pos = Nothing
            str1 = Nothing
            str2 = Nothing
            pno = Nothing
        End If
' Reached both on an error and when nothing matched, so ComboTarget keeps its typed text.
ErrorHandler:
        Exit Function
    End Function
    ''' <summary>
    ''' Tries four lookups in order: exact text on index product3, then product4, then SQL on pno,
    ''' then a numeric pno1 seek on product1. The first hit stores pno1 in Tag and
    ''' AccessibleDescription and puts pname in Text.
    ''' </summary>
    Public Function ProductShowPno1PNameFindTxt(ByRef target As Object, Optional ByVal asCheckMRP As Boolean = False) 'combo for pno1 no
        On Error GoTo ErrorHandler ' Enable error-handling routine.
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim str1 As String = String.Empty
        Dim pno As Integer
        Dim str2 As String = String.Empty
        str1 = target.Text
        If str1 = "" Then Exit Function
        ' Reset first so that a lookup that finds nothing leaves Tag empty and
        ' AccessibleDescription as "0".
        target.Tag = "" : target.AccessibleDescription = 0
        Mytable8.Index = "product3"
        Mytable8.Seek("=", str1)
        If Mytable8.NoMatch = False Then
            target.Tag = Mytable8.Fields.Item("pno1").Value
            target.AccessibleDescription = Mytable8.Fields.Item("pno1").Value
            target.Text = Mytable8.Fields.Item("pname").Value
            Mytable8.Index = "product1"
            Exit Function
        End If
        Mytable8.Index = "product4"
        Mytable8.Seek("=", str1)
        If Mytable8.NoMatch = False Then
            target.Tag = Mytable8.Fields.Item("pno1").Value
            target.AccessibleDescription = Mytable8.Fields.Item("pno1").Value
            target.Text = Mytable8.Fields.Item("pname").Value
            Mytable8.Index = "product1"
            Exit Function
        End If
        Mytable8.Index = "product1"
        str2 = "select pno1,pname from product where pno='" & Trim(str1).Replace("'", "''") & "'"
        rs = Db.OpenRecordset(str2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            target.Tag = rs.Fields.Item("pno1").Value
            target.AccessibleDescription = rs.Fields.Item("pno1").Value
            target.Text = rs.Fields.Item("pname").Value
            Exit Function
        End If
        ' With asCheckMRP, the second space-separated token is used, so "Soap 250" gives 250.
        ' Otherwise Val reads the leading digits of the whole text, so "250 Soap" gives 250.
        If asCheckMRP = True Then
            Dim x = Split(str1, " ")
            If UBound(x) > 0 Then
                pno = Val(x(1))
            Else
                pno = Val(x(0))
            End If
        Else
            pno = Val(str1)
        End If
        Mytable8.Index = "product1"
        Mytable8.Seek("=", pno)

        If Mytable8.NoMatch = False Then
            target.Tag = pno
            target.AccessibleDescription = pno
            target.Text = Mytable8.Fields.Item("pname").Value
            Exit Function
        End If
        rs = Nothing
        str1 = Nothing
        pno = Nothing
        str2 = Nothing

ErrorHandler:
        Exit Function
    End Function

    ''' <summary>
    ''' Returns state;statecode;billingon;bstno;city for the party and sets the combo text to name,
    ''' city and pcode joined by four spaces. A passed pcode takes priority over the combo text.
    ''' </summary>
    Public Function PartyShowPcodePNameFindWCity(ByRef ComboTarget As Object, Optional pcode As Integer = 0) 'combo for pcode no
        On Error GoTo ErrorHandler ' Enable error-handling routine.
        Dim i As String : i = String.Empty
        Dim pname As String : pname = String.Empty
        Dim pos As Int32
        Dim str1 As String : str1 = String.Empty
        Dim pcd As Int32
        Dim str2 As String : str2 = String.Empty

        Mytable3.Index = "party1"
        If pcode = 0 Then
            str1 = ComboTarget.Text
        Else
            str1 = pcode
        End If
        ' Empty input returns "" without touching the combo.
        If str1 = "" Then PartyShowPcodePNameFindWCity = "" : Exit Function
        Dim strX As String = String.Empty
        ' The lookup runs only when the text begins with a positive number, such as "42". Text
        ' starting with letters gives Val 0, skips the seek, and returns "".
        If Val(str1) > 0 Then
            pos = str1.LastIndexOf(" ") + 1 '//last index will return the position of the last occurance of the space character in the string
            pcd = str1.Substring(pos)
            Mytable3.Seek("=", pcd)
            str2 = ""
            If Mytable3.NoMatch = False Then
                str2 = ""
                pname = Mytable3.Fields.Item("Pname").Value
                str2 = pname & "    "
                i = IIf(IsDBNull(Mytable3.Fields.Item("city").Value), "", Mytable3.Fields.Item("city").Value)
                str2 = str2 & i
                str2 = str2 & "    " & Mytable3.Fields.Item("pcode").Value.ToString().Trim()

                strX = Mytable3.Fields.Item("state").Value & ";" & Mytable3.Fields.Item("statecode").Value & ";"
                strX = strX & Mytable3.Fields.Item("billingon").Value & ";" & Mytable3.Fields.Item("bstno").Value.ToString() & ";"
                strX = strX & Mytable3.Fields.Item("city").Value.ToString()
            End If
            ' When no party matches, str2 is still "", so the combo is cleared.
            ComboTarget.Text = str2
        End If
        Return strX
ErrorHandler:
        ' Errors, such as a last token that cannot convert to pcd, return Nothing rather than "",
        ' so callers see two distinct empty results.
        Return Nothing
    End Function


#End Region


End Module
