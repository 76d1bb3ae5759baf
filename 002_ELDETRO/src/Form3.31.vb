' Handles input on a sale-entry form. It checks a typed product against the product table, with a
' barcode fallback, and checks the selected party's DL number and pending packing and orders. It
' also drives a control array of common text boxes (quantity times rate, state selection) and a
' set of discount boxes. Most handlers run under On Error Resume Next, so a failing step is
' skipped and the handler carries on. State pickers write the chosen state back to the Party row
' for txtPcode and relabel the supply type by comparing it with Mytable1000's state code.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports Microsoft.Office.Interop
Imports CustomerModule
Imports eFourYouModule
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Windows.Forms.DataVisualization.Charting
Imports Ionic.Zip
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Its Tag holds the index of the txtDiscCommon box that Enter or Escape returns focus to; an
    ''' empty Tag gives index 0 through Val.
    ''' </summary>
    Public WithEvents txtDiscCode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its Tag is used as a one-shot flag: a value of "Y" makes txtBatchToPrint2_Enter clear it and
    ''' send focus to Text1.
    ''' </summary>
    Public WithEvents _txtDiscCommon_7 As System.Windows.Forms.TextBox
    Public WithEvents Textprddetail As System.Windows.Forms.TextBox
#End Region

#Region "Variable Declarations"


#End Region


#Region " Events and Methods "

    ''' <summary>
    ''' Runs only while prdLostFocus is set, and lets focus leave freely while the form is closing.
    ''' The product code comes from TextPrd.AccessibleDescription, not from the typed text.
    ''' </summary>
    Public Sub TextPrd_Validating(eventSender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating

        ' errpath uses Resume Next, so an error in any step carries on at the statement after it.
        On Error GoTo errpath
        asEnsureSaleDialogObjects()
        If prdLostFocus = False Then
            Exit Sub
        End If
        ListGrid.Enabled = False
        If isFormClosing = True Then
            e.Cancel = False
            Exit Sub
        End If

        Dim str As String
        Dim mticount As Integer
        Dim mticountstop As Integer
        Dim pcode1 As Integer
        str = TextPrd.Text.Trim

        If str = "" Then Exit Sub
        ' Val gives 0 for an empty or non-numeric description, which normally misses the seek and
        ' takes the barcode route; e.g. "125" seeks 125 on index product1.
        pcode1 = Val(TextPrd.AccessibleDescription)
        Mytable8.Index = "product1"
        Mytable8.Seek("=", pcode1)
        Dim mrsx As Access.Dao.Recordset
        If Mytable8.NoMatch Then
            ' With no product match, the barcodeactive setting in mytable328 picks the route:
            ' False rejects the entry, 5, -5, 6, 7 or -7 use the batch/product barcode lookup, and
            ' any other value uses asWorkForBarCode(13).
            If mytable328.Fields("barcodeactive").Value = False Then
                MsgBox("Invalid Entry")
                asFrmBatchList.Hide()
                e.Cancel = True
                Exit Sub
            ElseIf mytable328.Fields("BARCODEACTIVE").Value = 5 Or mytable328.Fields("BARCODEACTIVE").Value = -5 Or mytable328.Fields("BARCODEACTIVE").Value = 6 Or mytable328.Fields("BARCODEACTIVE").Value = 7 Or mytable328.Fields("BARCODEACTIVE").Value = -7 Then
                If Not asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH(0) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                If Not asWorkForBarCode(13) Then e.Cancel = True
            End If
            ' The barcode routes exit here, so the group stop-billing check below runs only for
            ' products found by code.
            Exit Sub
        End If

        ' Joins the product to its group to read the group's stopbilling flag; pcode1 is numeric,
        ' so it is concatenated as a bare number.
        mrsx = Db.OpenRecordset("select stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & pcode1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        mticountstop = 0
        mticount = 0
        mticount = mrsx.RecordCount
        ' A nonzero RecordCount means at least one row; only the first row's stopbilling is read.
        If mticount > 0 Then
            mticountstop = mrsx.Fields("stopbilling").Value
        End If
        ' A positive stopbilling cancels validation, so focus stays on the product box after the
        ' message.
        If mticountstop > 0 Then
            MsgBox("Billing of This Product Group Has Been Stopped.")
            e.Cancel = True
        End If
        ' A pending Prodmodi_List mode of 1 is cleared when Text23 evaluates to zero.
        If Prodmodi_List = 1 Then
            If Val(Text23.Text) = 0 Then
                Prodmodi_List = 0
            End If
        End If
        Exit Sub
errpath:
        Resume Next
    End Sub

    ''' <summary>
    ''' Does anything only when the given HSN/SAC is blank. It then asks the user whether to
    ''' continue, but only when the DisplayAlertForHsnSac parameter is set to 1.
    ''' </summary>
    Public Function ProductHsnSAC(ByVal HsnSac As String)
        On Error Resume Next
        If HsnSac.Trim <> "" Then Exit Function
        Dim dt As DataTable
        Dim CompanyName As String = String.Empty
        Dim result As DialogResult
        Dim rows As DataRow()
        rows = GetParameter2DataTable("fieldname1='DisplayAlertForHsnSac'And FieldValue1 =1", False, 0, False)
        If rows.Length > 0 Then
            HsnSac = dt.Rows(0)("ProdPack")
            If HsnSac.Trim = "" Then
                result = MessageBox.Show("HSN/SAC Of This Product Is Blank." & vbCr & "Product Name: " & TextPrd.Text & vbCr & "Do You Want To Proceed?", "Sale Entry", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.No Then Exit Function
            End If
        End If
    End Function

    ''' <summary>
    ''' Enter paints the box lime and Leave paints it white, the focus highlight used throughout
    ''' this form.
    ''' </summary>
    Private Sub Textprddetail_Enter(eventSender As Object, eventArgs As EventArgs) Handles Textprddetail.Enter

        On Error Resume Next
        Textprddetail.BackColor = Color.Lime
    End Sub

    Private Sub Textprddetail_Leave(eventSender As Object, eventArgs As EventArgs) Handles Textprddetail.Leave

        On Error Resume Next
        Textprddetail.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' The clock box is refreshed only while Command2 reads "&amp;Accept", where the ampersand
    ''' marks the access key; e.g. 14:05:09 shows as "02:05:09 PM".
    ''' </summary>
    Private Sub Timer1_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer1.Tick

        On Error Resume Next
        If Command2.Text = "&Accept" Then
            txtTime.Text = Format(TimeOfDay, "hh:mm:ss tt")
        Else
        End If
        Randomize()

    End Sub

    ''' <summary>
    ''' Steps Command7's colour on each call: White goes to Lime, Red to Blue, Blue to Magenta, and
    ''' any other colour (Lime, Magenta) to Red, so after the first steps it loops Red, Blue,
    ''' Magenta.
    ''' </summary>
    Private Sub Timer2_Timer()

        On Error Resume Next
        Randomize()
        If Command7.BackColor.Equals(Color.Red) Then
            Command7.BackColor = Color.Blue
        ElseIf Command7.BackColor.Equals(Color.Blue) Then
            Command7.BackColor = Color.Magenta
        ElseIf Command7.BackColor.Equals(Color.White) Then
            Command7.BackColor = Color.Lime
        Else
            Command7.BackColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Builds "Pending: packing | orders" for the party code up to the invoice date. If the date
    ''' cannot be read, it exits and the label keeps its old text. A party code of 0 or less leaves
    ''' the list empty, so the label shows just "Pending: ".
    ''' </summary>
    Public Sub asShowPartyDetail()
        On Error Resume Next
        Dim PendingChallan As String
        Dim pCode As Integer
        Dim previousDate As Date

        pCode = Val(txtPcode.Text)
        If Not TryGetSaleInvoiceDate(previousDate) Then Exit Sub
        If Not pCode <= 0 Then
            PendingChallan = asSmallPendingPacking(pCode, previousDate)
            PendingChallan = PendingChallan & "   |   " & asSmallPendingOrders(pCode, previousDate)
        End If
        lblPartyPendingInfo.Text = ""
        lblPartyPendingInfo.Text = "Pending: " & PendingChallan
        ' Hiding and reshowing leaves Picture1 visible whatever its previous state.
        Picture1.Visible = False
        Picture1.Visible = True
    End Sub

    ''' <summary>
    ''' asValidateDLNo's code decides the result. Code 1 (expired) only warns and allows the sale.
    ''' Code 2 warns, moves focus to TextParty and returns False. Any other code passes silently.
    ''' </summary>
    Private Function asCheckDLNOForSale() As Boolean
        On Error Resume Next

        Dim pCode As Long
        Dim retVal As Short
        ' A non-numeric party code raises a conversion error that Resume Next skips, leaving pCode
        ' at 0.
        pCode = txtPcode.Text
        Dim funRetVal As Boolean

        retVal = asValidateDLNo(Val(pCode), Text6.Text)

        funRetVal = True
        Select Case retVal
            Case 1 ' for expired
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                funRetVal = True
            Case 2 'for validation failed
                MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                funRetVal = False
        End Select
        Return funRetVal
    End Function

    ''' <summary>
    ''' Consumes the "Y" flag on _txtDiscCommon_7 once, redirecting focus to Text1; later entries
    ''' behave normally.
    ''' </summary>
    Private Sub txtBatchToPrint2_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtBatchToPrint2.Enter

        On Error Resume Next
        If _txtDiscCommon_7.Tag = "Y" Then
            _txtDiscCommon_7.Tag = ""
            Text1.Focus()
        End If
        txtBatchToPrint2.SelectAll()
        txtBatchToPrint2.BackColor = Color.Lime
    End Sub

    Private Sub txtBatchToPrint2_KeyDown(eventSender As Object, e As KeyEventArgs) Handles txtBatchToPrint2.KeyDown

        On Error Resume Next
        ' Keys.Next is Page Down, which acts as a click on Command1; Up is passed to Keyb.
        If e.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then Keyb(e)

    End Sub

    Private Sub txtBatchToPrint2_KeyPress(eventSender As Object, e As KeyPressEventArgs) Handles txtBatchToPrint2.KeyPress

        On Error Resume Next
        ' The key is first filtered by KeyValidateSpecialChar and KeyF. Lowercase a–z (97–122) is
        ' then raised to uppercase by subtracting 32, e.g. "b" (98) becomes "B" (66).
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
        KeyF(e)
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub txtBatchToPrint2_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtBatchToPrint2.Leave


        On Error Resume Next
        txtBatchToPrint2.BackColor = Color.White

    End Sub

    Private Sub txtCommon_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtCommon.TextChanged

        Dim Index As Short = txtCommon.GetIndex(eventSender)
        On Error Resume Next
        Dim variable As Double, variable2 As Double
        ' Box 1 gets box 0 times the sum of Text23 and Text19. E.g. 2 × (10 + 2.5) = 25, shown as
        ' "25.00".
        If Index = 0 Then
            variable = 0
            variable2 = 0
            variable = Val(Text23.Text) + Val(Text19.Text)
            variable2 = Val(txtCommon(0).Text) * variable
            txtCommon(1).Text = Format(variable2, "#######0.00")
        End If


        ' Each non-empty change to the state name looks up its code into box 5 as the user types.
        If Index = 4 Then
            If txtCommon(4).Text <> "" Then
                SK_Strvalidate((txtCommon(4)), (txtCommon(5)), "StateCode", "statename", "StateMaster", G_Con, "")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Double-clicking the state box opens the state list, resolves the code, and, if a code was
    ''' found, saves both values to the party.
    ''' </summary>
    Private Sub txtCommon_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles txtCommon.DoubleClick
        Dim Index As Short = txtCommon.GetIndex(eventSender)

        On Error Resume Next
        If Index = 4 Then
            Sk_Selectionwindow(txtCommon(4), "select Distinct Statename from  StateMaster order by statename", "LIST OF STATE", G_Con, Combo9, 0)
            SK_Strvalidate((txtCommon(4)), (txtCommon(5)), "StateCode", "statename", "StateMaster", G_Con, "")
            If txtCommon(5).Text <> "" Then
                ' Single quotes are doubled so names such as "Jammu's" stay valid SQL literals;
                ' the party code is numeric through Val.
                G_Con.Execute("Update Party Set Statecode='" & Replace(txtCommon(5).Text.Trim, "'", "''") & "' , [state]='" & Replace(txtCommon(4).Text.Trim, "'", "''") & "' where pcode=" & Val(txtPcode.Text.Trim))
                ' A state code equal to Mytable1000's means intra-state. A non-empty Label65
                ' selects the "Registered" wording, otherwise "Un-Registered".
                If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
                    LabelShow(36).Text = "Intra-State Supply"
                    If Label65.Text <> "" Then
                        LabelShow(34).Text = "Registered State Supply"
                    Else
                        LabelShow(34).Text = "Un-Registered State Supply"
                    End If
                Else
                    LabelShow(36).Text = "Inter-State Supply"
                    If Label65.Text <> "" Then
                        LabelShow(34).Text = "Registered Inter-State Supply"
                    Else
                        LabelShow(34).Text = "Un-Registered Inter-State Supply"
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtCommon_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtCommon.Enter
        Dim Index As Short = txtCommon.GetIndex(eventSender)

        On Error Resume Next
        txtCommon(Index).SelectAll()
        If Index = 0 Then
            txtCommon(Index).SelectAll()
            txtCommon(0).BackColor = Color.Lime
        End If
    End Sub

    Private Sub txtCommon_KeyDown(eventSender As Object, e As KeyEventArgs) Handles txtCommon.KeyDown
        On Error Resume Next
        Dim Index As Short = txtCommon.GetIndex(eventSender)
        ' Only box 0 maps Page Down to Command1.
        If Index = 0 Then
            If e.KeyCode = System.Windows.Forms.Keys.Next Then
                Command1_Click(Command1, New System.EventArgs())
            End If
        End If
    End Sub

    Private Sub txtCommon_KeyPress(eventSender As Object, e As KeyPressEventArgs) Handles txtCommon.KeyPress
        On Error Resume Next
        Dim Index As Short = txtCommon.GetIndex(eventSender)
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))

        ' In box 0, Enter is passed to KeyF; other keys are left as typed.
        If Index = 0 Then

            If Asc(e.KeyChar) = 13 Then
                KeyF(e)
            End If
        End If

        ' The state box forces letters to uppercase, like txtBatchToPrint2.
        If Index = 4 Then
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If

        If Index = 4 Then
            If Asc(e.KeyChar) = 13 Then
                ' On Enter, a blank or unknown state name opens the picker and saves and relabels
                ' as the double-click handler does. A valid name just moves on through KeyF.
                If LTrim(RTrim(txtCommon(4).Text)) = "" Or Not SK_Strvalidate((txtCommon(4)), (txtCommon(5)), "StateCode", "StateName", "StateMaster", G_Con, "") Then
                    Sk_Selectionwindow(txtCommon(4), "select Distinct Statename from  StateMaster order by statename", "LIST OF STATE", G_Con, Combo9, 0)
                    SK_Strvalidate((txtCommon(4)), (txtCommon(5)), "StateCode", "statename", "StateMaster", G_Con, "")
                    If txtCommon(5).Text <> "" Then
                        G_Con.Execute("Update Party Set Statecode='" & Replace(txtCommon(5).Text.Trim, "'", "''") & "' , [state]='" & Replace(txtCommon(4).Text.Trim, "'", "''") & "' where pcode=" & Val(txtPcode.Text.Trim))
                        If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
                            LabelShow(36).Text = "Intra-State Supply"
                            If Label65.Text <> "" Then
                                LabelShow(34).Text = "Registered State Supply"
                            Else
                                LabelShow(34).Text = "Un-Registered State Supply"
                            End If
                        Else
                            LabelShow(36).Text = "Inter-State Supply"
                            If Label65.Text <> "" Then
                                LabelShow(34).Text = "Registered Inter-State Supply"
                            Else
                                LabelShow(34).Text = "Un-Registered Inter-State Supply"
                            End If
                        End If
                    End If
                Else
                    KeyF(e)
                End If

            End If
        End If

    End Sub

    Private Sub txtCommon_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtCommon.Leave
        Dim Index As Short = txtCommon.GetIndex(eventSender)
        On Error Resume Next
        ' Leaving box 0 recalculates the form totals with the new figure.
        If Index = 0 Then
            txtCommon(0).BackColor = Color.White
            DistributionCalTotal(Me)

        End If

    End Sub

    Private Sub txtCommon_Validating(eventSender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCommon.Validating
        Dim Index As Short = txtCommon.GetIndex(eventSender)

        On Error Resume Next
        If isFormClosing = True Then
            e.Cancel = False
            Exit Sub
        End If
        ' Focus stays in the state box until its name resolves to a code, except while the form is
        ' closing.
        If Index = 4 Then

            If SK_Strvalidate((txtCommon(4)), (txtCommon(5)), "StateCode", "statename", "StateMaster", G_Con, "") = False Then
                e.Cancel = True
            End If

        End If
    End Sub

    Private Sub txtDiscCode_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtDiscCode.Enter
        On Error Resume Next
        txtDiscCode.SelectAll()
        txtDiscCode.BackColor = Color.Lime
    End Sub

    Private Sub txtDiscCode_KeyPress(eventSender As Object, e As KeyPressEventArgs) Handles txtDiscCode.KeyPress
        On Error Resume Next

        ' Enter returns focus to the discount box whose index is stored in txtDiscCode.Tag.
        If Asc(e.KeyChar) = 13 Then
            txtDiscCommon(Val(txtDiscCode.Tag)).Focus()
        End If
    End Sub

    Private Sub txtDiscCode_KeyUp(eventSender As Object, e As KeyEventArgs) Handles txtDiscCode.KeyUp
        On Error Resume Next

        ' Escape returns focus the same way as Enter.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            txtDiscCommon(Val(txtDiscCode.Tag)).Focus()
        End If
    End Sub


    Private Sub txtDiscCode_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtDiscCode.Leave

        On Error Resume Next
        txtDiscCode.BackColor = Color.White
        ' Zero or blank means no code, so nothing is stored.
        If Val(txtDiscCode.Text) = 0 Then Exit Sub
        If Val(txtDiscCode.Text) > 6 Or txtDiscCode.Text < 1 Then
            MsgBox("Please enter code number between  1 to 6")
            txtDiscCode.Focus()
        Else
            ' Deleting before inserting leaves a single MultiDiscConvCode row; e.g. "3" is stored
            ' as 3, while "7" shows the message and refocuses the box.
            G_Con.Execute("delete from parameter2 where FieldName1 = 'MultiDiscConvCode'")
            G_Con.Execute("insert into parameter2 (FieldName1,FieldValue1) values ('MultiDiscConvCode'," & Val(txtDiscCode.Text) & ")")
        End If

    End Sub

    Private Sub txtDiscCode_Validating(eventSender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDiscCode.Validating

        On Error Resume Next
        If isFormClosing = True Then
            e.Cancel = False
            Exit Sub
        End If
        ' Accepts 0 or blank, or a code from 1 to 6; anything else cancels validation.
        If Val(txtDiscCode.Text) = 0 Then Exit Sub
        If Val(txtDiscCode.Text) > 6 Or Val(txtDiscCode.Text) < 1 Then
            MsgBox("Please enter code number between  1 to 6")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtDiscCommon_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtDiscCommon.Enter
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)

        On Error Resume Next
        txtDiscCommon(Index).SelectAll()
        pmsStopRepeatedExecutionDoubleType(txtDiscCommon(Index), True, False)
        Select Case Index
            ' Boxes 0–7 are all selected and highlighted.
            Case 0, 1, 2, 3, 4, 5, 6, 7
                txtDiscCommon(Index).SelectAll()
                txtDiscCommon(Index).BackColor = Color.Lime
        End Select

        Select Case Index
            Case 4, 5, 6, 7
                ' Boxes 4–7 become tab stops unless saleStopOnDiscount is set.
                If saleStopOnDiscount = False Then
                    txtDiscCommon(Index).TabStop = True
                End If
                txtDiscCommon(Index).SelectAll()
                txtDiscCommon(Index).BackColor = Color.Lime
        End Select

        Select Case Index
            ' For boxes 0–3, the numeric value on entry is kept in Tag, e.g. "12.5" stores 12.5.
            Case 0, 1, 2, 3
                txtDiscCommon(Index).Tag = Val(txtDiscCommon(Index).Text)
        End Select

    End Sub

#End Region

End Class
