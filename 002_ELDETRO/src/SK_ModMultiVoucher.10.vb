Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine

Partial Module SK_ModMultiVoucher

#Region "DAYBOOK"
#Region "SHORTCUT"
    ''' <summary>
    ''' KeyCode is compared with Keys members, so it takes a Windows Forms key code. P_command is
    ''' late bound, and the code only needs it to be indexable with items that expose a writable
    ''' Value. No return value is ever assigned.
    ''' </summary>
    Function SKP_ShortcutActivate(ByVal KeyCode As Integer, ByVal P_command As Object, ByVal P_Lst1 As ListBox, ByVal P_Lst2 As ListBox) '01.07.08
        ' Any run-time error, such as P_Lst2 or P_command having fewer items than P_Lst1, is
        ' skipped and execution carries on with the following statement.
        On Error Resume Next

        Dim I As Integer
        Select Case KeyCode
            ' The Delete key looks for the label "Del", not "Delete". Every other case looks for
            ' the same text as the key's name.
            Case Keys.Delete
                For I = 0 To P_Lst1.Items.Count - 1
                    ' A row qualifies only when its entry in P_Lst1 is empty. A non-empty entry
                    ' makes the row ignored even if its P_Lst2 label matches.
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "Del" Then
                            ' Example: with KeyCode = Keys.F4, P_Lst1 = {"x", "", ""} and P_Lst2 =
                            ' {"F4", "F4", "F5"}, row 0 is skipped because its first entry is not
                            ' empty and row 1 matches, so P_command(1).Value becomes True.
                            P_command(I).Value = True
                            ' Leaving at once means that if several rows carry the same label,
                            ' only the lowest-indexed one fires.
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.Insert
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "Insert" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.Home
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "Home" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.End
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "End" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            ' Function keys use the labels "F1" to "F12", which must match the P_Lst2 text
            ' exactly.
            Case Keys.F1 'BEGIN
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F1" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.F2 'HELP
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F2" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.F3 'History or ADDRESS changes
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F3" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.F4 'NEW PAGE
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F4" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I
            Case Keys.F5 'FOLIO OPEN[SIRF M]
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F5" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            ' F6 to F12 repeat the same scan with their own labels, so adding a key means adding
            ' another case of this shape.
            Case Keys.F6
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F6" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F7
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F7" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F8
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F8" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F9
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F9" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F10
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F10" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F11
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F11" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

            Case Keys.F12
                For I = 0 To P_Lst1.Items.Count - 1
                    If P_Lst1.Items(I) = "" Then
                        If P_Lst2.Items(I) = "F12" Then
                            P_command(I).Value = True
                            Exit Function
                        End If
                    End If
                Next I

        End Select
        I = 0
    End Function
#End Region
#End Region

End Module
