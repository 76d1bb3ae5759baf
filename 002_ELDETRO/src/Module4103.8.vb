Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module4103
    ''' <summary>
    ''' Scheme rows for the line product on the entry date (as FreeCalSample does for the sample
    ''' challan): open from-to ranges count, latest orderby first. Returns Nothing without a
    ''' product or date.
    ''' </summary>
    Public Function FreeCalReplaceOut(ByVal Form4103 As Object) As Microsoft.Office.Interop.Access.Dao.Recordset
        On Error Resume Next
        FreeCalReplaceOut = Nothing
        If Trim(Form4103.txtPrd.Text) = "" Then Exit Function
        If DateFormatDll.Module1.IsMaskDateBlank(Form4103.Text6) Then Exit Function
        Dim qd As Object = pms.Db.CreateQueryDef("", "PARAMETERS pDate DateTime, pPno Long; select scheme.* from scheme where (([pDate] between from and to) or ([pDate] <= to and from=null) or ([pDate] >= from and to=null)) and pnoon=[pPno] order by orderby desc")
        qd.Parameters("pDate").Value = CDate(Form4103.Text6.Text)
        qd.Parameters("pPno").Value = Val(Form4103.txtPno.Text)
        FreeCalReplaceOut = qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    ''' <summary>
    ''' Takes the selected line back into the entry fields for editing (the reverse of the line
    ''' add in Form4103): its count and amounts leave the running totals and the row leaves
    ''' every parallel list.
    ''' </summary>
    Public Sub ReplaceOutListProdAddUp(ByVal Form4103 As Form4103)
        On Error Resume Next
        Dim LISTA As Integer = Form4103.List1.SelectedIndex
        If LISTA < 0 OrElse Len(Trim(Form4103.List1.Text)) = 0 Then Exit Sub
        Dim lists As System.Windows.Forms.ListBox() = {Form4103.List1, Form4103.List2, Form4103.List3, Form4103.List4, Form4103.List5, Form4103.List6, Form4103.List7, Form4103.List8, Form4103.List9, Form4103.List10, Form4103.List11, Form4103.List12, Form4103.List13, Form4103.List15, Form4103.List16, Form4103.List17, Form4103.List21, Form4103.listposition}
        For Each l As System.Windows.Forms.ListBox In lists
            l.SelectedIndex = LISTA
        Next
        Form4103.Text20.Text = Val(Form4103.Text20.Text) - 1
        Form4103.Text12.Text = Format(Val(Form4103.Text12.Text) - Val(Form4103.List6.Text), "########0.00")
        Form4103.Text40.Text = Format(Val(Form4103.Text40.Text) - Val(Form4103.List11.Text), "########0.00")
        Form4103.Text4.Text = Format(Val(Form4103.Text4.Text) - Val(Form4103.List9.Text), "########0.00")
        Form4103.txtPno.Text = VB6.GetItemData(Form4103.List1, LISTA)
        Form4103.txtPrd.Text = Form4103.List1.Text
        Form4103.Text19.Text = Val(Form4103.List2.Text)
        Form4103.Text13.Text = Form4103.List3.Text
        Form4103.Text23.Text = Val(Form4103.List4.Text)
        Form4103.Text8.Text = Form4103.List5.Text
        Form4103.Text9.Text = Form4103.List6.Text
        Form4103.Text21.Text = Form4103.List7.Text
        Form4103.Text32.Text = Form4103.List8.Text
        Form4103.Text33.Text = Form4103.List9.Text
        Form4103.Combo10.Text = Form4103.List10.Text
        Form4103.Text35.Text = Form4103.List11.Text
        Form4103.Text1.Text = Form4103.List12.Text
        Form4103.Combo3.Text = Form4103.List13.Text
        Form4103.Text41.Text = Form4103.List15.Text
        Form4103.Text42.Text = Form4103.List16.Text
        Form4103.Text43.Text = Form4103.List17.Text
        Form4103.Text51.Text = Form4103.List21.Text
        Form4103.txtProdPos.Text = Val(Form4103.listposition.Text)
        If sectorId = 5 Or Form4103.useMultiUnit = 1 Then
            Dim mlt As New pmsClsMultiUnit_UC
            mlt.dmAddUpMultiUnitList(Form4103.PmsUCMultiUnit1, Form4103.Text23, Form4103.dtMUnitrplout, Val(Form4103.txtPno.Text), Val(Form4103.txtProdPos.Text), Form4103.Text13.Text, Val(Form4103.lblUnitNo.Text), Form4103.txtStripBoxLocation, False, Form4103.lblpack.Text, False, Form4103.Text19.Name, Form4103.Text43.Name, Form4103.Text23.Name, Form4103.txtMUnitShow)
        End If
        For Each l As System.Windows.Forms.ListBox In lists
            l.Items.RemoveAt(LISTA)
        Next
        Form4103.Text43.Focus()
    End Sub

    ''' <summary>
    ''' Ctrl+D on the MRP: rate from the MRP keeping the stock sale-rate-to-MRP ratio, as for the
    ''' distribution form.
    ''' </summary>
    Public Sub MrpToOtherRateReplaceOut(ByVal Form4103 As Form4103)
        On Error Resume Next
        Dim lnMrp As Double = Val(Form4103.Text43.Text)
        If Trim(Form4103.txtPrd.Text) = "" Then
            MsgBox("Product Not Found")
            Exit Sub
        End If
        If lnMrp <= 0 Then
            MsgBox("Please First Enter The MRP")
            Form4103.Text43.Focus()
            Exit Sub
        End If
        ' The newest stock row (highest pno2) with both an MRP and a sale rate gives the ratio:
        ' a sale rate of 80 on an MRP of 100, with 150 entered, gives 120. Stays 0 without one.
        Dim lnNewRate As Double = 0
        Dim qd As Object = pms.Db.CreateQueryDef("", "PARAMETERS pPno Long; select mrp, salerate from stock where pno1=[pPno] and mrp>0 and salerate>0 order by pno2 desc")
        qd.Parameters("pPno").Value = Val(Form4103.txtPno.Text)
        Dim tbl1 As Microsoft.Office.Interop.Access.Dao.Recordset = qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If tbl1.RecordCount > 0 Then
            tbl1.MoveFirst()
            lnNewRate = (tbl1.Fields("salerate").Value * lnMrp) / tbl1.Fields("mrp").Value
        End If
        Form4103.Text8.Text = lnNewRate
        Form4103.Text8.Text = pms.DecimalUpto24(Form4103.Text8)
    End Sub
End Module
