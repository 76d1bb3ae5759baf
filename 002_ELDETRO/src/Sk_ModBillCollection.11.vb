Option Strict Off
Option Explicit On
Partial Module Sk_ModBillCollection

    ''' <summary>Header texts and widths (twips) of the collection grid; width 0 keeps a column hidden.</summary>
    Private Sub Sk_BillCollGridHead(ByVal P_Grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Heads() As String, ByVal P_Widths() As Integer)
        P_Grid.Clear()
        P_Grid.Cols = P_Heads.Length
        P_Grid.Rows = 2
        P_Grid.FixedRows = 1
        P_Grid.FixedCols = 0
        For I As Integer = 0 To P_Heads.Length - 1
            P_Grid.set_TextMatrix(0, I, P_Heads(I))
            P_Grid.set_ColWidth(I, P_Widths(I))
            P_Grid.set_ColAlignment(I, IIf(P_Heads(I) Like "*AMT*" Or P_Heads(I) = "GROSS" Or P_Heads(I) = "PAID" Or P_Heads(I) = "DUES" Or P_Heads(I) = "TOTAL" Or P_Heads(I) = "DISCOUNT", 7, 1))
        Next
    End Sub

    ''' <summary>
    ''' Date-wise layout: one row per pending bill (bill, date, party, gross, paid, dues), the
    ''' amount taken, discount, payment mode and cheque details typed per bill, then the bill's
    ''' dues, number, type and party code (columns 13 to 17) kept for the save.
    ''' </summary>
    Public Sub Sk_ResizeDateWiseBillCollectionGrid(ByVal Sk_FrmBillCollection As Object)
        On Error Resume Next
        Sk_BillCollGridHead(Sk_FrmBillCollection.MSHFlexGrid1,
            New String() {"BILL NO", "DATE", "PARTY", "GROSS", "PAID", "DUES", "AMOUNT", "DISCOUNT", "MOP", "CHQ NO", "CHQ DATE", "CHQ AMT", "CLEAR DATE", "", "", "", "", ""},
            New Integer() {1300, 900, 2200, 1000, 1000, 1000, 1000, 900, 900, 1000, 1000, 1000, 1000, 0, 0, 0, 0, 0})
        Sk_FrmBillCollection.MSHFlexGrid1.Rows = 1
    End Sub

    ''' <summary>
    ''' Party-wise layout: one row per party collection (bill no, bill details, total, discount,
    ''' cheque no and date typed), then the balance, party code and the adjustment details of the
    ''' bills settled (columns 6 to 16).
    ''' </summary>
    Public Sub Sk_ResizePartyWiseBillCollectionGrid(ByVal Sk_FrmBillCollection As Object)
        On Error Resume Next
        Sk_BillCollGridHead(Sk_FrmBillCollection.MSHFlexGrid1,
            New String() {"BILL NO", "PARTY / BILLS", "TOTAL", "DISCOUNT", "CHQ NO", "CHQ DATE", "GROSS", "", "", "", "", "", "", "", "", "", ""},
            New Integer() {1300, 3500, 1100, 1000, 1200, 1100, 1100, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0})
    End Sub

    ''' <summary>
    ''' Date-wise list of the pending bills: the grid is emptied to its header and every unpaid
    ''' bill matching the salesman, head quarter, bill and date filters is listed again
    ''' (Sk_InsertBillsForCurrentColl), with the totals.
    ''' </summary>
    Public Sub Sk_GetBillsForCurrentColl(ByVal Sk_FrmBillCollection As Object)
        On Error Resume Next
        Sk_ResizeDateWiseBillCollectionGrid(Sk_FrmBillCollection)
        Sk_InsertBillsForCurrentColl(Sk_FrmBillCollection)
        SK_GetTotalBillCollection(Sk_FrmBillCollection)
    End Sub

    ''' <summary>
    ''' First state of the screen: the numbering helper on the current login, the next collection
    ''' number for today, the bill date range up to today, no salesman or head quarter filter, and
    ''' the date-wise layout.
    ''' </summary>
    Public Sub SK_OpenBillCollectionForm(ByVal Sk_FrmBillCollection As Sk_FrmBillCollection)
        On Error Resume Next
        With Sk_FrmBillCollection
            pmsessgballBillCollection = New pmsEssGbNetAll
            pmsessgballBillCollection.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, SK_ModGlobalForDAO.asLoginDate, SK_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            .KeyPreview = True
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox4.Text = Format(Today, "dd/MM/yyyy")
            .Text13.Text = "0"
            .Text14.Text = "0"
            .Text17.Text = "0"
            .Picture3.Visible = False
            .Text20.Visible = False
            .Command3.Text = "&Accept"
            .Command1.Text = "Accept &Print"
            pmsessgballBillCollection.JK_NewMultiSeriesNo_All(.Text1, "", .MaskEdBox1.Text, .Text7.Text, "BillAdjustment", "Sno", "Sdate", False, 0, .Handle.ToInt32, 0)
            If .Option1.Checked Then
                Sk_GetBillsForCurrentColl(Sk_FrmBillCollection)
            Else
                .Option1.Checked = True
            End If
        End With
    End Sub

    ''' <summary>The cell the editor works on: never the header row.</summary>
    Public Sub SK_RowColSetting(ByRef P_Row As Integer, ByRef P_Col As Integer, ByVal P_GridRow As Integer, ByVal P_GridCol As Integer)
        P_Row = IIf(P_GridRow < 1, 1, P_GridRow)
        P_Col = P_GridCol
    End Sub

    ''' <summary>Sale bills marked cancelled (Cancel = 'Y') are left out of a bill-wise selection.</summary>
    Public Function Sk_ExcludeCancelledSaleBillsFromBillWiseSelection(ByVal P_Sql As String) As String
        Return Sk_ExcludeCancelledSaleBillsFromMoneyReceiptAdjustment(P_Sql)
    End Function

    ''' <summary>
    ''' Arrow keys in the date-wise cell editor move it over the typed columns (5 to 11) and rows;
    ''' Enter moves right, and from the last typed column to the next bill.
    ''' </summary>
    Public Sub Sk_MovetoGridForCurrentColl(ByVal Sk_FrmBillCollection As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Sk_BillCollMove(Sk_FrmBillCollection, eventArgs.KeyCode, 5, 11)
        If Sk_FrmBillCollection.MSHFlexGrid1.Col > 4 And Sk_FrmBillCollection.MSHFlexGrid1.Col < 12 Then
            SK_SetcursorDateWiseColl(Sk_FrmBillCollection.MSHFlexGrid1, Sk_FrmBillCollection.Text20, Sk_FrmBillCollection.Picture3, Sk_FrmBillCollection.MaskEdBox3)
        End If
    End Sub

    ''' <summary>As Sk_MovetoGridForCurrentColl, for the party-wise columns 0 to 4.</summary>
    Public Sub Sk_MovetoGridForOldColl(ByVal Sk_FrmBillCollection As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Enter Then Exit Sub
        Sk_BillCollMove(Sk_FrmBillCollection, eventArgs.KeyCode, 0, 4)
        If Sk_FrmBillCollection.MSHFlexGrid1.Col < 5 Then
            SK_SetcursorPartyWiseColl(Sk_FrmBillCollection.MSHFlexGrid1, Sk_FrmBillCollection.Text20, Sk_FrmBillCollection.Picture3)
        End If
    End Sub

    Private Sub Sk_BillCollMove(ByVal frm As Object, ByVal P_Key As Keys, ByVal P_FirstCol As Integer, ByVal P_LastCol As Integer)
        Dim G As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = frm.MSHFlexGrid1
        Select Case P_Key
            Case Keys.Up
                If G.Row > 1 Then G.Row = G.Row - 1
            Case Keys.Down
                If G.Row < G.Rows - 1 Then G.Row = G.Row + 1
            Case Keys.Left
                If G.Col > P_FirstCol Then G.Col = G.Col - 1
            Case Keys.Right, Keys.Enter
                If G.Col < P_LastCol Then
                    G.Col = G.Col + 1
                ElseIf P_Key = Keys.Enter And G.Row < G.Rows - 1 Then
                    G.Row = G.Row + 1
                    G.Col = P_FirstCol
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the party-wise cell editor: the next typed column (0 to 4), and after the last one
    ''' the next party line, adding one at the end when the last line has a bill number.
    ''' </summary>
    Public Sub SK_EnterForOldColl(ByVal Sk_FrmBillCollection As Object, ByVal KeyAscii As Integer)
        On Error Resume Next
        If KeyAscii <> 13 Then Exit Sub
        Dim G As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Sk_FrmBillCollection.MSHFlexGrid1
        If G.Col < 4 Then
            G.Col = G.Col + 1
        Else
            If G.Row = G.Rows - 1 And G.get_TextMatrix(G.Row, 0).Trim <> "" Then G.Rows = G.Rows + 1
            If G.Row < G.Rows - 1 Then G.Row = G.Row + 1
            G.Col = 0
        End If
        SK_SetcursorPartyWiseColl(G, Sk_FrmBillCollection.Text20, Sk_FrmBillCollection.Picture3)
    End Sub

End Module
