' Maps a key pressed together with Alt to one entry of a caller-defined shortcut table and
' triggers the matching command. The table is held in two parallel ListBoxes: the first holds the
' modifier text and the second holds the key name, and the command collection is indexed by the
' same row number. The single function turns the integer key code into the text expected in the
' second list. It then scans for the first row whose modifier is "Alt" and whose key name matches,
' and sets that command's Value to True. Only Delete, Insert, Home, End, the letters A to Z and F1
' to F12 are recognised; any other code does nothing.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Partial Module SK_ModMultiVoucher
    ''' <summary>
    ''' The caller decides that Alt is held; the function never looks at modifier state itself and
    ''' only checks the "Alt" text in the table. KeyCode must be the bare key value: a KeyData value
    ''' with the Alt flag added (Keys.Alt is 262144) matches no Case, so nothing fires. The return
    ''' value is never assigned, so callers always get Nothing and should treat the call as an
    ''' action, not a query. P_command is late bound, so it must support indexing by row number and
    ''' expose a settable Value on each item.
    ''' </summary>
    Public Function SKP_AltShortcutActivate(ByVal KeyCode As Integer, ByVal P_command As Object, ByVal P_Lst1 As ListBox, ByVal P_Lst2 As ListBox) As Object
        ' A run-time error, for example a row index past the end of P_Lst2 or P_command when the
        ' three collections differ in length, is not raised to the caller; execution carries on
        ' with the next statement.
        On Error Resume Next
        ' Row index shared by both lists and the command collection; it is distinct from Keys.I
        ' further down, which is always written fully qualified.
        Dim I As Integer
        ' Each Case compares the integer with a Keys value; for example Keys.Delete is 46, so
        ' KeyCode 46 selects the "Del" search below. Codes with no Case fall through to End Select
        ' untouched.
        Select Case KeyCode
            ' The table text for this key is the abbreviation "Del", not "Delete", so a row saved
            ' as "Delete" would never match.
            Case System.Windows.Forms.Keys.Delete ''Alt Delete

                ' Rows are scanned top to bottom; with an empty first list, Count - 1 is -1 and
                ' the loop body never runs.
                For I = 0 To P_Lst1.Items.Count - 1
                    ' Items returns Object, so this is a late-bound comparison with the string; a
                    ' row whose modifier text is anything other than "Alt" is skipped even if its
                    ' key name matches.
                    If P_Lst1.Items(I) = "Alt" Then
                        ' Both tests must hold on the same row, which is why the two lists have to
                        ' stay aligned index for index.
                        If P_Lst2.Items(I) = "Del" Then
                            ' The command at the same index as the matched row is triggered, so
                            ' P_command needs an item for every row of the lists.
                            P_command(I).Value = True
                            ' Leaving at once means only the first matching row fires; a duplicate
                            ' Alt+Del entry further down is ignored.
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.Insert is 45; the table text here is the full word "Insert".
            Case System.Windows.Forms.Keys.Insert ''Alt insert

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "Insert" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next

            ' Keys.Home is 36 and Keys.End below is 35; both use their full key names as table
            ' text.
            Case System.Windows.Forms.Keys.Home ''Alt Home

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "Home" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next

            ' Same search shape as Home; the text looked for is "End".
            Case System.Windows.Forms.Keys.End ''Alt End

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "End" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Letter keys A to Z have Keys values 65 to 90, the same numbers as the uppercase
            ' ASCII letters, and each case searches for the single uppercase letter as table text.
            Case System.Windows.Forms.Keys.A ''Alt +A
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        ' Worked example: pressing Alt+A gives KeyCode 65; if row 3 holds "Alt"
                        ' and "A", P_command(3).Value becomes True and the scan stops.
                        If P_Lst2.Items(I) = "A" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Each letter case has the same shape as the A case; only the Keys value and the
            ' searched text change, so adding a key means adding a Case with both kept in step.
            Case System.Windows.Forms.Keys.B ''Alt +B
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "B" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.C ''Alt +C
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "C" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.D ''Alt +D
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "D" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.E is 69; a row holding "Alt" and "E" is triggered here.
            Case System.Windows.Forms.Keys.E ''Alt +E
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "E" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F ''Alt +F
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.G ''Alt +G
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "G" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.H ''Alt +H
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "H" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.I is the enum member for the letter I (73), not the loop variable I, because it
            ' is qualified by the Keys type; the text searched for is "I".
            Case System.Windows.Forms.Keys.I ''Alt +I
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "I" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.J ''Alt +J
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "J" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.K ''Alt +K
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "K" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.L ''Alt +L
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "L" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.M ''Alt +M
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "M" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.N is 78; as in every case, the loop runs over the whole first list even if no
            ' row uses Alt.
            Case System.Windows.Forms.Keys.N ''Alt +N
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "N" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.O ''Alt +O
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "O" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.P ''Alt +P
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "P" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.Q ''Alt +Q
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "Q" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.R is 82; an earlier row with "Alt" and "R" wins over any later one.
            Case System.Windows.Forms.Keys.R ''Alt +R
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "R" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.S ''Alt +S
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "S" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.T ''Alt +T
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "T" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.U ''Alt +U
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "U" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.V ''Alt +V
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "V" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.W ''Alt +W
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "W" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.X ''Alt +X
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "X" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.Y ''Alt +Y
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "Y" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Z, with Keys value 90, is the last letter case; the function-key cases follow.
            Case System.Windows.Forms.Keys.Z ''Alt +Z
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "Z" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Function keys F1 to F12 are Keys values 112 to 123, and the table text is the key
            ' name such as "F1" or "F12".
            Case System.Windows.Forms.Keys.F1 ''Alt + F1
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F1" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F2 ''Alt + F2
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F2" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F3 ''Alt +F3
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F3" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' Keys.F4 is 115; matching works exactly as for the other function keys, by modifier
            ' text and key-name text on the same row.
            Case System.Windows.Forms.Keys.F4 ''Alt +F4
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F4" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F5 ''Alt +F5
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F5" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F6 ''Alt +F6
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F6" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F7 ''Alt +F7
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F7" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F8 ''Alt +F8
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F8" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F9 ''Alt +F9
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F9" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' The comparison tests the whole value for equality, so a row holding "F1" is not
            ' matched by F10 or F11 even though "F1" is a prefix of both.
            Case System.Windows.Forms.Keys.F10 ''Alt +F10
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F10" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            Case System.Windows.Forms.Keys.F11 ''Alt +F11
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F11" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
            ' F12, value 123, is the last recognised key; any code not listed in a Case reaches
            ' End Select without effect.
            Case System.Windows.Forms.Keys.F12 ''Alt +F12
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Alt" Then
                        If P_Lst2.Items(I) = "F12" Then
                            ' Only the first row with "Alt" and "F12" is triggered; if no row
                            ' matches, the loop ends and the function returns Nothing without
                            ' changing any command.
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next
        End Select
    End Function

End Module
