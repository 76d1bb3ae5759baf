' Handles two entry boxes on Form12: the tax plan box (Text50) and the godown box (Text52). Each
' box can be filled from a pick list of taxplan or Godown names and is checked with
' SK_Strvalidate, which is also given the companion boxes Text51 and Text53. Double-click opens
' the list, and so does Enter or the first focus when the entry is blank or does not match; the
' shared showTaxplan flag limits the focus-time list to whichever box is entered first. Ctrl+D in
' the tax plan box fills MSHFlexGrid1 with a line-by-line breakdown of the plan applied to Text8,
' and leaving that box calls CreditCalAdd. Every handler uses On Error Resume Next, so a failing
' query or call skips that statement and the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports DateFormatDll
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Command10 is in the tab order only while Text52 is blank; Text52_TextChanged switches this.
    ''' </summary>
    Public WithEvents Command10 As System.Windows.Forms.Button
    ''' <summary>
    ''' Text53 is the companion box passed to SK_Strvalidate with the GodownNo column for Text52,
    ''' and it is reset to "0" whenever Text52 is cleared.
    ''' </summary>
    Public WithEvents Text53 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Double-click always opens the tax plan list, which shows only plans with applicablefor = 1,
    ''' and then re-checks the chosen name with SK_Strvalidate against taxplan's Sno and taxName
    ''' columns.
    ''' </summary>
    Private Sub Text50_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text50.DoubleClick
        On Error Resume Next
        Dim S As String = String.Empty
        S = "Select distinct taxName As B From taxplan where applicablefor = 1  Order By taxname"
        Call SK_Selectionwindow(Text50, S, "TAX PLAN LIST", G_Con, Text4, 0)
        Call SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "")
        S = Nothing
    End Sub

    Private Sub Text50_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text50.GotFocus
        On Error Resume Next
        Text50.SelectAll()
        Dim S As String = String.Empty

        ' showTaxplan is shared with Text52_GotFocus, and this file only sets it True, so the
        ' focus-time list opens only for whichever of the two boxes is entered first while the
        ' flag is False.
        If showTaxplan = False Then
            showTaxplan = True
            ' Or does not short-circuit, so SK_Strvalidate runs even on blank text; a valid
            ' existing entry is kept and no list appears.
            If Text50.Text.Trim = "" Or SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "") = False Then

                S = "Select distinct taxName As B From taxplan where applicablefor = 1  Order By taxname"

                ' A name left in NewTaxNameFromMasterCalling is put in the box before the list
                ' opens, then cleared so it is applied only once.
                If NewTaxNameFromMasterCalling <> "" Then
                    Text50.Text = NewTaxNameFromMasterCalling
                End If
                NewTaxNameFromMasterCalling = ""


                Call SK_Selectionwindow(Text50, S, "TAX PLAN LIST", G_Con, Text4, 0)

                Call SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "")
                Call KeyF(eventArgs)
            End If
        End If

        ' Lime marks the focused box; LostFocus puts back the resting colour.
        Text50.BackColor = Color.Lime
        S = Nothing
    End Sub

    Private Sub Text50_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text50.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        ' Keys.Next is PageDown, which validates the entry and then runs Command1_Click.
        ' Validating gets a fresh CancelEventArgs that is thrown away, so a failed check does not
        ' stop Command1_Click.
        If KeyCode = System.Windows.Forms.Keys.Next Then
            Call Text50_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
            Call Command1_Click(Command1, New System.EventArgs())
        End If


        ' Escape moves focus to Command2 when ListGrid3 has more than one row, otherwise to
        ' Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If

        End If
    End Sub

    Private Sub Text50_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text50.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Lower-case a to z (codes 97 to 122) are swapped for upper case in the event; KeyAscii
        ' keeps the code as typed, which does not affect the Enter test below.
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
        Dim S As String = String.Empty
        ' Enter on a blank or unmatched name opens the pick list instead of moving on; only a name
        ' that already passes SK_Strvalidate goes on to KeyF.
        If KeyAscii = 13 Then
            If Text50.Text.Trim = "" Or SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "") = False Then
                S = "Select distinct taxName As B From taxplan where applicablefor = 1  Order By taxname"

                Call SK_Selectionwindow(Text50, S, "TAX PLAN LIST", G_Con, Text4, 0)

                Call SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "")

            Else

                Call KeyF(eventArgs)
            End If
        End If

        S = Nothing
    End Sub

    Private Sub Text50_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text50.KeyUp
        'Add or subtract tax at KeyUp
        On Error Resume Next

        Dim PBefore As Double, APbefore As Double
        Dim I As Integer
        Dim TotalP As Double
        Dim PP As Double
        Dim taxamount As Double, basic As Double

        Dim batchuser As String = String.Empty
        Dim S As String = String.Empty
        ' DAO Seek needs an index chosen first, so party1 is set before the loop looks up each
        ' line's account for column 5.
        Mytable3.Index = "party1"

        Dim TNPkachha As String = String.Empty
        ' Ctrl+D lists every taxplan line of the plan named in Text50 in orderby order, applied to
        ' the amount in Text8, with Text20 (INV) taken off the base of after-discount lines.
        If eventArgs.Control = True And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            batchuser = Text44.Text
            ' Both a product in Text44 and a tax plan name are required; if either is missing, a
            ' message is shown and no grid appears.
            If batchuser = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            Dim tempClass As Integer = Val(Text45.Text)
            Dim BT As Double = Val(Text8.Text)
            Dim INV As Double = Val(Text20.Text)
            TotalP = 0
            PP = 0

            TNPkachha = Text50.Text

            If TNPkachha = "" Then
                MsgBox("First Select The Tax Plan")
                Exit Sub
            End If
            ' Single quotes in the name are doubled so the name stays inside the SQL string
            ' literal.
            S = "select taxplan.* from  taxplan where (taxname =" & "'" & TNPkachha.Trim.Replace("'", "''") & "'" & ") order by orderby"
            mytemp = Db.OpenRecordset(S, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            I = 0
            ' A plan with no rows leaves the grid hidden and the box editable.
            If mytemp.RecordCount > 0 Then
                mytemp.MoveFirst()

            Else
                Exit Sub
            End If
            Text50.ReadOnly = True
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.BringToFront()
            MSHFlexGrid1.Focus()
            ' Row 0 holds the six headings. The grid starts with 2 rows and gains one row per
            ' taxplan line, so it always ends with an empty trailing row.
            With MSHFlexGrid1
                .Cols = CType(6, Short)
                .Rows = CType(2, Short)
                .Row = I
                .Col = 0
                .Text = "Amount"
                .Row = I
                .Col = 1
                .Text = "Percent"
                .Row = I
                .Col = 2
                .Text = "Tax/Sur./Disc."
                .Row = I
                .Col = 3
                .Text = "Before / After"
                .Row = I
                .Col = 4
                .Text = "Amount"
                .Row = I
                .Col = 5
                .Text = "A/C Name"
            End With
            ' taxamount is the running total: it starts at Text8, each tax line adds its amount
            ' and each discount line subtracts its amount. basic is the base for the next line and
            ' is reset to taxamount after each tax or discount line, so lines compound in orderby
            ' order.
            taxamount = Val(Text8.Text)
            basic = taxamount
            Do While Not mytemp.EOF
                I = I + 1
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                If Val(mytemp.Fields("percent").Value) <> 0 Then
                    ' A surcharge line is worked on TotalP, the tax gathered so far, and not on
                    ' the running amount. It adds to no total and does not reset basic, so basic
                    ' stays at TotalP until the next tax or discount line.
                    If mytemp.Fields("taxsur").Value = 2 Then
                        basic = TotalP
                    End If
                    ' afterbefore 1 takes INV off the base shown in column 0; any other value
                    ' shows basic unchanged.
                    If mytemp.Fields("afterbefore").Value = 1 Then
                        With MSHFlexGrid1
                            .Row = I
                            .Col = 0
                            .Text = Format(Val(basic - INV), "########0.00")
                        End With
                    Else
                        With MSHFlexGrid1
                            .Row = I
                            .Col = 0
                            .Text = Format(Val(basic), "########0.00")
                        End With
                    End If
                    With MSHFlexGrid1
                        .Row = I
                        .Col = 1
                        .Text = Format(Val(mytemp.Fields("percent").Value.ToString()), "########0.00")
                        .Row = I
                        .Col = 2
                        ' taxsur values outside 1 to 3 leave column 2 blank, and afterbefore
                        ' values other than 1 or 2 leave column 3 blank.
                        If mytemp.Fields("taxsur").Value = 1 Then
                            .Text = "Tax"
                        ElseIf mytemp.Fields("taxsur").Value = 2 Then
                            .Text = "Surcharge"
                        ElseIf mytemp.Fields("taxsur").Value = 3 Then
                            .Text = "Discount"
                        End If
                        .Row = I
                        .Col = 3
                        If mytemp.Fields("afterbefore").Value = 1 Then
                            .Text = "After Dis."
                        ElseIf mytemp.Fields("afterbefore").Value = 2 Then
                            .Text = "Before Dis."
                        End If

                        If mytemp.Fields("afterbefore").Value = 1 Then 'after discount 
                            If mytemp.Fields("taxsur").Value = 1 Then 'if tax
                                ' Example with Text8 = 1000 and Text20 = 100: a 10% tax line after
                                ' discount shows 900.00 in column 0 and 90.00 in column 4, raises
                                ' taxamount to 1090, and the next line starts from basic = 1090.
                                TotalP = TotalP - PP + ((basic - INV) * mytemp.Fields("percent").Value) / 100 'use for net amount
                                APbefore = APbefore + ((basic - INV) * mytemp.Fields("percent").Value) / 100 ' use for part amount (insurance)
                                taxamount = taxamount + ((basic - INV) * mytemp.Fields("percent").Value) / 100 'use for bank

                            ElseIf mytemp.Fields("taxsur").Value = 3 Then ' if discount
                                PP = TotalP - PP + ((basic - INV) * mytemp.Fields("percent").Value) / 100
                                PBefore = PBefore + ((basic - INV) * mytemp.Fields("percent").Value) / 100
                                taxamount = taxamount - ((basic - INV) * mytemp.Fields("percent").Value) / 100
                            End If
                        Else 'before discount
                            If mytemp.Fields("taxsur").Value = 1 Then 'if tax
                                ' Before-discount tax is worked on the full basic: with Text8 =
                                ' 1000, a 10% line shows 1000.00 and 100.00, and taxamount becomes
                                ' 1100.
                                TotalP = TotalP + (basic * mytemp.Fields("percent").Value) / 100 'use for net amount
                                APbefore = APbefore + (basic * mytemp.Fields("percent").Value) / 100 ' use for part amount (insurance)
                                taxamount = taxamount + (basic * mytemp.Fields("percent").Value) / 100 'use for bank

                            ElseIf mytemp.Fields("taxsur").Value = 3 Then ' if discount
                                PP = TotalP - PP + ((basic - INV) * mytemp.Fields("percent").Value) / 100
                                PBefore = PBefore + ((basic - INV) * mytemp.Fields("percent").Value) / 100
                                taxamount = taxamount - ((basic - INV) * mytemp.Fields("percent").Value) / 100
                            End If

                        End If
                        .Row = I
                        .Col = 4
                        ' Column 4 shows this line's own amount, worked on the same base as column
                        ' 0; afterbefore values other than 1 or 2 leave it blank.
                        If mytemp.Fields("afterbefore").Value = 1 Then
                            .Text = Format(Val(((basic - INV) * mytemp.Fields("percent").Value) / 100), "########0.00")
                        ElseIf mytemp.Fields("afterbefore").Value = 2 Then
                            .Text = Format(Val((basic * mytemp.Fields("percent").Value) / 100), "########0.00")

                        End If

                        ' When no party matches the line's account, column 5 stays empty.
                        Mytable3.Seek("=", mytemp.Fields("account").Value)
                        If Not Mytable3.NoMatch Then
                            .Row = I
                            .Col = 5
                            .Text = CStr(Mytable3.Fields("pname").Value)
                        End If
                        If mytemp.Fields("taxsur").Value = 1 Then
                            basic = taxamount
                        ElseIf mytemp.Fields("taxsur").Value = 3 Then
                            basic = taxamount

                        End If
                    End With


                End If

                mytemp.MoveNext()

            Loop

        End If

    End Sub

    Private Sub Text50_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text50.LostFocus
        On Error Resume Next

        Dim orgf As Integer
        Dim jhengali As Integer
        Dim S As String = String.Empty
        Dim Gali1 As String = String.Empty
        orgf = 0

        ' The count of sale plans with orderby = 1 is read into jhengali, and then mytemp is
        ' reopened on those rows before CreditCalAdd is called with the form. mytemp is also the
        ' recordset the Ctrl+D breakdown uses, so this replaces whatever that left in it.
        S = "select count(*) as p1 from  taxplan where (orderby = 1  and applicablefor=1)" ' the tax plan in which orderby is set to 1 
        mytemp = Db.OpenRecordset(S, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Not IsDBNull(mytemp.Fields("p1").Value) Then jhengali = mytemp.Fields("p1").Value Else jhengali = 0
        Gali1 = "select taxplan.* from  taxplan where orderby = 1 and applicablefor=1"
        mytemp = Db.OpenRecordset(Gali1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        Call CreditCalAdd(Me, "")

        ' Puts back the resting colour in place of the Lime highlight set on focus.
        Text50.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Public Sub Text50_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text50.Validating
        On Error Resume Next
        ' The entry is refused, keeping focus in the box, when SK_Strvalidate fails or when
        ' dmValidateTaxPlan rejects it as a sale plan; only the second case shows "Invalid Entry".
        ' Cancel holds focus only when this runs as the real Validating event, not when it is
        ' called directly as on PageDown.
        If SK_Strvalidate(Text50, Text51, "Sno", "taxName", "taxplan", G_Con, "") = False Then eventArgs.Cancel = True
        If dmValidateTaxPlan(taxplanType.sale, Text50.Text) = False Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel

    End Sub
    Private Sub Text52_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.TextChanged
        On Error Resume Next

        ' A blank godown lets Tab reach Command10 and resets Text53 to "0"; any text takes
        ' Command10 out of the tab order.
        If Text52.Text.Trim = "" Then
            Command10.TabStop = True

        Else
            Command10.TabStop = False

        End If
        If Text52.Text.Trim = "" Then Text53.Text = "0"
    End Sub

    Private Sub Text52_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.DoubleClick
        On Error Resume Next
        Dim S As String = String.Empty
        ' Double-click always opens the godown list from [Godown] and re-checks the choice,
        ' matching GodownName and passing the GodownNo column with Text53.
        S = "Select Distinct GodownName As B From [Godown] Order By GodownName"

        Call SK_Selectionwindow(Text52, S, "Godown LIST", G_Con, Text40, 0)
        Call SK_Strvalidate(Text52, Text53, "GodownNo", "GodownName", "[Godown]", G_Con, "")
        S = Nothing
    End Sub

    Private Sub Text52_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.GotFocus
        On Error Resume Next
        Dim S As String = String.Empty
        Text52.SelectAll()
        ' This uses the same showTaxplan flag as the tax plan box, so once either box has opened
        ' its list on focus, this box no longer does.
        If showTaxplan = False Then
            showTaxplan = True
            If Text52.Text.Trim = "" Or SK_Strvalidate(Text52, Text53, "GodownNo", "GodownName", "[Godown]", G_Con, "") = False Then

                ' NewGodownNameFromMasterCalling is used once in the same way as the pending tax
                ' plan name.
                If NewGodownNameFromMasterCalling <> "" Then
                    Text52.Text = NewGodownNameFromMasterCalling
                End If
                NewGodownNameFromMasterCalling = ""

                S = "Select Distinct GodownName As B From [Godown] Order By GodownName"

                Call SK_Selectionwindow(Text52, S, "Godown LIST", G_Con, Text40, 0)
                Call SK_Strvalidate(Text52, Text53, "GodownNo", "GodownName", "[Godown]", G_Con, "")

            End If
        End If

        Text52.BackColor = Color.Lime
        S = Nothing
    End Sub

    Private Sub Text52_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode

        Call Keyb(eventArgs)
        ' PageDown runs Command1_Click directly; unlike the tax plan box, no validation runs
        ' first.
        If KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        ' Escape follows the same rule as the tax plan box: Command2 when ListGrid3 has more than
        ' one row, otherwise Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then

            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub

    Private Sub Text52_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim S As String = String.Empty
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If

        ' Enter opens the godown list for a blank or unmatched name; only a matching name goes on
        ' to KeyF.
        If KeyAscii = 13 Then
            If Text52.Text.Trim = "" Or SK_Strvalidate(Text52, Text53, "GodownNo", "GodownName", "[Godown]", G_Con, "") = False Then
                S = "Select Distinct GodownName As B From [Godown] Order By GodownName"
                Call SK_Selectionwindow(Text52, S, "Godown LIST", G_Con, Text40, 0)
                Call SK_Strvalidate(Text52, Text53, "GodownNo", "GodownName", "[Godown]", G_Con, "")

            Else
                Call KeyF(eventArgs)
            End If
        End If

        S = Nothing
    End Sub

    Private Sub Text52_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.LostFocus
        On Error Resume Next

        ' Puts back the resting colour in place of the Lime highlight set in Text52_GotFocus.
        Text52.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
End Class
