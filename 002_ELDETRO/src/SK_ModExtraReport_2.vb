''' <summary>
''' Helpers for report forms: closing a form, listing the columns two tables share, and turning list
''' box entries into compact text. Sk_TblSameFld reads both tables' field lists through the given
''' connection and returns matching names joined by commas. Sk_ListItemsAsString uses the selected
''' items, or every item when none is selected, and splits each into a text prefix and a trailing
''' number. Runs of consecutive numbers with the same prefix collapse to "first To last", or the
''' result is just the first and last items used.
''' </summary>
Module SK_ModExtraReport_2
    Sub Unload(ByVal frm)
        frm.close()
    End Sub

    Function Sk_TblSameFld(ByRef P_Tbl1 As Object, ByRef P_Tbl2 As Object, ByRef P_Con As ADODB.Connection)
        ' Errors are suppressed, so a failed open or field read skips statements instead of
        ' raising.
        On Error Resume Next
        Dim Lp1 As ADODB.Recordset = New ADODB.Recordset
        Dim Lp2 As ADODB.Recordset = New ADODB.Recordset
        Dim I1, I2, T1, T2, I, J, F1, F2, LStr
        Dim LFld As Object

        LStr = ""
        Lp1.Open("Select * From " & P_Tbl1 & "", P_Con, 3, -1)
        Lp2.Open("Select * From " & P_Tbl2 & "", P_Con, 3, -1)

        For I = 0 To Lp1.Fields.Count - 1
            I1 = Lp1.Fields(I).Name
            T1 = Lp1.Fields(I).Type
            ' Only the first table's type is remapped, so its type-202 columns match type-5
            ' columns in the second table.
            If T1 = 202 Then T1 = 5
            For J = 0 To Lp2.Fields.Count - 1
                I2 = Lp2.Fields(J).Name
                T2 = Lp2.Fields(J).Type
                If UCase(I1) = UCase(I2) Then
                    If Val(T1) = Val(T2) Then
                        If LStr = "" Then
                            LStr = I1
                        Else
                            LStr = LStr & "," & I1
                        End If
                        ' Stopping at the first match adds each field of the first table at most
                        ' once.
                        Exit For
                    End If
                End If
            Next J
        Next I
        Sk_TblSameFld = LStr
        Lp1.Close()
        Lp2.Close()
    End Function
    Function Sk_ListItemsAsString(ByRef P_lst As Object, Optional ByRef P_RTYPE As Integer = 0)
        On Error Resume Next
        Dim I, IC, N, LStr, TStr, LSt, LEn, LLE, OL, LastI
        Dim LSTR1, LPrev, LFrom, LLast
        LStr = ""
        TStr = ""
        LSt = 0
        ' A single selected item switches the function to selected-only mode; with none selected
        ' every entry is used.
        For I = 0 To P_lst.ListCount - 1
            If P_lst.Selected(I) = True Then
                LSt = 5
                Exit For
            End If
        Next
        For I = 0 To P_lst.ListCount - 1
            If LSt = 0 Or P_lst.Selected(I) = True Then
                If TStr = "" Then
                    TStr = P_lst.List(I)
                End If

                ' Appending "1" and reversing lets Val read the trailing digits while keeping
                ' leading zeros. For "B07", "B071" reversed is "170B", so N is "B" and OL is "07".
                ' An item with no digits gets OL "".
                If Not IsNumeric(P_lst.List(I)) Then
                    LEn = P_lst.List(I) & "1"
                    OL = StrReverse(LEn)
                    OL = Val(OL)
                    LLE = Len(OL)
                    N = Left(LEn, Len(LEn) - LLE)
                    OL = StrReverse(OL)
                    OL = Left(OL, LLE - 1)
                Else
                    N = ""
                    OL = P_lst.List(I)
                End If

                ' A prefix change closes the current run. Numeric items have an empty prefix,
                ' which equals the initial empty LPrev, so the first one goes to the IC = 0
                ' branch.
                If N <> LPrev Then
                    If IC > 0 Then
                        If LStr = "" Then
                            LStr = LSTR1
                        Else
                            LStr = LStr & "," & LSTR1
                        End If
                    End If
                    LSTR1 = P_lst.List(I)
                    LastI = OL + 1
                    LFrom = P_lst.List(I)
                    IC = IC + 1
                Else
                    If IC = 0 Then
                        LSTR1 = P_lst.List(I)
                        LastI = OL + 1
                        LFrom = P_lst.List(I)
                        IC = IC + 1
                    Else
                        ' A number one past the previous one extends the run. A1, A2, A3, A5 gives
                        ' "A1 To A3,A5".
                        If Val(OL) = Val(LastI) Then
                            LSTR1 = LFrom & " To " & P_lst.List(I)
                            LastI = OL + 1
                        Else
                            If LStr = "" Then
                                LStr = LSTR1
                            Else
                                LStr = LStr & "," & LSTR1
                            End If
                            LSTR1 = P_lst.List(I)
                            LastI = OL + 1
                            LFrom = P_lst.List(I)
                        End If
                    End If
                End If
                LPrev = N
                LLast = P_lst.List(I)
            End If
        Next
        ' This adds the last open run, which the loop never closes.
        If LSTR1 <> "" Then
            If LStr = "" Then
                LStr = LSTR1
            Else
                LStr = LStr & "," & LSTR1
            End If
        End If


        ' With a nonzero P_RTYPE only the first and last items used are returned, or just one when
        ' they are equal.
        If P_RTYPE = 0 Then
            Sk_ListItemsAsString = LStr
        Else
            If TStr = LLast Then
                Sk_ListItemsAsString = TStr
            Else
                Sk_ListItemsAsString = TStr & " To " & LLast
            End If
        End If
    End Function


End Module
