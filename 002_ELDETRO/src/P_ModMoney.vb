' Runs the money receipt form: it proposes the next receipt number, validates the entry, and saves
' a header row in mytable9 plus one Mytable10 detail row per grid line, adding each line to the
' party's debit and credit. ShowMoney must run first, since it builds pmsessgball, which MoneyLoad
' uses for numbering. MoneyCheck gates MoneyReceiptAdd, SetBalance totals the grid, and
' MoneyRecordRead loads a saved receipt and switches the form to modify mode. Modify and delete
' subtract the stored detail amounts from party totals before removing those rows. Command1's
' caption and Menu8 carry the current mode between calls.
Imports ADODB
Imports System.Threading
Imports PmsGuidSourceNet4v2
Imports PmsUserRightsNet4v2
Imports PmsConversionNet4v2
Imports PmsUtl
Imports DateFormatDll
Imports Microsoft.VisualBasic.Compatibility
Imports Dao = Microsoft.Office.Interop.Access.Dao

Partial Module P_ModMoney
    ''' <summary>
    ''' Helper rebuilt by ShowMoney and initialised there with the connection strings and login
    ''' data; MoneyLoad calls its JK_NewMultiSeriesNo_All in accept mode, so ShowMoney has to run
    ''' before that call.
    ''' </summary>
    Public pmsessgball As New pmsEssGbNetAll
    ''' <summary>
    ''' Thread bound to mpLoad_operationMoneyAccept, which reloads the form in "Entry" mode; that
    ''' routine moves itself onto the form's own thread through Invoke, so the thread may be started
    ''' from outside the UI thread.
    ''' </summary>
    Public thr1 As New Threading.Thread(AddressOf mpLoad_operationMoneyAccept)
    ''' <summary>
    ''' Delegate signature that mpLoad_operationMoneyAccept uses to call itself again through
    ''' Control.Invoke.
    ''' </summary>
    Public Delegate Sub mpOperationLoadAccept(ByVal obj As Object)
    ''' <summary>
    ''' Thread bound to SerialNoWork, which computes the next receipt number, writes it into the
    ''' form and then suspends this same thread.
    ''' </summary>
    Private thrno As New Threading.Thread(AddressOf SerialNoWork)
    Private maxMultiNo As String = ""
    ''' <summary>
    ''' Delegate signature that SerialNoWork uses to call itself again through Control.Invoke.
    ''' </summary>
    Private Delegate Sub mpoperation(ByVal obj As Object)

    ''' <summary>
    ''' Opens the receipt form at the size of the MDI parent, fills its lists and then loads it. An
    ''' empty MNO starts a blank entry. Any other MNO runs MoneyLoad in "Modify" mode and places
    ''' that number in Text1.
    ''' </summary>
    Public Sub ShowMoney(ByRef frmMoney As Form8, Optional ByVal isMoneyLoadMdi As Integer = 0, Optional ByVal MNO As String = "")
        ' With On Error Resume Next any failing statement is skipped and the routine carries on,
        ' so a failed query or a missing control leaves that setting unchanged instead of stopping
        ' the form from opening.
        On Error Resume Next
        Dim intCount As Integer
        frmMoney.Height = 586
        Call MoneyComboAdd(frmMoney)
        Dim TagParam As String
        frmMoney.Command2.CausesValidation = False
        frmMoney.KeyPreview = True
        frmMoney.gross = 0
        ' The size is worked out in twips: the form is 50 twips narrower and 700 twips shorter
        ' than the MDI parent, converted back to pixels and placed at the parent's top-left
        ' corner.
        frmMoney.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pms.MDIForm1.Width) - 50)
        frmMoney.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pms.MDIForm1.Height) - 700)
        frmMoney.Left = pms.MDIForm1.Left
        frmMoney.Top = pms.MDIForm1.Top
        TagParam = "Adjustment:^d:Me"
        frmMoney.Tag = TagParam
        Dim Rst As New Recordset
        Dim Sqlst As String = String.Empty
        ' Command7 is usable only when MReceiptissue holds at least one row. The static cursor
        ' matters here, because with it RecordCount reports the real row count.
        Sqlst = "Select * From MReceiptissue Order By Seriesname,Fromno"
        Rst.Open(Sqlst, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        intCount = Rst.RecordCount
        If intCount > 0 Then
            frmMoney.Command7.Enabled = True
        Else
            frmMoney.Command7.Enabled = False
        End If

        ' The advance payment checkbox shows only when GST handling is on. MoneyReceiptAdd reads
        ' it to decide whether advance tax fields and advancetax rows are stored.
        If pmsGSTActive = False Then
            frmMoney.cbAdvancePayment.Visible = False
        Else
            frmMoney.cbAdvancePayment.Visible = True
        End If

        ' A fresh helper is created and its Main called before MoneyLoad, because MoneyLoad asks
        ' pmsessgball for the next series number whenever Command1 reads "&Accept".
        pmsessgball = New pmsEssGbNetAll
        pmsessgball.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, SK_ModGlobalForDAO.asLoginDate, SK_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        If MNO = "" Then
            Call MoneyLoad(frmMoney)
        Else
            ' Text1 is blanked before MNO is assigned, so that putting MNO in is always a real
            ' change of text, even when Text1 already held that number.
            Call MoneyLoad(frmMoney, , "Modify")
            frmMoney.Text1.Text = ""
            frmMoney.Text1.Text = MNO
        End If
    End Sub

    ''' <summary>
    ''' Resets the form and sets it up for entMode. An empty value is the first showing and also
    ''' displays the form. "Entry" is the reload after an accept. "Delete" brings a delete screen
    ''' back to entry captions. "Modify" only clears, and renumbers if Command1 still reads
    ''' "&amp;Accept". Any other value reaches the delete-screen setup at the end. The numbering
    ''' rule follows the prodid field of Mytable1000.
    ''' </summary>
    Public Sub MoneyLoad(ByRef frmMoney As Form8, Optional ByRef frmAdvPmnt As Form = Nothing, Optional ByRef entMode As String = "")
        On Error Resume Next
        ' Clearing comes first, so every mode starts with empty amounts, grids and advance fields;
        ' MoneyClear also reapplies the default remark and the default salesperson.
        MoneyClear(frmMoney, frmAdvPmnt)

        ' Only the first showing sets the entry captions and puts today's date in Text2 as
        ' dd/MM/yyyy. The numbering call below reads that date back with CDate.
        If entMode = "" Then
            frmMoney.Show()
            Application.DoEvents()
            frmMoney.Text1.Visible = True
            frmMoney.Text = "Money Receipt Entry"
            frmMoney.Command1.Text = "&Accept"
            frmMoney.Command3.Visible = True
            frmMoney.Command3.Text = "Accept &Print"
            frmMoney.Text2.Text = Format(Now, "dd/MM/yyyy")
        End If

        ' The button caption doubles as the mode flag. Only accept mode asks for a new number,
        ' passing Text2's date and Text78, so the next number for table [money], column mno, dated
        ' by mdate, lands in Text1.
        If frmMoney.Command1.Text = "&Accept" Then
            pmsessgball.JK_NewMultiSeriesNo_All(frmMoney.Text1, "", CDate(frmMoney.Text2.Text), frmMoney.Text78.Text, "[money]", "mno", "mdate", False, 0, frmMoney.Handle.ToInt32, 0)
            Application.DoEvents()
        End If

        If entMode = "" Then
            ' The balance labels and the time field are switched only on the first showing. Later
            ' reloads keep whatever visibility was set then.
            If GetParameterDataTable("ShowCurrentBal", False, 0) = True Then
                frmMoney.Label23.Visible = True
                frmMoney.Label24.Visible = True
            Else
                frmMoney.Label23.Visible = False
                frmMoney.Label24.Visible = False
            End If

            If RkChkUseTmInMReciept() = 1 Then
                frmMoney.Label10.Visible = True
                frmMoney.txtTime.Visible = True
            Else
                frmMoney.Label10.Visible = False
                frmMoney.txtTime.Visible = False
            End If
        End If

        If entMode = "Delete" Then
            frmMoney.Text1.Visible = True
            frmMoney.Text = "Money Receipt Entry"
            frmMoney.Command1.Text = "&Accept"
            frmMoney.Command3.Visible = True
            frmMoney.Command3.Text = "Accept &Print"
            frmMoney.Text1.Focus()
        End If

        ' "Entry", empty and "Delete" share the remark default and the numbering branch below.
        ' "Modify" skips both, and any other value falls to the delete-screen setup.
        If entMode.Trim = "Entry" Or entMode.Trim = "" Or entMode = "Delete" Then
            ' The default narration comes from the moneyremarks field of Mytable327. A missing
            ' recordset, an empty recordset, a null value or an all-blank value each leave Text15
            ' empty.
            If Mytable327 Is Nothing Then
                frmMoney.Text15.Text = ""
            Else
                If Mytable327.BOF And Mytable327.EOF Then
                    frmMoney.Text15.Text = ""
                Else
                    If IsDBNull(Mytable327.Fields("moneyremarks").Value) Then
                        frmMoney.Text15.Text = ""
                    Else
                        If Not (Mytable327.Fields("moneyremarks").Value.ToString.Trim = "") Then
                            frmMoney.Text15.Text = Mytable327.Fields("moneyremarks").Value.ToString.Trim
                        Else
                            frmMoney.Text15.Text = ""
                        End If
                    End If
                End If
            End If

            ' prodid chooses how the second number in Text10 is proposed. With 1, Text1 stays
            ' visible and nothing is proposed. With 2, the proposal is one above the highest
            ' numberd in all of [money]. With 3 it is the same, but only among receipts dated
            ' today. With 4, Text10 is shown without being filled. lblstat records which rule was
            ' applied.
            If Mytable1000.Fields("prodid").Value = 1 Then
                frmMoney.Text10.Visible = False
                frmMoney.Label9.Visible = False
                frmMoney.Text2.Focus()
                frmMoney.lblstat.Text = 1
            ElseIf Mytable1000.Fields("prodid").Value = 2 Then
                frmMoney.Text1.Visible = False
                frmMoney.Text10.Visible = True
                frmMoney.Label9.Visible = True
                frmMoney.Label1.Visible = False

                Dim allot As Dao.Recordset
                Dim pw As Integer
                ' A MAX aggregate returns a single row. With no receipts its value is Null, which
                ' becomes 0 and then "1". For example, a highest numberd of 41 puts "42" in
                ' Text10.
                Dim sqlstr As String = "select max(numberd) as pw from [money]"
                allot = Db.OpenRecordset(sqlstr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                sqlstr = Nothing

                If allot.RecordCount > 0 Then
                    pw = IIf(IsDBNull(allot.Fields("pw").Value) = True, 0, allot.Fields("pw").Value)
                    If pw > 0 Then
                        frmMoney.Text10.Text = pw + 1
                    Else
                        frmMoney.Text10.Text = "1"
                    End If
                End If
                frmMoney.Text2.Focus()
                frmMoney.lblstat.Text = 2
            ElseIf Mytable1000.Fields("prodid").Value = 3 Then
                frmMoney.Text1.Visible = False
                frmMoney.Text10.Visible = True
                frmMoney.Label9.Visible = True
                frmMoney.Label1.Visible = False
                ' Text2 is reset to today before the date-limited query, so the count restarts on
                ' each new day even if another date was typed.
                frmMoney.Text2.Text = Format(Today, "dd/MM/yyyy")
                Dim chkdate As String
                chkdate = Format(CDate(frmMoney.Text2.Text), "dd/MM/yyyy")
                Dim allotBm As Dao.Recordset
                Dim stwnew As String = String.Empty
                ' Jet date literals between # marks are read month first, so the dd/MM/yyyy text
                ' is reordered with Mid into #MM-dd-yyyy#: characters 4-5 give the month, 1-2 the
                ' day and 7-10 the year.
                stwnew = "select max(numberd) as pw from [money] where (mdate=#" & Mid(chkdate, 4, 2) & "-" & _
                    Mid(chkdate, 1, 2) & "-" & Mid(chkdate, 7, 4) & "#)"

                allotBm = pms.Db.OpenRecordset(stwnew, Dao.RecordsetTypeEnum.dbOpenDynaset)
                stwnew = Nothing

                If allotBm.RecordCount > 0 Then
                    Dim pw As Integer
                    pw = IIf(IsDBNull(allotBm.Fields("pw").Value) = True, 0, allotBm.Fields("pw").Value)
                    If pw > 0 Then
                        frmMoney.Text10.Text = pw + 1
                    Else
                        frmMoney.Text10.Text = "1"
                    End If
                End If
                frmMoney.Text2.Focus()
                frmMoney.lblstat.Text = 3
            ElseIf Mytable1000.Fields("prodid").Value = 4 Then
                frmMoney.Text1.Visible = False
                frmMoney.Text10.Visible = True
                frmMoney.Label9.Visible = True
                frmMoney.Text2.Focus()
                frmMoney.Label1.Visible = False
                frmMoney.lblstat.Text = 4

            End If

        ElseIf LTrim(RTrim(entMode)) = "Modify" Then

        Else
            ' Only when Menu8 is 8013 does the form become the delete screen. Command1 then reads
            ' "&Delete", the entry frames are locked and focus goes to Text1 for the number.
            If Menu8 = 8013 Then
                frmMoney.Text1.Text = ""
                frmMoney.Text1.Visible = True
                frmMoney.Text = "Money Receipt Delete"
                frmMoney.Command1.Text = "&Delete"
                frmMoney.Frame3.Enabled = False
                frmMoney.Command3.Visible = False
                frmMoney.Command1.Enabled = True
                frmMoney.Frame1.Enabled = False
                frmMoney.Frame3.Enabled = False
                frmMoney.Text1.Focus()
            End If
        End If
        Dim PartyPname As String = String.Empty
        ' MoneyLoad always leaves Combo3 on "Cr". SetBalance reads this side to place the
        ' balancing amount, and dmLoadCompanyListForMONEY reads it to choose which parties to
        ' list.
        frmMoney.Combo3.Text = "Cr"
    End Sub

    ''' <summary>
    ''' Validates the form before a save. It returns 2 after a message when any check fails;
    ''' otherwise it returns whatever DateCheck gave for Text2. The checks run in this order: date
    ''' validity, whether another window or user holds this number, the AdjustLock rule, duplicates
    ''' for a new receipt or existing bill adjustments for a modified one, then the date text and
    ''' the Dr/Cr balance.
    ''' </summary>
    Public Function MoneyCheck(ByRef frmMoney As Form8)
        On Error Resume Next
        Dim dat As String = String.Empty
        Dim Newparty As Boolean = False
        Dim accople As Double
        Dim aggre As Double
        Dim PnameNo As String = String.Empty
        Dim Pname As String = String.Empty
        Dim row As Integer
        Dim pcode As Integer
        Dim sqlstr As String = String.Empty
        Dim anly As String = String.Empty
        Dim invst As String = ""
        MoneyCheck = 0

        mytable9.Index = "money1"
        'CHECK VALIDITY OF ENTERING DATE
        MoneyCheck = DateCheck(frmMoney.Text2)

        ' A DateCheck result of 1 marks an unusable date and is turned into 2, the single failure
        ' value of this function.
        If MoneyCheck = 1 Then
            MoneyCheck = 2
            Exit Function
        Else
            ' The lock key is the table name joined to the receipt number, e.g. "[money]" and
            ' "105" give "[money]105". It is paired with this window's handle when asking
            ' asCheckUsedInvoice.
            Dim uniqueReference As String = "[money]" & frmMoney.Text1.Text
            Dim UniquehWnd As String = frmMoney.Handle.ToInt32

            If (asCheckUsedInvoice(uniqueReference, UniquehWnd)) Then
                MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
                MoneyCheck = 2
                Exit Function
            End If
            ' With the AdjustLock parameter at 1, any non-empty text returned by
            ' BillAdjDetailCheck for this number is shown and blocks the save.
            If GetParameterDataTable("AdjustLock", False, 0) = 1 Then
                anly = BillAdjDetailCheck(frmMoney.Text1.Text, 4, G_Con)
                If anly <> "" Then
                    sqlstr = CInt(MsgBox((anly & vbCr & "Adjustment Exists Can Not Be Modified"), MsgBoxStyle.Information))
                    MoneyCheck = 2
                    Exit Function
                End If
            End If
            ' A new receipt is rejected when its trimmed number already exists in mytable9 under
            ' the money1 index set at the top.
            If frmMoney.Command1.Text = "&Accept" Then
                PnameNo = frmMoney.Text1.Text.Trim
                mytable9.Seek("=", PnameNo)
                If mytable9.NoMatch = False Then
                    MsgBox("Duplicate No. Not Allowed")
                    frmMoney.Text1.Focus()
                    MoneyCheck = 2
                    Exit Function
                End If
            ElseIf frmMoney.Command1.Text = "&Modify" Then
                ' For a modified receipt, the first grid row whose party has accounttype 1
                ' supplies the amount in column 3, the Cr column. That party is found by the name
                ' in column 1 under the party2 index. The amount goes to Sk_BillAdjValidateDAO,
                ' and a True result blocks the change.
                invst = frmMoney.Text1.Text

                Mytable3.Index = "party2"
                For row = 0 To frmMoney.MSHFlexGrid1.Rows - 1
                    Mytable3.Seek("=", frmMoney.MSHFlexGrid1.TextMatrix(row, 1).Trim)
                    If Mytable3.NoMatch = False Then
                        If Mytable3.Fields("accounttype").Value = 1 Then
                            Pname = Mytable3.Fields("pname").Value
                            aggre = Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 3))
                            Exit For
                        End If
                    End If
                Next
                Mytable3.Seek("=", Pname)
                If Mytable3.NoMatch = False Then
                    If Mytable3.Fields("accounttype").Value = 1 Then
                        pcode = Mytable3.Fields("pcode").Value
                    End If
                End If
                accople = aggre
                ' party1 is the index that seeks Mytable3 by pcode, as the reversal loop in
                ' MoneyReceiptAdd does.
                Mytable3.Index = "party1"
                If Sk_BillAdjValidateDAO(invst, ADJ_TYPE.ADJ_MRT, Db, 1, accople) = True Then
                    MsgBox("Adjustment Present ! Please Check")
                    MoneyCheck = 2
                    Exit Function
                End If
            End If

            dat = frmMoney.Text2.Text

            ' The date text must parse as a date, and the Dr and Cr totals must then match after
            ' Val and be non-zero. For example, "500.00" against "500.00" passes, while "500.00"
            ' against "450.00", or both at "0.00", fails.
            If Not (IsDate(dat)) Then
                MsgBox("Wrong Date Or Date Not Found")
                frmMoney.Text2.Focus()
                MoneyCheck = 2

            ElseIf (Val(frmMoney.Text6.Text) <> Val(frmMoney.Text8.Text)) Or (Val(frmMoney.Text6.Text) = 0) Then
                MsgBox("Dr/Cr Amount Should Same & Amount Should > 0 ")
                frmMoney.Combo3.Focus()
                MoneyCheck = 2
            Else
                dat = Nothing
                Newparty = False
                PnameNo = vbNullString
                sqlstr = Nothing
                anly = Nothing
            End If
        End If

    End Function

    ''' <summary>
    ''' Empties every amount, cheque and remark field and the three grids. It disables Command1 and
    ''' Command3 until SetBalance or MoneyRecordRead enable them again, then restores the defaults:
    ''' the operator's own salesperson when so configured, and the remark from Mytable327.
    ''' frmAdvPmnt may be Nothing, and then the advance form is left alone.
    ''' </summary>
    Public Sub MoneyClear(ByRef frmMoney As Form8, ByRef frmAdvPmnt As frmMoneyDetail)
        On Error Resume Next
        Dim msg As String = String.Empty
        frmMoney.Text3.Text = ""
        frmMoney.Text4.Text = ""
        frmMoney.Text5.Text = ""
        frmMoney.Text6.Text = ""
        frmMoney.Text7.Text = ""
        frmMoney.Text8.Text = ""
        frmMoney.Text11.Text = ""
        ' The mask is removed before blanking and put back afterwards, because a masked box holds
        ' only text that fits its mask. Text20 is treated the same way.
        frmMoney.Text12.Mask = ""
        frmMoney.Text12.Text = ""
        frmMoney.Text12.Mask = "##/##/####"

        frmMoney.Text20.Mask = ""
        frmMoney.Text20.Text = ""
        frmMoney.Text20.Mask = "##/##/####"

        frmMoney.Text13.Text = ""
        frmMoney.Text14.Text = ""
        frmMoney.Text15.Text = ""
        frmMoney.Command1.Enabled = False
        frmMoney.Command3.Enabled = False
        ' Rows is set to 0 after ClearStructure, so the grids start with no rows. MoneyRecordRead
        ' later sets the row count to the number of detail rows.
        frmMoney.MSHFlexGrid1.ClearStructure()
        frmMoney.MSHFlexGrid1.Rows = 0
        frmMoney.Sk_AdjustGrid.ClearStructure()
        frmMoney.Sk_AdjustGrid.Rows = 0
        frmMoney.Sk_AdjustGrid.Visible = False
        frmMoney.MSHFlexGrid2.ClearStructure()
        frmMoney.MSHFlexGrid2.Rows = 0
        frmMoney.MSHFlexGrid2.SendToBack()
        frmMoney.MSHFlexGrid2.Visible = False
        frmMoney.Combo18.Text = ""
        Dim rsOperator As Dao.Recordset
        Dim Sqlst As String = String.Empty

        ' When salespersonshow is -1 or 2 and the salesperson list has entries but nothing is
        ' chosen, the party linked to the logged-in operator is looked up, shown as name then
        ' code, and locked in. Quotes in the operator name are doubled so it stays one SQL string.
        If GetParameterDataTable("salespersonshow", False, 0) = -1 Or GetParameterDataTable("salespersonshow", False, 0) = 2 Then
            If frmMoney.Combo18.Items.Count > 0 Then
                If frmMoney.Combo18.Text = "" Then
                    Sqlst = "select party.pcode, party.pname from party inner join operator " & _
                        "on party.pcode=operator.pcode where operator.username='" & Replace(LoginOperator, "'", "''") & "'"
                    rsOperator = Db.OpenRecordset(Sqlst, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsOperator.RecordCount > 0 Then
                        msg = CStr(rsOperator.Fields("pname").Value.ToString & " " & rsOperator.Fields("pcode").Value.ToString.Trim)
                        frmMoney.Combo18.Text = msg
                        frmMoney.Combo18.Enabled = False
                    End If
                End If
            End If
        End If
        frmMoney.LabelAdj.Text = ""
        frmMoney.lblAdd.Text = ""
        ' Same remark default as in MoneyLoad, except that a non-null value is used here even when
        ' it trims to empty.
        If Mytable327 Is Nothing Then
            frmMoney.Text15.Text = ""
        Else
            If Mytable327.BOF And Mytable327.EOF Then
                frmMoney.Text15.Text = ""
            Else
                If IsDBNull(Mytable327.Fields("moneyremarks").Value) Then
                    frmMoney.Text15.Text = ""
                Else
                    frmMoney.Text15.Text = Mytable327.Fields("moneyremarks").Value.ToString.Trim
                End If
            End If
        End If

        frmMoney.cbAdvancePayment.Checked = False
        ' The advance-payment form is reset only when one is passed in. The ShowMoney path calls
        ' MoneyLoad without it.
        If Not frmAdvPmnt Is Nothing Then
            frmAdvPmnt.cbInterState.Checked = False
            frmAdvPmnt.txtPlaceOfSupply.Text = ""
            frmAdvPmnt.txtSupplyState.Text = ""
            frmAdvPmnt.txtSupplyStateCode.Text = ""
            frmAdvPmnt.txtProductName.Text = ""
            frmAdvPmnt.txtProductCode.Text = ""
            frmAdvPmnt.txtProductDesc.Text = ""
            frmAdvPmnt.txtTaxPlan.Text = ""
            frmAdvPmnt.txtAmount.Text = ""
            frmAdvPmnt.txtOnAmount.Text = ""
            frmAdvPmnt.txtTaxAmount.Text = ""

        End If
        msg = Nothing
        Sqlst = Nothing
    End Sub

    ''' <summary>
    ''' Fills the fixed lists and shapes the entry grid. ShowMoney calls it before MoneyLoad.
    ''' </summary>
    Public Function MoneyComboAdd(ByRef frmMoney As Form8)
        On Error Resume Next
        Dim mytable7 As Recordset
        Dim paty As String = String.Empty
        frmMoney.Combo1.Items.Clear()
        ' The order and spelling of these modes matter. MoneyReceiptAdd maps the upper-cased text
        ' to the stored letters C, H, D, E and R, and MoneyRecordRead maps those letters back to
        ' these exact captions.
        frmMoney.Combo1.Items.Add("Cash")
        frmMoney.Combo1.Items.Add("Cheque")
        frmMoney.Combo1.Items.Add("D.Draft")
        frmMoney.Combo1.Items.Add("ECS")
        frmMoney.Combo1.Items.Add("CARD")
        frmMoney.Combo1.Text = "Cash"
        frmMoney.Frame8.Visible = False
        ' Any non-zero salespersonshow value shows the salesperson frame and lists parties with
        ' accounttype 30 and StaffPerson 1 or 2. Each entry is the name, three spaces, then the
        ' trimmed code, so the code is the last token.
        If Val(GetParameterDataTable("salespersonshow", False, 0)) <> 0 Then
            frmMoney.Frame8.Visible = True
            frmMoney.Combo18.Items.Clear()
            mytable7 = New Recordset
            mytable7.Open("select * from party where accounttype=30 And(StaffPerson=2 or StaffPerson=1)", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If mytable7.RecordCount > 0 Then
                mytable7.MoveFirst()
            End If
            Do While (Not mytable7.EOF)
                frmMoney.Combo18.Items.Add(mytable7.Fields("pname").Value & "   " & mytable7.Fields("pcode").Value.ToString.Trim)
                mytable7.MoveNext()
                If mytable7.EOF Then
                    Exit Do
                End If
            Loop
            If (mytable7 IsNot Nothing) Then
                mytable7.Close()
            End If
            mytable7 = Nothing
        End If
        frmMoney.Combo3.Items.Add("Dr")
        frmMoney.Combo3.Items.Add("Cr")
        frmMoney.Combo3.Text = "Cr"
        ' Grid layout shared with SetBalance and MoneyRecordRead: column 0 holds the Dr/Cr side, 1
        ' the party name, 2 the Dr amount and 3 the Cr amount. Columns 4 to 8 hold the payment
        ' mode word, mopno, mopdate, mopbank and moppay.
        frmMoney.MSHFlexGrid1.Cols = 9
        frmMoney.MSHFlexGrid1.ColWidth(0) = 400
        frmMoney.MSHFlexGrid1.ColWidth(1) = 4100
        frmMoney.MSHFlexGrid1.ColWidth(2) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(3) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(4) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(5) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(6) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(7) = 2000
        frmMoney.MSHFlexGrid1.ColWidth(8) = 2000

        frmMoney.Text3.Text = ""
        paty = Nothing
    End Function

    ''' <summary>
    ''' Keeps the money receipt tied to a sale invoice in step with that invoice, using the invoice
    ''' number in Form3.Text5 as the receipt key. The global Menu value and the payment type in
    ''' Combo9 decide whether the receipt is removed, edited or created.
    ''' </summary>
    Public Sub MoneyReceiptSaleAdd(ByRef Form3 As Form3)
        On Error Resume Next
        Dim gln As Integer
        Dim i As Integer
        Dim mno As Integer
        Dim Nm As String = String.Empty
        Dim sper As String = String.Empty
        Mytable3.Index = "party1"
        Mytable5.Index = "sale1"
        ' For Menu 203 with Cash or Cash/Credit, and for Menu 202 once the sale is Credit, the
        ' receipt's pamount is subtracted from the invoice's paid field and the receipt row is
        ' then deleted. For example, paid 1200 with pamount 1200 leaves paid at 0.
        If Menu = 203 And Form3.Combo9.Text = "Cash" Then
            Nm = Form3.Text5.Text.Trim
            mytable9.Seek("=", Nm)
            If mytable9.NoMatch Then
                MsgBox("Money Receipt Not Found")
            Else
                Mytable5.Seek("=", Nm)
                If Mytable5.NoMatch Then
                    MsgBox("Invoice Not Found")
                Else
                    Mytable5.Edit()
                    Mytable5.Fields("paid").Value = Mytable5.Fields("paid").Value - mytable9.Fields("pamount").Value
                    Mytable5.Update()

                    mytable9.Delete()

                End If
            End If
            Exit Sub

        ElseIf Menu = 203 And Form3.Combo9.Text = "Cash/Credit" Then
            Nm = Form3.Text5.Text.Trim
            mytable9.Seek("=", Nm)
            If mytable9.NoMatch Then
                MsgBox("Money Receipt Not Found")
            Else
                Mytable5.Seek("=", Nm)
                If Mytable5.NoMatch Then
                    MsgBox("Invoice Not Found")
                Else
                    Mytable5.Edit()
                    Mytable5.Fields("paid").Value = Mytable5.Fields("paid").Value - mytable9.Fields("pamount").Value
                    Mytable5.Update()

                    mytable9.Delete()
                End If
            End If
            Exit Sub

        ElseIf Menu = 202 And Form3.Combo9.Text = "Credit" Then
            Nm = Form3.Text5.Text.Trim
            mytable9.Seek("=", Nm)
            If mytable9.NoMatch = False Then
                Mytable5.Index = "sale1"
                Mytable5.Seek("=", Nm)
                If Mytable5.NoMatch Then
                    MsgBox("Invoice Not Found")
                Else
                    Mytable5.Edit()
                    Mytable5.Fields("paid").Value = Mytable5.Fields("paid").Value - mytable9.Fields("pamount").Value
                    Mytable5.Update()

                    mytable9.Delete()
                End If
            End If
            Exit Sub
        ElseIf Form3.Combo9.Text = "Credit" Then
            Exit Sub
        ElseIf Menu = 202 Then
            Nm = Form3.Text5.Text.Trim
            mytable9.Seek("=", Nm)
            If mytable9.NoMatch Then
                MsgBox("Receipt Not Found")
                mytable9.Index = "money1"
                If mytable9.RecordCount > 0 Then
                    mytable9.MoveLast()
                    mno = mytable9.Fields("mno").Value
                    mno = mno + 1
                End If
                mytable9.AddNew()
                mytable9.Fields("mno").Value = mno
            Else
                mytable9.Edit()
            End If
        ElseIf Menu = 201 Then
            mytable9.Index = "money1"
            If mytable9.RecordCount > 0 Then
                mytable9.MoveLast()
                mno = mytable9.Fields("mno").Value
                mno = mno + 1
            End If
            mytable9.AddNew()
            mytable9.Fields("mno").Value = mno
        End If
        ' These fields apply to both a new and an edited receipt: the sale date, the invoice
        ' number and mop "C". For anything but Cash/Credit, the amount from Text14 is also set.
        mytable9.Fields("mdate").Value = CDate(Form3.Text6.Text)
        If Menu = 201 Then
            mytable9.Fields("invno").Value = Form3.Text5.Text.Trim
        ElseIf Menu = 202 Then
            mytable9.Fields("invno").Value = Form3.Text5.Text.Trim
        End If

        If Form3.Combo9.Text = "Cash/Credit" Then
            mytable9.Fields("mop").Value = "C"

        Else

            mytable9.Fields("pamount").Value = Val(Form3.Text14.Text)
            mytable9.Fields("mop").Value = "C"
        End If
        ' The party code is the text after the last space of TextParty. The loop walks back from
        ' the end and stops at a space: "CITY TRADERS 1045" stops at position 13, and Val of the
        ' rest gives 1045. With no space the loop ends at 0 and Val reads the whole text. An empty
        ' party text returns before Update.
        sper = Form3.TextParty.Text
        If sper = "" Then
            Exit Sub
        End If
        Dim n As Integer = Len(sper)
        For i = n To 1 Step -1
            If Mid(sper, i, 1) = " " Then Exit For

        Next
        gln = CInt(Val(Mid(sper, i + 1, Len(sper))))
        ' The same code is stored as both pcode and accinfofrom, and accinfoto is fixed at 1.
        mytable9.Fields("accinfofrom").Value = gln

        mytable9.Fields("pcode").Value = gln
        mytable9.Fields("accinfoto").Value = 1
        mytable9.Update()
    End Sub

    ''' <summary>
    ''' Totals the grid's Dr and Cr columns into Text6 and Text8, and enables saving only when the
    ''' two match and are positive. The running difference, Dr minus Cr, is offered as the balancing
    ''' amount on the side chosen in Combo3.
    ''' </summary>
    Public Function SetBalance(ByRef frmMoney As Form8) As Object
        On Error Resume Next
        Dim aggre As Double = 0, sagge As Double = 0
        Dim allot As Dao.Recordset
        Dim pcode As Long
        Dim opr As String = String.Empty, Pname As String = String.Empty
        Dim row As Integer
        Dim Opp_amount As Double = 0
        Dim dramou As Double = 0
        Dim cramou As Double = 0
        Dim row1 As Integer
        Dim Detcount As Integer = 0
        Dim sqlstr As String
        Mytable3.Index = "party2"
        row1 = frmMoney.MSHFlexGrid1.Row
        opr = frmMoney.Combo3.Text.Trim.ToUpper
        For row = 0 To frmMoney.MSHFlexGrid1.Rows - 1
            dramou = Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 2))
            cramou = Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 3))
            Pname = frmMoney.MSHFlexGrid1.TextMatrix(row, 1)
            ' Each row is also matched against parties in groups 16 or 17 or groups under them. A
            ' match only sets Detcount and does not change any total.
            Mytable3.Seek("=", Val(Pname))
            If Mytable3.NoMatch = False Then
                pcode = Mytable3.Fields("pcode").Value

                sqlstr = String.Empty
                sqlstr = "select party.* from party where accounttype in " & _
                    "(select groupaccount.groupaccno from groupaccount where " & _
                    "((groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) and pcode = " & pcode.ToString.Trim

                allot = Db.OpenRecordset(sqlstr, Dao.RecordsetTypeEnum.dbOpenDynaset)
                sqlstr = Nothing
                If allot.RecordCount > 0 Then
                    Detcount = 1
                End If

            End If
            ' Example: rows of Dr 500 and Cr 300 give Opp_amount 200, Text6 "500.00" and Text8
            ' "300.00". With Combo3 on "Cr", Text5 gets "200.00", and Command1 stays disabled
            ' until a Cr line of 200 balances the grid.
            Opp_amount += dramou
            Opp_amount -= cramou
            aggre += dramou
            sagge += cramou
            dramou = 0
            cramou = 0
        Next

        ' With "Dr" chosen, only a credit-heavy difference is offered, as a positive value in
        ' Text4: Dr 300 and Cr 500 give -200, so Text4 shows "200.00". With "Cr" chosen, only a
        ' debit-heavy difference goes to Text5. A zero difference changes neither box.
        If Not (Opp_amount = 0) Then
            If (opr = "DR") Then
                If Opp_amount <= 0 Then
                    frmMoney.Text4.Text = Format(-(Opp_amount), "#########0.00")
                End If
                frmMoney.Command4.Enabled = True
            ElseIf (opr = "CR") Then
                If Opp_amount > 0 Then
                    frmMoney.Text5.Text = Format(Opp_amount, "#########0.00")
                End If
                frmMoney.Command4.Enabled = True
            End If
        Else

        End If

        frmMoney.Text6.Text = Format(aggre, "#########0.00")
        frmMoney.Text8.Text = Format(sagge, "#########0.00")
        ' Command1 and Command3 follow the balance both ways. Command5 is only switched on here.
        If aggre = sagge And aggre > 0 Then
            frmMoney.Command1.Enabled = True
            frmMoney.Command3.Enabled = True
            frmMoney.Command5.Enabled = True
        Else
            frmMoney.Command1.Enabled = False

            frmMoney.Command3.Enabled = False
        End If
        allot = Nothing
        Pname = Nothing
        opr = Nothing
    End Function

    ''' <summary>
    ''' Returns the salesperson linked to party pcode as name, three spaces and code, or an empty
    ''' string. When the msr table holds any rows it returns empty at once. Otherwise it looks up
    ''' the party whose code equals the given party's msrno: party 120 with msrno 15 yields party
    ''' 15's name followed by 15.
    ''' </summary>
    Public Function dmGetSalesPerson_Money(ByVal pcode As Integer) As String
        On Error Resume Next
        Dim rsSalesPerson As New ADODB.Recordset
        Dim strsql As String = String.Empty
        dmGetSalesPerson_Money = ""
        strsql = "select count(msrno) as cnt from msr"
        rsSalesPerson.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rsSalesPerson.RecordCount > 0 Then
            If rsSalesPerson.Fields("cnt").Value > 0 Then
                dmGetSalesPerson_Money = ""
                Exit Function
            End If
        End If
        rsSalesPerson.Close()
        strsql = "select pcode,pname from party where party.pcode=(select msrno from party " _
                & " where party.pcode = " & Val(pcode.ToString) & ")"
        rsSalesPerson.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rsSalesPerson.RecordCount > 0 Then
            dmGetSalesPerson_Money = rsSalesPerson.Fields("pname").Value & "   " & rsSalesPerson.Fields("pcode").Value
        End If
        rsSalesPerson = Nothing
        strsql = Nothing

    End Function

    ''' <summary>
    ''' Opens the party picker for the grid's party box Text3 and code box txtPcode. "DR" in Combo3
    ''' lists parties in account groups 11, 16 or 17 or under them; "CR" lists parties with
    ''' accounttype 1; any other value leaves the query empty. Columns, headers, widths, alignment
    ''' and font come from a saved PartyColumnSettingMONEY row when one exists, and from a fixed
    ''' list otherwise.
    ''' </summary>
    Public Sub dmLoadCompanyListForMONEY(ByRef frm As Form8)
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim PhyVar1 As Object
        Dim TmpFieldName1() As Object
        Dim TmpFieldName2() As String
        Dim DRColName As String = String.Empty
        Dim TempDr() As DataRow = GetParameter2DataTable("fieldname1='PartyColumnSettingMONEY' AND FIELDVALUE3 <> ''", False, 0, False)
        Dim n As Integer = TempDr.Length
        Dim NewColmnList As String = String.Empty
        Dim NewColWidthonlist As String = String.Empty
        Dim ColumnAligment As String = String.Empty
        Dim ColumnFont As String = String.Empty
        Dim AlgPost As Int16
        Dim ColumnFieldNodName As String = String.Empty
        Dim CurrSelect As String = String.Empty
        CurrSelect = frm.Combo3.Text.ToUpper
        Dim Slectedcolumn As String = String.Empty
        If n > 0 Then
            ' The saved setting is one string split on "|PMS|". Part 0 is the select list, 1 the
            ' headers, 2 the widths, 3 the alignments and 4 a field name; an optional part 5 holds
            ' the font, with a fixed default otherwise. Only the text before the first comma of
            ' part 4 is kept, and " party.pname" is used when it is empty.
            Slectedcolumn = TempDr(0)("FieldValue3")
            TmpFieldName2 = Split(Slectedcolumn, "|PMS|")
            NewColmnList = TmpFieldName2(1)
            NewColWidthonlist = TmpFieldName2(2)
            ColumnAligment = TmpFieldName2(3)
            ColumnFieldNodName = TmpFieldName2(4)
            If UBound(TmpFieldName2) > 4 Then
                ColumnFont = TmpFieldName2(5)
            Else
                ColumnFont = "MS Sans Serif;10,0,0,0,1"
            End If

            AlgPost = InStr(ColumnFieldNodName, ",")
            If AlgPost > 0 Then
                ColumnFieldNodName = Left(ColumnFieldNodName, AlgPost - 1)
            End If
            If ColumnFieldNodName = "" Then
                ColumnFieldNodName = " party.pname"
            End If
            If CurrSelect = "DR" Then
                SqlStr = "Select " & TmpFieldName2(0) & " From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno in (11,16,17) or groupunder in (11,16,17) Order By Party.Pname"
                ' The same query is passed to the picker twice, once as DRColName and once as
                ' SqlStr.
                DRColName = "Select " & TmpFieldName2(0) & " From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno in (11,16,17) or groupunder in (11,16,17) Order By Party.Pname"
            ElseIf CurrSelect = "CR" Then
                SqlStr = "Select " & TmpFieldName2(0) & " From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where accounttype=1 Order By Party.Pname"
                DRColName = "Select " & TmpFieldName2(0) & " From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where accounttype=1 Order By Party.Pname"
            End If
        Else
            NewColmnList = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            NewColWidthonlist = "1000,3000,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
            ColumnAligment = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            If CurrSelect = "DR" Then
                SqlStr = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , " & _
                            "Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, " & _
                            "Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , " & _
                            "Party.contactperson As Cperson " & _
                            "From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno in (11,16,17) or groupunder in (11,16,17) Order By Party.Pname"
                DRColName = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , " & _
                           "Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, " & _
                           "Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , " & _
                           "Party.contactperson As Cperson " & _
                           "From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno in (11,16,17) or groupunder in (11,16,17) Order By Party.Pname"
            ElseIf CurrSelect = "CR" Then
                SqlStr = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , " & _
                        "Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, " & _
                        "Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , " & _
                        "Party.contactperson As Cperson " & _
                        "From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where accounttype=1 Order By Party.Pname"
                DRColName = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , " & _
                        "Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, " & _
                        "Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , " & _
                        "Party.contactperson As Cperson " & _
                        "From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where accounttype=1 Order By Party.Pname"
            End If
            ColumnFont = "MS Sans Serif;10,0,0,0,1"
        End If
        ' The picker writes the chosen party into Text3 and txtPcode. Both are then passed with
        ' the party table's pcode and pname columns to SK_Strvalidate.
        PhyVar1 = Sk_MultiColSelectionWindow(frm.Text3, DRColName, G_Con, frm.txtPcode, NewColmnList, NewColWidthonlist, ColumnAligment, 1, 0, Nothing, "PARTY SELECTION WINDOW", 1, 0, SqlStr, 1, Nothing, "^d,^e,{f9},{f3},{f12},^w,%c", "", 0, "", 0, 0, False, ColumnFont, "")
        SK_Strvalidate(frm.Text3, frm.txtPcode, "pcode", "pname", "party", G_Con, "")
        PhyVar1 = Nothing
        DRColName = Nothing
        CurrSelect = Nothing
        SqlStr = Nothing
        NewColmnList = Nothing
        NewColWidthonlist = Nothing
        ColumnAligment = Nothing
        ColumnFont = Nothing
        ColumnFieldNodName = Nothing
        Slectedcolumn = Nothing
        TmpFieldName2 = Nothing
        TmpFieldName1 = Nothing
        AlgPost = Nothing
    End Sub

    ''' <summary>
    ''' Saves the receipt on the form: the header in mytable9, advance tax data when GST is on, then
    ''' one Mytable10 detail row per grid line, adding each line's amounts to that party's debit and
    ''' credit. In modify mode the stored details are first subtracted from the party totals and
    ''' deleted. paidAmt, isCurrency and DuesDetails return the result of the currency step, and
    ''' userLogProduct gets one entry per grid row.
    ''' </summary>
    Sub MoneyReceiptAdd(ByRef frmMoney As Form8, ByRef frmAdvance As Object, ByRef paidAmt As Double, ByRef isCurrency As Boolean, Optional ByRef otherPaidAmn As Object = Nothing, Optional ByRef DuesDetails As String = "", Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        ' Errors are skipped statement by statement, so a failed field write or seek does not stop
        ' the save; the later steps still run on whatever was written.
        On Error Resume Next
        SK_ModCpanel.WriteLogjk("Money Add Start", True, "Money")
        Dim row As Integer
        Dim PnoNo As Integer
        Dim opr As String = String.Empty
        Dim Se As String = String.Empty
        Dim anly As String = String.Empty
        Dim asr As String = String.Empty
        Dim sno As String = String.Empty
        Dim SCode As Double
        Dim MnoUniq As String
        Dim MnoUniqVou As Integer
        mytable9.Index = "money1"
        Mytable5.Index = "sale1"
        Mytable1101.Index = "sale1"
        ' Setting party2 and then party1 leaves party1 active, which is the index that seeks by
        ' pcode in the reversal loop. The detail loop below switches to party2 to seek by the name
        ' in grid column 1.
        Mytable3.Index = "party2"
        Mytable3.Index = "party1"
        Mytable10.Index = "moneydetail1"
        Dim sgctx As String
        Dim ctx() As String
        Dim i As Short, uctx As Short
        Dim dtets() As String
        Dim chky As String
        Dim checkUsedCurrency As String

        ' In modify mode the header is found and put in Edit, and every stored detail row for this
        ' number has its amounts subtracted from the party's debit and credit before it is
        ' deleted. For example, a credit of 1000 that includes 300 from this receipt drops to 700
        ' here, and becomes 1200 when a modified line of 500 is added back below.
        If frmMoney.Command1.Text = "&Modify" Then
            asr = frmMoney.Text1.Text.Trim
            mytable9.Seek("=", asr)
            If mytable9.NoMatch = True Then
                MsgBox("No. Not Found")
                Exit Sub
            End If
            mytable9.Edit()
            Dim displ As Dao.Recordset
            Dim stmt As String = String.Empty
            stmt = "select moneydetail.* from moneydetail where mno ='" & Replace(asr.Trim, "'", "''") & "'"
            displ = Db.OpenRecordset(stmt, Dao.RecordsetTypeEnum.dbOpenDynaset)
            stmt = Nothing

            Dim t As Integer = 0
            If displ.RecordCount > 0 Then
                displ.MoveFirst()
                Do While (Not displ.EOF)
                    Mytable3.Seek("=", displ.Fields("pcode").Value)
                    If Mytable3.NoMatch = False Then
                        Mytable3.Edit()
                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value - displ.Fields("dramount").Value
                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value - displ.Fields("cramount").Value
                        Mytable3.Update()
                    End If
                    displ.Delete()
                    displ.MoveNext()
                Loop
            End If
        ElseIf frmMoney.Command1.Text = "&Accept" Then
            ' In accept mode a new header takes its mno from Text1. MoneyLoad proposed that number
            ' and MoneyCheck has already ruled out duplicates.
            If mytable9.RecordCount > 0 Then
                mytable9.MoveLast()
            End If
            mytable9.AddNew()
            mytable9.Fields("mno").Value = frmMoney.Text1.Text.Trim
            asr = frmMoney.Text1.Text.Trim
        End If
        ' A blank masked date is stored as Nothing; otherwise the typed text goes through CDate.
        ' The same rule applies to the instrument and clearing dates.
        If IsMaskDateBlank(frmMoney.Text2) = True Then
            mytable9.Fields("mdate").Value = Nothing
        Else
            mytable9.Fields("mdate").Value = CDate(frmMoney.Text2.Text)
        End If

        mytable9.Fields("numberd").Value = Val(frmMoney.Text10.Text)
        ' The payment mode is stored as one letter: Cash C, Cheque H, D.Draft D, ECS E and CARD R.
        ' The instrument number, dates, payee and bank are written only for non-cash modes, so a
        ' cash receipt being modified keeps whatever those fields held before.
        If (frmMoney.Combo1.Text.Trim.ToUpper) = "CASH" Then
            Se = "C"
        ElseIf (frmMoney.Combo1.Text.Trim.ToUpper) = "CHEQUE" Then
            Se = "H"
        ElseIf (frmMoney.Combo1.Text.Trim.ToUpper) = "D.DRAFT" Then
            Se = "D"
        ElseIf (frmMoney.Combo1.Text.Trim.ToUpper) = "ECS" Then
            Se = "E"
        ElseIf (frmMoney.Combo1.Text.Trim.ToUpper) = "CARD" Then
            Se = "R"
        End If
        mytable9.Fields("mop").Value = Se
        If Se = "H" Or Se = "D" Or Se = "E" Or Se = "R" Then
            mytable9.Fields("mopno").Value = frmMoney.Text11.Text
            If IsMaskDateBlank(frmMoney.Text12) = True Then
                mytable9.Fields("mopdate").Value = Nothing
            Else
                mytable9.Fields("mopdate").Value = CDate(frmMoney.Text12.Text)
            End If
            If IsMaskDateBlank(frmMoney.Text20) = True Then
                mytable9.Fields("cleardate").Value = Nothing
            Else
                mytable9.Fields("cleardate").Value = CDate(frmMoney.Text20.Text)
            End If
            mytable9.Fields("moppay").Value = frmMoney.Text14.Text
            mytable9.Fields("mopbank").Value = frmMoney.Text13.Text
        End If
        mytable9.Fields("noofitem").Value = Val(frmMoney.Text7.Text)
        mytable9.Fields("narration").Value = frmMoney.Text15.Text
        mytable9.Fields("Collectedby").Value = Val(frmMoney.Label16.Text)
        mytable9.Fields("MRecno").Value = frmMoney.Label20.Text
        If frmMoney.txtTime.Visible = True Then
            ' The time is written only while the time box is visible, which RkChkUseTmInMReciept
            ' decides in MoneyLoad. It is formatted as hh:mm tt.
            mytable9.Fields("invtime").Value = Format(CDate(frmMoney.txtTime.Text), "hh:mm tt")
        End If
        Dim pers As Object
        pers = Cutting(frmMoney.Combo18)
        mytable9.Fields("salespersonno").Value = Val(pers)

        ' CSNO holds Val of the receipt number, so "105" gives 105, and a number starting with
        ' letters gives 0.
        mytable9.Fields("CSNO").Value = Val(asr)
        mytable9.Fields("SeriesName").Value = ""
        ' Under GST the advance fields are first reset to zero or empty, and they are overwritten
        ' only when the advance box is ticked and the advance tax amount is above 0. Unticking the
        ' box during a modify therefore clears the stored advance data. Amounts are formatted to
        ' two decimals.
        If pmsGSTActive Then
            mytable9.Fields("isAdvancePayment").Value = 0
            mytable9.Fields("isInterState").Value = 0
            mytable9.Fields("PlaceOfSupply").Value = ""
            mytable9.Fields("StateOfSupply").Value = ""
            mytable9.Fields("ProductCode").Value = 0
            mytable9.Fields("ProductDescription").Value = ""
            mytable9.Fields("TaxPlanAdvance").Value = ""
            mytable9.Fields("AdvanceAmount").Value = 0
            mytable9.Fields("AdvanceTaxOnAmount").Value = 0
            mytable9.Fields("AdvanceTaxAmount").Value = 0
            If frmMoney.cbAdvancePayment.Checked And Val(frmAdvance.txtTaxAmount.Text) > 0 Then
                mytable9.Fields("isAdvancePayment").Value = 1
                If frmAdvance.cbInterState.get_Value() = 1 Then
                    mytable9.Fields("isInterState").Value = 1
                    mytable9.Fields("PlaceOfSupply").Value = frmAdvance.txtPlaceOfSupply.Text
                    mytable9.Fields("StateOfSupply").Value = frmAdvance.txtSupplyStateCode.Text
                Else
                    mytable9.Fields("isInterState").Value = 0
                End If
                mytable9.Fields("ProductCode").Value = frmAdvance.txtProductCode.Text
                mytable9.Fields("ProductDescription").Value = frmAdvance.txtProductDesc.Text
                mytable9.Fields("TaxPlanAdvance").Value = frmAdvance.txtTaxPlan.Text
                mytable9.Fields("AdvanceAmount").Value = Format(Val(frmAdvance.txtAmount.Text), "###0.00")
                mytable9.Fields("AdvanceTaxOnAmount").Value = Format(Val(frmAdvance.txtOnAmount.Text), "###0.00")
                mytable9.Fields("AdvanceTaxAmount").Value = Format(Val(frmAdvance.txtTaxAmount.Text), "###0.00")
            End If
            sgctx = String.Empty
            ' Whenever GST is on, the receipt's advancetax rows are deleted and rebuilt, so a
            ' modify never keeps rows from an earlier tax split.
            sgctx = "Delete * from advancetax where invtype='MRT' AND MNO='" & Replace(asr, "'", "''") & "'"
            Db.Execute(sgctx)

            If frmMoney.cbAdvancePayment.Checked And Val(frmAdvance.txtTaxAmount.Text) > 0 Then
                'modify on 19/12/2017  for advance money receipt edit with multiple tax
                If Not (frmAdvance.lblTaxDetails.Text = "") Then
                    ' lblTaxDetails holds one entry per tax, separated by "|PMS|". Each entry
                    ' holds the account number, percent, on-amount and tax amount, separated by
                    ' ";". For example, "12;5;1000;50" inserts AccountNo 12, TaxPercent 5.00,
                    ' OnAmount 1000.00 and TaxAmount 50.00 under invtype MRT.
                    ctx = Split(frmAdvance.lblTaxDetails.Text, "|PMS|")
                    sgctx = String.Empty
                    uctx = UBound(ctx)
                    For i = LBound(ctx) To uctx
                        dtets = Split(ctx(i), ";")
                        sgctx = ""
                        sgctx = "insert into advancetax (invtype,mno,AccountNo,TaxPercent,OnAmount,TaxAmount)" & _
                        "values('MRT','" & Replace(asr, "'", "''") & "'," & dtets(0) & "," & Format(Val(dtets(1)), "###0.00") & "," & Format(Val(dtets(2)), "###0.00") & "," & Format(Val(dtets(3)), "###0.00") & ")"
                        Db.Execute(sgctx)
                    Next
                End If
            End If
        End If
        ' The header is committed here, before any detail row is added.
        mytable9.Update()

        ' mno2 numbers the detail lines from 1 in grid order. MoneyRecordRead sorts by it to
        ' rebuild the grid in the same order.
        sno = 1
        Mytable3.Index = "party2"
        userLogProduct = New List(Of UserLogModel)
        For row = 0 To frmMoney.MSHFlexGrid1.Rows - 1
            ' One log entry is added per grid row, taking the pcode from whichever record Mytable3
            ' is on at that moment.
            userLogProduct.Add(New UserLogModel(Val(Mytable3.Fields("pcode").Value), "", 0, 0, "N", 0))

            Mytable10.AddNew()
            Mytable10.Fields("mno").Value = asr
            Mytable10.Fields("mno2").Value = sno
            If IsMaskDateBlank(frmMoney.Text2) = True Then
                Mytable10.Fields("mdate").Value = Nothing
            Else
                Mytable10.Fields("mdate").Value = CDate(frmMoney.Text2.Text)
            End If
            Mytable10.Fields("acctype").Value = frmMoney.MSHFlexGrid1.TextMatrix(row, 0).Trim
            ' The party is sought by the name in grid column 1. When no party matches, the detail
            ' row is still saved with only mno, mno2, mdate and acctype, and no party total
            ' changes.
            Mytable3.Seek("=", frmMoney.MSHFlexGrid1.TextMatrix(row, 1).Trim)
            If Mytable3.NoMatch = False Then
                Mytable10.Fields("pcode").Value = Val(Mytable3.Fields("pcode").Value)
                Mytable10.Fields("dramount").Value = Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 2))
                Mytable10.Fields("cramount").Value = Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 3))
                Mytable3.Edit()
                Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value + Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 2))
                Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value + Val(frmMoney.MSHFlexGrid1.TextMatrix(row, 3))
                Mytable3.Update()
            End If

            Mytable10.Update()
            sno = Val(sno) + 1
        Next
        Mytable3.Index = "party1"

        ' After the details are written, the EMI records and bill adjustments are saved from the
        ' text held in LabelAdj, passing "&MODIFY" in both modes. When app admin is enabled,
        ' dmCreateMoneyXml also runs for this number.
        asUpdateEMIFromMoneyReceipt(frmMoney.LabelAdj, asr.Trim, 0)
        Call Sk_SaveBillAdjDetailDAO(asr.Trim, frmMoney.LabelAdj, ADJ_TYPE.ADJ_MRT, Db, "&MODIFY")

        If pms.allowAppAdmin = True Then
            dmCreateMoneyXml(asr)
        End If

        chky = String.Empty
        ' rscollectiondetail rows with a positive camount for this receipt set incldamn. Together
        ' with the payment mode, that flag decides whether the currency box is shown.
        chky = "select * from rscollectiondetail where MNo='" & Replace(Trim(frmMoney.Text1.Text), "'", "''") & "' AND INVTYPE='money' and camount>0"
        Dim RsChkAmountSpace As New Recordset
        RsChkAmountSpace.Open(chky, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim incldamn As Boolean = False
        If RsChkAmountSpace.RecordCount > 0 Then
            incldamn = True
        End If
        RsChkAmountSpace.Close()

        If Mytable328.Fields("showCurrencyBox").Value > 0 Then
            ' And binds tighter than Or, so the box opens for Cash in any case, or for Credit when
            ' collected amounts exist: (collected and Cash) or (collected and Credit) or (not
            ' collected and Cash).
            If incldamn And UCase(Trim(frmMoney.Combo1.Text)) = "CASH" Or incldamn And UCase(Trim(frmMoney.Combo1.Text)) = "CREDIT" Or Not incldamn And UCase(Trim(frmMoney.Combo1.Text)) = "CASH" Then
                Dim SKModInvAmnt As New SK_ModInvAmnt
                ' pmsShowCurrencyBox returns the paid amount and fills PnoNo, SCode and MnoUniq.
                ' When both numbers are above 0 they are joined with "*" into DuesDetails, e.g. 7,
                ' 3 and "M12" give "7*3*M12".
                paidAmt = SKModInvAmnt.pmsShowCurrencyBox(G_Con, Trim(frmMoney.Text1.Text), Val(frmMoney.Text6.Text), CInt(Mytable328.Fields("showCurrencyBox").Value), "money", paidAmt, Val(MnoUniqVou), "", IIf(frmMoney.Command1.Text = "&Accept", True, False), PnoNo, SCode, MnoUniq, False)
                If PnoNo > 0 Then
                    If SCode > 0 Then
                        DuesDetails = PnoNo & "*" & SCode & "*" & MnoUniq
                    End If
                End If
                ' Setting 1 stops here when nothing was paid. Settings 2 and 3 need the paid
                ' amount to equal Text6 exactly; otherwise a message is shown, isCurrency is set
                ' to False and the routine returns, after the header and details have already been
                ' saved.
                If Mytable328.Fields("showCurrencyBox").Value = 1 Then
                    If paidAmt = 0 Then Exit Sub
                    If paidAmt = Int(frmMoney.Text6.Text) Then
                        checkUsedCurrency = "Cash"
                    End If
                ElseIf Mytable328.Fields("showCurrencyBox").Value = 2 Or Mytable328.Fields("showCurrencyBox").Value = 3 Then
                    If paidAmt = Val(frmMoney.Text6.Text) Then
                        checkUsedCurrency = "Cash"
                        isCurrency = True
                    Else
                        MsgBox("Sorry! You must provide Currency Denomination for current Invoice." + Chr(13) + Chr(10) + "Invoice will never be accepted/modified untill you provide currency details!" + Chr(13) + Chr(10) + "Try again!", MsgBoxStyle.Information, "Currency Denomination Failure")
                        isCurrency = False
                        Exit Sub
                    End If
                End If
            Else
                ' Without the currency box, the whole Dr total in Text6 counts as paid.
                paidAmt = Val(frmMoney.Text6.Text)
                checkUsedCurrency = frmMoney.Combo1.Text
            End If
        Else
            ' With the currency box setting at 0, a positive otherPaidAmn replaces the paid amount
            ' and is compared with the whole-number part of Text6. With Text6 "1500.75", a payment
            ' of 1000 is below 1500 and gives "Credit", while 1500 gives "Cash".
            If Val(otherPaidAmn) > 0 Then
                paidAmt = Val(otherPaidAmn)
                If Val(otherPaidAmn) = 0 Then
                    checkUsedCurrency = "Credit"
                    isCurrency = False
                ElseIf Val(otherPaidAmn) < Int(frmMoney.Text6.Text) Then
                    checkUsedCurrency = "Credit"
                ElseIf Val(CStr(paidAmt)) = Int(frmMoney.Text6.Text) Then
                    checkUsedCurrency = "Cash"
                End If
            Else
                paidAmt = Val(frmMoney.Text6.Text)
                checkUsedCurrency = frmMoney.Combo1.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the receipt numbered in Text1, but only while Command1 reads "&amp;Modify". Its
    ''' advancetax rows go first. If detail rows exist, the receipt is passed to SK_SendToRecycle,
    ''' each detail amount is subtracted from the party totals and logged with "D", and the detail
    ''' rows are deleted. Last, the bill adjustments are removed, with the result shown in LabelAdj,
    ''' and the header row is deleted.
    ''' </summary>
    Sub MoneyReceiptDelete(ByRef frmMoney As Form8, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next
        Dim opr As String = String.Empty
        Dim Se As String = String.Empty
        Dim asr As String = String.Empty
        Dim pyee As String = String.Empty
        Dim displ As Dao.Recordset
        Dim st As Object
        mytable9.Index = "money1"
        Mytable5.Index = "sale1"
        Mytable1101.Index = "sale1"
        Mytable3.Index = "party2"
        Mytable3.Index = "party1"
        Mytable10.Index = "moneydetail1"
        userLogProduct = New List(Of UserLogModel)
        If frmMoney.Command1.Text = "&Modify" Then
            asr = LTrim(RTrim(frmMoney.Text1.Text))

            Db.Execute("Delete * from advancetax where invtype='MRT' AND MNO='" & Replace(asr, "'", "''") & "'")
            ' The header is sought by the numeric value of the text, while the detail query
            ' matches the trimmed text.
            mytable9.Seek("=", Val(asr))
            If mytable9.NoMatch = True Then
                MsgBox("No. Not Found")
                Exit Sub
            End If

            mytable9.Edit()
            displ = Db.OpenRecordset("select moneydetail.* from moneydetail where mno ='" & Replace(LTrim(RTrim(asr)), "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)

            st = 0
            If displ.RecordCount > 0 Then
                Sk_ModDeleRec.SK_SendToRecycle(asr, "mno", 0, "[money]", "MONEY", "moneydetail", "mno", "", "", "", "", "", "", "", "", "", "", "DEL")

                displ.MoveFirst()
                Do While (Not displ.EOF)

                    ' The log entry is added whether or not the party is found, and only found
                    ' parties have their totals reduced.
                    Mytable3.Seek("=", displ.Fields("pcode").Value)
                    userLogProduct.Add(New UserLogModel(displ.Fields("pcode").Value, "", 0, 0, "D", 0))
                    If Mytable3.NoMatch = False Then
                        Mytable3.Edit()
                        Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value - displ.Fields("dramount").Value
                        Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value - displ.Fields("cramount").Value
                        Mytable3.Update()
                    End If
                    displ.Delete()
                    displ.MoveNext()
                Loop
            End If

            If frmMoney.Command1.Text = "&Modify" Then
                frmMoney.LabelAdj.Text = Sk_DeleteBillAdjDetailDAO(asr.Trim, ADJ_TYPE.ADJ_MRT, Db)
                mytable9.Delete()
                Exit Sub
            End If
        End If

        displ = Nothing
        st = Nothing
        asr = Nothing
        opr = Nothing
        Se = Nothing
        pyee = Nothing
    End Sub

    ''' <summary>
    ''' Loads receipt P_Mno into the form. With OnlyShowAdv at 0 it fills the header fields, the
    ''' grid and the totals, switches the form to edit mode (Menu8 8012, Command1 "&amp;Modify") and
    ''' loads the bill adjustments. With any other value only the advance-payment form is filled. A
    ''' number that is not found returns the form to entry mode with Menu8 8011.
    ''' </summary>
    Sub MoneyRecordRead(ByRef frmMoney As Form8, ByRef P_Mno As Object, ByRef frmAdvance As frmMoneyDetail, Optional ByRef OnlyShowAdv As Object = 0)
        On Error Resume Next
        Dim asr As String
        Dim Opr As String
        Dim amou As Double, amount As Double, rowcount As Integer
        Dim myPartyRecord As Dao.Recordset
        asr = CStr(P_Mno)
        ' The grid is cleared only on a full load, so a call made only for the advance form keeps
        ' the rows on screen.
        If OnlyShowAdv = 0 Then frmMoney.MSHFlexGrid1.ClearStructure()
        frmMoney.Command9.Tag = "0"
        Mytable3.Index = "party1"
        mytable9.Index = "money1"
        Mytable10.Index = "moneydetail1"
        Mytable20.Index = "groupaccount1"
        mytable9.Seek("=", LTrim(RTrim(asr)))
        If mytable9 Is Nothing = False Then
            If mytable9.NoMatch = False Then

                If OnlyShowAdv = 0 Then
                    Menu8 = 8012
                    frmMoney.Text = "Money Receipt Edit"
                    frmMoney.Command1.Text = "&Modify"
                    frmMoney.Command3.Visible = True
                    frmMoney.Command3.Text = "Modify &Print"
                    frmMoney.Command8.Enabled = True
                    Dim mydisplay As Dao.Recordset
                    Dim vjy As String = String.Empty
                    ' Details are sorted by mno and then mno2, the line order MoneyReceiptAdd
                    ' wrote. A DAO dynaset's RecordCount is complete only after moving to the end,
                    ' so the rows are counted by walking them, the grid is sized to that count and
                    ' the recordset is rewound.
                    vjy = "select moneydetail.* from moneydetail where mno ='" & Replace(asr.Trim, "'", "''") & "' order by val(mno),[mno2]"
                    mydisplay = Db.OpenRecordset(vjy, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    vjy = Nothing
                    Dim t As Integer = 0
                    If mydisplay.RecordCount > 0 Then
                        mydisplay.MoveFirst()
                        Do While (Not mydisplay.EOF)
                            t = t + 1
                            mydisplay.MoveNext()
                        Loop
                        frmMoney.MSHFlexGrid1.Rows = t
                    End If
                    If mydisplay.RecordCount > 0 Then
                        mydisplay.MoveFirst()
                    End If
                    frmMoney.Text2.Text = Format(mytable9.Fields("mdate").Value, "dd/MM/yyyy")
                    frmMoney.Text10.Text = mytable9.Fields("numberd").Value
                    ' The stored letter maps back to the payment captions from MoneyComboAdd. The
                    ' instrument fields are filled only for non-cash letters, and are blanked,
                    ' masks included, otherwise.
                    If mytable9.Fields("MOP").Value = "C" Then
                        frmMoney.Combo1.Text = "Cash"
                        Opr = "C"
                    ElseIf mytable9.Fields("MOP").Value = "H" Then
                        frmMoney.Combo1.Text = "Cheque"
                        Opr = "H"
                    ElseIf mytable9.Fields("MOP").Value = "D" Then
                        frmMoney.Combo1.Text = "D.Draft"
                        Opr = "D"
                    ElseIf mytable9.Fields("MOP").Value = "E" Then
                        frmMoney.Combo1.Text = "ECS"
                        Opr = "E"
                    ElseIf mytable9.Fields("MOP").Value = "R" Then
                        frmMoney.Combo1.Text = "CARD"
                        Opr = "R"
                    End If
                    frmMoney.Text11.Text = ""
                    frmMoney.Text12.Mask = ""
                    frmMoney.Text12.Text = ""
                    frmMoney.Text12.Mask = "##/##/####"

                    frmMoney.Text20.Mask = ""
                    frmMoney.Text20.Text = ""
                    frmMoney.Text20.Mask = "##/##/####"

                    frmMoney.Text14.Text = ""
                    frmMoney.Text13.Text = ""
                    If Opr = "H" Or Opr = "D" Or Opr = "E" Or Opr = "R" Then
                        frmMoney.Text11.Text = mytable9.Fields("mopno").Value
                        frmMoney.Text12.Text = Format(mytable9.Fields("mopdate").Value, "dd/MM/yyyy")
                        frmMoney.Text20.Text = Format(mytable9.Fields("cleardate").Value, "dd/MM/yyyy")

                        frmMoney.Text14.Text = mytable9.Fields("moppay").Value
                        frmMoney.Text13.Text = mytable9.Fields("mopbank").Value
                    Else
                        frmMoney.Text11.Text = ""
                        frmMoney.Text12.Mask = ""
                        frmMoney.Text12.Text = ""
                        frmMoney.Text12.Mask = "##/##/####"

                        frmMoney.Text20.Mask = ""
                        frmMoney.Text20.Text = ""
                        frmMoney.Text20.Mask = "##/##/####"

                        frmMoney.Text14.Text = ""
                        frmMoney.Text13.Text = ""
                    End If
                    frmMoney.Text7.Text = mytable9.Fields("noofitem").Value
                    frmMoney.Text15.Text = mytable9.Fields("narration").Value
                    frmMoney.Label16.Text = mytable9.Fields("Collectedby").Value
                    ' A null MRecno shows as empty. A null invtime empties the time box and
                    ' restores its "##:## ??" mask.
                    frmMoney.Label20.Text = IIf(IsDBNull(mytable9.Fields("MRecno").Value) = True, "", mytable9.Fields("MRecno").Value)
                    If IsDBNull(mytable9.Fields("invtime").Value) Then
                        frmMoney.txtTime.Mask = ""
                        frmMoney.txtTime.Text = ""
                        frmMoney.txtTime.Mask = "##:## ??"
                    Else
                        frmMoney.txtTime.Text = Format(CDate(mytable9.Fields("invtime").Value), "hh:mm tt")
                    End If
                    ' The salesperson is found by code under party1 and shown as name, four
                    ' spaces, then code, so the code is the last token, as in the list entries.
                    Dim salespersonno As Object = mytable9.Fields("salespersonno").Value
                    Mytable3.Index = "Party1"
                    Mytable3.Seek("=", Val(salespersonno))
                    If Mytable3.NoMatch = False Then
                        frmMoney.Combo18.Text = Mytable3.Fields("pname").Value & "    " & Mytable3.Fields("pcode").Value.ToString.Trim
                    Else
                        frmMoney.Combo18.Text = ""
                    End If
                    rowcount = 0

                    amou = 0
                    amount = 0
                    Dim TranType As String = ""
                    Dim PayMode As String = ""
                    Dim PayChequeNo As String = ""
                    Dim PayChequeDate As String = ""
                    Dim PayChequeBankName As String = ""
                    Dim TempAccountName As String = ""

                    ' Each detail row fills one grid line: column 0 gets the side and column 1 the
                    ' party name. The amount goes to column 2 for "DR" rows or column 3 for "CR"
                    ' rows, compared without regard to case.
                    Do While (Not mydisplay.EOF)
                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 0) = mydisplay.Fields("acctype").Value
                        Mytable3.Seek("=", mydisplay.Fields("pcode").Value)
                        If Mytable3.NoMatch = False Then
                            frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 1) = Mytable3.Fields("pname").Value
                        End If
                        If UCase(mydisplay.Fields("acctype").Value) = "DR" Then
                            frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 2) = Format(mydisplay.Fields("dramount").Value, "##########0.00")
                        ElseIf UCase(mydisplay.Fields("acctype").Value) = "CR" Then
                            frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 3) = Format(mydisplay.Fields("cramount").Value, "##########0.00")
                        End If
                        TranType = ""
                        PayMode = ""
                        PayChequeNo = ""
                        PayChequeBankName = ""
                        PayChequeDate = ""
                        TempAccountName = ""
                        If IsDBNull(mydisplay.Fields("mop").Value) = True Then
                            PayMode = ""
                        Else
                            PayMode = mydisplay.Fields("mop").Value
                        End If
                        ' Row-level payment letters also include W and U, shown as WALLET and UPI.
                        ' The locals carry other contents than their names suggest: PayChequeNo
                        ' holds the mode word, PayChequeDate the mopno, PayChequeBankName the
                        ' mopdate (shown as dd/MM/yyyy when it parses as a date), TranType the
                        ' mopbank and TempAccountName the moppay. They are written to columns 4
                        ' through 8 in that order.
                        If PayMode = "C" Then
                            PayChequeNo = "CASH"
                        ElseIf PayMode = "H" Then
                            PayChequeNo = "CHEQUE"
                        ElseIf PayMode = "D" Then
                            PayChequeNo = "DRAFT"
                        ElseIf PayMode = "E" Then
                            PayChequeNo = "ECS"
                        ElseIf PayMode = "R" Then
                            PayChequeNo = "CARD"
                        ElseIf PayMode = "W" Then
                            PayChequeNo = "WALLET"
                        ElseIf PayMode = "U" Then
                            PayChequeNo = "UPI"
                        Else
                            PayChequeNo = ""
                        End If
                        If PayChequeNo = "" Then
                        End If


                        If IsDBNull(mydisplay.Fields("mopno").Value) Then
                            PayChequeDate = ""
                        Else
                            PayChequeDate = mydisplay.Fields("mopno").Value
                        End If

                        If IsDBNull(mydisplay.Fields("mopdate").Value) Then
                            PayChequeBankName = ""
                        Else
                            PayChequeBankName = mydisplay.Fields("mopdate").Value
                        End If
                        If PayChequeBankName <> "" Then
                            If Not IsDate(PayChequeBankName) Then
                            Else
                                PayChequeBankName = Format(CDate(PayChequeBankName), "dd/MM/yyyy")
                            End If
                        End If

                        If IsDBNull(mydisplay.Fields("mopbank").Value) Then
                            TranType = ""
                        Else
                            TranType = mydisplay.Fields("mopbank").Value
                        End If

                        If IsDBNull(mydisplay.Fields("moppay").Value) Then
                            TempAccountName = ""
                        Else
                            TempAccountName = mydisplay.Fields("moppay").Value
                        End If

                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 4) = PayChequeNo
                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 5) = PayChequeDate
                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 6) = PayChequeBankName
                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 7) = TranType
                        frmMoney.MSHFlexGrid1.TextMatrix(rowcount, 8) = TempAccountName
                        ' Both amount fields of every row are summed, whichever side the row is
                        ' on. A Dr 500 row and a Cr 500 row therefore give "500.00" in both Text6
                        ' and Text8.
                        amou = amou + mydisplay.Fields("dramount").Value
                        amount = amount + mydisplay.Fields("cramount").Value
                        rowcount = rowcount + 1
                        mydisplay.MoveNext()
                    Loop
                    TranType = Nothing
                    PayMode = Nothing
                    PayChequeNo = Nothing
                    PayChequeBankName = Nothing
                    PayChequeDate = Nothing
                    TempAccountName = Nothing


                    frmMoney.Text6.Text = Format(amou, "#########0.00")
                    frmMoney.Text8.Text = Format(amount, "#########0.00")

                    frmMoney.cbAdvancePayment.Checked = False
                    ' Command9's Tag records whether the receipt was an advance payment, as "1" or
                    ' "0", alongside the checkbox.
                    If mytable9.Fields("isAdvancePayment").Value = 1 Then
                        frmMoney.Command9.Tag = "1"
                        frmMoney.cbAdvancePayment.Checked = True
                    Else
                        frmMoney.Command9.Tag = "0"
                        frmMoney.cbAdvancePayment.Checked = False
                    End If
                End If 'OnlyShowAdv

                ' The advance form is filled only under GST and while its Tag is 0. It is blanked
                ' first, so fields the record does not supply stay empty.
                If pmsGSTActive And Val(frmAdvance.Tag) = 0 Then
                    frmAdvance.txtadvpmt.Text = ""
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

                    Dim RecCount1 As Int16
                    Dim stbf As String

                    RecCount1 = 0


                    ' For an inter-state advance, the place and state code come from the header,
                    ' and the state name is looked up in statemaster by that code.
                    If IsDBNull(mytable9.Fields("isInterState").Value) = False Then
                        If mytable9.Fields("isInterState").Value = 1 Then
                            frmAdvance.cbInterState.Checked = True
                            frmAdvance.txtPlaceOfSupply.Text = mytable9.Fields("PlaceOfSupply").Value
                            frmAdvance.txtSupplyStateCode.Text = mytable9.Fields("StateOfSupply").Value
                            stbf = String.Empty
                            stbf = "Select * from statemaster where statecode='" & Replace(Trim(frmAdvance.txtSupplyStateCode.Text), "'", "''") & "'"

                            myPartyRecord = Db.OpenRecordset(stbf, Dao.RecordsetTypeEnum.dbOpenDynaset)
                            stbf = Nothing
                            RecCount1 = myPartyRecord.RecordCount
                            If RecCount1 > 0 Then
                                frmAdvance.txtSupplyState.Text = myPartyRecord.Fields("statename").Value
                            End If
                            myPartyRecord.Close()
                        End If
                    End If
                    frmAdvance.txtProductCode.Text = mytable9.Fields("ProductCode").Value
                    ' A product code above 0 is resolved to a product name through PNO1, and an
                    ' unknown code empties the code box. A code of 0 shows the free-text
                    ' description instead.
                    If mytable9.Fields("ProductCode").Value > 0 Then
                        Dim sql As String = String.Empty
                        sql = "Select * from product where PNO1=" & mytable9.Fields("ProductCode").Value

                        myPartyRecord = Db.OpenRecordset(sql, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        RecCount1 = 0
                        RecCount1 = myPartyRecord.RecordCount
                        If RecCount1 > 0 Then
                            frmAdvance.txtProductName.Text = myPartyRecord.Fields("pname").Value
                        Else
                            frmAdvance.txtProductCode.Text = ""
                        End If
                        myPartyRecord.Close()
                    Else
                        frmAdvance.txtProductDesc.Text = mytable9.Fields("ProductDescription").Value
                    End If
                    frmAdvance.txtTaxPlan.Text = mytable9.Fields("TaxPlanAdvance").Value
                    If Not IsDBNull(mytable9.Fields("AdvanceAmount").Value) Then
                        frmAdvance.txtAmount.Text = Format(mytable9.Fields("AdvanceAmount").Value, "###0.00")
                    End If
                    If Not IsDBNull(mytable9.Fields("AdvanceTaxOnAmount").Value) Then
                        frmAdvance.txtOnAmount.Text = Format(mytable9.Fields("AdvanceTaxOnAmount").Value, "###0.00")
                    End If
                    If Not IsDBNull(mytable9.Fields("AdvanceTaxAmount").Value) Then
                        frmAdvance.txtTaxAmount.Text = Format(mytable9.Fields("AdvanceTaxAmount").Value, "###0.00")
                    End If
                    If Not IsDBNull(mytable9.Fields("AdvanceAmount").Value) Then
                        frmAdvance.txtadvpmt.Text = Format(mytable9.Fields("AdvanceAmount").Value, "###0.00")
                    End If
                End If '  pmsGSTActive
                If OnlyShowAdv = 0 Then
                    ' On a full load the adjustments are shown in Sk_AdjustGrid and their text is
                    ' kept in LabelAdj, which MoneyReceiptAdd later saves. Command5 is enabled
                    ' only for receipts that are not advance payments.
                    frmMoney.LabelAdj.Text = Sk_GetBillAdjDetailDAO(asr, ADJ_TYPE.ADJ_MRT, Db, 1, frmMoney.Sk_AdjustGrid)
                    frmMoney.Command1.Enabled = True
                    frmMoney.Command3.Enabled = True
                    If frmMoney.cbAdvancePayment.Checked = False Then
                        frmMoney.Command5.Enabled = True
                    Else
                        frmMoney.Command5.Enabled = False
                    End If
                End If
            Else
                If OnlyShowAdv = 0 Then
                    Menu8 = 8011
                    frmMoney.Text = "Money Receipt Entry"
                    frmMoney.Command1.Text = "&Accept"
                    frmMoney.Command3.Visible = True
                    frmMoney.Command3.Text = "Accept &Print"
                    frmMoney.Command8.Enabled = False
                End If
            End If
        Else
            If OnlyShowAdv = 0 Then
                Menu8 = 8011
                frmMoney.Text = "Money Receipt Entry"
                frmMoney.Command1.Text = "&Accept"
                frmMoney.Command3.Visible = True
                frmMoney.Command3.Text = "Accept &Print"
                frmMoney.Command8.Enabled = False
            End If
        End If
        myPartyRecord = Nothing
    End Sub


    ''' <summary>
    ''' Returns 1 when Parameter2 has a USETIMEMRT row with fieldvalue1 equal to 1, and 0 otherwise;
    ''' MoneyLoad shows the time field on that result. A separate connection is opened with G_Con's
    ''' connection string and closed before returning.
    ''' </summary>
    Public Function RkChkUseTmInMReciept() As Int16
        On Error Resume Next
        RkChkUseTmInMReciept = 0
        Dim ile As ADODB.Connection
        ile = New ADODB.Connection
        ile.ConnectionString = G_Con.ConnectionString
        ile.Open()
        Dim Tmpval() As DataRow = GetParameter2DataTable("fieldname1='USETIMEMRT' AND fieldvalue1=1", False, 0, False)
        Dim n As Integer = Tmpval.Length
        If n > 0 Then
            RkChkUseTmInMReciept = Tmpval(0)("FieldValue1")
        End If

        ile.Close()
        ile = Nothing
    End Function

    ''' <summary>
    ''' Computes the next [money] number for the date in Text2 and writes it to both Text78 and
    ''' Text1, clearing their Tags first. When called off the form's thread it re-enters itself
    ''' through Invoke, so the controls are touched only on their owning thread, and it then
    ''' suspends thrno.
    ''' </summary>
    Private Sub SerialNoWork(ByVal sender As Form8)
        On Error Resume Next
        If sender.InvokeRequired Then
            sender.Invoke(New mpoperation(AddressOf SerialNoWork), sender)
        Else
            Dim mNo As String = String.Empty
            mNo = SK_NewMultiSeriesNoDAO("", "mno", "[money]", Db, CDate(sender.Text2.Text), "mdate", 0, sender.Handle.ToInt32)
            Application.DoEvents()
            sender.Text78.Tag = ""
            sender.Text1.Tag = ""
            sender.Text78.Text = mNo
            sender.Text1.Text = mNo
            thrno.Suspend()
        End If
    End Sub

    ''' <summary>
    ''' Runs MoneyLoad in its default mode on the thread that owns sender, calling itself again
    ''' through Invoke when reached from another thread. sender is late bound and must expose
    ''' InvokeRequired and Invoke.
    ''' </summary>
    Private Sub mpLoad_operation(ByVal sender As Object)
        On Error Resume Next
        If sender.InvokeRequired Then
            sender.Invoke(New mpOperationLoad(AddressOf mpLoad_operation), New Object() {sender})
        Else
            MoneyLoad(sender)
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Delegate matching mpLoad_operation, used for its own Invoke call.
    ''' </summary>
    Private Delegate Sub mpOperationLoad(obj As Object)

    ''' <summary>
    ''' sender is wrapped in a one-element array because Invoke takes the target method's arguments
    ''' as an array.
    ''' </summary>
    Private Sub mpLoad_operationMoneyAccept(ByVal sender As Object)
        On Error Resume Next
        ' After an accept the form is loaded again for the next entry, on the form's own thread.
        If sender.InvokeRequired Then
            sender.Invoke(New mpOperationLoadAccept(AddressOf mpLoad_operationMoneyAccept), New Object() {sender})
        Else
            MoneyLoad(sender, , "Entry")
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Asks whether an alert should appear when a money adjustment exceeds the party's balance, and
    ''' stores the answer in Parameter2 under MoneyAdjustAlertOnMoreAmount. The question is skipped
    ''' only when a row with FieldValue1 = 1 exists. A No stores 0 and Ignore stores nothing, so in
    ''' both cases it is asked again on the next call. Yes and No reload the parameter rows
    ''' afterwards.
    ''' </summary>
    Public Function DisplayAlertPartyAdjustBal()
        On Error Resume Next
        Dim ParaCmd As System.Data.OleDb.OleDbCommand
        Dim DuplicateRecordQuery As String = String.Empty
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='MoneyAdjustAlertOnMoreAmount'And FieldValue1 = 1", False, 0, False)
        If dr.Length = 0 Then
            DuplicateRecordQuery = "Do You Want To Alert Message When Money Adjustment Amount Greater Than Party's Current Balance."
            Dim pmsRetButton As Integer
            pmsRetButton = JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK(DuplicateRecordQuery, " &Yes, &No,&Ignore Msg", "Party Balance Adjusting.", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            ' The return value follows the button order in the caption list: 1 is Yes, 2 is No,
            ' and 3 is Ignore Msg, which writes nothing.
            If pmsRetButton = 3 Then
            ElseIf pmsRetButton = 1 Then
                'YES
                ParaCmd = New System.Data.OleDb.OleDbCommand("insert into Parameter2 (fieldname1,FieldValue1) values ('MoneyAdjustAlertOnMoreAmount',1)", G_OleCon)
                ParaCmd.ExecuteNonQuery()
                dr = GetParameter2DataTable("fieldname1='MoneyAdjustAlertOnMoreAmount'", True, 2000, False)
            ElseIf pmsRetButton = 2 Then
                'NO
                ParaCmd = New System.Data.OleDb.OleDbCommand("insert into Parameter2 (fieldname1,FieldValue1) values ('MoneyAdjustAlertOnMoreAmount',0)", G_OleCon)
                ParaCmd.ExecuteNonQuery()
                dr = GetParameter2DataTable("fieldname1='MoneyAdjustAlertOnMoreAmount'", True, 2000, False)
            End If

        End If
    End Function

End Module
