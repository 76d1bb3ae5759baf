' Handles keystrokes in the product field of a sale-entry form. Key combinations open detail
' windows, product and batch browsers, a composition-based search, new-product creation,
' sale-order generation and barcode handling. The KeyDown handler picks a product through
' asBrowsProduct and checks its group for remarks and a billing stop. It then runs batch browsing
' again while the batch check returns 2, and finally refreshes the scheme, rate and tax labels.
' The KeyPress handler normalises the typed character, moves focus on Escape, and on Enter picks a
' barcode routine from the BARCODEACTIVE setting in pms.Mytable328.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports pmsCommonNet4v2.modFunctions
Imports pmsCommonNet4v2.pmsC1Finance
Imports PmsGuidSourceNet4v2
Imports PmsGuidSourceNet4v2.RemoteBarcode
Imports pmsCommonNet4v2
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsPartyModificationNet4v2
Imports PmsEssacNet4v2
Imports PmsMGTReportNet4v2
Imports pmsCommonNet4v2.Sk_Mod_Req_Globalfunction
Imports PmsEssReport2Net4v2
Imports pmsClosing

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' After the first If/ElseIf chain the remaining checks are separate If blocks, so one key
        ''' event can run several of them: plain Insert runs the SALEAUTOUPDATERATE check and clicks
        ''' Command19, and Alt+F3 also satisfies the plain F3 test.
        ''' </summary>
        Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
            ' Because errors are skipped, a failed OpenRecordset leaves rs unset; c =
            ' rs.RecordCount then fails silently, c stays 0, and no remarks or billing stop are
            ' applied.
            On Error Resume Next
            Dim b As String
            Dim kk As Integer
            Dim c As Integer
            Dim dumStr, SpecialRemarks As String
            Dim stopbilling As Integer
            Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
            ' Runs on every keystroke before any key is examined.
            Call asEnsureSaleDialogObjects()
            ' Ctrl+N only sets pms.ProductCre; the rest of the handler still runs for the same
            ' event.
            If (e.Control And e.KeyCode = Keys.N) Then
                pms.ProductCre = 1
            End If

            ' PageDown always leaves the handler, moving focus to Text55 only when no product is
            ' entered.
            If e.KeyCode = Keys.PageDown Then
                If TextPrd.Text = "" Then Text55.Focus()
                Return
            End If

            Dim xss As New ADODB.Recordset

            If (e.Control And e.KeyCode = Keys.D) Or e.KeyCode = Keys.F11 Then
                ' The active control is stored in TempCtrl before the previous-sale details window
                ' opens.
                TempCtrl = Me.ActiveControl

                Dim clsF As New clsPmsFormInformations
                clsF.PreviousSaleDetails_CTRL_D_Product_Sale(Me, 0, 0, False)

            ElseIf (e.Control And e.KeyCode = Keys.A) Or e.KeyCode = Keys.F9 Then
                b = ""

                ' Ctrl+A/F9 jumps into the grid only when it has rows. With PRODF9FOCUS equal to
                ' 0, or no such parameter, the first row is chosen; any other value chooses the
                ' last row, e.g. row 4 of 5.
                If ListGrid.Rows > 0 Then
                    Dim arr() As DataRow = GetParameter2DataTable("fieldname1='PRODF9FOCUS'", False, 0, False)
                    Dim drCount As Short = arr.Length
                    Dim rowNo As Short = 0
                    If drCount > 0 Then
                        If arr(0).Item("fieldvalue1") = 0 Then
                            rowNo = 0
                        Else
                            rowNo = ListGrid.Rows - 1
                        End If
                    End If
                    ListGrid.BringToFront()
                    ListGrid.Row = rowNo
                    ListGrid.TopRow = rowNo
                    ListGrid.Focus()
                End If

            ElseIf e.KeyCode = Keys.Down Then

                kk = 1
                kk = pms.Mytable328.Fields("prodselection").Value
                ' The browse result in kk decides what follows: 0 leads to manual batch browsing
                ' and 10 to automatic batch selection.
                kk = asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, Trim(Combo17.Text), "SALE", "", asGetSalePartyCode(TextParty.Text), JK_ProdForm, productFilterCriteria)

                ' The chosen product's code is read from TextPrd.AccessibleDescription; a blocked
                ' product stops all further steps.
                If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                    Exit Sub
                End If
                With pms.Db
                    ' Joins product to its group by group name to fetch that group's special
                    ' remarks and billing-stop flag for the chosen product code.
                    rs = .OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                End With
                SpecialRemarks = ""
                stopbilling = False
                c = 0
                c = rs.RecordCount
                If c > 0 Then
                    ' A null remark becomes an empty string, so no message box appears; a real
                    ' remark is trimmed on both sides.
                    dumStr = IIf(IsDBNull(rs.Fields("specialRemarks").Value) = True, "", rs.Fields("specialRemarks").Value)
                    If dumStr <> "" Then
                        SpecialRemarks = LTrim(RTrim(rs.Fields("specialRemarks").Value))
                    End If

                    stopbilling = rs.Fields("stopbilling").Value
                End If
                If SpecialRemarks <> "" Then
                    MsgBox(SpecialRemarks)
                End If
                ' A positive stop flag ends the handler after the message, so no batch is chosen
                ' for the product.
                If stopbilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Exit Sub
                End If
                ' kk = 0 already rules out 10, so this block runs exactly when the browse returned
                ' 0.
                If kk = 0 And kk <> 10 Then
NEXTBATCH:
                    ' Focus is parked on txtFakeFocus while the batch browser runs.
                    txtFakeFocus.Focus()
                    asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                    ' Text8, filled by the batch browse, is copied into txtCommon(2) and
                    ' lblCurRate(19) and passed to Sk_RateWithTax below.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0

                    Dim g As Short = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                    ' A result of 2 clears the batch and reopens the batch browser; this repeats
                    ' until the check returns anything else.
                    If g = 2 Then
                        Text13.Text = ""
                        GoTo NEXTBATCH
                    End If

                    asSetSalePlan(Me)
                    lblScheme1.Text = Text42.Text

                    lblCurRate(19).Text = Text8.Text
                    ' Excise is looked up only when Text44 is visible, using the product code,
                    ' batch, Combo10 and the value in Text23.
                    If Text44.Visible = True Then Text44.Text = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))

                    ' Hot information is shown only when the hotinfo setting is on.
                    If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)

                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)

                End If
                ' Automatic batch selection replaces manual browsing when the browse returned 10.
                If kk = 10 Then DistributionAutoBatchSelect(Me)
            ElseIf (e.Control And e.KeyCode = Keys.E) Or e.KeyCode = Keys.F12 Then
                Dim clsF As New clsPmsFormInformations
                clsF.pmsLoad_Sale_Product_CTRL_E(Me, "Purchase Details Of Product: " & TextPrd.Text, 0, False)
                ' After purchase details are shown, Check8 is cleared and the Enter handler is run
                ' again as though the field had just received focus.
                Check8.Checked = False
                Call TextPrd_Enter(eventSender, New System.EventArgs())
            End If

            Dim xs As New ADODB.Recordset
            If e.KeyCode = Keys.Insert Then
                Dim arr() As DataRow = GetParameter2DataTable("FieldName1='SALEAUTOUPDATERATE'", False, 0, False)
                Dim drCount As Short = arr.Length
                If drCount > 0 Then
                    ' Insert makes Text13 editable and focuses it only when SALEAUTOUPDATERATE
                    ' equals 4.
                    If arr(0).Item("FieldValue1") = 4 Then
                        Text13.ReadOnly = False
                        Text13.Focus()
                    End If
                End If
            End If


            ' Shift+1 opens a multi-select list of compositions. The chosen names are turned into
            ' composition codes that filter the product browse.
            If e.Shift And e.KeyCode = Keys.D1 Then
                b = "Select compname As B From [comp] Order By compname"
                Dim a As String = ""
                a = Sk_ModSelection.Sk_MultiSelectionwindowForOthers(TextPrd, b, "COMPOSITION LIST", pms.G_Con, Nothing)
                If a <> "" Then

                    Dim compCodes As String = Sk_ModSelection.SK_MultiStrvalidateForOthers(a, "compno", "compname", "[comp]", pms.G_Con)

                    ' With no product pending from the product master, the user browses normally;
                    ' otherwise kk is forced to 0 so the pending master product is used directly.
                    If pms.NewProductNameFromMasterCalling = "" Then
                        Check8.Checked = True
                        ' The caption reads "Sale Entry" when Command2 shows "&Accept", otherwise
                        ' "Sale Edit".
                        dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "Sale Entry", "Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)
                        kk = asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, 0, 1, True, Trim(Combo17.Text), "SALE", compCodes, asGetSalePartyCode(TextParty.Text), JK_ProdForm, productFilterCriteria)
                        ' A browse result of -1 or 20 abandons the selection.
                        If kk = -1 Or kk = 20 Then
                            Exit Sub
                        End If

                        If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                            Exit Sub
                        End If
                        With pms.Db
                            rs = .OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            SpecialRemarks = ""
                            stopbilling = False
                            c = 0
                            c = rs.RecordCount
                            If c > 0 Then
                                If rs.Fields("specialRemarks").Value <> "" Then
                                    SpecialRemarks = rs.Fields("specialRemarks").Value.ToString.Trim
                                End If
                                stopbilling = rs.Fields("stopbilling").Value
                            End If
                            If SpecialRemarks <> "" Then
                                MsgBox(SpecialRemarks)
                            End If
                            If stopbilling > 0 Then
                                MsgBox("Billing of This Product Group Has Been Stopped ")
                                Exit Sub
                            End If
                        End With
                    Else

                        kk = 0

                    End If

                    If kk = 0 And kk <> 10 Then
                        ' The pending master product is copied into the field and then cleared, so
                        ' the next Shift+1 browses normally again.
                        If pms.NewProductNameFromMasterCalling <> "" Then
                            TextPrd.Text = pms.NewProductNameFromMasterCalling
                            TextPrd.AccessibleDescription = pms.NewProductCodeFromMasterCalling
                            Text70.Text = pms.NewProductCodeFromMasterCalling
                            pms.NewProductNameFromMasterCalling = ""
                            pms.NewProductCodeFromMasterCalling = 0
                            isProductFromMaster = 1

                            ' Checks the copied product against the product table by pno1 and
                            ' pname.
                            SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", pms.G_Con, "")
                        End If
NEXTBATCH1:
                        txtFakeFocus.Focus()
                        asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        Dim n1 As Short = 0

                        n1 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                        If n1 = 2 Then
                            Text13.Text = ""
                            ' Same retry as NEXTBATCH: a result of 2 clears the batch and browses
                            ' again.
                            GoTo NEXTBATCH1
                        End If

                        asSetSalePlan(Me)
                        ' Setting kk to 1 keeps the automatic batch selection below from also
                        ' running after a manual choice.
                        kk = 1
                        lblScheme1.Text = Text42.Text

                        If Text44.Visible = True Then Text44.Text = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))

                        If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)
                        Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                    End If
                    If kk = 10 Then DistributionAutoBatchSelect(Me)
                    ' Set whenever a composition was chosen and no earlier exit was taken.
                    CheckPrBth = 1
                End If
            End If

            ' Alt+Insert creates a product from the typed text, reopens the browse with no party
            ' or composition filter, then empties the field.
            If e.Alt And e.KeyCode = Keys.Insert Then
                Call asCreateProductFromALT_C(TextPrd.Text)
                kk = asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, 0, 1, False, "", "SALE", "", 0, JK_ProdForm, productFilterCriteria)
                TextPrd.Text = "" : TextPrd.Focus()
            End If

            If e.Control And e.KeyCode = Keys.F Then dmSaleAndPurchaseDetailPartyProductWise(Me)


            If e.KeyCode = Keys.F3 Then
                ' F3 offers a new sale order only when both product code and txtPcode are nonzero
                ' and OPENORDERIFSTOCKNILL is 2, and only after the user confirms.
                If Val(TextPrd.AccessibleDescription) <> 0 And Val(txtPcode.Text) <> 0 Then
                    If OPENORDERIFSTOCKNILL = 2 Then
                        Dim strer As String
                        strer = ("Are you sure to generate a new sale Order for product: " & TextPrd.Text & " ?")
                        If MsgBox(strer, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Call dmGenerateNewSaleOrderFromSale(Me, 0)
                        End If
                    End If
                End If
            End If
            If e.Alt = False And e.KeyCode = Keys.Insert Then Command19.PerformClick()
            If e.Alt And e.KeyCode = Keys.F3 Then
                ' Alt+F3 with a product entered flags customer info, starts tmrLifting and shows
                ' the similar-products panel.
                If TextPrd.Text.Trim <> "" Then
                    pms.ShowCustomerInfo(2) = 1
                    tmrLifting.Start()
                    pnlSimilarPrd.Visible = True
                    dgSimilarPrd.Focus()
                End If
            End If
            If (e.Control And e.KeyCode = Keys.G) Then
                ' Ctrl+G runs the batch/product barcode routine with argument 1; Enter in KeyPress
                ' uses argument 0.
                Call asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH(1)
            End If

        End Sub

        Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
            On Error Resume Next
            Dim eventArgs_KeyChar As Short = Asc(e.KeyChar)
            Dim n As Short
            ' The character first passes through KeyValidateSpecialChar.
            e.KeyChar = ChrW(KeyValidateSpecialChar(eventArgs_KeyChar))
            ' Lowercase a–z (97–122) is shifted by 32 to uppercase, e.g. "b" (98) becomes "B"
            ' (66).
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
            ' lval is reset on every keystroke.
            lval = 0

            If Asc(e.KeyChar) = 27 Then
                ' When qw is set, one Escape only clears it and does nothing else.
                If qw = True Then qw = False : Exit Sub
                ' With grid rows present, focus goes to the first checked popup option in the
                ' order cash discount, other adjustment, extra adjustment, otherwise Command4; an
                ' empty grid sends focus to Command3.
                If ListGrid.Rows > 0 Then
                    If PopupMenuFrm1.mnuStopCursorOnCashDiscount.Checked = True Then
                        Text55.Focus()
                    ElseIf PopupMenuFrm1.mnuStopCursorOnOtherAdj.Checked = True Then
                        Text31.Focus()
                    ElseIf PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Checked = True Then
                        ExAText.Focus()
                    Else
                        Command4.Focus()
                    End If
                Else
                    Command3.Focus()

                End If
            ElseIf Asc(e.KeyChar) = 13 Then

                ' BARCODEACTIVE values 5, -5, 6, 7 and -7 use the batch/product barcode routine. A
                ' False result swallows the Enter and exits, which also skips the Combo16 and tax
                ' defaults below.
                If pms.Mytable328.Fields("BARCODEACTIVE").Value = 5 Or pms.Mytable328.Fields("BARCODEACTIVE").Value = -5 Or pms.Mytable328.Fields("BARCODEACTIVE").Value = 6 Or pms.Mytable328.Fields("BARCODEACTIVE").Value = 7 Or pms.Mytable328.Fields("BARCODEACTIVE").Value = -7 Then

                    Dim m_return As Integer = 0
                    If (asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH(0) = False) Then
                        e.Handled = True
                        e.KeyChar = Chr(0)
                        Exit Sub
                    End If
                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 8 Or pms.Mytable328.Fields("barcodeactive").Value = -8 Then
                    asWorkForBarCode_FOR_BATCH()
                Else
                    n = Asc(e.KeyChar)
                    ' Every other value, including 0, passes the Enter code 13 to
                    ' asWorkForBarCode.
                    asWorkForBarCode(n)
                End If
                If pms.Mytable328.Fields("barcodeactive").Value <> 0 Then
                    ' In any barcode mode, an empty Combo16 is restored from its Tag.
                    If Combo16.Tag IsNot Nothing And Combo16.Text.Trim = "" Then
                        Combo16.Text = Combo16.Tag
                    End If

                End If

                ' An empty Combo10 is filled from FindRetailTaxTax using the product code and
                ' txtCommon(5).
                If Combo10.Text.Trim = "" Then
                    Combo10.Text = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
                End If
            End If
        End Sub
End Class
