' Fills a purchase challan form's purchase, trade, sale and inst rate boxes by scaling rates from
' a product's stock rows to an MRP, and loads the form's account and payment-type lists. Stock
' rows for the product are read with the highest pno2 first, and each rate is taken from the first
' row that yields a positive value for it. Rates still zero fall back to the product record in
' Mytable8, which is positioned with Seek on its product index. The procedures share the
' recordsets Db, mytemp, Mytable8 and Mytable3, and On Error Resume Next lets every step continue
' past failures.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Linq
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Transactions
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Management
Partial Module Module1500
    Public pmsessgballChallan As pmsEssGbNetAll = New pmsEssGbNetAll
    Public PurchaseChaValidateForConv As Boolean = False
    Public multiDiscountPurCha As Integer

    ''' <summary>
    ''' Rescales each stored rate by the ratio of the MRP typed in Text23 to the row's own MRP. For
    ''' example, a row with mrp 100 and purchaserate 80 and a typed MRP of 120 gives 80 * 120 / 100
    ''' = 96.
    ''' </summary>
    Sub MrpToOtherRatePurCha(ByRef myform As Form21)
        On Error Resume Next
        Dim PurchaseRate, Traderate, SaleRate, InstRate, ActualRate, MrpRate As Double
        Dim cod1 As String
        Dim codno1 As Integer
        Dim MyRate As Double

        Mytable8.Index = "product1"
        PurchaseRate = 0
        Traderate = 0
        SaleRate = 0
        InstRate = 0
        ActualRate = 0
        cod1 = myform.TextPrd.Text
        If cod1 = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        Else
            codno1 = Val(myform.TextPrd.AccessibleDescription)
            MyRate = Val(myform.Text23.Text)
            ' A non-positive MRP only shows a warning and does not stop the procedure. With an MRP
            ' of 0, every scaled rate is 0, so each box falls back to the product-table value.
            If MyRate <= 0 Then
                MsgBox("Please Check The MRP")
            End If

            mytemp = Db.OpenRecordset("select stock.*  from stock where pno1 = " & codno1 & " order by pno2 desc", Access.Dao.RecordsetTypeEnum.dbOpenDynaset,,)
            If mytemp.RecordCount > 0 Then mytemp.MoveFirst()
            Do While Not mytemp.EOF
                ' Rows with an mrp of zero are skipped because that mrp is the divisor in the
                ' scaling.
                If mytemp.Fields("mrp").Value > 0 Then
                    ' For PurRateStyle 2 or 3, ActualRate is used as the base when it is positive.
                    ' Even then, the row is used only if purchaserate is also positive.
                    If GetParameterDataTable("PurRateStyle", False, 0) = 2 Or GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                        If mytemp.Fields("ActualRate").Value > 0 Then
                            If mytemp.Fields("purchaserate").Value > 0 And PurchaseRate = 0 Then PurchaseRate = (mytemp.Fields("ActualRate").Value * MyRate) / mytemp.Fields("mrp").Value
                        Else
                            If mytemp.Fields("purchaserate").Value > 0 And PurchaseRate = 0 Then PurchaseRate = (mytemp.Fields("purchaserate").Value * MyRate) / mytemp.Fields("mrp").Value
                        End If
                    Else
                        If mytemp.Fields("purchaserate").Value > 0 And PurchaseRate = 0 Then PurchaseRate = (mytemp.Fields("purchaserate").Value * MyRate) / mytemp.Fields("mrp").Value
                    End If

                    If mytemp.Fields("traderate").Value > 0 And Traderate = 0 Then Traderate = (mytemp.Fields("traderate").Value * MyRate) / mytemp.Fields("mrp").Value
                    If mytemp.Fields("salerate").Value > 0 And SaleRate = 0 Then SaleRate = (mytemp.Fields("salerate").Value * MyRate) / mytemp.Fields("mrp").Value
                    If mytemp.Fields("instrate").Value > 0 And InstRate = 0 Then InstRate = (mytemp.Fields("instrate").Value * MyRate) / mytemp.Fields("mrp").Value
                End If
                mytemp.MoveNext()
            Loop

            ' Positions Mytable8 on the product so that the Else branches below can read its
            ' stored rates.
            Mytable8.Seek("=", codno1,,,,,,,,,,,,)
            ' A scaled rate replaces a box only when that box already holds a positive value.
            ' Otherwise the box gets the product table's unscaled rate.
            If PurchaseRate > 0 And Val(myform.Text8.Text) > 0 Then
                myform.Text8.Text = DecimalUpto24Num(PurchaseRate)
            Else
                myform.Text8.Text = DecimalUpto24Num(Mytable8.Fields("purchaserate").Value)
            End If
            If Traderate > 0 And Val(myform.Text4.Text) > 0 Then
                myform.Text4.Text = DecimalUpto24Num(Traderate)
            Else
                myform.Text4.Text = DecimalUpto24(Mytable8.Fields("traderate").Value)
            End If
            If SaleRate > 0 And Val(myform.Text18.Text) > 0 Then
                myform.Text18.Text = DecimalUpto24Num(SaleRate)
            Else
                myform.Text18.Text = DecimalUpto24Num(Mytable8.Fields("salerate").Value)
            End If
            If InstRate > 0 And Val(myform.Text16.Text) > 0 Then
                myform.Text16.Text = DecimalUpto24Num(InstRate)
            Else
                myform.Text16.Text = DecimalUpto24Num(Mytable8.Fields("instrate").Value)
            End If
        End If
    End Sub
    Function FreeCalPurchaseCha(ByRef myform As Form21)
        On Error Resume Next
        Dim cod1 As String

        cod1 = myform.TextPrd.Text
        If cod1 = "" Then
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Takes the MRP and rates from the first stock row that has any positive MRP or rate, and uses
    ''' that row's mrp as the target MRP. When there are no stock rows at all, the MRP comes from
    ''' the product record.
    ''' </summary>
    Sub MrpToOtherRatePurFirstCha(ByRef myform As Form21)
        On Error Resume Next
        Dim PurchaseRate, Traderate, SaleRate, InstRate, ActualRate, MrpRate As Double
        Dim cod1 As String
        Dim codno1 As Integer
        Dim CMrpRate As Double
        Mytable8.Index = "PRODUCT1"

        PurchaseRate = 0
        Traderate = 0
        SaleRate = 0
        InstRate = 0
        ActualRate = 0
        cod1 = myform.TextPrd.Text
        If cod1 = "" Then
            Exit Sub
        End If
        codno1 = Val(myform.TextPrd.AccessibleDescription)

        mytemp = Db.OpenRecordset("select ActualRate,purchaserate,mrp,traderate,salerate,instrate from stock where pno1 = " & codno1 & " order by pno2 desc", Access.Dao.RecordsetTypeEnum.dbOpenDynaset,,)
        If mytemp.RecordCount > 0 Then
            mytemp.MoveFirst()
            Do While Not mytemp.EOF
                If mytemp.Fields("mrp").Value > 0 Or mytemp.Fields("purchaserate").Value > 0 Or mytemp.Fields("salerate").Value > 0 Or mytemp.Fields("traderate").Value > 0 Or mytemp.Fields("instrate").Value > 0 Then
                    CMrpRate = mytemp.Fields("mrp").Value
                    ' The same PurRateStyle rule applies here: styles 2 and 3 prefer a positive
                    ' ActualRate over purchaserate.
                    If GetParameterDataTable("PurRateStyle", False, 0) = 2 Or GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                        If mytemp.Fields("ActualRate").Value > 0 Then
                            PurchaseRate = mytemp.Fields("ActualRate").Value
                        Else
                            PurchaseRate = mytemp.Fields("purchaseRate").Value
                        End If
                    Else
                        PurchaseRate = mytemp.Fields("purchaserate").Value
                    End If

                    Traderate = mytemp.Fields("traderate").Value
                    SaleRate = mytemp.Fields("salerate").Value
                    InstRate = mytemp.Fields("instrate").Value
                    ' Leaving the loop keeps mytemp on the chosen row, so the second loop starts
                    ' from that row.
                    Exit Do
                End If
                mytemp.MoveNext()
            Loop
        Else
            Mytable8.Seek("=", codno1)
            If Not Mytable8.NoMatch Then
                CMrpRate = Format(Mytable8.Fields("mrp").Value, "########0.00")
            End If
        End If
        ' Fills only the rates that were zero in the chosen row, scaling them from later rows to
        ' CMrpRate. For example, with a chosen mrp of 50, a later row with mrp 40 and salerate 36
        ' gives 36 * 50 / 40 = 45. When the recordset is empty, EOF is already true and this loop
        ' does nothing.
        Do While Not mytemp.EOF
            If mytemp.Fields("mrp").Value > 0 Then
                If mytemp.Fields("purchaserate").Value > 0 And PurchaseRate = 0 Then PurchaseRate = (mytemp.Fields("purchaserate").Value * CMrpRate) / mytemp.Fields("mrp").Value
                If mytemp.Fields("traderate").Value > 0 And Traderate = 0 Then Traderate = (mytemp.Fields("traderate").Value * CMrpRate) / mytemp.Fields("mrp").Value
                If mytemp.Fields("salerate").Value > 0 And SaleRate = 0 Then SaleRate = (mytemp.Fields("salerate").Value * CMrpRate) / mytemp.Fields("mrp").Value
                If mytemp.Fields("instrate").Value > 0 And InstRate = 0 Then InstRate = (mytemp.Fields("instrate").Value * CMrpRate) / mytemp.Fields("mrp").Value
            End If
            mytemp.MoveNext()
        Loop

        ' The MRP box is rewritten with the chosen MRP, formatted to two decimals.
        myform.Text23.Text = Format(CMrpRate, "########0.00")
        ' This is the last fallback: any rate still zero is scaled from the product record. It
        ' runs only when that record's mrp is positive, which keeps the division defined.
        If Mytable8.Fields("mrp").Value > 0 Then
            If PurchaseRate = 0 Then PurchaseRate = (Mytable8.Fields("purchaserate").Value * CMrpRate) / Mytable8.Fields("mrp").Value
            If Traderate = 0 Then Traderate = (Mytable8.Fields("traderate").Value * CMrpRate) / Mytable8.Fields("mrp").Value
            If SaleRate = 0 Then SaleRate = (Mytable8.Fields("salerate").Value * CMrpRate) / Mytable8.Fields("mrp").Value
            If InstRate = 0 Then InstRate = (Mytable8.Fields("instrate").Value * CMrpRate) / Mytable8.Fields("mrp").Value
        End If

        myform.Text8.Text = DecimalUpto24Num(PurchaseRate)
        myform.Text4.Text = DecimalUpto24Num(Traderate)
        myform.Text18.Text = DecimalUpto24Num(SaleRate)
        myform.Text16.Text = DecimalUpto24Num(InstRate)

    End Sub
    ''' <summary>
    ''' Loads Combo4 with every account of accounttype 2, showing the trimmed name, four spaces,
    ''' then the trimmed code. It then resets Combo9 to the Cash and Credit choices, with Credit
    ''' preselected.
    ''' </summary>
    Public Sub P_CompAddCha(ByRef myform As Form21)
        On Error Resume Next
        myform.Combo4.Items.Clear()
        If Mytable3.RecordCount > 0 Then Mytable3.MoveFirst()
        Do While Not Mytable3.EOF
            ' Only accounts of type 2 are listed. The combined name-and-code text is what the user
            ' picks from.
            If Mytable3.Fields("accounttype").Value = 2 Then
                myform.Combo4.Items.Add((Mytable3.Fields("pname").Value.ToString.Trim) & "    " & (Mytable3.Fields("pcode").Value.ToString.Trim))
            End If
            Mytable3.MoveNext()
            If Mytable3.EOF Then Exit Do
        Loop

        myform.Combo9.Items.Clear()
        myform.Combo9.Items.Add("Cash")
        myform.Combo9.Items.Add("Credit")
        myform.Combo9.Text = "Credit"
    End Sub
End Module
