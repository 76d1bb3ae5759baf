' Event handlers for the entry fields of a form that works on credit, stock and product data
' through the shared DAO database Db. Fields turn lime on GotFocus and back to white on LostFocus,
' and Validating handlers either reformat the typed value or cancel to keep focus in the field.
' KeyDown handlers share one pattern: PageDown runs Command1, Escape moves focus to Command2 when
' ListGrid3 holds item rows and to Command3 otherwise, and control or function keys convert rates,
' split scheme quantities or fill a batch grid. LostFocus handlers call CreditCalAdd so the form's
' figures follow each edited rate or scheme.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Security.Cryptography
Imports PmsEssacDll.pms
Imports DateFormatDll.Module1

Partial Friend Class Form12
	Inherits System.Windows.Forms.Form

    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents ListGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Undoes the lime highlight that the form's GotFocus handlers apply to the field being edited.
    ''' </summary>
    Private Sub Text1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.LostFocus
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Normalises the typed date and, when it is valid, fills Text33 with the next number from the
    ''' credit table. The numbering depends on the prodid value: it runs across the whole table when
    ''' prodid is 2 and restarts each day when prodid is 3.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next

        Dim nRetVal As Integer
        Dim nCancel As Boolean
        Dim Mrs As String = String.Empty
        Dim MrsPw As String = String.Empty
        Dim Sql As String
        Dim rs As Recordset
        Dim StartDate As Date

        ' The masked text is converted before any checks, so IsDate and DateCheck see the
        ' converted form and not the raw keystrokes.
        Text1.Text() = Sk_MaskDateConversion(Text1.Text)
        Sql = Text6.Text
        SK_DateHolidayType(Sql)
        ' A date that does not parse is still accepted when IsMaskDateBlank reports the mask as
        ' empty; only a partly typed date cancels and keeps focus here.
        If Not IsDate(Text1.Text) Then
            nCancel = IsMaskDateBlank(Text1)
            If nCancel = False Then
                eventArgs.Cancel = True
                Text1.Focus()
            End If
        Else
            ' A DateCheck result of 1 rejects the date, but the code still reformats the text and
            ' computes the number below.
            nRetVal = DateCheck(Text1)
            If nRetVal = 1 Then eventArgs.Cancel = True
            Text1.Text() = DateFormat(Text1)
            If rs.Fields("prodid").Value = 2 Then

                ' Numbering here ignores the date: with a highest numberd of 41, Text33 becomes
                ' 42, and an empty result starts at 1.
                Mrs = "select max(numberd) as pw from credit"
                mytemp = Db.OpenRecordset(Mrs, RecordsetTypeEnum.dbOpenDynaset)
                If mytemp.Fields("pw").Value > 0 Then
                    Text33.Text = mytemp.Fields("pw").Value + 1
                Else
                    Text33.Text = "1"
                End If
            Else

                If rs.Fields("prodid").Value = 3 Then
                    Text6.Visible = False
                    Text33.Visible = True
                    Text1.Focus()
                    ' The number is scoped to the entered day, so only credit rows with the same
                    ' creditdate are searched.
                    StartDate = Format(CDate(Text1.Text), "dd/MM/yyyy")
                    ' The literal is assembled month-day-year from characters 4-5, 1-2 and 7-10 of
                    ' the date text, the order Jet reads between # delimiters; text 05/03/2024
                    ' gives #03-05-2024#.
                    MrsPw = "select max(numberd) as pw from  credit where creditdate=#" & Mid(StartDate, 4, 2) & "-" & Mid(StartDate, 1, 2) & "-" & Mid(StartDate, 7, 4) & "#"
                    mytemp = Db.OpenRecordset(MrsPw, RecordsetTypeEnum.dbOpenDynaset)
                    If mytemp.Fields("pw").Value > 0 Then
                        Text33.Text = mytemp.Fields("pw").Value + 1
                    Else
                        Text33.Text = "1"
                    End If

                End If

            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        nRetVal = 0
        nCancel = 0
        Mrs = Nothing
        MrsPw = Nothing
        Sql = Nothing
        rs = Nothing
        StartDate = Nothing
    End Sub
    ''' <summary>
    ''' Recomputes the tax-inclusive sale figures on every keystroke in the rate box, using the tax
    ''' plan in Text50, the product number in Text45 and the discount in Text21. It is skipped when
    ''' BatchWiseTaxPlan is set.
    ''' </summary>
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next
        If Not BatchWiseTaxPlan Then
            Call SaleRateInclusiveRateSale(Text50.Text, Text10, Val(Text45.Text), Text13, Text41, Val(Text21.Text), Nothing, "", CInt(Val(Text42.Text)))
        End If
    End Sub
    Private Sub Text10_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.GotFocus
        On Error Resume Next
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Handles the navigation keys for the rate box, and converts a tax-inclusive rate into a rate
    ''' without tax on Ctrl+E, Shift+F12 or Space.
    ''' </summary>
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next

        Dim rate As Double
        Dim dis As Double
        Dim r1 As Double
        Dim scheme As String
        Dim tax As String
        ' The rate is validated before Command1 runs, so Command1 sees a formatted value rather
        ' than raw text.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text10_Validating(Text10, New System.ComponentModel.CancelEventArgs())
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' The grid's first row holds the headings, so Rows greater than 1 means at least one
            ' item line has been entered.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If

        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' VB evaluates = before And and And before Or, so this reads as (Ctrl with E) or (Shift
        ' with F12) or Space on its own.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Or eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then
            scheme = Text50.Text


            ' The conversion needs both a tax plan and a product; if either box is blank the user
            ' is told and nothing is changed.
            Select Case scheme


                Case ""
                    MsgBox("First Select The Tax Plan")
                    Exit Sub

            End Select
            tax = Text44.Text
            Select Case tax


                Case ""
                    MsgBox("First Select The Product")
                    Exit Sub

            End Select
            rate = Val(Text10.Text)
            dis = Val(Text21.Text)
            ' A zero, negative or non-numeric rate leaves the box untouched.
            If rate <= 0 Then Exit Sub
            r1 = rate
            ' The tax plan name and the discount from Text21 go to the conversion, and its result
            ' replaces the typed rate in the box.
            r1 = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(r1, scheme, dis)
            Text10.Text = DecimalUpto24Num(r1)

        End If

        rate = 0
        dis = 0
        r1 = 0
        scheme = Nothing
        tax = Nothing
        Exit Sub

        Resume Next

    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        ' Enter is passed to KeyF before KeyValidate filters the character.
        If Asc(eventArgs.KeyChar) = 13 Then Call DateFormatDll.Module1.KeyF(eventArgs)
        Dim Keyascii As Short = Asc(eventArgs.KeyChar)
        Call KeyValidate(Keyascii)
    End Sub
    Private Sub Text10_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.LostFocus
        On Error Resume Next

        ' Recalculates the form's credit figures once the rate is final.
        Call CreditCalAdd(Me, "")
        Text10.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Leaves a blank box alone, cancels on non-numeric or negative text, and otherwise rewrites
    ''' the value through DecimalUpto24. It is Public and is also called directly by Text10_KeyDown
    ''' before Command1 runs.
    ''' </summary>
    Public Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        If Not IsNumeric(Text10.Text) Then
            If Text10.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text10.Text) < 0 Then

                eventArgs.Cancel = True
            Else
                Text10.Text = DecimalUpto24(Text10)

            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel

    End Sub
    Private Sub Text11_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.GotFocus
        On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Ctrl+D splits the quantity in Text21 by the scheme in Text11, which is written as paid+free,
    ''' moving the original total into Text39. With a blank scheme it moves the saved total from
    ''' Text39 back into Text21.
    ''' </summary>
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        Dim vValue As Double
        Dim divisor As Double
        Dim sql As String = String.Empty
        Dim addedvalue As Double
        Dim startedvalue As Double
        Dim Length As Integer
        Dim findsuperscript As Integer
        Dim ratetoberemoved As Double
        Dim AdValoremTaxPercent As Double
        Dim rstax As Recordset
        Dim schemename As String = String.Empty
        Dim totalValue As Double
        Dim SchemeString As String = String.Empty

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            SchemeString = Text11.Text
            If SchemeString = "" Then
                ' Undo path: a total saved by an earlier split is put back into Text21 and the
                ' saved copy is cleared.
                If Val(Text39.Text) <> 0 Then
                    Text21.Text = Format(Val(Text39.Text), "########0.00")
                    Text39.Text = ""
                End If
            Else
                ' A non-zero Text39 means the quantity was already split, so a second Ctrl+D does
                ' not split it again; a positive Text26 also blocks the split.
                If Val(Text39.Text) > 0 Then Exit Sub
                If Val(Text26.Text) > 0 Then Exit Sub
                totalValue = Val(Text21.Text)  ' This is the value which has been taken
                schemename = Text50.Text
                sql = "select taxplan.* from TAXPLan where taxname ='" & Replace(schemename, "'", "''") & "'"
                rstax = Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                If rstax.RecordCount > 0 Then
                    AdValoremTaxPercent = 0
                    ratetoberemoved = 0
                    ' Only the last matching taxplan row counts, because each pass overwrites both
                    ' values.
                    Do While Not rstax.EOF
                        AdValoremTaxPercent = Val(rstax.Fields("taxonrate").Value.ToString)
                        ratetoberemoved = Val(rstax.Fields("percent").Value.ToString)
                        rstax.MoveNext()
                    Loop

                    ' The split applies only when taxonrate is 2 or 3; with any other value the
                    ' full total stays in Text21.
                    If AdValoremTaxPercent = 2 Or AdValoremTaxPercent = 3 Then
                        findsuperscript = InStr(SchemeString, "+")
                        Length = SchemeString.Trim.Length
                        ' The text before the + is the paid part and the text after it is the free
                        ' part; Mid with the trimmed length safely takes the rest of the string.
                        startedvalue = Val(Mid(SchemeString, 1, findsuperscript - 1))
                        addedvalue = Val(Mid(SchemeString, findsuperscript + 1, Length))

                        divisor = startedvalue + addedvalue
                        ' Scheme 10+2 with a total of 120 gives 10*120/12 = 100 paid units.
                        vValue = startedvalue * totalValue / divisor

                        If AdValoremTaxPercent = 3 Then
                            ' With taxonrate 3 the paid share also has the plan's percent removed:
                            ' 100 at 5 percent becomes 100*100/105 = 95.24.
                            vValue = vValue * 100 / (100 + ratetoberemoved)
                        End If

                        Text21.Text = Format(Val(vValue), "########0.00")
                        Text39.Text = Format(Val(totalValue), "########0.00")
                    Else
                        Text21.Text = Format(Val(totalValue), "########0.00")
                        Text39.Text = ""

                    End If
                End If
            End If
        End If

        vValue = Nothing
        divisor = Nothing
        sql = Nothing
        addedvalue = Nothing
        startedvalue = Nothing
        Length = Nothing
        findsuperscript = Nothing
        ratetoberemoved = Nothing
        AdValoremTaxPercent = Nothing
        rstax = Nothing
        schemename = Nothing
        totalValue = Nothing
        SchemeString = Nothing
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Dim Keyascii As Short = Asc(eventArgs.KeyChar)
        ' Each character is passed through KeyValidateSpecialChar, and the key is replaced by what
        ' it returns.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Keyascii))
        ' Enter on a filled scheme box jumps straight to Text14; on an empty one it falls back to
        ' the usual KeyF handling.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Not Text11.Text.Trim = "" Then
                Text14.Focus()
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub Text11_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.LostFocus
        On Error Resume Next

        ' The scheme is checked first, then the credit figures are recalculated, and then the
        ' scheme calculation runs against those new figures.
        Call SchemeCheck(Text11)
        Call CreditCalAdd(Me, "")
        Call rKCheckAndCalculateScheme(Me, True)
        Text11.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown

        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' Validating first lets a bad date cancel before Command1 runs; the result of that
        ' validation is not checked here.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Text12_Validating(eventSender, New System.ComponentModel.CancelEventArgs())
            Call Command1_Click(Command1, New System.EventArgs())

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If


    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub Text12_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.LostFocus
        On Error Resume Next

        Text12.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Accepts an empty mask or a valid date, which Sk_ValidMSKDateMMYY then adjusts, using
    ''' day-month-year or month-year layout as UseDateInDMY selects. It also cancels any date more
    ''' than ten years after the yearto value in Mytable1000.
    ''' </summary>
    Public Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        Dim nCancel As Boolean
        Dim TempDate As Date
        If Not IsDate(Text12.Text) Then
            nCancel = IsMaskDateBlankExp(Text12, UseDateInDMY)
            If nCancel = False Then
                eventArgs.Cancel = True
                Text12.Focus()
            End If
        Else
            Call Sk_ValidMSKDateMMYY(Text12)
        End If

        TempDate = Nothing
        ' A box holding only the mask slashes counts as empty, and the range check is skipped.
        If Text12.Text.Replace("/", "").Trim <> "" Then
            TempDate = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddYears(10)
            If Text12.Text > TempDate Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                eventArgs.Cancel = True
                Text12.Focus()

            End If
        End If

        eventArgs.Cancel = eventArgs.Cancel
        nCancel = Nothing

    End Sub
    Private Sub Text13_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.GotFocus
        On Error Resume Next
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Ctrl+D or F11 fills Grid1 with one row per stock batch of the product whose number is in
    ''' Text45, and Ctrl+E or F12 loads its multi-year batch detail into MSHFlexGrid1. Ctrl+F opens
    ''' the batch window, and Escape and PageDown work as in the other fields.
    ''' </summary>
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next

        Dim Taxstring As String = String.Empty
        Dim Sql1 As String = String.Empty
        Dim Rateper As Integer
        Dim scheme As String = String.Empty
        Dim batchno As String = String.Empty
        Dim BatchPno1 As Integer
        Dim k As Integer
        Dim i As Integer
        Dim rsParameterSql As String = String.Empty
        Dim rsParameterSql2 As String = String.Empty
        Dim Col As Integer
        Dim count As Integer
        Dim SqlString As String = String.Empty
        Dim rsParameter As String = String.Empty
        Dim Rs5 As Recordset
        Dim rsparameter2 As Recordset
        Dim Pno1 As Integer
        Dim CountUniqueRecord As Integer
        Dim Rs1 As Recordset

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Call Command1_Click(Command1, New System.EventArgs())

        End If
        Call DateFormatDll.Module1.Keyb(eventArgs)

        ' Nothing happens without a product in Text44; the product number itself comes from
        ' Text45.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            CountUniqueRecord = 0
            ' Indexes 1 to 12 hold the headings, or 1 to 13 when the expiry date column is shown,
            ' so 13 is the largest index used.
            Dim values(13) As Object
            SqlString = Text44.Text
            Select Case SqlString
                Case ""
                    Exit Sub
            End Select

            Pno1 = CInt(Val(Text45.Text))
            Grid1.Visible = True
            rsParameter = "select stock.* from  stock where pno1 =" & Str(Pno1).Trim
            Rs5 = Db.OpenRecordset(rsParameter, RecordsetTypeEnum.dbOpenDynaset)
            If Rs5.RecordCount > 0 Then Rs5.MoveFirst()
            count = 0
            ' The first pass over the stock rows only counts them, so the grid can be sized before
            ' it is filled.
            Do While Rs5.EOF <> True
                count = count + 1
                Rs5.MoveNext()
            Loop
            ' If the product has no stock rows, the grid is hidden and focus goes back to the
            ' product box.
            If count = 0 Then
                Grid1.Visible = False
                Text44.Focus()
                Exit Sub
            End If
            Grid1.FixedCols = 0
            Col = 1
            values(Col) = "PNO1"
            Col = Col + 1
            values(Col) = "PNO2"
            Col = Col + 1
            values(Col) = batchName()
            Col = Col + 1

            ' Show column headings of the grid according to
            ' whether the expiry date is to be used or not.
            '-----------------------------------
            rsParameterSql = "select * from parameter"
            rsparameter2 = Db.OpenRecordset(rsParameterSql, RecordsetTypeEnum.dbOpenDynaset)
            ' The parameter table's useexpdate flag adds the Exp. Date heading, and the same flag
            ' is checked again per row so the cells line up with the headings.
            If rsparameter2.Fields("useexpdate").Value = True Then
                values(Col) = "Exp. Date"
                Col = Col + 1
            End If
            If rsparameter2 IsNot Nothing Then rsparameter2.Close()
            '-----------------------------------
            values(Col) = "Qty."
            Col = Col + 1
            values(Col) = "Free"
            Col = Col + 1
            values(Col) = "Sale Rate"
            Col = Col + 1
            values(Col) = "Discount"
            Col = Col + 1
            values(Col) = "Scheme"
            Col = Col + 1
            values(Col) = "Tax Plan"
            Col = Col + 1
            values(Col) = "Pur. Rate"
            Col = Col + 1

            values(Col) = "Trade Rate"
            Col = Col + 1

            values(Col) = "MRP"
            ' Col now points at the last heading, so it equals the column count: 12 without expiry
            ' dates and 13 with them.
            Grid1.Cols = Col
            Grid1.Rows = count + 1

            For i = 0 To Col - 1
                Grid1.Col = i
                Grid1.Row = 0
                ' Grid column i takes heading values(i+1), because the headings start at index 1
                ' while grid columns start at 0.
                Grid1.Text = values(i + 1)
                Grid1.set_ColWidth(i, 1500)
            Next i
            ' k is the next grid row to fill; row 0 holds the headings.
            k = 1
            If Rs5.RecordCount > 0 Then Rs5.MoveFirst()
            Do While Rs5.EOF <> True

                Col = 0
                Sql1 = "select * from product where pno1=" & Str(Rs5.Fields("pno1").Value.ToString.Trim)
                Rs1 = Db.OpenRecordset(Sql1, RecordsetTypeEnum.dbOpenDynaset)
                CountUniqueRecord = Rs1.RecordCount
                ' Stock rows with no matching product record are skipped without using a grid row,
                ' so trailing rows stay empty when any are skipped.
                If CountUniqueRecord > 0 Then
                    Grid1.set_TextMatrix(k, Col, Val(Rs5.Fields("pno1").Value.ToString.Trim))
                    Col = Col + 1
                    Grid1.set_TextMatrix(k, Col, Val(Rs5.Fields("pno2").Value.ToString.Trim))
                    Col = Col + 1

                    If Not IsDBNull(Rs5.Fields("batchno").Value) Then
                        Grid1.set_TextMatrix(k, Col, Rs5.Fields("batchno").Value)
                    Else
                        Grid1.set_TextMatrix(k, Col, "")
                    End If
                    Col = Col + 1

                    ' Show the expiry date column of the grid according to
                    ' whether the expiry date is to be used or not.
                    '--------------------------------
                    rsParameterSql2 = "select * from parameter"
                    rsparameter2 = Db.OpenRecordset(rsParameterSql2, RecordsetTypeEnum.dbOpenDynaset)
                    If rsparameter2.Fields("useexpdate").Value = True Then
                        If Not IsDBNull(Rs5.Fields("expdate").Value) Then
                            ' The expiry date is shown as day/month/year or as month/year,
                            ' following UseDateInDMY.
                            Grid1.set_TextMatrix(k, Col, Format(CDate(Rs5.Fields("expdate").Value), If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
                        Else
                            Grid1.set_TextMatrix(k, Col, "")
                        End If
                        Col = Col + 1
                    End If
                    rsparameter2.Close()
                    '--------------------------------

                    Grid1.set_TextMatrix(k, Col, Format(Val(Rs5.Fields("quantity").Value.ToString), "########0.0##"))
                    Col = Col + 1
                    ' The second increment skips the Free column, which is left blank.
                    Col = Col + 1
                    Grid1.set_TextMatrix(k, Col, DecimalUpto24Num(Rs5.Fields("salerate").Value))
                    Col = Col + 1

                    If Not IsDBNull(Rs5.Fields("pno1").Value) Then
                        BatchPno1 = Rs5.Fields("pno1").Value
                    Else
                        BatchPno1 = 0
                    End If
                    If Not IsDBNull(Rs5.Fields("batchno").Value) Then
                        batchno = Rs5.Fields("batchno").Value
                    Else
                        batchno = ""
                    End If
                    If IsDBNull(Rs5.Fields("scheme").Value) Then
                        scheme = ""
                    Else
                        scheme = Rs5.Fields("scheme").Value
                    End If
                    ' The Discount column always shows 0, because Rateper is not read from the
                    ' stock row.
                    Rateper = 0
                    If IsDBNull(Rs1.Fields("saletax").Value) Then
                        Taxstring = "0"
                    Else
                        Taxstring = Rs1.Fields("saletax").Value.ToString.Trim
                    End If

                    Grid1.set_TextMatrix(k, Col, Rateper)
                    Col = Col + 1
                    Grid1.set_TextMatrix(k, Col, scheme)
                    Col = Col + 1
                    Grid1.set_TextMatrix(k, Col, Taxstring)
                    Col = Col + 1
                    ' Pur. Rate shows the purchase rate plus the excise amount; 50 plus 2.5 shows
                    ' as 52.5 in DecimalUpto24Num's format.
                    Grid1.set_TextMatrix(k, Col, DecimalUpto24Num(Val(Rs5.Fields("purchaserate").Value.ToString + Val(Rs5.Fields("excise").Value.ToString))))
                    Col = Col + 1
                    Grid1.set_TextMatrix(k, Col, DecimalUpto24Num(Val(Rs5.Fields("traderate").Value.ToString)))
                    Col = Col + 1

                    Grid1.set_TextMatrix(k, Col, Format(Val(Rs5.Fields("mrp").Value.ToString), "########0.00"))
                    Col = Col + 1

                    k = k + 1
                End If
                If Rs1 IsNot Nothing Then Rs1.Close()
                Rs5.MoveNext()

                ' This exit matches the loop test, so the loop ends on the same condition either
                ' way.
                If Rs5.EOF = True Then Exit Do

            Loop

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            K_BATCH_WISE_DETAIL_MULTI_YEAR(Text13.Text.Trim, Val(Text45.Text), MSHFlexGrid1)
        End If
        ' The current cell is set to the first data cell on every key, whether or not the grid was
        ' filled this time.
        Grid1.Row = 1
        Grid1.Col = 0

        ' The grid is brought to the front and given focus only while it is visible.
        If Grid1.Visible = True Then
            Grid1.BringToFront()

            Grid1.Focus()
        End If

        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F Then ShowBatchWindow(1)

        Taxstring = Nothing
        Sql1 = Nothing
        Rateper = Nothing
        scheme = Nothing
        batchno = Nothing
        BatchPno1 = Nothing
        k = Nothing
        i = Nothing
        rsParameterSql = Nothing
        rsParameterSql2 = Nothing
        Col = Nothing
        count = Nothing
        SqlString = Nothing
        rsParameter = Nothing
        rsparameter2 = Nothing
        Pno1 = Nothing
        CountUniqueRecord = Nothing
        Rs1 = Nothing

    End Sub
End Class
