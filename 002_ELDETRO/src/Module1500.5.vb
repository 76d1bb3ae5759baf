' Clears and validates a purchase challan entry screen. PurchaseChaClear blanks the Form21
' controls and, when one is passed, the additional-info form, and resets the two date fields to
' today. PurchaseChaCheck runs the pre-save checks in a fixed order: the date check, the
' multi-window lock, the required fields, the date order, the challan amount, the cash payment
' link and the conversion state. It returns 2 to stop the save, usually after a message and after
' moving focus to the field at fault. Both routines use Text26 as the challan serial number, which
' keys the lock and the database lookups.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Linq
Imports DateFormatDll
Partial Module Module1500
	
    ''' <summary>
    ''' Resets the entry screen for a new challan. The optional second argument is declared As
    ''' Object, so its members are bound at run time and it must expose every control named below.
    ''' </summary>
    Public Sub PurchaseChaClear(ByRef myform As Form21, Optional ByRef pmsFrmPURChaAddlInfo As Object = Nothing)

        If myform IsNot Nothing Then
            myform.Label23(12).Text = ""
            myform.Label23(12).Tag = ""
            myform.Label23(14).Text = ""
            myform.Label23(15).Text = ""
        End If

        If pmsFrmPURChaAddlInfo IsNot Nothing Then
            With pmsFrmPURChaAddlInfo
                .txtChallanNo.Text = ""
                ' Each masked box has its mask emptied, its text cleared, and its mask put back,
                ' so it ends blank under its usual pattern. The same three steps repeat for every
                ' masked field.
                .txtChallanDate.Mask = ""
                .txtChallanDate.Text = ""
                .txtChallanDate.Mask = "##/##/####"
                .Text29.Text = ""
                .Text25.Text = ""
                .txtRDPermit.Text = ""
                .Text26.Text = ""
                .Text30.Mask = ""
                .Text30.Text = ""
                .Text30.Mask = "##/##/####"
                .txtRMDate.Mask = ""
                .txtRMDate.Text = ""
                .txtRMDate.Mask = "##/##/####"
                .txtRMTime.Mask = ""
                .txtRMTime.Text = ""
                ' The time mask takes two-digit hour and minute digits followed by two letter
                ' positions.
                .txtRMTime.Mask = "##:## ??"
                .txtOrderNo.Text = ""
                .txtOrderDate.Mask = ""
                .txtOrderDate.Text = ""
                .txtOrderDate.Mask = "##/##/####"
                .txtCaseIntact.Text = ""
                .txtLoose.Text = ""
                .txtPrivateMark.Text = ""
                .txtBank.Text = ""
                .txtOrderBy.Text = ""
                '-- Place of Supply
                .txtPlaceOfSupply.Text = ""
                .txtSupplyState.Text = ""
                .txtSupplyStateCode.Text = ""
                .txtDeliveryAddress.Text = ""
                .txtDeliveryState.Text = ""
                .txtDeliveryStateCode.Text = ""
                .txtDeliveryParty.Text = ""
                .txtDeliveryPartyCode.Text = ""
                .txtDeliveryGSTIN.Text = ""
            End With
        End If

        With myform
            .Text3.Mask = ""
            .Text3.Text = ""
            ' When UseDateInDMY is True, Text3 takes a full day/month/year date; otherwise it
            ' takes only month and year.
            .Text3.Mask = IIf(UseDateInDMY = True, "##/##/####", "##/####")
            .txtPname.Text = ""
            .txtPcode.Text = ""
            .Text6.Mask = ""
            .Text6.Text = ""
            .Text6.Mask = "##/##/####"
            ' The invoice date (Text6) and received date (Text29) both default to today in
            ' dd/MM/yyyy form, so both pass the blank-date checks in PurchaseChaCheck unless the
            ' user erases them.
            .Text6.Text = Format(Today, "dd/MM/yyyy")
            .Text29.Text = Format(Today, "dd/MM/yyyy")
            .Text80.Text = ""
            .Text11.Mask = ""
            .Text11.Text = ""
            .Text11.Mask = "##/##/####"
            .TextPrd.Text = ""
            .Text13.Text = ""
            .Text23.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text24.Text = ""
            .Text64.Text = ""
            .Text20.Text = ""
            .Text12.Text = ""
            .Text42.Text = ""
            .Text63.Text = ""
            .Text43.Text = ""
            .Text15.Text = ""
            .Text44.Text = ""
            .Text25.Text = ""
            .Text10.Text = ""
            .Text45.Text = ""
            .Text14.Text = ""
            .Text1.Text = ""
            .Text65.Text = ""
            .Text16.Text = ""
            .Text4.Text = ""
            .Text39.Text = ""
            .Text46.Text = ""
            .Text28.Text = ""
            .TextPPlan.Text = ""
            .Text13.Text = ""
            .Text3.Mask = ""
            .Text3.Text = ""
            .Text3.Mask = IIf(UseDateInDMY = True, "##/##/####", "##/####")
            .MaskEdBox2.Mask = ""
            .MaskEdBox2.Text = ""
            .MaskEdBox2.Mask = "##/####"
            .Text19.Text = ""
            .Text22.Text = ""
            .Text21.Text = ""
            .Text8.Text = ""
            .Text18.Text = ""
            .Text60.Text = ""
            .Text61.Text = ""
            .Text88.Text = ""
            .Text62.Text = ""
            .Text23.Text = ""
            .Text9.Text = ""
            .Text37.Text = ""
            .Text66.Text = ""
            .Text36.Text = ""
            .Combo10.Text = ""
            .Combo7.Text = ""
            .Text35.Text = ""
            .Text38.Text = ""
            .Text41.Text = ""
            .Text1.Text = ""
            .Text65.Text = ""
            .Text16.Text = ""
            .Text4.Text = ""
            .Text24.Text = ""
            .Text64.Text = ""
            .Text2.Text = ""
            .Text80.Text = ""
            .Text90.Text = ""
            .txtProdPos.Text = ""
            .Label43.Text = ""
            .Label67.Text = ""
            ' Item detail is dropped at every level: the unit rows, the grid contents, the grid
            ' structure and its row count. The frame that shows the unit rows is hidden.
            .dtMUnitPurchl.Rows.Clear()
            ._Frame1_3.Visible = False
            .ListGrid.Clear()
            .ListGrid.ClearStructure()
            .ListGrid.Rows = 0
            .CmbTax(0).Text = ""
            .CmbTax(1).Text = ""
            .Text89.Text = ""
            .txtBatchTo.Clear()
            .txtBatchTo2.Clear()
            .txtPrdDisc.Clear()
        End With

        ' The sixteen common discount boxes use indices 0 through 15.
        For i = 0 To 15
            myform.txtDiscCommon(i).Text = ""
        Next
        myform.Text26.Tag = ""

    End Sub

    ''' <summary>
    ''' Returns the DateCheck result when every check passes, or 2 when the save must stop. With On
    ''' Error Resume Next, a failing statement is skipped and the checks after it still run.
    ''' </summary>
    Public Function PurchaseChaCheck(ByRef myform As Form21) As Object
        On Error Resume Next
        Mytable303.Index = "purchase1"
        ' The DateCheck result on the received date is held back until the lock check has run. Any
        ' value above zero then becomes 2.
        PurchaseChaCheck = pms.DateCheck(myform.Text29)

        ' The lock key joins "challan" with the serial number and is tied to this window's handle,
        ' so another window or user editing the same challan blocks the save.
        If asCheckUsedInvoice("challan" & myform.Text26.Text, myform.Handle.ToInt32()) = True Then
            VB.MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            PurchaseChaCheck = 2
            Exit Function
        End If

        If PurchaseChaCheck > 0 Then
            PurchaseChaCheck = 2
            Exit Function
        End If

        If myform.txtPname.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Company Name")
            myform.txtPname.Focus()
            PurchaseChaCheck = 2
            Exit Function
        End If

        If IsMaskDateBlank(myform.Text29) Then
            MsgBox("Please Enter The Rec. Date")
            myform.Text29.Focus()
            PurchaseChaCheck = 2
            Exit Function
        End If

        If IsMaskDateBlank(myform.Text6) Then
            MsgBox("Please Enter The Invoice Date")
            myform.Text6.Focus()
            PurchaseChaCheck = 2
            Exit Function
        End If

        ' Text20 holding zero, blank or non-numeric text counts as having no items.
        If Val(myform.Text20.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            myform.TextPrd.Focus()
            PurchaseChaCheck = 2
            Exit Function
        End If

        ' The due date (Text11) is compared only when both it and the invoice date are filled. A
        ' due date earlier than the invoice date is rejected.
        If Not IsMaskDateBlank(myform.Text6) And Not IsMaskDateBlank(myform.Text11) Then
            If CDate(myform.Text11.Text) < CDate(myform.Text6.Text) Then
                MsgBox("Check Due Date Is Less Than Invoice Date")
                myform.Text6.Focus()
                PurchaseChaCheck = 2
                Exit Function
            End If
        End If

        ' A zero or negative challan amount is replaced with the gross amount, so 1234.5 becomes
        ' "1234.50". The remaining checks are skipped, and the function returns the DateCheck
        ' result.
        If Val(myform.Text39.Text) <= 0 Then
            myform.Text39.Text = (Format(Val(myform.Text14.Text), "########0.00"))
        Else

            ' An empty payment mode is set to Credit and the save is stopped, so the user sees the
            ' default before saving again.
            If myform.Combo9.Text.Trim.Length = 0 Then
                myform.Combo9.Text = "Credit"
                myform.Combo9.Focus()
                PurchaseChaCheck = 2
                Exit Function

            End If

            If Val(myform.Text39.Text) > 0 Then
                ' The challan amount and gross amount are compared as numbers. The prompt defaults
                ' to No, so pressing Enter cancels the save.
                If Not Val(myform.Text39.Text) = Val(myform.Text14.Text) Then
                    Dim result As DialogResult
                    result = MessageBox.Show("Please check Challan Amount not match with gross amount." & vbCr & vbCr & "Do you want to continue?", "Do you want to continue?",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

                    If result = DialogResult.No Then
                        PurchaseChaCheck = 2
                        myform.Text39.Focus()
                        Exit Function
                    End If
                End If
            End If

            ' When an existing challan is being modified to Cash, this looks for a voucher already
            ' tied to it. The link is an adjustvalue row of type 4 to a Challan, with the
            ' voucher's fromwhere set to 0. If one exists, the mode goes back to Credit and the
            ' save is refused.
            If myform.Command2.Text = "&Modify" And myform.Combo9.Text.Trim.ToUpper = "CASH" Then
                Dim xMNO As Object, sno1 As String
                sno1 = myform.Text26.Text.Trim
                xMNO = Nothing
                ' Single quotes in the serial are doubled so the value stays inside the SQL string
                ' literal.
                Dim tmpRst = Db.OpenRecordset("select mno from voucher where mno in (select adjustvalue.fromno from adjustvalue where tono ='" & Replace(sno1.Trim(), "'", "''") & "' and totype = 'Challan' and type = 4) and fromwhere=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If tmpRst.RecordCount > 0 Then
                    xMNO = tmpRst.Fields("mno").Value
                    MsgBox("Payment Already Entered in Voucher ", MsgBoxStyle.Information)
                    myform.Combo9.Text = "Credit"
                    myform.Combo9.Focus()
                    PurchaseChaCheck = 2
                    Exit Function
                End If
            End If

            Dim sno As String
            sno = LTrim(RTrim(myform.Text26.Text))

            ' A challan whose convert or convert_tin flag is set cannot be modified. When no row
            ' matches the serial, as with a new challan, the function returns without a message.
            Dim Rs1 = Db.OpenRecordset("select convert,convert_tin from challan where sno='" & Replace(sno, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Rs1.RecordCount > 0 Then
                If Rs1.Fields("convert").Value = True Or Rs1.Fields("convert_tin").Value = True Then
                    MsgBox("Challan Already converted !! Can Not Modify !")
                    PurchaseChaCheck = 2
                End If
            End If
        End If

    End Function

End Module
