' Helpers for data-entry screens. One pair turns dd/MM/yyyy mask text into a date string, filling
' blank parts from today. Others filter keystrokes for numeric fields, cut the folder from a file
' path and split tax out of an amount. Two database functions use the shared ADOStrcnn connection
' string to find the next free number and a book number; each opens and closes its own connection.
' All six functions run under On Error Resume Next, so a failing line is skipped instead of
' raising.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module PmsUtl
    ''' <summary>
    ''' Reads the day from positions 1-2, the month from 4-5 and the year from 7-10. For example,
    ''' "5_/3_/____" gives day 5, month 3 and year 0, and so returns "05/03/" plus the current year.
    ''' A blank or zero day leaves the return value unset, so the caller gets Nothing.
    ''' </summary>
    Function Sk_MaskDateConversion(ByRef P_Txt As Object) As Object
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim Year1 As String = String.Empty
        Dim Mon As String = String.Empty
        Dim Dat__1 As String = String.Empty

        Dat__1 = Mid(P_Txt, 1, 2)
        Mon = Mid(P_Txt, 4, 2)
        Year1 = Mid(P_Txt, 7, 4)
        ' Val and the assignment back to String turn "07" into "7" and a blank part into "0". The
        ' padding and the "0" checks below depend on this form.
        Dat__1 = Val(Dat__1)
        Mon = Val(Mon)
        Year1 = Val(Year1)
        ' A month above 12 is rejected early, and the caller gets its own text back.
        If Val(Mon) > 12 Then
            MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            Sk_MaskDateConversion = P_Txt
            Exit Function
        End If

        ' One-digit values get a leading zero so the built string keeps two-digit day and month
        ' fields.
        If Dat__1 = "1" Or Dat__1 = "2" Or Dat__1 = "3" Or Dat__1 = "4" Or Dat__1 = "5" Or Dat__1 = "6" Or Dat__1 = "7" Or Dat__1 = "8" Or Dat__1 = "9" Then
            Dat__1 = "0" & Dat__1
        End If
        If Mon = "1" Or Mon = "2" Or Mon = "3" Or Mon = "4" Or Mon = "5" Or Mon = "6" Or Mon = "7" Or Mon = "8" Or Mon = "9" Then
            Mon = "0" & Mon
        End If
        If Dat__1 <> "0" Then
            If Mon <> "0" Then
                If Year1 <> "0" Then
                    If Len(Year1) = 4 Then
                        Str = Dat__1 & "/" & Mon & "/" & Year1
                    Else
                        ' A short year such as "24" goes through DateSerial. The Date result is
                        ' turned into a String in the current culture's format, not the fixed
                        ' dd/MM/yyyy pattern.
                        Str = DateSerial(Year1, Mon, Dat__1)
                    End If
                Else
                    Str = Dat__1 & "/" & Mon & "/" & Format(Now, "yyyy")
                End If
            Else
                Str = Dat__1 & "/" & Format(Now, "MM/yyyy")
            End If
        Else
            Exit Function
        End If


        ' IsDate catches impossible dates that passed the month check, such as 31/02/2024.
        If Not (IsDate(Str)) Then
            MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            Sk_MaskDateConversion = P_Txt
        Else
            Sk_MaskDateConversion = Str
            Str = Nothing
            Year1 = Nothing
            Mon = Nothing
            Dat__1 = Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like Sk_MaskDateConversion, with two differences. A blank or zero day gives today's
    ''' date, not Nothing. A year that is not four digits is replaced by the current year, with no
    ''' DateSerial step.
    ''' </summary>
    Function Sk_MaskDateConversion1(ByRef P_Txt As Object) As Object
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim Year1 As String = String.Empty
        Dim Mon As String = String.Empty
        Dim Dat__1 As String = String.Empty

        Dat__1 = Mid(P_Txt, 1, 2)
        Mon = Mid(P_Txt, 4, 2)
        Year1 = Mid(P_Txt, 7, 4)
        Dat__1 = Val(Dat__1)
        Mon = Val(Mon)
        Year1 = Val(Year1)
        If Val(Mon) > 12 Then
            MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            Sk_MaskDateConversion1 = P_Txt
            Exit Function
        End If
        If Dat__1 = "1" Or Dat__1 = "2" Or Dat__1 = "3" Or Dat__1 = "4" Or Dat__1 = "5" Or Dat__1 = "6" Or Dat__1 = "7" Or Dat__1 = "8" Or Dat__1 = "9" Then
            Dat__1 = "0" & Dat__1
        End If
        If Mon = "1" Or Mon = "2" Or Mon = "3" Or Mon = "4" Or Mon = "5" Or Mon = "6" Or Mon = "7" Or Mon = "8" Or Mon = "9" Then
            Mon = "0" & Mon
        End If
        If Dat__1 <> "0" Then
            If Mon <> "0" Then
                If Year1 <> "0" Then
                    If Len(Year1) = 4 Then
                        Str = Dat__1 & "/" & Mon & "/" & Year1
                    Else
                        Str = Dat__1 & "/" & Mon & "/" & Format(Now, "yyyy")
                    End If
                Else
                    Str = Dat__1 & "/" & Mon & "/" & Format(Now, "yyyy")
                End If
            Else
                Str = Dat__1 & "/" & Format(Now, "MM/yyyy")
            End If
        Else
            Str = Format(Now, "dd/MM/yyyy")
        End If


        If Not (IsDate(Str)) Then
            MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            Sk_MaskDateConversion1 = P_Txt
        Else
            Sk_MaskDateConversion1 = Str
            Str = Nothing
            Year1 = Nothing
            Mon = Nothing
            Dat__1 = Nothing
        End If
    End Function
    ''' <summary>
    ''' Keypress filter: digits, the decimal point, backspace (8) and Enter (13) pass through. Any
    ''' other key becomes 0, and because Key is ByRef the caller's value is cleared as well.
    ''' </summary>
    Function valid_Entry_1(ByRef Key As Short) As Short
        On Error Resume Next
        Dim Chk_St As String = String.Empty

        Chk_St = "0123456789." & Chr(8) & Chr(13)
        If InStr(Chk_St, Chr(Key)) = 0 Then Key = 0
        valid_Entry_1 = Key
        Chk_St = Nothing
    End Function
    ''' <summary>
    ''' Returns the text before the last backslash. For example, "C:\a\b.txt" finds "\" at position
    ''' 5, strips "\b.txt" and gives "C:\a". Text with no backslash gives "".
    ''' </summary>
    Function K_Return_File_Path(ByRef K_File As Object) As String
        On Error Resume Next
        Dim K_Strp As String = String.Empty
        Dim K_Strp_1 As String = String.Empty

        If InStrRev(K_File, "\", Len(K_File)) <= 0 Then
            K_Return_File_Path = ""
            Exit Function
        End If
        K_Strp_1 = Mid(K_File, InStrRev(K_File, "\", Len(K_File)))
        K_Strp = Left(K_File, Len(K_File) - Len(K_Strp_1))

        K_Return_File_Path = K_Strp

        K_Strp = Nothing
        K_Strp_1 = Nothing
    End Function
    ''' <summary>
    ''' The tax text loses its last two characters before Val, so "18 %" becomes 18. With MRP 200,
    ''' P_Type 0 returns 36.00, the tax on the MRP. P_Type 1 gives that tax as a percent of the sale
    ''' rate: with a sale rate of 180, 36/180*100 = 20.00. Any other P_Type leaves the result unset.
    ''' </summary>
    Function Sk_MrpExcludingTax(ByRef P_Mrp As Object, ByRef P_Salerate As Object, ByRef P_Taxper As Object, Optional ByRef P_Type As Integer = 0) As Object
        On Error Resume Next
        Dim Findtax, ExTax, Taxamt As Double
        Dim Taxval As String = String.Empty
        Dim Taxlen As Integer
        Dim Taxdata As String = String.Empty

        Taxdata = P_Taxper.ToString.Trim
        Taxlen = Len(Trim(Taxdata))
        Taxlen = Taxlen - 2
        Taxval = Left(Taxdata, Taxlen)

        Taxamt = Val(P_Mrp) * Val(Taxval) / 100
        ExTax = Val(P_Mrp) - Val(Taxamt)
        Findtax = Val(Taxamt) / Val(P_Salerate) * 100
        If P_Type = 0 Then Sk_MrpExcludingTax = Format(Val(Taxamt), "########0.00")
        If P_Type = 1 Then Sk_MrpExcludingTax = Format(Val(Findtax), "########0.00")
        Taxval = Nothing
        Taxdata = Nothing
    End Function
    ''' <summary>
    ''' If P_No is not in the table yet, it comes back unchanged. If it is, the result is the first
    ''' P_Size-1 characters of P_No plus one more than the highest number read from position P_Size
    ''' of every row's field. For example, "INV0005" with P_Size 4 and a highest value of 12 gives
    ''' "INV13".
    ''' </summary>
    Function Sk_CheckAndReturn(ByRef P_No As Object, ByRef P_NoFld As Object, ByRef P_Tbable As Object, Optional ByRef P_Size As Integer = 0) As Object
        On Error Resume Next
        Dim Da As Integer
        Dim Ds As Integer
        Dim Dcri As String = String.Empty
        Dim K1 As Integer
        Dim K As Integer
        Dim Scri As String = String.Empty
        Dim SCri1 As String = String.Empty

        Dim CNs2 As ADODB.Connection = New Connection
        CNs2.Open(ADOStrcnn)

        Dim Rss As ADODB.Recordset = New Recordset

        ' Single quotes in P_No are doubled so the value stays inside the SQL string literal.
        Scri = "Select * From " & P_Tbable & " Where " & P_NoFld & " = '" & Replace(CStr(P_No), "'", "''") & "'"
        Rss.Open(Scri, CNs2, CursorTypeEnum.adOpenStatic)
        K = Rss.RecordCount
        If K > 0 Then
            If Rss IsNot Nothing Then
                ' The recordset object is closed here so the same object can be opened again for
                ' the Max query.
                Rss.Close()
            End If
            If P_Size > 0 Then
                K1 = Val(P_Size) - 1
                Dcri = Left(P_No, K1)
                Ds = P_Size
            Else
                Dcri = ""
                Ds = 1
            End If
            ' Mid and Val inside the SQL text must be supported by the database behind ADOStrcnn.
            SCri1 = "Select Max(Val(Mid(" & P_NoFld & "," & Ds & "))) from " & P_Tbable & ""
            Rss.Open(SCri1, CNs2, CursorTypeEnum.adOpenStatic)
            If Rss(0).Value <> "" Then
                Da = Rss(0).Value
            End If
            ' When the read finds no usable maximum, Da stays 0 and numbering starts at 1.
            If Val(Da) = 0 Then
                Da = 1
            Else
                Da = Da + 1
            End If
            Sk_CheckAndReturn = Dcri & Da
        Else
            Sk_CheckAndReturn = P_No
        End If
        If Rss IsNot Nothing Then
            Rss.Close()
        End If
        CNs2.Close()
        Da = Nothing
        Ds = Nothing
        Dcri = Nothing
        K1 = Nothing
        K = Nothing
        Scri = Nothing
        SCri1 = Nothing
        Rss = Nothing
    End Function
    ''' <summary>
    ''' Divides the number in P_No, from position P_Size on, by the bookno value in the first row of
    ''' parameter, rounding up. For example, 250 with a book size of 100 gives 3, while 200 gives
    ''' exactly 2. A missing, null or zero book size gives 0.
    ''' </summary>
    Function Sk_CheckDtBSize(ByRef P_No As Object, Optional ByRef P_Size As Integer = 0) As Object
        On Error Resume Next
        Dim dcri As String = String.Empty
        Dim Db As Double
        Dim K As Integer
        Dim QrySql As String = String.Empty

        Dim CNs2 As ADODB.Connection = New Connection
        CNs2.Open(ADOStrcnn)

        Dim Rss As ADODB.Recordset = New Recordset

        QrySql = "Select bookno From parameter"

        Rss.Open(QrySql, CNs2, CursorTypeEnum.adOpenStatic)
        K = Rss.RecordCount
        If K > 0 Then
            If Not IsDBNull(Rss.Fields("Bookno").Value) Then
                Db = Rss.Fields("Bookno").Value
            Else
                Db = 0
            End If
            If Db > 0 Then
                If P_Size > 0 Then
                    dcri = Mid(P_No, P_Size)
                Else
                    dcri = P_No
                End If
                Sk_CheckDtBSize = Val(dcri) / Val(Db)
                ' A whole quotient is kept as it is. Any fraction moves the result up to the next
                ' whole number.
                If Int(Sk_CheckDtBSize) = Sk_CheckDtBSize Then
                    Sk_CheckDtBSize = Fix(Sk_CheckDtBSize)
                Else
                    Sk_CheckDtBSize = Fix(Sk_CheckDtBSize) + 1
                End If
            Else
                Sk_CheckDtBSize = 0
            End If
        Else
            Sk_CheckDtBSize = 0
        End If
        If Rss IsNot Nothing Then
            Rss.Close()
        End If
        CNs2.Close()
        dcri = Nothing
        QrySql = Nothing
        Rss = Nothing
    End Function
End Module
