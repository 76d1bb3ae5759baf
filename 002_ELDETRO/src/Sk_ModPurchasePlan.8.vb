' Helpers for the purchase plan form that choose which entry control gets focus, build and clear
' the rate grid, and add supplier names to a list. Sk_LoWestTabCtrl080709 and Sk_GetNextControl
' pick controls only by comparing TabIndex values: the first looks among a fixed set of passed
' boxes, and the second looks among the siblings in the same parent. dmCreatePPlanGrid lays out
' the header row of MSHFlexGrid1 on a Sk_FrmPurchasePlan, and dmClearPurPlanForm later cuts that
' grid back to the header row and empties the list and discount fields. SK_FillPPlanSplList adds a
' name and its code to a ListBox only after Sk_SupplierPurchasePlan, using the shared connection
' pms.G_Con, finds no named purchase plan row for that code. Every routine handles errors with
' Resume Next, so a failing statement is skipped and execution carries on with the next one.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6


Partial Module Sk_ModPurchasePlan
    ''****************************************************************
    ''***** Sk_LoWestTabCtrl
    ''*****
    ''***** Arguments ;
    ''*****          P_CTRL     == Present Control Name
    ''*****          P_BAtCH    == Batch TextBox Name
    ''*****          P_Mrp      == Mrp TextBox Name
    ''*****          P_PRATE    == Purchase Rate TextBox Name
    ''*****          P_Qty      == Qty TextBox Name
    ''*****          P_Free     == Free TextBox Name
    ''*****          P_dis      == Discount TextBox Name
    ''*****          P_expdate  == Expdate TextBox Name
    ''*****          P_excise   == Excise Rate TextBox Name
    ''*****          P_cstsuff  == cst Suffix TextBox Name
    ''*****          P_INSTRATE == InstRate TextBox Name
    ''*****
    ''***** Purpose ;
    ''*****  Returns the Control name which have lowest Tabindex
    ''***** Return Value ;
    ''*****  Ctrl  == Control name which have lowest Tabindex
    ''*****
    Public Function Sk_LoWestTabCtrl080709(ByRef P_Ctrl As Control, ByRef P_STabindex As Object, Optional ByRef P_BATCH As Object = Nothing, Optional ByRef P_Mrp As Object = Nothing, Optional ByRef P_PRATE As Object = Nothing, Optional ByRef P_Qty As Object = Nothing, Optional ByRef p_free As Object = Nothing, Optional ByRef P_DISPER As Object = Nothing, Optional ByRef P_EXPDATE As Object = Nothing, Optional ByRef P_TaxPlan As Object = Nothing, Optional ByRef P_EXCISE As Object = Nothing, Optional ByRef P_CSTSUFF As Object = Nothing, Optional ByRef P_INSTRATE As Object = Nothing, Optional ByRef P_RPL As Object = Nothing, Optional ByRef P_FSCHEME As Object = Nothing, Optional ByRef P_SRATE As Object = Nothing, Optional ByRef P_TRATE As Object = Nothing, Optional ByRef P_SDIS As Object = Nothing, Optional ByRef P_EXFLD As Object = Nothing, Optional ByRef P_Remarks As Object = Nothing, Optional ByRef P_FEXCISE As Object = Nothing, Optional ByRef P_AMOUNT As Object = Nothing, Optional ByRef P_KOTMASTER As Object = Nothing, Optional ByRef P_KOt As Object = Nothing) As Control
        ' Starts from P_Ctrl with a ceiling one above P_STabindex. Each passed control of the
        ' expected type that has TabStop on and a TabIndex at or below the current ceiling becomes
        ' the candidate and lowers the ceiling to its own TabIndex. The result is the
        ' lowest-indexed qualifying control, or P_Ctrl itself when none qualifies. Because the
        ' test is <=, a tie goes to whichever control is checked later in the sequence of checks
        ' below. Any runtime error resumes at the next statement, so a failing check is simply
        ' skipped.
        On Error GoTo PROC_ERR


        Dim Tmp_Ctrl As Control
        Dim LtabIndex As Integer
        Dim Tmp_Tag As Integer

        Tmp_Ctrl = P_Ctrl
        ' Example: P_STabindex 5 gives a ceiling of 6. A batch box at TabIndex 4 is taken and the
        ' ceiling drops to 4, an Mrp box at 7 is ignored, and a Qty box at 2 then wins, so Qty is
        ' returned. A control above P_STabindex + 1 can never be chosen.
        LtabIndex = P_STabindex + 1
        ' An omitted optional argument stays Nothing and fails TypeOf, so unused slots are skipped
        ' without touching TabStop.
        If TypeOf P_BATCH Is TextBox Then
            If P_BATCH.TabStop = True Then
                Tmp_Tag = P_BATCH.TabIndex
                ' Both sides are already Integers, so Val only converts them to Doubles for the
                ' comparison.
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_BATCH
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_Mrp Is TextBox Then
            If P_Mrp.TabStop = True Then
                Tmp_Tag = P_Mrp.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_Mrp
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_PRATE Is TextBox Then
            If P_PRATE.TabStop = True Then
                Tmp_Tag = P_PRATE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_PRATE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_Qty Is TextBox Then
            If P_Qty.TabStop = True Then
                Tmp_Tag = P_Qty.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_Qty
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf p_free Is TextBox Then
            If p_free.TabStop = True Then
                Tmp_Tag = p_free.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = p_free
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_DISPER Is TextBox Then
            If P_DISPER.TabStop = True Then
                Tmp_Tag = P_DISPER.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_DISPER
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        ' The expiry slot is considered only when it is a MaskedTextBox; a plain TextBox passed
        ' here is ignored.
        If TypeOf P_EXPDATE Is MaskedTextBox Then
            If P_EXPDATE.TabStop = True Then
                Tmp_Tag = P_EXPDATE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_EXPDATE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        ' The tax plan slot is considered only when it is a ComboBox.
        If TypeOf P_TaxPlan Is ComboBox Then
            If P_TaxPlan.TabStop = True Then
                Tmp_Tag = P_TaxPlan.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_TaxPlan
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_EXCISE Is TextBox Then
            If P_EXCISE.TabStop = True Then
                Tmp_Tag = P_EXCISE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_EXCISE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_CSTSUFF Is TextBox Then
            If P_CSTSUFF.TabStop = True Then
                Tmp_Tag = P_CSTSUFF.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_CSTSUFF
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_INSTRATE Is TextBox Then
            If P_INSTRATE.TabStop = True Then
                Tmp_Tag = P_INSTRATE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_INSTRATE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_RPL Is TextBox Then
            If P_RPL.TabStop = True Then
                Tmp_Tag = P_RPL.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_RPL
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_FSCHEME Is TextBox Then
            If P_FSCHEME.TabStop = True Then
                Tmp_Tag = P_FSCHEME.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_FSCHEME
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_SRATE Is TextBox Then
            If P_SRATE.TabStop = True Then
                Tmp_Tag = P_SRATE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_SRATE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_TRATE Is TextBox Then
            If P_TRATE.TabStop = True Then
                Tmp_Tag = P_TRATE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_TRATE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        If TypeOf P_EXFLD Is TextBox Then
            If P_EXFLD.TabStop = True Then
                Tmp_Tag = P_EXFLD.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_EXFLD
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_Remarks Is TextBox Then
            If P_Remarks.TabStop = True Then
                Tmp_Tag = P_Remarks.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_Remarks
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        ' The checks do not follow the parameter order here: P_SDIS is tested after P_EXFLD and
        ' P_Remarks, so it wins over them on an equal TabIndex.
        If TypeOf P_SDIS Is TextBox Then
            If P_SDIS.TabStop = True Then
                Tmp_Tag = P_SDIS.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_SDIS
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_FEXCISE Is TextBox Then
            If P_FEXCISE.TabStop = True Then
                Tmp_Tag = P_FEXCISE.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_FEXCISE
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_AMOUNT Is TextBox Then
            If P_AMOUNT.TabStop = True Then
                Tmp_Tag = P_AMOUNT.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_AMOUNT
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_KOTMASTER Is TextBox Then
            If P_KOTMASTER.TabStop = True Then
                Tmp_Tag = P_KOTMASTER.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_KOTMASTER
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If

        If TypeOf P_KOt Is TextBox Then
            If P_KOt.TabStop = True Then
                Tmp_Tag = P_KOt.TabIndex
                If Val(Tmp_Tag) <= Val(LtabIndex) Then
                    Tmp_Ctrl = P_KOt
                    LtabIndex = Tmp_Tag
                End If
            End If
        End If
        ' Tmp_Ctrl starts as P_Ctrl and is only ever replaced by a passed control, so the result
        ' is Nothing only if P_Ctrl was.
        Sk_LoWestTabCtrl080709 = Tmp_Ctrl
        Tmp_Tag = 0
        LtabIndex = 0
        Exit Function
PROC_ERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns the sibling TextBox, ComboBox, MaskedTextBox or Button whose TabIndex is exactly one
    ''' more than that of P_Ctrl, searching P_Ctrl.Parent.Controls. TabStop, Visible and Enabled are
    ''' not checked. When no sibling of those types has that exact index, the result is Nothing.
    ''' </summary>
    Public Function Sk_GetNextControl(ByRef P_Ctrl As Control) As Control
        On Error GoTo PROC_ERR
        Dim Ctrl As Object
        Dim NxtIndex As Integer

        ' Example: from a box at TabIndex 7 the search looks only for index 8, so a control at 9
        ' is not found even when 8 is unused or belongs to a Label.
        NxtIndex = P_Ctrl.TabIndex + 1
        For Each Ctrl In P_Ctrl.Parent.Controls
            If TypeOf Ctrl Is TextBox Or TypeOf Ctrl Is ComboBox Or TypeOf Ctrl Is MaskedTextBox Or TypeOf Ctrl Is Button Then
                ' The loop does not stop at a match, so if several controls share the index, the
                ' last one in the collection wins.
                If Ctrl.TabIndex = Val(NxtIndex) Then Sk_GetNextControl = Ctrl
            End If
        Next
        NxtIndex = 0
        Exit Function
PROC_ERR:
        Resume Next

    End Function
    ''' <summary>
    ''' Shapes MSHFlexGrid1 into 11 columns under one fixed header row. The first two columns hold
    ''' the company and group names. Next come S. RATE, T. RATE and INST. RATE, each followed by its
    ''' +/-(%) column. Then comes CCODE, and finally MRP RATE with its own +/-(%) column.
    ''' </summary>
    Public Sub dmCreatePPlanGrid(ByRef frm As Sk_FrmPurchasePlan)
        On Error GoTo dmSaveDmail_Err
        With frm
            ' Cols is set before the headers so that columns 0 to 10 exist when set_TextMatrix
            ' writes into them.
            .MSHFlexGrid1.Cols = 11

            Call .MSHFlexGrid1.set_TextMatrix(0, 0, "COMPANY NAME")
            Call .MSHFlexGrid1.set_TextMatrix(0, 1, "GROUP NAME")
            Call .MSHFlexGrid1.set_TextMatrix(0, 2, "S. RATE")
            Call .MSHFlexGrid1.set_TextMatrix(0, 3, "+/-(%)")

            Call .MSHFlexGrid1.set_TextMatrix(0, 4, "T. RATE")
            Call .MSHFlexGrid1.set_TextMatrix(0, 5, "+/-(%)")

            Call .MSHFlexGrid1.set_TextMatrix(0, 6, "INST. RATE")
            Call .MSHFlexGrid1.set_TextMatrix(0, 7, "+/-(%)")
            Call .MSHFlexGrid1.set_TextMatrix(0, 8, "CCODE")
            Call .MSHFlexGrid1.set_TextMatrix(0, 9, "MRP RATE")
            Call .MSHFlexGrid1.set_TextMatrix(0, 10, "+/-(%)")

            ' FixedRows 1 makes row 0 the non-scrolling header row, which dmClearPurPlanForm keeps
            ' when it resets the grid.
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.set_ColWidth(0, 2500)
            .MSHFlexGrid1.set_ColWidth(1, 1800)
            .MSHFlexGrid1.set_ColWidth(2, 2000)
            .MSHFlexGrid1.set_ColWidth(3, 800)
            .MSHFlexGrid1.set_ColWidth(4, 2000)
            .MSHFlexGrid1.set_ColWidth(5, 800)
            .MSHFlexGrid1.set_ColWidth(6, 2000)
            .MSHFlexGrid1.set_ColWidth(7, 800)
            ' CCODE gets a width of 1, so the column is practically invisible while its cells can
            ' still be read through TextMatrix.
            .MSHFlexGrid1.set_ColWidth(8, 1)
            .MSHFlexGrid1.set_ColWidth(9, 2000)
            .MSHFlexGrid1.set_ColWidth(10, 800)
        End With
        Exit Sub
dmSaveDmail_Err:
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks P_Nbox and P_Sbox, then appends the name to P_list and keeps the code text as that
    ''' item's data. It rejects a blank name with P_MSG, a name that SK_ExistsinList reports as
    ''' already present, and a supplier code that Sk_SupplierPurchasePlan maps to a non-empty name.
    ''' Each rejection shows a message and puts focus back in P_Nbox. No return value is ever
    ''' assigned.
    ''' </summary>
    Public Function SK_FillPPlanSplList(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox, ByRef P_MSG As String)
        On Error GoTo PROC_ERR
        Dim Lindex As Integer
        '*****************************************************
        '* Check The Text Box Is Blank or Not.
        '*****************************************************
        If P_Nbox.Text.Trim = "" Then
            MsgBox(P_MSG, MsgBoxStyle.Information)
            P_Nbox.Focus()
        Else
            '*****************************************************
            '* Check The Item Is Exists Or Not.
            '*****************************************************
            If SK_ExistsinList(P_Nbox.Text, P_list) Then
                ' On a duplicate name only P_Nbox is cleared, and the code in P_Sbox stays.
                MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
                P_Nbox.Text = ""
                P_Nbox.Focus()
            Else

                ' P_Sbox.Text goes through Val, so non-numeric text becomes 0 and is looked up as
                ' code 0. When no row exists, the lookup returns Nothing, which the late-bound <>
                ' treats like an empty string, so the add goes ahead. A row whose Name is null
                ' returns "" and also lets it through.
                If Sk_SupplierPurchasePlan(Val(P_Sbox.Text)) <> "" Then
                    MsgBox("Duplicate Purchase Plan From A Supplier Not Allowed ???", MsgBoxStyle.Information)
                    P_Nbox.Text = ""
                    P_Nbox.Focus()

                    Exit Function
                End If

                With P_list
                    ' Inserting at Items.Count appends the item, so Lindex is the new item's index
                    ' and is reused to attach the code with SetItemData.
                    Lindex = .Items.Count
                    Call .Items.Insert(Lindex, P_Nbox.Text)
                    Call SetItemData(P_list, Lindex, P_Sbox.Text)
                End With
                ' Both boxes are cleared only after a successful add, ready for the next entry.
                P_Nbox.Text = "" : P_Sbox.Text = ""
                P_Nbox.Focus()
            End If
        End If
        Lindex = 0
        Exit Function
PROC_ERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Looks up PurchasePlanCompany by the numeric code in P_PCODE and returns the Name of the
    ''' first matching row. It returns "" when that Name is null, and Nothing when no row matches,
    ''' because the result is then never assigned.
    ''' </summary>
    Function Sk_SupplierPurchasePlan(ByRef P_PCODE)
        On Error GoTo PROC_ERR

        Dim I As Integer
        Dim xSql As String = String.Empty

        Dim Rs As ADODB.Recordset = New ADODB.Recordset

        ' Val reduces P_PCODE to a number before it is concatenated, so the query carries only a
        ' numeric literal; for example, "12A" becomes 12.
        xSql = "Select * From PurchasePlanCompany Where Pcode = (" & Val(P_PCODE) & ")"
        ' A static cursor is opened so that RecordCount reports the real number of rows rather
        ' than -1, which the test below depends on.
        Rs.Open(xSql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        I = Rs.RecordCount

        If I > 0 Then
            ' Only the row the cursor is on after opening, the first one, is read; any further
            ' matches are ignored.
            If Not IsDBNull(Rs.Fields("Name").Value) Then
                Sk_SupplierPurchasePlan = Rs.Fields("Name").Value
            Else
                Sk_SupplierPurchasePlan = ""
            End If
        End If

        ' The recordset is closed whether or not a row matched, which releases the cursor opened
        ' on pms.G_Con.
        If Not Rs Is Nothing Then
            Rs.Close()
        End If

        I = 0
        xSql = Nothing
        Rs = Nothing

        Exit Function
PROC_ERR:
        Resume Next
    End Function
    ''' <summary>
    ''' Resets the form for a new entry. The grid keeps only row 0, the header laid out by
    ''' dmCreatePPlanGrid, and the list, the four discount boxes and the checkbox are emptied.
    ''' </summary>
    Public Sub dmClearPurPlanForm(ByVal Sk_FrmPurchasePlan As Sk_FrmPurchasePlan)
        On Error GoTo dmClearPurPlanForm_Err
        With Sk_FrmPurchasePlan
            ' Rows is cut to 1 before FixedRows is set, so the header becomes the only row and the
            ' fixed-row count still fits within the row count.
            .MSHFlexGrid1.Rows = 1
            .MSHFlexGrid1.FixedRows = 1
            .List2.Items.Clear()
            .txtdisc1.Text = ""
            .txtdisc2.Text = ""
            .txtdisc3.Text = ""
            .txtdisc4.Text = ""
            .chkdisc.CheckState = System.Windows.Forms.CheckState.Unchecked
        End With
        Exit Sub
dmClearPurPlanForm_Err:
        Resume Next
    End Sub
End Module
