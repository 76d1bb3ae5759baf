Imports System.Windows.Forms
Imports dorlelioMarqueeNet4v2
Imports ADODB
Imports Newtonsoft.Json

''' <summary>
''' The module declares no fields, so every call works only from the key and the three collections
''' passed in.
''' </summary>
Module SK_ModMultiVoucher
#Region "Multi Bank"
  ''' <summary>
  ''' Returns nothing useful, because the function's own result is never assigned and so comes back
  ''' as Nothing. Only the list contents decide what fires: the function never checks whether Ctrl
  ''' is actually held, it only requires the word "Ctrl" in the first list's row.
  ''' </summary>
  Public Function SKP_CtrlShortcutActivate(ByVal KeyCode As Object, ByVal P_command As Object, ByVal P_Lst1 As ListBox, ByVal P_Lst2 As ListBox)
    ' Any runtime error is swallowed and the next statement runs. An out-of-range index in P_Lst2,
    ' or a P_command with no element I, therefore fails silently instead of stopping the key
    ' handler. It can also leave the loop running on past the faulty row.
    On Error Resume Next
    Dim I As Integer
    ' KeyCode is late-bound, so any value equal to a Keys member works here, whether it is an
    ' Integer or a Keys value. Keys with no Case below, such as digits or arrows, fall straight
    ' through and nothing is set.
    Select Case KeyCode
      ' The Delete key is looked up by the text "Del", not "Delete", so a table row must use
      ' exactly that spelling to be found.
      Case Keys.Delete
        ' The row count comes from P_Lst1 alone, so an empty first list means no iterations and no
        ' action. If P_Lst2 has fewer items, the extra rows raise errors that On Error skips.
        For I = 0 To P_Lst1.Items.Count - 1
          ' Items are Objects compared to a String with late binding, so each entry must convert
          ' to exactly the expected text. Any row whose modifier is something other than "Ctrl" is
          ' passed over, whatever its key text says.
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Del" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' Insert, Home and End follow the same pattern as Delete, but here the key text matches the
      ' key's own name.
      Case Keys.Insert
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Insert" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.Home
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Home" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.End
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "End" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' Each letter branch compares P_Lst2 with the single upper-case letter. Because "=" on
      ' strings is used, an entry stored as lower-case "a" would not match under a case-sensitive
      ' comparison.
      Case Keys.A
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "A" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.A
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "A" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.B
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "B" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.C
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "C" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.D
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "D" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.E
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "E" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' Keys.F is the letter F, a different value from Keys.F1. So a row with "F" in the second
      ' list answers only to the letter key, never to a function key.
      Case Keys.F
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.G
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "G" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.H
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "H" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.I
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "I" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.J
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "J" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.K
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "K" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.L
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "L" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.M
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "M" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.N
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "N" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.O
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "O" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.P
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "P" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.Q
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Q" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.R
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "R" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' Worked example for Keys.S: if P_Lst1 is {"Alt", "Ctrl", "Ctrl"} and P_Lst2 is {"S", "S",
      ' "P"}, row 0 is skipped because its modifier is not Ctrl. Row 1 matches, so
      ' P_command(1).Value becomes True and the function exits without looking at row 2.
      Case Keys.S
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "S" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.T
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "T" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.U
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "U" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.V
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "V" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.W
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "W" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.X
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "X" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.Y
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Y" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.Z
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "Z" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' Function-key branches compare with "F1" through "F12". Each is a separate Keys value, so a
      ' table row reading "F1" fires only for F1 and never for the letter F or for F10 to F12.
      Case Keys.F1
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F1" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F2
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F2" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F3
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F3" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F4
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F4" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F5
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F5" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F6
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F6" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F7
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F7" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F8
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F8" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F9
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F9" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F10
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F10" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      Case Keys.F11
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F11" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
      ' This is the last key handled. Keys beyond F12, and modifier keys pressed on their own,
      ' reach End Select with no match.
      Case Keys.F12
        For I = 0 To P_Lst1.Items.Count - 1
          If P_Lst1.Items.Item(I) = "Ctrl" Then
            If P_Lst2.Items.Item(I) = "F12" Then
              P_command(I).Value = True
              Exit Function
            End If
          End If
        Next
    End Select
    ' Reached only when no row matched the key, or when the key has no branch. In either case no
    ' command's Value has been changed.
    I = 0
  End Function
#End Region
End Module
