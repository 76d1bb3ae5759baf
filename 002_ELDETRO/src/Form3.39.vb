' Handles the sale form's GST supply-details popup, party lookup, key handling, customer-info menu
' toggles and form start-up. Form3_Shown runs first: it sizes the form inside the MDI parent,
' starts the pmsessgb session, and restores the three customer-info toggles, whose CheckedChanged
' handlers then fire. Once a party is picked, runPartyChangeBackgroundWorker parses the party code
' from TextParty and hands a dictionary to bgwParty. asSaleGSTINDetails copies party address and
' state fields into pmsFrmDistributionObjectControls and shows it modally. Whether it is shown
' depends on registration status, a hide parameter and an invoice-value limit.
#Region "Imports"
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports System.Data.SqlClient
#End Region

Partial Friend Class Form3
  Inherits System.Windows.Forms.Form

#Region "Control"
  ''' <summary>
  ''' Declared WithEvents so the Handles clauses below can bind CheckedChanged to these menu items;
  ''' each toggles one customer-info type.
  ''' </summary>
  Public WithEvents tsmCustInfoTopInv As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents tsmCustInfoPrdLifting As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents tsmCustInfoSimilarPrd As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' Started only from runPartyChangeBackgroundWorker, which passes a Dictionary of party details
  ''' as the worker argument.
  ''' </summary>
  Public WithEvents bgwParty As System.ComponentModel.BackgroundWorker
#End Region

#Region "Variables"
#End Region

#Region "Variables:GST"
#End Region

#Region "Scheme Variables"
#End Region

  'party auto gst autofill
  Private Sub asSaleGSTINDetails()
    ' Any failing statement is skipped and execution continues, so a missing control or field
    ' leaves the popup partly filled rather than aborting.
    On Error Resume Next

    ' In this branch the popup is always filled as intrastate and shown; HIDEDOCINFO, the
    ' extra-fields menu option and the invoice limit are not consulted.
    If pmsIxvalinEnt = True Then
      '------------------------------------------------
      ' THIS IS BELOW TO GET THE DISTRIBUTION INFORMATION
      '------------------------------------------------
      pmsFrmDistributionObjectControls.lblCallerForm.Text = "SALE"
      pmsFrmDistributionObjectControls.lblInterState.text = "0"
      pmsFrmDistributionObjectControls.txtPlaceOfSupply.Text = Text2.Text
      pmsFrmDistributionObjectControls.txtAddressOfSupply.Text = Text3.Text
      pmsFrmDistributionObjectControls.txtSupplyState.Text = txtCommon(4).Text
      pmsFrmDistributionObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text

      pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled = False
      pmsFrmDistributionObjectControls.txtAddressOfSupply.Enabled = False
      pmsFrmDistributionObjectControls.txtSupplyState.Enabled = False
      pmsFrmDistributionObjectControls.txtSupplyStateCode.Enabled = False

      ' Enabled was set False just above, so the ElseIf branch runs and focus goes to Check1.
      If CBool(pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled) = True Then
        pmsFrmDistributionObjectControls.txtPlaceOfSupply.Focus()
      ElseIf pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled = False Then
        '------------------------------------------------
        'NOW IF THE DISTRIBUTION INFORMATION HAS TO BE INSERTED
        '------------------------------------------------
        pmsFrmDistributionObjectControls.Check1.Focus()
      End If

      pmsFrmDistributionObjectControls.txtSupplyState.Text = txtCommon(4).Text
      pmsFrmDistributionObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text

      pmsFrmDistributionObjectControls.Frame6.Enabled = False
      ' Focus index 1 is passed to the distribution form as text.
      pmsFrmDistributionObjectControls.lblFocusObjIndex.Text = 1

      pmsFrmDistributionObjectControls.txtRMDate.Text = Text6.Text
      ' Pincode is read from the party record just before the modal dialog opens, so the dialog
      ' sees the current party.
      pmsFrmDistributionObjectControls.Pincode = asGetMfpPartyField("pincode")
      pmsFrmDistributionObjectControls.ShowDialog()

    Else
      Dim rsMfpParty As New ADODB.Recordset
      ' Any PARAMETER2 row with FIELDNAME1 = 'HIDEDOCINFO' checks cbHide, which later suppresses
      ' ShowDialog for both registered and unregistered parties.
      Dim drList() As DataRow = GetParameter2DataTable("fieldname1='HIDEDOCINFO'", False, 0, False)
      If drList.Length > 0 Then
        pmsFrmDistributionObjectControls.cbHide.Checked = True
      End If

      ' When the menu option is checked the method returns before any GST fields are filled;
      ' cbHide may already have been set.
      If PopupMenuFrm1.mnuDoNotShowExtraFields.Checked = True Then
        Exit Sub
      End If


      ' A party is treated as interstate when the company state code in Mytable1000 differs from
      ' the trimmed party state code in txtCommon(5); for example "27" against "24" sets the label
      ' to "1".
      If pms.Mytable1000.Fields("statecode").Value <> CType(txtCommon(5).Text, String).Trim Then
        '------------------------------------------------
        'THIS IS ABOVE FOR INTERSTATE PARTIES
        '------------------------------------------------
        pmsFrmDistributionObjectControls.lblInterState.text = "1"
        ' Place of supply is not disabled in the interstate branch, so its current Enabled state
        ' decides whether it or Check1 gets focus.
        If CBool(pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled) = True Then
          pmsFrmDistributionObjectControls.txtPlaceOfSupply.Focus()
        ElseIf pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled = False Then
          '------------------------------------------------
          'NOW IF THE DISTRIBUTION INFORMATION HAS TO BE INSERTED
          '------------------------------------------------
          pmsFrmDistributionObjectControls.Check1.Focus()
        End If
      Else
        ' For an intrastate party the address and state fields are copied from the sale form and
        ' then locked, so the user cannot edit them in the popup.
        pmsFrmDistributionObjectControls.lblInterState.text = "0"
        '------------------------------------------------
        ' THIS IS BELOW TO GET THE DISTRIBUTION INFORMATION
        '------------------------------------------------
        pmsFrmDistributionObjectControls.txtPlaceOfSupply.Text = Text2.Text
        '------------------------------------------------'------------------------------------------------
        ' THIS BELOW CODE IS FOR SHOWING THE ADDRESS IN THE GST DETAILS FRAME.......
        '------------------------------------------------
        pmsFrmDistributionObjectControls.txtAddressOfSupply.Text = Text3.Text
        pmsFrmDistributionObjectControls.txtSupplyState.Text = txtCommon(4).Text
        pmsFrmDistributionObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text

        pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled = False
        pmsFrmDistributionObjectControls.txtAddressOfSupply.Enabled = False
        pmsFrmDistributionObjectControls.txtSupplyState.Enabled = False
        pmsFrmDistributionObjectControls.txtSupplyStateCode.Enabled = False

        If CBool(pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled) = True Then
          pmsFrmDistributionObjectControls.txtPlaceOfSupply.Focus()
        ElseIf pmsFrmDistributionObjectControls.txtPlaceOfSupply.Enabled = False Then
          '------------------------------------------------
          'NOW IF THE DISTRIBUTION INFORMATION HAS TO BE INSERTED
          '------------------------------------------------
          pmsFrmDistributionObjectControls.Check1.Focus()
        End If
      End If
      '----------------------------------------------------------------
      'THIS BELOW CODE IS TO SHOPW THE DISTRIBUTION SCREEN FOR GST
      '----------------------------------------------------------------
      pmsFrmDistributionObjectControls.lblFlag.Text = "1"
      ' A non-blank Label65 marks the party as registered. Registered parties always get the popup
      ' unless cbHide is checked. Unregistered parties get it only above the invoice-value limit.
      If LTrim(RTrim(Label65.Text)) <> "" Then
        'NOW IF THE PARTY IS REGISTERED....
        pmsFrmDistributionObjectControls.Frame6.Enabled = False
        pmsFrmDistributionObjectControls.lblReg.text = "1"
        pmsFrmDistributionObjectControls.lblFocusObjIndex.Text = 1

        If pmsFrmDistributionObjectControls.cbHide.Checked = False Then
          pmsFrmDistributionObjectControls.Pincode = asGetMfpPartyField("pincode")
          pmsFrmDistributionObjectControls.ShowDialog()
        End If

      Else
        '-----------------------------------------------------------------
        'NOW IF THE PARTY IS NOT REGISTERED...NEED TO GO TO THE DISTRIBUTION INFO ONLY.
        '-----------------------------------------------------------------
        pmsFrmDistributionObjectControls.lblReg.text = "0"
        Dim pmsLimit As Short = 0
        ' The limit comes from the GSTUNREGINVOICEVALUE parameter. pmsLimit only holds the count
        ' of matching rows.
        drList = GetParameter2DataTable("fieldname1='GSTUNREGINVOICEVALUE'", False, 0, False)
        pmsLimit = drList.Length
        Dim limit As Double = 250000
        If pmsLimit = 0 Then
          ' When the parameter is absent a default row of 250000 is written, so later calls read
          ' it from the table instead of inserting again.
          pms.Db.Execute("INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('GSTUNREGINVOICEVALUE',250000)")
          limit = 250000
        Else
          ' Only the first matching row is used if several exist.
          limit = drList(0)("Fieldvalue1")
        End If
        ' The comparison is strictly greater. With the default limit, an invoice value of 250000
        ' shows no popup, while 250001 does. A non-numeric Text14 gives Val 0 and never exceeds
        ' the limit.
        If Val(Text14.Text) > limit Then


          pmsFrmDistributionObjectControls.txtSupplyState.Text = txtCommon(4).Text
          pmsFrmDistributionObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text

          pmsFrmDistributionObjectControls.Frame6.Enabled = False
          pmsFrmDistributionObjectControls.lblFocusObjIndex.Text = 1
          If Not pmsFrmDistributionObjectControls.cbHide.Checked Then
            pmsFrmDistributionObjectControls.Pincode = asGetMfpPartyField("pincode")
            pmsFrmDistributionObjectControls.ShowDialog()
          End If
        End If

      End If

    End If

  End Sub

  Private Sub Text23_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Text23.MouseHover
    On Error Resume Next
  End Sub

  Private Sub Label43_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Label43.TextChanged
    On Error Resume Next
    ' Contains is case-sensitive, so only the exact upper-case phrase turns the label red; any
    ' other text, including empty, sets it cyan.
    If Label43.Text.Contains("LIMIT EXCEED") Then
      Label43.BackColor = Color.Red
    Else
      Label43.BackColor = Color.Cyan
    End If
  End Sub

  Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
    On Error Resume Next
    ' A locked invoice number is cleared before the user is asked to confirm, so it is released
    ' even if they then cancel.
    Dim localEssGb As New pmsEssGbNet
    localEssGb.dmClearLockedInvNoFromXXX()

    Dim strMessage As String
    Dim nMsgType As MsgBoxStyle
    Dim nResponse As MsgBoxResult
    Dim pmsFuncName As String
    pmsFuncName = LTrim(RTrim(Command3.Text))
    ' The missing-invoice check runs only when the Command2 caption is "&Accept" and multi-window
    ' mode is on. A False result stops the close entirely.
    If Command2.Text = "&Accept" Then
      If pms.UseMultiWindow = True Then
        If asCheckInvoiceIfItIsMissing("SALE", Text5.Text, IIf(Combo17.Visible = True, Combo17.Text, "")) = False Then
          Exit Sub
        End If
      End If
    End If

    nMsgType = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
    ' Mid from position 2 drops the first character of the Command3 caption. For "&Cancel" the
    ' prompt shows "    Cancel !!!" followed by "Close This Window." on a new line.
    strMessage = Space(4) & Mid(pmsFuncName, 2, Len(pmsFuncName)) & " !!! " & Chr(13) & "Close This Window."
    nResponse = MsgBox(strMessage, nMsgType)
    If nResponse = MsgBoxResult.Ok Then
      ' Validation is disabled first so that control validation cannot block the close after the
      ' sale has been rejected.
      Me.AutoValidate = Windows.Forms.AutoValidate.Disable   'to temper to the validation process
      ' The sale is rejected using the invoice in Text5, the Combo17 series and this window's
      ' handle, before the selection form and this form close.
      pmsessgb.JK_RejectSale(Text5.Text, Combo17.Text, Me.Handle.ToInt32, 1, "")
      Call SK_FrmMulticolSelection.Close()
      Me.Close()
      If pms.UseMultiWindow = True Then
      End If
    End If
  End Sub
  Private Sub Textprddetail_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Textprddetail.KeyDown
    On Error Resume Next
    ' Escape hides Frame8 and returns to Text1. End moves focus to Combo10 and also hides Frame8
    ' in the separate check below.
    If e.KeyCode = System.Windows.Forms.Keys.Escape Then
      Frame8.Visible = False
      Text1.Focus()
    End If
    If e.KeyCode = System.Windows.Forms.Keys.End Then
      Combo10.Focus()
    End If

    If e.KeyCode = System.Windows.Forms.Keys.End Then
      Frame8.Visible = False
    End If

    ' A new converter instance is created on every key press, but only F9 uses it. The converted
    ' text replaces the field only when it is non-blank.
    Dim objectPmsEngToHinConverterNet4v2Main As New PmsEngToHinConverterNet4.main
    If e.KeyCode = Keys.F9 Then
      objectPmsEngToHinConverterNet4v2Main.ShowRegistrationFormDialog("http://converter.example/fl/enTohiConvertor.aspx")
      If LTrim(RTrim(objectPmsEngToHinConverterNet4v2Main.getHindiText)) <> "" Then
        Textprddetail.text = objectPmsEngToHinConverterNet4v2Main.getHindiText
      End If
      Textprddetail.Focus()

    End If

    ' And binds tighter than Or, so this is true for F2 with or without Ctrl or Alt, for Insert,
    ' and for Ctrl+D.
    If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F2 And e.Control Or e.KeyCode = Keys.F2 And e.Alt Or e.KeyCode = Keys.Insert Or e.KeyCode = Keys.D And e.Control Then
      GetNMaster(e.KeyCode, e, Me, Textprddetail)
    End If
  End Sub
  Private Sub Textprddetail_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Textprddetail.KeyPress
    On Error Resume Next

    ' Codes 97 to 122 are 'a' to 'z'; subtracting 32 gives the upper-case letter, so 'b' (98)
    ' becomes 'B' (66). Other characters pass through unchanged.
    If Asc(e.KeyChar) >= 97 And 122 >= Asc(e.KeyChar) Then e.KeyChar = Chr(Asc(e.KeyChar) - 32) : Exit Sub
  End Sub
  Private Sub tsmCustInfoTopInv_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsmCustInfoTopInv.CheckedChanged
    Dim isEnableDisableCustInfoSuccess As Boolean
    ' Each toggle sends a one-entry dictionary keyed "A", "B" or "C" with 1 for on and 0 for off,
    ' along with the menu text.
    Dim customerInfoTypes As New Dictionary(Of String, Int32)
    If tsmCustInfoTopInv.Checked = True Then
      customerInfoTypes.Add("A", 1)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoTopInv.Checked, tsmCustInfoTopInv.Text)
    Else
      customerInfoTypes.Add("A", 0)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoTopInv.Checked, tsmCustInfoTopInv.Text)
    End If
    ' The 250 ms pause and DoEvents let pending UI messages run before the customer-info panels
    ' are rebuilt and the grid is shown or hidden.
    Threading.Thread.Sleep(250)
    System.Windows.Forms.Application.DoEvents()
    asShowCutomerInformationVBNet()
    dmShowHideCustomerInfoGrid(Me)
  End Sub
  ''' <summary>
  ''' Same flow as the top-invoice toggle but for key "B". Errors are suppressed here, whereas the
  ''' "A" handler has no error trap.
  ''' </summary>
  Private Sub tsmCustInfoPrdLifting_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsmCustInfoPrdLifting.CheckedChanged
    On Error Resume Next

    Dim customerInfoTypes As New Dictionary(Of String, Int32)
    Dim isEnableDisableCustInfoSuccess As Boolean = False

    If tsmCustInfoPrdLifting.Checked = True Then
      customerInfoTypes.Add("B", 1)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoPrdLifting.Checked, tsmCustInfoPrdLifting.Text)
    Else
      customerInfoTypes.Add("B", 0)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoPrdLifting.Checked, tsmCustInfoPrdLifting.Text)
    End If
    Threading.Thread.Sleep(250)
    System.Windows.Forms.Application.DoEvents()
    asShowCutomerInformationVBNet()
    dmShowHideCustomerInfoGrid(Me)

  End Sub
  ''' <summary>
  ''' Same flow for key "C".
  ''' </summary>
  Private Sub tsmCustInfoSimilarPrd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsmCustInfoSimilarPrd.CheckedChanged
    On Error Resume Next

    Dim customerInfoTypes As New Dictionary(Of String, Int32)
    Dim isEnableDisableCustInfoSuccess As Boolean
    If tsmCustInfoSimilarPrd.Checked = True Then
      customerInfoTypes.Add("C", 1)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoSimilarPrd.Checked, tsmCustInfoSimilarPrd.Text)
    Else
      customerInfoTypes.Add("C", 0)
      isEnableDisableCustInfoSuccess = dmEnableDisableCustInfo(customerInfoTypes, tsmCustInfoSimilarPrd.Checked, tsmCustInfoSimilarPrd.Text)
    End If
    Threading.Thread.Sleep(250)
    System.Windows.Forms.Application.DoEvents()
    asShowCutomerInformationVBNet()
    dmShowHideCustomerInfoGrid(Me)

  End Sub
  Private Sub tsmCustInfo_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles tsmCustInfo.MouseHover
    ' The icon is made visible only for the balloon. The BalloonTipClosed handler hides it again.
    NotifyIcon1.Visible = True
    NotifyIcon1.BalloonTipTitle = "PMS Says."
    NotifyIcon1.BalloonTipText = "Customer's Info." & vbCr & "-------------------------------------------" & vbCr & _
                                "There are three options in customer information." & vbCr & _
                                 "a)Latest invoices display." & vbCr & "b)Product lifting display." & vbCr & _
                                 "c)Similar products display."
    ' The balloon is requested for 5000 ms; the system may shorten or lengthen the actual display
    ' time.
    NotifyIcon1.ShowBalloonTip(5000)

  End Sub

  Private Sub Form3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
    On Error Resume Next
    ' Cancel is forced False only while closing. Otherwise it is left as set by other validation.
    If isFormClosing = True Then
      e.Cancel = False
    End If
  End Sub

  Private Sub NotifyIcon1_BalloonTipClosed(ByVal sender As Object, ByVal e As EventArgs) Handles NotifyIcon1.BalloonTipClosed
    NotifyIcon1.Visible = False
  End Sub

  Public Sub Form3_Shown()
    On Error GoTo Err_Renamed


    ' The flag stays False until DistributionLoad has finished, so other code can tell whether
    ' start-up is complete.
    saleFormInitializationComplete = False
    Dim nomissinginvNo As Integer = 0

    Dim rstclient As New ADODB.Recordset

    Dim Params() As DataRow
    Dim n1 As Short

    Dim oStringBuilder As New System.Text.StringBuilder
    ' Numbered timestamps "1:" to "10:" are appended at each start-up stage in dd/MM/yy hh:mm:ss
    ' tt format.
    oStringBuilder.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    Me.Top = (Me.Height + pms.MDIForm1.MainMenu1.Height) - 25
    Me.Left = 5
    Me.MdiParent = pms.MDIForm1


    ' The missing-invoice flag passed to pmsessgb.Main becomes 1 only when running from a node and
    ' NOMISSINGINVONCLIENT has a positive first value. Otherwise it stays 0.
    If RunFromNode = True Then
      Params = GetParameter2DataTable("FIELDNAME1='NOMISSINGINVONCLIENT'", False, 0, False)
      n1 = 0
      n1 = Params.Length
      If n1 > 0 Then
        If Params(0)("FIELDVALUE1") > 0 Then
          nomissinginvNo = 1
        End If
      End If
    End If

    oStringBuilder.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

    ' The session is started with both connection strings, the login operator, date and time, and
    ' the node flags, before any invoice or grid setup below.
    pmsessgb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, nomissinginvNo)
    oStringBuilder.Append("3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

    asCheckSchemeOnLostFocus = True

    Command3.CausesValidation = False

    ' The form is sized to fill the MDI parent, and its position is then reset to the parent's top
    ' and left plus 5.
    Me.Width = pms.MDIForm1.Width
    Me.Height = pms.MDIForm1.Height
    Me.Top = pms.MDIForm1.Top
    Me.Left = pms.MDIForm1.Left + 5

    Dim q As Integer
    q = 0
    q1 = 0
    P_PrdCount = 0
    Dim bocoll As String
    Dim bocollTweak As String
    Dim bocollTag As String
    Dim infoTag As String
    Dim vviTag As String
    oStringBuilder.Append("4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    '--------------------------------------------------
    'BELOW IS FOR THE TOTAL USABLE COMPANY ASSIGNED BY ME WHILE SALE-STOCK.
    '--------------------------------------------------
    oStringBuilder.Append("5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    asShowComapnyWiseProductInInvoiceMethod()
    oStringBuilder.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    '-----------------------------------------------------------------------------------------------------
    CheckPrBth = 0

    bocollTweak = "Sales Return:{F5}:me"
    bocollTag = "CNote Adj.:{F3}:textparty"
    infoTag = "Party Ledger:^e:textparty"
    vviTag = "Party Outs.:^d:textparty"
    bocoll = "V.V.I :{F4}:me"
    ' Me.Tag holds shortcut entries joined by "::", each as label:key:target. For example "Sales
    ' Return:{F5}:me" pairs the label with F5 and this form, and "^e" denotes Ctrl+E.
    Me.Tag = bocollTweak & "::" & bocollTag & "::" & infoTag & "::" & vviTag & "::" & bocoll

    Text6.Text = Format(Today, "dd/MM/yyyy")

    ' Setting Checked to True raises the matching CheckedChanged handler, so restoring a saved
    ' toggle also enables that info type and refreshes the panels.
    If Val(ShowCustomerInfo(0)) = 1 Then
      tsmCustInfoTopInv.Checked = True
    End If

    If Val(ShowCustomerInfo(1)) = 1 Then
      tsmCustInfoPrdLifting.Checked = True
    End If

    If Val(ShowCustomerInfo(2)) = 1 Then
      tsmCustInfoSimilarPrd.Checked = True
    End If

    pmsFrmOtherInfo.lblOtherInfoType.Text = "SALE"
    ' The distribution form is told its caller by this form's Name, which it uses to decide which
    ' grid to show.
    pmsFrmDistributionObjectControls.lblCallerForm.Text = Me.Name  'THIS LINE IS USED FOR SHOWING THE GRID IN PMSFRMDISTRIBUTIONOBJECT
    ' The last finished sale invoice and its gross are loaded into the _FLX1_2 grid for the login
    ' operator.
    asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, _FLX1_2, "SALE", LoginOperator, True)
    oStringBuilder.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    LabelShow(49).Text = UCase(Format(Now, "ddd"))
    txtTime.Text = Format(Now, "hh:mm tt")

    ConvGrid.Visible = False
    _FLX1_1.Visible = False
    _FLX1_3.Visible = False
    _FLX1_5.Visible = False

    oStringBuilder.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    ' The initialization flag is set only after distribution loading, because a failure inside it
    ' is skipped by the error handler and start-up still completes.
    DistributionLoad(Me, 0, Nothing)
    saleFormInitializationComplete = True
    ToolTip1.SetToolTip(txtMobileNo, "SALE" & vbCrLf & "1. Press F11 or Ctrl+D to search Mobile No. in Party and Sale table." _
     & vbCrLf & "2. Press Ctrl+E to load the latest Sale record of this Mobile No.")

    oStringBuilder.Append("9: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    pnlLoading.Visible = False
    System.Windows.Forms.Application.DoEvents()
    oStringBuilder.Append("10: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
    ' The invoice number in Text5 at the end of loading is copied to txtTmpInv.
    txtTmpInv.Text = Text5.Text
    Exit Sub
' Resume Next continues with the statement after the one that failed, so every later start-up step
' still runs.
Err_Renamed:
    Resume Next
  End Sub

  Private Function runPartyChangeBackgroundWorker() As Integer
    On Error Resume Next

    ' A blank party clears all the party, GST and status fields, and the function then returns
    ' without starting the worker.
    If TextParty.Text = "" Then
      Text99.Text = ""
      Text2.Text = ""

      txtMobileNo.Text = ""
      txtCommon(4).Text = ""
      txtCommon(5).Text = ""
      Text3.Text = ""
      Label65.Text = ""
      Label43.Text = ""
      LabelShow(34).Text = ""
      LabelShow(36).Text = ""
    End If

    Dim AsSpace1 As Integer
    Dim AsParty As String
    Dim arrDetails As New Dictionary(Of String, Object)
    Dim PartyName As String
    Dim PartyCode As Integer
    AsParty = TextParty.Text
    If AsParty = "" Then
      Exit Function
    End If
    ' The code is taken from the text after the last space. "XYZ STORES 42" gives "42" and code
    ' 42. With no space, LastIndexOf returns -1, so the whole text is used. A text ending in a
    ' non-number gives 0 and a message.
    AsSpace1 = AsParty.LastIndexOf(" ") + 1
    PartyName = AsParty.Substring(AsSpace1)
    PartyCode = Val(PartyName)
    If Val(PartyCode) = 0 Then
      MsgBox("Party code is empty!")
      Exit Function
    End If
    arrDetails.Add("pmsGSTActive", pmsGSTActive)

    ' The mobile number is passed from the Tag, not the displayed text.
    arrDetails.Add("mobNo", txtMobileNo.Tag)
    arrDetails.Add("RegistrationNo", asMdlXML.RegistrationNo)
    arrDetails.Add("pcode", PartyCode)
    ' If the worker is already running, this request is dropped rather than queued, so a party
    ' change during a lookup starts no new lookup.
    If Not bgwParty.IsBusy = True Then
      bgwParty.RunWorkerAsync(arrDetails)
    End If

  End Function
End Class
