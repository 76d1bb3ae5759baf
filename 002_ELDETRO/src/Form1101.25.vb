' Handles keys typed in the product box of a transfer-out entry form. KeyDown branches on the key:
' it opens product, batch, composition and history lookups, jumps into the item grid, or unlocks
' the batch field. The product paths share one chain: pick a product, reject blocked or stopped
' groups, pick a batch until one passes the sold-before-purchase check, then set the sale plan,
' excise and the rate-with-tax label. KeyPress handles Esc and Enter, and sends Enter to one of
' two barcode routines chosen by a parameter.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Imports pmsCommonNet4v2
Imports pmsMarqueeNet4v2
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop.Access.Dao
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.CodeDom
Imports System.Web
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Esc in the product box moves focus to this button when the item grid has no rows.
    ''' </summary>
    Public WithEvents Command3 As System.Windows.Forms.Button

    Private Sub TextPrd_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        ' A runtime error does not stop the handler; execution moves on to the next statement, so
        ' a failed query or lookup lets the remaining steps run.
        On Error Resume Next

        Dim b As String = String.Empty
        Dim ProdSelection As Integer
        Dim abc As Integer
        Dim stopbilling As Integer
        Dim SpRemarks As String = String.Empty
        Dim R1 As Object
        Dim stopbill As String = String.Empty
        Dim ProdRet As Integer
        Dim psr As String = String.Empty
        Dim chk As Integer

        If eventArgs.Control And eventArgs.KeyCode = Keys.N Then
            chk = 1
        End If

        ' Shift+PageDown always ends the handler here, so the shared key handling and resets at
        ' the end are skipped; it leaves the box for Text15 only when no product has been typed.
        If eventArgs.Shift And eventArgs.KeyCode = Keys.Next Then
            If TextPrd.Text = "" Then
                Text15.Focus()
            End If
            Exit Sub
        End If

        Dim str1 As String = String.Empty
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        ' Both parameters are loaded in one query and picked out later with Filter; fldname is
        ' upper-cased so the filter strings can match in capitals.
        str1 = "Select ucase(fieldname1) as fldname,fieldvalue1 from parameter2 where ucase(fieldname1) in ('PRODF9FOCUS','SALEAUTOUPDATERATE')"
        ' Cursor type 3 is a static cursor, which gives the RecordCount that the F9 and Insert
        ' branches rely on.
        rs.Open(str1, G_Con, 3, -1)
        Dim ParamCnt As Integer = rs.RecordCount
        Dim ProdF9Focus As Integer
        Dim taxset As Integer
        Dim Tax As Double
        Dim GrpRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim r As Integer

        ' And binds tighter than Or, so F11 alone also opens previous sale details, as does
        ' Ctrl+D; the same holds for F9 in the next branch.
        If eventArgs.Control And eventArgs.KeyCode = Keys.D Or eventArgs.KeyCode = Keys.F11 Then
            Dim obj As New clsPmsFormInformations()
            obj.PreviousSaleDetails_CTRL_D_Product_Sale(Me, 1, 0, False)
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.G Then
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.A Or eventArgs.KeyCode = Keys.F9 Then
            'ProductF9Showing
            If ListGrid.Rows > 0 Then
                ' ParamCnt was counted before this filter, so the check below uses the total
                ' number of rows, not the rows left after filtering.
                rs.Filter = "fldname = 'PRODF9FOCUS'"
                ProdF9Focus = 0
                If ParamCnt > 0 Then
                    ' A value of 0 puts focus on the first grid row; any other value puts it on
                    ' the last, so with 10 rows the row index is 9.
                    If rs.Fields("fieldvalue1").Value = 0 Then
                        ProdF9Focus = 0
                    Else
                        ProdF9Focus = ListGrid.Rows - 1
                    End If
                End If
                ' The filter is cleared so the Insert branch below can apply its own filter to the
                ' same recordset.
                rs.Filter = ""
                ListGrid.ScrollBars = 3
                ListGrid.Focus()
                ListGrid.Row = ProdF9Focus
                ListGrid.TopRow = ProdF9Focus
                ListGrid.TopRow = ProdF9Focus
                ListGrid.BringToFront()
            End If
        ElseIf eventArgs.KeyCode = Keys.Down Then
            ProdSelection = 1
            ProdSelection = GetParameterDataTable("prodselection", False, 0)
            ' TextPrd.AccessibleDescription carries the product code (pno1) used by every later
            ' lookup, and ProdRet = 0 is what lets batch selection go ahead.
            ProdRet = Sk_ModSelection.asBrowsProduct("TRANSFEROUT", Me.P_ProdForm, TextPrd, Text70, Text13, Text13, Me.P_PrdCount, 1, True, "", "TOUT", "", Me.asToutPartyCode((TextParty.Text)), Me.JK_ProdForm, "")
            R1 = ProductShowPno1PNameFindTxt(TextPrd, False)
            ' A blocked product ends the handler before any group checks or batch selection.
            If PrdBlockCheck(Val(TextPrd.AccessibleDescription)) = True Then Exit Sub
            ' The product's group gives a special remark to show and a stopbilling flag that can
            ' stop the sale.
            psr = "Select SpecialRemarks,stopbilling from [group] inner join product On [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
            GrpRs = Db.OpenRecordset(psr, RecordsetTypeEnum.dbOpenDynaset)
            SpRemarks = ""
            stopbilling = 0
            abc = 0
            abc = GrpRs.RecordCount
            If abc > 0 Then
                If IsDBNull(GrpRs.Fields("specialRemarks").Value) = False Then
                    If GrpRs.Fields("specialRemarks").Value <> "" Then
                        SpRemarks = GrpRs.Fields("specialRemarks").Value.ToString.Trim
                    Else
                        SpRemarks = ""
                    End If
                Else
                    SpRemarks = ""
                End If

                If IsDBNull(GrpRs.Fields("stopbilling").Value) = False Then
                    stopbilling = GrpRs.Fields("stopbilling").Value
                Else
                    stopbilling = 0
                End If
            End If
            ' The remark is shown before the stop check, so a stopped group still shows its remark
            ' first.
            If SpRemarks <> "" Then
                MsgBox(SpRemarks)

            End If
            If stopbilling > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped ", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If ProdRet = 0 Then
                ' The batch browse is repeated while the sold-before-purchase check returns 2;
                ' Text13 is cleared before each retry, and any other result leaves the loop with
                ' the chosen batch.
                Do
                    txtFalseFocus.Focus()
                    Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, Me.asToutPartyCode((TextParty.Text)), Combo15, rfDtParam2, Nothing, Nothing, 0)
                    ' The value in Text8 is copied into txtCommon(2), and its Tag is set back to
                    ' 0.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    taxset = 0
                    taxset = Sk_ModSelection.asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    If taxset = 2 Then Text13.Text = "" Else Exit Do
                Loop
                Call asSetSalePlan(Me)

                If GetParameterDataTable("touthotinfo", False, 0) = True Then
                    TransferOutHotInformation(Me)
                End If

                '*****EXCISE
                If txtExcise.Visible = True Then
                    Tax = Sk_Mod_Req_Globalfunction.asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                    txtExcise.Text = Tax
                End If
                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
            End If
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.E Then
            Dim obj As New clsPmsFormInformations()
            obj.pmsShowCTRL_E_TOUT_ON_Product(Me, "Products: " & TextPrd.Text & " Details.")
        End If
        Dim x As String = String.Empty
        Dim y As String = String.Empty
        ' Ctrl+1 first asks for compositions and goes on only when at least one is picked.
        If eventArgs.Control And eventArgs.KeyCode = Keys.D1 Then
            b = "Select compname As B From [comp] Order By compname"
            x = ""
            x = Sk_ModSelection.Sk_MultiSelectionwindowForOthers(TextPrd, b, "COMPOSITION LIST", pms.G_Con, Nothing)
            If x <> "" Then
                y = Sk_ModSelection.SK_MultiStrvalidateForOthers(x, "compno", "compname", "[comp]", pms.G_Con)
                ' When no name was passed back from the master form, the product is browsed
                ' normally. Otherwise ProdRet is forced to 0 and the passed name and code are used
                ' below.
                If NewProductNameFromMasterCalling = "" Then
                    DmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "T. Sale Entry", "T. Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)

                    ProdRet = Sk_ModSelection.asBrowsProduct("TRANSFEROUT", Me.P_ProdForm, TextPrd, Text70, Text13, Text13, Me.P_PrdCount, 1, True, "", "TOUT", "", Me.asToutPartyCode((TextParty.Text)), Me.JK_ProdForm, "")
                    Check8.CheckState = 1
                    If PrdBlockCheck(Val(TextPrd.AccessibleDescription)) = True Then Exit Sub
                    stopbill = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
                    GrpRs = Db.OpenRecordset(stopbill, RecordsetTypeEnum.dbOpenDynaset)
                    SpRemarks = ""
                    stopbilling = 0
                    abc = 0
                    abc = GrpRs.RecordCount
                    If abc > 0 Then
                        If IsDBNull(GrpRs.Fields("specialRemarks").Value) = False Then
                            If GrpRs.Fields("specialRemarks").Value <> "" Then
                                SpRemarks = GrpRs.Fields("specialRemarks").Value.ToString.Trim
                            Else
                                SpRemarks = ""
                            End If
                        Else
                            SpRemarks = ""
                        End If

                        If IsDBNull(GrpRs.Fields("stopbilling").Value) = False Then
                            stopbilling = GrpRs.Fields("stopbilling").Value
                        Else
                            stopbilling = 0
                        End If
                    End If
                    If SpRemarks <> "" Then
                        MsgBox(SpRemarks)
                    End If
                    If stopbilling > 0 Then
                        MsgBox("Billing of This Product Group Has Been Stopped ", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                Else
                    ProdRet = 0
                End If

                If ProdRet = 0 Then
                    If NewProductNameFromMasterCalling <> "" Then
                        TextPrd.Text = NewProductNameFromMasterCalling
                        TextPrd.AccessibleDescription = NewProductCodeFromMasterCalling
                        Text70.Text = NewProductCodeFromMasterCalling
                        ' Both passed values are cleared after use, so the next Ctrl+1 goes back
                        ' to browsing.
                        NewProductNameFromMasterCalling = ""
                        NewProductCodeFromMasterCalling = ""
                        Check8.CheckState = 1
                    End If
                    Do
                        txtFalseFocus.Focus()
                        Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, Me.asToutPartyCode((TextParty.Text)), Combo15, rfDtParam2, Nothing, Nothing, 0)
                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        r = 0
                        r = Sk_ModSelection.asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                        If r = 2 Then Text13.Text = "" Else Exit Do
                    Loop
                    Call asSetSalePlan(Me)

                    If GetParameterDataTable("touthotinfo", False, 0) = True Then
                        TransferOutHotInformation(Me)
                    End If

                    ProdRet = 1
                    '*****EXCISE
                    If txtExcise.Visible = True Then
                        Tax = Sk_Mod_Req_Globalfunction.asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        txtExcise.Text = Tax
                    End If

                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                End If
                Check9.CheckState = 1
            End If
        End If
        Dim TempSr As String = String.Empty
        ' Alt+Insert also matches this check, because it looks only at KeyCode. With
        ' SALEAUTOUPDATERATE equal to 4 the batch box Text13 becomes editable and gets focus; any
        ' other value leaves it read-only.
        If eventArgs.KeyCode = Keys.Insert Then
            rs.Filter = "fldname = 'SALEAUTOUPDATERATE'"
            If rs.RecordCount > 0 Then
                If rs.Fields("FieldValue1").Value = 4 Then
                    Text13.ReadOnly = False
                    Text13.Focus()
                End If
            End If
        End If
        If eventArgs.Alt And eventArgs.KeyCode = Keys.Insert Then
            ' A product is created from the typed text, the browse is opened without the flag
            ' passed as True elsewhere, and the box is then emptied for the next entry.
            Call asCreateProductFromALT_C(TextPrd.Text)
            ProdRet = Sk_ModSelection.asBrowsProduct("TRANSFEROUT", Me.P_ProdForm, TextPrd, Text70, Text13, Text13, Me.P_PrdCount, 1, False, "", "TOUT", "", Me.asToutPartyCode(TextParty.Text), Me.JK_ProdForm, "")
            TextPrd.Text = ""
            TextPrd.Focus()
        End If
        ' Every key that reaches this point is also passed to the shared keyboard routine, but the
        ' earlier Exit Sub paths bypass it.
        Call DateFormatDll.Module1.Keyb(eventArgs)
        b = Nothing
        ' The shared common.ii counter is reset only when the handler reaches this point; the
        ' locals below are cleared with it.
        common.ii = 0
        ProdSelection = 0
        abc = 0
        stopbilling = 0
        SpRemarks = Nothing
        R1 = Nothing
        stopbill = Nothing
        ProdRet = 0
        psr = Nothing
        chk = 0
        TempSr = Nothing
        str1 = Nothing
        rs = Nothing
        ParamCnt = 0
        ProdF9Focus = 0
        taxset = 0
        Tax = 0.0#
        GrpRs = Nothing
        x = Nothing
        y = Nothing
        r = 0
    End Sub
    Private Sub TextPrd_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next
        ' lval is reset on every key press.
        lval = 0
        If Asc(eventArgs.KeyChar) = 27 Then
            ' When qw is set, one Esc only clears it; the next Esc moves focus to Command4 if the
            ' grid has rows, or to Command3 if it is empty.
            If qw = True Then
                qw = False
            Else
                If ListGrid.Rows > 0 Then
                    Command4.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' BARCODEACTIVE values 5, -5, 6, 7 and -7 send Enter to the batch-then-product barcode
            ' routine. Any other value goes to the plain routine, which gets the key code 13.
            If GetParameterDataTable("BARCODEACTIVE", False, 0) = 5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 6 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 7 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -7 Then
                asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH()
            Else
                asWorkFormBarCodeTOUT(CShort(Asc(eventArgs.KeyChar)))
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
End Class
