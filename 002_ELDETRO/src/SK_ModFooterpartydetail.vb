''' <summary>
''' Maintains the Footerpartydetail table, which pairs a party code with a footer type of SALE or
''' TOUT, and mirrors it in the form's two-column grid. Sk_ShowFooterPartydetailForm loads the combo
''' and grid and must run first, because the add and remove routines append and shift grid rows by
''' index and assume row 0 is the header. Adding writes the code held in Text1 but shows the name
''' from Combo1. Removing looks the code up again from the party name in the grid.
''' SK_FooterdetailParty only reads, turning the codes for one footer type into a quoted list.
''' </summary>
Module SK_ModFooterpartydetail

#Region "SK Code Start Here"

    Public Sub Sk_ShowFooterPartydetailForm()
        On Error Resume Next
        Dim i As Integer
        Dim K As Integer
        Dim Sk_Sql As String = ""
        Dim Rs As ADODB.Recordset
        With Sk_FrmFoterpartydetail
            .Combo2.Items.Clear()
            .Combo2.Items.Add("SALE")
            .Combo2.Items.Add("TOUT")

            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 2
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            Rs = New ADODB.Recordset
            Sk_Sql = "Select Party.Pname As Party , Footerpartydetail.Ftype As Ftype From Footerpartydetail INNER JOIN Party On Footerpartydetail.Pcode = Party.Pcode Order By Party.Pname"
            ' A static cursor is used so that RecordCount below holds the real row count rather
            ' than -1.
            Rs.Open(Sk_Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            K = Rs.RecordCount
            If K > 0 Then
                ' Binding the recordset fills the grid with Party and Ftype in name order, and the
                ' captions and widths set after this block then replace the bound headings.
                .MSHFlexGrid1.Recordset = Rs
            Else
                ' With no rows, going from 2 rows to 1 leaves only the header, and the loop paints
                ' each header cell in the fixed colours so it still looks like a heading.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For i = 0 To .MSHFlexGrid1.Cols - 1 Step 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = i
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If

            .MSHFlexGrid1.TextMatrix(0, 0) = "Party"
            .MSHFlexGrid1.ColWidth(0) = 4200

            .MSHFlexGrid1.TextMatrix(0, 1) = "F.Type"
            .MSHFlexGrid1.ColWidth(1) = 2200

            If Not Rs Is Nothing Then
                If CBool(Rs.State) Then Rs.Close()
            End If

        End With

        i = Nothing
        K = Nothing
        Sk_Sql = Nothing
        Rs = Nothing
    End Sub

    Public Sub Sk_FillFooterpartydetailGrid()
        On Error Resume Next
        Dim Sk_Row As Integer
        Dim Sk_Str As String = String.Empty
        Dim Sk_RsAdd As ADODB.Recordset
        With Sk_FrmFoterpartydetail
            ' Only the displayed party name is checked here; the code written comes from Text1,
            ' which Val turns into 0 when it is empty or not numeric.
            If .Combo1.Text = "" Then
                MsgBox("Please Enter Party ???", MsgBoxStyle.Information)
                .Combo1.Focus()
            Else
                If .Combo2.Text = "" Then
                    MsgBox("Please Enter F.Type ???", MsgBoxStyle.Information)
                    .Combo2.Focus()
                Else
                    Sk_RsAdd = New ADODB.Recordset
                    Sk_Str = "Select * From Footerpartydetail"
                    ' The whole table is opened only to get an updatable recordset for AddNew; no
                    ' existing row is read.
                    Sk_RsAdd.Open(Sk_Str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sk_RsAdd.AddNew()
                    Sk_RsAdd.Fields("Pcode").Value = Val(.Text1.Text)
                    Sk_RsAdd.Fields("Ftype").Value = .Combo2.Text

                    Sk_RsAdd.Update()
                    If Not Sk_RsAdd Is Nothing Then
                        If CBool(Sk_RsAdd.State) Then Sk_RsAdd.Close()
                    End If

                    ' The new row goes at the old row count. For example, with Rows = 3 the entry
                    ' lands in row 3 and Rows becomes 4, so the grid matches the insert without a
                    ' reload.
                    Sk_Row = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = Sk_Row + 1

                    .MSHFlexGrid1.TextMatrix(Sk_Row, 0) = .Combo1.Text
                    .MSHFlexGrid1.TextMatrix(Sk_Row, 1) = .Combo2.Text

                    .Combo1.Focus()

                End If
            End If
        End With

        Sk_Row = Nothing
        Sk_RsAdd = Nothing
        Sk_Str = Nothing
    End Sub

    Public Sub Sk_RemoveFooterpartydetailGridItem()
        Dim Sk_Code As Integer
        On Error GoTo L0
        Dim Sk_Row As Integer
        Dim Sk_Rec As Integer
        Dim Sk_Pname As String = String.Empty
        Dim Sk_CurRow As Integer
        Dim Sk_Str As String = String.Empty
        Dim Sk_SqlStr As String = String.Empty
        Dim Sk_RsDel As ADODB.Recordset
        With Sk_FrmFoterpartydetail
            Sk_CurRow = .MSHFlexGrid1.Row
            ' Row 0 is the header, so selecting it removes nothing.
            If Sk_CurRow > 0 Then
                .Combo1.Text = .MSHFlexGrid1.TextMatrix(Sk_CurRow, 0)
                .Combo2.Text = .MSHFlexGrid1.TextMatrix(Sk_CurRow, 1)
                Sk_Pname = .MSHFlexGrid1.TextMatrix(Sk_CurRow, 0)

                Sk_RsDel = New ADODB.Recordset
                Sk_SqlStr = "Select * From Party Where Pname = '" & Replace(Sk_Pname, "'", "''") & "'"
                Sk_RsDel.Open(Sk_SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' If no party has this name, reading the field fails at end of file, the handler
                ' resumes at the next line, and Sk_Code stays 0.
                If Not IsDBNull(Sk_RsDel.Fields("Pcode").Value) Then
                    If Not (Sk_RsDel.Fields("Pcode").Value).ToString = "" Then
                        Sk_Code = Sk_RsDel.Fields("Pcode").Value
                    End If
                End If
                .Text1.Text = Val(Sk_Code)

                If Not Sk_RsDel Is Nothing Then
                    If CBool(Sk_RsDel.State) Then Sk_RsDel.Close()
                End If

                Sk_Str = "Select * From Footerpartydetail Where Val(Pcode) = '" & Sk_Code & "'"
                Sk_RsDel.Open(Sk_Str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Sk_Rec = Sk_RsDel.RecordCount

                If Sk_Rec > 0 Then
                    ' adAffectCurrent removes only the record the cursor is on, which is the first
                    ' match, even when several rows share the code.
                    Sk_RsDel.Delete(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Not Sk_RsDel Is Nothing Then
                    If CBool(Sk_RsDel.State) Then Sk_RsDel.Close()
                End If

                ' Each later row moves up one place and the last row is then dropped. For example,
                ' with Rows = 5 and row 2 selected, rows 3 and 4 move to rows 2 and 3, and Rows
                ' becomes 4.
                Do Until Sk_CurRow = .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.TextMatrix(Sk_CurRow, 0) = .MSHFlexGrid1.TextMatrix(Sk_CurRow + 1, 0)
                    .MSHFlexGrid1.TextMatrix(Sk_CurRow, 1) = .MSHFlexGrid1.TextMatrix(Sk_CurRow + 1, 1)
                    Sk_CurRow = Sk_CurRow + 1
                Loop

                Sk_Row = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = Sk_Row - 1

                .Combo1.Focus()
            End If
        End With

        Sk_Row = Nothing
        Sk_Rec = Nothing
        Sk_Code = Nothing
        Sk_Pname = Nothing
        Sk_CurRow = Nothing
        Sk_Str = Nothing
        Sk_SqlStr = Nothing
        Sk_RsDel = Nothing
        Exit Sub
' On a lock or update error the handler waits two seconds and Resume runs the failing statement
' again, with no limit on attempts; any other error skips to the next statement.
L0:
        'add on 31 mar 2011 for avoid error
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        'end
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the codes for one footer type as comma-separated quoted values, for example
    ''' '12','15', in the form of an SQL IN list; with no match it returns an empty string.
    ''' </summary>
    Public Function SK_FooterdetailParty(ByRef P_Ftype As Object)
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim sk_Rec As Integer
        Dim Sk_Sql As String = String.Empty
        Dim SkRs As New ADODB.Recordset

        Sk_Sql = "Select * From Footerpartydetail Where ftype = '" & Replace(P_Ftype & "", "'", "''") & "'"
        SkRs.Open(Sk_Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        sk_Rec = SkRs.RecordCount
        If sk_Rec > 0 Then
            Do Until SkRs.EOF = True
                If Str = "" Then
                    Str = "'" & SkRs("Pcode").Value & "'"
                Else
                    Str = Str & "," & "'" & SkRs("Pcode").Value & "'"
                End If
                SkRs.MoveNext()
            Loop
        End If
        SK_FooterdetailParty = Str
        If Not SkRs Is Nothing Then
            If CBool(SkRs.State) Then SkRs.Close()
        End If

        Str = Nothing
        sk_Rec = Nothing
        Sk_Sql = Nothing
        SkRs = Nothing
    End Function

#End Region 'SK Code End Here

End Module
