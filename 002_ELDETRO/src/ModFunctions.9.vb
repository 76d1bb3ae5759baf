' Builds and drives a modal product picker form that the caller passes in as P_Frm. With P_Status
' 0 the grid is filled from the cached product string in G_PRODUCTSTR (refreshed from the
' ProdSelection table when G_PRODSELECTIONTABLE is set) and given a header row and 14 columns.
' With P_Status above 0 the form is placed beside the name box, prefilled from the current grid
' row and shown. The chosen product is then copied back into the caller's boxes. The grid keeps
' its data between calls, so a load call has to come before any show call.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module ModFunctions

    Public Function Sk_ProdSelectionWindowUnv_Optional1(ByRef P_Frm As Object,
                                               ByRef P_Nbox As Windows.Forms.Control,
                                               ByRef P_Tbox As Windows.Forms.TextBox,
                                               ByRef P_Con As Connection,
                                               ByRef P_Sbox As Windows.Forms.Control,
                                               Optional ByRef P_Qtype As Integer = 0,
                                               Optional ByRef P_FocusCol As Integer = 0,
                                               Optional ByRef P_KBox As Windows.Forms.TextBox = Nothing,
                                               Optional ByRef P_Status As Integer = 0,
                                               Optional ByRef P_Fbox As Object = Nothing,
                                               Optional ByRef P_KeyDStr As String = "",
                                               Optional ByRef P_GetStockValue As Integer = 0) As Object


        ' Any failing statement is skipped and the next one runs. For example, when P_Fbox is
        ' Nothing, lBoxName stays Nothing, LTrim(RTrim) yields "", and Check3 becomes 0.
        On Error Resume Next

        ' Lets pending window messages run before the form's controls are changed.
        Application.DoEvents()

        Dim FrmBasCustExhCode As Object
        Dim lTempRec As New Recordset
        Dim I As Integer
        Dim lRS() As DataRow
        Dim lRecCount As Object
        Dim lSelProduct As Object
        Dim lRowCount As Object
        Dim LBoxTop As Object
        Dim lFormTop As Object
        Dim LBoxLeft As Object
        Dim lFormLeft As Object
        Dim LBoxBottom As Object
        Dim LBoxRight As Object
        Dim lBoxName As Object
        Dim lRect As RECT
        Dim lKey As Object
        Dim lCount As Object
        Dim lKeyText As Object
        Dim lRs1 As Recordset
        Dim lCompStr As Object
        Dim lI As Object


        ' Label13 keeps the stock mode. Mode 0 shows Label3 and Label11, 1 shows only Label11, and
        ' 2 hides both; any other value leaves them as they are.
        P_Frm.Label13.text = P_GetStockValue

        If P_GetStockValue = 1 Then

            P_Frm.Label3.Visible = False
            P_Frm.Label11.Visible = True

        End If


        If P_GetStockValue = 2 Then
            P_Frm.Label3.Visible = False
            P_Frm.Label11.Visible = False


        End If


        If P_GetStockValue = 0 Then

            P_Frm.Label3.Visible = True
            P_Frm.Label11.Visible = True

        End If

        lBoxName = P_Fbox.Name

        If LTrim(RTrim(lBoxName)) <> "" Then
            P_Frm.Check3.Value = 1
        Else
            P_Frm.Check3.Value = 0
        End If

        If P_Status = 0 Then

            ' The first ProdSelection row replaces the cached string and row count only when its
            ' ProductStr is non-empty. Otherwise the earlier cache stays. The RecordCount check
            ' keeps an empty table from being read.
            If G_PRODSELECTIONTABLE = True Then

                lTempRec.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                lRecCount = lTempRec.RecordCount

                If lRecCount > 0 Then

                    If lTempRec.Fields("ProductStr").Value <> "" Then

                        G_PRODUCTSTR = lTempRec.Fields("ProductStr").Value

                        G_PRSDCOUNT = lTempRec.Fields("ProdCount").Value

                    End If
                End If

                lTempRec.Close()

            End If

            ' Label6 takes the grid setting from the first Parameter row; an empty value keeps the
            ' label's current text.
            lTempRec.Open("Select * From Parameter", P_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            If lTempRec.Fields("ProductSelectionGrid").Value <> "" Then

                P_Frm.Label6.text = lTempRec.Fields("ProductSelectionGrid").Value

            End If

            lTempRec.Close()


            I = 0

            'Get Width from PARAMETER
            lRS = KbModCommonForAll.GetParameter2DataTable("fieldname1='ProductColumnSize'", False, 0, False)
            ' The product name column is plen times 125 twips, so a plen of 20 gives 2500. When no
            ' parameter row exists, or the product is 0, the width falls back to 1250.
            If lRS.Length > 0 Then
                I = ((lRS(0).Item("plen").ToString) * 125)
            End If

            If I = 0 Then
                I = 1250
            End If

            'Getting Selected Products data
            P_Frm.MSHFlexGrid1.Rows = G_PRSDCOUNT
            P_Frm.MSHFlexGrid1.Cols = 14
            P_Frm.MSHFlexGrid1.FixedRows = 0
            P_Frm.MSHFlexGrid1.FixedCols = 0
            P_Frm.MSHFlexGrid1.Row = 0
            P_Frm.MSHFlexGrid1.col = 0
            P_Frm.MSHFlexGrid1.RowSel = P_Frm.MSHFlexGrid1.Rows - 1
            P_Frm.MSHFlexGrid1.ColSel = P_Frm.MSHFlexGrid1.Cols - 1
            P_Frm.MSHFlexGrid1.Clip = G_PRODUCTSTR

            ' One extra row is appended and moved to the top to become the fixed header. With 50
            ' products, rows 1 to 50 then hold the data.
            P_Frm.MSHFlexGrid1.Rows = P_Frm.MSHFlexGrid1.Rows + 1
            P_Frm.MSHFlexGrid1.RowPosition(P_Frm.MSHFlexGrid1.Rows - 1) = 0
            P_Frm.MSHFlexGrid1.FixedRows = 1
            P_Frm.MSHFlexGrid1.Row = 1
            P_Frm.MSHFlexGrid1.col = P_FocusCol
            ' Column 0 holds the product number that the show path later returns through Text1.
            ' Column 1 holds the name that is copied back into the caller's name box.
            P_Frm.MSHFlexGrid1.TextMatrix(0, 0) = "NO"
            P_Frm.MSHFlexGrid1.ColWidth(0) = 1000
            P_Frm.MSHFlexGrid1.ColAlignment(0) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(0) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 1) = "PRODUCT NAME"
            P_Frm.MSHFlexGrid1.ColWidth(1) = I
            P_Frm.MSHFlexGrid1.ColAlignment(1) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(1) = 1


            P_Frm.MSHFlexGrid1.TextMatrix(0, 2) = "PNO"
            P_Frm.MSHFlexGrid1.ColWidth(2) = 1000
            P_Frm.MSHFlexGrid1.ColAlignment(2) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(2) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 3) = "PACKING"
            P_Frm.MSHFlexGrid1.ColWidth(3) = 1000
            P_Frm.MSHFlexGrid1.ColAlignment(3) = 7
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(3) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 4) = "COMPANY"
            P_Frm.MSHFlexGrid1.ColWidth(4) = 3000
            P_Frm.MSHFlexGrid1.ColAlignment(4) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(4) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 5) = "GROUP"
            P_Frm.MSHFlexGrid1.ColWidth(5) = 1500
            P_Frm.MSHFlexGrid1.ColAlignment(5) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(5) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 6) = "P.TAX"
            P_Frm.MSHFlexGrid1.ColWidth(6) = 1500
            P_Frm.MSHFlexGrid1.ColAlignment(6) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(6) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 7) = "S.TAX"
            P_Frm.MSHFlexGrid1.ColWidth(7) = 1500
            P_Frm.MSHFlexGrid1.ColAlignment(7) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(7) = 1

            ' Columns 8 to 12 are 1 twip wide, so they stay hidden but still carry the packing and
            ' rate values that the show path reads.
            P_Frm.MSHFlexGrid1.TextMatrix(0, 8) = "PK1"
            P_Frm.MSHFlexGrid1.ColWidth(8) = 1
            P_Frm.MSHFlexGrid1.ColAlignment(8) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(8) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 9) = "PK2"
            P_Frm.MSHFlexGrid1.ColWidth(9) = 1
            P_Frm.MSHFlexGrid1.ColAlignment(9) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(9) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 10) = "PRATE"
            P_Frm.MSHFlexGrid1.ColWidth(10) = 1
            P_Frm.MSHFlexGrid1.ColAlignment(10) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(10) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 11) = "SRATE"
            P_Frm.MSHFlexGrid1.ColWidth(11) = 1
            P_Frm.MSHFlexGrid1.ColAlignment(11) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(11) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 12) = "MRP"
            P_Frm.MSHFlexGrid1.ColWidth(12) = 1
            P_Frm.MSHFlexGrid1.ColAlignment(12) = 1
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(12) = 1

            P_Frm.MSHFlexGrid1.TextMatrix(0, 13) = "COMPOSITION"
            P_Frm.MSHFlexGrid1.ColWidth(13) = 1500
            P_Frm.MSHFlexGrid1.ColAlignment(13) = 7
            P_Frm.MSHFlexGrid1.ColAlignmentFixed(13) = 1
            P_Frm.MSHFlexGrid1.ColData(13) = "120"

            P_Frm.MSHFlexGrid1.Row = 1
            P_Frm.MSHFlexGrid1.col = 0

            ' Sets the first data cell's background to the system window colour.
            P_Frm.MSHFlexGrid1.CellBackColor = &H80000005

            ' Focus returns to the caller's chosen column after the colour is set on column 0.
            P_Frm.MSHFlexGrid1.col = P_FocusCol

            P_Frm.Label9.text = lRowCount

            P_Frm.MSHFlexGrid1.LeftCol = 0

            P_Frm.MSHFlexGrid1.Tag = lSelProduct


            'For Showing Composition
            If Val(lKeyText) > 0 Then

                lRs1 = New Recordset

                P_Frm.MSHFlexGrid1.ColWidth(13) = 5000

                P_Frm.MSHFlexGrid1.ColAlignment(13) = 1

                P_Frm.MSHFlexGrid1.ColAlignmentFixed(13) = 1

                ' For every data row, the composition names linked to the product number in column
                ' 0 are joined with ", " in name order. For example, "Alpha" and "Beta" give
                ' "Alpha, Beta", and a product with no compositions gets "".
                For lI = 1 To P_Frm.MSHFlexGrid1.Rows - 1

                    lKey = P_Frm.MSHFlexGrid1.TextMatrix(lI, 0)

                    lCompStr = ""

                    ' Single quotes in the key are doubled so the value stays inside the SQL
                    ' literal.
                    lRs1.Open("Select [Comp].Compname As Compname From prodcompdetail INNER JOIN [Comp] On Prodcompdetail.Compno = [Comp].Compno Where Val(Prodcompdetail.Pno) = '" & Replace(CStr(lKey), "'", "''") & "' Order By [Comp].Compname", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

                    While lRs1.EOF <> True

                        If lCompStr = "" Then

                            lCompStr = lRs1.Fields("Compname").Value

                        Else

                            lCompStr = lCompStr & ", " & lRs1.Fields("Compname").Value

                        End If

                        lRs1.MoveNext()

                    End While

                    lRs1.Close()

                    P_Frm.MSHFlexGrid1.TextMatrix(lI, 13) = lCompStr

                Next

            End If


            P_Frm.Label1.text = ""

            FrmBasCustExhCode = P_Frm

            ' The reset helper receives the grid, Label1, the value 1 and Label14. Label1 was
            ' cleared just before this call.
            SK_ResetgridtextProdSelWnd(FrmBasCustExhCode.MSHFlexGrid1, FrmBasCustExhCode.Label1, 1, FrmBasCustExhCode.Label14)

            ' -1 marks a load call. The show path instead returns the form's exit code.
            Sk_ProdSelectionWindowUnv_Optional1 = -1

        End If


        ' Show path. It relies on the grid already being filled by an earlier call with P_Status
        ' 0.
        If P_Status > 0 Then
            'Searching Selected Product

            P_Nbox.Tag = P_KBox.Tag

            P_Frm.Text1.Text = ""

            P_Frm.Text2.Text = ""

            ' Label1 carries the typed product name into the form; it is cleared again just before
            ' the form is shown.
            P_Frm.Label1.text = LTrim(RTrim(P_Nbox.Text))

            P_Frm.Label10.text = P_Qtype

            P_Frm.Text1.Tag = P_Tbox.Tag

            ' GetWindowRect gives the name box's screen rectangle in pixels. Its edges are
            ' converted to twips so the form can be compared with the screen size.
            GetWindowRect(P_Nbox.Handle.ToInt32, lRect)

            LBoxTop = lRect.Top * Support.TwipsPerPixelY

            LBoxLeft = lRect.Left_Renamed * Support.TwipsPerPixelX

            LBoxBottom = lRect.Bottom * Support.TwipsPerPixelX

            LBoxRight = lRect.Right_Renamed * Support.TwipsPerPixelX

            ' These values are where the form's right and bottom edges would fall if its top-left
            ' corner sat on the box's top-left.
            lFormLeft = Support.PixelsToTwipsX(P_Frm.Width) + LBoxLeft

            lFormTop = Support.PixelsToTwipsY(P_Frm.Height) + LBoxTop

            ' When the form would run off screen, its right edge is lined up with the box's right
            ' edge. For example, on a screen 1024 pixels wide with a 400 pixel form and a box
            ' starting at 800, the form's edge would fall at 1200, past 1024, so the left becomes
            ' the box's right minus 400.
            If lFormLeft > Support.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then

                LBoxLeft = LBoxRight - Support.PixelsToTwipsX(P_Frm.Width)

            End If

            ' In the same way, when the form would run off the bottom, its bottom edge is lined up
            ' with the box's bottom.
            If lFormTop > Support.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then

                LBoxTop = LBoxBottom - Support.PixelsToTwipsY(P_Frm.Height)

            End If

            P_Frm.Top = Support.TwipsToPixelsY(LBoxTop)

            P_Frm.Left = Support.TwipsToPixelsX(LBoxLeft)

            ' Scrolls the grid so the caller's focus column can be seen.
            If P_Frm.MSHFlexGrid1.ColIsVisible(P_FocusCol) = False Then
                P_Frm.MSHFlexGrid1.LeftCol = P_FocusCol
            End If

            ' The hidden fields are prefilled from whichever row is current, which is the row left
            ' selected by the previous use of the grid. Val turns blank or non-numeric cells into
            ' 0.
            lRowCount = P_Frm.MSHFlexGrid1.Row

            P_Frm.Pack1.text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 8))

            P_Frm.Pack2.text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 9))

            P_Frm.PRATE.text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 10))

            P_Frm.SRATE.text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 11))

            P_Frm.MRP.text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 12))

            P_Frm.SCHEME.text = ""

            P_Frm.EXCISE.text = ""

            P_Frm.DISCOUNT.text = ""

            P_Frm.PWEXCISE.text = ""

            P_Frm.PTAX.text = P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 6)

            P_Frm.STAX.text = P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 7)

            P_Frm.Text1.Text = Val(P_Frm.MSHFlexGrid1.TextMatrix(lRowCount, 0))

            P_Frm.Label1.text = ""

            P_Frm.Frame1.Visible = True

            P_Frm.Label8.text = P_KeyDStr

            ' Blocks until the form closes. The form is expected to leave the chosen product
            ' number in Text1 and an exit code in Text2.
            P_Frm.ShowDialog()

            lCount = P_Frm.MSHFlexGrid1.Row

            ' A product is taken only when Text1 is above 0. Exit code 0 moves focus to P_Sbox.
            ' Code 10 makes P_Fbox a tab stop and focuses it. Code 20 returns focus to the name
            ' box and replays Label12's text as keystrokes.
            If Val(P_Frm.Text2.Text) = 0 And Val(P_Frm.Text1.Text) > 0 Then

                P_Tbox.Text = P_Frm.Text1.Text

                P_Nbox.Text = P_Frm.MSHFlexGrid1.TextMatrix(lCount, 1)

                P_Sbox.Focus()

            ElseIf Val(P_Frm.Text2.Text) = "10" And Val(P_Frm.Text1.Text) > 0 Then

                P_Fbox.TabStop = True

                P_Tbox.Text = P_Frm.Text1.Text

                P_Nbox.Text = P_Frm.MSHFlexGrid1.TextMatrix(lCount, 1)

                P_Fbox.SetFocus()

            ElseIf Val(P_Frm.Text2.Text) = "20" And Val(P_Frm.Text1.Text) > 0 Then


                P_Tbox.Text = P_Frm.Text1.Text

                P_Nbox.Text = P_Frm.MSHFlexGrid1.TextMatrix(lCount, 1)

                P_Nbox.Focus()

                SendKeys.Send(P_Frm.Label12.text)

            End If

            ' The tags are updated from the current grid row on every show call, including when
            ' nothing was accepted.
            P_Nbox.Tag = P_Frm.MSHFlexGrid1.TextMatrix(lCount, 1)

            P_KBox.Tag = P_Frm.MSHFlexGrid1.TextMatrix(lCount, 1)

            P_Tbox.Tag = P_Frm.Text1.Tag

            ' The caller receives the exit code, so it can tell which of the three outcomes
            ' happened.
            Sk_ProdSelectionWindowUnv_Optional1 = Val(P_Frm.Text2.Text)

        End If

        ' P_Status is ByRef, so after a load call the caller's variable holds the row count. A
        ' later call that passes the same variable takes the show path whenever the count is above
        ' 0.
        If P_Status = 0 Then
            P_Status = G_PRSDCOUNT
        End If

        Exit Function

    End Function


End Module
