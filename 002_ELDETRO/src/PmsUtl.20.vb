' Toggles a panel on a purchase form that shows the last purchase or transfer-in of one product
' from one party. Calling it while the panel is shown clears and hides it; calling it while hidden
' clears the buttons, shows the panel and fills them from the newest matching detail row. When the
' current database has no match, the search moves through the company list until some query
' returns rows. Each value also goes into a fixed-width string, and these are joined into one
' padded line in WRet.
Imports System.Data.OleDb
Imports ADODB
Imports System.Management
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO.File
Imports System.Math
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.ServiceProcess

Partial Module PmsUtl

    ''' <summary>
    ''' P_Type picks the tables: "PUR" reads purchase and purchasedetail, "TIN" reads transferin and
    ''' transferindetail; any other value leaves Query empty. myform must expose Frame12 and
    ''' Command8 and Command11 to Command17.
    ''' </summary>
    Public Function PurchaseShowF2(ByRef P_Party, ByRef P_Prd, ByRef P_Type, ByRef myform)
        ' Any runtime error, such as Str on a null field, skips only that statement, so a button
        ' whose value fails to read keeps the blank text set at the start.
        On Error Resume Next
        Dim db As DAO.Database
        Dim CNT, cnt1, cnt2 As Integer
        Dim WArea As String = String.Empty
        Dim Query As String = String.Empty
        Dim wrsp As Integer, WPCode As Integer
        Dim WRet As Object
        Dim rs As DAO.Recordset
        Dim WTot As String
        ' FixedLengthString pads or cuts its value to the given width, so joining them gives
        ' columns that line up; "QTY+FREE" in a width of 12 gets four trailing spaces.
        Dim Bill As New FixedLengthString(16), Batch As New FixedLengthString(16)
        Dim PP1 As New FixedLengthString(8), BatchNo As New FixedLengthString(8)
        Dim TaxPlan As New FixedLengthString(10), Qty1 As New FixedLengthString(12)
        Dim Scheme As New FixedLengthString(8), wpno As New FixedLengthString(8)
        Qty1.Value = "QTY+FREE"
        Scheme.Value = "SCHEME"
        PP1.Value = "RATE"
        BatchNo.Value = "DISC."
        TaxPlan.Value = "TAXPLAN"
        wpno.Value = "MRP"
        Bill.Value = "INVNO DATE"
        Batch.Value = "SNO SDATE"
        ' The first WRet is the header row made of the column captions set just above.
        WRet = Qty1.Value + Scheme.Value + PP1.Value + BatchNo.Value + TaxPlan.Value + wpno.Value + Bill.Value + Batch.Value
        ' Frame12's visibility is the only state that tells a show call from a hide call, so two
        ' calls in a row open and then close the panel.
        If myform.Frame12.Visible = True Then
            myform.Command8.Text = ""
            myform.Command11.Text = ""
            myform.Command12.Text = ""
            myform.Command13.Text = ""
            myform.Command14.Text = ""
            myform.Command15.Text = ""
            myform.Command16.Text = ""
            myform.Command17.Text = ""
            myform.Frame12.Visible = False
        ElseIf myform.Frame12.Visible = False Then
            myform.Command8.Text = ""
            myform.Command11.Text = ""
            myform.Command12.Text = ""
            myform.Command13.Text = ""
            myform.Command14.Text = ""
            myform.Command15.Text = ""
            myform.Command16.Text = ""
            myform.Command17.Text = ""
            myform.Frame12.Visible = True
            ' Val turns the codes into numbers, and LTrim(RTrim(Str(...))) drops the leading space
            ' that Str puts before positive numbers, giving bare numeric literals in the SQL.
            WPCode = Val(P_Party)
            wrsp = Val(P_Prd)
            If P_Type = "PUR" Then
                ' Sorting on sdate descending puts the latest entry first, and only that first row
                ' is shown.
                Query = "select purchasedetail.*,purchase.invdate,purchase.sdate,purchase.invno,purchase.pcode from purchasedetail inner join purchase on purchasedetail.sno=purchase.sno  where purchase.pcode =" & LTrim(RTrim(Str(WPCode))) & " and purchasedetail.pno1=" & LTrim(RTrim(Str(wrsp))) & " order by purchase.sdate desc"
            ElseIf P_Type = "TIN" Then
                Query = "select transferindetail.*,transferin.invdate,transferin.sdate,transferin.invno,transferin.pcode from transferindetail inner join transferin on transferindetail.sno=transferin.sno  where transferin.pcode =" & LTrim(RTrim(Str(WPCode))) & " and transferindetail.pno1=" & LTrim(RTrim(Str(wrsp))) & " order by transferin.sdate desc"
            End If
            rs = pms.Db.OpenRecordset(Query, DAO.RecordsetTypeEnum.dbOpenDynaset)
            cnt2 = 1
            ' With no rows in the current database, the fallback loop below runs.
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
            Else
                cnt1 = 0
                ' CompanyListReturn(Nothing) is taken as the count, so entries are tried from the
                ' highest index down to 1.
                For CNT = CompanyListReturn(Nothing) To 1 Step -1
                    WArea = CompanyListReturn(CNT)
                    WArea = Module1.WArea & WArea
                    db = Module10.DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & ".accdb", False, False, ";pwd=" & D_pwd)
                    If P_Type = "PUR" Then
                        Query = "select purchasedetail.*,purchase.invdate,purchase.sdate,purchase.invno,purchase.pcode from " & WArea & ".purchasedetail inner join purchase on purchasedetail.sno=purchase.sno  where purchase.pcode =" & LTrim(RTrim(Str(WPCode))) & " and purchasedetail.pno1=" & LTrim(RTrim(Str(wrsp))) & " order by purchase.sdate desc"
                    ElseIf P_Type = "TIN" Then
                        Query = "select transferindetail.*,transferin.invdate,transferin.sdate,transferin.invno,transferin.pcode from " & WArea & ".transferindetail inner join transferin on transferindetail.sno=transferin.sno  where transferin.pcode =" & LTrim(RTrim(Str(WPCode))) & " and transferindetail.pno1=" & LTrim(RTrim(Str(wrsp))) & " order by transferin.sdate desc"
                    End If
                    ' The query names WArea as a table prefix but runs through pms.Db; the loop
                    ' stops at the first entry whose query returns rows.
                    rs = pms.Db.OpenRecordset(Query, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If rs.RecordCount > 0 Then
                        cnt1 = 1
                        Exit For
                    End If
                Next CNT
                ' When no entry yields rows, the function returns with the panel shown and every
                ' button blank.
                If cnt1 = 0 Then Exit Function
            End If
            If rs.RecordCount > 0 Then
                WTot = ""
                ' The button reads billed quantity then "+free", for example 10 billed and 2 free
                ' gives "10+2".
                If Len(LTrim(RTrim(Str(rs.Fields("qtybilled").Value)))) > 0 Then
                    WTot = WTot + LTrim(RTrim(Str(rs.Fields("qtybilled").Value)))
                End If
                If Len(LTrim(RTrim(Str(rs.Fields("qtyfree").Value)))) > 0 Then
                    WTot = WTot + "+" + LTrim(RTrim(Str(rs.Fields("qtyfree").Value)))
                End If
                myform.Command8.Text = WTot
                Qty1.Value = WTot
                myform.Command11.Text = rs.Fields("invno").Value & " " & Format(rs.Fields("invdate").Value, "dd/MM/yy")
                Bill.Value = rs.Fields("invno").Value & " " & Format(rs.Fields("invdate").Value, "dd/MM/yy")
                myform.Command17.Text = rs.Fields("sno").Value & " " & Format(rs.Fields("sdate").Value, "dd/MM/yy")
                Batch.Value = rs.Fields("sno").Value & " " & Format(rs.Fields("sdate").Value, "dd/MM/yy")
                ' Stored scheme text wins; a ratio is worked out only when it is blank.
                If Len(LTrim(RTrim(rs.Fields("scheme").Value))) > 0 Then
                    myform.Command12.Text = LTrim(RTrim(rs.Fields("scheme").Value))
                    Scheme.Value = LTrim(RTrim(rs.Fields("scheme").Value))
                Else
                    If rs.Fields("qtyfree").Value > 0 Then
                        Dim numerator As Double
                        Dim denominator As Double
                        Dim x As Double
                        Dim y As Double
                        Dim z As Double
                        ' The ratio is reduced only when both quantities are whole numbers;
                        ' otherwise both are shown as formatted to at most two decimals.
                        If Int(rs.Fields("qtybilled").Value) = rs.Fields("qtybilled").Value Or Int(rs.Fields("qtybilled").Value) = rs.Fields("qtybilled").Value Then
                            x = Int(rs.Fields("qtybilled").Value)
                            y = Int(rs.Fields("qtyfree").Value)
                            If x = rs.Fields("qtybilled").Value And y = rs.Fields("qtyfree").Value Then
                                If x < y Then z = x Else z = y
                                ' When free divides billed evenly the ratio becomes n to 1, for
                                ' example 10 billed and 5 free gives 2 and 1.
                                If x Mod y = 0 Then
                                    x = x / y
                                    y = 1
                                End If
                                numerator = x
                                denominator = y
                                Dim i As Double = 2
                                ' Trial divisors run from 2 up to the smaller quantity, and both
                                ' sides are divided whenever one splits them both, for example 10
                                ' and 4 become 5 and 2 at i = 2.
                                While i <= z

                                    If numerator Mod i = 0 And denominator Mod i = 0 Then
                                        numerator = numerator / i
                                        denominator = denominator / i
                                        i += 1
                                    Else
                                        i += 1
                                    End If
                                End While
                            Else
                                ' Formatting with "####0.0#" and storing back into a Double rounds
                                ' to two decimals, for example 2.567 becomes 2.57.
                                numerator = Format(rs.Fields("qtybilled").Value, "####0.0#")
                                denominator = Format(rs.Fields("qtyfree").Value, "####0.0#")
                            End If
                        Else
                            numerator = Format(rs.Fields("qtybilled").Value, "####0.0#")
                            denominator = Format(rs.Fields("qtyfree").Value, "####0.0#")
                        End If
                        ' Str puts a space before each positive number, so 5 and 2 appear as " 5+
                        ' 2".
                        myform.Command12.Text = Str(CDbl(LTrim(RTrim(numerator)))) + "+" + Str(CDbl(LTrim(RTrim(denominator))))
                        Scheme.Value = Str(CDbl(LTrim(RTrim(numerator)))) + "+" + Str(CDbl(LTrim(RTrim(denominator))))
                    Else
                        myform.Command12.Text = "No Sch."
                        Scheme.Value = "No Sch."
                    End If
                End If
                ' A positive actualrate is shown as is; otherwise purchaserate plus excise is
                ' shown, so 100 and 5 give a rate built from 105.
                If rs.Fields("actualrate").Value > 0 Then
                    myform.Command13.Text = DecimalUpto24Num(rs.Fields("actualrate").Value)
                    PP1.Value = DecimalUpto24Num(rs.Fields("actualrate").Value)
                Else
                    myform.Command13.Text = DecimalUpto24Num(rs.Fields("purchaserate").Value + rs.Fields("excise").Value)
                    PP1.Value = DecimalUpto24Num(rs.Fields("purchaserate").Value + rs.Fields("excise").Value)
                End If
                ' The column shows batchtoprint when it has text and otherwise the discount
                ' percentage with two decimals, which is why its caption is "DISC.".
                If Len(LTrim(RTrim(rs.Fields("batchtoprint").Value))) > 0 Then
                    myform.Command14.Text = rs.Fields("batchtoprint").Value
                    BatchNo.Value = rs.Fields("batchtoprint").Value
                Else
                    myform.Command14.Text = Format(rs.Fields("discountper").Value, "########0.00")
                    BatchNo.Value = Format(rs.Fields("discountper").Value, "########0.00")
                End If
                myform.Command15.Text = LTrim(RTrim(rs.Fields("taxper").Value))
                TaxPlan.Value = LTrim(RTrim(rs.Fields("taxper").Value))
                ' The MRP is turned into text before it is formatted with two decimals.
                myform.Command16.Text = Format((LTrim(RTrim(Str(rs.Fields("mrp").Value)))), "########0.00")
                wpno.Value = Format((LTrim(RTrim(Str(rs.Fields("mrp").Value)))), "########0.00")
            End If
            ' WRet is rebuilt from the filled columns, and is cut to each column's width, such as
            ' 8 characters for the rate.
            WRet = Qty1.Value + Scheme.Value + PP1.Value + BatchNo.Value + TaxPlan.Value + wpno.Value + Bill.Value + Batch.Value
        End If
    End Function

End Module
