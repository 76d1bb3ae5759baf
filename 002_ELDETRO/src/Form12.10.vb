' Handles keyboard, focus and validation events for the quantity box Text3 on Form12, plus two
' small handlers for Text33. Text3_KeyDown dispatches on the key. PageDown validates and then runs
' Command1_Click, and Escape moves focus to a command button. D fetches a pack value, while Ctrl+D
' or F11 fills a scheme into Text11 from batch history or the scheme table. Space opens a size
' grid and M opens the multi-unit panel. KeyPress filters typed letters, Validating normalises the
' quantity and rejects bad values, and LostFocus checks the quantity against the remaining
' quantity before recalculating the scheme.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When positive on Ctrl+D or F11, this value is copied into Text10 and its Tag, and the box is
    ''' then cleared.
    ''' </summary>
    Public WithEvents txtOrgRate As System.Windows.Forms.TextBox

    Private Sub Text3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text3.KeyDown
        ' Any statement that throws is skipped and the next one runs, so a failed query or a
        ' missing field leaves earlier variable values in place.
        On Error Resume Next
        Dim ii As Integer
        Dim m As Integer
        Dim s As String = String.Empty
        Dim st As String
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' Validation runs first so Text3 holds the normalised quantity before Command1_Click
            ' acts on it.
            Text3_Validating(Text3, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to Command2 when the grid has rows beyond the first, otherwise to
            ' Command3.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        ' Keyb receives every key after the special cases above, whichever branch ran.
        Keyb(eventArgs)
        Dim scheme As String
        Dim schemeDefault As Object
        Dim pno1 As Integer
        Dim rs As Dao.Recordset
        Dim n As Integer
        Dim x As Integer
        Dim v As Double
        Dim h As Double
        Dim k As Integer
        Dim p1 As Integer
        Dim constr As String
        Dim rsp As Dao.Recordset
        Dim rst As Dao.Recordset
        Dim rssale As Dao.Recordset
        Dim Pdate As Date
        Dim tdate As Date
        Dim flgp As Integer
        Dim flgt As Integer
        Dim bsno As String
        Dim rsbsno As Dao.Recordset
        Dim tsno As String
        Dim rstsno As Dao.Recordset
        Dim bsno1 As String
        Dim bsno2 As String
        Dim k1 As Integer
        Dim k2 As Integer

        ' A plain D asks SKP_ReturnCpack for a value using the product number from Text45, the
        ' quantity box, Text24 and Text10 in "SALE" mode, and writes it to Text24; KeyPress also
        ' drops the letter so it never reaches the box.
        If eventArgs.Control = False And eventArgs.Alt = False And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            st = PmsUtl.SKP_ReturnCpack(VB.Val(Text45.Text), Text3, Text24.Text, Text10, Nothing, "SALE")
            Text24.Text = st
        End If
        bsno1 = String.Empty
        bsno2 = String.Empty
        ' And binds tighter than Or, so F11 qualifies on its own, with or without Ctrl.
        If eventArgs.Control = True And eventArgs.KeyCode = System.Windows.Forms.Keys.D Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            If Val(txtOrgRate.Text) > 0 Then
                Text10.Text = Val(txtOrgRate.Text)
                Text10.Tag = Val(txtOrgRate.Text)
            End If
            txtOrgRate.Text = ""
            ' Text26 is zeroed and focus moves to Text11, where the derived scheme text is
            ' written.
            Text26.Text = 0
            Text11.Focus()

            k = 1
            ' The parameter "autoschemesalefrom" picks the source: 1 uses the batch's latest
            ' purchase or transfer-in line, and 2 uses the date-ranged scheme table.
            If GetParameterDataTable("schemeautosale", False, 0) >= 0 Then
                If GetParameterDataTable("autoschemesalefrom", False, 0) = 1 Then
                    schemeDefault = 0
                    rr = Text41.Text.Trim
                    pno1 = 0
                    If rr <> "" Then pno1 = Val(Text42.Text)
                    rr = Text44.Text.Trim
                    ' Nothing is filled when Text44 is blank.
                    If rr = "" Then Exit Sub
                    n = Val(Text45.Text)
                    bsno2 = LTrim(RTrim(rr))
                    bsno1 = Text13.Text.Trim
                    ' Three recordsets cover product n and the batch in Text13: opening stock,
                    ' purchase lines and transfer-in lines, the latter two ordered numerically by
                    ' sno. Quotes are doubled so the batch text stays a valid SQL literal.
                    constr = "select prodstockopening.* from prodstockopening where (pno1=" & n.ToString.Trim & " and batchno='" & bsno1.Trim.Replace("'", "''") & "')"
                    rsp = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    constr = "select purchasedetail.* from purchasedetail where (pno1=" & n.ToString.Trim & " and batchno='" & bsno1.Trim.Replace("'", "''") & "') order by val(sno)"
                    rst = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    constr = "select transferindetail.* from transferindetail where (pno1=" & n.ToString.Trim & " and batchno='" & bsno1.Trim.Replace("'", "''") & "') order by val(sno)"
                    rssale = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    flgp = 0
                    ' MoveLast picks the highest-numbered purchase line, and its sno fetches the
                    ' purchase header date; flgp marks that no purchase line exists.
                    If rst.RecordCount > 0 Then
                        rst.MoveLast()
                        bsno = rst.Fields("sno").Value
                        constr = "select purchase.sdate as pdate from purchase where sno ='" & bsno.Trim.Replace("'", "''") & "'"
                        rsbsno = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(rsbsno.Fields("pdate").Value) Then
                            Pdate = rsbsno.Fields("pdate").Value
                        End If
                    Else
                        flgp = 1
                    End If

                    flgt = 0
                    ' Transfer-in rows get the same treatment, giving tdate and the flag flgt.
                    If rssale.RecordCount > 0 Then
                        rssale.MoveLast()
                        tsno = rssale.Fields("sno").Value
                        constr = "select transferin.sdate as tdate from transferin where sno ='" & tsno.Trim.Replace("'", "''") & "'"
                        rstsno = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(rstsno.Fields("tdate").Value) Then
                            tdate = rstsno.Fields("tdate").Value
                        End If
                    Else
                        flgt = 1
                    End If

                    ' Pdate keeps its default value when no purchase date was read, which selects
                    ' the purchase branch. Ties also go to purchase, and a later transfer date
                    ' selects transfer-in; for example, a purchase on the 10th and a transfer on
                    ' the 12th uses the transfer line.
                    If Pdate = Nothing Or Pdate >= tdate Then
                        If rst.RecordCount > 0 Then
                            rst.MoveLast()
                            ' Priority is falsescheme text, then scheme text, then a ratio built
                            ' from qtybilled and qtyfree when free quantity is positive.
                            If Len(rst.Fields("falsescheme").Value) > 0 Then
                                scheme = rst.Fields("falsescheme").Value
                            ElseIf Len(rst.Fields("scheme").Value) > 0 Then
                                scheme = rst.Fields("scheme").Value
                            ElseIf rst.Fields("qtyfree").Value > 0 Then
                                ' When either quantity is whole, the ratio is reduced. For billed
                                ' 10 and free 2, 10 Mod 2 = 0 gives 5+1. For billed 12 and free 8,
                                ' p1 = 8; x = 2 divides both to 6 and 4, and x then moves on, so
                                ' each factor is removed at most once and the result is 6+4.
                                If Int(rst.Fields("qtybilled").Value) = rst.Fields("qtybilled").Value Or Int(rst.Fields("qtyfree").Value) = rst.Fields("qtyfree").Value Then
                                    k = Int(rst.Fields("qtybilled").Value)
                                    k1 = Int(rst.Fields("qtyfree").Value)

                                    If k < k1 Then
                                        p1 = k
                                    Else
                                        p1 = k1
                                    End If
                                    If k Mod k1 = 0 Then
                                        k = k / k1
                                        k1 = 1
                                    End If
                                    v = k
                                    h = k1
                                    x = 2
                                    Do Until x > p1
                                        If v Mod x = 0 And h Mod x = 0 Then
                                            v = v / x
                                            h = h / x
                                            x = x + 1
                                        Else
                                            x = x + 1
                                        End If
                                    Loop
                                Else
                                    ' Otherwise both quantities are formatted to at most two
                                    ' decimals and stored as Doubles, so 2.5 and 0.5 yield
                                    ' "2.5+0.5".
                                    v = Format(rst.Fields("qtybilled").Value, "#####0.#0")
                                    h = Format(rst.Fields("qtyfree").Value, "#####0.#0")
                                End If
                                ' Str puts a leading space before positive numbers, which the
                                ' trims remove.
                                scheme = LTrim(RTrim(Str(v))) & "+" & LTrim(RTrim(Str(h)))
                            End If
                        End If
                    Else
                        ' The same precedence and reduction rules apply to the latest transfer-in
                        ' line, with the text built through ToString.
                        If rssale.RecordCount > 0 Then
                            rssale.MoveLast()
                            If Len(rssale.Fields("falsescheme").Value) > 0 Then
                                scheme = rssale.Fields("falsescheme").Value
                            ElseIf Len(rssale.Fields("scheme").Value) > 0 Then
                                scheme = rssale.Fields("scheme").Value
                            ElseIf rssale.Fields("qtyfree").Value > 0 Then
                                If Int(rssale.Fields("qtybilled").Value) = rssale.Fields("qtybilled").Value Or Int(rssale.Fields("qtyfree").Value) = rssale.Fields("qtyfree").Value Then
                                    k = Int(rssale.Fields("qtybilled").Value)
                                    k1 = Int(rssale.Fields("qtyfree").Value)
                                    If k < k1 Then
                                        p1 = k
                                    Else
                                        p1 = k1
                                    End If
                                    If k Mod k1 = 0 Then
                                        k = k / k1
                                        k1 = 1
                                    End If
                                    v = k
                                    h = k1
                                    x = 2
                                    Do Until x > p1
                                        If v Mod x = 0 And h Mod x = 0 Then
                                            v = v / x
                                            h = h / x
                                            x = x + 1
                                        Else
                                            x = x + 1
                                        End If
                                    Loop
                                    scheme = v.ToString.Trim & "+" & h.ToString.Trim
                                Else
                                    v = Format(rssale.Fields("qtybilled").Value, "#####0.#0")
                                    h = Format(rssale.Fields("qtyfree").Value, "#####0.#0")
                                End If
                                scheme = v.ToString.Trim & "+" & h.ToString.Trim
                            End If
                        End If

                    End If
                    ' With neither purchase nor transfer-in lines, the scheme comes from the
                    ' opening-stock record for the batch.
                    If flgp = 1 And flgt = 1 Then
                        scheme = rsp.Fields("scheme").Value
                    Else
                    End If
                    Text11.Text = scheme.ToString.Trim
                    Text11.Focus()
                ElseIf GetParameterDataTable("autoschemesalefrom", False, 0) = 2 Then
                    If m <> 100 Then
                        rr = Text44.Text.Trim
                        If rr = "" Then Exit Sub
                        n = Val(Text45.Text)
                        ' Mode 2 needs Text44 filled and a date in Text1.
                        If IsMaskDateBlank(Text1) Then Exit Sub
                        If Val(txtOrgRate.Text) > 0 Then Exit Sub
                        ' The date is turned back into text and characters 4–5, 1–2 and 7–10 are
                        ' rearranged into an Access #month-day-year# literal, which holds when the
                        ' text reads as dd/mm/yyyy.
                        tdate = Text1.Text
                        rs = Nothing
                        ' This matches scheme rows for product n whose from/to range covers the
                        ' date, including ranges open at one end or both. Descending orderby makes
                        ' the first row the one used.
                        constr = "select scheme1,scheme2 from scheme where ((#" & Mid(tdate, 4, 2) & "-" & Mid(tdate, 1, 2) & "-" & Mid(tdate, 7, 4) & "# between from and to) or " & _
                                    "(#" & Mid(tdate, 4, 2) & "-" & Mid(tdate, 1, 2) & "-" & Mid(tdate, 7, 4) & "# <= to and from=null) or " & _
                                    "(#" & Mid(tdate, 4, 2) & "-" & Mid(tdate, 1, 2) & "-" & Mid(tdate, 7, 4) & "# >= from and to=null) or " & _
                                    "(from=null and to=null))" & _
                                    " and pnoon=" & n.ToString.Trim & " order by orderby desc "
                        rs = pms.Db.OpenRecordset(constr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rs.RecordCount > 0 Then
                            k1 = rs.Fields("scheme1").Value
                            k2 = rs.Fields("scheme2").Value
                        Else
                            Exit Sub
                        End If
                    End If

                    ' The scheme is written only when both parts are positive, e.g. 10 and 1 give
                    ' "10+1".
                    If k1 > 0 And k2 > 0 Then
                        Text11.Text = k1.ToString.Trim & "+" & k2.ToString.Trim
                        Text11.Focus()
                    End If
                End If
            End If

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then

            ' Space builds a grid with one column per SizeMaster row, size names in row 0 and a
            ' fixed first column.
            s = "select SizeMaster.* from  SizeMaster"
            rs = pms.Db.OpenRecordset(s, Dao.RecordsetTypeEnum.dbOpenDynaset)
            With rs
                ' MoveLast makes DAO's RecordCount cover all rows before the column count is set,
                ' and MoveFirst then rewinds for the fill loop.
                If rs.RecordCount > 0 Then rs.MoveLast()
                ii = rs.RecordCount
                m = 3
                DGrid.Rows = m
                ' The extra column is the fixed label column; with three rows and two fixed, only
                ' row 2 takes quantities.
                DGrid.Cols = ii + 1
                DGrid.FixedRows = 2
                DGrid.FixedCols = 1
                rs.MoveFirst()
                m = 0
                ii = 1
                Do While Not rs.EOF
                    If Not IsDBNull(rs.Fields("size").Value) Then
                        DGrid.TextMatrix(m, ii) = rs.Fields("size").Value
                    Else
                        DGrid.TextMatrix(m, ii) = ""
                    End If
                    ii = ii + 1

                    .MoveNext()
                Loop
            End With

            ' CalSizeQty fills quantities for the batch, row 2 is labelled with the batch, and
            ' DGrid_EnterCell is called directly because setting focus in code does not start
            ' editing on its own.
            Call CalSizeQty(DGrid, Cutting(Text44), Text13.Text.Trim)
            DFrame2.Visible = True

            DGrid.Row = 2
            DGrid.Col = 1
            DGrid.TextMatrix(2, 0) = Text13.Text.Trim
            DGrid.Focus()
            DGrid_EnterCell(DGrid, System.EventArgs.Empty)

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            ' The multi-unit panel receives this box, the unit and product numbers, the batch, and
            ' the names of Text26, Text21 and Text3 with mode "Q" to write results back; the box
            ' colour is then reset.
            Dim pmsClassMultiUnit As New ELDETRO.pmsClsMultiUnit_UC
            pmsClassMultiUnit.dmLoadMultiUnitPanelForRetail(Text3, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, Val(Text45.Text), Text13.Text.Trim, dtMUnitcdt, False, lblpack.Text, Text26.Name, Text21.Name, Text3.Name, "Q", Text78)
            Text3.BackColor = Color.White
        End If
        ii = 0
        m = 0
        s = Nothing
        st = Nothing

    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        ' Enter calls KeyF, and the character is still filtered below.
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        ' Lowercase letters are upper-cased first, so the lowercase ranges below no longer match
        ' anything.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then
            eventArgs.KeyChar = Chr(0)

        End If

        ' All letters except A and N are discarded, which includes M, so letter hotkeys act only
        ' through KeyDown.
        If (Asc(eventArgs.KeyChar) >= 66 And Asc(eventArgs.KeyChar) <= 77) Or (Asc(eventArgs.KeyChar) >= 79 And Asc(eventArgs.KeyChar) <= 90) Or (Asc(eventArgs.KeyChar) >= 98 And Asc(eventArgs.KeyChar) <= 109) Or (Asc(eventArgs.KeyChar) >= 111 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = Chr(0)

        End If

    End Sub

    Private Sub Text3_LostFocus(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text3.LostFocus
        On Error Resume Next
        ' CreditCalAdd runs on every focus loss before any quantity check.
        CreditCalAdd(Me, "")
        Text3.BackColor = Color.White
        If frameAddedQty.Visible Then

            Dim dbrow() As DataRow

            ' A CHECKCREDITQTY row with value -1 or 2 selects strict mode, where a quantity above
            ' lblRemainigQty is reset to that value and focus returns; e.g. remaining 5 and typed
            ' 8 becomes 5.
            dbrow = GetParameter2DataTable("FieldName1='CHECKCREDITQTY' and (FieldValue1= -1 OR FieldValue1= 2)", False, 0, False)
            If dbrow.Length > 0 Then
                If Val(Text3.Text) > Val(lblRemainigQty.Text) Then
                    MsgBox("Please check qty is greater than remaining qty.")
                    Text3.Focus()
                    Text3.Text = Val(lblRemainigQty.Text.ToString)
                    TextSelect(Text3)
                End If
            Else
                ' In non-strict mode a zero quantity leaves before the scheme recalculation, and
                ' an excess quantity only warns.
                If Val(Text3.Text) = 0 Then
                    Exit Sub
                Else
                    If Val(Text3.Text) > Val(lblRemainigQty.Text) Then MsgBox("Please check qty is greater than remaining qty.")
                End If
            End If
        End If
        ' The scheme is recalculated from the final quantity after any reset above.
        rKCheckAndCalculateScheme(Me, True)
    End Sub
    Public Sub Text3_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next

        ' SK_NetQty converts the raw entry for the product first. Non-numeric, non-blank text or a
        ' negative value then cancels, keeping focus, while a blank box passes.
        Text3.Text = SK_NetQty(Val(Text45.Text), Text3.Text)
        If IsNumeric(Text3.Text) = False Then
            If Text3.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text3.Text) < 0 Then eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel

    End Sub


    Private Sub Text33_GotFocus(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text33.GotFocus
        On Error Resume Next
        ' Selecting all on focus lets typing replace the old value.
        Text33.SelectAll()

    End Sub

    Private Sub Text33_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next

        ' Every key, not only Enter, goes to KeyF, with no filtering.
        KeyF(eventArgs)


    End Sub
End Class
