' Supports a distribution-parameter form in two ways: moving a name textbox through the stored
' record names, and checking whether one column slot overlaps another. PageUp or PageDown moves
' the textbox to the neighbouring name in alphabetical order, and Insert clears it. The overlap
' check reads the TxtPos and TxtSize control arrays of the form's default instance for slots 0 to
' 35. Both functions use Resume Next handlers, so a failing statement is skipped and execution
' continues.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Sk_ModDistributionPara

    ''' <summary>
    ''' The key code chooses the action, and any other key does nothing. No return value is ever
    ''' assigned, so callers get Nothing.
    ''' </summary>
    Public Function SK_PrevDistributionpara(ByRef KeyCode As Short, ByRef P_Nbox As TextBox) As Object
        On Error GoTo ErrorHandler
        Dim currRec As String
        Dim SqlQuery1 As String = String.Empty
        Dim SqlQuery2 As String = String.Empty
        Dim Rs As New Recordset
        Dim chekCn As New Connection
        chekCn.Open(ADOStrcnn)
        Select Case KeyCode
            Case System.Windows.Forms.Keys.PageUp
                Cursor.Current = Cursors.WaitCursor
                SqlQuery1 = "Select * From distributionparameter Order By recordname"
                Rs.Open(SqlQuery1, chekCn, CursorTypeEnum.adOpenStatic)
                If P_Nbox.Text.Trim = "" Then
                    Rs.MoveLast()
                Else
                    currRec = P_Nbox.Text & "%"
                    ' The trailing % makes this a prefix match. For example, "AB" finds the first
                    ' name starting with AB, and the step back then shows the name sorted just
                    ' before it.
                    Rs.Find("recordname Like '" & currRec & "'")
                    Rs.MovePrevious()
                End If
                P_Nbox.Text = Rs.Fields("recordname").Value
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
                Cursor.Current = Cursors.Default

            Case System.Windows.Forms.Keys.PageDown
                Cursor.Current = Cursors.WaitCursor
                SqlQuery2 = "Select * From distributionparameter Order By recordname"
                Rs.Open(SqlQuery2, chekCn, CursorTypeEnum.adOpenStatic)
                If P_Nbox.Text.Trim = "" Then
                    Rs.MoveFirst()
                Else
                    currRec = P_Nbox.Text & "%"
                    ' This mirrors the PageUp branch but steps forward, so a blank box shows the
                    ' first name and a typed prefix shows the name after its first match.
                    Rs.Find("recordname Like '" & currRec & "'")
                    Rs.MoveNext()
                End If
                P_Nbox.Text = Rs.Fields("recordname").Value
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
                Cursor.Current = Cursors.Default

            Case System.Windows.Forms.Keys.Insert
                Cursor.Current = Cursors.WaitCursor
                P_Nbox.Text = ""
                Cursor.Current = Cursors.Default
        End Select
        currRec = Nothing
        Rs = Nothing
        chekCn = Nothing
        SqlQuery1 = Nothing
        SqlQuery2 = Nothing
        Exit Function
ErrorHandler:
        ' Resume Next continues with the statement after the one that failed, so the later
        ' assignments and cleanup still run.
        Resume Next
    End Function

    Public Function Sk_DistParaSizecol(ByRef P_Ind As Object) As Boolean
        On Error GoTo ErrorHandler
        Dim B As Integer
        Dim PosF, SizeF As Object
        Dim PosC, SizeC As Object
        Dim hg As Sk_FrmDistributionPara
        hg = Sk_FrmDistributionPara
        Sk_DistParaSizecol = True
        ' An index of 36 or more skips the check and returns True.
        If P_Ind < 36 Then
            PosF = Val(hg.TxtPos(P_Ind).Text)
            ' SizeF is the column's end position: a start of 10 with a size of 5 gives 15.
            SizeF = Val(hg.TxtPos(P_Ind).Text) + Val(hg.TxtSize(P_Ind).Text)
            ' Find duplicate column entered
            For B = 0 To 35
                If B <> P_Ind Then
                    PosC = Val(hg.TxtPos(B).Text)
                    SizeC = Val(hg.TxtPos(B).Text) + Val(hg.TxtSize(B).Text)
                    'PosF
                    If Val(PosF) > 0 Then
                        ' Both ends are inclusive. For example, another column at 12 with size 4
                        ' covers 12 to 16, so a start of 15 or 16 returns False.
                        If Val(PosF) >= Val(PosC) And Val(PosF) <= Val(SizeC) Then
                            Sk_DistParaSizecol = False
                        End If
                    End If
                    'SizeF
                    If Val(SizeF) > 0 Then
                        If Val(SizeF) >= Val(PosC) And Val(SizeF) <= Val(SizeC) Then
                            Sk_DistParaSizecol = False
                        End If
                    End If
                End If
            Next B
        End If
        hg = Nothing
        B = 0
        PosF = Nothing
        SizeF = Nothing
        PosC = Nothing
        SizeC = Nothing
        Exit Function
ErrorHandler:
        Resume Next
    End Function

End Module
