' Builds SQL text and form data for production batches from the manufacturing and product
' databases. SK_ProdStartRSource returns a UNION query of production-start rows for each product,
' Sk_UpdatePRFromMfgStock matches manufacturing stock rows against form grids to set a converted
' quantity, and ProcessGridAdd fills a batch picker with stock per batch and godown, then copies
' the chosen row back into the form. All three open pms.scon on PmsConMfg on entry and close it at
' the end, so they share that connection object and should not run interleaved. Each routine uses
' On Error Resume Next, so a failing step is skipped and later steps run with whatever values were
' left.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Sk_ModProcess


    ''' <summary>
    ''' Returns query text rather than rows: product numbers are gathered first, then each matching
    ''' Product row adds one SELECT with its name and group as literals. P_Type = 1 keeps only
    ''' batches whose CompleteDate is Null, and any other value lists all batches.
    ''' </summary>
    Function SK_ProdStartRSource(Optional ByRef P_Type As Integer = 0)
        On Error Resume Next

        Dim Strsql As String = String.Empty
        Dim StrV As String = String.Empty
        pms.scon = New OleDb.OleDbConnection(PmsConMfg)
        pms.scon.Open()
        StrV = "Select batchtabledetail2.*, a.pname From batchtabledetail2 left join  [; PWD=" & pms.D_pwd & ";DATABASE=" & pms.fileName & ".accdb].[product]  a on Prodstart.Protocolname.sno=a.pno1 Where batchtabledetail2.batchtablename))"
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim strprdqry, Prdname As String
        Dim strv2 As String
        Dim Prdno As Integer
        Dim Grpname As String
        Dim pnoStr0 As String

        cmd = New OleDb.OleDbCommand(StrV, pms.scon)
        dr = cmd.ExecuteReader
        ' Collects Pno1 values as a quoted, comma-separated list; for example, values 3 and 7 give
        ' '3','7' for the IN clause below.
        While dr.Read
            If pnoStr0 = "" Then
                pnoStr0 = "'" & dr("Pno1") & "'"
            Else
                pnoStr0 = pnoStr0 & ",'" & dr("Pno1") & "'"
            End If
        End While
        dr.Close()
        cmd.Dispose()

        ' Seed query filtered on Pno = 0 and Sno = 0, with empty Product and Groupname columns,
        ' giving the UNION its column layout. Because strv2 starts non-empty, the empty check
        ' below always takes the UNION branch.
        strv2 = "Select ProdStart.Sno As Sno,ProdStart.Sdate As Sdate,'' As Product,'' As Groupname, " & _
                      "ProdStart.Batchno As Batchno,ProdStart.BatchSize As BatchSize,ProdStart.Mfgdate As Mfgdate,ProdStart.Expdate As Expdate,ProdStart.BMRNo As BMRNo," & _
                      "Prodstart.CommDate As CommDate,Prodstart.CompleteDate As CompleteDate,Prodstart.ProtocolName As ProtocolName,batchtabledetail2.Pno As Pno1," & _
                      "ProdStart.Sdate As Prddate From Prodstart INNER JOIN batchtabledetail2 On Prodstart.Protocolname = batchtabledetail2.batchtablename " & _
                      "Where batchtabledetail2.Pno = (0) And Prodstart.Sno = (0)"

        ' Val(Pno1) makes the match numeric, so a stored value such as 007 still matches the
        ' listed '7'.
        strprdqry = "Select * From Product Where Val(Pno1) In (" & pnoStr0 & ")"
        cmd = New OleDb.OleDbCommand(strprdqry, pms.G_OleCon)
        dr = cmd.ExecuteReader
        While dr.Read
            ' Doubling single quotes keeps a name containing an apostrophe inside its SQL string
            ' literal.
            Prdname = Replace(dr("Pname"), "'", "''")
            Prdno = dr("Pno1")
            Grpname = Replace(dr("Groupname"), "'", "''")
            If P_Type = 1 Then
                ' Date columns are formatted as display text, while Prddate keeps the raw Sdate,
                ' so the final ordering is by date value rather than by the dd/mm/yyyy string.
                Strsql = "Select ProdStart.Sno As Sno,Format(ProdStart.Sdate,'dd/mm/yyyy') As Sdate, '" & Prdname & "' As Product,'" & Grpname & "' As Groupname, " & _
                       "ProdStart.Batchno As Batchno, ProdStart.BatchSize As BatchSize, Format(ProdStart.Mfgdate,'mm/yyyy') As Mfgdate , Format(ProdStart.Expdate,'mm/yyyy') As Expdate,ProdStart.BMRNo As BMRNo," & _
                       "Format(ProdStart.CommDate,'dd/mm/yyyy') As CommDate,Format(ProdStart.CompleteDate,'dd/mm/yyyy') As CompleteDate,ProdStart.ProtocolName As ProtocolName,batchtabledetail2.Pno As Pno1," & _
                       "ProdStart.Sdate As Prddate From Prodstart INNER JOIN batchtabledetail2 On Prodstart.Protocolname = batchtabledetail2.batchtablename " & _
                       "Where batchtabledetail2.Pno = (" & Prdno & ") And ProdStart.Completedate is Null"
            Else
                Strsql = "Select ProdStart.Sno As Sno,Format(ProdStart.Sdate,'dd/mm/yyyy') As Sdate, '" & Prdname & "' As Product,'" & Grpname & "' As Groupname, " & _
                        "ProdStart.Batchno As Batchno, ProdStart.BatchSize As BatchSize, Format(ProdStart.Mfgdate,'mm/yyyy') As Mfgdate , Format(ProdStart.Expdate,'mm/yyyy') As Expdate,ProdStart.BMRNo As BMRNo," & _
                        "Format(ProdStart.CommDate,'dd/mm/yyyy') As CommDate,Format(ProdStart.CompleteDate,'dd/mm/yyyy') As CompleteDate,ProdStart.ProtocolName As ProtocolName,batchtabledetail2.Pno As Pno1," & _
                        "ProdStart.Sdate As Prddate From Prodstart INNER JOIN batchtabledetail2 On Prodstart.Protocolname = batchtabledetail2.batchtablename " & _
                        "Where batchtabledetail2.Pno = (" & Prdno & ")"
            End If
            If strv2 = "" Then
                strv2 = Strsql
            Else
                ' UNION (not UNION ALL) removes identical rows that appear for more than one
                ' product.
                strv2 = strv2 & " UNION " & Strsql & ""
            End If
        End While
        dr.Close()
        cmd.Dispose()
        pms.scon.Close()
        ' This ORDER BY applies to the whole union and uses the aliases shared by every branch.
        StrV = strv2 & " Order By Prddate,Sno"
        Return StrV

    End Function

    ''' <summary>
    ''' Loads not-yet-fully-converted stock rows for one protocol and date. For each row it looks up
    ''' a product and batch in the inbound grids (type O) or the outbound grids (type I) and writes
    ''' the matched quantity into the row's ConvQty field in DtStock.
    ''' </summary>
    Function Sk_UpdatePRFromMfgStock(ByVal P_PDate As MaskedTextBox, ByVal P_Protocol As ComboBox, ByVal P_Batchno As TextBox, ByVal P_BSizeLt As TextBox, _
                                    ByRef P_BSizeUnit As TextBox, ByVal P_Mfgdate As MaskedTextBox, ByVal P_ExpDate As MaskedTextBox, _
                                    ByVal P_InQty As TextBox, ByVal P_OutQty As TextBox, ByVal P_FromAmt As TextBox, ByVal P_ToAmt As TextBox, _
                                    ByVal P_MfgCost As TextBox, ByVal P_TotCost As TextBox, ByRef P_Remarks As TextBox, ByVal P_InPrdList As DataGridView, _
                                    ByVal P_InBatchList As ListBox, ByVal P_InRateList As ListBox, ByVal P_InQtyList As DataGridView, _
                                    ByVal P_OutPrdList As DataGridView, ByVal P_OutBatchList As DataGridView, ByVal P_OutRateList As DataGridView, _
                                    ByVal P_OutQtyList As DataGridView, ByVal P_InArnoList As DataGridView)
        On Error Resume Next

        Dim strSql As String = String.Empty
        Dim Found As Double, FoundFlag As Double, tmpInQty As Double, tmpOutQty As Double
        Dim DaStock As OleDb.OleDbDataAdapter
        Dim Reccnt As Double

        Dim cmbPno As Integer
        Dim tmppno As Double
        Dim tmpBAtch As Object
        Dim TmpStr, StrProd As Object
        Dim rsStock As New ADODB.Connection

        rsStock.Open(PmsConMfg)
        pms.scon = New OleDb.OleDbConnection(PmsConMfg)
        pms.scon.Open()
        ' The date is compared as dd/mm/yyyy text, so P_PDate.Text must use that form. Qty >
        ' ConvQty keeps only rows that still have quantity left to convert.
        strSql = "Select Mfgstockdetail.* From Mfgstockdetail Where Mfgstockdetail.Protocol  = ? And Format(Mfgstockdetail.Date,'dd/mm/yyyy') = ? And Mfgstockdetail.Qty > Mfgstockdetail.ConvQty Order by Mfgstockdetail.Date,Mfgstockdetail.Protocol,Mfgstockdetail.Type,Mfgstockdetail.Sno"
        DaStock.SelectCommand = New OleDb.OleDbCommand(strSql, pms.scon)
        ' OleDb binds ? placeholders by position, not by name, so the protocol parameter must be
        ' added before the date parameter.
        DaStock.SelectCommand.Parameters.AddWithValue("@Protocol", P_Protocol.Text)
        DaStock.SelectCommand.Parameters.AddWithValue("@PDate", P_PDate.Text)
        Dim cb As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(DaStock)
        Dim DtStock As DataTable
        DaStock.Fill(DtStock)
        Reccnt = DtStock.Rows.Count
        If Reccnt > 0 Then
            For Reccnt = 0 To DtStock.Rows.Count - 1
                tmpOutQty = 0
                FoundFlag = 0
                If Val(DtStock.Rows(0).Item("Qty").ToString) <> "" Then
                    tmpInQty = Format(DtStock.Rows(0).Item("Qty"), "########0.00##")
                Else
                    tmpInQty = 0
                End If
                If Val(DtStock.Rows(0).Item("Rate").ToString) <> "" Then
                    tmppno = Format(DtStock.Rows(0).Item("Rate"), "########0.00")
                Else
                    tmppno = 0
                End If
                ' The key is the result of Sk_CodeStr, a space, then Pno1 and Batchno with no
                ' separator; for example, "ABC", 12 and "B1" give "ABC 12B1". It must equal the
                ' grid's product text followed directly by its batch text.
                tmpBAtch = (Sk_CodeStr("Pname", "Pno1", DtStock.Rows(0).Item("Pno1"), "Product", rsStock))
                If DtStock.Rows(0).Item("Type").ToString = "O" Then
                    FoundFlag = 0
                    StrProd = tmpBAtch & " " & DtStock.Rows(0).Item("Pno1") & DtStock.Rows(0).Item("Batchno")
                    For cmbPno = 0 To P_InPrdList.Rows.Count - 1
                        TmpStr = GetItemString(P_InPrdList, cmbPno) & GetItemString(P_InBatchList, cmbPno)
                        If StrProd = TmpStr Then
                            ' The value 5 only marks that a match was found; the checks below test
                            ' for any positive value.
                            FoundFlag = 5
                            Found = cmbPno
                            Exit For
                        End If
                    Next
                    If Val(FoundFlag) > 0 Then
                        ' Takes the smaller of the grid quantity and the stock Qty; for example,
                        ' grid 5 and stock 8 give 5, while grid 10 and stock 8 give 8.
                        If Val(GetItemString(P_InQtyList, Found)) > Val(tmpInQty) Then
                            tmpOutQty = Val(tmpInQty)
                        Else
                            tmpOutQty = Val(GetItemString(P_InQtyList, Found))
                        End If
                    End If
                ElseIf DtStock.Rows(0).Item("Type").ToString = "I" Then
                    FoundFlag = 0
                    StrProd = tmpBAtch & " " & DtStock.Rows(0).Item("Pno1") & DtStock.Rows(0).Item("Batchno")
                    For cmbPno = 0 To P_OutPrdList.Rows.Count - 1
                        TmpStr = GetItemString(P_OutPrdList, cmbPno) & GetItemString(P_OutBatchList, cmbPno)
                        If StrProd = TmpStr Then
                            FoundFlag = 5
                            Found = cmbPno
                            Exit For
                        End If
                    Next
                    If Val(FoundFlag) > 0 Then
                        If Val(GetItemString(P_OutQtyList, Found)) > Val(tmpInQty) Then
                            tmpOutQty = Val(tmpInQty)
                        Else
                            tmpOutQty = Val(GetItemString(P_OutQtyList, Found))
                        End If
                    End If
                End If
                ' Only matched rows get ConvQty set; unmatched rows keep their loaded value.
                If (FoundFlag > 0) Then
                    DtStock.Rows(0).Item("ConvQty") = Val(tmpOutQty)
                End If
            Next
        End If
        DtStock.Dispose()
        rsStock.Close()
        pms.scon.Close()
    End Function


    ''' <summary>
    ''' frm is late-bound, so its controls are resolved by name when the code runs. The product
    ''' number comes from Text35, and after a pick the batch, AR number and purchase rate go to
    ''' Text20, Text31 and Text21.
    ''' </summary>
    Sub ProcessGridAdd(ByVal frm)
        On Error Resume Next

        Dim insertRS As New DataTable
        Dim tmpsqlStock As String = String.Empty
        Dim tmpBatchno As String
        Dim tmpPno As Integer
        Dim tmpargvalue As Object
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"
        Dim myrow As DataRow
        Dim lblSUBTOT_Text As Object
        Dim lblSUBTOTRow As Integer = 0
        Dim tmpID As Integer
        Dim strArr(100) As String
        ' Val turns empty or non-numeric text into 0, and that number is placed directly into the
        ' stock query.
        lblSUBTOT_Text = Val(frm.Text35.Text)

        pms.scon = New OleDb.OleDbConnection(PmsConMfg)
        pms.scon.Open()
        ' When negativebilling is False, only batches with positive quantity are offered.
        ' Otherwise zero and negative stock rows are listed as well.
        If pms.Mytable328.Fields("negativebilling").Value = False Then
            tmpsqlStock = "select stock.* from stock where (pno1=" & lblSUBTOT_Text.ToString.Trim & " and quantity>0)"
            Dim da As OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter(tmpsqlStock, pms.ADOStrcnn)
            insertRS = New DataTable
            da.Fill(insertRS)
        Else
            tmpsqlStock = "select stock.* from stock where (pno1=" & lblSUBTOT_Text.ToString.Trim & ")"
            Dim da As OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter(tmpsqlStock, pms.ADOStrcnn)
            insertRS = New DataTable
            da.Fill(insertRS)
        End If
        Dim Gdrs As New DataTable
        Dim PrdBtchGrdRS As New DataTable
        Dim StrAdd As String = String.Empty
        PrdBtchGrdRS.Columns.Add("P No")
        PrdBtchGrdRS.Columns.Add("Batch No.")
        PrdBtchGrdRS.Columns.Add("Qty")
        PrdBtchGrdRS.Columns.Add("P. Rate")
        PrdBtchGrdRS.Columns.Add("N. Rate")
        PrdBtchGrdRS.Columns.Add("AR. No")
        PrdBtchGrdRS.Columns.Add("Exp. Date")
        Dim Mydr As DataRow
        ' Godown names, sorted, become extra columns after the seven fixed ones, so column index 7
        ' onward always holds per-godown quantities.
        Using MydaGd As New OleDb.OleDbDataAdapter("select godownname from Godown order by godownname", pms.ADOStrcnn)
            MydaGd.Fill(Gdrs)
        End Using
        For Each myrow In Gdrs.Rows
            PrdBtchGrdRS.Columns.Add(myrow("GodownName"))
        Next
        For Each myrow In insertRS.Rows
            Mydr = PrdBtchGrdRS.NewRow
            ' The row is added before its values are set; the assignments below still update it
            ' because the DataRow object itself is in the table.
            PrdBtchGrdRS.Rows.Add(Mydr)
            Mydr(0) = myrow("pno1")
            Mydr(1) = myrow("batchno")
            Mydr(2) = Format(myrow("quantity"), "######0.00")
            Mydr(3) = Format(myrow("purchaserate"), "######0.00")
            Mydr(4) = Format(myrow("netrate"), "######0.00")
            tmpPno = CInt(myrow("pno1").ToString)
            tmpBatchno = myrow("batchno").ToString
            ' The AR. No column holds the number returned by Sk_QcreportNo for this product and
            ' batch.
            tmpID = Sk_QcreportNo(tmpPno, tmpBatchno)
            Mydr(5) = tmpID
            If IsDBNull(myrow("expdate")) <> True Then
                Mydr(6) = Format(myrow("expdate"), "MM/yyyy")
            Else
                Mydr(6) = ""
            End If
            If Gdrs.Rows.Count > 0 Then
                ' Each godown column is filled by passing that column's name to
                ' StockPno1BatchGodown, converting the result to Double, then to text.
                For CntG As Integer = 7 To PrdBtchGrdRS.Columns.Count - 1
                    tmpargvalue = StockPno1BatchGodown(myrow("pno1"), myrow("batchno").ToString, PrdBtchGrdRS.Columns.Item(CntG).ColumnName)
                    Dim ss As Double = tmpargvalue
                    Mydr(CntG) = ss.ToString
                Next
            End If
        Next
        Dim hlpBatchList As New asFrmBatchList_net
        hlpBatchList.DG.DataSource = PrdBtchGrdRS
        Dim P As Point = Nothing
        P = Sk_Mod_Req_Globalfunction.pmsObjectClientLocation(frm.text33)
        hlpBatchList.Location = P
        hlpBatchList.DG.Focus()
        ' Selects the Batch No. cell of the first row so the dialog opens on it.
        hlpBatchList.DG(1, 0).Selected = True
        hlpBatchList.DG.CurrentCell = hlpBatchList.DG(1, 0)
        hlpBatchList.ShowDialog(frm)
        ' A checked cbEscaped means the picker was dismissed without a choice, so nothing is
        ' copied to the form.
        If hlpBatchList.cbEscaped.Checked = True Then
            frm.Text33.Focus()
        Else
            With hlpBatchList
                ' Cells 1, 5 and 3 are Batch No., AR. No and P. Rate in the column order built
                ' above.
                frm.Text20.Text = .DG.CurrentRow.Cells(1).Value.ToString
                frm.Text31.Text = .DG.CurrentRow.Cells(5).Value.ToString
                frm.Text21.Text = .DG.CurrentRow.Cells(3).Value.ToString
            End With

        End If
        ' Runs after either branch, so focus ends on Text3 even when the escape path first moved
        ' it to Text33.
        frm.Text3.Focus()
        hlpBatchList.Dispose()
        hlpBatchList.Close()
        PrdBtchGrdRS.Dispose()
        Gdrs.Dispose()
        pms.scon.Close()
    End Sub

End Module
