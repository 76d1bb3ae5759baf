Option Strict Off
Option Explicit On
Partial Friend Class Form7JK

    ''' <summary>
    ''' Opens the reverse-charge detail dialog for this voucher with an empty product grid (the
    ''' same layout the multi voucher uses, tagged "VHR"). When the dialog is accepted its gross,
    ''' on-amount and tax are shown on the voucher.
    ''' </summary>
    Private Sub rKVhrReverchargeDetails()
        On Error Resume Next
        Dim Heads() As String = {"PRODUCT NAME", "BATCH NO", "HSN NO", "RATE", "QTY", "FREE", "DIS%", "TAXPLAN", "SCHEME", "DISCAMT", "TAX AMT", "AMOUNT", "PNO1", "INVTYPE", "MRP", "UIDNO", "PRODUCT CATEGORY", "ON AMT"}
        ' A width of 1 keeps a column in the grid but out of view.
        Dim Widths() As Integer = {2600, 1, 1500, 1200, 810, 1, 850, 1100, 1, 1100, 1100, 1100, 1, 1, 1, 1, 1500, 1500}
        Dim Aligns() As Integer = {1, 1, 1, 7, 7, 7, 7, 1, 1, 7, 7, 7, 1, 7, 7, 7, 7, 7}
        Dim I As Integer
        With pmsFrmRevChargVhrobjControl
            .lblCallerForm.Text = "VHR"
            .RkFlexGrid.Rows = 0
            .RkFlexGrid.Cols = 18
            .RkFlexGrid.Rows = 2
            .RkFlexGrid.FixedRows = 1
            .RkFlexGrid.FixedCols = 0
            For I = 0 To 17
                .RkFlexGrid.set_TextMatrix(0, I, Heads(I))
                .RkFlexGrid.set_ColWidth(I, Widths(I))
                .RkFlexGrid.set_ColAlignment(I, Aligns(I))
                .RkFlexGrid.set_ColAlignmentFixed(I, IIf(I = 4 Or I = 5, 4, 1))
            Next
            .RkFlexGrid.Rows = .RkFlexGrid.Rows - 1
            .Label13.Text = "0"
            .lbltotAmt.Text = "0.00"
            .lbltaxamt.Text = "0.00"
            .lblproddisc.Text = "0.00"
            .lblGross.Text = Format(RoundT(0, "RoundedValuePur"), "########0.00")
            .lbvoucheramt.Text = "0"
            .lbonamt.Text = "0"
            .lbqltotAmt.Text = "0"
            .lbqproddisc.Text = "0"
            .lbqroundedoff.Text = "0"
            .Label24.Text = ""
            .Label5.Visible = False
            .lbldiscounton.Visible = False
            .Line4.Visible = False
            .Label7.Visible = False
            .lbldiscpercent.Visible = False
            .lblcashdiscamt.Visible = False
            .lblcashdiscounton.Visible = False
            .Label8.Visible = False
            .lblexcisecs.Visible = False
            .Label9.Visible = False
            .lblfrieght.Visible = False
            .Label10.Visible = False
            .lblotherAdj.Visible = False
            .ShowDialog()
            If Val(.Lblstatus.Text) = 1 Then
                ' A positive gross is used first, otherwise the voucher amount.
                txtReverseBasisGross.Text = Format(IIf(Val(.lblGross.Text) > 0, Val(.lblGross.Text), Val(.lbvoucheramt.Text)), "###0.00")
                txtonamt.Text = Format(Val(.lbonamt.Text), "###0.00")
                Txttaxamt.Text = Format(Val(.lbltaxamt.Text), "###0.00")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lets go of the COM wrappers (DAO/ADO objects) the screen used before it closes.
    ''' </summary>
    Private Sub mpReleaseComObject()
        On Error Resume Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

End Class
