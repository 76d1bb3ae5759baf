' Sets the Enabled state of the buttons and flex grids inside a form's panels and group boxes. The
' state comes from each control's Tag, the rights mode P_Type, and an optional day-window check
' against the database. Buttons are recognised by their Caption or Text, and their Tag is searched
' for words such as Entry, Modify, Delete and ok. Once an Accept or Modify button is settled, the
' first top-level button whose caption contains Print, and then the first containing Q Print, are
' set to match it. The day-window check reads the logged-in operator's row from Operator and the
' latest date in a caller-named table column, both through pms.G_Con.
Imports ADODB

Partial Module JK_ModUserRightGlobalfunction
    'Complete function for setting new rights all in one
    Public Function JK_SetModifyRights(ByVal P_Frm As Object, Optional ByVal P_Type As Long = 0, Optional ByVal R_LastModify As Boolean = False, Optional ByVal invDate As Date = #12:00:00 AM#, Optional Dfd As String = "", Optional Tbl As String = "")
        ' Errors from late-bound member access, such as a Caption that a control lacks, or from
        ' the database are swallowed and execution moves to the next statement, so one failing
        ' control does not stop the scan.
        On Error Resume Next
        Dim cVar, cVar2, tr, frmItem
        ' Only controls sitting directly inside a top-level Panel or GroupBox are handled; buttons
        ' placed straight on the form or nested deeper keep whatever state they already had.
        For Each tr In P_Frm.Controls
            frmItem = Nothing
            If TypeOf tr Is Panel Or TypeOf tr Is GroupBox Then

                For Each cVar In tr.Controls
                    If TypeOf cVar Is Button Then
                        frmItem = cVar.Tag

                        ' Accept is recognised by its caption, its exact text, or text whose first
                        ' six characters fold to ACCEPT, so a button reading "Accept All" also
                        ' matches.
                        If cVar.Caption = "&Accept" Or cVar.Text = "Accept" Or (LTrim(RTrim(UCase(Left(cVar.Text, 6)))) = "ACCEPT") Then
                            ' A Tag containing Entry makes the button depend on P_Type: 0 disables
                            ' it and any other value enables it. Without that word in the Tag, the
                            ' Accept button is enabled.
                            If (InStr(frmItem, "Entry") > 0) Then
                                If P_Type = 0 Then
                                    cVar.Enabled = False
                                Else
                                    cVar.Enabled = True
                                End If
                            Else
                                cVar.Enabled = True
                            End If
                            ' Copies the Accept state onto the first top-level button whose
                            ' caption contains Print, and Exit For stops after that one match.
                            ' Because "Q Print" also contains "Print", that button may be the one
                            ' picked if it comes first in the collection.
                            If InStr(cVar.Text, "Accept") > 0 Then
                                For Each cVar2 In P_Frm.Controls
                                    If TypeOf cVar2 Is Button Then
                                        If InStr(cVar2.Caption, "Print") > 0 Then
                                            If cVar.Enabled = True Then
                                                cVar2.Enabled = True
                                                Exit For
                                            Else
                                                cVar2.Enabled = False
                                                Exit For
                                            End If

                                        End If
                                    End If
                                Next
                            End If
                            ' Same copy for the first top-level button whose caption contains Q
                            ' Print, so the print buttons follow the Accept button.
                            If InStr(cVar.Text, "Accept") > 0 Then
                                For Each cVar2 In P_Frm.Controls
                                    If TypeOf cVar2 Is Button Then
                                        If InStr(cVar2.Caption, "Q Print") > 0 Then
                                            If cVar.Enabled = True Then
                                                cVar2.Enabled = True
                                                Exit For
                                            Else
                                                cVar2.Enabled = False
                                                Exit For
                                            End If

                                        End If
                                    End If
                                Next
                            End If
                        Else

                            ' Modify, Ok, and any text containing PRINT or DELETE send the button
                            ' into the rights checks below; every other button is left as it was.
                            Dim tmpModify = cVar.Caption = "&Modify" Or cVar.text = "Modify" Or cVar.Text = "&Ok" Or cVar.Text = "Ok" Or (UCase(Left(cVar.Text, 6)) = "MODIFY")
                            Dim tmpPrint = tmpModify Or (InStr(UCase(cVar.Text), "PRINT") > 0) Or (InStr(cVar.Caption, "PRINT") > 0)
                            If tmpPrint Or (InStr(UCase(cVar.Text), "DELETE") > 0) Then
                                ' When both the Tag and the text contain Modify, P_Type 0 disables
                                ' the button and any other value enables it.
                                If (InStr(frmItem, "Modify") > 0 And InStr(cVar.Text, "Modify") > 0) Then
                                    If (InStr(frmItem, "Modify") > 0) Then
                                        If P_Type = 0 Then
                                            cVar.Enabled = False
                                        Else
                                            cVar.Enabled = True
                                        End If
                                    Else
                                        cVar.Enabled = True
                                    End If

                                End If
                                ' A Q Print button whose Tag contains Modify follows P_Type the
                                ' same way: 0 disables it, anything else enables it.
                                If (InStr(frmItem, "Modify") > 0 And InStr(cVar.Text, "Q Print") > 0) Then
                                    If (InStr(frmItem, "Modify") > 0) Then
                                        If P_Type = 0 Then
                                            cVar.Enabled = False
                                        Else
                                            cVar.Enabled = True
                                        End If
                                    Else
                                        cVar.Enabled = True
                                    End If

                                End If
                                ' A Delete button whose Tag contains Delete ends up disabled
                                ' whatever P_Type is.
                                If (InStr(frmItem, "Delete") > 0) And InStr(cVar.Text, "Delete") > 0 Then
                                    If (InStr(frmItem, "Delete") > 0) Then
                                        If P_Type = 0 Then
                                            cVar.Enabled = False
                                        Else
                                            cVar.Enabled = False
                                        End If
                                    Else
                                        cVar.Enabled = True
                                    End If

                                End If
                                ' Matches a lowercase ok in both Tag and text, then follows
                                ' P_Type: 0 disables the button and other values enable it.
                                If (InStr(frmItem, "ok") > 0) And InStr(cVar.Text, "ok") > 0 Then
                                    If (InStr(frmItem, "ok") > 0) Then
                                        If P_Type = 0 Then
                                            cVar.Enabled = False
                                        Else
                                            cVar.Enabled = True
                                        End If
                                    Else
                                        cVar.Enabled = True
                                    End If

                                End If
                                ' Overrides the Modify result set above. A Modify button stays
                                ' enabled only when the caller passes R_LastModify True and its
                                ' Tag lacks Modify; every other combination disables it.
                                If InStr(cVar.Text, "Modify") > 0 Then
                                    If R_LastModify = True And InStr(frmItem, "Modify") = 0 Then
                                        cVar.Enabled = True
                                    Else
                                        cVar.Enabled = False

                                    End If
                                End If

                                ' Copies the Modify state to the first top-level Q Print button
                                ' and then to the first Print button. This runs before the
                                ' day-window check below, so those buttons reflect the state as it
                                ' stands before that check may change it.
                                If InStr(cVar.Text, "Modify") > 0 Then
                                    For Each cVar2 In P_Frm.Controls
                                        If TypeOf cVar2 Is Button Then
                                            If InStr(cVar2.Caption, "Q Print") > 0 Then
                                                If cVar.Enabled = True Then
                                                    cVar2.Enabled = True
                                                    Exit For
                                                Else
                                                    cVar2.Enabled = False
                                                    Exit For
                                                End If
                                            End If
                                        End If

                                    Next
                                End If
                                If InStr(cVar.Text, "Modify") > 0 Then
                                    For Each cVar2 In P_Frm.Controls
                                        If TypeOf cVar2 Is Button Then
                                            If InStr(cVar2.Caption, "Print") > 0 Then
                                                If cVar.Enabled = True Then
                                                    cVar2.Enabled = True
                                                    Exit For
                                                Else
                                                    cVar2.Enabled = False
                                                    Exit For
                                                End If
                                            End If
                                        End If

                                    Next
                                End If
                                ' The day-window check runs only for a Modify button whose Tag
                                ' lacks Modify and when the column name Dfd is non-blank.
                                ' R_LastModify is not tested here, so this step can re-enable a
                                ' button that the step above disabled.
                                If InStr(cVar.Text, "Modify") > 0 And Len(LTrim(RTrim(Dfd))) > 0 And InStr(frmItem, "Modify") = 0 Then
                                    Dim Rs As New ADODB.Recordset
                                    Dim txt As String = String.Empty
                                    Dim InvModifyDate As Date
                                    Dim Nfd As Integer
                                    ' Single quotes in the login name are doubled so the name
                                    ' stays a single SQL string literal.
                                    Rs.Open("select * from Operator where UserName ='" & Replace(pms.LoginOperator, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    If Rs.RecordCount > 0 Then
                                        ' Only operators flagged LastDaysmodify get the window;
                                        ' NoOfDays holds the allowed span in days.
                                        If Rs.Fields("LastDaysmodify").Value = True Then
                                            Dim Rs1 As New ADODB.Recordset
                                            Nfd = Rs.Fields("NoOfDays").Value
                                            ' Dfd and Tbl go into the SQL text as given, and the
                                            ' query returns the largest value of that column
                                            ' across the whole table.
                                            Rs1.Open("select max(" & Dfd & ") from " & Tbl, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                            ' A NULL maximum, as from an empty table, leaves txt
                                            ' empty, so IsDate fails and the button keeps the
                                            ' state it already had.
                                            If IsDBNull(Rs1.Fields(0).Value) Then
                                                txt = ""
                                            Else
                                                txt = Rs1.Fields(0).Value
                                            End If
                                            If Rs1 IsNot Nothing Then
                                                Rs1.Close()
                                            End If
                                            If IsDate(txt) = True Then
                                                ' Skipped when invDate is left at its default
                                                ' midnight value or NoOfDays is 0 or less.
                                                If invDate <> #12:00:00 AM# And IsDate(invDate) And Nfd > 0 Then
                                                    If Rs.Fields("ActiveFromInvDate").Value = True Then
                                                        InvModifyDate = txt
                                                        ' Counts inclusive days from invDate to the latest
                                                        ' stored date. For example, if the latest date is 3
                                                        ' days after invDate the span is 4, so NoOfDays 5
                                                        ' enables the button and NoOfDays 3 disables it.
                                                        Dim tmpdiffDate = CInt(DateDiff("d", CDate(invDate), InvModifyDate) + 1)
                                                        If Nfd >= tmpdiffDate Then
                                                            cVar.Enabled = True
                                                        Else
                                                            cVar.Enabled = False
                                                        End If
                                                    ElseIf (Rs.Fields("ActiveFromCurDate").Value = True) Then

                                                        InvModifyDate = txt
                                                        ' Measures from invDate to today instead of to the
                                                        ' stored date. ActiveFromInvDate wins when both
                                                        ' flags are set, and with neither flag set the
                                                        ' button is not changed.
                                                        Dim tmpdiffDate = CInt(DateDiff("d", CDate(invDate), Now.Date) + 1)
                                                        If Nfd >= tmpdiffDate Then
                                                            cVar.Enabled = True
                                                        Else
                                                            cVar.Enabled = False
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' Rs is closed here only on the path where the operator
                                        ' row was found.
                                        If Not Rs Is Nothing Then
                                            Rs.Close()
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Else
                        ' Flex grids tagged Entry or Modify follow P_Type: 0 disables them and any
                        ' other value enables them. All other grids are enabled.
                        If TypeOf cVar Is MSHierarchicalFlexGridLib.MSHFlexGrid Then
                            frmItem = cVar.Tag
                            If InStr(frmItem, "Entry") > 0 Or InStr(frmItem, "Modify") > 0 Then
                                If P_Type = 0 Then
                                    cVar.Enabled = False
                                Else
                                    cVar.Enabled = True
                                End If
                            Else
                                cVar.Enabled = True
                            End If
                        End If
                    End If

                Next
            End If

        Next

    End Function
End Module
