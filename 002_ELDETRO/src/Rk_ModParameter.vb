''' <summary>
''' Maintains rows of the parameter2 table keyed by fieldName1, taking the values from the text
''' boxes of Rk_FrmParameter. RkAddParameter2 inserts or overwrites the row, then passes the numeric
''' value of lbltype to RkAddNewRecordParameter2. That routine appends the row to Sk_FrmPara's grid
''' for 0 or to Sk_FrmParaNew's grid for 1. RkDuplicateName and RkFieldNameValue report on the
''' entered name and values, while the two key routines filter keystroke codes. Names are quoted
''' into SQL with single quotes doubled.
''' </summary>
Module Rk_ModParameter
    Sub RkAddParameter2()
        On Error Resume Next

        Dim rsTemp As New ADODB.Recordset
        Dim strSql As String = String.Empty
        Dim flag As Integer
        With Rk_FrmParameter
            flag = 0
            strSql = ""
            ' Doubling single quotes keeps the literal intact; a name such as it's becomes 'it''s'
            ' in the filter.
            strSql = "Select * from parameter2 where fieldName1='" & .TxtfieldName.Text.Trim.Replace("'", "''") & "'"
            rsTemp.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' A RecordCount of 0 means the name is new and a row is added; otherwise the values of
            ' the first matching row are overwritten.
            flag = rsTemp.RecordCount
            If flag = 0 Then rsTemp.AddNew()
            rsTemp.Fields("fieldName1").Value = .TxtfieldName.Text.Trim
            ' FieldValue1 is stored as a number through Val, so "12.5kg" saves 12.5 and blank text
            ' saves 0; the other two values are kept as trimmed text.
            rsTemp.Fields("FieldValue1").Value = Val(.Txtfieldvalue1.Text)
            rsTemp.Fields("FiledValue2").Value = .Txtfieldvalue2.Text.Trim
            rsTemp.Fields("FiledUsedName").Value = .TxtfieldUsedName.Text.Trim

            If flag = 0 Then rsTemp.Update()
            If flag = 0 Then rsTemp.Update()
            If Not rsTemp Is Nothing Then rsTemp.Close()
            Dim tempFlag As Integer = 0
            ' lbltype selects which grid receives the new row, and Val maps blank or non-numeric
            ' text to 0, which selects Sk_FrmPara.
            tempFlag = Val(.lbltype.Text)
            RkAddNewRecordParameter2(tempFlag)
        End With
        rsTemp = Nothing
        strSql = Nothing
        flag = Nothing
    End Sub
    ''' <summary>
    ''' Grows the target grid by one row and fills columns 0 to 3 with the name, the numeric value,
    ''' the second value and the used name from Rk_FrmParameter. Any type other than 0 or 1 changes
    ''' no grid and shows no message.
    ''' </summary>
    Sub RkAddNewRecordParameter2(Optional type As Integer = 0)

        Dim num As Integer
        If type = 0 Then
            Sk_FrmPara.Rk_FlexGrid1.Rows = Sk_FrmPara.Rk_FlexGrid1.Rows + 1
            ' The new last row index is Rows - 1; for example, a grid of 5 rows becomes 6 and is
            ' written at row 5.
            num = Sk_FrmPara.Rk_FlexGrid1.Rows - 1
            Sk_FrmPara.Rk_FlexGrid1.TextMatrix(num, 0) = Rk_FrmParameter.TxtfieldName.Text.Trim
            Sk_FrmPara.Rk_FlexGrid1.TextMatrix(num, 1) = Val(Rk_FrmParameter.Txtfieldvalue1.Text)
            Sk_FrmPara.Rk_FlexGrid1.TextMatrix(num, 2) = Rk_FrmParameter.Txtfieldvalue2.Text.Trim
            Sk_FrmPara.Rk_FlexGrid1.TextMatrix(num, 3) = Rk_FrmParameter.TxtfieldUsedName.Text.Trim
            MsgBox("Please Restart The Program")
        ElseIf type = 1 Then
            Sk_FrmParaNew.Rk_FlexGrid1.Rows = Sk_FrmParaNew.Rk_FlexGrid1.Rows + 1
            num = Sk_FrmParaNew.Rk_FlexGrid1.Rows - 1
            Sk_FrmParaNew.Rk_FlexGrid1.TextMatrix(num, 0) = Rk_FrmParameter.TxtfieldName.Text.Trim
            Sk_FrmParaNew.Rk_FlexGrid1.TextMatrix(num, 1) = Val(Rk_FrmParameter.Txtfieldvalue1.Text)
            Sk_FrmParaNew.Rk_FlexGrid1.TextMatrix(num, 2) = Rk_FrmParameter.Txtfieldvalue2.Text.Trim
            Sk_FrmParaNew.Rk_FlexGrid1.TextMatrix(num, 3) = Rk_FrmParameter.TxtfieldUsedName.Text.Trim
            MsgBox("Please Restart The Program")
        End If
        num = Nothing
    End Sub
    ''' <summary>
    ''' Returns True only when all three value boxes are blank after trimming; the name box is not
    ''' checked.
    ''' </summary>
    Function RkFieldNameValue() As Boolean
        On Error Resume Next
        Dim flag As Boolean
        With Rk_FrmParameter
            flag = False
            If .TxtfieldUsedName.Text.Trim = "" And .Txtfieldvalue2.Text.Trim = "" And .Txtfieldvalue1.Text.Trim = "" Then flag = True
        End With
        RkFieldNameValue = flag
    End Function
    ''' <summary>
    ''' Upper-cases a lowercase ASCII key code and passes every other code through unchanged; 97 (a)
    ''' becomes 65 (A), while 49 (1) stays 49.
    ''' </summary>
    Function RkChangeToCase(ByRef sValue As Short) As Short
        On Error Resume Next

        Dim value As Integer

        If sValue >= Asc("a") And sValue <= Asc("z") Then
            value = Asc(Chr(sValue).ToString.ToUpper)
            RkChangeToCase = value
        Else
            RkChangeToCase = sValue

        End If
        value = Nothing
    End Function
    ''' <summary>
    ''' Keeps the key code for digits, minus, Backspace and Enter and returns 0 for anything else;
    ''' 65 (A) gives 0, while 56 (8) gives 56.
    ''' </summary>
    Function RkKeyvalidate(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim strValidKeys As String = String.Empty
        strValidKeys = "-0123456789" & Chr(Keys.Back) & Chr(Keys.Enter)
        ' InStr returns 0 when the character is absent from the allowed set, and that result is
        ' the rejection test.
        If InStr(strValidKeys, Chr(Intkeyvalue)) = 0 Then
            RkKeyvalidate = 0
        Else
            RkKeyvalidate = Intkeyvalue
        End If
        strValidKeys = Nothing

    End Function

    ''' <summary>
    ''' Returns True when at least one parameter2 row already holds the trimmed name in fieldName1.
    ''' </summary>
    Function RkDuplicateName() As Boolean
        On Error Resume Next
        Dim flag As Boolean = False
        Dim records As Integer
        Dim rsTemp As New ADODB.Recordset
        Dim strSql As String = String.Empty
        Dim sum As Integer = 0
        strSql = "select * from parameter2 where fieldName1='" & Rk_FrmParameter.TxtfieldName.Text.Trim.Replace("'", "''") & "'"
        rsTemp.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        records = rsTemp.RecordCount
        If records > 0 Then flag = True
        If Not rsTemp Is Nothing Then rsTemp.Close()
        records = Nothing
        RkDuplicateName = flag
        rsTemp = Nothing


        strSql = Nothing
        sum = Nothing
    End Function

    ''' <summary>
    ''' Performs the same insert-or-overwrite as RkAddParameter2, but it commits an existing row
    ''' through UpdateBatch on the current record and does not touch any grid.
    ''' </summary>
    Sub rK_UpdateParameter2()
        On Error Resume Next

        Dim rsTemp As New ADODB.Recordset
        Dim strSql As String = String.Empty
        Dim flag As Integer
        With Rk_FrmParameter
            flag = 0
            strSql = ""
            strSql = "Select * from parameter2 where fieldName1='" & .TxtfieldName.Text.Trim.Replace("'", "''") & "'"
            rsTemp.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            flag = rsTemp.RecordCount
            If flag = 0 Then rsTemp.AddNew()
            rsTemp.Fields("fieldName1").Value = .TxtfieldName.Text.Trim
            rsTemp.Fields("FieldValue1").Value = Val(.Txtfieldvalue1.Text)
            rsTemp.Fields("FiledValue2").Value = .Txtfieldvalue2.Text.Trim
            rsTemp.Fields("FiledUsedName").Value = .TxtfieldUsedName.Text.Trim
            If flag = 0 Then
                rsTemp.Update()
            Else
                rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

            End If
            If flag = 0 Then
                rsTemp.Update()
            Else
                rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

            End If

            If Not rsTemp Is Nothing Then rsTemp.Close()
        End With

        rsTemp = Nothing
        strSql = Nothing
        flag = Nothing
    End Sub
End Module
