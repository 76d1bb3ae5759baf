Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DorlelioGuidSourceNet4v2.Com.LicenseManager
Imports dorlelioCommonNet4v2.Com.MisReports
Imports dorlelioCommonNet4v2.Com.ChangeCA
Imports dorlelioCommonNet4v2.Com.authenticate


Imports dorlelioCloNet4v2.Com.Closing
Imports dorlelioMarqueeNet4v2
Imports System.IO
Imports System.Xml.XPath
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Data
Imports System.ServiceProcess
Imports DorlelioGstValidationDll.Com.GstValidation
Imports DatenrV2
Imports DateFormatDll
Imports Microsoft.Office.Interop.Access
Imports Newtonsoft

Partial Module ModFunctions

    Function PartyBillingOn(ByRef PartyCombo As Object) As Object
        ' Any error is swallowed, so a failed lookup returns Nothing instead of raising.
        On Error Resume Next
        Dim pCode As Object
        Dim RS As Dao.Recordset
        pCode = 0
        pCode = Cutting(PartyCombo)
        ' A purely numeric entry such as 12 is used as the code directly, replacing what Cutting
        ' returned.
        If IsNumeric(PartyCombo) = True Then
            pCode = PartyCombo
        End If

        ' The cached party list is checked first; the database is queried only when the cache is
        ' Nothing or has no matching row.
        If PartyTableAll IsNot Nothing Then
            Dim dv As New DataView
            dv = PartyTableAll.DefaultView
            dv.RowFilter = "pcode=" & pCode.ToString
            Dim Pdt As New DataTable
            Pdt.Clear()
            Pdt = dv.ToTable
            If Pdt.Rows.Count > 0 Then
                Return Pdt.Rows(0)("billingon").ToString
            End If
        End If

        RS = Nothing
        ' Str(12) gives " 12" with a leading space, which the trimming removes.
        RS = pms.Db.OpenRecordset("select party.billingon from  party where pcode=" & LTrim(RTrim(Str((pCode)))), Dao.RecordsetTypeEnum.dbOpenDynaset)
        PartyBillingOn = RS.Fields("billingOn").Value
    End Function
    Function Sk_ProdSelectionTbl() As Object '6.0.6 FOR KNOCKOFF PRODUCT SELECTION
        'IN : SHOULD RETURN TRUE WHEN PROD SELECTION IS PICKING PARTY WISE SELECTION 
        '   : SHOULD RETURN FALSE WHEN PROD SELECTION IS PICKING FROM YEAR WISE SELECTION
        '       TRUE RETURN FROM THIS FUNCTION MEANS PRODUCT SELECTION IS PICKING FROM A TABLE NAME 'PRODSELECTION'
        '       FALSE RETURN FROM THIS FUNCTION MEANS PRODUCT SELECTION IS PICKING FROM YEAR WISE LOCATION FILE OR VOUCHER TABLE (IN CASE OF NEW INSTALLATION)
        On Error Resume Next
        Sk_ProdSelectionTbl = False

        ' The flag is reset before the query so a missing table leaves it False rather than stale.
        pms.G_PRODSELECTIONTABLE = False

        Dim RS = New ADODB.Recordset
        Dim ColName As Object
        Sk_ProdSelectionTbl = False

        ' A table with no rows still exposes its columns, so any readable column name means the
        ' table exists.
        RS.Open("Select * From ProdSelection", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If RS.Fields(0).Name <> "" Then
            ColName = RS.Fields(0).Name
        Else
            ColName = ""
        End If
        RS.Close()

        If LTrim(RTrim(CStr(ColName))) <> "" Then
            Sk_ProdSelectionTbl = True
            pms.G_PRODSELECTIONTABLE = True
            Exit Function
        End If
    End Function

End Module
