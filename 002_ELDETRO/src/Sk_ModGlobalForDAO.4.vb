' Handles navigation keys in a serial-number text box whose values share a fixed prefix, reading
' neighbouring numbers from a DAO table and writing the chosen one back into the box. Up and Down
' step to the nearest lower or higher number, Prior and Next jump about ten rows, Insert asks a
' series generator for a new number, and any other key looks up the typed number as it stands.
' When a date field is given, each found row's date is compared with the latest date under the
' prefix. That comparison, together with oneselect as it stands after Sk_RightsKeyValidate_DAO,
' decides whether the box is updated and which arguments go to Sk_SetModifyRights.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Vbe.Interop.Forms
Imports System.Math
Imports Microsoft.Office.Interop.Access
Imports System.Runtime.InteropServices
Imports PmsDatenrV2
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Module Sk_ModGlobalForDAO

    ''' <summary>
    ''' KeyCode is passed by reference and is replaced by the rights check's result before any
    ''' branch is chosen. P_Prf is the series prefix, Fd1 the number column, Dfd an optional date
    ''' column and Tbl the table.
    ''' </summary>
    Function SK_PrevMultiStrSnoDAO(ByRef KeyCode As Object, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Prf As String, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Dao.Database, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "", Optional ByVal P_Startno As Integer = 0, Optional ByVal P_Insert As Integer = 0, Optional ByVal P_SearchAll As Integer = 0, Optional ByVal asCheckCSNO As Boolean = False, Optional ByVal WindowId As String = "")

        ' Every runtime error resumes at the next statement, so a failed query or missing field
        ' does not stop the function; later steps run with whatever Rs1, Dtacode and Mdt already
        ' hold.
        On Error GoTo locerr
        Dim Rs1 As Dao.Recordset
        Dim Dtacode As String = String.Empty
        Dim Pckval, Dt As Object
        Dim Dtab As String = String.Empty
        Dim Mdt As String = String.Empty
        Dim Sqlstr As String = String.Empty
        Dim Crcnt As Integer
        Dim Mdtcmd As String = String.Empty
        Dim Mloc, Lc As Integer
        Dim Pck, Dval As String
        Dim prfcnt As Integer
        Dim Srno1 As Integer
        Dim prefx As String = String.Empty
        Dim oneselect As Boolean
        Dim Lcnt As Integer
        Dim Crs1, Crs2, CrSelct, Crs3, Crs4 As String
        Dim Crcnt1 As Integer
        Dim Dcount As Integer
        Dim PrfSelct As String = String.Empty
        Dim SelctAll As String = String.Empty

        oneselect = False
        ' The branches below use the key as returned here, and oneselect as it stands after this
        ' call chooses the rights path.
        KeyCode = Sk_RightsKeyValidate_DAO(P_Nbox.FindForm, KeyCode, P_Db, oneselect)
        prfcnt = P_Prf.Trim.Length
        prefx = P_Prf & "*"
        Srno1 = P_Prf.Trim.Length + 1
        Lc = P_Nbox.Text.Trim.Length
        ' Dval is the part after the prefix. For prefix "INV" and text "INV0045", Lc is 7 and
        ' prfcnt is 3, so Right keeps "0045". Srno1 is 4, where Mid starts reading that part in
        ' the SQL.
        Dval = Microsoft.VisualBasic.Right(P_Nbox.Text, Lc - prfcnt)

        ' This subquery gives the latest date among all rows under the prefix, and each found row
        ' is compared with it. The "*" added to prefx is the Access Like wildcard.
        Mdtcmd = "Select Max(" & Dfd & ") From " & Tbl & " Where " & Fd1 & " Like '" & prefx & "'"

        If KeyCode = Keys.Prior Or KeyCode = Keys.Up Then

            ' With a prefix, or when P_SearchAll is 0, neighbours are found by numeric comparison
            ' in SQL. Otherwise the whole series is loaded and walked from the current text.
            If P_Prf.ToString.Trim <> "" Or P_SearchAll = 0 Then

                If LTrim(RTrim(Dfd)) <> "" Then

                    ' Rows below the current number come back newest date first, then longest and
                    ' highest number first, so the first row is the nearest lower number. For 45
                    ' that is 44 if it exists. Top 10 caps the page jump.
                    Sqlstr = "Select Top 10 [" & Fd1 & "]," & Dfd & ",(" & Mdtcmd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & prefx & "' And Val(mid([" & Fd1 & "]," & Srno1 & ")) < (" & Val(Dval) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & " DESC,Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC"
                Else
                    Sqlstr = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & prefx & "' And Val(mid([" & Fd1 & "]," & Srno1 & ")) < (" & Val(Dval) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC"

                End If
                Rs1 = P_Db.OpenRecordset(Sqlstr)
                ' Prior moves to the tenth row of that result, or to its last row when fewer
                ' exist, giving a page jump instead of a single step.
                If KeyCode = Keys.Prior Then
                    Rs1.MoveLast()
                End If
            Else
                If Dfd.Trim <> "" Then
                    ' Sorting by length before value keeps numbers without leading zeros in
                    ' numeric order, for example "INV9" before "INV10".
                    Dtab = "Select [" & Fd1 & "]," & Dfd & ",(" & Mdtcmd & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & prefx & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & ""
                Else
                    Dtab = "Select * From " & Tbl & " Where " & Fd1 & " Like '" & prefx & "' Order By Len(" & Fd1 & ")," & Fd1 & ""
                End If
                Rs1 = P_Db.OpenRecordset(Dtab)
                Dt = Rs1.RecordCount
                Pck = Replace(P_Nbox.Text, "'", "''") & "*"
                ' Single quotes are doubled so the typed text can sit inside the Like literal. The
                ' search targets the first row that starts with the current text.
                Rs1.FindFirst("" & Fd1 & " Like '" & Pck & "'")
                If KeyCode = Keys.Prior Then

                    ' Steps back up to ten rows, stopping early when the cursor passes the first
                    ' row.
                    Do While Not Rs1.BOF
                        Dcount = Dcount + 1
                        Rs1.MovePrevious()
                        If Dcount = 10 Then Exit Do
                    Loop

                Else

                    ' Steps back one row; a cursor past the end is moved to the last row instead.
                    If Not Rs1.EOF Then

                        Rs1.MovePrevious()

                    Else
                        Rs1.MoveLast()

                    End If
                End If
            End If
            ' Nothing is written when the cursor is past the end, for example when the query
            ' returned no rows.
            If Not (Rs1.EOF) Then
                If LTrim(RTrim(Dfd)) <> "" Then

                    Dtacode = Rs1.Fields(Dfd & "").Value
                    Mdt = Rs1.Fields("Mdt").Value
                    ' With oneselect set, only a row dated on the latest date is shown and passed
                    ' on with 1 and True. A row from an earlier date leaves both the box and the
                    ' rights unchanged. Without oneselect, rights are set with 0 and False.
                    If oneselect = True And CDate(Dtacode) = CDate(Mdt) Then

                        If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                            ' The text is replaced only when the value begins with the prefix,
                            ' compared case-insensitively, so a row from another series never
                            ' lands in the box.
                            If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then

                                P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                            End If
                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Dtacode, Dfd, Tbl, oneselect)
                    ElseIf oneselect = True And CDate(Dtacode) <> CDate(Mdt) Then

                    ElseIf oneselect = False Then

                        If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                            If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then
                                P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                            End If

                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Dtacode, Dfd, Tbl, oneselect)

                    End If


                Else
                    If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                        If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then
                            P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                        End If
                    End If
                End If

            End If
            Rs1.Close()

        ElseIf KeyCode = Keys.Next Or KeyCode = Keys.Down Then

            If P_Prf.Trim <> "" Or P_SearchAll = 0 Then
                If Dfd.Trim <> "" Then

                    ' Mirrors the Up query: numbers above the current one, oldest date first and
                    ' then ascending, so the first row is the nearest higher number.
                    PrfSelct = "Select Top 10 [" & Fd1 & "]," & Dfd & ",(" & Mdtcmd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & prefx & "' And Val(mid([" & Fd1 & "]," & Srno1 & ")) > (" & Val(Dval) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len([" & Fd1 & "]),[" & Fd1 & "]"
                Else
                    PrfSelct = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & prefx & "' And Val(mid([" & Fd1 & "]," & Srno1 & ")) > (" & Val(Dval) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]),[" & Fd1 & "]"

                End If

                Rs1 = P_Db.OpenRecordset(PrfSelct)
                ' Next jumps to the tenth row of that result, or to its last row when fewer exist.
                If KeyCode = Keys.Next Then
                    Rs1.MoveLast()
                End If
            Else
                If Dfd.Trim <> "" Then
                    SelctAll = "Select [" & Fd1 & "]," & Dfd & ",(" & Mdtcmd & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & prefx & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & ""
                Else
                    SelctAll = "Select * From " & Tbl & " Where " & Fd1 & " Like '" & prefx & "' Order By Len(" & Fd1 & ")," & Fd1 & ""
                End If
                Rs1 = P_Db.OpenRecordset(SelctAll)
                Pck = Replace(P_Nbox.Text, "'", "''") & "*"
                Rs1.FindFirst("" & Fd1 & " Like '" & Pck & "'")
                If KeyCode = Keys.Next Then
                    ' Walks forward up to ten rows from the matched row, stopping at the end of
                    ' the list.
                    Do While Not Rs1.EOF
                        Dcount = Dcount + 1
                        Rs1.MoveNext()
                        If Dcount = 10 Then Exit Do
                    Loop
                Else
                    If Not Rs1.EOF Then
                        Rs1.MoveNext()

                    End If

                End If
            End If

            ' The row reached going down gets the same date and prefix checks as in the Up branch.
            If Not (Rs1.EOF) Then
                If Dfd.Trim <> "" Then

                    Dtacode = Rs1.Fields(Dfd & "").Value
                    Mdt = Rs1.Fields("Mdt").Value
                    If oneselect = True And CDate(Dtacode) = CDate(Mdt) Then
                        If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                            If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then
                                P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                            End If
                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Dtacode, Dfd, Tbl, oneselect)
                    ElseIf oneselect = True And CDate(Dtacode) <> CDate(Mdt) Then

                    ElseIf oneselect = False Then

                        If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                            If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then
                                P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                            End If

                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Dtacode, Dfd, Tbl, oneselect)

                    End If

                Else
                    If Not Rs1.Fields(Fd1 & "").Value.ToString = "" Then
                        If UCase(Microsoft.VisualBasic.Left(Rs1.Fields(Fd1 & "").Value, prfcnt)) = UCase(P_Prf) Then
                            P_Nbox.Text = Rs1.Fields(Fd1 & "").Value

                        End If
                    End If

                End If

            End If
            Rs1.Close()

        Else
            If KeyCode = Keys.Insert Then

                ' A nonzero P_Insert makes Insert do nothing.
                If P_Insert = 0 Then
                    If asCheckCSNO = False Then
                        P_Nbox.Text = SK_NewMultiSeriesNoDAO(P_Prf, Fd1, Tbl, P_Db, P_Date, Dfd, P_Startno, WindowId)
                    Else
                        ' With asCheckCSNO the number comes from the series variant on the csno
                        ' column with "SeriesName", using pms.Db rather than P_Db.
                        P_Nbox.Text = SK_NewMultiSeriesNoDAO_Series(P_Prf, "csno", Tbl, pms.Db, P_Date, Dfd, "SeriesName", 0, WindowId)
                    End If
                    ' A freshly generated number has no stored row, so rights are reset with
                    ' Date.MinValue and empty field and table names.
                    Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, "", "", False)
                End If

            Else

                If Dfd.Trim <> "" Then

                    ' Any other key looks up the exact text typed. Rights are then set from that
                    ' row's date compared with the latest date, as in the navigation branches, but
                    ' the box keeps what was typed.
                    Crs4 = "Select [" & Fd1 & "]," & Dfd & ",(" & Mdtcmd & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] = '" & Replace(P_Nbox.Text, "'", "''") & "' Group By [" & Fd1 & "]," & Dfd & ""

                    Rs1 = P_Db.OpenRecordset(Crs4)

                    Crcnt = CType(Rs1.RecordCount, Integer)


                    If Crcnt > 0 Then

                        Dtacode = Rs1.Fields(Dfd & "").Value
                        Mdt = Rs1.Fields("Mdt").Value
                        If oneselect = True And CDate(Dtacode) <> CDate(Mdt) Then

                            Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Dtacode, Dfd, Tbl, oneselect)

                        ElseIf oneselect = True And CDate(Dtacode) = CDate(Mdt) Then

                            Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Dtacode, Dfd, Tbl, oneselect)

                        ElseIf oneselect = False Then

                            Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Dtacode, Dfd, Tbl, oneselect)

                        End If
                    Else

                        ' A number not found in the table resets rights as for a new entry.
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Date.MinValue, "", "", False)


                    End If

                    Rs1.Close()

                Else
                    ' Without a date field there is nothing to compare, so the function returns
                    ' without touching the rights.
                    Exit Function
                End If


            End If


        End If

        Exit Function
locerr:
        Resume Next
    End Function

End Module
