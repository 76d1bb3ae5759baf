' Procedures behind an inventory form: one lays out a four-column invoice grid header, one fills a
' party's headquarter, headquarter number and city from a database lookup and then runs
' Sk_GetPartyOpInvt, one expands an abbreviated rate name typed into a box, and one places an edit
' box over the current grid cell. The cell editor stores the chosen row and column in the shared
' P_Mrow and P_Mcol. Each procedure uses On Error with Resume Next, so a failing statement is
' skipped and the rest still runs.
Imports ADODB
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports AxMSHierarchicalFlexGridLib
Imports PMSWNET.ResizeWindowsApi
Imports GlobalFunctionWindowsApplication
Partial Module Sk_ModInventory
    Public Sub Sk_ResizeTransitToutGrid(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ERR1
        Dim I As Integer
        With Sk_FrmInventory
            .MSHFlexGrid3.Clear()
            .MSHFlexGrid3.Rows = 2
            .MSHFlexGrid3.Cols = 4
            ' Rows is set to 2 beforehand because the grid needs more rows than fixed rows when
            ' FixedRows is assigned.
            .MSHFlexGrid3.FixedRows = 1
            .MSHFlexGrid3.FixedCols = 1
            .MSHFlexGrid3.set_TextMatrix(0, 0, "INV NO")
            .MSHFlexGrid3.set_ColWidth(0, 1400)
            ' Alignment 1 is left-centre and 7 is right-centre, so the count and gross columns
            ' line up on the right while all headers stay left-aligned.
            .MSHFlexGrid3.set_ColAlignment(0, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid3.set_TextMatrix(0, 1, "INV DATE")
            .MSHFlexGrid3.set_ColWidth(1, 1100)
            .MSHFlexGrid3.set_ColAlignment(1, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid3.set_TextMatrix(0, 2, "N.ITEM")
            .MSHFlexGrid3.set_ColWidth(2, 1000)
            .MSHFlexGrid3.set_ColAlignment(2, 7)
            .MSHFlexGrid3.set_ColAlignmentFixed(2, 1)
            .MSHFlexGrid3.set_TextMatrix(0, 3, "GROSS")
            .MSHFlexGrid3.set_ColWidth(3, 1200)
            .MSHFlexGrid3.set_ColAlignment(3, 7)
            .MSHFlexGrid3.set_ColAlignmentFixed(3, 1)
            ' Dropping back to one row leaves only the header, so callers append data rows to an
            ' empty grid.
            .MSHFlexGrid3.Rows = 1 'set count the initial rows
            ' Cell colours apply only to the current cell, so each header cell is selected in turn
            ' and painted with the fixed-row colours.
            For I = 0 To .MSHFlexGrid3.Cols - 1
                .MSHFlexGrid3.Row = 0
                .MSHFlexGrid3.Col = I
                .MSHFlexGrid3.CellBackColor = .MSHFlexGrid3.BackColorFixed
                .MSHFlexGrid3.CellForeColor = .MSHFlexGrid3.ForeColorFixed
            Next I

        End With
        I = 0
        Exit Sub
ERR1:
        Resume Next
    End Sub
    Public Sub Sk_GetInventoryPartyDetail(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ERR1
        Dim SQL As String
        Dim rsPrate As Recordset
        Dim Rscount As Integer
        With Sk_FrmInventory
            ' The three fields are emptied first, so they stay blank when no party matches or the
            ' query fails.
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            rsPrate = New Recordset
            ' Val turns the party code text into a number, so "12ab" looks up 12 and non-numeric
            ' text looks up 0. The left join still returns the party when it has no district, with
            ' Hqr and Hqrno null.
            SQL = "Select Party.City As City," & _
                    "District.districtno As Hqrno,district.districtname As Hqr" & _
                    " From Party Left Join district On Party.Partydistrict = district.districtno Where PArty.Pcode = (" & Val(.Text3.Text) & ")"
            ' A static cursor is used so RecordCount gives the real row count. Only the first
            ' returned row is read.
            rsPrate.Open(SQL, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Rscount = rsPrate.RecordCount
            If Rscount > 0 Then
                If Not IsDBNull(rsPrate.Fields("Hqr").Value) = True Then
                    If rsPrate.Fields("Hqr").Value.ToString <> "" Then
                        .Text4.Text = rsPrate.Fields("Hqr").Value
                    Else
                        .Text4.Text = ""
                    End If
                Else
                    .Text4.Text = ""
                End If
                If Not IsDBNull(rsPrate.Fields("Hqrno").Value) = True Then
                    If rsPrate.Fields("Hqrno").Value.ToString <> "" Then
                        .Text5.Text = rsPrate.Fields("Hqrno").Value
                    Else
                        .Text5.Text = ""
                    End If
                Else
                    .Text5.Text = ""
                End If
                If Not IsDBNull(rsPrate.Fields("City").Value) = True Then
                    If rsPrate.Fields("City").Value.ToString <> "" Then
                        .Text6.Text = rsPrate.Fields("City").Value
                    Else
                        .Text6.Text = ""
                    End If
                Else
                    .Text6.Text = ""
                End If
            End If
            If Not (rsPrate Is Nothing) Then rsPrate.Close()
            ' The opening-inventory step runs whether or not a party row was found.
            Sk_GetPartyOpInvt(Sk_FrmInventory)
        End With
        Rscount = 0
        SQL = Nothing
        rsPrate = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Expands any leading prefix of a rate name to the full name and returns True, e.g. "SA"
    ''' becomes "SALERATE". Blank text also returns True. Unmatched text such as "X" returns False
    ''' and leaves the box unchanged. "M" goes to MRP, so MSRRATE needs at least "MS".
    ''' </summary>
    Public Function Sk_CALONValidate_100210(ByRef P_Nbox As TextBox) As Boolean
        On Error GoTo ERR1
        Dim ICmn As String
        Sk_CALONValidate_100210 = False
        If P_Nbox.Text.Trim <> "" Then
            ICmn = P_Nbox.Text.Trim
            Select Case ICmn
                Case "PURCHASERATE", "PURCHASERAT", "PURCHASERA", "PURCHASER", "PURCHASE", "PURCHAS", "PURCHA", "PURCH", "PURC", "PUR", "PU", "P"
                    P_Nbox.Text = "PURCHASERATE"
                    Sk_CALONValidate_100210 = True
                Case "SALERATE", "SALERAT", "SALERA", "SALER", "SALE", "SAL", "SA", "S"
                    P_Nbox.Text = "SALERATE"
                    Sk_CALONValidate_100210 = True
                Case "MRP", "MR", "M"
                    P_Nbox.Text = "MRP"
                    Sk_CALONValidate_100210 = True
                Case "INSTRATE", "INSTRAT", "INSTRA", "INSTR", "INST", "INS", "IN", "I"
                    P_Nbox.Text = "INSTRATE"
                    Sk_CALONValidate_100210 = True
                Case "TRADERATE", "TRADERAT", "TRADERA", "TRADER", "TRADE", "TRAD", "TRA", "TR", "T"
                    P_Nbox.Text = "TRADERATE"
                    Sk_CALONValidate_100210 = True
                Case "MSRRATE", "MSRRAT", "MSRRA", "MSRR", "MSR", "MS"
                    P_Nbox.Text = "MSRRATE"
                    Sk_CALONValidate_100210 = True
            End Select
        Else
            Sk_CALONValidate_100210 = True
        End If
        ICmn = Nothing
        Exit Function
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Positions P_Container over the current cell of P_Tgt and loads the cell text into P_Nbox for
    ''' editing. Nothing happens when the grid holds only its header row.
    ''' </summary>
    Public Function SK_SetcursorInvent(ByRef P_Tgt As AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel)
        On Error GoTo Err_Renamed
        Dim K, L As Integer
        K = P_Tgt.Col
        L = P_Tgt.Row
        If P_Tgt.Rows > 1 Then
            If P_Container.Visible = True Then P_Container.Focus()
            P_Mrow = L : P_Mcol = K
            P_Tgt.Row = P_Mrow : P_Tgt.Col = P_Mcol
            P_Nbox.Text = P_Tgt.get_TextMatrix(P_Mrow, P_Mcol)
            If P_Tgt.get_ColIsVisible(P_Mcol) = True Then
                ' Grid measures are in twips and the panel in pixels, so each value is converted.
                ' The panel is shifted 160 twips down and 50 right of the cell, and the box sits
                ' 40 twips in and 20 down, 80 narrower and 40 shorter than the panel.
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 50)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight - 20)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.TextAlign = HorizontalAlignment.Right
                P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                P_Container.Visible = True
                P_Nbox.Visible = True
                ' Tag keeps the cell's text from before editing, so later code can compare it with
                ' the edited value.
                P_Container.Tag = P_Nbox.Text
                P_Nbox.Focus()
            Else
                ' A cell scrolled out of view gets no editor; focus returns to the grid.
                P_Container.Visible = False
                P_Nbox.Visible = False
                P_Tgt.Focus()
            End If

        End If


        K = 0 : L = 0
        Exit Function
Err_Renamed:
        ' A locked-record or update failure waits two seconds and retries the same statement, with
        ' no retry limit. Any other error skips to the next statement.
        If Err.Description.Contains("currently locked by user") = True Or Err.Description.Contains("Could not update") = True Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

End Module
