' Supports invoice printing with two helpers: a lookup of the manufacturer recorded for a product
' batch, and the block written to file number 1 when an invoice continues onto a new page. Both
' read shared state from pms, namely the connection G_Con, the print settings in Mytable900 and
' the values in Mytable1000. The page-break routine prints a carried-forward total, party name,
' continuation note, invoice number and date, then a brought-forward total, and returns how many
' lines it counted.
Imports System.Math
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports CrystalDecisions.Windows.Forms
Imports System.Data.OleDb
Imports System.Object
Partial Module ModDos
    Private Mytable3a As New ADODB.Recordset
    Private Mytable1000_ad As New ADODB.Recordset
    Private Mytable328_ad As New ADODB.Recordset
    Private Mytable900_ad As New ADODB.Recordset
    Private Mytable901_ad As New ADODB.Recordset

    ''' <summary>
    ''' Purchase and transfer-in rows for the product and batch are merged and sorted newest first,
    ''' so the latest non-blank mfgby wins; with no such row the function returns Nothing.
    ''' </summary>
    Public Function MfgBatchWise(prno1 As String, bthno As String)

        Dim Mytableid As New ADODB.Recordset
        ' Single quotes in the batch number are doubled to keep the SQL literal intact; cursor
        ' type 3 (static) lets RecordCount report the real row count.
        Mytableid.Open("select purchasedetail.mfgby,purchase.sdate from purchasedetail inner join purchase on purchase.sno = purchasedetail.sno where pno1 = " + LTrim(Str(prno1)) + " and batchno='" + Replace(LTrim(bthno), "'", "''") + "'" +
                       " union select transferindetail.mfgby,transferin.sdate from transferindetail inner join transferin on transferin.sno = transferindetail.sno where pno1 = " + LTrim(Str(prno1)) + " and batchno = '" + Replace(LTrim(bthno), "'", "''") + "' order by sdate desc ", pms.G_Con, 3)
        If Mytableid.RecordCount > 0 Then
            Mytableid.MoveFirst()
            While Not Mytableid.EOF
                ' Rows whose mfgby is blank or only spaces are skipped, and the scan moves on to
                ' older ones.
                If Len(LTrim(RTrim(Mytableid.Fields("mfgby").Value))) > 0 Then
                    MfgBatchWise = Mytableid.Fields("mfgby").Value
                    Exit Function
                End If
                Mytableid.MoveNext()
            End While
        End If
    End Function
    ''' <summary>
    ''' The return value counts only the lines that increment prnlne: 6 when page totals are on
    ''' (pagewithoutheader = 6), otherwise 4.
    ''' </summary>
    Public Function PageBreake4444(InvNo As String, invoiceline As Integer, nextpage As Integer, ByVal pcode As Long, ByVal invDate As Date, Optional ByVal PgTotal As Integer = 0, Optional ByVal party_nm As String = "")
        Dim LstLnPrn As Object
        ' A pagebreakline of 0 means "use column 50"; this column places the right-hand
        ' continuation and date fields.
        If pms.Mytable900.Fields("pagebreakline").Value = 0 Then
            LstLnPrn = 50 'Setting Default Value
        Else
            LstLnPrn = pms.Mytable900.Fields("pagebreakline").Value 'Adding Value from System Setting table
        End If
        Dim PageT, prnlne, PageT2, Fld1, fld2, InvNoT, InvDtT As Object
        Dim Total_Caption As String = String.Empty
        Dim Sz As Integer = 9
        Dim idx As Integer
        ' pagetotal chooses the column holding the total, and its caption is printed 20 columns to
        ' the left; e.g. the fallback idx 60 puts the caption at 40.
        If pms.Mytable900.Fields("pagewithoutheader").Value = 6 Then
            If pms.Mytable900.Fields("pagetotal").Value = 1 Then
                idx = pms.Mytable900.Fields("amountratecol").Value
            ElseIf pms.Mytable900.Fields("pagetotal").Value = 2 Then
                idx = pms.Mytable900.Fields("netsaleamountcol").Value
            ElseIf pms.Mytable900.Fields("pagetotal").Value = 3 Then
                idx = pms.Mytable900.Fields("shortagecol").Value
            Else
                idx = 60
            End If

            ' Right-aligns the total to 9 characters: PgTotal 1234 gives "  1234.00". The same
            ' string is reused for the b/f line.
            Total_Caption = RSet(Format(PgTotal, "#####0.00"), Sz)
            If Len(RTrim(pms.Mytable900.Fields("PageC_FText").Value)) > 0 Then
                PageT = pms.Mytable900.Fields("PageC_FText").Value
            Else
                PageT = "Total c/f :"
            End If
            Print(1, TAB(CShort(idx - 20)), PageT)
            Print(1, TAB(CShort(idx)), Total_Caption, Chr(27), Chr(0))
            prnlne = prnlne + 1
        End If
        Print(1, TAB(1), "  ")
        prnlne = prnlne + 1
        Print(1, TAB(1), "  ")
        prnlne = prnlne + 1
        ' Blank labels from settings fall back to built-in text; the invoice number and date
        ' labels below follow the same rule.
        PageT2 = pms.Mytable900.Fields("partynameprint").Value.ToString
        If Len(LTrim(RTrim(PageT2.ToString))) > 0 Then
        Else
            PageT2 = "M/S :"
        End If
        If party_nm <> "" Then
            ' ESC ! sequences switch the printer mode around the party name, which is cut to 25
            ' characters.
            Print(1, TAB(2), Chr(27), "!"c, Chr(8), PageT2, LTrim(Mid(party_nm, 1, 25)), Chr(27), "!"c, Chr(0))
        Else
            Print(1, TAB(1), "    ")

        End If

        Print(1, TAB(LstLnPrn), "Cont.. From Pg No.:  ", nextpage)
        prnlne = prnlne + 1
        Fld1 = pms.Mytable1000.Fields("prefix").Value.ToString
        fld2 = pms.Mytable1000.Fields("suffix").Value.ToString
        If Len(RTrim(Fld1)) > 0 Then
        Else
            Fld1 = " "
        End If
        If Len(RTrim(fld2)) > 0 Then
        Else
            fld2 = " "
        End If
        InvNoT = pms.Mytable900.Fields("invoicenoprint").Value.ToString
        If Len(LTrim(RTrim(InvNoT))) > 0 Then
        Else
            InvNoT = "No.:"
        End If
        Print(1, TAB(2), InvNoT, InvNo)
        InvDtT = pms.Mytable900.Fields("invoicedateprint").Value.ToString
        If Len(LTrim(RTrim(InvDtT))) > 0 Then
        Else
            InvDtT = "Date :"
        End If

        Print(1, TAB(LstLnPrn), InvDtT, invDate)
        prnlne = prnlne + 1


        ' The brought-forward total appears only when page totals are on, using the same columns
        ' and figure as the carried-forward line.
        If pms.Mytable900.Fields("pagewithoutheader").Value = 6 Then
            If Len(RTrim(pms.Mytable900.Fields("PageB_FText").Value.ToString)) > 0 Then
                PageT = pms.Mytable900.Fields("PageB_FText").Value.ToString
            Else
                PageT = "Total b/f :"
            End If
            Print(1, TAB(CShort(idx - 20)), PageT)
            Print(1, TAB(CShort(idx)), Total_Caption, Chr(27), Chr(0))
            prnlne = prnlne + 1
        End If
        Return prnlne

    End Function

End Module
