' Splits an order amount into two parts using a scheme matched by product and date, and scales a
' stock sale rate to a newly entered MRP. Both routines read and write text boxes on a late-bound
' form passed in, and query the shared DAO database through pms.Db. On Error Resume Next in each
' means a failing step is skipped and the routine carries on.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks
Imports PmsGuidSourceNet4v2
Imports pms = ELDETRO.Module1
Imports pmsEssGbNet = ELDETRO.Module36
Imports ELDETRO.Module53
Imports Vb = Microsoft.VisualBasic

Partial Module Module333
    Public usePackFromShop As Boolean
    Public pmsessgballPack As New pmsEssGbNetAll

    Public Sub DistributionSchemeChangeOrder_SP(ByRef myform As Object)
        On Error Resume Next
        Dim b As Double
        Dim s As Double
        Dim SCHEME2 As Integer, SCHeme1 As Integer, Amt As Double
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim p As String = String.Empty

        pms.Mytable8.Index = "product1"

        Amt = Val(myform.Text23.Text)
        Dim PNO As Integer
        Dim bbz As Date
        ' When the shared flag is 100, none of the split logic runs and only the local reset at
        ' the end happens.
        If pms.flag <> 100 Then
            p = myform.TextPrd.Text
            If p = "" Then Exit Sub
            PNO = Val(myform.TextPrd.AccessibleDescription)
            Dim PNOon As Integer, pnooff As Integer
            If DateFormatDll.Module1.IsMaskDateBlank(myform.Text6) = True Then Exit Sub
            ' A positive value in Text41 stops the split, leaving both amount fields as they were.
            If Val(myform.Text41.Text) > 0 Then Exit Sub
            bbz = myform.Text6.Text
            rs = Nothing
            Dim tmpstr1 As String = String.Empty
            ' Takes characters 4-5, 1-2 and 7-10 of the date text, so a date shown as 25/12/2023
            ' becomes the Access literal #12-25-2023#. A scheme matches when the date falls inside
            ' its range, when either bound is null, or when both are null. The highest orderby
            ' comes first.
            tmpstr1 = "select scheme.* from scheme where ((#" & Mid(CStr(bbz), 4, 2) & "-" & Mid(CStr(bbz), 1, 2) & "-" & Mid(CStr(bbz), 7, 4) & "# between from and to) or (#" & Mid(CStr(bbz), 4, 2) & "-" & Mid(CStr(bbz), 1, 2) & "-" & Mid(CStr(bbz), 7, 4) & "# <= to and from=null) or (#" & Mid(CStr(bbz), 4, 2) & "-" & Mid(CStr(bbz), 1, 2) & "-" & Mid(CStr(bbz), 7, 4) & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & PNO.ToString.Trim & " order by orderby desc "
            rs = pms.Db.OpenRecordset(tmpstr1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                PNOon = rs.Fields("pnoon").Value
                pnooff = rs.Fields("pnofrom").Value
                ' Only the first matching scheme is checked. A scheme whose pnofrom differs from
                ' pnoon blocks entry completely.
                If PNOon <> pnooff Then
                    MsgBox("Order Quantity Can Not Be Entered Because Of Scheme !!!")
                    Exit Sub
                End If
            Else
                ' With no matching scheme, the amount is written back and the second field is
                ' cleared.
                myform.Text23.Text = Amt
                myform.Text19.Text = ""
                Exit Sub
            End If
            If IsDBNull(rs.Fields("scheme1").Value) = False Then
                SCHeme1 = rs.Fields("scheme1").Value
            Else
                SCHeme1 = 0
            End If
            If IsDBNull(rs.Fields("scheme2").Value) = False Then
                SCHEME2 = rs.Fields("scheme2").Value
            Else
                SCHEME2 = 0
            End If

            PNOon = rs.Fields("pnoon").Value
            pnooff = rs.Fields("pnofrom").Value
            ' The amount is split in the ratio scheme1 to scheme2. For example, scheme1 = 10,
            ' scheme2 = 1 and Amt = 110 give s = 100 and b = 10.
            If PNOon = pnooff Then
                s = (SCHeme1 / (SCHeme1 + SCHEME2)) * Amt
                b = Amt - s
                ' Whole results are written as they are. Fractional ones are formatted to two
                ' decimals.
                If Math.Round(s) = s Then

                    myform.Text23.Text = s
                Else
                    myform.Text23.Text = Format(s, "#########.00")
                End If

                If Math.Round(b) = b Then

                    myform.Text19.Text = b
                Else
                    myform.Text19.Text = Format(b, "#########.00")
                End If

            Else
            End If

        End If
        b = Nothing
        s = Nothing
        SCHEME2 = Nothing
        SCHeme1 = Nothing
        Amt = Nothing

        rs = Nothing
        p = Nothing
        PNO = Nothing
        bbz = Nothing
    End Sub
    Sub MrpToOtherRateDistribution_SP(ByRef myform As Object)
        On Error Resume Next
        Dim rsstockdetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim PNO As Integer
        Dim ProductName As String = String.Empty
        Dim DisRate As Double
        Dim MRP As Double = 0
        DisRate = 0
        ProductName = myform.TextPrd.Text
        If ProductName = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        PNO = Val(myform.TextPrd.AccessibleDescription)

        MRP = Val(myform.Text43.Text)
        If MRP <= 0 Then
            MsgBox("Please First Enter The MRP")
            myform.Text43.Focus()
            Exit Sub
        End If
        ' Stock rows for the product come newest pno2 first, so the latest batch is tried first.
        rsstockdetail = pms.Db.OpenRecordset("select stock.mrp,stock.salerate  from stock where pno1 = " & PNO.ToString.Trim & " order by pno2 desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsstockdetail.RecordCount > 0 Then
            rsstockdetail.MoveFirst()
        End If
        Do Until rsstockdetail.EOF
            If rsstockdetail.Fields("mrp").Value > 0 Then
                ' The DisRate = 0 test means only the first row with positive mrp and salerate
                ' sets the rate. For example, salerate 80, mrp 100 and an entered MRP of 150 give
                ' 120. If no row qualifies, the rate stays 0.
                If rsstockdetail.Fields("salerate").Value > 0 And DisRate = 0 Then
                    DisRate = (rsstockdetail.Fields("salerate").Value * MRP) / rsstockdetail.Fields("mrp").Value

                End If
            End If
            rsstockdetail.MoveNext()
        Loop
        myform.Text8.Text = DisRate
        ' The raw rate is then rewritten through DecimalUpto24 for display.
        myform.Text8.Text = pms.DecimalUpto24(myform.Text8)
        rsstockdetail = Nothing

        PNO = Nothing
        ProductName = Nothing
        DisRate = Nothing
        MRP = Nothing

    End Sub

End Module
