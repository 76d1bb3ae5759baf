' Opens a product picker for stock release, limited to products on hold up to the date typed in
' Text6 that still have unreleased quantity or no release by that date. The held-product query is
' run once only to test whether it returns rows, and if it is empty the picker lists every product
' instead. Either way TextPrd and Text70 go to Sk_MultiColSelectionWindow and then to
' SK_Strvalidate.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module3109
    Public Sub SA_ProductSelectionWindow_StockRelease(ByRef myform As Object) 'This is For Selection Window of the Product StockRelease
        On Error Resume Next
        Dim Col_Str_Width, Col_WD_UnderLine As String
        Dim Sqltmp As String = ""
        Dim Sqltmp_Filter As String = ""
        Dim ValidationStr As String
        Dim ValidationRecordset As New ADODB.Recordset
        Dim SqlStr As String = ""
        Dim RecStock As New ADODB.Recordset
        Dim HoldDate As Date


        ' Text6 is read as day in characters 1-2, month in 4-5 and year in the last four, so
        ' "05/03/2024" becomes "2024-03-05" before implicit conversion to Date.
        HoldDate = Right(myform.Text6.Text, 4) & "-" & Mid(myform.Text6.Text, 4, 2) & "-" & Left(myform.Text6.Text, 2)
        ' A product qualifies if a hold on or before the date shows more held than released
        ' quantity, or if no release dated on or before it exists, with dates in #MM/dd/yyyy#
        ' literal form.
        Sqltmp_Filter = "SELECT HoldDetail.Pno1 FROM (HoldDetail INNER JOIN Hold ON HoldDetail.InvNo=Hold.InvNo) LEFT JOIN releasedetail ON holddetail.pno1 = releasedetail.pno1 WHERE (Hold.InvDate<=#" & Format(HoldDate, "MM/dd/yyyy") & "# and (holddetail.quantity  - releaseDetail.quantity )  > 0) or  Hold.InvDate<=#" & Format(HoldDate, "MM/dd/yyyy") & "# and holddetail.pno1 not in (select releasedetail.pno1 from releasedetail left join release on releasedetail.invno = release.invno where release.invdate <=#" & Format(HoldDate, "MM/dd/yyyy") & "#) GROUP BY holddetail.pno1"
        Sqltmp = "Select distinct holddetail.pno1,product.pname,product.pno,(product.pack1 & 'X' & product.pack2) as PACKING,party.pname,product.groupname,product.purchasetax,product.saletax from (((holddetail INNER JOIN Hold ON holddetail.InvNo=hold.InvNo) LEFT JOIN Product ON holddetail.pno1=product.pno1) LEFT JOIN Party ON Product.company=Party.pcode) WHERE hold.InvDate<=#" & Format(HoldDate, "MM/dd/yyyy") & "# And holddetail.pno1 in ( " & Sqltmp_Filter & " ) order by product.pname asc"
        ValidationStr = ""
        Col_Str_Width = ""
        Col_WD_UnderLine = ""
        ' The three comma lists line up by position, eight entries each, matching the eight
        ' selected columns.
        ValidationStr = "NO.,PRODUCT NAME,P.NO.,PACKING,COMPANY,GROUP,P.TAX,S.TAX"
        Col_Str_Width = "900,3500,900,1050,2300,1500,1000,1000"
        Col_WD_UnderLine = "7,1,7,1,1,1,7,7"
        If RecStock.State = 1 Then RecStock.Close()
        RecStock.Open(Sqltmp, G_Con, CursorTypeEnum.adOpenStatic)
        ' No qualifying held product falls back to the full product list.
        If (RecStock.EOF) Then

            SqlStr = "SELECT Product.PNo1,Product.Pname,Product.PNo, (Product.Pack1 & 'X' & Product.Pack2) as Packing,Party.pname,Product.GroupName, Product.PurchaseTax,Product.SaleTax FROM Product LEFT JOIN Party ON Product.Company=Party.Pcode Order by Product.PName asc" 'For Product
            Sk_ModSelection.Sk_MultiColSelectionWindow(myform.TextPrd, SqlStr, G_Con, myform.Text70, ValidationStr, Col_Str_Width, Col_WD_UnderLine, 1, 1, Nothing, "PRODUCT LIST FOR SELECTION", 1, 1, SqlStr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(myform.TextPrd, myform.Text70, "PNo1", "PName", "Product", G_Con, "")

        Else
            ' SqlStr is still empty here, in the slot where the fallback branch passes its query.
            Sk_ModSelection.Sk_MultiColSelectionWindow(myform.TextPrd, Sqltmp, G_Con, myform.Text70, ValidationStr, Col_Str_Width, Col_WD_UnderLine, 1, 1, Nothing, "PRODUCT LIST FOR SELECTION", 1, 1, SqlStr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(myform.TextPrd, myform.Text70, "PNo1", "PName", "Product", G_Con, "")
        End If
        Sqltmp = Nothing
        Sqltmp_Filter = Nothing
        If Not RecStock Is Nothing Then RecStock.Close()
        RecStock = Nothing
        SqlStr = Nothing
        HoldDate = Nothing
        ValidationStr = Nothing
        Col_Str_Width = Nothing
        Col_WD_UnderLine = Nothing
    End Sub
End Module
