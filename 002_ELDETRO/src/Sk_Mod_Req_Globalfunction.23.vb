' Two routines for a shared module. The first decides whether an entry form's SMS checkbox is
' shown and ticked: it reads MAILSMSSETTING over ADO, and a parameter row can then hide the box
' again. The second walks the rows of a named tax plan in their orderby sequence and returns one
' string of per-account tax figures. Running totals carry from row to row, so a later row can be
' charged on earlier tax, which makes row order matter. Both use On Error Resume Next, so a
' failing statement is skipped and the routine goes on.
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Vbe.Interop.Forms

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Data.Odbc
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.PmsDecisiveMaster

Partial Module Sk_Mod_Req_Globalfunction


    ''' <summary>
    ''' The checkbox starts hidden and unchecked, so an early exit or a failed query leaves it off.
    ''' It is shown only when UseSMS is set and a row matches this form name with smsSentOption 1
    ''' and type ENTRY. It is hidden again when HIDESENDSMSOPTION has fieldvalue1 equal to 1.
    ''' </summary>
    Public Sub asCheckSMSAbility(ByRef asEntryType As String, ByRef asObj As System.Windows.Forms.CheckBox)
        On Error Resume Next
        Dim asCon As String
        asObj.Visible = False
        asObj.CheckState = System.Windows.Forms.CheckState.Unchecked
        If Not asMdlXML.UseSMS Then Exit Sub
        asCon = String.Empty
        ' Single quotes in the form name are doubled so they cannot end the SQL literal. UCASE on
        ' both sides makes the match case-insensitive.
        asCon = "SELECT * FROM MAILSMSSETTING WHERE UCASE(smsformname)='" & Replace(UCase(asEntryType), "'", "''") & "' and smsSentOption=1 AND UCASE(smstype)='ENTRY'"
        Dim xrs As New Recordset
        ' A static cursor is opened so that RecordCount gives the real row count, which a
        ' forward-only ADO cursor may report as -1.
        xrs.Open(asCon, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim xRsCount As Int16 = xrs.RecordCount
        If xRsCount > 0 Then
            If xrs.Fields("smsSentOption").Value = 1 Then
                asObj.Visible = True
                asObj.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
        xrs.Close()


        ' The parameter check runs only when the settings table turned the box on.
        If asObj.Visible = True Then
            xRsCount = 0
            Dim ParaRows() As DataRow
            ParaRows = KbModCommonForAll.GetParameter2DataTable("fieldname1='HIDESENDSMSOPTION' AND fieldvalue1>0", False, 0, False)
            xRsCount = ParaRows.Length
            If xRsCount > 0 Then
                ' The text value is compared with the number 1 through implicit conversion. Other
                ' positive values, such as 2, leave the box shown.
                If ParaRows(0).Item("fieldvalue1").ToString() = 1 Then
                    asObj.Visible = False
                    asObj.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns entries of the form pname:account:base:percent:tax, joined by semicolons. If acname
    ''' is above zero and no plan row carries that account, it returns "". If the plan has no rows,
    ''' no result is assigned and the function returns Nothing.
    ''' </summary>
    Public Function TaxCal_GetAccWiseDetail(ByRef Rate1 As Double, ByRef Mrp1 As Double, ByRef Qty1 As Double, ByRef Free1 As Double, ByRef Dis1 As Single, ByRef TaxPlan1 As String, ByRef Addl As Double, ByRef acname As Integer, ByRef ddd As Double, ByRef RsDis As Double, Optional ByRef Actualrate As Double = 0, Optional ByRef KotAmt As Double = 0)

        On Error Resume Next
        Dim temp As Object
        Dim taxacwisedetail As String = String.Empty
        taxacwisedetail = ""
        Dim unTaxableAmt As Double = 0
        Dim TaxableAmt As Double = 0
        Dim subtotal As Object
        Dim disamt As Object
        Dim grossamt As Object
        Dim taxedtotal As Object
        Dim detown As Object
        Dim chk As Double
        Dim OnRcvdAmt As Double
        Dim taxamntval As Double = 0
        Dim totaltaxrecd As Object = 0
        Dim totaltaxsum As Double = 0
        Dim taxonsur As Object = 0
        Dim cnt As Object
        Dim detdis As Object
        Dim dec As Object
        Dim taxpecent As Object
        Dim calculateon As Object
        Dim LessPerOnAmt As Object
        Dim rstax As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The rows are sorted by orderby because each row's base can include tax worked out on the
        ' rows before it. The left join keeps plan rows that have no matching party.
        rstax = pms.Db.OpenRecordset("select party.pname,taxplan.* from taxplan " & _
                                      " left join party on taxplan.account=party.pcode " & _
                                     " where (taxname ='" & Replace(LTrim(RTrim(TaxPlan1)), "'", "''") & "') order by orderby", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If rstax.RecordCount > 0 Then
            ' This only checks that the account exists in the plan. Once one row matches, every
            ' row of the plan is still processed and listed.
            If acname > 0 Then
                Dim cntaccwise As Object = 0
                If rstax.RecordCount > 0 Then
                    rstax.MoveFirst()
                    Do While Not rstax.EOF
                        If rstax.Fields("account").Value = acname Then
                            cntaccwise = cntaccwise + 1
                        End If
                        rstax.MoveNext()
                    Loop
                End If
                If cntaccwise = 0 Then
                    TaxCal_GetAccWiseDetail = ""
                    Exit Function
                End If
            End If
            If rstax.RecordCount > 0 Then rstax.MoveFirst()
            Do While Not rstax.EOF
                cnt = rstax.Fields("taxsur").Value
                dec = rstax.Fields("afterbefore").Value
                taxpecent = rstax.Fields("taxonrate").Value
                detdis = rstax.Fields("taxonfree").Value
                calculateon = rstax.Fields("calculateon").Value
                LessPerOnAmt = rstax.Fields("LessPerOnAmt").Value

                ' taxonrate picks the base. With 1 it is rate times quantity, less discount. With
                ' 2 it is MRP times quantity, with no discount. With 3 the tax is taken back out
                ' of the MRP: MRP 118, percent 18 and quantity 2 give 100/118 × 118 × 2 = 200.
                If taxpecent = 1 Then
                    If detdis = False Then
                        subtotal = Rate1 * Qty1
                        grossamt = Rate1 * Qty1
                    Else
                        subtotal = Rate1 * (Qty1 + Free1)
                        grossamt = Rate1 * (Qty1 + Free1)
                    End If
                    If ddd > 0 Then
                        disamt = ddd
                    Else
                        ' ddd, when positive, replaces the percentage discount; RsDis is then
                        ' added on top. For example, gross 250 with Dis1 of 10 gives "25.00",
                        ' rounded to two places through Format.
                        disamt = Format((grossamt * Dis1) / 100, "#########0.00")
                    End If
                    If RsDis > 0 Then
                        disamt = disamt + RsDis
                    End If
                ElseIf taxpecent = 2 Then
                    If detdis = False Then
                        subtotal = Mrp1 * Qty1
                    Else
                        subtotal = Mrp1 * (Qty1 + Free1)
                    End If
                    disamt = 0
                ElseIf taxpecent = 3 Then
                    If detdis = False Then
                        subtotal = ((100 / (100 + Val(rstax.Fields("percent").Value))) * Mrp1) * Qty1
                    Else
                        subtotal = ((100 / (100 + Val(rstax.Fields("percent").Value))) * Mrp1) * (Qty1 + Free1)
                    End If
                    disamt = 0
                End If

                ' calculateon 2 keeps the plain base. calculateon 3 adds taxonsur when taxsur is
                ' 1, or uses taxonsur alone as the base when taxsur is 2. Any other value adds the
                ' tax of earlier rows: with 18 already charged on 100, the base becomes 118.
                If calculateon = 2 Then
                    subtotal = subtotal
                ElseIf calculateon = 3 And cnt = 1 Then
                    subtotal = subtotal + taxonsur
                ElseIf calculateon = 3 And cnt = 2 Then
                    subtotal = taxonsur
                Else
                    subtotal = subtotal + totaltaxsum
                End If
                ' This cuts the base by a percentage: 200 with LessPerOnAmt 10 becomes 180.
                If LessPerOnAmt <> 0 Then
                    subtotal = subtotal - ((subtotal * LessPerOnAmt) / 100)
                End If
                If taxpecent = 1 Then
                    If Addl <> Nothing Then
                        subtotal = subtotal + (Addl * Qty1)
                    End If
                End If
                If detown > 0 Then
                    disamt = disamt - ((disamt * detown) / 100)
                End If
                Dim taxcalval As Double = 0

                Dim curtaxamt As Object = 0
                ' When showkot is 2, KotAmt is added to the amount the tax is charged on.
                If KbModCommonForAll.GetParameterDataTable("showkot", False, 0) = 2 Then
                    OnRcvdAmt = subtotal + KotAmt
                    temp = OnRcvdAmt
                Else
                    OnRcvdAmt = subtotal
                    temp = OnRcvdAmt
                End If

                ' Rows with a zero or blank percent add no tax and do not appear in the returned
                ' string.
                If Not Val(rstax.Fields("percent").Value) = 0 Then
                    ' taxsur 2 rows are charged on an earlier tax figure, not on the item amount.
                    ' The figure used is the first nonzero total, the taxonsur total or the
                    ' running taxed total, chosen by calculateon.
                    If rstax.Fields("taxsur").Value = 2 Then
                        If calculateon = 2 Then
                            temp = taxamntval
                        ElseIf calculateon = 3 Then
                            temp = taxonsur
                        Else
                            temp = taxedtotal
                        End If
                    End If
                    ' With afterbefore 1 the discount is taken off before the percent is applied.
                    ' Otherwise the discount is ignored, except on taxsur 3 rows. A taxsur 3 row
                    ' always subtracts the discount, and its amount is deducted from OnRcvdAmt and
                    ' collected in chk, not in totaltaxsum. For example, temp 200, disamt 20 and
                    ' 5% deduct 9.
                    If rstax.Fields("afterbefore").Value = 1 Then
                        If rstax.Fields("taxsur").Value = 3 Then
                            taxcalval = (taxedtotal - taxcalval) + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            unTaxableAmt = temp - disamt
                            chk = chk + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            TaxableAmt = chk
                            OnRcvdAmt = OnRcvdAmt - (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                        Else
                            taxedtotal = (taxedtotal - taxcalval) + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            unTaxableAmt = temp - disamt
                            totaltaxsum = totaltaxsum + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            curtaxamt = ((temp - disamt) * rstax.Fields("percent").Value) / 100
                            TaxableAmt = curtaxamt
                            OnRcvdAmt = OnRcvdAmt + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                        End If
                    Else
                        If rstax.Fields("taxsur").Value = 3 Then
                            taxcalval = (taxedtotal - taxcalval) + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            unTaxableAmt = temp - disamt
                            chk = chk + (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                            TaxableAmt = chk
                            OnRcvdAmt = OnRcvdAmt - (((temp - disamt) * rstax.Fields("percent").Value) / 100)
                        Else
                            taxedtotal = (taxedtotal - taxcalval) + ((temp * rstax.Fields("percent").Value) / 100)
                            unTaxableAmt = temp
                            totaltaxsum = totaltaxsum + ((temp * rstax.Fields("percent").Value) / 100)
                            curtaxamt = (temp * rstax.Fields("percent").Value) / 100
                            TaxableAmt = curtaxamt
                            OnRcvdAmt = OnRcvdAmt + ((temp * rstax.Fields("percent").Value) / 100)
                        End If
                    End If
                    ' This captures the first nonzero running tax total. calculateon 2 surcharge
                    ' rows on later rows use it as their base.
                    If taxamntval = 0 Then
                        taxamntval = totaltaxsum
                    End If
                    ' calculateon 3 rows leave taxonsur as it was, so later rows keep reading the
                    ' total from before them.
                    If calculateon <> 3 Then
                        taxonsur = totaltaxsum
                    End If
                    If rstax.Fields("taxsur").Value = 1 Then
                        temp = OnRcvdAmt
                    ElseIf rstax.Fields("taxsur").Value = 3 Then
                        temp = OnRcvdAmt
                    End If
                    If rstax.Fields("account").Value = acname Then
                        totaltaxrecd = totaltaxrecd + curtaxamt
                    End If
                    ' For example, an entry reads "VAT:12:180.00:5:9.00". On taxsur 3 rows the
                    ' last field is the running chk total, not that row's amount alone.
                    If taxacwisedetail = "" Then
                        taxacwisedetail = rstax.Fields("pname").Value & ":" & rstax.Fields("account").Value & ":" & Format(unTaxableAmt, "########0.00") & ":" & rstax.Fields("percent").Value & ":" & Format(TaxableAmt, "########0.00")
                    Else
                        taxacwisedetail = taxacwisedetail & ";" & rstax.Fields("pname").Value & ":" & rstax.Fields("account").Value & ":" & Format(unTaxableAmt, "########0.00") & ":" & rstax.Fields("percent").Value & ":" & Format(TaxableAmt, "########0.00")
                    End If
                End If
                rstax.MoveNext()
            Loop
            ' The result is assigned only after the loop. An error inside it skips that statement,
            ' and the string built so far is still returned.
            TaxCal_GetAccWiseDetail = taxacwisedetail
        End If
    End Function

End Module
