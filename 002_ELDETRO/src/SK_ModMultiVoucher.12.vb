Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Module SK_ModMultiVoucher

    ''' <summary>
    ''' Never assigns its result, so callers get Nothing whether or not a shortcut fired. KeyCode
    ''' must be the bare key: a value carrying modifier flags such as Keys.Shift is a different
    ''' number, matches none of the cases, and leaves the caller to decide that Shift is held.
    ''' Example: with P_Lst1 = Ctrl, Shift, Shift and P_Lst2 = S, F2, S, pressing S skips row 0
    ''' (Ctrl) and row 1 (F2) and sets P_command(2).Value.
    ''' </summary>
    Public Function SKP_ShiftShortcutActivate(ByVal KeyCode As Integer, ByVal P_command As Object, ByVal P_Lst1 As ListBox, ByVal P_Lst2 As ListBox) As Object
        ' Any error is swallowed and execution carries on with the following statement, so a
        ' malformed table fails silently instead of raising to the caller. Such errors include an
        ' index past the end of P_Lst2 or P_command, or a P_command item without a Value member.
        On Error Resume Next

        ' Row index shared by the two list boxes and P_command.
        Dim I As Integer

        ' Each case repeats the same scan and differs only in the key label it looks for. Keys
        ' other than Delete, Insert, Home, End, A to Z and F1 to F12 fall through the Select with
        ' nothing fired.
        Select Case KeyCode

            ' The Delete key is matched against the label "Del", not "Delete", so rows for this
            ' key must be stored with that shorter text.
            Case Keys.Delete
                ' With an empty P_Lst1 the upper bound is -1 and the loop body never runs. Rows
                ' are read from index 0 upward, so if two rows carry the same shortcut only the
                ' lower one fires.
                For I = 0 To P_Lst1.Items.Count - 1
                    ' A row matches only when its modifier text is "Shift" and its key text equals
                    ' this case's label. Rows for other modifiers are passed over even when their
                    ' key text matches.
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Del" Then
                        ' Setting Value to True is what triggers the bound command. The Exit
                        ' Function right after stops the scan, so one key press fires at most one
                        ' command.
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I
            ' Insert, Home and End use labels that match their Keys names exactly.
            Case Keys.Insert
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Insert" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            Case Keys.Home
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Home" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            Case Keys.End
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "End" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            ' Letter keys are matched by their single upper-case letter. The key code for a letter
            ' is the same whatever the Shift or Caps Lock state, so the label never needs a
            ' lower-case form.
            Case Keys.A
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "A" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            ' From here to Z every case follows the A pattern, with the letter named in the case
            ' as the label.
            Case Keys.B


                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "B" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.C

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "C" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.D

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "D" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.E
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "E" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.G

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "G" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.H

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "H" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            ' Keys.I here is the enum member and is unrelated to the loop counter I; the Keys
            ' qualification keeps the two apart.
            Case Keys.I
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "I" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.J

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "J" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.K

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "K" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.L
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "L" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.M

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "M" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.N

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "N" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.O
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "O" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.P

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "P" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.Q

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Q" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.R

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "R" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.S


                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "S" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            Case Keys.T
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "T" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.U

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "U" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            Case Keys.V

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "V" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.W

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "W" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.X

                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "X" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.Y
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Y" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            ' Z is the last letter handled. Digits, punctuation and arrow keys have no case and
            ' never fire a Shift shortcut.
            Case Keys.Z
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "Z" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

            ' Function keys are matched by the labels F1 through F12; F13 and above are not
            ' handled.
            Case Keys.F1
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F1" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F2
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F2" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F3
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F3" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F4
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F4" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F5
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F5" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F6
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F6" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F7
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F7" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F8
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F8" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F9
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F9" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F10
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F10" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            Case Keys.F11
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F11" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I


            ' F12 is the last case. There is no Case Else, so unhandled keys reach the code below
            ' without any list being read.
            Case Keys.F12
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "Shift" AndAlso P_Lst2.Items(I) = "F12" Then
                        P_command(I).Value = True
                        Exit Function
                    End If
                Next I

        End Select
        ' Reached when the key has no case or when no row matched. Resetting the counter has no
        ' effect outside this call.
        I = 0
        ' Leaves without setting a return value, so the caller receives Nothing here, just as in
        ' the matched cases.
        Exit Function


    End Function

End Module
