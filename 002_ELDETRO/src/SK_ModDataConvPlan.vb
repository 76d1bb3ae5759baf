''' <summary>
''' Keeps the IMPEXDATAPLAN table, whose rows pair a number Sno with a name Sname, in step with the
''' controls of SK_frmDataConvPlan, using ADODB recordsets on the shared G_Con connection.
''' SK_GetPrevIMPEXDATAPLANno looks up the number in Text1, fills Text2 and sets the Command2
''' caption to "&amp;Modify" or "&amp;Accept". SK_AcceptIMPEXDATAPLANno later reads that caption to
''' decide whether to move Text1 on to a fresh number. Any runtime error in a routine resumes at the
''' next statement, so no routine raises to its caller.
''' </summary>
Module SK_ModDataConvPlan

    Public Sub SK_AcceptIMPEXDATAPLANno()
        ' Errors jump to errHandler, which resumes after the failing statement. A failed open or
        ' update is skipped, and the remaining steps still run on whatever state is left.
        On Error GoTo errHandler
        Dim RecFound As Integer
        Dim rs As ADODB.Recordset
        Dim SQLstr As String = String.Empty
        With SK_frmDataConvPlan
            If .Text1.Text = "" Then
                MsgBox("Please Enter No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text1.Text = "0" Then
                MsgBox("No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text2.Text = "" Then
                MsgBox("Please Enter Name !!!", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If Len(.Text2.Text) > 50 Then
                MsgBox("Name Cannot Be More Than 50 Characters ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            ' A True result from SK_DplRecord stops the save before anything is written. It is
            ' given the key and name columns, the table, both typed values and G_Con.
            If SK_DplRecord("Sno", "Sname", "IMPEXDATAPLAN", .Text1.Text, .Text2.Text, G_Con) = True Then
                MsgBox("Duplicate Plan Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            rs = New ADODB.Recordset
            ' Single quotes in Text1 are doubled so they stay inside the SQL string literal. The
            ' delete and fetch routines repeat this same lookup.
            SQLstr = "Select Sno ,Sname from IMPEXDATAPLAN where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"

            rs.Open(SQLstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            RecFound = rs.RecordCount

            ' No match means a new row, and only then is Sno set. An existing row keeps its number
            ' and has just its name replaced.
            If RecFound = 0 Then rs.AddNew()


            If RecFound = 0 Then rs.Fields("Sno").Value = .Text1.Text
            If .Text2.Text <> "" Then rs.Fields("Sname").Value = .Text2.Text

            If RecFound = 0 Then rs.Update() Else rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            If RecFound = 0 Then rs.Update() Else rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            If rs IsNot Nothing Then rs.Close()
            ' The fetch routine sets the caption "&Accept" when no row matched, so here it means a
            ' new plan was just added. Text1 then moves on to the number SK_NewMultiIntSNo
            ' returns, while in modify mode the number stays.
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("Sno", "IMPEXDATAPLAN", G_Con, Nothing, "")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
        RecFound = 0
        rs = Nothing
        SQLstr = Nothing
        Exit Sub
errHandler:
        Resume Next
    End Sub


    Public Sub SK_DeleteIMPEXDATAPLANno()
        On Error GoTo errHandler
        Dim RecFound As Integer
        Dim numberv As Integer
        Dim rs As ADODB.Recordset
        Dim SQLstr As String = String.Empty
        With SK_frmDataConvPlan
            rs = New ADODB.Recordset
            SQLstr = "Select Sno ,Sname from IMPEXDATAPLAN where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"

            rs.Open(SQLstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            RecFound = rs.RecordCount
            ' adAffectCurrent removes only the current row, which is the first match if several
            ' rows share the same val(Sno).
            If RecFound > 0 Then rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            If rs IsNot Nothing Then rs.Close()
            ' Text1 is rewritten as the integer value, so "7.0" becomes "7". With an empty box,
            ' CInt fails, the error is skipped, and the box ends up as "0".
            numberv = CInt(.Text1.Text)
            .Text1.Text = ""
            .Text1.Text = numberv
            .Text1.Focus()
        End With
        numberv = 0
        RecFound = 0
        rs = Nothing
        SQLstr = Nothing
        Exit Sub
errHandler:
        Resume Next
    End Sub

    Public Sub SK_GetPrevIMPEXDATAPLANno()
        On Error GoTo errHandler
        Dim RecFound As Integer
        Dim rs As ADODB.Recordset
        Dim SQLstr As String = String.Empty
        With SK_frmDataConvPlan
            .Text2.Text = ""
            .Check1.Checked = False
            rs = New ADODB.Recordset
            SQLstr = "Select Sno ,Sname from IMPEXDATAPLAN where val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"

            rs.Open(SQLstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            RecFound = rs.RecordCount
            ' A found row switches the form to modify mode and enables Command1. A null or empty
            ' Sname shows as an empty Text2.
            If RecFound > 0 Then
                .Command2.Text = "&Modify"
                .Command1.Enabled = True
                If Not IsDBNull(rs.Fields("Sname").Value) Then
                    If rs.Fields("Sname").Value <> "" Then
                        .Text2.Text = rs.Fields("Sname").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    .Text2.Text = ""
                End If
            Else
                .Command2.Text = "&Accept"
                .Command1.BackColor = ColorTranslator.FromOle(&HFF00)
                .Command1.Enabled = False
            End If

            If rs IsNot Nothing Then rs.Close()
        End With
        RecFound = 0
        rs = Nothing
        SQLstr = Nothing
        Exit Sub
errHandler:
        Resume Next
    End Sub

    Public Sub Sk_IMPEXDATAPLANGrid()
        On Error GoTo errHandler
        Dim RecFound As Integer
        Dim rs As ADODB.Recordset
        Dim SQLstr As String = String.Empty
        With SK_frmDataConvPlan
            .Label11.Text = ""
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 2
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0
            rs = New ADODB.Recordset
            ' The comboascdsc parameter chooses the order: True sorts by Sno ascending, and
            ' anything else sorts descending.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                SQLstr = "Select Sno ,Sname from IMPEXDATAPLAN order by Sno asc"
            Else
                SQLstr = "Select Sno ,Sname from IMPEXDATAPLAN order by Sno desc"
            End If

            rs.Open(SQLstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            RecFound = rs.RecordCount
            ' The recordset is bound only when rows exist. An empty table leaves the grid at its
            ' reset 2x2 layout with one blank data row.
            If RecFound > 0 Then .MSHFlexGrid2.Recordset = rs
            rs.Close()
            ' Captions, widths and alignment are written after binding, so they apply whether or
            ' not rows were loaded.
            .MSHFlexGrid2.TextMatrix(0, 0) = "No."
            .MSHFlexGrid2.ColWidth(0) = 1000
            .MSHFlexGrid2.ColAlignment(0) = 1
            .MSHFlexGrid2.ColAlignmentFixed(0) = 1
            .MSHFlexGrid2.TextMatrix(0, 1) = "Name"
            .MSHFlexGrid2.ColWidth(1) = 3000
            .MSHFlexGrid2.ColAlignment(1) = 1
            .MSHFlexGrid2.ColAlignmentFixed(1) = 1

            With .Frame6
                .Height = 3135
                .Left = 0
                .Top = 0
                .Width = 4695
                .Visible = True
                .BringToFront()
            End With
            ' Column 1 is selected before CellBackColor is set, so the colour lands on the name
            ' cell of the current row.
            .MSHFlexGrid2.Col = 1
            .MSHFlexGrid2.Focus()
            .MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With
        RecFound = 0
        rs = Nothing
        SQLstr = Nothing
        Exit Sub
errHandler:
        Resume Next
    End Sub

End Module
