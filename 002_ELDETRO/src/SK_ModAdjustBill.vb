' Edits and stores how a bill's amount is split across other documents, using the Adjustvalue
' table. A grid helper lays a text box over the current grid cell so a value can be typed in
' place. The save routine clears a bill's adjustment rows for one adjustment kind, then inserts
' one row per entry parsed from a label's text. That text uses the layout
' "refs::amounts::types::totypes", which is the same string the read routine builds from those
' rows, so the data can make a round trip through the label. All database work runs over the
' shared G_Con connection, and errors are passed over rather than raised.
Option Strict Off
Option Explicit On


Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module SK_ModAdjustBill

    ''' <summary>
    ''' Moves a panel holding an editing text box over the grid's current cell and loads the box
    ''' with that cell's text. For a hidden column it hides the editor instead and gives focus back
    ''' to the grid.
    ''' </summary>
    Public Function SK_SetcursorBillDues_040410(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel)
        On Error Resume Next
        Dim lst As CheckBox
        Dim col As Integer = P_Tgt.Col
        Dim row As Integer = P_Tgt.Row
        ' The method only acts when the grid has more than one row, so a grid with only its first
        ' row leaves the editor as it was.
        If P_Tgt.Rows > 1 Then '-- Loading Cell Refrence Number
            Dim r As Integer
            Dim c As Integer
            r = row
            c = col
            ' Setting Row and Col again makes that cell current, so CellWidth, CellTop, CellLeft
            ' and CellHeight below measure this cell.
            P_Tgt.Row = r
            P_Tgt.Col = c
            P_Nbox.Text = P_Tgt.get_TextMatrix(r, c)
            If P_Tgt.get_ColIsVisible(c) Then
                ' Grid cell metrics are in twips while the panel is sized in pixels, hence the
                ' conversions. The panel sits 120 twips below and 60 twips right of the cell's
                ' corner and is 20 twips shorter than the cell.
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 120)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 60)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight - 20)
                ' The box is inset 40 twips from the panel's left and 20 twips from its top, and
                ' is 80 twips narrower and 40 twips shorter. For example, a 1200 by 300 twip panel
                ' gives a 1120 by 260 twip box.
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                P_Container.Visible = True
                P_Nbox.Visible = True
                ' Tag keeps the cell's text as it was when editing began.
                P_Container.Tag = P_Nbox.Text
                lst.CheckState = System.Windows.Forms.CheckState.Checked
                ' SelectAll comes after Focus so the first keystroke replaces the whole loaded
                ' value.
                P_Nbox.Focus()
                P_Nbox.SelectAll()
            Else
                P_Container.Visible = False
                P_Nbox.Visible = False
                P_Tgt.Focus()
            End If
        End If
    End Function


    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. A'B
    ''' becomes A''B. Joining with "" first turns Nothing into an empty string.
    ''' </summary>
    Private Function Sk_SqlText(ByVal P_Value As Object) As String
        Return Replace("" & P_Value, "'", "''")
    End Function


    ''' <summary>
    ''' Rewrites the adjustment rows of bill P_Sno for kind P_AdType. It first removes the old rows,
    ''' then adds rows built from P_Lbl.Text, and finally hands that text to SK_UPDATETADJBILLS.
    ''' </summary>
    Public Function Sk_SaveBillAdjDetail(ByRef P_Sno As Object, ByRef P_Lbl As Label, ByRef P_AdType As ADJ_TYPE)
        On Error Resume Next
        Dim I As Integer
        Dim P_Refno As String = String.Empty
        Dim P_Amount
        Dim P_Chk
        Dim Rs As New ADODB.Recordset
        Dim tArr() As String
        Dim tArrType() As String
        Dim tArrAmount() As String
        Dim tArrTotype() As String
        Dim tArrNew() As String
        Dim POPU As String = String.Empty

        ' Sk_DeleteBillAdjDetail runs before the kind-specific deletes below.
        Sk_DeleteBillAdjDetail(P_Sno, P_AdType)

        ' Each kind deletes only rows with its own Type codes, and for the later kinds also its
        ' own ToType list, so rows the bill holds under other kinds stay. The first four kinds
        ' each match two codes, e.g. a sale removes Type 1 and 11.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (1,11)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (1) And Totype = 'OpeningCR'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (31,32)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (31) And Totype = 'OpeningCR'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (6,7)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (6) And Totype = 'OpeningDR'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (8,9)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (8) And Totype = 'OpeningDR'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then '-- Note This Receipts
            ' POPU holds a ready-made SQL list of quoted ToType names that is spliced into IN
            ' (...). The loop below reuses the same variable for each entry's ToType.
            POPU = "'Opening','Distribution','TransferOut'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (3)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then '-- Note This Purchase
            POPU = "'Opening','Purchase','TransferIn'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (11)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            POPU = "'Opening','Distribution','TransferOut'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (15)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            POPU = "'Opening','Purchase','TransferIn'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (4)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            POPU = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (20)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            ' The debit-side lists match 'OpeningCR' where the credit-side lists match 'Opening'.
            POPU = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (21)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            POPU = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (20)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            POPU = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (21)", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        End If

        ' A blank label inserts nothing and skips SK_UPDATETADJBILLS, but the deletes above have
        ' already run, so it clears the bill's adjustments for this kind.
        If LTrim(RTrim(P_Lbl.Text)) = "" Then
        Else
            ' The label splits on "::" into four sections: reference numbers, amounts, Type codes
            ' and ToType names. Each section is comma-separated and aligned by position, so all
            ' four sections must be present and hold at least as many entries as the first.
            tArrNew = Split(P_Lbl.Text, "::")
            tArr = Split(tArrNew(0), ",")
            tArrAmount = Split(tArrNew(1), ",")
            tArrType = Split(tArrNew(2), ",")
            tArrTotype = Split(tArrNew(3), ",")

            ' Example: "B1,B2::100,0::1,1::Opening, " gives two entries. B1 is stored with Amount
            ' 100, Type 1 and ToType Opening. B2 is skipped because its amount is 0.
            For I = LBound(tArr) To UBound(tArr)
                P_Refno = tArr(I)
                P_Amount = tArrAmount(I)
                P_Chk = tArrType(I)
                POPU = tArrTotype(I)
                ' An entry is skipped when its reference is blank or when Val reads its amount as
                ' zero or less; non-numeric text reads as 0.
                If LTrim(RTrim(P_Refno)) <> "" And Val(P_Amount) > 0 Then
                    ' The same recordset object is reopened for each entry to give AddNew an
                    ' updatable cursor. It is closed after Update so the next Open on it can
                    ' succeed.
                    Rs.Open("Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    Rs.AddNew()
                    Rs.Fields("Fromno").Value = P_Sno
                    Rs.Fields("Tono").Value = P_Refno
                    Rs.Fields("Amount").Value = Val(P_Amount)
                    Rs.Fields("Type").Value = Val(P_Chk)
                    ' A blank ToType leaves the column unset, so the single-space placeholder
                    ' written by Sk_GetBillAdjDetail is not stored.
                    If LTrim(RTrim(POPU)) <> "" Then
                        Rs.Fields("ToType").Value = POPU
                    End If
                    Rs.Update()
                    Rs.Close()
                End If
            Next
            SK_UPDATETADJBILLS(P_Sno, P_Lbl.Text, P_AdType, 0)
        End If
    End Function
    ''' <summary>
    ''' Reads bill P_Sno's adjustment rows for kind P_AdType and returns them in the label layout
    ''' that Sk_SaveBillAdjDetail parses. It returns "" when there are no rows.
    ''' </summary>
    Public Function Sk_GetBillAdjDetail(ByRef P_Sno As Object, ByRef P_AdType As ADJ_TYPE)
        On Error Resume Next
        Dim DTotAmount As Double
        Dim DRefNo As String = String.Empty
        Dim DSno As String = String.Empty
        Dim DDate As String = String.Empty
        Dim DDueDate As String = String.Empty
        Dim DTono As String = String.Empty
        Dim DType
        Dim DAmount As Double
        Dim LCount As Integer
        Dim POPU As String = String.Empty
        Dim QryAllAdj As String = String.Empty
        Dim Tot_Bal As String = String.Empty
        Dim Rs As New ADODB.Recordset

        '-- 1 Debit Qry
        Tot_Bal = ""
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            ' SQL AND binds tighter than OR, so a row is selected if it matches either filter.
            ' These are the same filters the save routine deletes with.
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (1,11) " & _
                        "Or Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (1) And Totype = 'OpeningCR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (31,32) " & _
                        "Or Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (31) And Totype = 'OpeningCR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (6,7) " & _
                        "Or Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (6) And Totype = 'OpeningDR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And Type In (8,9) " & _
                        "Or Fromno = '" & Sk_SqlText(P_Sno) & "' And Type = (8) And Totype = 'OpeningDR'"

            '-- 2 Credit Qry
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            POPU = "'Opening','Distribution','TransferOut'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (3)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            POPU = "'Opening','Purchase','TransferIn'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (11)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            POPU = "'Opening','Distribution','TransferOut'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (15)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            POPU = "'Opening','Purchase','TransferIn'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (4)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            POPU = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (20)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            POPU = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (21)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            POPU = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (20)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            POPU = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            QryAllAdj = "Select * From Adjustvalue Where Fromno = '" & Sk_SqlText(P_Sno) & "' And ToType In (" & POPU & ") And Type = (21)"
        End If

        ' A static cursor is used so RecordCount gives the real row count. If no branch matched,
        ' QryAllAdj stays empty, the Open fails, the error is passed over and "" is returned.
        Rs.Open(QryAllAdj, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        LCount = Rs.RecordCount
        If LCount > 0 Then
            Do While Not Rs.EOF
                ' Despite their names, DDueDate collects amounts, DDate collects Type codes, DSno
                ' collects ToType names and DRefNo collects Tono values. Each list grows in row
                ' order.
                DAmount = Rs.Fields("Amount").Value
                DType = Rs.Fields("Type").Value
                If LTrim(RTrim(Rs.Fields("Totype").Value)) <> "" Then
                    POPU = Rs.Fields("Totype").Value
                Else
                    ' A blank ToType is written as a single space so its position still has a
                    ' visible entry in the fourth section. The save routine trims it back to
                    ' blank.
                    POPU = " "
                End If

                DTono = Rs.Fields("Tono").Value
                If DDueDate = "" Then
                    DDueDate = DAmount
                Else
                    DDueDate = DDueDate & "," & DAmount
                End If

                If DDate = "" Then
                    DDate = DType
                Else
                    DDate = DDate & "," & DType
                End If

                If DSno = "" Then
                    DSno = POPU
                Else
                    DSno = DSno & "," & POPU
                End If

                If DRefNo = "" Then
                    DRefNo = DTono
                Else
                    DRefNo = DRefNo & "," & DTono
                End If

                DTotAmount = Val(DTotAmount) + Val(DAmount)
                Rs.MoveNext()
            Loop
            ' Example: rows (B1, 100, Type 1, Opening) and (B2, 50, Type 11, blank ToType) give
            ' "B1,B2::100,50::1,11::Opening, ".
            Tot_Bal = DRefNo & "::" & DDueDate & "::" & DDate & "::" & DSno

        End If
        Rs.Close()
        Return Tot_Bal
    End Function

End Module
