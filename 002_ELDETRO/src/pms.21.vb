' Checks each party's configured sales limits before an invoice is accepted: one function caps a
' product group's net amount and another caps a single product's quantity, each per invoice, day
' or month, and the group check also per financial year. Both checks return an empty string to let
' the sale proceed, or a ready-to-show message that blocks it. They share the connection G_Con,
' read settings through GetParameter2DataTable, and follow the same steps: test the enabling
' parameter, read the limit row, total earlier invoices, then compare. The remaining routines load
' customer-information settings, report the installed Word version and record a recently used
' menu.
Option Strict Off
Option Explicit On

Imports Microsoft
Imports System.Data.OleDb
Imports System.Data
Imports System
Imports System.compilerservices

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop.Access
Imports Newtonsoft.Json
Imports System.ServiceProcess
Imports System.Management
Imports System.IO.Ports

Partial Module pms



    ''' <summary>
    ''' Returns "" when the group-wise amount is within the party's limit, otherwise the blocking
    ''' message. asFormGroupAmt is the group's total on the invoice being saved, and asInvDate must
    ''' parse with CDate. The monthlygross and DailyMonthlyWise parameters are not read; both values
    ''' come from PartyCreditdetail.
    ''' </summary>
    Public Function asCheckGroupWiseProductGross(ByVal asGroupName As String, ByVal asPartyCode As Integer, ByVal asFormGroupAmt As Double, ByVal asCurrentInv As String, ByVal asInvDate As String, ByVal asInvType As String, Optional ByVal monthlygross As Double = 0, Optional ByVal DailyMonthlyWise As Double = 0) As String
        ' Any failing statement is skipped and execution continues with the next one, so a bad
        ' query leaves earlier values in place (for example BalanceResult at 0) instead of raising
        ' an error.
        On Error Resume Next
        Dim lsSQL As String = String.Empty
        Dim lsSQLT As Object
        ' Single quotes are doubled so the group name and invoice number can sit inside the quoted
        ' SQL literals built below.
        Dim lsSafeGroupName As String = Replace(asGroupName, "'", "''")
        Dim lsSafeInvNo As String = Replace(asCurrentInv, "'", "''")
        Dim rsTmp As New ADODB.Recordset
        Dim llTMP As Integer
        Dim llFlag As Integer = 0
        ' The check runs only if a GROUPWISEGROSS row with value 1 exists, or a USEMONTHLYGROSS
        ' row with a nonzero value exists; the second lookup overwrites the flag whenever it finds
        ' a row.
        Dim GetValue() As DataRow = GetParameter2DataTable("FIELDNAME1='GROUPWISEGROSS' AND FIELDVALUE1=1", False, 0, False)
        If GetValue.Length > 0 Then
            llFlag = CInt(GetValue(0)("FIELDVALUE1").ToString())
        End If

        GetValue = GetParameter2DataTable("FIELDNAME1='USEMONTHLYGROSS' AND FIELDVALUE1<>0", False, 0, False)
        If GetValue.Length > 0 Then
            llFlag = CInt(GetValue(0)("FIELDVALUE1").ToString())
        End If
        ' With neither parameter set, no limit applies and the sale is allowed.
        If llFlag = 0 Then
            asCheckGroupWiseProductGross = ""
            Exit Function
        End If


        ' The limit row links the party to the product group through Seriesno = gno, filtered to
        ' stype 2 with a positive DailyMonthlyWise. When several rows match, only the first one is
        ' read.
        lsSQL = "SELECT *  FROM PartyCreditdetail " & _
                " INNER JOIN [group] ON PartyCreditdetail.Seriesno = group.gno " & _
                " Where partycreditdetail.pcode = " & asPartyCode & " and [group].groupname='" & lsSafeGroupName & "'" & _
                " and [partycreditdetail].DailyMonthlyWise>0 and stype=2"

        Dim lnMonthlyGross As Double = 0
        Dim lnTypeOfGross As Integer = 0
        ' A static cursor makes RecordCount return the real row count, which the test below
        ' depends on.
        rsTmp.Open(lsSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        llTMP = 0
        llTMP = rsTmp.RecordCount
        If llTMP > 0 Then
            If IsDBNull(rsTmp.Fields("monthlygross").Value) = False Then
                lnMonthlyGross = rsTmp.Fields("monthlygross").Value
            Else
                lnMonthlyGross = 0
            End If
            If IsDBNull(rsTmp.Fields("DailyMonthlyWise").Value) = False Then
                lnTypeOfGross = rsTmp.Fields("DailyMonthlyWise").Value
            Else
                lnTypeOfGross = 0
            End If
        End If
        If (rsTmp IsNot Nothing) Then
            rsTmp.Close()
        End If
        ' A missing row or a zero or null limit means the group is unrestricted.
        If (lnMonthlyGross = 0) Then
            asCheckGroupWiseProductGross = ""
            Exit Function
        End If

        Dim MainTable As String = String.Empty
        Dim MainDetailTable As String = String.Empty
        ' Any other asInvType leaves both table names empty, so the SALE/TOUT queries below would
        ' name no table.
        If asInvType = "SALE" Then
            MainTable = "sale"
            MainDetailTable = "saledetail"
        ElseIf asInvType = "TOUT" Then
            MainTable = "transferout"
            MainDetailTable = "transferoutdetail"
        ElseIf asInvType = "PACK" Then
            MainTable = "pack"
            MainDetailTable = "packdetail"
        End If

        If asInvType <> "PACK" Then
            ' Type 1 is a per-invoice limit: no history is queried, BalanceResult stays 0 and only
            ' the current invoice amount is compared.
            If lnTypeOfGross = 1 Then


            ElseIf lnTypeOfGross = 2 Then
                ' Type 2 totals the net amount of this party's lines in this group on the same
                ' date. The date is written as a #MM/dd/yyyy# literal, and the current invoice is
                ' excluded because its amount arrives separately in asFormGroupAmt.
                lsSQL = "SELECT Sum(b.netamount) AS tot " & _
                        "FROM (" & MainTable & " AS a INNER JOIN " & MainDetailTable & " AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                        "WHERE (((a.invdate)=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "#) AND " & _
                        " ((a.pcode)=" & asPartyCode & ") AND " & _
                        " ((p.groupname)='" & lsSafeGroupName & "')) and " & _
                        " b.invno <>'" & lsSafeInvNo & "'"

            ElseIf lnTypeOfGross = 3 Then
                ' Type 3 matches the month by comparing formatted 'MM/yyyy' strings, so every day
                ' of the invoice's month and year is counted.
                lsSQL = "SELECT Sum(b.netamount) AS tot FROM (" & MainTable & " AS a INNER JOIN " & MainDetailTable & " AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                     "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                     " a.pcode=" & asPartyCode & " AND " & _
                     " p.groupname='" & lsSafeGroupName & "' and " & _
                     " b.invno <>'" & lsSafeInvNo & "'"

            ElseIf lnTypeOfGross = 4 Then
                ' Type 4 counts invoices between the yearfrom and yearto dates held in
                ' Mytable1000, which ignores asInvDate.
                lsSQL = "SELECT Sum(b.netamount) AS tot FROM (" & MainTable & " AS a INNER JOIN " & MainDetailTable & " AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                        "WHERE invdate between #" & Format(Mytable1000.Fields("yearfrom").Value, "MM/dd/yyyy") & "# and #" & Format(Mytable1000.Fields("yearto").Value, "MM/dd/yyyy") & "#" & _
                        " And a.pcode=" & asPartyCode & _
                        " And  p.groupname='" & lsSafeGroupName & "' and " & _
                        " b.invno <>'" & lsSafeInvNo & "'"

            End If
        Else
            ' For PACK, earlier sales and transfers-out are totalled separately and joined with
            ' Union, and the loop below adds up the returned rows.
            If lnTypeOfGross = 1 Then


            ElseIf lnTypeOfGross = 2 Then
                lsSQL = "SELECT Sum(b.netamount) AS tot FROM (sale AS a INNER JOIN saledetail AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                                     "WHERE (((a.invdate)=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "#) AND " & _
                                     " ((a.pcode)=" & asPartyCode & ") AND " & _
                                     " ((p.groupname)='" & lsSafeGroupName & "')) and " & _
                                     " b.invno <>'" & lsSafeInvNo & "'" & _
                                     " Union " & _
                                     " SELECT Sum(b.netamount) AS tot FROM (transferout AS a INNER JOIN transferoutdetail AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                                     "WHERE (((a.invdate)=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "#) AND " & _
                                     " ((a.pcode)=" & asPartyCode & ") AND " & _
                                     " ((p.groupname)='" & lsSafeGroupName & "')) and " & _
                                     " b.invno <>'" & lsSafeInvNo & "'"

            ElseIf lnTypeOfGross = 3 Then
                lsSQL = "SELECT Sum(b.netamount) AS tot FROM (sale AS a INNER JOIN saledetail AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                                        "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                                        " a.pcode=" & asPartyCode & " AND " & _
                                        " p.groupname='" & lsSafeGroupName & "' and " & _
                                        " b.invno <>'" & lsSafeInvNo & "'" & _
                                        " Union " & _
                                        " SELECT Sum(b.netamount) AS tot FROM (transferout AS a INNER JOIN transferoutdetail AS b ON a.invno = b.invno)  LEFT JOIN product AS p ON b.pno1 = p.pno1 " & _
                                        "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                                        " a.pcode=" & asPartyCode & " AND " & _
                                        " p.groupname='" & lsSafeGroupName & "' and " & _
                                        " b.invno <>'" & lsSafeInvNo & "'"


            ElseIf lnTypeOfGross = 4 Then

            End If
        End If
        Dim BalanceResult As Double


        ' When CHECKPARTYGROUPLIMITONLINE is 1, types 2 to 4 take their total from the first row
        ' of a JSON table instead of the local database. A non-empty Message for type 3 or 4
        ' becomes the result, column m supplies the month total and y the year total.
        GetValue = GetParameter2DataTable("FIELDNAME1='CHECKPARTYGROUPLIMITONLINE' and fieldvalue1=1", False, 0, False)
        If GetValue.Length <> 0 And lnTypeOfGross > 1 Then


            Dim pmsService As New com.telsavia.pmsWebService()
            Dim ds As DataTable = JsonConvert.DeserializeObject(Of DataTable)(lsSQLT)

            If ds.Rows(0).Item("Message") <> "" And lnTypeOfGross > 2 Then
                asCheckGroupWiseProductGross = ds.Rows(0).Item("Message")
                Exit Function
            Else
                If lnTypeOfGross = 3 Then
                    BalanceResult = ds.Rows(0).Item("m")
                ElseIf lnTypeOfGross = 4 Then
                    BalanceResult = ds.Rows(0).Item("y")
                End If
            End If
        Else
            ' Local path: runs the period query chosen above; type 1 skips it.
            If lnTypeOfGross > 1 Then
                rsTmp.Open(lsSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                llTMP = 0
                llTMP = rsTmp.RecordCount
                BalanceResult = 0
                If llTMP > 0 Then
                    Do While Not rsTmp.EOF = True
                        ' A Sum over no matching lines returns Null, which counts as 0, so a party
                        ' with no earlier invoices in the period starts from 0.
                        BalanceResult += IIf(IsDBNull(rsTmp.Fields("tot").Value), 0, rsTmp.Fields("tot").Value)
                        rsTmp.MoveNext()
                    Loop
                End If

                If (rsTmp IsNot Nothing) Then
                    rsTmp.Close()
                End If
            End If
        End If
        Dim AddResult As Double
        AddResult = 0
        ' Example: a daily limit of 5000, earlier invoices today totalling 3500 and 2000 on this
        ' invoice give 5500, which is above 5000, so the daily message reports 5500.00. A total
        ' exactly equal to the limit still passes.
        AddResult = BalanceResult + asFormGroupAmt

        If (AddResult > lnMonthlyGross) Then
            ' The message names the period by type; a type outside 1 to 4 leaves the result
            ' unassigned, which a String function returns as Nothing.
            If lnTypeOfGross = 1 Then
                asCheckGroupWiseProductGross = "Sorry! Maximum limit of sale in a Invoice for Product Group: " & asGroupName & " is: " & Format(lnMonthlyGross, "#######0.00") &
                                                    vbCr & "Current Invoice Product Group Amount is: " & asFormGroupAmt &
                                                    vbCr & "You can not proceed to sale more."
            ElseIf lnTypeOfGross = 2 Then
                asCheckGroupWiseProductGross = "Sorry! Maximum limit of sale in a day for Product Group: " & asGroupName & " is: " & Format(lnMonthlyGross, "#######0.00") &
                                                    vbCr & "Total Product Group Amount in a day is: " & Format(AddResult, "########0.00") &
                                                    vbCr & "You can not proceed to sale more."
            ElseIf lnTypeOfGross = 3 Then
                asCheckGroupWiseProductGross = "Sorry! Maximum limit of sale in a Month for Product Group: " & asGroupName & " is: " & Format(lnMonthlyGross, "#######0.00") &
                                                    vbCr & "Total Product Group Amount in a Month is: " & AddResult &
                                                    vbCr & "You can not proceed to sale more."
            ElseIf lnTypeOfGross = 4 Then
                asCheckGroupWiseProductGross = "Sorry! Maximum limit of sale in a Financial Year for Product Group: " & asGroupName & " is: " & Format(lnMonthlyGross, "#######0.00") &
                                                    vbCr & "Total Product Group Amount in a Financial Year is: " & AddResult &
                                                    vbCr & "You can not proceed to sale more."
            End If
        Else
            asCheckGroupWiseProductGross = ""
        End If

        ' Local variables are reset before returning; the function's result is not affected.
        llTMP = 0
        lnMonthlyGross = 0
        rsTmp = Nothing
        MainTable = Nothing
        MainDetailTable = Nothing
        BalanceResult = 0
        lnTypeOfGross = 0
        lsSQL = Nothing
        llTMP = 0
        llFlag = 0
        AddResult = 0
        Exit Function
        Resume Next
    End Function
    ''' <summary>
    ''' Returns "" when the product quantity is within the party's limit for the invoice, day or
    ''' month, otherwise the blocking message. It has no financial-year case, and asFormQuantity is
    ''' the quantity on the invoice being saved.
    ''' </summary>
    Public Function asCheckInvDailyMonthlyProductQuantityLimits(ByVal asProductName As String, ByVal asProductCode As Integer, ByVal asPartyCode As Integer, ByVal asFormQuantity As Double, ByVal asCurrentInv As String, ByVal asInvDate As String, ByVal asInvType As String) As String
        On Error Resume Next
        Dim lsSQL As String
        Dim llTotQuantity As Integer
        lsSQL = String.Empty
        Dim lsSafeInvNo As String = Replace(asCurrentInv, "'", "''")
        Dim rsTmp As New ADODB.Recordset
        Dim llTMP As Integer
        Dim llFlag As Integer = 0

        ' Only a MONTHWISEQTY row with value 1 turns this check on.
        Dim GetValue() As DataRow = GetParameter2DataTable("FIELDNAME1='MONTHWISEQTY' AND FIELDVALUE1=1", False, 0, False)
        If GetValue.Length > 0 Then
            If IsDBNull(GetValue(0)("FIELDVALUE1").ToString()) = False Then
                llFlag = CInt(GetValue(0)("FIELDVALUE1").ToString())
            Else
                llFlag = 0
            End If
        End If
        If llFlag = 0 Then
            asCheckInvDailyMonthlyProductQuantityLimits = ""
            Exit Function
        End If

        ' The limit row is looked up by product rather than by group: Seriesno holds the product
        ' code and stype is 4.
        lsSQL = "SELECT *  FROM PartyCreditdetail " & _
                " Where partycreditdetail.pcode = " & asPartyCode & _
                " and [partycreditdetail].DailyMonthlyWise>0 " & _
                "and stype=4 and Seriesno=" & asProductCode

        llTotQuantity = 0
        Dim lnMonthlyGross As Double
        Dim lnAmountGross As Double
        Dim lnTypeOfGross As Integer = 0
        Dim lnTotQuantity As Double
        rsTmp.Open(lsSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        llTMP = 0
        llTMP = rsTmp.RecordCount
        If llTMP > 0 Then
            ' Here lnMonthlyGross holds the quantity limit from the qty column, not an amount, and
            ' it is the value compared against below.
            lnMonthlyGross = rsTmp.Fields("qty").Value
            If IsDBNull(rsTmp.Fields("monthlygross").Value) = False Then
                lnAmountGross = rsTmp.Fields("monthlygross").Value
            Else
                lnAmountGross = 0
            End If
            If IsDBNull(rsTmp.Fields("DailyMonthlyWise").Value) = False Then
                lnTypeOfGross = rsTmp.Fields("DailyMonthlyWise").Value
            Else
                lnTypeOfGross = 0
            End If
        End If
        If (rsTmp IsNot Nothing) Then
            rsTmp.Close()
        End If
        ' A zero limit, or no row at all, means the product is unrestricted for this party.
        If (lnMonthlyGross = 0) Then
            asCheckInvDailyMonthlyProductQuantityLimits = ""
            Exit Function
        End If

        Dim MainTable As String = String.Empty
        Dim MainDetailTable As String = String.Empty
        If asInvType = "SALE" Then
            MainTable = "sale"
            MainDetailTable = "saledetail"
        ElseIf asInvType = "TOUT" Then
            MainTable = "transferout"
            MainDetailTable = "transferoutdetail"
        ElseIf asInvType = "PACK" Then
            MainTable = "pack"
            MainDetailTable = "packdetail"
        End If


        If asInvType <> "PACK" Then
            If lnTypeOfGross = 1 Then


            ElseIf lnTypeOfGross = 2 Then
                ' The daily total counts only detail lines for this product (pno1) on this party's
                ' invoices dated asInvDate, excluding the current invoice.
                lsSQL = "SELECT Sum(b.quantity) AS tot " & _
                        "FROM (" & MainTable & " AS a INNER JOIN " & MainDetailTable & " AS b ON a.invno = b.invno)  " & _
                        "WHERE a.invdate=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "# AND " & _
                        " a.pcode=" & asPartyCode & " AND " & _
                        " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode

            ElseIf lnTypeOfGross = 3 Then
                ' Monthly total for the product, matching the invoice date by its 'MM/yyyy'
                ' string.
                lsSQL = "SELECT Sum(b.quantity) AS tot FROM (" & MainTable & " AS a INNER JOIN " & MainDetailTable & " AS b ON a.invno = b.invno)  " & _
                        "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                        " a.pcode=" & asPartyCode & " AND " & _
                         " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode

            End If
        Else
            If lnTypeOfGross = 1 Then

            ElseIf lnTypeOfGross = 2 Then
                ' For PACK, the product's quantities from sales and transfers-out are queried
                ' separately and combined with Union.
                lsSQL = "SELECT Sum(b.quantity) AS tot FROM (sale AS a INNER JOIN saledetail AS b ON a.invno = b.invno)  " & _
                                     "WHERE a.invdate=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "# AND " & _
                                     " a.pcode=" & asPartyCode & " AND " & _
                                     " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode & _
                                     " Union " & _
                                     " SELECT Sum(b.quantity) AS tot FROM (transferout AS a INNER JOIN transferoutdetail AS b ON a.invno = b.invno)  " & _
                                     "WHERE a.invdate=#" & Format(CDate(asInvDate), "MM/dd/yyyy") & "# AND " & _
                                     " a.pcode=" & asPartyCode & " AND " & _
                                     " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode
            ElseIf lnTypeOfGross = 3 Then
                lsSQL = "SELECT Sum(b.quantity) AS tot FROM (sale AS a INNER JOIN saledetail AS b ON a.invno = b.invno)  " & _
                                        "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                                        " a.pcode=" & asPartyCode & " AND " & _
                                        " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode & _
                                        " Union " & _
                                        " SELECT Sum(b.quantity) AS tot FROM (transferout AS a INNER JOIN transferoutdetail AS b ON a.invno = b.invno)  " & _
                                        "WHERE format(a.invdate,'MM/yyyy')='" & Format(CDate(asInvDate), "MM/yyyy") & "' AND " & _
                                        " a.pcode=" & asPartyCode & " AND " & _
                                        " b.invno <>'" & lsSafeInvNo & "' AND B.pno1=" & asProductCode

            End If
        End If

        ' Only types 2 and 3 have history; for type 1 lnTotQuantity stays 0 and only
        ' asFormQuantity is compared.
        If lnTypeOfGross > 1 Then
            rsTmp.Open(lsSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            llTMP = 0
            llTMP = rsTmp.RecordCount
            lnTotQuantity = 0
            If llTMP > 0 Then
                Do While Not rsTmp.EOF = True
                    lnTotQuantity += IIf(IsDBNull(rsTmp.Fields("tot").Value), 0, rsTmp.Fields("tot").Value)
                    rsTmp.MoveNext()
                Loop
            End If

            If (rsTmp IsNot Nothing) Then
                rsTmp.Close()
            End If
        End If

        Dim AddResult As Double
        AddResult = 0
        ' Example: a monthly limit of 100, 80 units already sold this month and 25 on this invoice
        ' give 105, which is above 100, so the message shows Previous Qty 80 and Current Qty 25.
        AddResult = lnTotQuantity + asFormQuantity


        If (AddResult > lnMonthlyGross) Then
            If lnTypeOfGross = 1 Then
                asCheckInvDailyMonthlyProductQuantityLimits = "Sorry! Maximum limit of Quantity to sale in a Invoice for Product : " & asProductName & " is: " & lnMonthlyGross &
                                                                vbCr & "Current Invoice Product Quantity is: " & asFormQuantity &
                                                                vbCr & "You can not proceed to sale more."
            ElseIf lnTypeOfGross = 2 Then

                asCheckInvDailyMonthlyProductQuantityLimits = "Sorry! Maximum limit of Quantity to sale in a day for Product Quantity: " & asProductName & " is: " & lnMonthlyGross &
                                                             vbCr & "Total Product Quantity in a day is: " & AddResult & " [Previous Qty: " & lnTotQuantity & ", Current Qty: " & asFormQuantity & "] " &
                                                             vbCr & "You can not proceed to sale more."
            ElseIf lnTypeOfGross = 3 Then

                asCheckInvDailyMonthlyProductQuantityLimits = "Sorry! Maximum limit of Quantity to sale in a Month for Product Quantity: " & asProductName & " is: " & lnMonthlyGross &
                                                             vbCr & "Total Product Quantity in a Month is " & AddResult & " [Previous Qty: " & lnTotQuantity & ", Current Qty: " & asFormQuantity & "] " &
                                                             vbCr & "You can not proceed to sale more."
            End If
        Else
            asCheckInvDailyMonthlyProductQuantityLimits = ""
        End If
        llTMP = 0
        llTotQuantity = 0
        lsSQL = Nothing
        rsTmp = Nothing
        rsTmp = Nothing
        MainTable = Nothing
        MainDetailTable = Nothing
        lnTotQuantity = 0
        lnTypeOfGross = 0
        lsSQL = Nothing
        llTMP = 0
        llFlag = 0
        AddResult = 0
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Loads the CUSTINFO setting into ShowCustomerInfo and creates the party/product information
    ''' object kept in CustInfoObject.
    ''' </summary>
    Public Sub asShowCutomerInformationVBNet()
        Dim pnWithoutGst As Integer
        Dim pnInformation As Integer
        Dim pnPrintColumn As Integer
        Dim lsstr As String = String.Empty
        lsstr = ""
        Dim inputValueData() As DataRow = GetParameter2DataTable("fieldname1='CUSTINFO'", False, 0, False)
        ' The value is read from the column named FiledValue2. Without a CUSTINFO row the string
        ' stays empty and all three settings stay 0.
        If inputValueData.Length > 0 Then lsstr = inputValueData(0)("FiledValue2").ToString()
        Dim NewAr() As String
        ' The setting needs at least three comma-separated parts. Val takes each part's leading
        ' number, so a non-numeric part becomes 0.
        If lsstr <> "" Then
            NewAr = Split(lsstr, ",")
            pnWithoutGst = Val(NewAr(0))
            pnInformation = Val(NewAr(1))
            pnPrintColumn = Val(NewAr(2))
        End If
        ' ReDim with bound 3 creates four slots, 0 to 3; only the first three are filled, as
        ' trimmed strings.
        ReDim ShowCustomerInfo(3)
        ShowCustomerInfo(0) = pnWithoutGst.ToString.Trim
        ShowCustomerInfo(1) = pnInformation.ToString.Trim
        ShowCustomerInfo(2) = pnPrintColumn.ToString.Trim

        ' Both branches construct the same class, so the DotNetVal test does not change the object
        ' created.
        If DotNetVal = "4.0" Then
            CustInfoObject = New pmsCommonNet4.pmsPartyProductInformation
        Else
            CustInfoObject = New pmsCommonNet4.pmsPartyProductInformation
        End If
        pnWithoutGst = Nothing
        lsstr = Nothing
        pnInformation = Nothing
        pnPrintColumn = Nothing
        NewAr = Nothing
    End Sub

    ''' <summary>
    ''' Starts Word through COM automation and returns the major version. Val keeps the leading
    ''' number of the version string, so "16.0" gives 16. If Word cannot be created, the error is
    ''' skipped and 0 is returned and shown.
    ''' </summary>
    Public Function asGetMSOfficeVersion() As Int16
        On Error Resume Next
        Dim Word As Object
        Dim Wordversion As Integer
        Word = CreateObject("Word.Application")
        Wordversion = Val(Word.Version())
        Word = Nothing
        asGetMSOfficeVersion = Wordversion
        ' The version is shown to the user each time the function is called.
        MsgBox("Office " & asGetMSOfficeVersion & "  Installed.")
    End Function

    ''' <summary>
    ''' Passes a menu entry to the shared xmlUtility writer together with the application folder,
    ''' the control panel's mshRecent grid and the main form name. asTP defaults to 1.
    ''' </summary>
    Public Sub asCreateFileForRecentUsedMenu(ByVal asMenuName As String, ByVal asMethodName As String, ByVal asMainForm As String, Optional ByVal asTP As Int16 = 1)
        On Error Resume Next
        Dim objPmsMethod As Object
        ' Both branches create the same xmlUtility class. The object is declared As Object, so the
        ' call below is late-bound, which Option Strict Off permits.
        If Val(DotNetVal) > 3.5 Then
            objPmsMethod = New pmsCommonNet4.xmlUtility
        Else
            objPmsMethod = New pmsCommonNet4.xmlUtility
        End If
        objPmsMethod.asWriteMostRecentFiles(asMenuName, asMethodName, My.Application.Info.DirectoryPath, Sk_FrmCpanel.mshRecent, asMainForm, asTP)

        objPmsMethod = Nothing

    End Sub

End Module
