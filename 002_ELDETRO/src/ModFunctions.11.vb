' Lets a text box step through prefixed serial numbers stored in a DAO table with the keyboard.
' The function checks the pressed key, splits the box text into the given prefix and its numeric
' tail, and queries for the nearest lower or higher number with the same prefix. It writes the
' chosen value back into the box. An optional date field orders candidates by date first and, with
' a flag from the rights check, limits which row is accepted; Insert asks a series generator for a
' new number instead.
Imports ADODB
Imports System.Data.OleDb

Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Drawing.Printing
Imports ELDETRO.LOGINModule
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Management
Imports System.Math


Partial Module ModFunctions

    ''' <summary>
    ''' KeyCode, the text box and the prefix drive the search; Fd1 is the serial column, Tbl the
    ''' table, Dfd an optional date column. P_Insert = 0 allows the Insert key, and P_SearchAll
    ''' non-zero with a blank prefix switches to a full scan of the table.
    ''' </summary>
    Function SK_PrevMultiStrSnoDAO_SALE_1(ByRef KeyCode As Short, ByRef P_Nbox As TextBox, ByRef P_Prf As String, ByRef Fd1 As String, ByRef Fd2 As String, ByRef Tbl As String, ByRef P_Db As Access.Dao.Database, Optional ByRef P_Date As Object = Nothing, Optional ByRef Dfd As String = "", Optional ByRef P_Startno As Integer = 0, Optional ByRef P_Insert As Integer = 0, Optional ByRef P_SearchAll As Integer = 0) As Object
        ' Any failing step is skipped and execution goes on at the next line, for example MoveLast
        ' on an empty recordset or CDate on a Null date.
        On Error Resume Next
        Dim RSTPREV As Access.Dao.Recordset
        Dim PRSTPREV As Object
        Dim Count As Object
        Dim ADR As Object
        Dim MdtFound As Boolean = False

        Dim Dt1 As Object
        Dim Dt2 As Object
        Dim ReadData As Object
        Dim Rdata2 As Object
        Dim Prf1 As Object
        Dim srno As Object
        Dim srnostart As Object
        Dim srnolen As Object
        Dim Prf As Object

        ' The rights check may replace KeyCode, which decides every branch below, and it can set
        ' MdtFound through its ByRef argument.
        KeyCode = Sk_RightsKeyValidate(P_Nbox.FindForm, KeyCode, MdtFound)

        ' Worked example: prefix "INV" and box text "INV25" give Prf = 3, srno = "INV*", srnostart
        ' = 4, Prf1 = 5 and srnolen = Right("INV25", 2) = "25", so the queries compare the numeric
        ' part against 25.
        Prf = Len(Trim(P_Prf))
        srno = Replace(P_Prf, "'", "''") & "*"

        srnostart = Len(Trim(P_Prf)) + 1
        Prf1 = Len(Trim(P_Nbox.Text))
        srnolen = Right(P_Nbox.Text, Prf1 - Prf)
        ' Start Searching
        If KeyCode = Keys.PageUp Or KeyCode = Keys.Up Then
            ' Prefix mode: the number after the prefix is read with Val(Mid(...)), so "INV7" and
            ' "INV07" both count as 7.
            If LTrim(RTrim(P_Prf)) <> "" Or P_SearchAll = 0 Then
                If LTrim(RTrim(Dfd)) <> "" Then
                    ' For Up, the rows below the current number are sorted descending by date,
                    ' then length, then text. Sorting by length first keeps digit strings in
                    ' numeric order, so the first of the Top 10 is the nearest lower number, e.g.
                    ' INV24 for INV25.
                    RSTPREV = P_Db.OpenRecordset("Select Top 10 [" & Fd1 & "]," & Dfd & ",Max(" & Dfd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & srno & "' And Val(mid([" & Fd1 & "]," & srnostart & "))" & " < (" & Val(srnolen) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & " DESC,Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC")
                Else
                    RSTPREV = P_Db.OpenRecordset("Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & srno & "' And Val(mid([" & Fd1 & "]," & srnostart & "))" & " < (" & Val(srnolen) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC")
                End If
                ' PageUp jumps to the tenth nearest row, up to ten numbers back, instead of the
                ' adjacent one.
                If KeyCode = Keys.PageUp Then RSTPREV.MoveLast()
            Else
                If LTrim(RTrim(Dfd)) <> "" Then
                    RSTPREV = P_Db.OpenRecordset("Select [" & Fd1 & "]," & Dfd & ",Max(" & Dfd & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & srno & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & "")
                Else
                    ' Full-scan mode: the whole prefix match is loaded in ascending order, and the
                    ' cursor is placed on the current text with FindFirst.
                    RSTPREV = P_Db.OpenRecordset("Select * From " & Tbl & " Where " & Fd1 & " Like '" & srno & "' Order By Len(" & Fd1 & ")," & Fd1 & "")
                End If

                Dt1 = RSTPREV.RecordCount
                ADR = Replace(P_Nbox.Text, "'", "''") & "*"
                RSTPREV.FindFirst(Fd1 & " Like '" & ADR & "'")
                If KeyCode = Keys.PageUp Then
                    ' PageUp walks back at most ten rows, stopping early at BOF.
                    While RSTPREV.BOF = False
                        Count = Count + 1

                        RSTPREV.MovePrevious()
                        If Count = 10 Then Exit While
                    End While
                Else
                    ' Up steps back one row; if the cursor sits at EOF it moves to the last row
                    ' instead.
                    If RSTPREV.EOF = False Then
                        RSTPREV.MovePrevious()
                    Else
                        RSTPREV.MoveLast()
                    End If
                End If
            End If
            ' When a date column is used and MdtFound is True, a row is taken only if its date
            ' equals its grouped Max date. In every case the value must be non-empty and start
            ' with the prefix, compared case-insensitively, before it replaces the box text.
            If RSTPREV.EOF = False Then

                If LTrim(RTrim(Dfd)) <> "" Then
                    ReadData = RSTPREV.Fields(Dfd).Value
                    Rdata2 = RSTPREV.Fields("Mdt").Value
                    If MdtFound = True And CDate(ReadData) = CDate(Rdata2) Then
                        If RSTPREV.Fields(Fd1).Value <> "" Then
                            If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                                P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                            End If
                        End If
                    Else
                        If MdtFound = False Then
                            If RSTPREV.Fields(Fd1).Value <> "" Then
                                If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                                    P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                                End If
                            End If

                        End If
                    End If
                Else
                    If RSTPREV.Fields(Fd1).Value <> "" Then
                        If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                            P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                        End If
                    End If
                End If
            End If
            ' The recordset is closed whether or not a value was copied.
            RSTPREV.Close()
        ElseIf KeyCode = Keys.PageDown Or KeyCode = Keys.Down Then
            If LTrim(RTrim(P_Prf)) <> "" Or P_SearchAll = 0 Then
                If LTrim(RTrim(Dfd)) <> "" Then
                    ' Down mirrors Up: rows with a higher numeric part are sorted ascending, so
                    ' the first row is the nearest higher number, e.g. INV26 for INV25.
                    RSTPREV = P_Db.OpenRecordset("Select Top 10 [" & Fd1 & "]," & Dfd & ",Max(" & Dfd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & srno & "' And Val(mid([" & Fd1 & "]," & srnostart & "))" & " > (" & Val(srnolen) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len([" & Fd1 & "]),[" & Fd1 & "]")
                Else
                    RSTPREV = P_Db.OpenRecordset("Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & srno & "' And Val(mid([" & Fd1 & "]," & srnostart & "))" & " > (" & Val(srnolen) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]),[" & Fd1 & "]")
                End If
                ' PageDown lands on the tenth nearest higher row, or on the last one if fewer than
                ' ten exist.
                If KeyCode = Keys.PageDown Then RSTPREV.MoveLast()
            Else
                If LTrim(RTrim(Dfd)) <> "" Then
                    RSTPREV = P_Db.OpenRecordset("Select [" & Fd1 & "]," & Dfd & ",Max(" & Dfd & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & srno & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & "")
                Else
                    RSTPREV = P_Db.OpenRecordset("Select * From " & Tbl & " Where " & Fd1 & " Like '" & srno & "' Order By Len(" & Fd1 & ")," & Fd1 & "")
                End If

                ADR = Replace(P_Nbox.Text, "'", "''") & "*"
                RSTPREV.FindFirst(Fd1 & " Like '" & ADR & "'")
                If KeyCode = Keys.PageDown Then
                    ' PageDown walks forward at most ten rows from the found position, stopping
                    ' early at EOF.
                    While RSTPREV.EOF = False
                        Count = Count + 1

                        RSTPREV.MoveNext()
                        If Count = 10 Then Exit While
                    End While
                Else
                    ' Down moves forward one row; the EOF test below then decides whether anything
                    ' is copied.
                    If RSTPREV.EOF = False Then RSTPREV.MoveNext()
                End If
            End If
            ' The same acceptance rules as for Up apply here: the date match when MdtFound is
            ' True, a non-empty value, and a case-insensitive prefix match.
            If RSTPREV.EOF = False Then

                If LTrim(RTrim(Dfd)) <> "" Then
                    ReadData = RSTPREV.Fields(Dfd).Value
                    Rdata2 = RSTPREV.Fields("Mdt").Value
                    If MdtFound = True And CDate(ReadData) = CDate(Rdata2) Then
                        If RSTPREV.Fields(Fd1).Value <> "" Then
                            If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                                P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                            End If
                        End If
                    Else
                        If MdtFound = False Then
                            If RSTPREV.Fields(Fd1).Value <> "" Then
                                If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                                    P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                                End If
                            End If

                        End If
                    End If
                Else
                    If RSTPREV.Fields(Fd1).Value <> "" Then
                        If UCase(Left(RSTPREV.Fields(Fd1).Value, Prf)) = UCase(P_Prf) Then
                            P_Nbox.Text = RSTPREV.Fields(Fd1).Value
                        End If
                    End If
                End If
            End If
            RSTPREV.Close()
        ElseIf KeyCode = Keys.Insert Then
            ' The generator gets fixed arguments here, including today's date as dd/MM/yyyy,
            ' rather than this function's Tbl, Fd1 or prefix.
            If P_Insert = 0 Then P_Nbox.Text = SK_NewMultiSeriesNoDAO_SALE("", "Sno", "Invmaxno", P_Db, Format(Today(), "dd/MM/yyyy"), "Invdate", 0, "", "")
        Else
            PRSTPREV = New Recordset
            If LTrim(RTrim(Dfd)) <> "" Then
                ' Any other key looks up the exact text typed, with apostrophes doubled so the
                ' quoted literal stays intact. The date and Mdt values are read only when at least
                ' one row comes back, and the text box is left unchanged.
                RSTPREV = P_Db.OpenRecordset("Select [" & Fd1 & "]," & Dfd & ",Max(" & Dfd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] = '" & Replace(P_Nbox.Text, "'", "''") & "' Group By [" & Fd1 & "]," & Dfd & "")
                Dt2 = RSTPREV.RecordCount
                If Dt2 > 0 Then
                    ReadData = RSTPREV.Fields(Dfd).Value
                    Rdata2 = RSTPREV.Fields("Mdt").Value
                    If MdtFound = True And CDate(ReadData) <> CDate(Rdata2) Then
                    ElseIf MdtFound = True And CDate(ReadData) = CDate(Rdata2) Then
                    ElseIf MdtFound = False Then
                    Else
                    End If
                Else
                End If
                RSTPREV.Close()
            End If
        End If
    End Function


End Module
