' Turns database rows into inputs for other screens over ADO connections. Sk_InvSummaryAsString
' picks a detail table from a keyword, reads the product lines of one document and joins them into
' a single "name-qty" text. LedgerMaster_main sets pms.cdt1 and pms.cdt2 from the company year and
' may ask for a date range. It then fills the SK_FrmCusparty party picker, collects the chosen
' parties and cities, and pushes its arguments onto DispRecord. Last, it calls LedgerMasterSub
' with the same values.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports SYNCSDK


Partial Module Module2

	''' <summary>
	''' Returns Nothing when no rows match or P_Tbl names no known table, because strOutput is never
	''' assigned in those cases. On Error Resume Next means a failed query gives the same result
	''' instead of an error.
	''' </summary>
	Public Function Sk_InvSummaryAsString(ByRef P_Inv, ByRef P_Tbl) As Object
		On Error Resume Next
		Dim rsa As ADODB.Recordset
		Dim strOutput
		Dim VSTRING As String = String.Empty
		Dim lstrQty As String = String.Empty
		Dim lstrProduct As String = String.Empty
		Dim strsql As String = String.Empty
		Dim lCount As Integer
		Dim cn As New ADODB.Connection
		Dim rs As New ADODB.Recordset
		' Doubles single quotes so the number can sit inside the quoted SQL literal, e.g. A'1
		' becomes A''1.
		Dim lstrInv As String = Replace(CStr(P_Inv), "'", "''")

		cn.Open(pms.ADOStrcnn)
		' UCase makes the match case-insensitive, so "sale" selects the SALE query. An empty P_Tbl
		' runs the Credit query.
		Select Case UCase(P_Tbl)
            Case "SALE"
                ' The static cursor makes RecordCount give the real row count used in the test
                ' below.
                rs.Open("Select Product.Pname As Product , Saledetail.Quantity As Qty From Saledetail INNER JOIN Product On Saledetail.Pno1 = Product.Pno1 Where Saledetail.Invno = '" & lstrInv & "'", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case "TRANSFEROUT"
                rs.Open("Select Product.Pname As Product ,Transferoutdetail.Quantity As Qty From Transferoutdetail INNER JOIN Product On Transferoutdetail.Pno1 = Product.Pno1 Where Transferoutdetail.Invno = '" & lstrInv & "'", cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case "PURCHASE"
                ' Purchase and TransferIn read qtybilled and key on Sno through the header table.
                ' Credit and Debit key on Creditno.
                strsql = "Select Product.Pname As Product ,Purchasedetail.qtybilled As Qty From Purchase INNER JOIN (Purchasedetail INNER JOIN Product On Purchasedetail.Pno1 = Product.Pno1) On Purchase.Sno = Purchasedetail.Sno Where Purchase.sno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case "TRANSFERIN"
                strsql = "Select Product.Pname As Product ,Transferindetail.qtybilled As Qty From Transferin INNER JOIN (Transferindetail INNER JOIN Product On Transferindetail.Pno1 = Product.Pno1) On Transferin.Sno = Transferindetail.Sno Where Transferin.sno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case "CREDIT"
                strsql = "Select Product.Pname As Product ,Creditdetail.quantity As Qty From Credit INNER JOIN (Creditdetail INNER JOIN Product On Creditdetail.Pno1 = Product.Pno1) On Credit.Creditno = Creditdetail.Creditno Where Credit.Creditno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case "DEBIT"
                strsql = "Select Product.Pname As Product ,Debitdetail.quantity As Qty From Debit INNER JOIN (Debitdetail INNER JOIN Product On Debitdetail.Pno1 = Product.Pno1) On Debit.Creditno = Debitdetail.Creditno Where Debit.Creditno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case ""
                strsql = "Select Product.Pname As Product ,Creditdetail.quantity As Qty From Credit INNER JOIN (Creditdetail INNER JOIN Product On Creditdetail.Pno1 = Product.Pno1) On Credit.Creditno = Creditdetail.Creditno Where Credit.Creditno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
            Case ""
                strsql = "Select Product.Pname As Product ,Debitdetail.quantity As Qty From Debit INNER JOIN (Debitdetail INNER JOIN Product On Debitdetail.Pno1 = Product.Pno1) On Debit.Creditno = Debitdetail.Creditno Where Debit.Creditno = '" & lstrInv & "'"
                rs.Open(strsql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                lCount = rs.RecordCount
        End Select

		' Rows ("Pen",2) then ("Ink",5) build "Pen-2,Ink-5". The first pair is taken alone because
		' strOutput starts as Nothing, which compares equal to "".
		If lCount > 0 Then
			Do While Not rs.EOF = True
				lstrProduct = rs.Fields("Product").Value
				lstrQty = rs.Fields("Qty").Value

				VSTRING = lstrProduct & "-" & lstrQty

				If strOutput = "" Then
					strOutput = VSTRING
				Else
					strOutput = strOutput & "," & VSTRING
				End If
				rs.MoveNext()
			Loop
		End If


		' Closes only what is open, since under On Error Resume Next an Open may have failed and
		' left the object closed.
		If IsNothing(rs) = False Then
			If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
		End If
		If IsNothing(cn) = False Then
			If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
		End If

		Sk_InvSummaryAsString = strOutput
	End Function
    Public Function LedgerMaster_main(ByRef myform As Object,
                                      ByRef constring As Object,
                                      ByRef UseReportDateUniv As Object,
                                      ByRef cddt1 As Object,
                                      ByRef cddt2 As Object,
                                      ByRef DispStack As Object,
                                      ByRef DispRecord As Object,
                                      ByRef LoginOperator As Object,
                                      Optional ByRef RptMenuPath As String = "",
                                      Optional ByRef RptLegend As String = "")
        ' Each failing statement is skipped rather than raised, so later steps run on whatever
        ' values earlier steps left.
        On Error Resume Next
        Dim retval = Nothing
        Dim CPname As String = String.Empty
        Dim local_error%
        Dim show_group_total As Integer
        Dim i%, j%, k%, l%
        Dim gwherecp As String = String.Empty
        Dim gwerestkcp As String = String.Empty
        Dim gparty As String = String.Empty
        Dim gcity As String = String.Empty
        Dim gfields As String = String.Empty
        Dim gwidth As String = String.Empty
        Dim gcolpos As String = String.Empty

        Dim t As String = String.Empty
        Dim AttachCdt1 As String
        Dim AttachCdt2 As String
        Dim cn As New ADODB.Connection
        cn.Open(constring)

        Dim gsql = Nothing
        ' Empties the caller's grid before a new report is built.
        myform.mshflexgrid1.rows = 0
        myform.mshflexgrid1.set_cols(0)
        Dim rs As New ADODB.Recordset
        Dim lCount As Integer

        Dim lstrFields(15) As String, daCurr(3) As Double, daNew(3) As Double
        Dim lrs As New ADODB.Recordset
        Dim lstrSql As String
        lstrSql = "SELECT yearfrom, yearto,prefix From company"
        lrs.Open(lstrSql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' The stored range is widened by one day on each side: cdt1 is the day before yearfrom and
        ' cdt2 the day after yearto.
        pms.cdt1 = CDate(lrs.Fields("yearfrom").Value).AddDays(-1)
        pms.cdt2 = CDate(lrs.Fields("yearto").Value).AddDays(1)
        lrs.Close()
        ' Without the universal date, the date-range dialog is always shown, and a return of 5
        ' leaves without a report. With it, the dialog appears only when either bound is not a
        ' date or is exactly midnight.
        If UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Function
        Else
            If IsDate(pms.cdt1) = False Or pms.cdt1 = "12:00:00 AM" Or (IsDate(pms.cdt2) = False Or pms.cdt2 = "12:00:00 AM") Then
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            End If
        End If

        ' AttachCdt2 holds the start bound and AttachCdt1 the end bound, both as MM/dd/yyyy text.
        ' LedgerMasterSub receives AttachCdt2 first.
        AttachCdt2 = Format(pms.cdt1, "MM/dd/yyyy")
        AttachCdt1 = Format(pms.cdt2, "MM/dd/yyyy")
        ' The picker lists each ledger entry with its party name, address and city, in party-name
        ' order.
        gsql = "SELECT party.pname AS party, mledger.sno, party.address1 AS address, party.city AS city FROM party INNER JOIN Mledger ON Mledger.Pcode=party.pcode ORDER BY party.pname"
        gfields = "SLECT PARTY,SNO,PARTY ADDRESS, CITY"
        gcolpos = "1,1,1,1"
        ' One width per column of gfields, in the same order.
        gwidth = "3000,7000,3000,2000"
        Sk_ModCusparty.Sk_LoadCusparty(gsql, 0, gfields, gwidth, gcolpos, 1, cn, 1, "", "SHOW PARTY WISE DETAIL",
                                       Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                       Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                                       Nothing, "", 0, 0, 0, 0, 0, 0, 0, False,
                                       0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0,
                                       "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        local_error = 0
        ' A grid with only its header row offers nothing to choose, so the function ends here.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
        ' A row counts as chosen when column 1 holds 1. Its column 2 text is appended to gparty
        ' and its column 3 text to gcity, so two chosen rows give "A,B".
        For show_group_total = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 1) = 1 Then
                If gcity = "" Then
                    gcity = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 3)
                Else
                    gcity = gcity & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 3)
                End If
                If gparty = "" Then
                    gparty = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 2)
                Else
                    gparty = gparty & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 2)
                End If
                i = i + 1
                local_error = local_error + 1
            End If
        Next
        ' When nothing was ticked, every row is taken, so an empty selection means all parties.
        If local_error = 0 Then
            For show_group_total = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If gparty = "" Then
                    gparty = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 2)
                Else
                    gparty = gparty & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 2)
                End If
                If gcity = "" Then
                    gcity = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 3)
                Else
                    gcity = gcity & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(show_group_total, 3)
                End If
                i = i + 1

            Next
        End If
        ' show_group_total is reused here as a flag: 1 when Check1 is ticked, otherwise 0.
        If SK_FrmCusparty.Check1.Checked = True Then
            show_group_total = 1
        Else
            show_group_total = 0
        End If
        ' The picker is closed only after its grid and checkbox have been read, because they
        ' cannot be read once it is closed.
        SK_FrmCusparty.Close()
        cn.Close()
        ' An empty gcity, for example when every row's column 3 text is empty, stops the report.
        If gcity = "" Then Exit Function

        ' Pushes a new stack level. Slot 0 holds the label text, and slots 1 to 9 keep the same
        ' values passed to LedgerMasterSub below.
        DispStack = DispStack + 1
        DispRecord(DispStack, 0) = "LEDGER MASTER|" & "PMS|" & 5
        DispRecord(DispStack, 1) = myform
        DispRecord(DispStack, 2) = constring
        DispRecord(DispStack, 3) = AttachCdt2
        DispRecord(DispStack, 4) = AttachCdt1
        DispRecord(DispStack, 5) = CStr(pms.cdt1)
        DispRecord(DispStack, 6) = CStr(pms.cdt2)
        DispRecord(DispStack, 7) = gcity
        DispRecord(DispStack, 8) = gparty
        DispRecord(DispStack, 9) = CStr(show_group_total)
        LedgerMasterSub(myform, constring, AttachCdt2, AttachCdt1, pms.cdt1, pms.cdt2, gcity, gparty, show_group_total, LoginOperator)
        ' Hands back the shared retvalx collection with the stack depth under key "1" and the
        ' stack array under key "2".
        retvalx.Add("1", DispStack)
        retvalx.Add("2", DispRecord)
        Return retvalx

    End Function
End Module
