' Recalculates the pricing fields of the current row of a DAO recordset for a given tax
' percentage, then saves the row. It sets the rate from the MRP, builds the discounts, gets the
' tax from pms.TaxCal, and derives the amount, net rate and net amount. The caller positions the
' recordset; the sub calls Edit and Update itself. A separate helper prefixes each name in a
' delimited list with a table name.
#Disable Warning BC42016 ' Conversion from 'Double' to 'Long' may lead to overflow.
#Disable Warning BC42016 ' Conversion from 'Double' to 'Integer' may lead to overflow.
#Disable Warning BC42016 ' Conversion from 'Double' to 'Single' may lead to overflow.
#Disable Warning BC42016 ' Conversion from 'String' to 'Double' may lead to overflow or precision errors.
#Disable Warning BC42016 ' Conversion from 'Single' to 'Double' may lead to overflow or precision errors.
#Disable Warning BC42016 ' Conversion from 'Integer' to 'String' may fail at runtime.
#Disable Warning BC42016 ' Conversion from 'Long' to 'String' may fail at runtime.
#Disable Warning BC42016 ' Conversion from 'String' to 'Integer' may lead to overflow.
#Disable Warning BC42016 ' Conversion from 'Date' to 'String' may fail at runtime.
#Disable Warning BC42016 ' Conversion from 'Object' to 'Double' may fail at runtime.
#Disable Warning BC42016 ' Conversion from 'Object' to 'Boolean' may fail at runtime.
#Disable Warning BC42016 ' Conversion from 'Object' to 'Integer' may fail at runtime.
Imports Microsoft.Office.Interop
Imports System.ServiceProcess
Imports ADODB
Imports System.Web
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Drawing.Imaging
Imports System.Web.Script.Serialization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json.Linq

Imports PmsGuidSourceNet4v2

Partial Module Sk_ModImportData

    ''' <summary>
    ''' jRsd must already sit on the row to change, with fields such as mrp, quantity, rate,
    ''' freequantity and the discount columns.
    ''' </summary>
    Public Sub jkDistributionReCal(ByRef jRsd As Access.Dao.Recordset, ByRef jktaxper As String, ByRef PPlan As String)
        On Error GoTo ErrHand
        Dim vTax As Double
        Dim vTaxFsch As Double
        Dim srate As Double
        Dim arate As Double
        Dim lstt As Double
        Dim dis As Double
        Dim vdis As Double
        Dim disper As Double
        Dim Tno As Integer
        Dim Tbno As String
        Dim vnetrate As Double
        Dim vamount As Double
        Dim vquantity As Double
        Dim freeqty As Double
        Dim vAmtR As Double
        Dim vexcise As Double
        Dim vamtexcise As Double
        Dim vrate As Double
        Dim vOrgTax As Double
        Dim lessby As Double
        Dim jmrpr As Double

        Dim vtax1 As Double
        Dim vOrgAmount As Double
        vtax1 = 0
        ' Edit must come before any field write; Update below commits the changes.
        jRsd.Edit()

        jRsd.Fields("taxper").Value = jktaxper
        jRsd.Fields("taxtype").Value = jktaxper

        ' The rate is replaced only when MrpInclusiveRate returns a positive value; otherwise the
        ' stored rate is kept.
        vtax1 = MrpInclusiveRate(Val(jRsd.Fields("mrp").Value), jktaxper)
        If vtax1 > 0 Then
            jRsd.Fields("rate").Value = vtax1
        End If


        ' The per-unit discount is multiplied by quantity, so DisQty 2 with quantity 5 gives
        ' discountRs 10. A zero clears the field to an empty string, which Val later reads as 0.
        If Val(jRsd.Fields("DisQty").Value) <> 0 Then
            jRsd.Fields("discountRs").Value = Val(jRsd.Fields("DisQty").Value) * Val(jRsd.Fields("quantity").Value)
        Else
            jRsd.Fields("discountRs").Value = ""
        End If

        vExcise = Val(jRsd.Fields("quantity").Value) * Val(jRsd.Fields("Excise").Value)
        vAmtR = Val(jRsd.Fields("quantity").Value) * Val(jRsd.Fields("rate").Value)
        ' The percentage discount applies to the amount net of excise. With quantity 10, rate 50,
        ' excise 5 and 10%, the result is (500 - 50) * 10 / 100 = 45.
        dis = Format((vAmtR - vExcise) * Val(jRsd.Fields("discountper").Value) / 100, "#########0.00")
        dis = dis + Val(jRsd.Fields("discountRs").Value) + Val(jRsd.Fields("DisForNet").Value)


        lessby = Val(jRsd.Fields("lessby").Value)
        If lessby > 0 Then
            ' lessby cuts the whole discount by a percentage, so 45 with lessby 20 becomes 36.
            dis = dis - dis * lessby / 100
        End If




        jRsd.Fields("discount").Value = Format(dis, "########0.00")

        jmrpr = Val(jRsd.Fields("DisForNet").Value) + Val(jRsd.Fields("discountRs").Value)

        ' Tax is computed only for a non-blank tax percentage; otherwise vTax stays 0. orgmrp is
        ' preferred over mrp when it is nonzero.
        If jktaxper.Trim.Length > 0 Then
            If Val(jRsd.Fields("orgmrp").Value) <> 0 Then
                vOrgAmount = Val(jRsd.Fields("orgmrp").Value)
            Else
                vOrgAmount = Val(jRsd.Fields("mrp").Value)
            End If

            vTax = pms.TaxCal(Val(jRsd.Fields("rate").Value), _
                  vOrgAmount, _
                  Val(jRsd.Fields("quantity").Value), _
                  Val(jRsd.Fields("freequantity").Value), _
                  Val(jRsd.Fields("discountper").Value), _
                  jktaxper, 0, 0, 0, jmrpr, _
                  Val(jRsd.Fields("orgrate").Value), 0, 0)
        End If
        jRsd.Fields("tax").Value = Format(vTax, "########0.00")

        jRsd.Fields("plantaxdis").Value = Format(vtaxfsch, "########0.00")
        jRsd.Fields("amount").Value = Format(vAmtR, "########0.00")

        Tno = Val(jRsd.Fields("pno1").Value)
        Tbno = jRsd.Fields("batchno").Value.ToString.Trim
        srate = Val(jRsd.Fields("rate").Value)
        vquantity = Val(jRsd.Fields("quantity").Value)
        freeqty = Val(jRsd.Fields("freequantity").Value)
        vamount = srate * vquantity
        disper = Val(jRsd.Fields("discountper").Value)
        vdis = Val(jRsd.Fields("discount").Value)
        ' The discount is rebuilt from the saved fields for the net-rate step, and lessby is not
        ' applied to it here.
        If disper <> 0 Then
            dis = Format((vamount - vexcise) * disper / 100, "########0.00")
            dis = Format(Val(dis), "#######0.00")
        Else
            vrate = 0
            dis = vrate
        End If
        If Not Val(jRsd.Fields("discountRs").Value) = 0 Or Not Val(jRsd.Fields("DisForNet").Value) = 0 Then
            dis = Format(Val(dis) + Val(jRsd.Fields("discountRs").Value) + Val(jRsd.Fields("DisForNet").Value), "#######0.00")
        End If
        ' The net rate spreads amount plus tax minus discount over paid and free units. For
        ' example, (500 + 25 - 45) / (10 + 2) = 40.
        arate = (vamount + vTax - dis) / (vquantity + freeqty)
        vnetrate = arate
        vnetrate = Val(vnetrate)
        jRsd.Fields("netrate").Value = Format(vnetrate, "#######0.00##")
        ' The net amount is taken from the formatted net rate, not from the unrounded total.
        jRsd.Fields("netamount").Value = Format(vnetrate * (vquantity + freeqty), "#######0.00")

        jRsd.Update(1, False)

        vnetrate = 0
        arate = 0
        srate = 0
        dis = 0
        vdis = 0
        disper = 0
        vamount = 0
        vquantity = 0
        freeqty = 0
        vAmtR = 0
        vtax = 0
        vtaxFsch = 0
        lstt = 0
        vexcise = 0
        vamtexcise = 0
        vrate = 0
        vOrgTax = 0
        lessby = 0
        vOrgAmount = 0
        Tbno = Nothing
        Tno = 0
        vtax1 = 0
        jmrpr = 0
        Exit Sub
' A failing statement is skipped and execution continues with the next one, so Update can still
' run with the fields set so far.
ErrHand:
        Resume Next
    End Sub
    ''' <summary>
    ''' Prefixes each delimited name with P_MTbl and a dot. For example, "a,b" with "," and "T"
    ''' gives "T.a,T.b".
    ''' </summary>
    Private Function ReBuildTabField(ByVal TabFld As Object, ByVal Delimiter As String, ByVal P_MTbl As Object)
        On Error Resume Next
        Dim i As Integer
        Dim xTable() As String
        Dim TabNames As String
        xTable = Split(TabFld, Delimiter)
        For i = 0 To UBound(xTable)
            ' Only the first name is added without a leading delimiter.
            If TabNames = "" Then '1st Table Name
                TabNames = P_MTbl & "." & xTable(i)
            Else
                TabNames = TabNames & Delimiter & P_MTbl & "." & xTable(i)
            End If
        Next i
        ReBuildTabField = TabNames
        i = 0
        Erase xTable
        TabNames = ""
    End Function


End Module
