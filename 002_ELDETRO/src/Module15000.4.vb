' Deletes a purchase invoice and undoes what it changed. The invoice header is located first and
' the supplier's credit is reduced. Challans that were converted into the invoice are unlinked.
' Each detail row is then removed while its godown stock, item stock and released order quantity
' are reversed. Tax, reverse-charge, labour and multi-unit records are cleared last. A separate
' routine asks once whether to stop focusing the RPL box on purchase entry and saves the answer as
' a parameter.
Option Strict Off
Option Explicit On

Imports pmsCS.UtilityCS
Imports pmsCS.CSCommonFunctions
Imports pmsCS.CSTransactionFunctions

Imports pmsUtl
Imports pmsSM


Imports JK_CustomMsg
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.OleDb
Imports System.Drawing.Printing.PrinterSettings
Imports pmsInvCal

Imports pmsCS.clsInvXMLNet4V2
Imports pmsInvoiceNet4v2
Imports pmsPartyNet4v2
Imports System.Reflection
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports pmsReports
Imports pmsReportsDaily
Imports System.Net.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports pmsUserRight
Imports System.Globalization.CultureInfo
Imports pmsPurchase
Imports pms.CustomControls


Partial Module Module15000

    ''' <summary>
    ''' userLogProduct is ByRef and is always replaced by a new list, so any list the caller passes
    ''' in is discarded. On return it holds one "D" entry per deleted detail row.
    ''' </summary>
    Public Sub PurchaseDelete(ByVal frmpur As Object, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next

        Dim nistamtn As Integer
        Dim recsetx As Access.Dao.Recordset
        Dim recsetxm As Access.Dao.Recordset
        Dim st As String
        Dim UpQty As Double
        Dim LastB As String = String.Empty
        Dim T1 As String = String.Empty
        Dim T4 As String = String.Empty
        Dim T2 As String
        Dim TUpd As String = String.Empty
        Dim Lastsno As String = String.Empty
        Dim batchno As String = String.Empty
        Dim pno2 As Integer
        Dim pno1 As Integer
        Dim MStr() As String
        Dim I As Integer

        ' Every lookup and delete below is keyed on this serial number. All of them escape single
        ' quotes by doubling them.
        Lastsno = frmpur.Text26.Text.Trim

        ' If the header is missing, a message is shown and the routine exits before any table is
        ' touched.
        recsetxm = db.OpenRecordset("select pcode,gross from purchase where sno ='" & Replace(Lastsno, "'", "''") & "'")
        If recsetxm.RecordCount > 0 Then
            ' The recycle call runs while the header and detail rows still exist, before any of
            ' them are deleted.
            Sk_ModDeleRec.SK_SendToRecycle(Lastsno, "SNO", 0, "PURCHASE", "PURCHASE", "PURCHASEDETAIL,PurReturnDetail", "Sno,Creditno", "Pno1", "batchno", "Qtybilled,QtyFree,qtyrepl", "0,1", "", "", "", "", "", "", "DEL")
            nistamtn = recsetxm.Fields("pcode").Value
            Mytable3.Seek("=", nistamtn)
            If Mytable3.NoMatch = False Then
                Mytable3.Edit()
                ' Credit is reduced by the invoice gross, e.g. 5000 - 1200 = 3800. If Mytable3 has
                ' no row for the pcode, credit is left unchanged.
                Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value - recsetxm.Fields("gross").Value
                Mytable3.Update()
            End If
        Else
            MsgBox("Invoice Not Found")
            Exit Sub
        End If
        frmpur.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_DeleteBillAdjDetailDAO(LTrim(RTrim(frmpur.Text26.Text)), SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR, db)
        st = String.Empty
        T2 = String.Empty
        ' Collects the product numbers of converted challan lines that point at this invoice into
        ' MStr. For example, rows 12 and 15 give "12,15" and then {"12","15"}. MStr stays
        ' unassigned when no rows match.
        T2 = "select challandetail.pno1 from challandetail left outer join challan on challandetail.sno = challan.sno where (challan.convert=true and challandetail.Conv_inv ='" & Replace(LTrim(RTrim(Lastsno)), "'", "''") & "' )"
        Dim recarray As Access.Dao.Recordset
        recarray = db.OpenRecordset(T2)
        If recarray.RecordCount > 0 Then
            While Not recarray.EOF
                If st = "" Then
                    st = recarray.Fields("pno1").Value
                Else
                    st = st & "," & recarray.Fields("pno1").Value
                End If
                recarray.MoveNext()
            End While
            MStr = Split(st, ",")
        End If

        Dim flagisinvconvert As Boolean
        flagisinvconvert = False
        Dim challanrecset As Access.Dao.Recordset
        ' Every converted challan for this invoice is reset along with its lines and the flag is
        ' set. The updates only touch rows whose invoice type is PUR, while the select itself
        ' ignores the type.
        st = "select sno from challan where (convert=true and con_inv ='" & Replace(Lastsno.Trim, "'", "''") & "' )"
        challanrecset = db.OpenRecordset(st)
        If challanrecset.RecordCount > 0 Then
            challanrecset.MoveFirst()
            While Not challanrecset.EOF
                LastB = challanrecset.Fields("sno").Value
                T4 = "update challan set convert=false, con_inv=0 where sno='" + Replace(LastB.Trim, "'", "''") + "' and ucase(con_invtype)='PUR'"
                db.Execute(T4)
                T1 = "update challandetail set convqty=0,Conv_Inv=0 where sno='" + Replace(LastB.Trim, "'", "''") + "' and ucase(Conv_InvType)='PUR' "
                db.Execute(T1)
                challanrecset.MoveNext()
            End While
            flagisinvconvert = True
        End If

        userLogProduct = New List(Of UserLogModel)

        Sk_ModFooterdetail.Sk_DeleteFooterMno(frmpur.Text26.Text, frmpur.Text29.Text, "PUR")


        recsetx = db.OpenRecordset("select qtybilled,qtyfree,qtyrepl,pno1,pno2,batchno,godownname,purchaserate,discountper,ProductPos,PackNo from purchasedetail where sno ='" & Replace(Lastsno, "'", "''") & "'")
        If recsetx.RecordCount > 0 Then
            recsetx.MoveFirst()
            Do While Not recsetx.EOF
                ' The total reversed quantity is billed plus free plus replacement, e.g. 10 + 2 +
                ' 1 = 13.
                UpQty = recsetx.Fields("qtybilled").Value
                UpQty = UpQty + recsetx.Fields("qtyfree").Value
                UpQty = UpQty + recsetx.Fields("qtyrepl").Value
                pno1 = recsetx.Fields("pno1").Value
                pno2 = recsetx.Fields("pno2").Value
                batchno = recsetx.Fields("batchno").Value


                'save product id Delted
                userLogProduct.Add(New UserLogModel(recsetx.Fields("pno1").Value, recsetx.Fields("batchno").Value, recsetx.Fields("purchaserate").Value, recsetx.Fields("discountper").Value, "D", recsetx.Fields("ProductPos").Value))
                ' Godown stock is adjusted only when PackNo is null or zero and a godown name is
                ' present.
                If Val(IIf(IsDBNull(recsetx.Fields("PackNo").Value), 0, recsetx.Fields("PackNo").Value)) = 0 Then
                    If recsetx.Fields("godownname").Value.ToString <> "" Then
                        dmSaveGodownStock(0, recsetx.Fields("pno1").Value, recsetx.Fields("batchno").Value, UpQty, 0, recsetx.Fields("godownname").Value.ToString, "M", "")
                    End If
                End If

                ' pno1, batchno and UpQty were copied into locals before the delete, so the
                ' updates below do not rely on the deleted row for them.
                recsetx.Delete()

                If Val(IIf(IsDBNull(recsetx.Fields("PackNo").Value), 0, recsetx.Fields("PackNo").Value)) = 0 Then
                    If flagisinvconvert = False Then
                        ' For an invoice with no converted challans, stock for the product and
                        ' batch drops by UpQty.
                        TUpd = "update  stock set quantity=quantity-" & UpQty & " where pno1=" & pno1.ToString.Trim & " and batchno='" & Replace(batchno.Trim, "'", "''") & "'"
                        db.Execute(TUpd)
                    Else
                        Dim updatecond As Boolean = False
                        ' For a converted invoice, a product listed in MStr keeps its stock. With
                        ' MStr = {12,15}, pno1 15 is skipped, while pno1 20 with UpQty 13 has its
                        ' quantity reduced by 13.
                        For I = 0 To UBound(MStr)
                            If pno1 = Val(MStr(I)) Then
                                updatecond = True
                            End If
                        Next I
                        If updatecond = False Then
                            TUpd = "update  stock set quantity=quantity-" & UpQty & " where pno1=" & pno1.ToString.Trim & " and batchno='" & Replace(batchno.Trim, "'", "''") & "'"
                            db.Execute(TUpd)
                        End If
                    End If
                End If

                ' Order quantities are released only when the form carries an order number.
                If frmpur.TextOrd.Text.ToString.Trim <> "" Then
                    PmsReleasePurOrderQty(frmpur.TextOrd.Text, pno1, UpQty)
                End If
                recsetx.MoveNext()
            Loop
        End If
        ' The header is deleted only after all detail rows have been processed.
        recsetxm.Delete()

        Dim MnuId As Integer = 3
        Dim VatSno As String = Trim(frmpur.Text26.Text)
        as_mdlInvoiceWiseTaxCalculation.asDeleteVatTaxDetails(MnuId, VatSno)

        PurReturnAdd(frmpur)

        Dim strSqlRefMul As String = String.Empty
        strSqlRefMul = "" & "" & ""
        strSqlRefMul = "delete * from purrevchargedetail Where sno = '" & Replace(Lastsno, "'", "''") & "'"
        db.Execute(strSqlRefMul)
        strSqlRefMul = ""
        strSqlRefMul = "delete * from PurchaseLabourDetail Where sno = '" & Replace(Lastsno, "'", "''") & "' and type='PUR'"
        db.Execute(strSqlRefMul)

        ' Multi-unit rows are cleared when sectorId is 5 or the form uses multiple units. Two
        ' tables are cleared, under ids 2101 and 2102, each with its own flags.
        If sectorId = 5 Or frmpur.useMultiUnit = 1 Then
            Dim objClsMuUnit As New pmsClsMultiUnit_UC
            objClsMuUnit.dmDeleteMultiUnit(frmpur.dtMUnitPUR, frmpur.Text26.Text, 2101, 2, True)

            objClsMuUnit.dmDeleteMultiUnit(frmpur.dtMUnitPUR_F5, frmpur.Text26.Text, 2102, 1, False)
        End If
    End Sub
    ''' <summary>
    ''' Subtracts qty from ReleaseQty on the lines for this product in every order listed in ordNo.
    ''' </summary>
    Public Sub PmsReleasePurOrderQty(ordNo As String, pno1 As Integer, qty As Double)
        On Error Resume Next
        Dim st As String

        st = "update companyorderdetail set ReleaseQty = ReleaseQty - " & qty & " where sno in(" & SqlOrderNoList(ordNo) & ") and pno1 =" & pno1
        db.Execute(st)
    End Sub
    ''' <summary>
    ''' Splits ordNo on commas and turns each item into a SQL literal. A quoted item has its doubled
    ''' quotes collapsed, is escaped again and is quoted again. An unsigned digit-only item is left
    ''' bare. Anything else, including "-5" or an empty item, is quoted with its quotes doubled. For
    ''' example, "12, 'A''B', x-1" becomes 12,'A''B','x-1'.
    ''' </summary>
    Private Function SqlOrderNoList(ByVal ordNo As String) As String
        Dim parts As New List(Of String)
        Dim n As Long
        For Each item As String In ordNo.Split(","c)
            Dim v As String = item.Trim()
            If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then
                v = v.Substring(1, v.Length - 2).Replace("''", "'")
                parts.Add("'" & v.Replace("'", "''") & "'")
            ElseIf Long.TryParse(v, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, n) Then
                parts.Add(v)
            Else
                parts.Add("'" & v.Replace("'", "''") & "'")
            End If
        Next
        Return String.Join(",", parts)
    End Function
    ''' <summary>
    ''' Runs only when no DisableFocusOnRplPur parameter exists. Choice 2 exits, and choice 1 stores
    ''' the value 1 in both parameter2 and InternalPara. The function never assigns a return value.
    ''' </summary>
    Public Function RplAdded()
        On Error Resume Next
        Dim MSQL As String = String.Empty
        Dim cmd As OleDbCommand
        Dim mdr() As DataRow
        mdr = KbModCommonForAll.GetParameter2DataTable("fieldname1='DisableFocusOnRplPur'", False, 0, True)
        If mdr.Length = 0 Then
            MSQL = "Do You Want To Disable Focus On RPL Box." & vbCr & "Disable = It Will Not Stop Cusrsor On RPL Box."
            Dim ch As Integer = JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK(MSQL, " &Disable,&Ignore Msg", "Rpl Cursor Stop Control.", "1", 0, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            If ch = 2 Then Exit Function
            If ch = 1 Then
                cmd = New OleDbCommand("insert into parameter2(fieldname1,FieldValue1) values ('DisableFocusOnRplPur',1)", G_OleCon)
                cmd.ExecuteNonQuery()
                cmd = New OleDbCommand("insert into InternalPara (fieldname1,FieldValue1) values ('DisableFocusOnRplPur',1)", G_OleCon)
                cmd.ExecuteNonQuery()
                ' The parameter lookup is repeated after the inserts with different arguments. Its
                ' results are not used here.
                mdr = KbModCommonForAll.GetParameter2DataTable("fieldname1='DisableFocusOnRplPur'", True, 2000, True)
                mdr = KbModCommonForAll.GetParameter2DataTable("fieldname1='DisableFocusOnRplPur'", True, 2000, False)
            End If
        End If
    End Function

End Module
