Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module SK_ModAdjustBillDAO

    ''' <summary>
    ''' The bills a document adjusting as P_AdType can settle, one "prefix|table|refno|date|amount|
    ''' condition|ToType|Type|remarks" entry per source: the sources and codes Sk_GetAdjOnGridDAO
    ''' lists and SK_UPDATETADJBILLSDAO settles.
    ''' </summary>
    Private Function Sk_AdjSources(ByVal P_AdType As ADJ_TYPE) As String()
        Dim T As String
        Select Case P_AdType
            Case ADJ_TYPE.ADJ_SALE, ADJ_TYPE.ADJ_TOUT
                T = IIf(P_AdType = ADJ_TYPE.ADJ_SALE, "1", "31")
                Return New String() {"MRT-|moneydetail|mno|mdate|cramount|cramount > 0||" & IIf(P_AdType = ADJ_TYPE.ADJ_SALE, "11", "32") & "|",
                    "CDT-|credit|creditno|creditdate|gross|||" & T & "|remarks",
                    "O-CDT-|openingbalance|no1|[date]|cramount|cramount > 0 And type = 'Credit'|OpeningCR|" & T & "|narration"}
            Case ADJ_TYPE.ADJ_PUR, ADJ_TYPE.ADJ_TIN
                T = IIf(P_AdType = ADJ_TYPE.ADJ_PUR, "6", "8")
                Return New String() {"VHR-|voucherdetail|mno|mdate|dramount|dramount > 0||" & IIf(P_AdType = ADJ_TYPE.ADJ_PUR, "7", "9") & "|",
                    "DBT-|debit|creditno|creditdate|gross|||" & T & "|remarks",
                    "O-DBT-|openingbalance|no1|[date]|dramount|dramount > 0 And type = 'Debit'|OpeningDR|" & T & "|narration"}
            Case ADJ_TYPE.ADJ_CDT, ADJ_TYPE.ADJ_MRT, ADJ_TYPE.ADJ_JRNCR, ADJ_TYPE.ADJ_MJRNCR
                T = IIf(P_AdType = ADJ_TYPE.ADJ_CDT, "3", IIf(P_AdType = ADJ_TYPE.ADJ_MRT, "15", "20"))
                Dim L As New List(Of String) From {
                    "O-DIST-|openingbalance|no1|[date]|dramount|dramount > 0 And type = 'Distribution'|Opening|" & T & "|narration",
                    "SALE-|sale|invno|invdate|gross||Distribution|" & T & "|remarks",
                    "TOUT-|transferout|invno|invdate|gross||TransferOut|" & T & "|remarks",
                    "JRN-|journaldetail|mno|mdate|dramount|dramount > 0|Journal|" & T & "|"}
                If P_AdType = ADJ_TYPE.ADJ_MRT Then L.Add("MJRN-|mjournaldetail|mno|mdate|dramount|dramount > 0|MJournal|15|")
                If T = "20" Then L.Add("DBT-|debit|creditno|creditdate|gross||DebitNote|20|remarks")
                If P_AdType = ADJ_TYPE.ADJ_JRNCR Then L.Add("VHR-|voucherdetail|mno|mdate|dramount|dramount > 0|Voucher|20|")
                Return L.ToArray
            Case ADJ_TYPE.ADJ_DBT, ADJ_TYPE.ADJ_VHR, ADJ_TYPE.ADJ_JRNDR, ADJ_TYPE.ADJ_MJRNDR
                T = IIf(P_AdType = ADJ_TYPE.ADJ_DBT, "11", IIf(P_AdType = ADJ_TYPE.ADJ_VHR, "4", "21"))
                Dim L As New List(Of String) From {
                    "O-PUR-|openingbalance|no1|[date]|cramount|cramount > 0 And type = 'Purchase'|" & IIf(T = "21", "OpeningCR", "Opening") & "|" & T & "|narration",
                    "PUR-|purchase|sno|sdate|gross||Purchase|" & T & "|remarks",
                    "TIN-|transferin|sno|sdate|gross||TransferIn|" & T & "|remarks"}
                If T = "4" Then
                    L.Add("JRN-|journaldetail|mno|mdate|cramount|cramount > 0|Journal|4|")
                    L.Add("MJRN-|mjournaldetail|mno|mdate|cramount|cramount > 0|MJournal|4|")
                ElseIf T = "21" Then
                    L.Add("O-CDT-|openingbalance|no1|[date]|cramount|cramount > 0 And type = 'Credit'|OpeningCR|21|narration")
                    L.Add("JRN-|journaldetail|mno|mdate|cramount|cramount > 0|Journal|21|")
                    L.Add("CDT-|credit|creditno|creditdate|gross||CreditNote|21|remarks")
                End If
                Return L.ToArray
        End Select
        Return New String() {}
    End Function

    ''' <summary>
    ''' Adjusts the amount of document P_Sno (party P_Pcode) against the party's unsettled bills of
    ''' the sources of P_AdType. The choice goes into P_Lbl as "refs::amounts::types::totypes", the
    ''' text Sk_SaveBillAdjDetailDAO saves. P_Auto (the AutoAdjustment paths) spreads the amount
    ''' over the oldest bills with no window; else Sk_FrmAdjustBill lists the bills: Ok takes the
    ''' amounts typed, Adjust All spreads the amount, Reject leaves P_Lbl as it was. With no open
    ''' bill P_Lbl is emptied. P_Date, P_Opt1 and P_Opt2 are taken as the callers pass them.
    ''' </summary>
    Public Sub Sk_AdjustBillDAO(ByVal P_Sno As Object, ByVal P_Pcode As Object, ByVal P_Date As Object, ByVal P_Amount As Double, ByRef P_Lbl As Label, ByVal P_AdType As ADJ_TYPE, ByVal P_Db As DAO.Database, Optional ByVal P_Auto As Boolean = False, Optional ByVal P_Opt1 As Object = 0, Optional ByVal P_Opt2 As Object = 0)
        On Error Resume Next
        Dim Saved As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
        Dim Chosen As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
        Dim Rows As New List(Of Object())
        Dim I As Integer, Src() As String, Key As String, Gross, Paid As Double, Sql As String
        Dim Qd As DAO.QueryDef, Rs As DAO.Recordset

        ' Adjustments already saved for this document are inside each bill's Paid, so they are
        ' given back to the bill's dues here; an unsaved choice in P_Lbl is shown in Adj.
        Dim Prev As String = Sk_GetBillAdjDetailDAO(P_Sno, P_AdType, P_Db) & ""
        Sk_AdjLabelToDict(Prev, Saved)
        Sk_AdjLabelToDict(If(P_Lbl.Text.Trim = "", Prev, P_Lbl.Text), Chosen)

        For Each S As String In Sk_AdjSources(P_AdType)
            Src = S.Split("|"c)
            Sql = "Select " & Src(2) & " As Refno, " & Src(3) & " As Rdate, " & Src(4) & " As Gross, paid, " & IIf(Src(8) = "", "''", Src(8)) & " As Rmk From " & Src(1) & " Where pcode = [pPcode]" & IIf(Src(5) = "", "", " And " & Src(5))
            If P_AdType = ADJ_TYPE.ADJ_MRT And Src(1) = "sale" Then Sql = Sk_ExcludeCancelledSaleBillsFromMoneyReceiptAdjustment(Sql)
            Qd = P_Db.CreateQueryDef("", "PARAMETERS pPcode Double; " & Sql)
            Qd.Parameters("pPcode").Value = Val(P_Pcode & "")
            Rs = Nothing
            Rs = Qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
            If Rs Is Nothing Then Continue For
            Do While Not Rs.EOF
                Key = Src(7) & "|" & Src(6) & "|" & Rs.Fields("Refno").Value
                Gross = Val(Rs.Fields("Gross").Value & "")
                Paid = Val(Rs.Fields("paid").Value & "") - If(Saved.ContainsKey(Key), Saved(Key), 0)
                If Math.Round(Gross - Paid, 2) > 0 Then
                    Rows.Add(New Object() {Src(0) & Rs.Fields("Refno").Value, Rs.Fields("Rdate").Value, Gross, Paid, Gross - Paid,
                        If(Saved.ContainsKey(Key), Saved(Key), 0), If(Chosen.ContainsKey(Key), Chosen(Key), 0), Src(7), Src(6), Rs.Fields("Refno").Value & "", Rs.Fields("Rmk").Value & ""})
                End If
                Rs.MoveNext()
            Loop
            Rs.Close()
        Next
        If Rows.Count = 0 Then
            P_Lbl.Text = ""
            Exit Sub
        End If
        ' Oldest bill first, and for one date the shorter (lower) number first.
        Rows.Sort(Function(A, B)
                      Dim C As Integer = Date.Compare(If(IsDate(A(1)), CDate(A(1)), Date.MinValue), If(IsDate(B(1)), CDate(B(1)), Date.MinValue))
                      If C = 0 Then C = Len(A(9)).CompareTo(Len(B(9)))
                      If C = 0 Then C = String.Compare(A(9), B(9), StringComparison.OrdinalIgnoreCase)
                      Return C
                  End Function)
        If P_Auto Then
            Sk_AdjSpread(Rows, P_Amount)
            P_Lbl.Text = Sk_AdjRowsToLabel(Rows)
            Exit Sub
        End If

        Dim Frm As New Sk_FrmAdjustBill
        Dim NoFill As Boolean = (Val(Frm.mpReturnParameterValue("NOTFILLADJAMT")) = 1)
        ' Unless "Do Not Fill Amount Auto" is set, a first adjustment comes filled in.
        If Not NoFill And Chosen.Count = 0 Then Sk_AdjSpread(Rows, P_Amount)
        With Frm.MSHFlexGrid1
            .Cols = 16
            .Rows = Rows.Count + 1
            .FixedRows = 1
            .FixedCols = 0
            Dim Heads() As String = {"BILL NO", "DATE", "GROSS", "PAID", "DUES", "PREV ADJ", "ADJ AMT", "", "", "", "", "", "INV NO", "INV DATE", "REMARKS", ""}
            Dim Widths() As Integer = {1800, 1000, 1100, 1100, 1100, 1100, 1100}
            For I = 0 To 15
                .set_TextMatrix(0, I, Heads(I))
                .set_ColWidth(I, If(I < 7, Widths(I), 0))
                .set_ColAlignment(I, IIf(I >= 2 And I <= 6, 7, 1))
            Next
            ' Columns 7 to 9 keep Type, ToType and the bill number for the label; 12 to 14 the
            ' invoice details the window shows for the current row.
            For I = 0 To Rows.Count - 1
                Dim R() As Object = Rows(I)
                .set_TextMatrix(I + 1, 0, R(0))
                .set_TextMatrix(I + 1, 1, If(IsDate(R(1)), Format(R(1), "dd/MM/yy"), ""))
                For C As Integer = 2 To 5
                    .set_TextMatrix(I + 1, C, Format(R(C), "########0.00"))
                Next
                .set_TextMatrix(I + 1, 6, IIf(R(6) > 0, Format(R(6), "########0.00"), ""))
                .set_TextMatrix(I + 1, 7, R(7))
                .set_TextMatrix(I + 1, 8, R(8))
                .set_TextMatrix(I + 1, 9, R(9))
                .set_TextMatrix(I + 1, 12, R(9))
                .set_TextMatrix(I + 1, 13, R(1) & "")
                .set_TextMatrix(I + 1, 14, R(10))
            Next
            .Tag = P_Amount
            .Row = 1
            .Col = 6
        End With
        Frm.Check2.Checked = NoFill
        Frm.txtType.Text = CInt(P_AdType)
        Frm.txtcurno.Text = P_Sno & ""
        Frm.Label7.Text = Format(P_Amount, "########0.00")
        Frm.Label4.Text = Sk_TotalAdjAmt(Frm.MSHFlexGrid1)
        Frm.Text1.Text = ""
        Frm.ShowDialog()

        If Frm.Text1.Text = "10" Then
            For I = 0 To Rows.Count - 1
                Rows(I)(6) = Val(Frm.MSHFlexGrid1.get_TextMatrix(I + 1, 6))
            Next
            P_Lbl.Text = Sk_AdjRowsToLabel(Rows)
        ElseIf Frm.Text1.Text = "20" Then
            Sk_AdjSpread(Rows, P_Amount)
            P_Lbl.Text = Sk_AdjRowsToLabel(Rows)
        End If
        Frm.Dispose()
    End Sub

    ''' <summary>Fills the amount column (6) of each bill, oldest first, until P_Amount is used.</summary>
    Private Sub Sk_AdjSpread(ByVal Rows As List(Of Object()), ByVal P_Amount As Double)
        For Each R As Object() In Rows
            R(6) = Math.Round(Math.Min(R(4), Math.Max(P_Amount, 0)), 2)
            P_Amount = P_Amount - R(6)
        Next
    End Sub

    ''' <summary>"refs::amounts::types::totypes" of the bills with an amount; "" when none.</summary>
    Private Function Sk_AdjRowsToLabel(ByVal Rows As List(Of Object())) As String
        Dim Refs, Amts, Types, ToTypes As New List(Of String)
        For Each R As Object() In Rows
            If Val(R(6) & "") > 0 Then
                Refs.Add(R(9))
                Amts.Add(Format(Val(R(6) & ""), "########0.00"))
                Types.Add(R(7))
                ToTypes.Add(IIf(R(8) = "", " ", R(8)))
            End If
        Next
        If Refs.Count = 0 Then Return ""
        Return String.Join(",", Refs) & "::" & String.Join(",", Amts) & "::" & String.Join(",", Types) & "::" & String.Join(",", ToTypes)
    End Function

    ''' <summary>Reads an adjustment label into amounts keyed "Type|ToType|refno".</summary>
    Private Sub Sk_AdjLabelToDict(ByVal P_Text As String, ByVal P_Dict As Dictionary(Of String, Double))
        Dim Parts() As String = Split(P_Text, "::")
        If Parts.Length < 4 Then Exit Sub
        Dim Refs() As String = Split(Parts(0), ","), Amts() As String = Split(Parts(1), ","), Types() As String = Split(Parts(2), ","), ToTypes() As String = Split(Parts(3), ",")
        For I As Integer = 0 To UBound(Refs)
            Dim Key As String = Val(Types(I)) & "|" & Trim(ToTypes(I)) & "|" & Refs(I)
            If P_Dict.ContainsKey(Key) Then P_Dict(Key) += Val(Amts(I)) Else P_Dict(Key) = Val(Amts(I))
        Next
    End Sub
End Module
