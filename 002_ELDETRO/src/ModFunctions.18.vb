' Helpers for stock-tax valuation, operator rights checks and a report preview, all built on ADO
' recordsets and the shared globals LoginOperator, G_Con, ADOStrcnn and WArea. The tax routine
' walks an ordered recordset of tax components, so each row can build on amounts from earlier
' rows. The rights routines read the current operator's row in the Operator table and either zero
' a key code or return a permission flag. The preview binds several recordsets to a Crystal report
' and its subreports, shows it modally, and then tidies up report files. Most routines use On
' Error Resume Next, so a failing step is skipped and leaves whatever value was last set.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Win32
Imports pmsCommon4
Imports pmsRm4
Imports System.Threading.Thread
Imports System.IO
Imports System.Drawing.Printing
Imports System.Management
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.JsonConvert


Partial Module ModFunctions

    ''' <summary>
    ''' Walks the tax-component rows in order and returns the summed tax, formatted to two decimals.
    ''' Example: P_CLQ=10, P_TXRATE=50, row 1 Percent=5 with TaxOnRate "1" gives base 500 and tax
    ''' 25.00; row 2 Percent=2 with TaxSur=2 uses the running 25 as its base, adding 0.50 for a
    ''' total of "25.50".
    ''' </summary>
    Public Function Sk_StockClTax_100909(ByRef rsD2 As Recordset, ByRef P_CLQ As Object, ByRef P_CLF As Object, ByRef P_TXRATE As Object, ByRef P_TXMRP As Object) As Object 'ADDED ON 100909 FOR CLOSING STOCK VALUE
        On Error Resume Next
        'ADDED ON 100909 FOR CLOSING STOCK VALUE
        rsD2.MoveFirst()
        ' ValClSt carries the previous row's tax amount into the next pass, where the afterbefore
        ' rule can subtract it.
        Dim ValClSt, PerWthlessAmt As Object
        Dim VattoClose, Taxvalue, LessPerOnAmt, TaxPartValue, LessPerOnTaxVal, TaxValueLoopBack, TaxOnValue, RetTaxPartValue As Object
        RetTaxPartValue = 0
        Do While Not rsD2.EOF
            ' The quantity base and the per-row deductions are reset for every row, so only
            ' RetTaxPartValue and ValClSt survive between rows.
            VattoClose = Val(P_CLQ)
            TaxOnValue = Val(P_CLF)
            TaxPartValue = 0
            LessPerOnTaxVal = 0
            If rsD2.Fields("Percent").Value <> "" Then PerWthlessAmt = rsD2.Fields("Percent").Value Else PerWthlessAmt = 0
            If rsD2.Fields("LessPerOnAmt").Value <> "" Then LessPerOnAmt = Format(rsD2.Fields("LessPerOnAmt").Value, "########0.00") Else LessPerOnAmt = 0
            If rsD2.Fields("TaxonFree").Value = True Then
                VattoClose = Val(VattoClose) + Val(TaxOnValue)
            End If
            ' Clears the running total, so earlier rows are neither compounded into this row's
            ' base nor counted in the returned sum.
            If rsD2.Fields("CalculateOn").Value = "2" And rsD2.Fields("TaxSur").Value = "1" Then
                RetTaxPartValue = 0
            End If
            If rsD2.Fields("TaxOnRate").Value = "1" Then
                Taxvalue = Val(VattoClose) * Val(P_TXRATE)
            End If
            If rsD2.Fields("TaxOnRate").Value = "2" Then
                Taxvalue = Val(VattoClose) * Val(P_TXMRP)
            End If

            ' Backs the tax out of a tax-inclusive MRP. Example: quantity 1, MRP 105, Percent 5
            ' gives 105/105*100 = 100.
            If rsD2.Fields("TaxOnRate").Value = "3" Then
                Taxvalue = Val(VattoClose) * Val(P_TXMRP) / (100 + Val(PerWthlessAmt)) * 100
            End If
            ' A percentage abatement on the base. Example: base 100 with LessPerOnAmt 30 deducts
            ' 30.00, leaving 70.
            If Val(LessPerOnAmt) > 0 Then
                LessPerOnTaxVal = (Val(Taxvalue) * Val(LessPerOnAmt)) / 100
                LessPerOnTaxVal = Format(Val(LessPerOnTaxVal), "########0.00")
            End If
            Taxvalue = Val(Taxvalue) - Val(LessPerOnTaxVal)
            If rsD2.Fields("afterbefore").Value = 1 And rsD2.Fields("TaxOnRate").Value = "1" Then
                Taxvalue = Val(Taxvalue) - Val(ValClSt)
            End If
            ' Adding the running total makes later components compound on the tax already
            ' computed.
            Taxvalue = Val(Taxvalue) + Val(RetTaxPartValue)
            ' A TaxSur value of 2 replaces the base entirely with the accumulated tax, so the row
            ' works as a surcharge on earlier tax.
            If rsD2.Fields("TaxSur").Value = 2 Then
                Taxvalue = RetTaxPartValue
            End If
            ' Each row's amount is rounded to two decimals before it is accumulated, so the total
            ' is a sum of rounded parts.
            ValClSt = (Val(Taxvalue) * Val(PerWthlessAmt)) / 100
            ValClSt = Format(Val(ValClSt), "########0.00")
            RetTaxPartValue = Val(RetTaxPartValue) + Val(ValClSt)
            rsD2.MoveNext()
        Loop
        Sk_StockClTax_100909 = Format(Val(RetTaxPartValue), "########0.00")
        'ADDED ON 100909 FOR CLOSING STOCK VALUE
    End Function
    ''' <summary>
    ''' Scales inches by a fixed 196 per inch. Example: 1.5 gives 294.
    ''' </summary>
    Function Sk_ConvInchtoPixel(ByRef P_Inch As Object) As Object
        ' INITIALISATION FOR FUNCTION
        On Error Resume Next
        ' BEGIN OF FUNCTION
        Sk_ConvInchtoPixel = Val(P_Inch) * 196
    End Function
    ''' <summary>
    ''' Returns KeyCode unchanged, or 0 to suppress the key, based on the current operator's rights
    ''' and the tag of the form's action button.
    ''' </summary>
    Public Function Sk_RightsKeyValidate(ByRef P_Frm As Object, ByRef KeyCode As Object, Optional ByRef P_LastModify As Boolean = False) As Object

        ' INITIALISATION FOR FUNCTION
        On Error Resume Next
        ' BEGIN OF FUNCTION
        Dim Lbtn, P_Btn As Object
        ' Only buttons directly inside a top-level Panel or GroupBox are examined, and the first
        ' Accept, Modify or Delete button found supplies the tag.
        P_Btn = Nothing
        For Each Ctrl0 As Windows.Forms.Control In P_Frm.Controls
            If TypeOf Ctrl0 Is Windows.Forms.Panel Or TypeOf Ctrl0 Is Windows.Forms.GroupBox Then
                For Each ctrl As Windows.Forms.Control In Ctrl0.Controls
                    If TypeOf ctrl Is Windows.Forms.Button Then
                        If ctrl.Text = "&Accept" Or ctrl.Text = "&Modify" Or ctrl.Text = "&Delete" Or ctrl.Text = "Accept" Or ctrl.Text = "Modify" Or ctrl.Text = "Delete" Then
                            P_Btn = ctrl.Tag
                            ' This leaves only the inner loop; the check below stops the outer
                            ' loop once a tag has been found.
                            Exit For
                        End If
                    End If
                Next
            End If
            If P_Btn <> Nothing Then
                Exit For
            End If
        Next
        Lbtn = KeyCode
        Dim rsUser As Recordset = New Recordset
        ' Doubling single quotes keeps an apostrophe in the operator name from breaking the SQL
        ' literal.
        rsUser.Open("Select * From Operator Where Ltrim(Rtrim(UserName)) = '" & Replace(LTrim(RTrim(LoginOperator)), "'", "''") & "'", G_Con, 3)
        ' Without ViewRecords, a Modify-tagged form has its navigation keys PageUp, PageDown, F2,
        ' Up and Down suppressed.
        If rsUser.Fields("ViewRecords").Value = False Then
            If InStr(P_Btn, "Modify") > 0 Then
                If KeyCode = System.Windows.Forms.Keys.PageUp Then
                    Lbtn = 0
                End If
                If KeyCode = System.Windows.Forms.Keys.PageDown Then
                    Lbtn = 0
                End If
                If KeyCode = System.Windows.Forms.Keys.F2 Then
                    Lbtn = 0
                End If
                If KeyCode = System.Windows.Forms.Keys.Up Then
                    Lbtn = 0
                End If
                If KeyCode = System.Windows.Forms.Keys.Down Then
                    Lbtn = 0
                End If
            End If
        End If
        ' Lastmodify blocks F2 and is also reported back to the caller through the ByRef
        ' P_LastModify flag.
        If rsUser.Fields("Lastmodify").Value = True Then
            If KeyCode = System.Windows.Forms.Keys.F2 Then
                Lbtn = 0
            End If
            P_LastModify = True
        End If
        ' On an Entry-tagged form, Insert is suppressed for every operator.
        If InStr(P_Btn, "Entry") > 0 Then
            If KeyCode = System.Windows.Forms.Keys.Insert Then
                Lbtn = 0
            End If
        End If
        rsUser.Close()
        Sk_RightsKeyValidate = Lbtn
        ' END OF FUNCTION
    End Function
    ''' <summary>
    ''' Returns True when the operator has no Lastmodify restriction. With the restriction, it
    ''' returns True only when P_Date equals the latest P_Dfd value in P_Tbl. An empty P_Date or an
    ''' unknown operator gives False.
    ''' </summary>
    Public Function Sk_DateWiseRights(ByVal P_Operator As Object, ByVal P_Tbl As Object, ByVal P_Dfd As Object, ByVal P_Date As Object, ByVal P_Frm As Object, ByVal P_Con As Connection) As Boolean
        ' INITIALISATION FOR FUNCTION
        On Error Resume Next
        ' BEGIN OF FUNCTION
        Dim L_Rc, L_Mdt As Object
        Dim L_OpRs As New Recordset
        Sk_DateWiseRights = False
        ' The table and column names are concatenated into the SQL as given, so callers must pass
        ' real identifiers.
        L_OpRs.Open("Select Max(" & P_Dfd & ") As Mdt From " & P_Tbl & "", P_Con, 2)
        If L_OpRs.Fields("Mdt").Value <> "" Then
            L_Mdt = L_OpRs.Fields("Mdt").Value
        Else
            L_Mdt = ""
        End If
        L_OpRs.Close()
        If LTrim(RTrim(P_Date)) <> "" Then
            L_OpRs.Open("Select * From Operator Where Ltrim(Rtrim(Username)) = '" & Replace(LTrim(RTrim(P_Operator)), "'", "''") & "'", P_Con, 3)
            L_Rc = L_OpRs.RecordCount
            If L_Rc > 0 Then
                If L_OpRs.Fields("Lastmodify").Value = True Then
                    If CDate(P_Date) = CDate(L_Mdt) Then Sk_DateWiseRights = True
                End If
                If L_OpRs.Fields("Lastmodify").Value = False Then Sk_DateWiseRights = True
            End If
            L_OpRs.Close()
        End If
        ' END OF FUNCTION
    End Function

    ''' <summary>
    ''' Loads the processing header, company, parties with accounttype 30 and products, plus the in
    ''' and out detail rows for sno. It binds them to prodconversion.rpt and shows the result in a
    ''' modal preview.
    ''' </summary>
    Public Sub RG_ProductConversionPreview(ByVal sno)
        On Error Resume Next
        Dim con As New ADODB.Connection
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        Dim rs7 As New ADODB.Recordset
        Dim rs8 As New ADODB.Recordset

        con.Open(ADOStrcnn)
        rs1.Open("SELECT * FROM processing WHERE sno = (" & sno & ")", con, 3, -1)
        rs2.Open("SELECT * FROM company", con, 3, -1)
        rs3.Open("select * from party where accounttype=30", con, 3, -1)
        rs4.Open("SELECT * FROM product", con, 3, -1)

        Dim oRPT As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim svpath As String = String.Empty
        svpath = WArea & "\prodconversion.rpt"
        oRPT.FileName = svpath

        rs5.Open("SELECT * FROM processingindetail WHERE sno = (" & sno & ")", con, 3, -1)
        rs6.Open("SELECT * FROM product", con, 3, -1)

        Dim oRPT1 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The subreport names "in" and "out" must match the report file, and each subreport's
        ' tables are bound by index.
        oRPT1 = oRPT.OpenSubreport("in")

        oRPT1.Database.Tables(0).SetDataSource(rs5)
        oRPT1.Database.Tables(1).SetDataSource(rs6)

        rs7.Open("SELECT * FROM processingoutdetail WHERE sno = (" & sno & ")", con, 3, -1)
        rs8.Open("SELECT * FROM product", con, 3, -1)

        Dim oRPT2 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        oRPT2 = oRPT.OpenSubreport("out")

        oRPT2.Database.Tables(0).SetDataSource(rs7)
        oRPT2.Database.Tables(1).SetDataSource(rs8)

        ' Table indexes follow the report's table order, so reordering the report's tables would
        ' bind the wrong recordsets.
        oRPT.Database.Tables(0).SetDataSource(rs1)
        oRPT.Database.Tables(1).SetDataSource(rs2)
        oRPT.Database.Tables(2).SetDataSource(rs3)
        oRPT.Database.Tables(3).SetDataSource(rs4)

        Dim frmRptPre As ELDETRO.Sk_FrmReport = My.Forms.Sk_FrmReport
        frmRptPre.Text = "Print Preview"


        oRPT.VerifyDatabase()
        frmRptPre.Sk_CViewer.ReportSource = oRPT
        frmRptPre.Sk_CViewer.RefreshReport()
        frmRptPre.Sk_CViewer.Zoom(75)
        frmRptPre.ShowDialog()

        ' The recordsets are closed only after ShowDialog returns, because the viewer reads them
        ' while the preview is open.
        rs1.Close()
        rs2.Close()
        rs3.Close()
        rs4.Close()
        rs5.Close()
        rs6.Close()
        rs7.Close()
        rs8.Close()
        con.Close()
        Dim retval = "Sk_TempReport.rpt"
        ' If a Sk_TempReport.rpt exists in the working area, it overwrites prodconversion.rpt and
        ' is then deleted.
        If Sk_FileExists(retval) = True Then
            Dim Myfilepath, OfilePath As String
            Myfilepath = String.Empty
            OfilePath = String.Empty

            Dim SourceFile, DestinationFile
            Dim CustReportName As String = "prodconversion.rpt"
            Dim MyFileAuditObj As Object
            ' create a new file system object instance
            MyFileAuditObj = CreateObject("Scripting.FilesystemObject")
            Myfilepath = WArea & "\" & "Sk_TempReport.rpt"
            OfilePath = WArea & "\" & CustReportName
            MyFileAuditObj.CopyFile(Myfilepath, OfilePath)
            MyFileAuditObj.DeleteFile(Myfilepath)
        End If
        frmRptPre = Nothing
    End Sub

    ''' <summary>
    ''' Returns the value from getf5ReturnValue for the operator's positive LockF5Return. It returns
    ''' an empty string when the lock is null, zero or negative, or when the operator row is
    ''' missing.
    ''' </summary>
    Public Function getF5ReturnLock() As String
        ' INITIALISATION FOR FUNCTION
        ' BEGIN OF FUNCTION
        On Error Resume Next
        Dim dtRA As New DataTable
        Dim F5ReturnValue As String = String.Empty
        Dim sqlStr As String = String.Empty
        Dim olflag As Short = 0

        sqlStr = "select LockF5Return from operator where username='" & Replace(LoginOperator, "'", "''") & "'"
        dtRA = pmsFillDataTable(sqlStr, ADOStrcnn)
        If dtRA IsNot Nothing And dtRA.Rows.Count > 0 Then
            If IsDBNull(dtRA.Rows(0)("LockF5Return")) Then
                olflag = 0
            Else
                olflag = CInt(dtRA.Rows(0)("LockF5Return"))
            End If

            If olflag > 0 Then
                F5ReturnValue = PmsUserRightsNet4.Sk_ModOperator.getf5ReturnValue("", olflag)
            Else
                F5ReturnValue = ""
            End If

        End If
        Return F5ReturnValue
        ' END OF FUNCTION
    End Function

End Module
