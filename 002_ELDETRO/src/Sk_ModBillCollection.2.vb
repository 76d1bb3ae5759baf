' Opens a modal picker that lists one party's unpaid sale, transfer-out and opening-balance bills
' for the selected row of a collection grid, then writes the chosen allocations back into that
' row. The row's earlier allocation lists (bill numbers, amount/discount pairs, bill types,
' payment modes and cheque details) are read from fixed columns of the caller's grid. They are
' used to build the SQL and to prefill the picker, and are rebuilt from the picker when it closes.
' Six SELECTs are joined with UNION and bound to the picker grid, and the prefill and read-back
' loops depend on that grid's column positions. The caller's grid row must be selected before the
' call, and the collection form is passed on to SK_GetTotalBillCollection at the end.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_ModBillCollection
    ''' <summary>
    ''' Returns how many picker rows were left with an adjusted amount above zero, or 0 when nothing
    ''' is listed or the picker closes with Text1 not above zero. The function reads and writes
    ''' these columns of P_Tgt: 0 invoice, 2 amount, 3 discount, 6 net, 8 bill list, 9
    ''' amount/discount pairs, 10 types, 11 bill list for the IN clause, 12 modes, 13 cheque
    ''' numbers, 14 cheque dates and 16 clear dates. P_Type is never read before it is overwritten,
    ''' so it only serves as a scratch variable.
    ''' </summary>
    Function Sk_PartyDueBills(ByVal Sk_FrmBillCollection As Object, ByVal P_PCODE As Object, ByVal P_Type As Object, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Salsesmanno As Object, ByVal P_Date As Object, ByVal P_BSeries As Object) As Object
102:      On Error GoTo Herr

        ' Counts picker rows with an adjusted amount above zero and becomes the return value.
        Dim CNT As Integer
        ' Running total of adjusted amounts over the selected rows, written to column 2 of the
        ' caller's row.
        Dim P_Adj1 As Double
        ' Running total of discounts over the selected rows, written to column 3 of the caller's
        ' row.
        Dim P_Dis1 As Double
        ' Starts as column 0 of the caller's row. A picker row with this raw number is moved to
        ' the top and, when there is no earlier allocation, prefilled with its full dues. It is
        ' reused later as a per-row scratch value while the lists are rebuilt.
        Dim Sk_INVNO As String
        ' Index shared by the prefill loop over the split lists and the read-back loop over picker
        ' rows.
        Dim x As Integer

        ' Holds the UNION result bound to the picker grid and is closed after the picker has been
        ' handled.
        Dim Rs1 As ADODB.Recordset

22100:  Dim Fr As New Sk_FrmPartyDueBills
        ' Second reference to the same form, used for sizing and placement and cleared before the
        ' form is closed.
        Dim objAppRemder As Sk_FrmPartyDueBills = Fr

        Dim rect As New PmsUtl.RECT
        ' Reads the new form's own window rectangle, and its edges become the starting position
        ' adjusted below.
        Call PmsUtl.GetWindowRect(Fr.Handle.ToInt32, rect)
        ' These are declared without a type, so they hold Object values. Only p and q end up as
        ' the top and left used for placement.
        Dim p, q, t, r
        p = rect.Top  'POSITION OF TOP EDGE OF THE FORM ON SCREEN
        q = rect.Left_Renamed 'POSITION OF Left EDGE OF THE FORM ON SCREEN
        t = rect.bottom 'POSITION OF DOWN EDGE OF THE FORM ON SCREEN
        r = rect.Right_Renamed 'POSITION OF Right EDGE OF THE FORM ON SCREEN
        ' When the left edge plus the form width passes the screen width converted to twips, the
        ' left edge is moved so that the form's right edge sits on r.
        If q + objAppRemder.Width > VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then q = r - objAppRemder.Width
        ' The same clamp applies vertically: when the form would pass the screen height, its top
        ' is moved so that its bottom sits on t.
        If p + objAppRemder.Height > VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then p = t - objAppRemder.Height
        ' Fixed offsets of 100 and 55 are added after the clamp, so the final position is the
        ' clamped corner shifted down and to the right.
        objAppRemder.Top = p + 100
        objAppRemder.Left = q + 55

22101:  Dim tmpStr4 As String
        ' Reads the AUTOOLDCOLLECTION setting into Rwcont1. The static cursor makes RecordCount
        ' reliable. A missing row, a null value or non-numeric text all leave the setting at 0.
        ' When the row has neither an invoice number nor earlier allocations, Rwcont1 = 0 prefills
        ' every listed bill with its full dues.
        Dim RsRcon As New ADODB.Recordset
22102:  tmpStr4 = "select FieldValue1 from parameter2 where FieldName1 ='AUTOOLDCOLLECTION'"
22103:  RsRcon.Open(tmpStr4, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
22104:  Dim Rwcont1 As Integer
22105:  Rwcont1 = 0

22106:  If RsRcon.RecordCount > 0 Then
22107:      RsRcon.MoveFirst()
22108:      If Not IsDBNull(RsRcon.Fields("FieldValue1").Value) Then
22109:          Rwcont1 = Val(RsRcon.Fields("FieldValue1").Value)
22110:      Else
22111:          Rwcont1 = 0
22112:      End If
22113:  End If
        ' Holds the bill series prefix for the LIKE filters. It is trimmed, single quotes are
        ' doubled for the SQL literal, and '%' is appended, so series AB matches AB001 and AB12.
        ' An empty series gives '%' and matches every number.
        Dim Sk_BSeries As String
22203:  Rs1 = New ADODB.Recordset
        ' Row of P_Tgt that is read here and written after the picker closes. It is read again
        ' from P_Tgt.Row before the write-back.
        Dim FirstRowNo As Integer
22204:  FirstRowNo = P_Tgt.Row
        Dim Sk_TmpList As String
22205:  Sk_TmpList = P_Tgt.TextMatrix(FirstRowNo, 11)

        ' Column 2 of the caller's row, shown on the picker in Text2. Assigning cell text to a
        ' Double converts it, so a blank or non-numeric cell raises an error. The handler skips
        ' past that error and the value stays 0.
        Dim Sk_BillAmount As Double
22206:  Sk_BillAmount = P_Tgt.TextMatrix(FirstRowNo, 2)
22207:  Fr.Text2.Text = Sk_BillAmount

22208:  Sk_INVNO = P_Tgt.TextMatrix(FirstRowNo, 0)
22209:  Dim StrBill() As String  'for Lede no where bills are not due full.
22210:  Dim StrInClaues As String
22211:  StrBill = Split(P_Tgt.TextMatrix(FirstRowNo, 11), ",")

22212:  StrInClaues = "'0'"
22213:  Sk_BSeries = Replace(P_BSeries.ToString.Trim, "'", "''") & "%"
        ' Walks every element of StrBill to build the IN list used by all the linked-adjustment
        ' subqueries and joins.
        Dim LoopIndex As Integer
        Dim Sk_Pinvno As String

22220:  '----------------for Multi Lede------------
22221:  For LoopIndex = LBound(StrBill) To UBound(StrBill)
            ' Because StrInClaues starts as '0', each element is appended with its quotes doubled.
            ' For example, column 11 holding A1,B2 gives '0','A1','B2'. An empty column still
            ' splits into one empty element and gives '0',''.
            Sk_Pinvno = Replace(StrBill(LoopIndex), "'", "''")
22223:      If StrInClaues = "" Then
22224:          StrInClaues = "'" & Sk_Pinvno & "'"
            Else
22226:          StrInClaues = StrInClaues + ",'" & Sk_Pinvno & "'"
            End If
22227:  Next
        ' Earlier allocations in the caller's row are comma-separated lists aligned by position,
        ' one entry per bill: bill numbers from column 8, amount/discount pairs from column 9 and
        ' bill types from column 10.
        Dim Sk_RecptNos As String, Sk_RecptTypes As String
        ' Payment modes come from column 12 and follow the same positions as the bill list.
        Dim Sk_Amts As String, Sk_MopTypes As Object
        ' Cheque numbers, cheque dates and clear dates come from columns 13, 14 and 16. These
        ' lists may be shorter than the bill list, and the prefill loop checks their bounds before
        ' indexing.
        Dim Sk_ChqNos As Object, Sk_ChqDts As String, Sk_CBs As String
22237:  Sk_RecptNos = P_Tgt.TextMatrix(FirstRowNo, 8)
22238:  Sk_Amts = P_Tgt.TextMatrix(FirstRowNo, 9)
22239:  Sk_RecptTypes = P_Tgt.TextMatrix(FirstRowNo, 10)
22240:  Sk_MopTypes = P_Tgt.TextMatrix(FirstRowNo, 12)
22241:  Sk_ChqNos = P_Tgt.TextMatrix(FirstRowNo, 13)
22242:  Sk_ChqDts = P_Tgt.TextMatrix(FirstRowNo, 14)
22243:  Sk_CBs = P_Tgt.TextMatrix(FirstRowNo, 16)
        ' Correlated COUNT subqueries for the bill on the outer row. Each counts adjustvalue
        ' entries of type 15 whose fromno is in the IN list and whose tono and Totype point at
        ' that bill. This one correlates on openingbalance.no1 with Totype 'Opening'.
        Dim OpMultiLedeAdjFormula As String
        ' InvMultiLedeAdjFormula correlates on Sale.Invno with Totype 'Distribution'.
        ' InvMultiLedeDiscFormula correlates on Transferout.Invno with Totype 'TransferOut'.
        Dim InvMultiLedeAdjFormula,
            InvMultiLedeDiscFormula As String
        ' Selects unlinked open sales: number under the series prefix, dated before P_Date, for
        ' the party, gross above paid, and the iif-wrapped subquery compared with 0. P_Date is
        ' inserted as text between # delimiters, so it must convert to a date literal the database
        ' accepts. Every select returns the same 15 columns in the same order, which UNION
        ' requires.
        Dim QryDistSNMultiLedeBonusAdjust As String
        ' Same selection for transfer-outs, labelled TOUT-. When P_Salsesmanno is above zero, the
        ' unlinked sale, transfer-out and opening queries also require a matching salespersonno.
        ' Otherwise the two branches build identical strings.
        Dim QryTrfrOutMultiLedeBonusAdjust As String
        ' Sk_MT1, Sk_MT2 and Sk_MT4 join sales, transfer-outs and Distribution-type opening
        ' balances to their type 15 adjustvalue rows from the IN list. They filter only on that
        ' list and Totype, not on party, series or date. Their Paid column is paid minus the
        ' adjusted amount, so the amount taken by those entries shows as due again. For example,
        ' gross 1000 and paid 800, of which 300 is linked, gives Paid 500 and Dues 500. Sk_MT3
        ' lists open Distribution opening balances for the party with a positive debit, without a
        ' date filter.
        Dim Sk_MT1 As String, Sk_MT2 As String, Sk_MT3 As String, Sk_MT4 As String
22270:  If Val(P_Salsesmanno) > 0 Then
            '=================================LEDE ADJUSTMENT FORMULA==============================
22273:      InvMultiLedeAdjFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = Sale.Invno And adjustvalue.Totype = 'Distribution' " & _
                                    "And adjustvalue.Type = (15)"

22274:      InvMultiLedeDiscFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = Transferout.Invno And adjustvalue.Totype = 'TransferOut' " & _
                                    "And adjustvalue.Type = (15)"

22275:      OpMultiLedeAdjFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = openingbalance.no1 And adjustvalue.Totype = 'Opening' " & _
                                    "And adjustvalue.Type = (15)"

22279:      QryDistSNMultiLedeBonusAdjust = "SELECT 'SALE-' + sale.invno AS Invno, " & _
                    "Format(sale.invdate,'dd/mm/yy') AS Invdate, Format(sale.gross,'########0.00') " & _
                    "AS Gross, Format(sale.paid,'########0.00') AS Paid, " & _
                    "Format((Sale.gross-Sale.Paid),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis," & _
                    "'CASH' As Mop,'' As Mopno," & _
                    "'' As Mopdate,'' As Cleardate,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,sale.invdate As invdate1 " & _
                    "FROM sale Where Sale.Invno Like '" & Sk_BSeries & "' " & _
                    "And Sale.invdate < #" & P_Date & "# And Sale.Pcode = (" & Val(P_PCODE) & ") " & _
                    "And Sale.salespersonno = (" & Val(P_Salsesmanno) & ") And Sale.Gross > Sale.Paid " & _
                    "And iif((" & InvMultiLedeAdjFormula & ")<>null," & _
                    "(" & InvMultiLedeAdjFormula & "),0) = (0)"

22296:      QryTrfrOutMultiLedeBonusAdjust = "SELECT 'TOUT-' + Transferout.invno AS Invno, Format(Transferout.invdate,'dd/mm/yy') AS Invdate, " & _
                        "Format(Transferout.gross,'########0.00') AS Gross, " & _
                        "Format(Transferout.paid,'########0.00') AS Paid, " & _
                        "Format((Transferout.gross-Transferout.Paid),'########0.00') AS Dues," & _
                        "'0.00' As Adj,'0.00' As Dis,'CASH' As Mop,'' As Mopno," & _
                        "'' As Mopdate,'' As Cleardate,Len(Transferout.Invno) As Linv," & _
                        "TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.invdate As invdate1 " & _
                        "FROM Transferout Where Transferout.Invno Like '" & Sk_BSeries & "' " & _
                        "And Transferout.invdate < #" & P_Date & "# And Transferout.Pcode = (" & Val(P_PCODE) & ") " & _
                        "And Transferout.salespersonno = (" & Val(P_Salsesmanno) & ") And Transferout.Gross > Transferout.Paid " & _
                        "And iif((" & InvMultiLedeDiscFormula & ")<>null," & _
                        "(" & InvMultiLedeDiscFormula & "),0) = (0)"
22306:      Sk_MT1 = "SELECT 'SALE-' + sale.invno AS Invno, " & _
                     "Format(sale.invdate,'dd/mm/yy') AS Invdate, " & _
                     "Format(sale.gross,'########0.00') AS Gross, " & _
                     "Format((sale.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                     "Format((Sale.gross-(sale.paid-adjustvalue.amount)),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                     "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                     "Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,sale.invdate As invdate1 " & _
                     "FROM sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno In (" & StrInClaues & ") " & _
                     "And adjustvalue.Totype = 'Distribution' And adjustvalue.Type = (15)"

22307:      Sk_MT2 = "SELECT 'TOUT-' + Transferout.invno AS Invno, " & _
                        "Format(Transferout.invdate,'dd/mm/yy') AS Invdate, " & _
                        "Format(Transferout.gross,'########0.00') AS Gross, " & _
                        "Format((Transferout.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                        "Format((Transferout.gross-(Transferout.paid-adjustvalue.amount)),'########0.00') AS Dues" & _
                        ",'0.00' As Adj,'0.00' As Dis,'CASH' As Mop,'' As Mopno," & _
                        "'' As Mopdate,'' As Cleardate," & _
                        "Len(Transferout.Invno) As Linv,Transferout.Invno As Invno1,'TransferOut' As Type,Transferout.invdate As invdate1 " & _
                        "FROM Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno In (" & StrInClaues & ")" & _
                        " And adjustvalue.Totype = 'TransferOut' And adjustvalue.Type = (15)"

22308:      Sk_MT3 = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, Format(openingbalance.date,'dd/mm/yy') AS Invdate, " & _
                        "Format(openingbalance.dramount,'########0.00') AS Gross, " & _
                        "Format(openingbalance.paid,'########0.00') AS Paid, " & _
                        "Format((openingbalance.dramount-openingbalance.Paid),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                        "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                        "Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,openingbalance.date As invdate1 " & _
                        "FROM openingbalance Where openingbalance.no1 Like '" & Sk_BSeries & "' " & _
                        "And openingbalance.Pcode = (" & Val(P_PCODE) & ") " & _
                        "And Openingbalance.salespersonno = (" & Val(P_Salsesmanno) & ") " & _
                        "And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0) " & _
                        "And iif((" & OpMultiLedeAdjFormula & ")<>null,(" & OpMultiLedeAdjFormula & "),0) = (0)"

22309:      Sk_MT4 = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, Format(openingbalance.date,'dd/mm/yy') AS Invdate, " & _
                        "Format(openingbalance.dramount,'########0.00') AS Gross, " & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                        "Format((openingbalance.dramount-(openingbalance.paid-adjustvalue.amount)),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                        "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                        "Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,openingbalance.date As invdate1 " & _
                        "FROM openingbalance INNER JOIN adjustvalue ON openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno In (" & StrInClaues & ") " & _
                        "And adjustvalue.Totype = 'Opening' And adjustvalue.Type = (15) And openingbalance.Type = 'Distribution'"
22310:  Else
            '=================================LEDE ADJUSTMENT FORMULA==============================
22312:      InvMultiLedeAdjFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = Sale.Invno And adjustvalue.Totype = 'Distribution' " & _
                                    "And adjustvalue.Type = (15)"

22313:      InvMultiLedeDiscFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = Transferout.Invno And adjustvalue.Totype = 'TransferOut' " & _
                                    "And adjustvalue.Type = (15)"

22314:      OpMultiLedeAdjFormula = "Select Count(adjustvalue.tono) From adjustvalue " & _
                                    "Where adjustvalue.fromno In (" & StrInClaues & ") And " & _
                                    "adjustvalue.Tono = openingbalance.no1 And adjustvalue.Totype = 'Opening' " & _
                                    "And adjustvalue.Type = (15)"

22318:      QryDistSNMultiLedeBonusAdjust = "SELECT 'SALE-' + sale.invno AS Invno, " & _
                    "Format(sale.invdate,'dd/mm/yy') AS Invdate, Format(sale.gross,'########0.00') " & _
                    "AS Gross, Format(sale.paid,'########0.00') AS Paid, " & _
                    "Format((Sale.gross-Sale.Paid),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis," & _
                    "'CASH' As Mop,'' As Mopno," & _
                    "'' As Mopdate,'' As Cleardate,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,sale.invdate As invdate1 " & _
                    "FROM sale Where Sale.Invno Like '" & Sk_BSeries & "' " & _
                    "And Sale.invdate < #" & P_Date & "# And Sale.Pcode = (" & Val(P_PCODE) & ") " & _
                    "And Sale.Gross > Sale.Paid " & _
                    "And iif((" & InvMultiLedeAdjFormula & ")<>null," & _
                    "(" & InvMultiLedeAdjFormula & "),0) = (0)"

22335:      QryTrfrOutMultiLedeBonusAdjust = "SELECT 'TOUT-' + Transferout.invno AS Invno, Format(Transferout.invdate,'dd/mm/yy') AS Invdate, " & _
                        "Format(Transferout.gross,'########0.00') AS Gross, " & _
                        "Format(Transferout.paid,'########0.00') AS Paid, " & _
                        "Format((Transferout.gross-Transferout.Paid),'########0.00') AS Dues," & _
                        "'0.00' As Adj,'0.00' As Dis,'CASH' As Mop,'' As Mopno," & _
                        "'' As Mopdate,'' As Cleardate,Len(Transferout.Invno) As Linv," & _
                        "TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.invdate As invdate1 " & _
                        "FROM Transferout Where Transferout.Invno Like '" & Sk_BSeries & "' " & _
                        "And Transferout.invdate < #" & P_Date & "# And Transferout.Pcode = (" & Val(P_PCODE) & ") " & _
                        "And Transferout.Gross > Transferout.Paid " & _
                        "And iif((" & InvMultiLedeDiscFormula & ")<>null," & _
                        "(" & InvMultiLedeDiscFormula & "),0) = (0)"
22345:      Sk_MT1 = "SELECT 'SALE-' + sale.invno AS Invno, " & _
                     "Format(sale.invdate,'dd/mm/yy') AS Invdate, " & _
                     "Format(sale.gross,'########0.00') AS Gross, " & _
                     "Format((sale.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                     "Format((Sale.gross-(sale.paid-adjustvalue.amount)),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                     "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                     "Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,sale.invdate As invdate1 " & _
                     "FROM sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno In (" & StrInClaues & ") " & _
                     "And adjustvalue.Totype = 'Distribution' And adjustvalue.Type = (15)"

22346:      Sk_MT2 = "SELECT 'TOUT-' + Transferout.invno AS Invno, " & _
                        "Format(Transferout.invdate,'dd/mm/yy') AS Invdate, " & _
                        "Format(Transferout.gross,'########0.00') AS Gross, " & _
                        "Format((Transferout.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                        "Format((Transferout.gross-(Transferout.paid-adjustvalue.amount)),'########0.00') AS Dues" & _
                        ",'0.00' As Adj,'0.00' As Dis,'CASH' As Mop,'' As Mopno," & _
                        "'' As Mopdate,'' As Cleardate," & _
                        "Len(Transferout.Invno) As Linv,Transferout.Invno As Invno1,'TransferOut' As Type,Transferout.invdate As invdate1 " & _
                        "FROM Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno In (" & StrInClaues & ")" & _
                        " And adjustvalue.Totype = 'TransferOut' And adjustvalue.Type = (15)"

22347:      Sk_MT3 = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, Format(openingbalance.date,'dd/mm/yy') AS Invdate, " & _
                        "Format(openingbalance.dramount,'########0.00') AS Gross, " & _
                        "Format(openingbalance.paid,'########0.00') AS Paid, " & _
                        "Format((openingbalance.dramount-openingbalance.Paid),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                        "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                        "Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,openingbalance.date As invdate1 " & _
                        "FROM openingbalance Where openingbalance.no1 Like '" & Sk_BSeries & "' " & _
                        "And openingbalance.Pcode = (" & Val(P_PCODE) & ") " & _
                        "And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0) " & _
                        "And iif((" & OpMultiLedeAdjFormula & ")<>null,(" & OpMultiLedeAdjFormula & "),0) = (0)"

22348:      Sk_MT4 = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, Format(openingbalance.date,'dd/mm/yy') AS Invdate, " & _
                        "Format(openingbalance.dramount,'########0.00') AS Gross, " & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') AS Paid, " & _
                        "Format((openingbalance.dramount-(openingbalance.paid-adjustvalue.amount)),'########0.00') AS Dues,'0.00' As Adj,'0.00' As Dis,'CASH' As Mop," & _
                        "'' As Mopno,'' As Mopdate,'' As Cleardate," & _
                        "Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,openingbalance.date As invdate1 " & _
                        "FROM openingbalance INNER JOIN adjustvalue ON openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno In (" & StrInClaues & ") " & _
                        "And adjustvalue.Totype = 'Opening' And adjustvalue.Type = (15) And openingbalance.Type = 'Distribution'"

22349:  End If
22351:  QryDistSNMultiLedeBonusAdjust = Sk_ExcludeCancelledSaleBillsFromBillWiseSelection(QryDistSNMultiLedeBonusAdjust)
22352:  Sk_MT1 = Sk_ExcludeCancelledSaleBillsFromBillWiseSelection(Sk_MT1)

22353:  Dim QryTDist As Object = QryDistSNMultiLedeBonusAdjust & " UNION " & QryTrfrOutMultiLedeBonusAdjust & " UNION " & Sk_MT1 & " UNION " & Sk_MT2 & " UNION " & Sk_MT3 & " UNION " & Sk_MT4 & " Order By Invdate1,Linv,Invno"
22354:  Rs1.Open(QryTDist, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Only the two sale-based selects pass through
        ' Sk_ExcludeCancelledSaleBillsFromBillWiseSelection before the UNION. The result is sorted
        ' by invdate1, then Linv, then Invno, so within a date shorter numbers come first and 9
        ' sorts before 10. With no rows the picker is never shown, and the function returns 0
        ' after closing the recordset.
        Dim rc As Integer
22360:  rc = Rs1.RecordCount
22361:  If rc > 0 Then
22403:      Fr.MSHFlexGrid1.Rows = 2
22404:      Fr.MSHFlexGrid1.Cols = 10
22405:      Fr.MSHFlexGrid1.FixedRows = 1
22406:      Fr.MSHFlexGrid1.FixedCols = 0
22407:      Fr.MSHFlexGrid1.Recordset = Rs1
            ' The query columns become grid columns: 0 labelled number, 1 date, 2 gross, 3 paid, 4
            ' dues, 5 adjusted amount, 6 discount, 7 mode, 8 to 10 cheque number, cheque date and
            ' clear date, 11 length, 12 raw number, 13 type and 14 raw date. Columns 11 to 14 get
            ' width 1, so they stay available for matching while practically hidden. With Yar at
            ' 5, the cursor lands on row 1, column 5.
            Dim Yar As Integer
22409:      Yar = 5

            '----------------INVOICE GRID Formation-------------------------

22410:      Fr.MSHFlexGrid1.TextMatrix(0, 0) = "INV NO"
22411:      Fr.MSHFlexGrid1.ColWidth(0) = 2500
22412:      Fr.MSHFlexGrid1.ColAlignment(0) = 1
22413:      Fr.MSHFlexGrid1.ColAlignmentFixed(0) = 1

22414:      Fr.MSHFlexGrid1.TextMatrix(0, 1) = "INV DATE"
22415:      Fr.MSHFlexGrid1.ColWidth(1) = 1500
22416:      Fr.MSHFlexGrid1.ColAlignment(1) = 7
22417:      Fr.MSHFlexGrid1.ColAlignmentFixed(1) = 1

22418:      Fr.MSHFlexGrid1.TextMatrix(0, 2) = "GROSS"
22419:      Fr.MSHFlexGrid1.ColWidth(2) = 1200
22420:      Fr.MSHFlexGrid1.ColAlignment(2) = 7
22421:      Fr.MSHFlexGrid1.ColAlignmentFixed(2) = 1

22422:      Fr.MSHFlexGrid1.TextMatrix(0, 3) = "PAID"
22423:      Fr.MSHFlexGrid1.ColWidth(3) = 1200
22424:      Fr.MSHFlexGrid1.ColAlignment(3) = 7
22425:      Fr.MSHFlexGrid1.ColAlignmentFixed(3) = 1

22426:      Fr.MSHFlexGrid1.TextMatrix(0, 4) = "DUES"
22427:      Fr.MSHFlexGrid1.ColWidth(4) = 1200
22428:      Fr.MSHFlexGrid1.ColAlignment(4) = 7
22429:      Fr.MSHFlexGrid1.ColAlignmentFixed(4) = 1

22430:      Fr.MSHFlexGrid1.TextMatrix(0, 5) = "ADJ AMT"
22431:      Fr.MSHFlexGrid1.ColWidth(5) = 1200
22432:      Fr.MSHFlexGrid1.ColAlignment(5) = 7
22433:      Fr.MSHFlexGrid1.ColAlignmentFixed(5) = 1

22434:      Fr.MSHFlexGrid1.TextMatrix(0, 6) = "DISCOUNT"
22435:      Fr.MSHFlexGrid1.ColWidth(6) = 1200
22436:      Fr.MSHFlexGrid1.ColAlignment(6) = 7
22437:      Fr.MSHFlexGrid1.ColAlignmentFixed(6) = 1

22438:      Fr.MSHFlexGrid1.TextMatrix(0, 7) = "MOP"
22439:      Fr.MSHFlexGrid1.ColWidth(7) = 1000
22440:      Fr.MSHFlexGrid1.ColAlignment(7) = 1
22441:      Fr.MSHFlexGrid1.ColAlignmentFixed(7) = 1

22442:      Fr.MSHFlexGrid1.TextMatrix(0, 8) = "CH/DD NO"
22443:      Fr.MSHFlexGrid1.ColWidth(8) = 1400
22444:      Fr.MSHFlexGrid1.ColAlignment(8) = 1
22445:      Fr.MSHFlexGrid1.ColAlignmentFixed(8) = 1

22446:      Fr.MSHFlexGrid1.TextMatrix(0, 9) = "CH/DD DATE"
22447:      Fr.MSHFlexGrid1.ColWidth(9) = 1400
22448:      Fr.MSHFlexGrid1.ColAlignment(9) = 1
22449:      Fr.MSHFlexGrid1.ColAlignmentFixed(9) = 1

22450:      Fr.MSHFlexGrid1.TextMatrix(0, 10) = "CLEAR DATE"
22451:      Fr.MSHFlexGrid1.ColWidth(10) = 1400
22452:      Fr.MSHFlexGrid1.ColAlignment(10) = 1
22453:      Fr.MSHFlexGrid1.ColAlignmentFixed(10) = 1

22454:      Fr.MSHFlexGrid1.TextMatrix(0, 11) = "LINV"
22455:      Fr.MSHFlexGrid1.ColWidth(11) = 1

22456:      Fr.MSHFlexGrid1.TextMatrix(0, 12) = "INVNO"
22457:      Fr.MSHFlexGrid1.ColWidth(12) = 1

22458:      Fr.MSHFlexGrid1.TextMatrix(0, 13) = "TYPE"
22459:      Fr.MSHFlexGrid1.ColWidth(13) = 1

22460:      Fr.MSHFlexGrid1.TextMatrix(0, 14) = "DATE"
22461:      Fr.MSHFlexGrid1.ColWidth(14) = 1

22463:      If Val(Yar) = 0 Then
                ' This branch drops the last row and paints every cell of header row 0 with the
                ' fixed back and fore colours.
                Dim Yar1 As Integer
22465:          Fr.MSHFlexGrid1.Rows = Fr.MSHFlexGrid1.Rows - 1
22466:          For Yar1 = 0 To Fr.MSHFlexGrid1.Cols - 1
22467:              Fr.MSHFlexGrid1.Row = 0
22468:              Fr.MSHFlexGrid1.Col = Yar1
22469:              Fr.MSHFlexGrid1.CellBackColor = Fr.MSHFlexGrid1.BackColorFixed
22470:              Fr.MSHFlexGrid1.CellForeColor = Fr.MSHFlexGrid1.ForeColorFixed
22471:          Next
22472:      Else
22473:          Fr.MSHFlexGrid1.Col = 5
22474:          Fr.MSHFlexGrid1.Row = 1
22475:      End If
            ' Sk_M1 holds a picker row's raw number from column 12 for matching. Amnt and Adm
            ' carry the amount and discount per bill in the prefill and read-back loops.
            Dim Sk_M1 As String, Amnt As Double, Adm As Double
            ' Dues from column 4, converted from the cell text and written back into column 5 with
            ' two decimals.
            Dim Sk_Dues As Double
            Dim Ar As Integer
22476:      If Sk_RecptNos.Trim = "" Then
                ' With no earlier allocation, a known invoice number prefills only that bill. The
                ' comparison ignores case but does not trim.
                If Sk_INVNO.Trim <> "" Then
                    ' Data rows start at 1 because row 0 holds the headers.
                    For Ar = 1 To Fr.MSHFlexGrid1.Rows - 1
                        Sk_M1 = Fr.MSHFlexGrid1.TextMatrix(Ar, 12)
                        If Sk_INVNO.ToUpper = Sk_M1.ToUpper Then
                            Sk_Dues = Fr.MSHFlexGrid1.TextMatrix(Ar, 4)
                            Fr.MSHFlexGrid1.TextMatrix(Ar, 5) = Format(Val(Sk_Dues), "########0.00")
                            ' RowPosition moves the row to position 1, directly under the header.
                            ' Exit For stops at the first match, so when a number appears under
                            ' two types only the first in sort order is affected.
                            Fr.MSHFlexGrid1.RowPosition(Ar) = 1
                            Exit For
                        End If
                    Next
                Else
                    ' Without an invoice number, Rwcont1 = 0 fills every bill's adjusted amount
                    ' with its dues. Any other value leaves all bills at 0.00.
                    If Rwcont1 = 0 Then
                        For Ar = 1 To Fr.MSHFlexGrid1.Rows - 1
                            Sk_Dues = Fr.MSHFlexGrid1.TextMatrix(Ar, 4)
                            Fr.MSHFlexGrid1.TextMatrix(Ar, 5) = Format(Val(Sk_Dues), "########0.00")
                        Next
                    End If
                End If
            Else
                ' Restores an earlier allocation. The lists from the caller's row are split on
                ' commas and matched by index, so entry x of each list describes the same bill.
                Dim Sk_Q() As String, Sk_Q1() As String, Sk_Q2() As String
                ' These hold the split cheque-number, cheque-date and clear-date arrays. Each is
                ' indexed only when its upper bound reaches x.
                Dim Sk_Q3 As Object, Sq4 As Object, Sk32 As Object
                ' Sk_M3 takes the type from picker column 13 and Sk_M4 takes it from the list. A
                ' row is filled only when both type and number match after trimming and
                ' upper-casing. Entries with no matching row, such as a bill no longer due, are
                ' ignored.
                Dim Sk_V2 As Object, Sk_M3 As String, Sk_M4 As String
                ' Each amount entry has the form adjusted/discount, so 500/25 sets column 5 to
                ' 500.00 and column 6 to 25.00. An entry without '/' has no SkAdj(1), and the
                ' handler skips that error, leaving RsSkAdj at 0.
                Dim SKLINV As String, Sk_Rno2 As Integer, SkAdj() As String

22480:          Sk_Q = Split(Sk_RecptNos, ",")
22481:          Sk_Q1 = Split(Sk_Amts, ",")
22482:          Sk_Q2 = Split(Sk_RecptTypes, ",")
22483:          Sk_V2 = Split(Sk_MopTypes, ",")
22484:          Sq4 = Split(Sk_ChqNos, ",")
22485:          Sk32 = Split(Sk_ChqDts, ",")
22486:          Sk_Q3 = Split(Sk_CBs, ",")

22487:          For x = LBound(Sk_Q) To UBound(Sk_Q)
22488:              Amnt = 0
                    ' Discount part of the current amount entry, reset for every entry so a value
                    ' cannot carry over from the previous bill.
                    Dim RsSkAdj As Double
22490:              RsSkAdj = 0
22491:              SKLINV = Sk_Q(x)
22492:              Sk_M4 = Sk_Q2(x)
22493:              SkAdj = Split(Sk_Q1(x), "/")
22494:              Amnt = SkAdj(0)
22495:              RsSkAdj = SkAdj(1)
22496:              For Sk_Rno2 = 1 To Fr.MSHFlexGrid1.Rows - 1
22497:                  Sk_M1 = Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 12)
22498:                  Sk_M3 = Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 13)
22499:                  If Sk_M4.Trim.ToUpper = Sk_M3.Trim.ToUpper And SKLINV.Trim.ToUpper = Sk_M1.Trim.ToUpper Then
22502:                      Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 5) = Format(Val(Amnt), "########0.00")
22503:                      Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 6) = Format(Val(RsSkAdj), "########0.00")

22504:                      Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 7) = Sk_V2(x)

22505:                      If Not UBound(Sq4) < x Then
22506:                          Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 8) = Sq4(x)

22507:                      End If
22508:                      If Not UBound(Sk32) < x Then
22509:                          Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 9) = Sk32(x)

22510:                      End If
22511:                      If Not UBound(Sk_Q3) < x Then
22512:                          Fr.MSHFlexGrid1.TextMatrix(Sk_Rno2, 10) = Sk_Q3(x)

22513:                      End If
22514:                      Exit For
22515:                  End If
22516:              Next
22517:          Next
22518:          If Sk_INVNO.Trim <> "" Then
22520:              For Ar = 1 To Fr.MSHFlexGrid1.Rows - 1
22521:                  Sk_M1 = Fr.MSHFlexGrid1.TextMatrix(Ar, 12)
22522:                  If Sk_INVNO.ToUpper = Sk_M1.ToUpper Then
22523:                      Fr.MSHFlexGrid1.RowPosition(Ar) = 1
22524:                      Exit For
22525:                  End If
22526:              Next
22527:          End If

22529:      End If
22530:      Amnt = 0
22533:      Fr.ShowDialog()

22538:      If Val(Fr.Text1.Text) = 20 Then
                ' When the picker's Text1 holds 20 after it closes, every row's adjusted amount is
                ' replaced by its full dues before the read-back.
                Dim Chn As Integer
22540:          For Chn = 1 To Fr.MSHFlexGrid1.Rows - 1
22541:              Fr.MSHFlexGrid1.TextMatrix(Chn, 5) = Fr.MSHFlexGrid1.TextMatrix(Chn, 4)
22542:          Next
22543:      End If
            ' Per-row mode, cheque number, cheque date and clear date. Empty cells become CASH or
            ' a single space. The space matters because each list takes the first value while
            ' still empty: an empty first value would let the second replace it and shift every
            ' later position.
            Dim Sk_V11, Sk_V12, Sk_V13, Sk_V14 As Object
            ' These lists are rebuilt in picker row order from rows whose column 5 is above zero.
            ' They replace columns 8, 9, 10, 12, 13, 14 and 16 of the caller's row whole, so bills
            ' cleared in the picker drop out. Amounts are written as adjusted/discount, the same
            ' form the prefill splits.
            Dim Sk_RecptNos1, Sk_RecptTypes1, Sk_Amts1, Sk_MopTypes1 As String
            ' For example, take bill 101 (Distribution, adjusted 500, discount 0, cheque 778) and
            ' bill 205 (TransferOut, 250, 10, no cheque). The lists become 101,205 and
            ' 500/0,250/10 and Distribution,TransferOut, and the cheque list becomes 778 followed
            ' by a space entry. Columns 2, 3 and 6 become 750.00, 10.00 and 740.00.
            Dim Sk_ChqNos1, Sk_ChqDts1, Sk_CBs1 As String
22544:      If Val(Fr.Text1.Text) > 0 Then
22545:          FirstRowNo = P_Tgt.Row
22546:          For x = 1 To Fr.MSHFlexGrid1.Rows - 1
22547:              If Val(Fr.MSHFlexGrid1.TextMatrix(x, 5)) > 0 Then
22548:                  Sk_INVNO = Fr.MSHFlexGrid1.TextMatrix(x, 12)
22549:                  P_Type = Fr.MSHFlexGrid1.TextMatrix(x, 13)
22550:                  Amnt = Val(Fr.MSHFlexGrid1.TextMatrix(x, 5))
22551:                  Adm = Val(Fr.MSHFlexGrid1.TextMatrix(x, 6))
22552:                  If Fr.MSHFlexGrid1.TextMatrix(x, 7) <> "" Then
22553:                      Sk_V11 = Fr.MSHFlexGrid1.TextMatrix(x, 7)
22554:                  Else
22555:                      Sk_V11 = "CASH"
22556:                  End If
22557:                  If Fr.MSHFlexGrid1.TextMatrix(x, 8) <> "" Then
22558:                      Sk_V12 = Fr.MSHFlexGrid1.TextMatrix(x, 8)
22559:                  Else
22560:                      Sk_V12 = " "
22561:                  End If
22562:                  If Fr.MSHFlexGrid1.TextMatrix(x, 9) <> "" Then
22563:                      Sk_V13 = Fr.MSHFlexGrid1.TextMatrix(x, 9)
22564:                  Else
22565:                      Sk_V13 = " "
22566:                  End If
22567:                  If Fr.MSHFlexGrid1.TextMatrix(x, 10) <> "" Then
22568:                      Sk_V14 = Fr.MSHFlexGrid1.TextMatrix(x, 10)
22569:                  Else
22570:                      Sk_V14 = " "
22571:                  End If
22572:                  If Sk_RecptNos1 = "" Then
22573:                      Sk_RecptNos1 = Sk_INVNO
22574:                  Else
22575:                      Sk_RecptNos1 = Sk_RecptNos1 + "," + Sk_INVNO
22576:                  End If
22577:                  If Sk_RecptTypes1 = "" Then
22578:                      Sk_RecptTypes1 = P_Type
22579:                  Else
22580:                      Sk_RecptTypes1 = Sk_RecptTypes1 + "," & P_Type
22581:                  End If
22582:                  If Sk_Amts1 = "" Then
22583:                      Sk_Amts1 = Amnt & "/" & Adm
22584:                  Else
22585:                      Sk_Amts1 = Sk_Amts1 + "," & Amnt & "/" & Adm
22586:                  End If
22587:                  If Sk_MopTypes1 = "" Then
22588:                      Sk_MopTypes1 = Sk_V11
22589:                  Else
22590:                      Sk_MopTypes1 = Sk_MopTypes1 + "," & Sk_V11
22591:                  End If
22592:                  If Sk_ChqNos1 = "" Then
22593:                      Sk_ChqNos1 = Sk_V12
22594:                  Else
22595:                      Sk_ChqNos1 = Sk_ChqNos1 + "," & Sk_V12
22596:                  End If
22597:                  If Sk_ChqDts1 = "" Then
22598:                      Sk_ChqDts1 = Sk_V13
22599:                  Else
22600:                      Sk_ChqDts1 = Sk_ChqDts1 + "," & Sk_V13
22601:                  End If
22602:                  If Sk_CBs1 = "" Then
22603:                      Sk_CBs1 = Sk_V14
22604:                  Else
22605:                      Sk_CBs1 = Sk_CBs1 + "," & Sk_V14
22606:                  End If
22607:                  P_Adj1 = Val(P_Adj1) + Val(Amnt)
22608:                  P_Dis1 = Val(P_Dis1) + Val(Adm)
22609:                  CNT = CNT + 1
22610:              End If
22611:          Next
22612:          FirstRowNo = P_Tgt.Row
22613:          If Val(Fr.Text1.Text) > 0 Then
22614:              P_Tgt.TextMatrix(FirstRowNo, 2) = Format(Val(P_Adj1), "#########0.00")
22615:              P_Tgt.TextMatrix(FirstRowNo, 3) = Format(Val(P_Dis1), "#########0.00")
22616:              P_Tgt.TextMatrix(FirstRowNo, 6) = Val(P_Tgt.TextMatrix(FirstRowNo, 2)) - Val(P_Tgt.TextMatrix(FirstRowNo, 3))
22617:              P_Tgt.TextMatrix(FirstRowNo, 6) = Format(Val(P_Tgt.TextMatrix(FirstRowNo, 6)), "#########0.00")
22618:          End If
22619:          P_Tgt.TextMatrix(FirstRowNo, 8) = Sk_RecptNos1
22620:          P_Tgt.TextMatrix(FirstRowNo, 9) = Sk_Amts1
22621:          P_Tgt.TextMatrix(FirstRowNo, 10) = Sk_RecptTypes1
22622:          P_Tgt.TextMatrix(FirstRowNo, 12) = Sk_MopTypes1
22623:          P_Tgt.TextMatrix(FirstRowNo, 13) = Sk_ChqNos1
22624:          P_Tgt.TextMatrix(FirstRowNo, 14) = Sk_ChqDts1
22625:          P_Tgt.TextMatrix(FirstRowNo, 16) = Sk_CBs1
22626:      End If

22628:  End If

22630:  If Rs1 IsNot Nothing Then
22631:      Rs1.Close()
        End If
        ' The count is 0 unless the picker closed with Text1 above zero and at least one row had
        ' an adjusted amount. On every path that reaches here, the form is closed and
        ' SK_GetTotalBillCollection is called with the collection form, whether or not anything
        ' changed.
        Sk_PartyDueBills = Val(CNT)
22636:  objAppRemder = Nothing
22637:  Fr.Close()
22638:  SK_GetTotalBillCollection(Sk_FrmBillCollection)
22639:  Exit Function
' Any runtime error resumes at the statement after the failing one, so a failed query, a bad
' number in a grid cell or a short list never aborts the function. Later steps run with whatever
' values were already set.
Herr:
        ' A zero return can therefore come from an empty result or from a step that failed.
        Resume Next
    End Function
End Module
