' Supports an order-entry form: it lays the form out, looks up a product's rate from a stock
' column picked in a combo box, and fills a panel with stock figures for one product over a date
' window. RateCalculation checks the picked column through IsStockField before putting it into
' SQL. OrderFlashList combines DAO queries, a seek on pms.Mytable8 and the ReturnOpeningStock,
' ReturnIssueStock and ReturnReceiveStock helpers, writing each result to a label. It also sets
' the shared pms.cdt1 and pms.cdt2 window dates that those helpers receive. Every routine except
' IsStockField runs under On Error Resume Next, so a failing step is skipped and later steps still
' run.
#Region "Imports"
Imports PmsEssReport2Net4v2.PmsEssReports2
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports PmsRmAppNet4V2.PmsRmApp
Imports PmsEngToHinConverterNet4v2.DefaultClass

Imports PmsEssReportNet4v2.EssReports
Imports System.Reflection
Imports SD = System.Drawing.Imaging
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports PMSWNET.pmsDeclarations
Imports PMSWNET.pmsCore
Imports System.Net.Http
Imports System.IO.Compression
Imports PMSWNET.pmsVariables
Imports System.Management
Imports PMSWNET.JK_ModBarcode
#End Region

Partial Module Module15
#Region "Pending"

    Private Function CompanyOrderFormLoad(ByVal Form1001 As Form1001)
        On Error Resume Next
        Form1001.BackColor = Color.FromArgb(192, 192, 255)
        With Form1001.Command4
            .CausesValidation = False
        End With

        ' Gives the form the same size and position as MDIForm1, so it covers the parent window.
        Form1001.Width = pms.MDIForm1.Width
        Form1001.Height = pms.MDIForm1.Height
        Form1001.Top = pms.MDIForm1.Top
        Form1001.Left = pms.MDIForm1.Left

        dm_CompanyOrderInGridStructure(Form1001)
        Form1001.cmdAddlInfo.TabStop = False
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the picked column's value from the product's row with the highest pno2 among rows
    ''' where that column is above zero, or 0 when the column is unknown or no row qualifies. pmrp
    ''' is ByRef, so the caller's variable is overwritten with the combo text.
    ''' </summary>
    Public Function RateCalculation(ByRef pmrp As String, ByRef pn As Integer, ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim pmd As Integer
        Dim rsM As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pmprNo As Integer
        pmprNo = pn
        pmrp = Form1001.Combo3.Text
        pmd = 0
        Dim isField As Boolean = False
        ' The column name is put straight into the SQL text, so it is used only when it names a
        ' real field of the stock table.
        isField = IsStockField(pmrp)
        If isField Then
            rsM = pms.Db.OpenRecordset("select stock.*  from stock where pno1 = " & pmprNo.ToString.Trim & " and [" & pmrp & "] > 0 order by pno2 desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            pmd = 0
            If rsM.RecordCount > 0 Then
                rsM.MoveFirst()
                pmd = rsM.Fields(pmrp).Value
            End If
        End If

        RateCalculation = pmd

    End Function
    ''' <summary>
    ''' Matches ignore case, so "rate" finds a field named "RATE"; a null or empty name returns
    ''' False without reading the table.
    ''' </summary>
    Private Function IsStockField(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        For Each fld As Microsoft.Office.Interop.Access.Dao.Field In pms.Db.TableDefs("stock").Fields
            If String.Equals(fld.Name, name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' D holds the product number; the results appear in labels rather than in a return value.
    ''' </summary>
    Public Function OrderFlashList(ByRef D As Object, ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim pmpurdet As String = String.Empty, Value As Object
        Dim pminv As Object, rspur As Microsoft.Office.Interop.Access.Dao.Recordset, pmno As Double
        Dim pmsale As Microsoft.Office.Interop.Access.Dao.Recordset, pmstock As Double
        Dim pmsno As String = String.Empty, pmpno As Integer
        Dim lstock As Double, lsale As Double
        Dim lrcpt As Double, cn1 As ADODB.Connection = New ADODB.Connection

        cn1.Open(pms.ADOStrcnn)
        Form1001.Frame6.Visible = True
        Form1001.Frame6.Top = Form1001.Frame3.Top + Form1001.MSHFlexList.Height + 110
        Form1001.Frame6.Left = Form1001.Frame3.Left + 50
        ' Selects the index that the Seek further down depends on.
        pms.Mytable8.Index = "product1"
        pmpno = D
        Form1001.Label29.Text = pmpurdet
        pmstock = 0
        ' Current stock is the sum of the positive quantities; with no matching rows the sum is
        ' Null and pmstock stays 0.
        rspur = pms.Db.OpenRecordset("select sum(quantity) as ass  from stock where pno1 =" & LTrim(RTrim(Str(pmpno))) & " and quantity > 0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rspur.RecordCount > 0 Then
            If Not IsDBNull(rspur.Fields("asS").Value) Then
                pmstock = rspur.Fields("asS").Value
            End If
        Else
            pmstock = 0
        End If
        Form1001.Label20.Text = pmstock
        ' If the product is not found, min and max stay 0.
        pms.Mytable8.Seek("=", pmpno)
        Dim min As Double = 0
        Dim max As Double = 0
        If Not pms.Mytable8.NoMatch Then
            min = pms.Mytable8.Fields("minimum").Value
            max = pms.Mytable8.Fields("maximum").Value

        End If
        Form1001.Label21.Text = Format(Val(min), "#######0.00")
        Form1001.Label22.Text = Format(Val(max), "#######0.00")
        ' Shows how far stock is below maximum; for example, max 100 and stock 35 give "65.00".
        Form1001.Label23.Text = Format(Val(max - pmstock), "########0.00")
        Dim pdt1 As String
        pdt1 = Format(CDate(Form1001.Text2.Text), "dd/MM/yyyy")
        Dim fd As Date
        fd = CDate(Format(CDate(Form1001.MaskEdBox1.Text), "dd/MM/yyyy"))

        Dim nod As Integer
        nod = Val(Form1001.Text16.Text)
        If IsDBNull(fd) Then
            pms.cdt2 = CDate(pdt1)
        Else
            pms.cdt2 = fd
        End If
        ' The window ends at cdt2 and starts Text16 days earlier, or 30 days earlier when Text16
        ' is empty or not positive; for example, 10 gives a ten-day window.
        If nod > 0 Then
            pms.cdt1 = DateAdd(DateInterval.Day, -nod, pms.cdt2)
        Else
            pms.cdt1 = DateAdd(DateInterval.Day, -30, pms.cdt2)
        End If

        Dim pmope As Double
        pmope = 0
        pmope = ReturnOpeningStock(pmpno, pms.cdt1, cn1, "", "")

        Form1001.Label29.Text = pmope

        Dim pmsalebetw As Double
        pmsalebetw = 0
        pmsalebetw = 0
        ' Mid splits the dates' text, which it expects in dd/MM/yyyy form, and rebuilds it as
        ' MM-dd-yyyy inside # marks for an Access date literal. The query sums sold, free and
        ' replacement quantities for the product.
        pmsale = pms.Db.OpenRecordset("select sum(quantity+freequantity+repqty) as ss from saledetail where invno in (select sale.invno from sale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#)" & " and pno1= " & pmpno.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(pmsale.Fields("ss").Value) Then
            pmsalebetw = pmsale.Fields("ss").Value
        Else
            pmsalebetw = 0
        End If
        Form1001.Label27.Text = pmsalebetw
        lsale = pmsalebetw
        pmsalebetw = 0
        pmsalebetw = ReturnIssueStock(pmpno, pms.cdt1, pms.cdt2)

        ' Label30 shows how much the helper's issue total exceeds the sales total from the query.
        Form1001.Label30.Text = pmsalebetw - lsale
        lstock = pmsalebetw - lsale


        Dim pmrcpt As Double
        pmrcpt = 0
        pmrcpt = 0
        ' Sums billed, free and replaced quantities purchased in the same window.
        rspur = pms.Db.OpenRecordset("select sum(qtybilled+qtyfree+qtyrepl) as ss from purchasedetail where sno in (select purchase.sno from purchase where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#)" & " and pno1= " & pmpno.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(rspur.Fields("ss").Value) Then
            pmrcpt = rspur.Fields("ss").Value
        Else
            pmrcpt = 0
        End If
        Form1001.Label28.Text = pmrcpt
        lrcpt = pmrcpt
        pmrcpt = 0
        pmrcpt = ReturnReceiveStock(pmpno, pms.cdt1, pms.cdt2)
        ' For example, a helper total of 50 and purchases of 40 show 10.
        Form1001.Label31.Text = pmrcpt - lrcpt
        lrcpt = pmrcpt - lrcpt
        rspur = Nothing
        pmsale = Nothing
        pmstock = 0
        nod = 0
        fd = Nothing
        pdt1 = Nothing
        min = 0
        max = 0
        rspur = Nothing
        pmno = 0
        pmpurdet = Nothing
        pmpno = 0
        cn1 = Nothing
    End Function
#End Region

End Module
