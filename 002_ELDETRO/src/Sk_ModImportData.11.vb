' Computes a product's tax from the tax plan rows stored under a tax name, and copies date-ranged
' order-in headers with their detail rows into an external database file. The tax function applies
' plan rows in their orderby sequence and carries the tax of earlier rows forward, so later rows
' can tax a price-plus-tax amount or the tax alone. The import function reads headers over con1
' and uses P_Db to tell whether each Sno is already present. For each Sno that is not present, it
' exports the referenced parties and products through Sk_CheckExportParty and
' Sk_CheckExportProduct, then inserts the header and details through P_Db1 into the file named by
' P_Tdb. In both functions a failing statement is skipped and execution continues.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.IO.Compression
Imports pmsGst.PmsGstValidation
Imports ADODB
Imports System.IO.Path
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModImportData

    ''' <summary>
    ''' Returns the summed tax of every plan row, formatted to two decimals. P_Qty is ByRef, and
    ''' each row with TaxonFree set adds p_free to it again, so the caller's quantity is changed.
    ''' </summary>
    Function Sk_ProdTaxAmt_130510(ByRef P_Taxper As Object, ByRef P_Qty As Object, ByRef P_Rate As Object, ByRef P_Mrp As Object, ByRef p_free As Object, ByRef P_DISPER As Object, ByRef P_Con As ADODB.Connection) As Object
        On Error GoTo err_Renamed
        Dim v_ador As New ADODB.Recordset
        Dim v_Taxsr As String
        Dim v_cnt As Integer
        Dim v_RecCnt As Integer
        Dim v_AfterAmt As Double
        Dim v_BeforeAmt As Double
        Dim v_BaseAmt As Double
        Dim v_TaxAmt As Double
        Dim v_Rateberforsur As Double
        Dim v_DiscAmt As Double
        Dim v_TaxAmt1 As Double
        Dim v_CalTaxOnAmt As Double
        Dim v_besuramt As Double
        Dim v_aftertaxonamt As Double
        Dim v_TotTaxAmt As Double

        ' Quotes are doubled so a tax name containing an apostrophe stays inside the literal. The
        ' orderby sort matters because v_aftertaxonamt builds up from one row to the next.
        v_Taxsr = "Select Party.Pname As Party,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & Replace(P_Taxper & "", "'", "''") & "' Order By [orderby]"
        v_ador.Open(v_Taxsr, P_Con, CursorTypeEnum.adOpenStatic)
        v_RecCnt = v_ador.RecordCount
        If v_RecCnt > 0 Then
            Do Until v_ador.EOF

                ' A null or empty Percent gives a rate of 0, so that row adds no tax.
                If IsDBNull(v_ador.Fields("Percent").Value) = False Then
                    If v_ador.Fields("Percent").Value.ToString <> "" Then
                        v_CalTaxOnAmt = v_ador.Fields("Percent").Value
                    Else
                        v_CalTaxOnAmt = 0
                    End If
                Else
                    v_CalTaxOnAmt = 0
                End If
                ' LessPerOnAmt is a discount percent, rounded to two decimals and taken off the
                ' taxable amount further down.
                If v_ador.Fields("LessPerOnAmt").Value.ToString <> "" Then
                    v_TaxAmt1 = Format(Val(v_ador.Fields("LessPerOnAmt").Value.ToString), "########0.00")
                Else
                    v_TaxAmt1 = 0
                End If

                If v_ador.Fields("TaxonFree").Value = True Then
                    P_Qty = Val(P_Qty) + Val(p_free)
                End If
                ' A row with CalculateOn 2 and TaxSur 1 clears the carried tax, so the tax of
                ' earlier rows is not added to this row's base.
                If v_ador.Fields("CalculateOn").Value = "2" And v_ador.Fields("TaxSur").Value = "1" Then
                    v_aftertaxonamt = 0
                End If
                ' TaxOnRate picks the base. With 1 the taxed amount is qty times rate, with 2 it
                ' is qty times MRP, and with 3 the tax is taken back out of a tax-inclusive MRP
                ' total.
                If v_ador.Fields("TaxOnRate").Value = "1" Then 'MRP
                    v_AfterAmt = Val(P_Qty) * Val(P_Rate)
                    v_BeforeAmt = Val(P_Qty) * Val(P_Mrp)
                    v_Rateberforsur = Val(P_Qty) * Val(P_Rate)
                ElseIf v_ador.Fields("TaxOnRate").Value = "2" Then 'AfterQty
                    v_AfterAmt = Val(P_Qty) * Val(P_Mrp)
                    v_BeforeAmt = Val(P_Qty) * Val(P_Mrp)
                    v_Rateberforsur = Val(P_Qty) * Val(P_Rate)
                ElseIf v_ador.Fields("TaxOnRate").Value = "3" Then 'Tax On Base Rate
                    ' Worked example: a 12 percent rate, qty 2 and MRP 56 give v_cnt 112 and an
                    ' amount of 112. The base is then 112 / 112 * 100 = 100, which is taxed 12.
                    ' v_cnt is an Integer, so a fractional percent is rounded here.
                    v_cnt = 100 + Val(v_CalTaxOnAmt)

                    v_BaseAmt = 0
                    v_DiscAmt = 0
                    v_AfterAmt = Val(P_Qty) * Val(P_Mrp)
                    If Val(v_TaxAmt1) > 0 Then
                        v_DiscAmt = Val(v_AfterAmt) * Val(v_TaxAmt1) / 100
                    End If
                    If Val(v_AfterAmt) > 0 Then
                        If Val(v_cnt) > 0 Then
                            v_BaseAmt = Val(v_AfterAmt) / Val(v_cnt) * 100
                        End If
                    End If
                    v_AfterAmt = Val(v_BaseAmt)
                    v_BeforeAmt = Val(v_BaseAmt)
                    v_Rateberforsur = Val(P_Qty) * Val(P_Rate)
                    v_TaxAmt = Val(v_BaseAmt)
                End If

                ' The P_DISPER discount is taken off only when afterbefore is 1 and TaxOnRate is
                ' 1, at the step below.
                If Val(v_AfterAmt) > 0 And Val(P_DISPER) > 0 Then
                    v_besuramt = Val(v_AfterAmt) * Val(P_DISPER) / 100
                Else
                    v_besuramt = 0
                End If
                If Val(v_TaxAmt1) > 0 Then
                    v_DiscAmt = Val(v_AfterAmt) * Val(v_TaxAmt1) / 100
                    v_DiscAmt = Format(Val(v_DiscAmt), "########0.00")
                End If
                ' Example: a base of 1000 with LessPerOnAmt 5 gives a discount of 50 and leaves
                ' 950. At 12 percent and with no carried tax, the tax is 114.
                v_AfterAmt = Val(v_AfterAmt) - Val(v_DiscAmt)
                If v_ador.Fields("afterbefore").Value = 1 And v_ador.Fields("TaxOnRate").Value = "1" Then
                    v_AfterAmt = Val(v_AfterAmt) - Val(v_besuramt)
                End If
                ' Adding the carried tax makes this row tax price plus earlier tax. TaxSur 2
                ' instead taxes the carried tax alone. Example: a first row at 10 percent on 1000
                ' gives 100, and a TaxSur 2 row at 5 percent then adds 5, for a total of 105.
                v_AfterAmt = Val(v_AfterAmt) + Val(v_aftertaxonamt)
                If v_ador.Fields("TaxSur").Value = 2 Then
                    v_AfterAmt = v_aftertaxonamt ''In Sur%age Taxcase On Tax First Case Comes
                End If
                v_TaxAmt = Val(v_AfterAmt) * Val(v_CalTaxOnAmt) / 100
                v_aftertaxonamt = Val(v_aftertaxonamt) + Val(v_TaxAmt)
                v_TotTaxAmt = Val(v_TotTaxAmt) + Val(v_TaxAmt)
                v_ador.MoveNext()
            Loop
        End If
        If v_ador IsNot Nothing Then v_ador.Close()

        Sk_ProdTaxAmt_130510 = Format(Val(v_TotTaxAmt), "########0.00")
        v_TotTaxAmt = 0 : v_besuramt = 0 : v_TaxAmt = 0 : v_DiscAmt = 0 : v_BaseAmt = 0 : v_cnt = 0 : v_Rateberforsur = 0
        v_BeforeAmt = 0 : v_AfterAmt = 0 : v_aftertaxonamt = 0 : v_TaxAmt1 = 0 : v_CalTaxOnAmt = 0
        v_RecCnt = 0 : v_ador = Nothing : v_Taxsr = Nothing
        Exit Function
' Each failing statement is skipped and the code resumes after it. The function then returns
' whatever total had been reached, or nothing if the failure came after the return assignment.
err_Renamed:
        Resume Next
    End Function


    ''' <summary>
    ''' Returns the number of orders newly copied. The dates are placed between # delimiters, so
    ''' they must be in a form that an Access date literal accepts.
    ''' </summary>
    Function Sk_ImportOrderIn(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Dao.Database, ByRef P_Db1 As Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False) As Object
        On Error GoTo err_Renamed
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        Dim v_Pcode As Integer
        Dim v_Pno As Integer
        Dim v_Sno As String
        Dim v_des As String
        Dim v_Msg As String
        Dim v_Cnt As Integer
        Dim v_Stop As Integer
        Dim v_ImpCnt As Integer
        Dim v_TotCnt As Integer
        Dim v_ModCnt As Integer
        Dim v_RsCnt As Integer
        Dim v_DetCnt As Integer
        Dim v_FieldSource As Object
        Dim v_FieldSource1 As Object
        Dim v_QryStrn As String
        Dim v_SelectQry As String
        Dim v_Flag As String
        Dim v_adors As New ADODB.Recordset
        Dim v_adors1 As New ADODB.Recordset
        Dim v_adors2 As New ADODB.Recordset
        Dim v_adors3 As New ADODB.Recordset
        Dim v_sourcetbl As String
        Dim v_sourcetbl1 As String
        v_sourcetbl = "OrderIn"
        v_sourcetbl1 = "OrderIndetail"
        ' The returned field list becomes the column list of the INSERT ... SELECT statements
        ' further down.
        v_FieldSource = Sk_TablesSameField(v_sourcetbl, v_sourcetbl, Con, con1, "")
        v_FieldSource1 = Sk_TablesSameField(v_sourcetbl1, v_sourcetbl1, Con, con1, "")
        ' With a positive P_STx and a non-empty P_Salesman, headers are limited to those
        ' salesperson numbers. P_Salesman is pasted into an IN list, so it must be comma-separated
        ' numbers.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            v_SelectQry = "Select * From " & v_sourcetbl & " Where date Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Salespersonno In (" & P_Salesman & ")"
            v_adors3.Open(v_SelectQry, con1, CursorTypeEnum.adOpenStatic)

        Else
            v_QryStrn = "Select * From " & v_sourcetbl & " Where date Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            v_adors3.Open(v_QryStrn, con1, CursorTypeEnum.adOpenStatic)
        End If
        v_TotCnt = v_adors3.RecordCount()
        If v_TotCnt > 0 Then
            v_ModCnt = v_TotCnt + 2

        End If
        v_Cnt = 1
        v_des = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
        Do While v_adors3.EOF = False
            v_Sno = v_adors3.Fields("Sno").Value
            ' This update changes nothing and serves only as an existence test. A RecordsAffected
            ' of 0 means the Sno is absent from P_Db's OrderIn, and only such orders are imported.
            P_Db.Execute("Update " & v_sourcetbl & " Set Sno = Sno Where Sno = (" & Val(v_Sno) & ")")
            v_RsCnt = P_Db.RecordsAffected

            If v_RsCnt = 0 Then
                v_Pcode = 0
                v_Pcode = v_adors3.Fields("Pcode").Value
                If Val(v_Pcode) > 0 Then
                    ' The customer and salesperson parties are exported before the order that
                    ' refers to them. Codes of 0 or less are skipped.
                    Sk_CheckExportParty(v_Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                v_Pcode = 0
                v_Pcode = v_adors3.Fields("Salespersonno").Value
                If Val(v_Pcode) > 0 Then
                    Sk_CheckExportParty(v_Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' Detail rows are found by joining on Sno, and each product with Pno1 above 0 is
                ' exported before the rows are copied.
                v_adors2.Open("Select " & v_sourcetbl1 & ".* From " & v_sourcetbl & " INNER JOIN " & v_sourcetbl1 & " On " & v_sourcetbl & ".Sno = " & v_sourcetbl1 & ".Sno Where " & v_sourcetbl & ".Sno = (" & Val(v_Sno) & ")", con1, CursorTypeEnum.adOpenStatic)
                v_DetCnt = v_adors2.RecordCount
                If v_DetCnt > 0 Then
                    Do Until v_adors2.EOF
                        v_Pno = v_adors2.Fields("Pno1").Value
                        If Val(v_Pno) > 0 Then
                            Call Sk_CheckExportProduct(v_Pno, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        v_adors2.MoveNext()
                    Loop
                End If
                If v_adors2 IsNot Nothing Then v_adors2.Close()
                ' INSERT ... IN writes into the database file named by P_Tdb. The header is
                ' written before its details.
                P_Db1.Execute("INSERT Into " & v_sourcetbl & " In '" & P_Tdb & "' Select " & v_FieldSource & " From " & v_sourcetbl & " Where Sno = (" & Val(v_Sno) & ")")
                P_Db1.Execute("INSERT Into " & v_sourcetbl1 & " In '" & P_Tdb & "' Select " & v_FieldSource1 & " From " & v_sourcetbl1 & " Where Sno = (" & Val(v_Sno) & ")")
                ' v_Flag gathers the imported Sno values as a comma list, for the delete that
                ' follows when v_Stop is positive.
                If v_Flag = "" Then
                    v_Flag = Val(v_Sno)
                Else
                    v_Flag = v_Flag & "," & Val(v_Sno)
                End If
                v_ImpCnt = v_ImpCnt + 1
            End If

            v_Msg = "ORDER IN : " & v_Sno
            ' When v_Stop is positive, the orders listed in v_Flag are deleted from P_Db's header
            ' and detail tables, and the function exits without setting a return value.
            If Val(v_Stop) > 0 Then
                P_Db.Execute("Delete * From " & v_sourcetbl & " Where Sno In (" & v_Flag & ")")
                P_Db.Execute("Delete * From " & v_sourcetbl1 & " Where Sno In (" & v_Flag & ")")
                v_adors3.Close()
                Exit Function
            Else
                v_adors3.MoveNext()
            End If

        Loop
        If v_adors3 IsNot Nothing Then v_adors3.Close()
        Sk_ImportOrderIn = v_ImpCnt
        v_Stop = 0 : v_ImpCnt = 0 : v_Flag = Nothing : v_Pno = 0 : v_DetCnt = 0 : v_Pcode = 0 : v_RsCnt = 0
        v_Sno = Nothing : v_des = Nothing : v_TotCnt = 0 : v_FieldSource1 = Nothing : v_FieldSource = Nothing
        v_sourcetbl1 = Nothing : v_sourcetbl = Nothing

        v_adors = Nothing : v_adors2 = Nothing : v_adors3 = Nothing : v_adors1 = Nothing : v_Msg = Nothing
        v_ModCnt = 0 : v_Cnt = 0 : v_SelectQry = Nothing : v_QryStrn = Nothing
        Exit Function
' As in the tax function, each failing statement is skipped, so one bad order does not end the
' loop.
err_Renamed:
        Resume Next
    End Function


End Module
