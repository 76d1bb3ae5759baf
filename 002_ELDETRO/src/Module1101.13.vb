' Adds free-goods lines to the invoice grid of a Form1101 from the scheme records of the product
' being billed. The party, product, bill date and sold quantity come from form controls. A
' matching scheme is looked up through the DAO database in pms, trying the party's own scheme
' first and then the general one. Each scheme row can give up to two free products, with
' quantities in proportion to the sold quantity. Each free product is found through pms.Mytable8
' and checked against stock, then written into ListGrid and the row count in Text20 is refreshed.
Imports VB = Microsoft.VisualBasic
Imports System
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.StringReader
Imports CrystalDecisions.Shared
Imports ADODB
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports DateFormatDll
Imports Dao = Microsoft.Office.Interop.Access.Dao
Partial Module Module1101

    ''' <summary>
    ''' The grid, the text boxes and the scheme lookups all belong to asFrm, so the form must
    ''' already hold a product in TextPrd and a sold quantity in Text23 before the call.
    ''' </summary>
    Public Sub TransferOUtSchemeChangeAyur1(ByRef asFrm As Form1101)
        ' Any runtime error jumps to err1, whose Resume Next carries on at the statement after the
        ' one that failed. A failed lookup therefore does not stop the routine; the remaining
        ' steps run on whatever values the variables still hold.
        On Error GoTo err1

        Dim mkt1, amt1, sc1 As Double
        Dim mkg2t1 As String
        Dim temppnofromlong As String
        Dim pmkg As Object
        Dim Mc1 As Double
        Dim pm1 As Object
        Dim ag1 As Integer
        Dim pcode As Integer

        Dim pnotemp As String
        Dim aschfct As Double

        ' Seek on a DAO table recordset uses the current index. Setting it here means the later
        ' Seek calls match on the product key.
        pms.Mytable8.Index = "product1"

        Dim mktmkg As Double
        Dim rs1 As Dao.Recordset
        Dim rs As Dao.Recordset
        Dim aupto1, aupto2 As String

        Dim ajx1 As Integer
        ' These arrays collect each free product number (aj1) and its unrounded free quantity
        ' (aj2), indexed from 1 by ag1.
        Dim aj1(10) As Integer, aj2(10) As Double
        Dim ady1 As Date
        Dim Rs9 As New ADODB.Recordset
        Dim amkt1 As String
        Dim aup As String
        Dim aschchg As Double
        Dim freeadd As String
        Dim aschd As Double
        Dim aschup As Double

        ' The whole calculation is skipped when the module-level flag equals 100. In that case
        ' only the clean-up at the end runs, which still clears Text23 and Text51.
        If flag <> 100 Then
            aupto1 = ""
            ' The party code is taken from TextParty through Cutting and then used as the pcode
            ' filter of the party-specific scheme query.
            ajx1 = Trim(Cutting(asFrm.TextParty))
            mktmkg = 0
            pms.Mytable8.Index = "product1"
            pnotemp = asFrm.TextPrd.Text
            ' With no product chosen there is nothing to give free, so the routine leaves without
            ' clearing the quantity boxes.
            If pnotemp = "" Then Exit Sub
            ' The numeric product code is kept in the AccessibleDescription of TextPrd, not in its
            ' visible text.
            pcode = Val(asFrm.TextPrd.AccessibleDescription)
            rs1 = Nothing
            ady1 = CDate(asFrm.Text6.Text)
            ' A blank bill date drops the date-range filter, so every scheme for the product
            ' qualifies whatever its validity period.
            If IsMaskDateBlank(asFrm.Text6) Then
                aupto1 = "select scheme.* from scheme where pnoon=" & pcode.ToString.Trim & "  and pcode=0 order by orderby"
                aupto2 = "select scheme.* from scheme where pnoon=" & pcode.ToString.Trim & " and pcode=" & ajx1 & " order by orderby"
            Else
                ' The date text is rebuilt as an Access # literal by reordering characters 4–5,
                ' 1–2 and 7–10 into month-day-year. A scheme matches when the date lies between
                ' its from and to dates, or when either end is null and the date falls on the open
                ' side, or when both ends are null.
                aupto1 = "select scheme.* from scheme where ((#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# between from and to) or (#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# <= to and from=null) or (#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & pcode.ToString.Trim & " and pcode=0 order by orderby"
                aupto2 = "select scheme.* from scheme where ((#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# between from and to) or (#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# <= to and from=null) or (#" & Mid$(ady1, 4, 2) & "-" & Mid$(ady1, 1, 2) & "-" & Mid$(ady1, 7, 4) & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & pcode.ToString.Trim & " and pcode=" & ajx1 & " order by orderby"
            End If

            ' The scheme for this party (aupto2) takes priority. The general scheme with pcode=0
            ' (aupto1) is opened only when the party has none.
            rs1 = pms.Db.OpenRecordset(aupto2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs1.RecordCount = 0 Then
                rs1 = pms.Db.OpenRecordset(aupto1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            ' No scheme at all means no free goods, so the routine exits here.
            If rs1.RecordCount > 0 Then
                rs1.MoveFirst()
            Else
                Exit Sub
            End If
            sc1 = Val(asFrm.Text23.Text)
            ' Only the first scheme row's threshold is checked. For example, with scheme1 = 10 a
            ' sale of 8 gives nothing, while a sale of 25 goes on to the loop.
            If sc1 < rs1.Fields("scheme1").Value Then
                Exit Sub
            End If
            ag1 = 1
            Do While rs1.EOF = False
                ' A row whose first free product is the billed product itself is not counted. pm1
                ' and mkt1 then keep the values from the previous pass.
                If rs1.Fields("pnofrom").Value <> pcode Then
                    pm1 = rs1.Fields("pnofrom").Value
                    ' The free ratio is scheme2 divided by scheme1. For example, scheme2 = 1 and
                    ' scheme1 = 10 give 0.1, so selling 25 yields 2.5 free.
                    aschfct = Val(rs1.Fields("scheme2").Value.ToString() / Val(rs1.Fields("scheme1").Value.ToString()))

                    ' The freecalculationinfraction parameter decides whether fractional free
                    ' quantities are allowed. When it is off, Int truncates the 2.5 of the example
                    ' to 2.
                    If KbModCommonForAll.GetParameterDataTable("freecalculationinfraction", False, 0) = True Then
                        mkt1 = aschfct * sc1
                    Else
                        mkt1 = Int(aschfct * sc1)
                    End If
                    mktmkg = aschfct * sc1
                    aj1(ag1) = rs1.Fields("pnofrom").Value
                    aj2(ag1) = mktmkg
                    ag1 = ag1 + 1
                End If

                ' The product record is located so that its name, number and saletax can be copied
                ' into the grid row.
                pms.Mytable8.Seek("=", pm1)
                ' A zero free quantity, for example 0.1 × 5 truncated to 0, adds no row.
                If pms.Mytable8.NoMatch = False And mkt1 <> 0 Then

                    pmkg = pm1
                    ' This step only needs to know that some batch with positive quantity exists.
                    ' The first returned row supplies the batch number.
                    mkg2t1 = "select stock.* from stock where pno1=" & pmkg.ToString.Trim & " and quantity>0"
                    rs = pms.Db.OpenRecordset(mkg2t1, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    If rs.RecordCount > 0 Then
                        If IsDBNull(pms.Mytable8.Fields("saletax").Value) = False Then
                            amkt1 = pms.Mytable8.Fields("saletax").Value
                        Else
                            amkt1 = ""
                        End If
                        ' When Text34 is blank a new grid row is appended. Otherwise the row after
                        ' the index held in Text34 is overwritten, which lets an edited line be
                        ' refilled in place.
                        If Trim(asFrm.Text34.Text) = "" Then
                            asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1
                            ag1 = asFrm.ListGrid.Rows - 1
                        Else
                            ag1 = Val(asFrm.Text34.Text) + 1
                        End If
                        If IsDBNull(pms.Mytable8.Fields("pname").Value) = False Then
                            asFrm.ListGrid.TextMatrix(ag1, 0) = pms.Mytable8.Fields("pname").Value
                        Else
                            asFrm.ListGrid.TextMatrix(ag1, 0) = ""
                        End If

                        ' Column 23 holds the product number, column 1 the batch, column 5 the
                        ' free quantity and column 9 the saletax value. The other columns are
                        ' blanked so that no values from a previous line remain on this row.
                        asFrm.ListGrid.TextMatrix(ag1, 23) = Val(pms.Mytable8.Fields("pno1").Value)
                        If IsDBNull(rs.Fields("batchno").Value) = False Then
                            asFrm.ListGrid.TextMatrix(ag1, 1) = rs.Fields("batchno").Value
                        Else
                            asFrm.ListGrid.TextMatrix(ag1, 1) = ""
                        End If
                        If Round(mkt1) <> mkt1 Then
                            asFrm.ListGrid.TextMatrix(ag1, 5) = mkt1.ToString.Trim
                        Else
                            asFrm.ListGrid.TextMatrix(ag1, 5) = mkt1.ToString.Trim
                        End If
                        asFrm.ListGrid.TextMatrix(ag1, 4) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 3) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 10) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 11) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 8) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 7) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 12) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 22) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 13) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 25) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 14) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 9) = amkt1
                        asFrm.ListGrid.TextMatrix(ag1, 15) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 16) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 26) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 17) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 27) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 28) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 18) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 19) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 21) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 2) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 29) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 6) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 30) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 31) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 32) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 20) = ""
                        ' Columns 24 and 39 receive the grid's row count minus one and minus two,
                        ' based on the row count after any append.
                        asFrm.ListGrid.TextMatrix(ag1, 24) = asFrm.ListGrid.Rows - 1
                        asFrm.ListGrid.TextMatrix(ag1, 39) = asFrm.ListGrid.Rows - 2
                        ' Text20 is recounted after each added line so that it stays in step with
                        ' the grid.
                        asFrm.Text20.Text = asCountValidRowForInvoice(asFrm.ListGrid)
                    End If
                End If

                ' The second free product (pnofrom1) is handled only when it differs from the
                ' billed product and scheme3 is positive.
                If rs1.Fields("pnofrom1").Value <> pcode Then
                    If rs1.Fields("scheme3").Value > 0 Then
                        temppnofromlong = rs1.Fields("pnofrom1").Value
                        ' The ratio is again taken against scheme1. For example, scheme3 = 2 and
                        ' scheme1 = 10 with 25 sold give 5 free.
                        Mc1 = rs1.Fields("scheme3").Value / rs1.Fields("scheme1").Value
                        If KbModCommonForAll.GetParameterDataTable("freecalculationinfraction", False, 0) = True Then
                            amt1 = Mc1 * sc1
                        Else
                            amt1 = Int(Mc1 * sc1)
                        End If
                        aschchg = Mc1 * sc1
                        aj1(ag1) = rs1.Fields("pnofrom1").Value
                        aj2(ag1) = aschchg
                        ag1 = ag1 + 1
                    End If
                End If


                ' temppnofromlong keeps its earlier value when the second free product was
                ' skipped, so this Seek then repeats the last one found.
                pms.Mytable8.Seek("=", temppnofromlong)
                If pms.Mytable8.NoMatch = False And amt1 <> 0 Then
                    pmkg = temppnofromlong
                    aupto1 = ""
                    aup = ""
                    ' The product name is read through the ADO connection G_Con, only so it can be
                    ' shown in the stock messages below.
                    aupto1 = "select pname from product where pno1=" & pmkg
                    Rs9.Open(aupto1, pms.G_Con, CursorTypeEnum.adOpenStatic)
                    If Rs9.RecordCount > 0 Then
                        If IsDBNull(Rs9.Fields("pname").Value) = False Then
                            aup = Rs9.Fields("pname").Value
                        Else
                            aup = ""
                        End If
                    End If
                    ' Rs9 is a single ADODB recordset that is reopened on each loop pass, so it
                    ' must be closed here before the next Open.
                    If Rs9 IsNot Nothing Then Rs9.Close()
                    ' Batches are filtered on expdate against the last seven characters of the
                    ' bill-date text; batches without an expiry date are always kept.
                    freeadd = " and (expdate>#" & Microsoft.VisualBasic.Right(asFrm.Text6.Text, 7) & "# or expdate is null)"
                    ' When negativebilling is on, batches with zero or negative quantity are
                    ' allowed. Otherwise only positive stock is considered.
                    If KbModCommonForAll.GetParameterDataTable("negativebilling", False, 0) = True Then
                        aupto1 = "select stock.* from stock where pno1=" & pmkg.ToString.Trim & freeadd & " ORDER BY quantity DESC"
                    Else
                        aupto1 = "select stock.* from stock where pno1=" & pmkg.ToString.Trim & " and quantity>0  " & freeadd & " ORDER BY quantity DESC"
                    End If
                    aschd = 0
                    ' Sorting by quantity in descending order makes the first row the batch with
                    ' the most stock, and only that batch is used.
                    rs = pms.Db.OpenRecordset(aupto1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rs.RecordCount > 0 Then
                        aschd = rs.Fields("quantity").Value
                        aschup = 0
                        ' For a fractional free quantity, both values pass through CShort, which
                        ' rounds. For example, stock 10 and free 2.5 give 10 − 2 = 8.
                        If Round(amt1) <> amt1 Then
                            aschup = CShort(aschd) - CShort(amt1)
                        Else
                            aschup = aschd - amt1
                        End If
                        ' When the chosen batch holds less than the free quantity, the user is
                        ' told and the free quantity is cut down to the batch's stock.
                        If aschup < 0 Then
                            MsgBox("Free Product Name: " & aup & " stock and sale details are as under: " & vbCr & "Stock Quantity: " & aschd & vbCr & "Free  Quantity: " & amt1 & vbCr & "Difference Qty: " & aschup & vbCr & vbCr & "Stock quantity is less than the free quantity!", MsgBoxStyle.Information, "Less Stock Qty")
                            amt1 = aschd
                        End If
                        If IsDBNull(pms.Mytable8.Fields("saletax").Value) = False Then
                            amkt1 = pms.Mytable8.Fields("saletax").Value
                        Else
                            amkt1 = ""
                        End If
                        ' The same rule as for the first free product applies: append a row, or
                        ' overwrite the row after Text34.
                        If Trim(asFrm.Text34.Text) = "" Then
                            asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1
                            ag1 = asFrm.ListGrid.Rows - 1
                        Else
                            ag1 = Val(asFrm.Text34.Text) + 1
                        End If
                        If IsDBNull(pms.Mytable8.Fields("pname").Value) = False Then
                            asFrm.ListGrid.TextMatrix(ag1, 0) = pms.Mytable8.Fields("pname").Value
                        Else
                            asFrm.ListGrid.TextMatrix(ag1, 0) = ""
                        End If
                        asFrm.ListGrid.TextMatrix(ag1, 23) = Val(pms.Mytable8.Fields("pno1").Value)
                        If IsDBNull(rs.Fields("batchno").Value) = False Then
                            asFrm.ListGrid.TextMatrix(ag1, 1) = rs.Fields("batchno").Value
                        Else
                            asFrm.ListGrid.TextMatrix(ag1, 1) = ""
                        End If
                        ' amt1 may already have been lowered to the batch stock by the check
                        ' above.
                        asFrm.ListGrid.TextMatrix(ag1, 5) = amt1.ToString.Trim
                        asFrm.ListGrid.TextMatrix(ag1, 4) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 3) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 10) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 11) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 8) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 7) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 12) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 22) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 13) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 25) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 14) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 9) = amkt1
                        asFrm.ListGrid.TextMatrix(ag1, 15) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 16) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 26) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 17) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 27) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 28) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 18) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 19) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 21) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 2) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 29) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 6) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 30) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 31) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 32) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 20) = ""
                        asFrm.ListGrid.TextMatrix(ag1, 24) = asFrm.ListGrid.Rows - 1
                        asFrm.ListGrid.TextMatrix(ag1, 39) = asFrm.ListGrid.Rows - 2
                        asFrm.Text20.Text = asCountValidRowForInvoice(asFrm.ListGrid)
                    Else
                        ' When no batch qualifies, the routine exits at once. Later scheme rows
                        ' are not processed and Text23 and Text51 are not cleared.
                        MsgBox("Sorry! " & vbCr & "Can not give the Product: " & aup & " as free with Product: " & asFrm.TextPrd.Text & vbCr & vbCr & "Possible causes are as under:" & vbCr & vbCr & "1. Product has no quantity or less quantity." & vbCr & "2. Product is expired." & vbCr & "3. Product not found.", MsgBoxStyle.Information, "Free Product")
                        Exit Sub
                    End If
                End If
                ' The loop moves to the next scheme row in orderby order, so several rows can each
                ' add their free lines.
                rs1.MoveNext()
            Loop
        End If
        ' The sold quantity in Text23 and the field Text51 are cleared only on this normal path.
        ' Every earlier exit leaves them untouched.
        asFrm.Text23.Text = ""
        asFrm.Text51.Text = ""
        ' These assignments reset the local variables to their default values before the routine
        ' returns.
        aschchg = Nothing
        amt1 = Nothing
        Mc1 = Nothing
        temppnofromlong = Nothing
        amkt1 = Nothing
        pmkg = Nothing
        mkt1 = Nothing
        aschfct = Nothing
        pm1 = Nothing
        ag1 = Nothing
        sc1 = Nothing
        pnotemp = Nothing
        mktmkg = Nothing
        rs = Nothing
        rs1 = Nothing
        pcode = Nothing
        aupto1 = Nothing
        aupto2 = Nothing
        ajx1 = Nothing
        aj1 = Nothing
        aj2 = Nothing
        mkg2t1 = Nothing
        ady1 = Nothing
        aup = Nothing
        Rs9 = Nothing
        freeadd = Nothing
        aschd = Nothing
        aschup = Nothing
        Exit Sub
' This handler has no logging and no message. Resume Next simply continues at the statement after
' the one that raised the error.
err1:
        Resume Next
    End Sub
End Module
