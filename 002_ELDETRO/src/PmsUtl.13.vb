' Imports the lines of an existing sample invoice into the caller's item grid. The user first
' picks an invoice from a selection dialog. Each detail line is then checked for usable stock
' before it is appended. Amount, discount and tax totals are built up while rows are added and
' then posted to the caller's text boxes. The gross is recomputed and rounded to a whole number,
' with the rounding difference kept separately.
Option Explicit On

Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Microsoft
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ServiceProcess
Imports System.IO.Compression
Partial Module PmsUtl


    ''' <summary>
    ''' MSLIST is the target grid, P_Date is the reference date for expiry checks, and P_Neg = 1
    ''' lets a line through on expiry alone without a stock check. The optional text-box arguments
    ''' are updated only when a TextBox is actually passed.
    ''' </summary>
    Public Function Sk_ImpSampleDetail(ByRef P_Date As Object, ByRef MSLIST As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_NOITEM As Object, Optional ByRef P_TXTAMOUNT As Object = Nothing, Optional ByRef P_PRODDIS As Object = Nothing, Optional ByRef P_PRODTAX As Object = Nothing, Optional ByRef P_ROUNDED As Object = Nothing, Optional ByRef P_GROSS As Object = Nothing, Optional ByRef P_Neg As Integer = 0) As Object
        ' With Resume Next, a statement that raises an error is skipped and execution continues. A
        ' failed field read therefore leaves its variable holding whatever it held before, such as
        ' the previous line's value.
        On Error Resume Next

        Dim PG As Double
        Dim GrossrO2 As Double
        Dim GrossrO3 As Double
        Dim GPRODTAX As Double
        Dim GPRODDIS As Double
        Dim NOITEM As Integer
        Dim BATCHNO As String = String.Empty
        Dim EXPDATE As String = String.Empty
        Dim AMOUNT As Double
        Dim GAMOUNT As Double
        Dim MAXINVNO As String = String.Empty
        Dim MSRR As Integer
        Dim MSRRNPHA As Integer
        Dim ASK As MsgBoxResult
        Dim RSTACK As ADODB.Recordset
        Dim RS1 As ADODB.Recordset
        Dim cnADO As ADODB.connection
        Dim Ind As Integer

        Dim nSCHSNo As String = String.Empty
        Dim nSchBlnk As String = String.Empty
        Dim sSelect As String = String.Empty
        Dim nSQty As String = String.Empty

        ' Uses the form's default instance, so the grid and text boxes set below are the same ones
        ' the dialog shows and the ones read back after it closes.
        Dim frm As SK_FrmMulticolSelection = SK_FrmMulticolSelection

        ' Row 0 is the header. A non-empty first cell in row 1 means the grid already holds items,
        ' so the user must confirm before new rows are appended after them.
        If MSLIST.Rows > 1 And MSLIST.TextMatrix(1, 0) <> "" Then
            ASK = MsgBox("Item Exists !!! Continue ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If ASK = MsgBoxResult.No Then Exit Function
        End If

        RSTACK = New ADODB.Recordset
        RS1 = New ADODB.Recordset
        cnADO = New ADODB.Connection
        ' This one connection serves the invoice list, the detail query and every per-product
        ' stock lookup. It stays open until the end of the import branch.
        cnADO.Open(ADOStrcnn)

        ' Lists every sample invoice with its party, district and state, newest date first. Within
        ' a date, ordering by length and then by text sorts numeric invoice numbers numerically:
        ' "10" (length 2) comes before "9" (length 1).
        nSchBlnk = "SELECT sample.invno, Format(sample.invdate,'dd/MM/yyyy'), " & _
            "Party.Pname, district.districtname, state.statename " & _
            "FROM (sample LEFT JOIN (district LEFT JOIN (area LEFT JOIN state ON " & _
            "area.stateno = state.stateno) ON district.areano = area.areano) ON " & _
            "sample.headqtr = district.districtno) LEFT JOIN Party ON " & _
            "sample.Pcode = Party.Pcode Order By " & _
            "sample.Invdate DESC,len(sample.Invno) DESC,sample.Invno DESC"

        ' RS1 is closed again right after binding, so the same object can be reopened later for
        ' the per-product stock lookups.
        RS1.Open(nSchBlnk, cnADO, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

        frm.Label10.Text = "SAMPLE INVOICE LIST"

        frm.MSHFlexGrid1.Clear()
        frm.MSHFlexGrid1.Rows = 2
        frm.MSHFlexGrid1.Cols = 5
        frm.MSHFlexGrid1.FixedRows = 1
        frm.MSHFlexGrid1.FixedCols = 0


        ' The recordset is bound only when it has rows. With no invoices the grid keeps its two
        ' empty rows and only the headers set below.
        If RS1.EOF = False Then frm.MSHFlexGrid1.Recordset = RS1
        If Not RS1 Is Nothing Then RS1.Close()
        frm.MSHFlexGrid1.TextMatrix(0, 0) = "INV NO"
        frm.MSHFlexGrid1.ColWidth(0) = 1000
        frm.MSHFlexGrid1.ColAlignment(0) = 1
        frm.MSHFlexGrid1.ColAlignmentFixed(0) = 1

        frm.MSHFlexGrid1.TextMatrix(0, 1) = "INV DATE"
        frm.MSHFlexGrid1.ColWidth(1) = 1500
        frm.MSHFlexGrid1.ColAlignment(1) = 1
        frm.MSHFlexGrid1.ColAlignmentFixed(1) = 1

        frm.MSHFlexGrid1.TextMatrix(0, 2) = "MSR NAME"
        frm.MSHFlexGrid1.ColWidth(2) = 3000
        frm.MSHFlexGrid1.ColAlignment(2) = 1
        frm.MSHFlexGrid1.ColAlignmentFixed(2) = 1

        frm.MSHFlexGrid1.TextMatrix(0, 3) = "HEAD QTR"
        frm.MSHFlexGrid1.ColWidth(3) = 2000
        frm.MSHFlexGrid1.ColAlignment(3) = 1
        frm.MSHFlexGrid1.ColAlignmentFixed(3) = 1

        frm.MSHFlexGrid1.TextMatrix(0, 4) = "STATE"
        frm.MSHFlexGrid1.ColWidth(4) = 2000
        frm.MSHFlexGrid1.ColAlignment(4) = 1
        frm.MSHFlexGrid1.ColAlignmentFixed(4) = 1

        ' Modal. Control returns only after the dialog closes, and the dialog's Text2 and current
        ' grid row then carry the user's choice.
        frm.ShowDialog()

        ' A positive value in Text2 takes the branch that closes the form without importing
        ' anything. Any other value treats the highlighted row as the chosen invoice.
        If Val(frm.Text2.Text) > 0 Then
            SK_FrmMulticolSelection.Close()
        Else


            ' Column 0 of the selected row holds the invoice number, as set by the first column of
            ' the list query.
            Ind = frm.MSHFlexGrid1.Row
            MAXINVNO = frm.MSHFlexGrid1.TextMatrix(Ind, 0)

            ' Correlated subquery that totals the stock on hand for the same product and the same
            ' trimmed batch number as each detail line. It fills the Sqty column below.
            nSCHSNo = "Select Sum(Stock.Quantity) From Stock Where Stock.Pno1 = " & _
                "Product.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Sampledetail.Batchno))"

            ' Single quotes in the invoice number are doubled so the value stays one SQL string
            ' literal. Both sides are trimmed so padding in the stored number does not stop a
            ' match.
            sSelect = "SELECT product.pname, Product.Pno1 As Pno1, " & _
                    "Ltrim(Rtrim(Str(product.pack1))) + ' X ' + Ltrim(Rtrim(Str(product.pack2))) As Packing, " & _
                    "sampledetail.batchno As Batchno, sampledetail.mrp As Mrp, sampledetail.quantity As Qty, sampledetail.freequantity As Free, " & _
                    "sampledetail.repqty As Rpl, sampledetail.rate As rate, " & _
                    "sampledetail.discountper As Disper, sampledetail.amount As Amt, " & _
                    "sampledetail.expdate As Expdate, sampledetail.discount As DisAmt, " & _
                    "sampledetail.taxper As Taxplan, sampledetail.tax As TaxAmt, " & _
                    "sampledetail.scheme As Scheme, sampledetail.orgrate As Arate, " & _
                    "sampledetail.batchtoprint As Batchtoprint, sampledetail.godownname As Godown," & _
                    "(" & nSCHSNo & ") As Sqty  FROM (sample INNER JOIN sampledetail ON " & _
                    "sample.invno = sampledetail.invno) INNER JOIN product ON sampledetail.pno1 = product.pno1 Where " & _
                    "Ltrim(Rtrim(Sample.Invno)) = '" & Replace(LTrim(RTrim(MAXINVNO)), "'", "''") & "'"


            ' A static cursor is used so RecordCount gives the real number of lines. Other cursor
            ' types can report -1.
            RSTACK.Open(sSelect, cnADO, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            MSRR = RSTACK.RecordCount
            If MSRR > 0 Then
                Do While Not RSTACK.EOF
                    Dim Pno1 As Integer
                    Dim TSTOCK As Double
                    Dim nQty As Double
                    Dim MSRS As Object


                    ' MSRS stays 0 unless the stock fallback finds nothing usable. A value of 5
                    ' marks the line to be skipped.
                    MSRS = 0

                    If RSTACK.Fields("Pno1").Value <> "" Then
                        Pno1 = RSTACK.Fields("Pno1").Value
                    Else
                        Pno1 = 0
                    End If

                    If RSTACK.Fields("SQty").Value.ToString <> "" Then
                        TSTOCK = RSTACK.Fields("SQty").Value
                    Else
                        TSTOCK = 0
                    End If

                    If RSTACK.Fields("Qty").Value.ToString <> "" Then
                        nQty = RSTACK.Fields("Qty").Value
                    Else
                        nQty = 0
                    End If

                    If RSTACK.Fields("Expdate").Value <> "" Then
                        EXPDATE = Format(CDate(RSTACK.Fields("Expdate").Value), "dd/MM/yyyy")
                    Else
                        ' A missing expiry is set to P_Date. CDate(EXPDATE) > CDate(P_Date) is
                        ' then false, which forces the line into the stock fallback below.
                        EXPDATE = P_Date
                    End If

                    ' The line keeps its own batch only if that batch expires after P_Date and
                    ' also has more stock than the line quantity (strictly greater), or if P_Neg =
                    ' 1. Example: Qty 10 with Sqty 12 and a later expiry is kept; Sqty 10 is not.
                    If (CDate(EXPDATE) > CDate(P_Date) And Val(TSTOCK) > Val(nQty)) Or (CDate(EXPDATE) > CDate(P_Date) And P_Neg = 1) Then
                        If Not IsDBNull(RSTACK.Fields("Expdate").Value) Then
                            If RSTACK.Fields("Expdate").Value <> "" Then
                                EXPDATE = Format(CDate(RSTACK.Fields("Expdate").Value), "dd/MM/yyyy")
                            Else
                                EXPDATE = ""
                            End If
                        Else
                            EXPDATE = ""
                        End If
                        ' A blank batch number is stored as a single space rather than an empty
                        ' string.
                        If RSTACK.Fields("Batchno").Value <> "" Then
                            BATCHNO = CStr(RSTACK.Fields("Batchno").Value)
                        Else
                            BATCHNO = " "
                        End If
                    Else
                        ' Fallback: reads every stock row for the product regardless of batch. The
                        ' value is compared as a quoted string against Val(Pno1).
                        nSQty = "Select * From Stock Where Val(Pno1) = '" & CStr(Pno1) & "'"
                        RS1.Open(nSQty, cnADO, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        ' After the count check, MSRRNPHA is reused as a flag. It is set to 5 as
                        ' soon as any stock row qualifies.
                        MSRRNPHA = RS1.RecordCount
                        If MSRRNPHA > 0 Then
                            MSRRNPHA = 0
                            ' Every row overwrites BATCHNO and EXPDATE. After the loop they hold
                            ' the last stock row read, and those are the values written to the
                            ' grid.
                            While Not RS1.EOF
                                If RS1.Fields("Quantity").Value.ToString <> "" Then
                                    TSTOCK = RS1.Fields("Quantity").Value
                                Else
                                    TSTOCK = 0
                                End If
                                If RS1.Fields("Batchno").Value <> "" Then
                                    BATCHNO = CStr(RS1.Fields("Batchno").Value)
                                Else
                                    BATCHNO = " "
                                End If
                                If Not IsDBNull(RS1.Fields("Expdate").Value) Then
                                    If RS1.Fields("Expdate").Value <> "" Then
                                        EXPDATE = Format(CDate(RS1.Fields("Expdate").Value), "dd/MM/yyyy")
                                    Else
                                        EXPDATE = ""
                                    End If
                                Else
                                    EXPDATE = ""
                                End If
                                ' A stock row qualifies when its quantity exceeds the line
                                ' quantity and it either has no expiry or expires after P_Date.
                                If Val(TSTOCK) > Val(nQty) Then
                                    If EXPDATE <> "" Then
                                        If CDate(EXPDATE) > CDate(P_Date) Then MSRRNPHA = 5
                                    Else
                                        MSRRNPHA = 5
                                    End If
                                End If
                                RS1.MoveNext()
                            End While
                        End If

                        ' Closed on every pass so RS1 can be opened again for the next line's
                        ' product.
                        If Not RS1 Is Nothing Then RS1.Close()
                        ' No qualifying stock row means the user is told, and the line is left out
                        ' of the grid and the totals.
                        If MSRRNPHA = 0 Then
                            MsgBox("No Stock ???", MsgBoxStyle.Information)
                            MSRS = 5
                        End If
                    End If


                    ' Only lines that passed a stock check are appended, and only they count
                    ' toward NOITEM and the three totals.
                    If MSRS = 0 Then
                        Dim nRow As Integer
                        ' The grid always keeps a trailing blank row. Data goes into the current
                        ' last row, and a new blank row is added after it. Example: Rows = 2 gives
                        ' nRow = 1 and Rows = 3.
                        nRow = MSLIST.Rows - 1

                        MSLIST.Rows = MSLIST.Rows + 1
                        If RSTACK.Fields("Product").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 0) = RSTACK.Fields("pname").Value
                        Else
                            MSLIST.TextMatrix(nRow, 0) = " "
                        End If

                        If RSTACK.Fields("Packing").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 1) = RSTACK.Fields("Packing").Value
                        Else
                            MSLIST.TextMatrix(nRow, 1) = " "
                        End If
                        If BATCHNO <> "" Then
                            MSLIST.TextMatrix(nRow, 2) = BATCHNO
                        Else
                            MSLIST.TextMatrix(nRow, 2) = " "
                        End If

                        If EXPDATE <> "" Then
                            ' The grid shows only month and year. A full date such as 15/03/2026
                            ' becomes 03/2026.
                            MSLIST.TextMatrix(nRow, 10) = Format(CDate(EXPDATE), "MM/yyyy")
                        Else
                            MSLIST.TextMatrix(nRow, 10) = " "
                        End If
                        If RSTACK.Fields("Mrp").Value <> "" Then
                            ' Grid column layout: 0 name, 1 packing, 2 batch, 3 MRP, 4 qty, 5
                            ' free, 6 replacement, 7 rate, 8 discount %, 9 amount, 10 expiry, 11
                            ' discount amount, 12 tax plan, 13 tax amount, 14 scheme, 15 original
                            ' rate, 16 print batch, 17 godown, 18 product number.
                            MSLIST.TextMatrix(nRow, 3) = Format(RSTACK.Fields("Mrp").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 3) = "0.00"
                        End If
                        If RSTACK.Fields("Qty").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 4) = RSTACK.Fields("Qty").Value
                        Else
                            MSLIST.TextMatrix(nRow, 4) = "0"
                        End If
                        If RSTACK.Fields("Free").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 5) = RSTACK.Fields("Free").Value
                        Else
                            MSLIST.TextMatrix(nRow, 5) = "0"
                        End If
                        If RSTACK.Fields("Rpl").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 6) = RSTACK.Fields("Rpl").Value
                        Else
                            MSLIST.TextMatrix(nRow, 6) = "0"
                        End If
                        If RSTACK.Fields("rate").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 7) = Format(RSTACK.Fields("rate").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 7) = "0.00"
                        End If
                        If RSTACK.Fields("Disper").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 8) = Format(RSTACK.Fields("Disper").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 8) = "0.00"
                        End If
                        If RSTACK.Fields("Amt").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 9) = Format(RSTACK.Fields("Amt").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 9) = "0.00"
                        End If
                        If RSTACK.Fields("Amt").Value <> "" Then
                            ' Formatting to two decimals before assigning to a Double rounds each
                            ' line amount. The total is therefore a sum of rounded values.
                            AMOUNT = Format(RSTACK.Fields("Amt").Value, "########0.00")
                        Else
                            AMOUNT = 0
                        End If
                        ' GAMOUNT, GPRODDIS and GPRODTAX cover only the lines imported in this
                        ' call. They are added to the existing text-box values afterwards.
                        GAMOUNT = Val(GAMOUNT) + Val(AMOUNT)

                        If RSTACK.Fields("DisAmt").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 11) = Format(RSTACK.Fields("DisAmt").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 11) = "0.00"
                        End If

                        If RSTACK.Fields("DisAmt").Value <> "" Then
                            GrossrO2 = Format(RSTACK.Fields("DisAmt").Value, "########0.00")
                        Else
                            GrossrO2 = 0
                        End If
                        GPRODDIS = Val(GPRODDIS) + Val(GrossrO2)

                        If RSTACK.Fields("Taxplan").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 12) = RSTACK.Fields("TaxPlan").Value
                        Else
                            MSLIST.TextMatrix(nRow, 12) = " "
                        End If

                        If RSTACK.Fields("TaxAmt").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 13) = Format(RSTACK.Fields("TaxAmt").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 13) = "0.00"
                        End If

                        If RSTACK.Fields("TaxAmt").Value <> "" Then
                            GrossrO3 = Format(RSTACK.Fields("TaxAmt").Value, "########0.00")
                        Else
                            GrossrO3 = 0
                        End If
                        GPRODTAX = Val(GPRODTAX) + Val(GrossrO3)


                        If RSTACK.Fields("Scheme").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 14) = RSTACK.Fields("Scheme").Value
                        Else
                            MSLIST.TextMatrix(nRow, 14) = " "
                        End If

                        If RSTACK.Fields("Arate").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 15) = Format(RSTACK.Fields("Arate").Value, "########0.00")
                        Else
                            MSLIST.TextMatrix(nRow, 15) = " "
                        End If


                        If RSTACK.Fields("Batchtoprint").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 16) = RSTACK.Fields("BatchtoPrint").Value
                        Else
                            MSLIST.TextMatrix(nRow, 16) = " "
                        End If

                        If RSTACK.Fields("Godown").Value <> "" Then
                            MSLIST.TextMatrix(nRow, 17) = RSTACK.Fields("Godown").Value
                        Else
                            MSLIST.TextMatrix(nRow, 17) = " "
                        End If


                        ' The hidden product number in column 18 links the grid row back to the
                        ' product table.
                        MSLIST.TextMatrix(nRow, 18) = RSTACK.Fields("pno1").Value


                        NOITEM = NOITEM + 1
                    End If


                    RSTACK.MoveNext()
                Loop
                MSLIST.BringToFront()


                ' Rounds each total to two decimals through a formatted string before it is added
                ' to the text boxes.
                GAMOUNT = Format(Val(GAMOUNT), "########0.00")
                GPRODDIS = Format(Val(GPRODDIS), "########0.00")
                GPRODTAX = Format(Val(GPRODTAX), "########0.00")

                ' Values are added to what the text boxes already show, so importing a second
                ' invoice accumulates onto the first rather than replacing it.
                If TypeOf P_NOITEM Is TextBox Then P_NOITEM.Text = Val(P_NOITEM.Text) + Val(NOITEM)
                If TypeOf P_TXTAMOUNT Is TextBox Then
                    P_TXTAMOUNT.Text = Val(P_TXTAMOUNT.Text) + Val(GAMOUNT)
                    P_TXTAMOUNT.Text = Format(Val(P_TXTAMOUNT.Text), "########0.00")
                End If
                If TypeOf P_PRODDIS Is TextBox Then
                    P_PRODDIS.Text = Val(P_PRODDIS.Text) + Val(GPRODDIS)
                    P_PRODDIS.Text = Format(Val(P_PRODDIS.Text), "########0.00")
                End If
                If TypeOf P_PRODTAX Is TextBox Then
                    P_PRODTAX.Text = Val(P_PRODTAX.Text) + Val(GPRODTAX)
                    P_PRODTAX.Text = Format(Val(P_PRODTAX.Text), "########0.00")
                End If
                ' When both gross and rounding boxes are present, the previous rounding is
                ' subtracted first. This undoes it before the new totals are added and the result
                ' is rounded again.
                If TypeOf P_GROSS Is TextBox Then
                    If TypeOf P_ROUNDED Is TextBox Then
                        ' Example: gross 100.00 shown with rounding 0.30 (from an unrounded
                        ' 99.70), plus amount 20, tax 2 and discount 1, gives PG = 100 + 20 + 2 -
                        ' 1 - 0.30 = 120.70.
                        PG = Val(P_GROSS.Text) + Val(GAMOUNT) + Val(GPRODTAX) - Val(GPRODDIS) - Val(P_ROUNDED.Text)
                    Else
                        PG = Val(P_GROSS.Text) + Val(GAMOUNT) + Val(GPRODTAX) - Val(GPRODDIS)
                    End If
                Else
                    PG = Val(GAMOUNT) + Val(GPRODTAX) - Val(GPRODDIS)
                End If
                Dim iObj As Double
                ' Rounds PG to a whole number, with exactly .5 going up. Example: PG 123.40 gives
                ' Fix 123, 123.5 > 123.4, result 123. PG 123.60 gives 123.5 not > 123.6, result
                ' 124.
                iObj = Fix(Val(PG))
                iObj = iObj + 0.5
                If Val(iObj) > Val(PG) Then iObj = iObj - 0.5 Else iObj = iObj + 0.5
                If TypeOf P_GROSS Is TextBox Then P_GROSS.Text = Format(Val(iObj), "###0.00")
                If TypeOf P_ROUNDED Is TextBox Then
                    ' The rounding is the rounded gross minus the raw gross. Example: 123 - 123.40
                    ' = -0.40, and 124 - 123.60 = 0.40.
                    P_ROUNDED.Text = Val(iObj) - Val(PG)
                    P_ROUNDED.Text = Format(Val(P_ROUNDED.Text), "########0.00")
                End If


            End If
            ' Closes the detail recordset and the shared connection. It then releases and closes
            ' the selection form once the import is complete.
            If Not RSTACK Is Nothing Then RSTACK.Close()
            cnADO.Close()

            frm = Nothing
            SK_FrmMulticolSelection.Close()

        End If
    End Function

End Module
