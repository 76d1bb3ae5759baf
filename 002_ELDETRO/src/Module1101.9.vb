' Resets a transfer-out entry form to a blank state so a new document can be keyed in.
' TransferOutClear empties the header, grids, patient, multi-unit and discount fields, then calls
' TransferoutClearProducts to reset the product line. Two parameter lookups decide whether the
' party is kept and whether Cash or Credit is preselected. Both routines share the same error
' handling, so a control that fails is skipped and clearing carries on.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Partial Module Module1101

    Public Sub TransferOutClear(ByRef asFrm As Form1101)
        ' Any failing statement jumps to the handler, whose Resume Next continues at the following
        ' statement, so one bad control does not stop the reset.
        On Error GoTo Err_Renamed
        ' Val turns non-numeric text into 0, so the party is cleared unless "saledefpcode" holds a
        ' non-zero number.
        If Val(GetParameterDataTable("saledefpcode", False, 0)) = 0 Then
            asFrm.TextParty.Text = ""
        End If
        asFrm.txtProdPos.Text = ""
        asFrm.Text2.Text = "" : asFrm.Text3.Text = "" : asFrm.txtProdPos.Text = ""
        asFrm.Text13.Text = "" : asFrm.Text8.Text = ""
        asFrm.Text54.Text = "" : asFrm.Text55.Text = "" : asFrm.Text9.Text = "" : asFrm.Text51.Text = "" : asFrm.Text51.Tag = ""
        asFrm.ListGrid.Clear()
        asFrm.ListGrid.ClearStructure()
        asFrm.ListGrid.Rows = 0 : asFrm.ListGrid.Cols = 0
        asFrm.Text11.Text = "" : asFrm.Text10.Text = ""
        ' The mask is removed before emptying the text and then set back to "##/##/####", so the
        ' box is cleared and still takes dates afterwards.
        asFrm.Text14.Text = "" : asFrm.Text18.Mask = "" : asFrm.Text18.Text = "" : asFrm.Text18.Mask = "##/##/####" : asFrm.Text41.Text = ""
        asFrm.Text57.Text = "" : asFrm.Text42.Text = "" : asFrm.Text40.Text = ""
        asFrm.Text4.Text = "" : asFrm.Text31.Text = "" : asFrm.Text12.Text = ""
        asFrm.Text37.Text = ""
        asFrm.Label19.Text = ""
        asFrm.Text20.Text = ""
        asFrm.txtMobileNo.Text = ""
        ' A disabled Combo17 keeps its current text.
        If asFrm.Combo17.Enabled = True Then asFrm.Combo17.Text = ""
        asFrm.Text15.Text = ""
        asFrm.Label333.Text = ""
        asFrm.LabelAdj.Text = ""
        asFrm.Text34.Text = ""

        asFrm.ConvGrid.Rows = 0
        asFrm.ConvGrid.Cols = 0
        asFrm.TextOrd.Text = ""
        asFrm.lblPackNo.Text = ""
        asFrm.txtRefundAmount.Text = "0"
        ' The "defaultcashcredit" parameter picks the payment mode: True gives "Cash", and
        ' anything else gives "Credit".
        If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            asFrm.Combo9.Text = "Cash"
        Else
            asFrm.Combo9.Text = "Credit"
        End If
        asFrm.frmMultiUnit.lblPno1.Text = "" : asFrm.frmMultiUnit.lblBatchNo.Text = "" : asFrm.frmMultiUnit.lblPrimaryUnit.Text = "" : asFrm.dtMUnitTout.Rows.Clear() : asFrm.PmsUCMultiUnit1.txtQty.Clear() : asFrm.PmsUCMultiUnit1.txtFree.Clear() : asFrm.PmsUCMultiUnit1.txtMRpl.Clear()
        Dim i As Integer
        ' The sixteen shared discount boxes run from index 0 to 15.
        For i = 0 To 15
            asFrm.txtDiscCommon(i).Text = ""
        Next
        asFrm.pnlMultiDisc.Visible = False
        ' The form's frmToutF5 sub-form is handed to Rk_ReturnClear.
        Rk_ReturnClear(asFrm.frmToutF5)
        asFrm.Text52.Clear()
        asFrm.PmsUCPatient1.txtPatientDetail.Clear() : asFrm.PmsUCPatient1.txtHospitalName.Clear() : asFrm.PmsUCPatient1.txtRefBy.Clear() : asFrm.PmsUCPatient1.txtWard.Clear() : asFrm.PmsUCPatient1.txtPatientName.Clear() : asFrm.Text5.Tag = ""
        ' Product-level fields are reset last, so values cleared here are cleared again there.
        TransferoutClearProducts(asFrm)
        i = 0
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Public Sub TransferoutClearProducts(frm As Form1101)
        On Error GoTo Err_Renamed
        ' The MaskEdBox2 mask is dropped and then restored as "##/####", the same steps used for
        ' the date box. AccessibleDescription and txtCommon(2).Tag are set back to 0.
        frm.TextPrd.Text = "" : frm.TextPrd.AccessibleDescription = 0 : frm.Text13.Text = "" : frm.Textprddetail.Text = "" : frm.Text23.Text = "" : frm.Text8.Text = "" : frm.Text8.Tag = "" : frm.txtCommon(2).Text = "" : frm.txtCommon(2).Tag = 0 : frm.Text54.Text = "" : frm.Text55.Text = "" : frm.Text9.Text = "" : frm.Text19.Text = "" : frm.Text45.Text = "" : frm.Text28.Text = "" : frm.MaskEdBox2.Mask = "" : frm.MaskEdBox2.Text = "" : frm.MaskEdBox2.Mask = "##/####" : frm.Text32.Text = pms.less.ToString.Trim : frm.Text56.Text = "" : frm.Text33.Text = "" : frm.Text35.Text = "" : frm.Text41.Text = "" : frm.Text57.Text = "" : frm.Text42.Text = "" : frm.Text43.Text = "" : frm.Combo10.Text = "" : frm.Combo15.Text = "" : frm.Text32.Text = "" : frm.Text27.Text = "" : frm.Text34.Text = "" : frm.Text56.Text = "" : frm.Text51.Text = "" : frm.Text51.Tag = "" : frm.Text53.Text = "" : frm.Text1.Text = "" : frm.Label10.Text = "" : frm.Label28.Text = "" : frm.txtCommon(0).Text = "" : frm.txtCommon(1).Text = ""
        ' Resets the shared product-browser flag so the next product entry starts fresh.
        pms.InsertKeyPressedOnProductBrowser = 0
        frm.Label46.Text = "Box(Unit)"
        frm.Frame10.Visible = False
        ' Hides sixteen labels in one pass.
        frm.Label89.Visible = False : frm.Label88.Visible = False : frm.Label93.Visible = False : frm.Label92.Visible = False : frm.Label91.Visible = False : frm.Label90.Visible = False : frm.Label86.Visible = False : frm.Label87.Visible = False : frm.Label61.Visible = False : frm.Label60.Visible = False : frm.Label84.Visible = False : frm.Label85.Visible = False : frm.Label82.Visible = False : frm.Label83.Visible = False : frm.Label72.Visible = False : frm.Label73.Visible = False
        frm.txtRsQty.Text = ""
        frm.txtDisAmt.Text = ""
        frm.lblProductOrigine.Text = ""
        frm.Label28.Text = ""
        frm.Text224.Text = ""
        frm.Text225.Text = ""
        frm.Text222.Text = ""
        frm.Text223.Text = ""
        Dim i As Integer
        For i = 0 To 15
            frm.txtDiscCommon(i).Text = ""
        Next
        frm.pnlMultiDisc.Visible = False
        frm.lblPackNo.Text = ""
        frm.txtExcise.Text = "" : frm.txtBatchToPrint2.Text = ""
        ' Brings ListGrid in front of the controls that overlap it.
        frm.ListGrid.BringToFront()
        i = 0
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
End Module
