' These procedures connect a parameter grid on Sk_FrmParaNew to the Parameter2 table through the
' shared ADODB connection G_Con. In each grid row, column 0 holds the parameter key, column 1 the
' numeric value, column 2 a text value and column 3 a used-name text. Data rows start at row 1.
' One procedure fills the CURRENTLANGUAGE font cell from the table, another writes every row back
' and refreshes the cache, two filter keystrokes, and one deletes a parameter from both the table
' and the grid.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.OleDb
Partial Module SK_ModParaNew
	
	''' <summary>
	''' Acts only when the grid has a data row and the current cell is column 2 of the
	''' CURRENTLANGUAGE row. If no CurrentLanguage record exists, the cell is left unchanged. Any
	''' error resumes at the next statement.
	''' </summary>
	Public Sub Rk_ShowFontDialogboxNew()
		On Error GoTo ErrTrap
		Dim p_FontName As String
		Dim s_sql As String
		Dim Rs_Font As New ADODB.Recordset
		Dim P_Row As Integer
		Dim P_Col As Integer
		Dim Str_Key As String
        With Sk_FrmParaNew
            If .Rk_FlexGrid1.Rows > 1 Then
                P_Row = .Rk_FlexGrid1.Row
                P_Col = .Rk_FlexGrid1.Col
                Str_Key = .Rk_FlexGrid1.TextMatrix(P_Row, 0).Trim.ToUpper
                If Str_Key = "CURRENTLANGUAGE" Then
                    If .Rk_FlexGrid1.Col = 2 Then
                        If p_FontName = "" Then
                            s_sql = "select FieldValue1, FiledValue2 as asFontName from parameter2 where FieldName1='CurrentLanguage'"
                            ' A static cursor is used so that RecordCount returns the real number
                            ' of records rather than -1.
                            Rs_Font.Open(s_sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If Rs_Font.RecordCount > 0 Then
                                .Rk_FlexGrid1.TextMatrix(P_Row, 2) = Rs_Font("asFontName").Value
                            End If
                            If Rs_Font IsNot Nothing Then If Rs_Font.State = 1 Then Rs_Font.Close()
                        Else
                            .Rk_FlexGrid1.TextMatrix(P_Row, 2) = p_FontName
                        End If
                    End If
                End If
            End If
        End With
        p_FontName = Nothing
        s_sql = Nothing
        Rs_Font = Nothing
        P_Row = Nothing
        P_Col = Nothing
        Str_Key = Nothing
        Exit Sub
ErrTrap:
        Resume Next
    End Sub
    ''' <summary>
    ''' Each data row's key, after being trimmed and upper-cased, selects which Parameter2 record
    ''' receives the row's three values.
    ''' </summary>
    Public Sub RkAutoUpdatedParameter2New()
        On Error Resume Next
        Dim s_Sql As String
        Dim P_Counter As Integer
        Dim Str_ParaName As String
        Dim str_paravalue As String
        With Sk_FrmParaNew
            s_Sql = ""
            For P_Counter = 1 To .Rk_FlexGrid1.Rows - 1
                Str_ParaName = .Rk_FlexGrid1.TextMatrix(P_Counter, 0).Trim.ToUpper
                str_paravalue = .Rk_FlexGrid1.TextMatrix(P_Counter, 1).Trim
                If Str_ParaName = "QTYDETAILONF2" Then
                    ' QTYDETAILONF2 accepts only 0 to 3, so a row with any other value is skipped
                    ' without being written.
                    If str_paravalue <> "0" _
                        AndAlso str_paravalue <> "1" _
                        AndAlso str_paravalue <> "2" _
                        AndAlso str_paravalue <> "3" Then
                        GoTo NextP_Counter
                    End If
                End If
                ' Val turns text into a number, so "2abc" becomes 2 and "abc" becomes 0. Single
                ' quotes are doubled so that a value such as O'Brien stays inside its SQL literal.
                s_Sql = "Update Parameter2 set FieldValue1=" & Val(str_paravalue) & "," & "FiledValue2='" & Replace(.Rk_FlexGrid1.TextMatrix(P_Counter, 2).Trim, "'", "''") & "',FiledUsedName='" & Replace(.Rk_FlexGrid1.TextMatrix(P_Counter, 3).Trim, "'", "''") & "' where fieldName1='" & Replace(Str_ParaName, "'", "''") & "'"
				' Err is cleared so that Err.Number reflects only this Execute, and the cache is
				' synchronized only when the update succeeded.
				Err.Clear()
                G_Con.Execute(s_Sql)
                If Err.Number = 0 Then pmsSynchronizeParameter2CacheValues(Str_ParaName, "FieldValue1", Val(str_paravalue), "FiledValue2", .Rk_FlexGrid1.TextMatrix(P_Counter, 2).Trim, "FiledUsedName", .Rk_FlexGrid1.TextMatrix(P_Counter, 3).Trim)
NextP_Counter:
            Next
        End With
        s_Sql = Nothing
        P_Counter = Nothing
        Str_ParaName = Nothing
        str_paravalue = Nothing
    End Sub
    ''' <summary>
    ''' Lets through only '0', '1', comma, backspace and Enter. Any other key is set to 0 in the
    ''' ByRef argument and in the result, which suppresses it for the caller.
    ''' </summary>
    Public Function rK_keyValidateNew(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim ValidString As String = "" & ChrW(Keys.D0) & "" & ChrW(Keys.D1) & "," & Chr(Keys.Back) & Chr(13)
        If InStr(ValidString, Chr(Intkeyvalue)) = 0 Then Intkeyvalue = 0
        rK_keyValidateNew = Intkeyvalue
        ValidString = Nothing
    End Function
    ''' <summary>
    ''' Works the same way as rK_keyValidateNew, but accepts all digits from 0 to 9.
    ''' </summary>
    Public Function rkeyValidateNew(ByRef Intkeyval As Short) As Short
        On Error Resume Next
        Dim ValidString As String = "" & ChrW(Keys.D0) & "" & ChrW(Keys.D1) & "" & ChrW(Keys.D2) & "" & ChrW(Keys.D3) & "" & ChrW(Keys.D4) & "" & ChrW(Keys.D5) & "" & ChrW(Keys.D6) & "" & ChrW(Keys.D7) & "" & ChrW(Keys.D8) & "" & ChrW(Keys.D9) & "," & Chr(Keys.Back) & Chr(13)
        If InStr(ValidString, Chr(Intkeyval)) = 0 Then Intkeyval = 0
        rkeyValidateNew = Intkeyval
        ValidString = Nothing
    End Function
    Public Function Rk_DeleteParameterNameNew(ByRef P_Row) As Object
        On Error GoTo ErrTrap
        Dim Str_Key As String
        Dim Rs_GstState As ADODB.Recordset
        Dim s_sql As String
        Dim I As Integer
        Dim count As Integer
        With Sk_FrmParaNew
            Str_Key = .Rk_FlexGrid1.TextMatrix(P_Row, 0).Trim.ToUpper
            Rs_GstState = New ADODB.Recordset
            ' The name is compared in upper case on both sides, so the match ignores the stored
            ' letter case.
            Rs_GstState.Open("Select * from Parameter2 Where Ucase(fieldName1) = '" & Replace(Str_Key, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            count = Rs_GstState.RecordCount
            If count > 0 Then
                ' Only the current record, the first match, is deleted, so duplicate names leave
                ' the remaining records in place.
                Rs_GstState.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Rs_GstState IsNot Nothing Then If Rs_GstState.State = 1 Then Rs_GstState.Close()
            ' Moving the row to the end and then shrinking Rows removes it. For example, with rows
            ' 0 to 5, deleting row 2 moves it to position 5 and sets Rows to 5.
            .Rk_FlexGrid1.RowPosition(P_Row) = .Rk_FlexGrid1.Rows - 1
            .Rk_FlexGrid1.Rows = .Rk_FlexGrid1.Rows - 1
            If .Rk_FlexGrid1.Row > 0 Then
                .Rk_FlexGrid1.CellBackColor = ColorTranslator.FromOle(&HFF00)
            End If
            I = .Rk_FlexGrid1.Rows - 1
            ' The total excludes the header row.
            .Label87(4).Text = "TOTAL :" & Val(I)
            ' Reselects the same index when a row still follows it, and otherwise the row before
            ' it. For example, deleting row 5 of six leaves Rows at 5, and because 5 < 4 is false,
            ' row 4 is selected.
            If P_Row < .Rk_FlexGrid1.Rows - 1 Then
                .Rk_FlexGrid1.Row = P_Row
            Else
                .Rk_FlexGrid1.Row = P_Row - 1
            End If
            .Rk_FlexGrid1.Focus()
        End With
        I = Nothing
        count = Nothing
        Str_Key = Nothing
        Rs_GstState = Nothing
        Exit Function
' Errors resume at the next statement, so a failed delete still removes the grid row.
ErrTrap:
        Resume Next
	End Function
End Module
