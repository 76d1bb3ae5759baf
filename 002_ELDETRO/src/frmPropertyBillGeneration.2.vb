' Builds monthly bills for properties. The serial box looks up a saved bill or takes a new serial
' number, the product grid DGrid2 collects charge lines, and the show button lists every property
' in the chosen block and flat type that has no bill for the invoice month, pricing each one from
' the product rows. The save button writes a header row, one row per product and one detail row
' per checked property that has an invoice number, then prints, logs and resets the form. Both
' steps rely on the same fixed column positions in DGrid1 and DGrid2. Every handler uses On Error
' Resume Next, so a statement that fails is skipped and the next one runs.
Imports System.Runtime.InteropServices
Imports SDocNamespace.ShellDocument
Imports SDocNamespace.ShellDocument.FileOperations
Imports SDocNamespace.ShellDocument.ShellTools
Imports System.Drawing
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports Microsoft.VisualBasic
Imports ELDETRO.pmsCommon
Imports ELDETRO.clsCommonFunc
Imports ELDETRO.FaceRecognationPP72
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports ELDETRO.KbModCommonForAll
Imports System.Windows.Forms
Imports System.Web.Script.Serialization

Partial Public Class frmPropertyBillGeneration
    Inherits System.Windows.Forms.Form

    Private Sub txtSno_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSno.KeyUp

        On Error Resume Next
        ' This runs on every key release, before the F2 and Insert checks below.
        pmsCommon.SK_PrevMultiStrSno_NET(e, txtSno, "PropertyBill", "sno", txtSno.Text, CStr(Format(Now.Date, "dd/MM/yyyy")), "", 1)
        If e.KeyCode = Keys.F2 Then
            Dim Tablename, HeaderName As String

            Dim dtx As New DataTable
            Dim strcommand As String
            Dim SelectCommand, HeaderWidth, Datatype As String
            ' Only the first row of the parameter table is read; its comboascdsc flag decides
            ' whether the lookup list is shown oldest or newest first.
            strcommand = "Select * from parameter"
            dtx = KbModCommonForAll.pmsFillDataTable(strcommand, pms.ADOStrcnn)
            HeaderName = "SNO,SDATE,INVDATE,BLOCK NAME,FLAT TYPE"
            HeaderWidth = "60,100,100,150,150"
            Datatype = "16,16,16,16,16"

            If dtx.Rows(0)("comboascdsc") = True Then
                ' Val(p.SNO) sorts serials as numbers rather than text, so 10 comes after 9
                ' instead of after 1.
                SelectCommand = "Select p.sno As SNO,p.sdate AS SDATE,p.invdate AS INVDATE,pbm.PropertyBlockName AS BLOCKNAME,pfm.PropertyBlockName AS FLATTYPE  From ((PropertyBill As P left join PropertyBlockMaster As pbm on p.blockno=pbm.sno)  left join PropertyFlatTypeMaster As pfm on p.flatno=pfm.sno)  ORDER BY Val(p.SNO) ASC "
            Else
                SelectCommand = "Select p.sno As SNO,p.sdate AS SDATE,p.invdate AS INVDATE,pbm.PropertyBlockName AS BLOCKNAME,pfm.PropertyBlockName AS FLATTYPE  From ((PropertyBill As P left join PropertyBlockMaster As pbm on p.blockno=pbm.sno)  left join PropertyFlatTypeMaster As pfm on p.flatno=pfm.sno)  ORDER BY Val(p.SNO) DESC "
            End If
            dtx.Dispose()
            dtx = Nothing
            dtx = New DataTable
            dtx = KbModCommonForAll.pmsFillDataTable(SelectCommand, pms.ADOStrcnn)
            Dim du As pmsDialog
            du = New pmsDialog
            Dim lstr As String
            ' The dialog returns the chosen serial as text, and an empty string means nothing was
            ' picked, so the box is left unchanged.
            lstr = du.asShowDialog(Me, pmsNewFormDeligate(pmsMdlBackGroundWorker.frmPartyList, "frmPROPERTYlist"), "PROPERTY LIST", dtx, HeaderName, HeaderWidth, Datatype, 1, "0", pmsObjectClientLocation(txtSno), True, 500, 300, 1, 0, 1)
            dtx.Dispose()
            dtx = Nothing
            If lstr = "" Then Exit Sub
            txtSno.Text = lstr

        End If
        ' Insert replaces the box with a fresh serial for the PropertyBill table.
        If e.KeyCode = Keys.Insert Then txtSno.Text = CStr(SK_NewMultiIntSNo("sno", "PropertyBill", pms.G_Con, Nothing, ""))
    End Sub
    ''' <summary>
    ''' Checks one key press at a time: any character other than a digit, a decimal point, backspace
    ''' or carriage return is cleared before the control receives it.
    ''' </summary>
    Public Sub KeyValidateRk(ByRef Intkeyvalue As KeyPressEventArgs)
        On Error Resume Next

        Dim sString As String

        'Coded on 30-02-2011 for Decimal Places.
        sString = "0123456789." & Chr(Keys.Back) & ControlChars.Cr

        If InStr(sString, Intkeyvalue.KeyChar) = 0 Then
            Intkeyvalue.KeyChar = ""
        End If
    End Sub

    Private Sub btnshowrecord_Click(sender As Object, e As EventArgs) Handles btnshowrecord.Click
        On Error Resume Next
        Dim dtx As New DataTable

        Dim i As Integer
        Dim Str As String = String.Empty
        Dim str1 As String
        Dim totalAmt, grossamt As Double
        grossamt = 0
        ' The checks run in this order: serial, block, invoice date, then at least one product
        ' row, and each one stops at the first empty field and moves focus to it.
        If txtSno.Text = "" Then
            MsgBox("Serial no not found")
            txtSno.Focus()
            Exit Sub
        Else
            If txtBlock.Text = "" Then
                MsgBox("Please enter Block name") : txtBlock.Focus() : Exit Sub
            Else
                If txtInvdate.Text = "" Then
                    MsgBox("Please Enter InvDate") : txtInvdate.Focus() : Exit Sub
                Else
                    Dim Str3 = DGrid2.RowCount
                    If Str3 < 1 Then
                        MsgBox("Please Select Product") : txtitem.Focus() : Exit Sub
                    End If
                End If
            End If
        End If

        ' The list is rebuilt from scratch on every click, so tick marks and invoice numbers typed
        ' into DGrid1 earlier are lost.
        DGrid1.Rows.Clear()
        Dim StrWhereClause As String = String.Empty
        'Coded on 22-02-2011 for Edited of transaction entry form.
        If txtBlock.Text.Trim <> "" Then
            ' str1 starts with " and " because it is appended after the NOT IN clause, while
            ' StrWhereClause has no leading "and" because it stands alone after WHERE in the count
            ' query.
            str1 = " and P.blockno=" & Val(txtBlockno.Text).ToString
            StrWhereClause = " P.blockno=" & Val(txtBlockno.Text).ToString
        End If

        If txtflattype.Text.Trim <> "" Then
            ' The filter is on the flattype column but takes its value from txtFlatno, not from
            ' the text shown in txtflattype.
            str1 = str1 & " and P.flattype=" & Val(txtFlatno.Text).ToString
            StrWhereClause = StrWhereClause & " and P.flattype=" & Val(txtFlatno.Text).ToString
        End If

        ' The NOT IN subquery drops properties that already have a detail row for the same month
        ' and year as the invoice date, so any invoice date in a given month hides every property
        ' billed in that month.
        Str = "Select p.sno as sno, p.propertyname as propertyname,p.propertysize as propertysize,'' AS invno, p.onwercode as onwercode, p.rentercode as rentercode, pown.pname as ownername, prent.pname as rentername,  POWN.PHONE1 AS OWNERPHONE, PRENT.PHONE1 AS RENTERPHONE,P.BILLTO  from ((PropertyMaster as p LEFT JOIN PARTY AS POWN ON P.ONWERCODE=POWN.PCODE)   LEFT JOIN PARTY AS PRENT ON P.RENTERCODE=PRENT.PCODE)  "
        'Add and Stop to show that property which Invoice no is already Generated...
        Str = Str & "  WHERE P.SNO NOT IN (SELECT PROPERTYNO FROM PROPERTYBILLDETAILS WHERE FORMAT(MONTHDATE,'MM/yyyy')='" & Format(CDate(txtInvdate.Text), "MM/yyyy") & "' )" & str1

        Label9.Visible = True
        Label10.Visible = True
        Label11.Visible = True
        Label12.Visible = True

        Dim SQLR As String
        ' Label10 gets the total number of properties under the block and flat filter, whether
        ' billed or not.
        SQLR = "select Count(*) as cnt from PropertyMaster as p where " & StrWhereClause & ""
        Dim dataR As New DataTable
        dataR = KbModCommonForAll.pmsFillDataTable(SQLR, pms.ADOStrcnn)
        Dim ptot As Integer = CInt(Val(dataR.Rows(0)("cnt").ToString))
        Label10.Text = CStr(ptot)
        'Fill Pending Count...
        Dim SQLP As String
        ' Counts the properties still unbilled for the month, using the same exclusion as the main
        ' query.
        SQLP = "select Count(*) as cnt from PropertyMaster as p WHERE p.SNO Not IN (SELECT PROPERTYNO FROM PROPERTYBILLDETAILS WHERE FORMAT(MONTHDATE,'MM/yyyy')='" & Format(CDate(txtInvdate.Text), "MM/yyyy") & "' )" & str1
        Dim dataP As New DataTable
        dataP = KbModCommonForAll.pmsFillDataTable(SQLP, pms.ADOStrcnn)
        Dim ppending As Integer = CInt(Val(dataP.Rows(0)("cnt").ToString))
        ' The already-billed figure is total minus pending, e.g. 40 properties with 25 unbilled
        ' shows 15.
        Label11.Text = CStr(ptot - ppending)


        dtx = KbModCommonForAll.pmsFillDataTable(Str, pms.ADOStrcnn)
        For Each row As DataRow In dtx.Rows
            DGrid1.Rows.Add()
            i = DGrid1.RowCount - 1
            ' Every listed property starts ticked, so it is included at save unless the user
            ' unticks it.
            DGrid1("Column1", i).Value = True
            DGrid1(1, i).Value = row("propertyname").ToString ' property name
            ' A renter code of 0 means the owner is billed. Only one of code columns 3 and 5 is
            ' filled, and save stores them as BillTo and BillToWhon, with a blank becoming 0
            ' through Val.
            If row("rentercode").ToString = 0 Then
                DGrid1(2, i).Value = row("OWNERNAME").ToString   ' owner
                DGrid1(3, i).Value = row("onwercode").ToString  'OWNERCODE
                DGrid1(4, i).Value = "" ' renter
                DGrid1(5, i).Value = "" ' renter
                DGrid1(6, i).Value = row("ownerphone").ToString
            Else
                DGrid1(2, i).Value = "" ' owner
                DGrid1(3, i).Value = "" 'OWNERCODE
                DGrid1(4, i).Value = row("rentername").ToString ' renter
                DGrid1(5, i).Value = row("rentercode").ToString ' renter
                DGrid1(6, i).Value = row("renterphone").ToString
            End If
            DGrid1(7, i).Value = row("propertysize").ToString
            Dim GrossbillAmt As Double = 0
            Dim Roundedbillamt As String
            ' Adds up each product row for this property. The unit amount is the property's size
            ' when column 2 says PROPERTY SIZE, otherwise column 3, and it is multiplied by column
            ' 5. For example, size 1200 with 2 in column 5 gives 2400.
            For intRow As Integer = 0 To DGrid2.RowCount - 1
                Dim qtys As Double = 0
                Dim phyAmount As Double = 0
                Dim itemGross As Double = 0
                Dim itemTax As Double = 0
                Dim saletax As String = ""
                qtys = Val(DGrid2(5, intRow).Value.ToString)
                If DGrid2(2, intRow).Value.ToString = "PROPERTY SIZE" Then
                    phyAmount = Val(row("propertysize").ToString)
                Else
                    phyAmount = Val(DGrid2(3, intRow).Value.ToString)
                End If
                saletax = DGrid2(6, intRow).Value.ToString
                itemGross = phyAmount * qtys

                itemTax = 0
                Dim qty As Double = qtys
                Dim dis As Double = 0
                Dim grsamt As Double = phyAmount
                Dim billamt2 As Double = 0
                Dim tax As Single = 0
                Dim tax2 As String = saletax
                Dim mprice As Double = 0
                Dim billtype As Integer = 0
                Dim fgstRate2 As Double = 0
                Dim igstRate2 As Double = 0
                Dim cessRate2 As Double = 0
                Dim addTaxRate2 As Double = 0
                Dim mrp2 As Double = 0
                Dim taxname2 As String = ""
                ' The item's tax comes from pms.TaxCal_NET, which is given column 6 as the tax
                ' name and the unit amount, and it is added on top of the item's gross.
                itemTax = CDbl(pms.TaxCal_NET(qty, dis, grsamt, billamt2, tax, tax2, mprice, billtype, fgstRate2, igstRate2, cessRate2, addTaxRate2, mrp2, taxname2, False))
                GrossbillAmt += itemGross + itemTax

            Next

            Roundedbillamt = String.Empty
            If pms.Mytable328.Fields!RoundedValue.Value = 0 Then
                Roundedbillamt = "0.00"
            ElseIf pms.Mytable328.Fields!RoundedValue.Value = 1 Then
                Roundedbillamt = Format(pms.RoundT(GrossbillAmt, "RoundedValue") - GrossbillAmt, "########0.00")
            ElseIf pms.Mytable328.Fields!RoundedValue.Value = 2 Then
                Roundedbillamt = Format(pms.RoundT(GrossbillAmt, "RoundedValue") - GrossbillAmt, "########0.00")
            Else
                Roundedbillamt = "0.00"
            End If

            ' The row total is the gross after pms.RoundT under the RoundedValue setting, kept to
            ' two decimals.
            totalAmt = Format((pms.RoundT(GrossbillAmt, "RoundedValue")), "########0.00")

            DGrid1(8, i).Value = Format(CDbl(totalAmt), "########0.00")
            ' Column 10 keeps the property's serial, which save writes as PropertyNo and which the
            ' next month-exclusion check matches against.
            DGrid1(10, i).Value = row("sno").ToString  'sno
            ' The running sum uses the formatted total, so the grand total is the sum of
            ' already-rounded row amounts.
            grossamt = grossamt + DGrid1(8, i).Value
        Next
        Dim count = DGrid1.RowCount()
        Label6.Text = CStr(count)
        ' Label6 shows the number of properties listed and Label7 their combined total.
        Label7.Text = Format(CDbl(grossamt), "##########0.00")

    End Sub


    Private Sub txtitem_DoubleClick(sender As Object, e As EventArgs) Handles txtitem.DoubleClick


        On Error Resume Next

        Dim str As String
        Dim dt21 As New DataTable
        ' The left join keeps products that have no stock rows; first(b.salerate) takes one sale
        ' rate per product, or null when there is no stock.
        str = "Select p.pno1,p.pname,first(b.salerate) As Rate,p.saletax from product p left join stock b On p.pno1=b.pno1 group by p.pno1, p.pname,p.saletax ORDER BY p.pname"
        dt21 = KbModCommonForAll.pmsFillDataTable(str, pms.ADOStrcnn)
        Dim HeaderName As String = "Code,Product,Rate,SaleTax"
        Dim HeaderWidth As String = "75,200,100,100"
        Dim datatype As String = "16,16,64,64"
        Dim du As pmsDialog


        du = New pmsDialog
        Dim lstr As String
        ' The "0,1,2,3" argument asks for four columns, which come back joined with "::" in the
        ' order code, name, rate, tax.
        lstr = du.asShowDialog(Me, pmsNewFormDeligate(pmsMdlBackGroundWorker.frmPartyList, "frmProductlist"), "Product List", dt21, HeaderName, HeaderWidth, datatype, 1, "0,1,2,3", pmsObjectClientLocation(txtitem), True, 500, 300, 1, 0, 1)
        If lstr = "" Then Exit Sub

        Dim strarray As String()
        ' Split by position: index 0 is the product code, 1 the name, 2 the rate and 3 the tax
        ' name.
        strarray = Split(lstr, "::")
        txtitem.Text = strarray(1)
        txtpno1.Text = strarray(0)

        txtRate.Text = Format(Val(strarray(2)), "########0.00")
        txtTax.Text = strarray(3)
        ' Sending TAB moves focus to the next control, as if the user had pressed Tab.
        SendKeys.Send("{TAB}")

    End Sub

    ''' <summary>
    ''' Save needs a completed show step: DGrid1 must have rows, and every ticked row needs an
    ''' invoice number in column 9. Unticked rows are skipped both here and when the details are
    ''' inserted.
    ''' </summary>
    Private Sub btnsavebill_Click(sender As Object, e As EventArgs) Handles btnsavebill.Click

        On Error Resume Next
        Dim StrDtl As String = String.Empty
        Dim StrM As String = String.Empty
        Dim StrBillSno As String = String.Empty


        Dim UserLog As New List(Of PmsUtl.UserLogModel)()
        If txtSno.Text = "" Then
            MsgBox("Serial no Not found") : txtSno.Focus() : Exit Sub
        Else
            If txtBlock.Text = "" Then
                MsgBox("Please enter Block name") : txtBlock.Focus() : Exit Sub
            Else
                If txtInvdate.Text = "" Then
                    MsgBox("Please Enter InvDate") : txtInvdate.Focus() : Exit Sub
                Else
                    Dim Str3 = DGrid2.RowCount
                    If Str3 < 1 Then
                        MsgBox("Please Select Product") : txtitem.Focus() : Exit Sub
                    End If
                    'Added On 14-04-2011 Exit SavePropertyBillGeneration When not fill propertyList.
                    If DGrid1.RowCount < 1 Then
                        MsgBox("Please Fill PropertyDeatail") : txtitem.Focus() : Exit Sub
                    End If
                    'Added On 15-12-2011 for Invoice No Generate Property Bill.
                    Dim k As Integer
                    ' Stops at the first ticked row without an invoice number, before anything is
                    ' written.
                    For k = 0 To DGrid1.RowCount - 1
                        'Added on 17-2-2012 for CheckBox Checked and UnChecked Infornation .CheckBox UnChecked Consider to Ingnore.

                        If DGrid1(0, k).Value = True Then
                            Dim InvNo As String
                            'Added on 6-11-2010 for Nullcheck
                            If IsDBNull(DGrid1(9, k).Value) = True Then
                            Else
                                If DGrid1(9, k) Is Nothing Then
                                Else
                                    InvNo = DGrid1(9, k).Value.ToString
                                End If
                            End If
                            ' When the cell is null, InvNo stays Nothing, and in Visual Basic
                            ' Nothing = "" is True, so a null cell also raises the message.
                            If InvNo = "" Then MsgBox("Please Generate the Invoice To Save The Bill !!") : btnGeneratebill.Focus() : Exit Sub
                        End If
                    Next
                End If
            End If
        End If

        'Added On 30-10-2011 for Param Validation.
        If G_Con1.State = ConnectionState.Closed Then G_Con1.Open()

        'New Code Added on 9-7-2010 for Save & quit
        Dim objodbccmd As OleDbCommand
        ' Nothing happens unless the button caption is exactly this text, because the code below
        ' runs only inside this check.
        If btnsavebill.Text = "Generate/&Save Records" Then

            ' The confirmation prompt repeats the button caption and adds the application title
            ' and the form's caption as the heading.
            Dim CAP As String = My.Application.Info.Title & "(" & Text & ")" : Dim MSG As String : Dim STY As MsgBoxStyle : Dim ANS As MsgBoxResult : STY = MsgBoxStyle.Question + MsgBoxStyle.YesNo : Dim Msgstr As String : Msgstr = btnsavebill.Text.Trim : MSG = Mid(Msgstr, 1, Len(Msgstr)) & " !!! " & vbCr & "Are You Sure ?" : ANS = MsgBox(MSG, STY, CAP)

            If ANS = vbYes Then

                objodbccmd = New OleDbCommand
                ' OleDb matches parameters by position, not by name, so the Add calls below must
                ' follow the order of the placeholders.
                StrM = "Insert into PropertyBill(sno, sdate, blockno,invdate,flatno)" & _
                                         "values  (@_sno, @_sdate, @_blockno, @_invdate,@_flatno) "
                objodbccmd = New OleDbCommand(StrM, G_Con1)
                ' Val turns text that isn't a number into 0 instead of failing, so a bad serial is
                ' stored as 0.
                objodbccmd.Parameters.Add("@_sno", OleDbType.Integer).Value = Val(txtSno.Text)
                objodbccmd.Parameters.Add("@_sdate", OleDbType.Date).Value = CDate(txtDate.Text)
                objodbccmd.Parameters.Add("@_blockno", OleDbType.Integer).Value = Val(txtBlockno.Text)
                objodbccmd.Parameters.Add("@_invdate", OleDbType.Date).Value = CDate(txtInvdate.Text)
                objodbccmd.Parameters.Add("@_flatno", OleDbType.Integer).Value = Val(txtFlatno.Text)

                objodbccmd.ExecuteNonQuery()
                objodbccmd.Dispose()

                UserLog = New List(Of PmsUtl.UserLogModel)()
                ' Each product row gives one user-log entry and one PropertyBillProductDetails row
                ' under the same serial.
                For i = 0 To DGrid2.RowCount - 1
                    UserLog.Add(New PmsUtl.UserLogModel(Val(DGrid2(0, i).Value()), "", Val(DGrid2(3, i).Value()), 0.0, "N", i))
                    objodbccmd = New OleDbCommand
                    StrDtl = "Insert into PropertyBillProductDetails(sno,pno1,QTYType,QTY,Rate,saletax)" & _
                                                       "values  (@_sno,@_pno1,@_Qtytype,@_Qty,@_Rate,@_saletax)"
                    objodbccmd = New OleDbCommand(StrDtl, G_Con1)
                    objodbccmd.Parameters.Add("@_sno", OleDbType.Integer).Value = Val(txtSno.Text)
                    objodbccmd.Parameters.Add("@_pno1", OleDbType.Integer).Value = Val(DGrid2(0, i).Value)
                    ' A QTY row stores type 2 with the quantity from column 3. Any other billing
                    ' type stores type 1 with quantity 1.
                    If DGrid2(2, i).Value = "QTY" Then
                        objodbccmd.Parameters.Add("@_Qtytype", OleDbType.Integer).Value = 2
                        objodbccmd.Parameters.Add("@_Qty", OleDbType.Integer).Value = Val(DGrid2(3, i).Value)
                    Else
                        objodbccmd.Parameters.Add("@_Qtytype", OleDbType.Integer).Value = 1
                        objodbccmd.Parameters.Add("@_Qty", OleDbType.Integer).Value = 1
                    End If

                    ' The rate stored here is column 5, the same value the show step multiplied
                    ' by.
                    objodbccmd.Parameters.Add("@_Rate", OleDbType.Double).Value = Val(DGrid2(5, i).Value)
                    objodbccmd.Parameters.Add("@_saletax", OleDbType.VarChar).Value = DGrid2(6, i).Value
                    objodbccmd.ExecuteNonQuery()
                    objodbccmd.Dispose()
                Next

                'Added on 9-7-2010 for Save & quit

                For i = 0 To DGrid1.RowCount - 1
                    'Added on 17-2-2012 for CheckBox Checked and UnChecked Infornation .CheckBox UnChecked Consider to Ingnore.

                    If DGrid1(0, i).Value = True Then
                        ' InvNo is declared inside the loop, but in Visual Basic a local keeps its
                        ' value across iterations when not re-initialised, so a row with a null
                        ' cell can reuse the previous row's number.
                        Dim InvNo As String
                        'Added on 6-11-2010 for Nullcheck
                        If IsDBNull(DGrid1(9, i).Value) = True Then
                        Else
                            If DGrid1(9, i) Is Nothing Then
                            Else
                                InvNo = DGrid1(9, i).Value.ToString
                            End If
                        End If
                        'Added On 15-12-2011 for Invoice No Generate Property Bill.
                        If New String(InvNo.ToCharArray()) = "" Then Continue For
                        objodbccmd = New OleDbCommand
                        ' The detail row stores the invoice date as MonthDate, so these properties
                        ' drop out of the show list for that month from now on.
                        StrBillSno = "Insert into PropertyBillDetails(sno,PropertyNo,BillTo,BillToWhon,MobileNo,MonthDate,[Size],Gross,InvNo)" & _
                            "values  (@_sno,@_PropertyNo,@_BillTo,@_BillToWhon,@_MobileNo,@_MonthDate,@_Size,@_Gross,@_InvNo)"
                        objodbccmd = New OleDbCommand(StrBillSno, G_Con1)
                        objodbccmd.Parameters.Add("@_sno", OleDbType.Integer).Value = Val(txtSno.Text)
                        objodbccmd.Parameters.Add("@_PropertyNo", OleDbType.Integer).Value = Val(DGrid1(10, i).Value.ToString)
                        objodbccmd.Parameters.Add("@_BillTo", OleDbType.Integer).Value = Val(DGrid1(3, i).Value.ToString)
                        objodbccmd.Parameters.Add("@_BillToWhon", OleDbType.Integer).Value = Val(DGrid1(5, i).Value.ToString)
                        objodbccmd.Parameters.Add("@_MobileNo", OleDbType.VarChar).Value = DGrid1(6, i).Value.ToString
                        objodbccmd.Parameters.Add("@_MonthDate", OleDbType.Date).Value = CDate(txtInvdate.Text)
                        objodbccmd.Parameters.Add("@_Size", OleDbType.Integer).Value = Val(DGrid1(7, i).Value.ToString)
                        objodbccmd.Parameters.Add("@_Gross", OleDbType.Double).Value = Val(DGrid1(8, i).Value.ToString)
                        objodbccmd.Parameters.Add("@_InvNo", OleDbType.VarChar).Value = InvNo
                        objodbccmd.ExecuteNonQuery()
                        objodbccmd.Dispose()
                    End If
                Next


                ' Called only after all three inserts have run.
                Call pk_saveBillgenetation()
                'Added On 17-03-2010 for PrintOut
                Dim ZZ As String = ""
                ' The serial is copied before txtSno is given a new number, so the print and the
                ' user log both use the bill just saved.
                ZZ = txtSno.Text
                dorlelioShowPrintDialog("RENTALBILLING", "", "RENTALBILLING", ZZ, "00", "", "", False)
                ' A fresh serial is loaded straight away so the next bill can be entered without
                ' pressing Insert.
                txtSno.Text = CStr(SK_NewMultiIntSNo("sno", "PropertyBill", pms.G_Con, Nothing, ""))
                Label9.Visible = False
                Label10.Visible = False
                Label11.Visible = False
                Label12.Visible = False

                PmsUtl.WriteUserlog_Thread("Rental Billing Entry", ZZ, "MASTERCREATION", "", "", "", "", "", UserLog, 1, 0)
                ' PropertyBillClear runs after printing and logging, so those calls still see the
                ' saved serial.
                Call PropertyBillClear()
                txtBlock.Focus()
            End If

        End If
    End Sub

    Private Sub txtQtyValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtyValue.KeyPress
        On Error Resume Next

        ' Enter in the quantity value box moves focus to the rate box.
        If Asc(e.KeyChar) = Keys.Enter Then
            txtRate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a product row loads it into the edit boxes, the same as pressing Enter
    ''' below.
    ''' </summary>
    Private Sub DGrid2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGrid2.CellDoubleClick
        On Error Resume Next

        Call PropertyBillProductAddUp()
    End Sub

    Private Sub DGrid2_KeyDown(sender As Object, e As KeyEventArgs) Handles DGrid2.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Return Then
            Call PropertyBillProductAddUp()
            ' Suppressing the key stops the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the current DGrid2 row into the product edit boxes and keeps its index in
    ''' txtgridindex, then blanks columns 0 to 5. Column 6, the tax, keeps its value.
    ''' </summary>
    Public Sub PropertyBillProductAddUp()
        On Error Resume Next
        Dim RowIndex As Integer, count As Integer
        RowIndex = DGrid2.CurrentRow.Index
        If RowIndex < 0 Then
        Else
            txtpno1.Text = CStr(Val(DGrid2(0, RowIndex).Value))
            txtitem.Text = CStr(DGrid2(1, RowIndex).Value)
            txtQty.Text = CStr(DGrid2(2, RowIndex).Value)
            txtQtyValue.Text = CStr(Val(DGrid2(3, RowIndex).Value))
            txtbillingon.Text = CStr(DGrid2(4, RowIndex).Value)

            txtRate.Text = CStr(DGrid2(5, RowIndex).Value)
            txtTax.Text = CStr(DGrid2(6, RowIndex).Value)

            txtgridindex.Text = CStr(RowIndex)
            For count = 0 To 5
                DGrid2(count, RowIndex).Value = ""
            Next count
        End If

    End Sub


    Private Sub txtSno_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSno.KeyDown
        On Error Resume Next
        Dim s As String = ""
        If e.KeyCode = Keys.Escape Then

            ' Escape first checks whether the typed serial can be used. If not, s holds the name
            ' that reserved it, and the message shows that name.
            If Sk_MultiIntNoCreatable(txtSno, "sno", " ", "PropertyBill", pms.G_Con, s, "", "") = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & s & " ???", MsgBoxStyle.Information)
                txtSno.Focus()
            Else
                ' Only when the serial is saved does CheckBox1 get unticked and focus move to the
                ' save button.
                If SK_SavemultiStrSno_Sql(txtSno, "sno", "PropertyBill") = True Then
                    If CheckBox1.Checked = True Then CheckBox1.Checked = False
                    btnsavebill.Focus()
                End If
            End If

            ' This check runs whatever the serial outcome was, so an empty block sends focus to
            ' the product box.
            If txtBlock.Text = "" Then txtitem.Focus()


        End If
    End Sub

    Private Sub txtRate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRate.KeyPress
        On Error Resume Next
        ' Key handling for the rate box is passed to DateFormatDll.Module1.KeyF, not to
        ' KeyValidateRk.
        DateFormatDll.Module1.KeyF(e)
    End Sub

End Class
