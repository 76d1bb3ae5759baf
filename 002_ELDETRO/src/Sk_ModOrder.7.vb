' Saves and deletes company orders identified by the serial number typed into the order form's
' Text1, working through ADODB recordsets on the shared pms.G_Con connection. Saving checks the
' form, replaces the order's detail rows with the grid lines, sums grid columns into totals, then
' inserts or edits the companyorder header and starts the order file export. Deleting reads the
' detail rows first to fill a user log list and clear the "ordered" flag in OrderGenTemp, then
' removes the detail rows, the header row and the related bill details. Both routines run under On
' Error Resume Next, so a failing statement is skipped and the steps after it still run.
Imports ADODB
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Management
Imports PMSWNET.Sk_updadd
Imports System.Math
Imports ADODB.DataTypeEnum
Imports PmsUtl
Partial Module Sk_ModOrder
    ''' <summary>
    ''' Only the last branch of the check chain saves anything; saveZeroOrderQtyRows is passed
    ''' unchanged to dmShouldSaveOrderDetailRow to decide which grid lines get stored.
    ''' </summary>
    Public Sub Sk_AcceptOrderSNoSingleSpl(ByVal SK_FrmOrder As SK_FrmOrder, Optional saveZeroOrderQtyRows As Boolean = True)
        On Error Resume Next
        Dim temp1 As Integer
        Dim RQr As Integer
        Dim CntRow As Integer
        Dim prodTax As Double
        Dim prodHamali As Double
        Dim totDis As Double
        Dim totQty As Double
        Dim uniquePartys As Double
        Dim stItemMain1 As String = String.Empty
        Dim ABC As Integer
        Dim Rs As ADODB.Recordset
        Dim stitem As String = String.Empty
        Dim SQRL As String = String.Empty
        Dim stmsg As String = String.Empty

        With SK_FrmOrder
            ' Each failed check sets Text1.Tag to "1" and moves focus to the field to fix; the
            ' save path never sets the Tag.
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Order No ???", MsgBoxStyle.Information)
                .Text1.Focus()
                .Text1.Tag = "1"

            ElseIf .Text1.Text.Trim = "0" Then
                MsgBox("Order No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                .Text1.Tag = "1"
            ElseIf Not .MSHFlexGrid1.Rows >= 2 Then
                MsgBox("Please Enter Order Detail ???", MsgBoxStyle.Information)
                .Check4.Checked = True
                .MaskEdBox3.Focus()
                .Text1.Tag = "1"
            Else
                Rs = New ADODB.Recordset
                uniquePartys = 0.0 : totQty = 0.0 : totDis = 0.0 : prodHamali = 0.0 : prodTax = 0.0


                ' All existing detail rows for this number are deleted before the grid is written
                ' back, so a save fully replaces the lines rather than merging with them.
                stitem = "Delete * From companyorderdetail Where Val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                pms.G_Con.Execute(stitem)
                If Not Rs Is Nothing Then
                    If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
                End If
                '-------------------------------------------------

                Rs = New ADODB.Recordset
                ' This recordset starts empty after the delete and serves as the updatable cursor
                ' that dmFillCompanyOrderDetailRow adds the new rows to.
                stmsg = "Select * From companyorderdetail Where Val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                Rs.Open(stmsg, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                For CntRow = 1 To .MSHFlexGrid1.Rows - 1

                    ' A skipped row adds neither a detail record nor anything to the header totals
                    ' below.
                    If Not dmShouldSaveOrderDetailRow(SK_FrmOrder, CntRow, saveZeroOrderQtyRows) Then Continue For
                    dmFillCompanyOrderDetailRow(Rs, SK_FrmOrder, CntRow, .Text1.Text)

                    'CODE FOR CALCULATION 
                    uniquePartys = Val(uniquePartys) + 1
                    ' Grid columns 17, 23, 20 and 22 are summed over the saved rows; for example,
                    ' two saved rows with 5 and 3 in column 17 give total 8 and noofitem 2.
                    totQty = Val(totQty) + Val(.MSHFlexGrid1.TextMatrix(CntRow, 17))
                    totDis = Val(totDis) + Val(.MSHFlexGrid1.TextMatrix(CntRow, 23))
                    prodTax = Val(prodTax) + Val(.MSHFlexGrid1.TextMatrix(CntRow, 20))
                    prodHamali = Val(prodHamali) + Val(.MSHFlexGrid1.TextMatrix(CntRow, 22))
                Next

                SQRL = "Select * From companyorder Where VAl(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                If Not Rs Is Nothing Then
                    If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
                End If
                Rs = New ADODB.Recordset
                Rs.Open(SQRL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                ' A count of 0 means no header exists yet, so a new record is added and given the
                ' Sno; otherwise the first matching header is edited in place.
                RQr = Rs.RecordCount

                If RQr = 0 Then Rs.AddNew()
                If RQr = 0 Then Rs.Fields.Item("Sno").Value = .Text1.Text
                ' A date mask that reduces to "//" once spaces are removed is blank; then the date
                ' field is left untouched, so an existing header keeps its stored date.
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then Rs.Fields.Item("date").Value = CDate(.MaskEdBox1.Text)
                Rs.Fields.Item("Pcode").Value = Val(.Text6.Text)

                ' When no option is checked, CalculationOn is not written; when several are
                ' checked, the last one tested wins.
                If .Option4.Checked = True Then
                    Rs.Fields.Item("CalculationOn").Value = "Purchaserate"
                End If
                If .Option5.Checked = True Then
                    Rs.Fields.Item("CalculationOn").Value = "Salerate"
                End If
                If .Option6.Checked = True Then
                    Rs.Fields.Item("CalculationOn").Value = "Mrp"
                End If
                If .Option7.Checked = True Then
                    Rs.Fields.Item("CalculationOn").Value = "Instrate"
                End If
                If .Option8.Checked = True Then
                    Rs.Fields.Item("CalculationOn").Value = "Traderate"
                End If

                Rs.Fields.Item("noofitem").Value = Val(uniquePartys)
                Rs.Fields.Item("total").Value = Val(totQty)
                ' Gross is the column 23 sum plus the other adjustment, e.g. 100 plus 5 stores
                ' 105.
                Rs.Fields.Item("gross").Value = Val(totDis) + Val(.txtOtherAdj.Text)
                Rs.Fields.Item("proddis").Value = Val(prodHamali)
                Rs.Fields.Item("prodtax").Value = Val(prodTax)
                Rs.Fields.Item("otherAdj").Value = Val(.txtOtherAdj.Text)
                temp1 = 0
                ' Val turns non-numeric text into 0, so a blank salesperson box stores 0.
                temp1 = Val(.txtSPNo.Text)
                Rs.Fields.Item("salespersonno").Value = temp1


                Rs.Fields.Item("transport").Value = .txtThrough.Text.Trim
                Rs.Fields.Item("lrno").Value = .txtLrNo.Text.Trim
                ' Unlike the order date, a blank LR date is stored as null.
                If Replace(.MaskEdBox7.Text, " ", "") <> "//" Then
                    Rs.Fields.Item("lrdate").Value = CDate(.MaskEdBox7.Text)
                Else
                    Rs.Fields.Item("lrdate").Value = DBNull.Value
                End If
                If .Text7.Text.Trim <> "" Then
                    Rs.Fields.Item("narration").Value = .Text7.Text.Trim
                Else
                    Rs.Fields.Item("narration").Value = DBNull.Value
                End If

                Rs.Fields.Item("header").Value = .txtHeader.Text.Trim
                Rs.Fields.Item("footer").Value = .txtFooter.Text.Trim

                ' A newly added row is committed with Update; an existing row is written back with
                ' UpdateBatch limited to the current record.
                If RQr = 0 Then
                    Rs.Update()
                Else
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If (Not Rs Is Nothing) Then Rs.Close()


                ' The export runs only after the header has been written.
                AutoExport.dmCreateOrderFile(.Text1.Text, pms.G_Con.ConnectionString)

                .Text1.Focus()
            End If

        End With

        ' These resets only clear locals and have no effect on the saved data.
        temp1 = Nothing
        RQr = Nothing
        CntRow = Nothing
        stmsg = Nothing
        stItemMain1 = Nothing
        ABC = Nothing
        prodTax = Nothing
        prodHamali = Nothing
        totDis = Nothing
        totQty = Nothing
        uniquePartys = Nothing
        Rs = Nothing
        stitem = Nothing
        SQRL = Nothing
    End Sub
    ''' <summary>
    ''' The caller's list, if any, is replaced with a new one holding one log entry per detail row
    ''' read.
    ''' </summary>
    Public Sub Sk_DeleteOrderSNo(ByVal SK_FrmOrder As SK_FrmOrder, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next
        Dim cu As String = String.Empty
        Dim BtMsg As Integer
        Dim SQRY As String = String.Empty
        Dim alterRS As Integer
        Dim sp1 As String = String.Empty
        Dim CCNo As String = String.Empty
        Dim RQr As String = String.Empty
        Dim xtD As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim RsP As ADODB.Recordset
        Dim ArN As ADODB.Recordset

        With SK_FrmOrder
            Rs = New ADODB.Recordset
            RsP = New ADODB.Recordset
            ArN = New ADODB.Recordset

            ' The numeric form of the order number goes into the unquoted detail query, while the
            ' later deletes compare Val(Sno) with the quoted text.
            CCNo = "" & Val(.Text1.Text)
            sp1 = "Select * from companyorderdetail where sno=" & CCNo & ""
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
                If (Not Rs Is Nothing) Then Rs.Close()
                Rs = New ADODB.Recordset
            End If
            Rs.Open(sp1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            userLogProduct = New List(Of UserLogModel)
            While Not Rs.EOF
                ' Each entry takes the product number, rate and discount percent of the row,
                ' marked with "D".
                userLogProduct.Add(New UserLogModel(CLng(Rs.Fields("pno1").Value), "", CDbl(Rs.Fields("rate").Value), CDbl(Rs.Fields("discountper").Value), "D", 0))

                If Not IsDBNull(Rs.Fields.Item("pno1").Value) Then
                    ' A null product number becomes 0 for the OrderGenTemp lookup.
                    alterRS = Rs.Fields.Item("pno1").Value
                Else
                    alterRS = 0
                End If
                SQRY = "Select * from OrderGenTemp where pno1=" & alterRS & ""
                If (Not RsP Is Nothing) Then
                    If RsP.State = ADODB.ObjectStateEnum.adStateOpen Then
                        RsP.Close()
                    End If
                End If
                RsP = New ADODB.Recordset
                ' Cursor 3 and lock 2 are adOpenStatic and adLockPessimistic, so each OrderGenTemp
                ' row for this product can be edited.
                RsP.Open(SQRY, pms.G_Con, 3, 2)
                While Not RsP.EOF
                    ' The second assignment leaves ordered as 0 on every matching OrderGenTemp
                    ' row.
                    RsP.Fields.Item("ordered").Value = False
                    RsP.Fields.Item("ordered").Value = CShort(0)
                    RsP.MoveNext()
                End While
                Rs.MoveNext()
            End While
            ' This commits whatever edit is still pending on the last OrderGenTemp recordset
            ' opened in the loop.
            RsP.Update()

            RQr = "Delete * From companyorderdetail Where VAl(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            ' Opening a DELETE statement returns no rows; the recordset is closed and recreated so
            ' it can be reused for the header query.
            ArN.Open(RQr, pms.G_Con, 2, 2)
            If ArN.State = 1 Then ArN.Close()
            ArN = New ADODB.Recordset
            xtD = "Select * From companyorder Where VAl(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            ArN.Open(xtD, pms.G_Con, 3, 2)
            ' Only the current record, the first matching header, is deleted even if the count is
            ' higher.
            BtMsg = ArN.RecordCount
            If BtMsg > 0 Then ArN.Delete()
            If ArN.State = 1 Then ArN.Close()


            ' Bill details tied to the same order number are removed after the order itself.
            Sk_ModSalesmanBills.Sk_DeleteCompOrderBilldetails(.Text1.Text)


            ' Blanking and restoring Text1 raises its TextChanged event twice while leaving the
            ' same number in the box.
            cu = .Text1.Text
            .Text1.Text = ""
            .Text1.Text = cu
            .Text1.Focus()

        End With

        cu = Nothing
        BtMsg = Nothing
        SQRY = Nothing
        alterRS = Nothing
        sp1 = Nothing
        CCNo = Nothing
        RQr = Nothing
        Rs = Nothing
        RsP = Nothing
        ArN = Nothing
        xtD = Nothing
    End Sub
End Module
