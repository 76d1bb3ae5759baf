Option Strict Off
Option Explicit On
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module P_ModVoucher

    ''' <summary>
    ''' First load of the payment voucher screen (jkShowVoucherEntry): sizes it to the main window,
    ''' starts the numbering helper on the current login, and loads it for a new voucher, or with
    ''' voucher mno shown for modify.
    ''' </summary>
    Public Sub VoucherLoadJK(ByRef FrmVch As Object, Optional ByVal mno As String = "")
        On Error Resume Next
        FrmVch.KeyPreview = True
        FrmVch.gross = 0
        FrmVch.Command2.CausesValidation = False
        FrmVch.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pms.MDIForm1.Width) - 50)
        FrmVch.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pms.MDIForm1.Height) - 700)
        FrmVch.Left = pms.MDIForm1.Left
        FrmVch.Top = pms.MDIForm1.Top
        FrmVch.cbAdvancePayment.Visible = pmsGSTActive
        pmsessgballVoucher = New pmsEssGbNetAll
        pmsessgballVoucher.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, SK_ModGlobalForDAO.asLoginDate, SK_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        jkfrmAdvPaymentVoucher = New frmMoneyDetail
        pmsFrmRevChargVhrobjControl = New pmsFrmRevChargeVhrObjJK
        If mno = "" Then
            VoucherLoad(FrmVch, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, "", "")
        Else
            FrmVch.Show()
            VoucherLoad(FrmVch, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, "Modify", mno)
        End If
    End Sub

    ''' <summary>
    ''' Readies the voucher screen: entMode "" shows it for a new entry, "Modify" keeps the loaded
    ''' captions, "Delete" returns to entry after a delete. In Accept mode a new number is proposed
    ''' (VoucherSerialNew). A voucher number in mno is then put into Text1, which loads it.
    ''' </summary>
    Public Sub VoucherLoad(ByRef frmVhr As Object, ByRef frmAdvance As frmMoneyDetail, ByRef pmsFrmRevChargeVHR As pmsFrmRevChargeVhrObjJK, Optional ByVal entMode As String = "", Optional ByVal mno As String = "")
        On Error Resume Next
        VoucherClear(frmVhr, frmAdvance, pmsFrmRevChargeVHR)
        If entMode = "" Then
            frmVhr.Show()
            Application.DoEvents()
            pms.Menu7 = 8011
            frmVhr.Text1.Visible = True
            frmVhr.Text = "Voucher Entry"
            frmVhr.Command1.Text = "&Accept"
            frmVhr.Command3.Visible = True
            frmVhr.Command3.Text = "Accept &Print"
            frmVhr.Text2.Text = Format(Now, "dd/MM/yyyy")
        End If
        If frmVhr.Command1.Text = "&Accept" Then
            VoucherSerialNew(frmVhr, frmAdvance, pmsFrmRevChargeVHR, entMode, mno, frmVhr.Text2.Text)
        End If
        If entMode = "Delete" Then
            frmVhr.Text1.Visible = True
            frmVhr.Text = "Voucher Entry"
            frmVhr.Command1.Text = "&Accept"
            frmVhr.Command3.Visible = True
            frmVhr.Command3.Text = "Accept &Print"
            frmVhr.Text1.Focus()
        ElseIf entMode = "" Then
            frmVhr.Text2.Focus()
        End If
        If mno <> "" Then
            ' Emptying Text1 first makes the assignment a real change, so the voucher is read.
            frmVhr.Text1.Text = ""
            frmVhr.Text1.Text = mno
        End If
    End Sub

    ''' <summary>
    ''' Proposes the next voucher number for date P_Date: the series number in Text1 (Text78 keeps
    ''' the series) and, when prodid numbers vouchers (2 running, 3 restarting each day), the next
    ''' numberd in Text10.
    ''' </summary>
    Public Sub VoucherSerialNew(ByRef frmVhr As Object, Optional ByRef frmAdvance As frmMoneyDetail = Nothing, Optional ByRef pmsFrmRevChargeVHR As pmsFrmRevChargeVhrObjJK = Nothing, Optional ByVal entMode As String = "", Optional ByVal mno As String = "", Optional ByVal P_Date As Object = Nothing)
        On Error Resume Next
        Dim VDate As Date = If(IsDate(P_Date), CDate(P_Date), Today)
        pmsessgballVoucher.JK_NewMultiSeriesNo_All(frmVhr.Text1, "", VDate, frmVhr.Text78.Text, "voucher", "mno", "mdate", False, 0, frmVhr.Handle.ToInt32, 0)
        Application.DoEvents()
        Dim prodid As Integer = Val(Mytable1000.Fields("prodid").Value & "")
        If prodid = 2 Or prodid = 3 Then
            Dim Qd As DAO.QueryDef
            If prodid = 2 Then
                Qd = pms.Db.CreateQueryDef("", "select max(numberd) as pw from voucher")
            Else
                Qd = pms.Db.CreateQueryDef("", "PARAMETERS pDate DateTime; select max(numberd) as pw from voucher where mdate = [pDate]")
                Qd.Parameters("pDate").Value = VDate.Date
            End If
            Dim Rs As DAO.Recordset = Qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
            frmVhr.Text10.Text = CStr(Val(Rs.Fields("pw").Value & "") + 1)
            Rs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties the voucher screen for the next entry: amounts, payment-mode details, narration,
    ''' account grid, bill adjustment, reverse-charge and advance-payment fields. The captions and
    ''' the reverse-charge dialog are left as they are.
    ''' </summary>
    Public Sub VoucherClear(ByRef frmVhr As Object, ByRef frmAdvance As frmMoneyDetail, ByRef pmsFrmRevChargeVHR As pmsFrmRevChargeVhrObjJK)
        On Error Resume Next
        frmVhr.Text3.Text = ""
        frmVhr.Text4.Text = ""
        frmVhr.Text5.Text = ""
        frmVhr.Text6.Text = ""
        frmVhr.Text7.Text = ""
        frmVhr.Text8.Text = ""
        frmVhr.Text10.Text = ""
        frmVhr.Text11.Text = ""
        frmVhr.Text12.Mask = ""
        frmVhr.Text12.Text = ""
        frmVhr.Text12.Mask = "##/##/####"
        frmVhr.Text20.Mask = ""
        frmVhr.Text20.Text = ""
        frmVhr.Text20.Mask = "##/##/####"
        frmVhr.Text13.Text = ""
        frmVhr.Text14.Text = ""
        frmVhr.Text15.Text = ""
        frmVhr.Text18.Text = ""
        frmVhr.Text19.Text = ""
        frmVhr.Command1.Enabled = False
        frmVhr.Command3.Enabled = False
        frmVhr.MSHFlexGrid1.ClearStructure()
        frmVhr.MSHFlexGrid1.Rows = 0
        frmVhr.Sk_AdjustGrid.ClearStructure()
        frmVhr.Sk_AdjustGrid.Rows = 0
        frmVhr.Sk_AdjustGrid.Visible = False
        frmVhr.MSHFlexGrid2.ClearStructure()
        frmVhr.MSHFlexGrid2.Rows = 0
        frmVhr.MSHFlexGrid2.Visible = False
        frmVhr.MSHFlexGrid3.Visible = False
        frmVhr.List1.Items.Clear()
        frmVhr.List2.Items.Clear()
        frmVhr.Frame8.Visible = False
        frmVhr.LabelAdj.Text = ""
        frmVhr.Command9.Tag = "0"
        frmVhr.ChkCreditinput.Checked = False
        frmVhr.cbAdvancePayment.Checked = False
        frmVhr.cbReverserChargeBasis.Checked = False
        frmVhr.Label8.Visible = False
        frmVhr.txtReverseBasisGross.Text = ""
        frmVhr.txtReverseBasisGross.Visible = False
        frmVhr.Label20.Visible = False
        frmVhr.txtonamt.Text = ""
        frmVhr.txtonamt.Visible = False
        frmVhr.Label21.Visible = False
        frmVhr.Txttaxamt.Text = ""
        frmVhr.Txttaxamt.Visible = False
        If Not frmAdvance Is Nothing Then
            frmAdvance.cbInterState.Checked = False
            frmAdvance.txtPlaceOfSupply.Text = ""
            frmAdvance.txtSupplyState.Text = ""
            frmAdvance.txtSupplyStateCode.Text = ""
            frmAdvance.txtProductName.Text = ""
            frmAdvance.txtProductCode.Text = ""
            frmAdvance.txtProductDesc.Text = ""
            frmAdvance.txtTaxPlan.Text = ""
            frmAdvance.txtAmount.Text = ""
            frmAdvance.txtOnAmount.Text = ""
            frmAdvance.txtTaxAmount.Text = ""
        End If
    End Sub

End Module
