' Handles key, mouse, focus and validation events for Form4's product-entry text boxes: the
' four-box txtchargeValue array, txtcspoint, TxtEditable, txtITC, TxtPotancil and txtProdCategory.
' Most list-backed boxes follow the same pattern. Pressing Enter on an empty or failing entry
' opens a selection window with a fixed comma list or a Taxplan query, and names the box that
' comes next. Otherwise focus moves on. Validating handlers cancel on values outside the allowed
' set, which keeps focus in the box. TxtEditable reads the shared MasCtrlName to choose which
' label's rate to store in the parameter2 table through the shared G_Con connection.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel

Partial Friend Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender's index picks the behaviour: 1 is a comparison condition, 2 and 3 are tax plan
    ''' names, and 0 is a plain value that only goes through KeyF.
    ''' </summary>
    Private Sub txtchargeValue_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtchargeValue.KeyPress
        On Error Resume Next
        ' GetIndex turns the raising control into its position in the txtchargeValue array, so one
        ' handler serves all four boxes.
        Dim Cnt As Integer = txtchargeValue.GetIndex(eventSender)
        Dim Mybp1 As String = String.Empty
        If Cnt = 1 Then
            ' Codes 97 to 122 are lowercase a to z, so typed letters reach the box in uppercase
            ' and match the uppercase lists and tax names.
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(eventArgs.KeyChar)
            If Asc(eventArgs.KeyChar) = 13 Then
                If txtchargeValue(1).Text.Trim = "" Then
                    ' These are the same five operators that txtchargeValue_Validating accepts, so
                    ' a pick from this list always passes validation.
                    Mybp1 = ">,<,=,>=,<="
                    Call Sk_SelectionwindowTx(txtchargeValue(1), Mybp1, "LIST OF CONDITION", txtchargeValue(2))
                Else
                    Call KeyF(eventArgs)
                End If
            End If
        ElseIf Cnt = 2 Then
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(eventArgs.KeyChar)
            If Asc(eventArgs.KeyChar) = 13 Then
                ' Or evaluates both sides, so SK_SNamevalidate runs against Taxplan even when the
                ' box is blank. Either a blank or a failed check reopens the list instead of
                ' moving on.
                If txtchargeValue(2).Text.Trim = "" Or SK_SNamevalidate(txtchargeValue(2), "Taxname", "Taxplan", G_Con) = False Then
                    ' Lists each Taxname in Taxplan once, in name order, limited to rows whose
                    ' Applicablefor evaluates to 1.
                    Mybp1 = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                    Call Sk_Selectionwindow(txtchargeValue(2), Mybp1, "TAX PLAN LIST", G_Con, txtchargeValue(3), 0)
                Else
                    Call KeyF(eventArgs)
                End If
            End If
        ElseIf Cnt = 3 Then
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(eventArgs.KeyChar)
            If Asc(eventArgs.KeyChar) = 13 Then
                If txtchargeValue(3).Text.Trim = "" Or SK_SNamevalidate(txtchargeValue(3), "Taxname", "Taxplan", G_Con) = False Then
                    Mybp1 = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                    Call Sk_Selectionwindow(txtchargeValue(3), Mybp1, "TAX PLAN LIST", G_Con, txtchargeValue(3), 0)
                Else
                    Call KeyF(eventArgs)
                End If
            End If
        ElseIf Cnt = 0 Then
            ' The value box has no picker, so Enter there goes straight to KeyF.
            Call KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Cnt = Nothing
        Mybp1 = Nothing
    End Sub
    Private Sub txtchargeValue_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtchargeValue.MouseMove
        On Error Resume Next
        Dim Cnt As Integer = txtchargeValue.GetIndex(eventSender)
        Dim mybp1 As String = String.Empty
        If Cnt = 0 Then
            mybp1 = "1.Please Enter The Value." & vbCr & "2.Press Escape Key To hide Show Multi Tax."
        ElseIf Cnt = 1 Then
            mybp1 = "Double Click Or Enter Key To Open Condition Selection." & vbCr & "2.Press Escape Key To hide Show Multi Tax."
        ElseIf Cnt = 2 Then
            mybp1 = "Double Click Or Enter Key To Open Intra State Tax Selection." & vbCr & "2.Press Escape Key To hide Show Multi Tax."
        ElseIf Cnt = 3 Then
            mybp1 = "Double Click Or Enter Key To Open Inter State Tax Selection." & vbCr & "2.Press Escape Key To hide Show Multi Tax."
        End If
        Cnt = Nothing
        mybp1 = Nothing
    End Sub
    ''' <summary>
    ''' Setting Cancel keeps focus in the box until its content passes. Index 1 allows a blank or
    ''' one of five operators, indexes 2 and 3 must pass the Taxplan name check, and index 0 must be
    ''' blank or a non-negative number.
    ''' </summary>
    Private Sub txtchargeValue_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtchargeValue.Validating
        Dim Cnt As Integer = txtchargeValue.GetIndex(eventSender)
        Dim mybp1 As String = String.Empty
        ' The error trap starts only after GetIndex, so an error in that call is not suppressed
        ' here.
        On Error Resume Next
        If Cnt = 1 Then
            mybp1 = txtchargeValue(1).Text.Trim.ToUpper
            ' The empty branches are the accepted values. For example, ">=" passes, a blank passes
            ' and leaves the condition unset, and "=>" falls through to the message and cancels.
            If mybp1 = ">" Then
            ElseIf mybp1 = "<" Then
            ElseIf mybp1 = "=" Then
            ElseIf mybp1 = ">=" Then
            ElseIf mybp1 = "<=" Then
            ElseIf mybp1 = "" Then
            Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            End If
        ElseIf Cnt = 2 Then
            If SK_SNamevalidate(txtchargeValue(2), "Taxname", "Taxplan", G_Con) = False Then eventArgs.Cancel = True
        ElseIf Cnt = 3 Then
            If SK_SNamevalidate(txtchargeValue(3), "Taxname", "Taxplan", G_Con) = False Then eventArgs.Cancel = True
        ElseIf Cnt = 0 Then
            ' Tracing index 0: "abc" is not numeric and not blank, so it cancels. "" is not
            ' numeric but has length 0, so it passes. "-5" is numeric but below zero, so it
            ' cancels. "12.5" passes and is rewritten.
            If IsNumeric(txtchargeValue(0).Text) = False Then
                If txtchargeValue(0).Text.Trim.Length > 0 Then eventArgs.Cancel = True
            Else
                If Val(txtchargeValue(0).Text) < 0 Then
                    eventArgs.Cancel = True
                Else
                    ' The text is reformatted through DecimalUpto24 only after it has passed both
                    ' the numeric and the non-negative checks.
                    txtchargeValue(0).Text = DecimalUpto24(txtchargeValue(0))
                End If
            End If
        End If
        mybp1 = Nothing
    End Sub
    ''' <summary>
    ''' The Lime highlight lasts while the box has focus, and txtcspoint_Leave puts back White.
    ''' </summary>
    Private Sub txtcspoint_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcspoint.Enter
        On Error Resume Next
        Me.txtcspoint.BackColor = System.Drawing.Color.Lime
        Me.txtcspoint.SelectAll()
    End Sub
    Private Sub txtcspoint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtcspoint.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub txtcspoint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtcspoint.KeyPress
        On Error Resume Next
        ' Enter queues a Tab keystroke first, so focus moves on whatever KeyValidate then does to
        ' the character.
        If eventArgs.KeyChar = Chr(13) Then SendKeys.Send("{tab}")
        ' KeyValidate receives the typed character code, and its result replaces the character the
        ' box receives.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txtcspoint_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcspoint.Leave
        Me.txtcspoint.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtEditable_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEditable.Enter
        On Error Resume Next
        TxtEditable.SelectAll()
    End Sub
    ''' <summary>
    ''' On Enter, MasCtrlName picks Label28, Label35 or Label33, each tied to one parameter2 row
    ''' keyed by FieldName1 (SALERATE, TRADERATE, INSTRATE) and FiledUsedName PRODUCT. After a Yes,
    ''' the matching row is updated, or a new one is added, and the label shows the stored rate.
    ''' </summary>
    Private Sub TxtEditable_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtEditable.KeyPress
        On Error Resume Next
        Dim ValUpdRateX As String = String.Empty
        Dim MsgStr, MsgtitleStr As String
        MsgStr = "" : MsgtitleStr = ""
        Dim MsgStyleX As Object
        Dim XvalueX, yesnoX As Integer
        Dim rsPara As New ADODB.Recordset
        Dim rsPara2 As New ADODB.Recordset
        Dim Cn As Integer
        Dim SQ As String = String.Empty, SQ2 As String = String.Empty, SQ3 As String = String.Empty
        Cn = 0
        If Asc(eventArgs.KeyChar) = 13 Then
            If MasCtrlName.Trim = "Label28" Then
                MsgStyleX = 36 : MsgtitleStr = Me.Label28.Text.Trim
                ' Mid from position 1 for the full length returns the whole label text. The prompt
                ' is four spaces, the label text, " !!! ", a carriage return, and the update
                ' question.
                MsgStr = VB.Space(4) & Mid(MsgtitleStr, 1, MsgtitleStr.Length) & " !!! " & vbCr & "Update the Sale.Rate."
                yesnoX = MsgBox(MsgStr, MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If (yesnoX = MsgBoxResult.Yes) Then
                    ValUpdRateX = TxtEditable.Text
                    SQ = "select * from parameter2 where FieldName1='SALERATE' And FiledUsedName='PRODUCT'"
                    ' A static cursor gives an exact RecordCount for choosing between update and
                    ' insert. The pessimistic lock lets the fields be edited and then written back
                    ' with Update.
                    rsPara2.Open(SQ, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Cn = rsPara2.RecordCount
                    ' An existing row gets FieldValue1 = 1 and the typed text in FiledValue2. The
                    ' label is then read back from the field, so it shows the value about to be
                    ' written, or blank if that is DBNull.
                    If Cn > 0 Then
                        XvalueX = 1
                        rsPara2.Fields("FieldValue1").Value = Val(XvalueX)
                        rsPara2.Fields("FiledValue2").Value = ValUpdRateX
                        If IsDBNull(rsPara2.Fields("FiledValue2").Value) = True Then
                            Me.Label28.Text = ""
                        Else
                            Me.Label28.Text = rsPara2.Fields("FiledValue2").Value
                        End If
                        rsPara2.Update()
                    Else
                        ' When no row exists, a new one is created with FieldValue1 = 0 and the
                        ' two key columns. The label takes the typed text directly.
                        XvalueX = 0
                        rsPara2.AddNew()
                        rsPara2.Fields("FieldValue1").Value = Val(XvalueX)
                        rsPara2.Fields("FiledUsedName").Value = "PRODUCT"
                        rsPara2.Fields("FieldName1").Value = "SALERATE"
                        Me.Label28.Text = TxtEditable.Text
                        rsPara2.Update()
                    End If
                    If Not rsPara2 Is Nothing Then rsPara2.Close()
                    ' Moving focus away raises TxtEditable_Leave, which hides the editor once the
                    ' save is done.
                    Me.Text21.Focus()
                End If
            ElseIf MasCtrlName.Trim = "Label35" Then
                MsgStyleX = 36 : MsgtitleStr = Me.Label35.Text.Trim
                MsgStr = VB.Space(4) & Mid(MsgtitleStr, 1, MsgtitleStr.Length) & " !!! " & vbCr & "Update the Trade.Rate."
                ' MsgStyleX is 36, which is MsgBoxStyle.Question (32) plus YesNo (4). That is the
                ' same Yes/No question box the Label28 branch builds explicitly.
                yesnoX = MsgBox(MsgStr, MsgStyleX)
                If (yesnoX = MsgBoxResult.Yes) Then
                    ValUpdRateX = TxtEditable.Text
                    SQ2 = "select * from parameter2 where FieldName1='TRADERATE' And FiledUsedName='PRODUCT'"
                    rsPara2.Open(SQ2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Cn = rsPara2.RecordCount
                    If Cn > 0 Then
                        XvalueX = 1
                        rsPara2.Fields("FieldValue1").Value = Val(XvalueX)
                        rsPara2.Fields("FiledValue2").Value = ValUpdRateX
                        If IsDBNull(rsPara2.Fields("FiledValue2").Value) = True Then
                            Me.Label35.Text = ""
                        Else
                            Me.Label35.Text = rsPara2.Fields("FiledValue2").Value
                        End If
                        rsPara2.Update()
                    Else
                        rsPara2.AddNew()
                        rsPara2.Fields("FiledUsedName").Value = "PRODUCT"
                        rsPara2.Fields("FieldName1").Value = "TRADERATE"
                        Me.Label35.Text = TxtEditable.Text
                        rsPara2.Update()
                    End If
                    If Not rsPara2 Is Nothing Then rsPara2.Close()
                    Me.Text28.Focus()
                End If
            ElseIf MasCtrlName.Trim = "Label33" Then
                MsgStyleX = 36 : MsgtitleStr = Me.Label33.Text.Trim
                MsgStr = VB.Space(4) & Mid(MsgtitleStr, 1, MsgtitleStr.Length) & " !!! " & vbCr & "Update the Inst.Rate."
                yesnoX = MsgBox(MsgStr, MsgStyleX)
                If (yesnoX = MsgBoxResult.Yes) Then
                    ValUpdRateX = TxtEditable.Text
                    SQ3 = "select * from parameter2 where FieldName1='INSTRATE' And FiledUsedName='PRODUCT'"
                    rsPara2.Open(SQ3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Cn = rsPara2.RecordCount
                    If Cn > 0 Then
                        XvalueX = 1
                        rsPara2.Fields("FieldValue1").Value = Val(XvalueX)
                        rsPara2.Fields("FiledValue2").Value = ValUpdRateX
                        If IsDBNull(rsPara2.Fields("FiledValue2").Value) = True Then
                            Me.Label33.Text = ""
                        Else
                            Me.Label33.Text = rsPara2.Fields("FiledValue2").Value
                        End If
                        rsPara2.Update()
                    Else
                        rsPara2.AddNew()
                        rsPara2.Fields("FiledUsedName").Value = "PRODUCT"
                        rsPara2.Fields("FieldName1").Value = "INSTRATE"
                        Me.Label33.Text = TxtEditable.Text
                        rsPara2.Update()
                    End If
                    If Not rsPara2 Is Nothing Then rsPara2.Close()
                End If
                ' The focus call sits outside the Yes check, so focus moves to Text26 even when
                ' the user answers No.
                Me.Text26.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ValUpdRateX = Nothing : MsgStr = Nothing : MsgtitleStr = Nothing : MsgStyleX = Nothing : rsPara = Nothing
        rsPara2 = Nothing : SQ = Nothing : SQ2 = Nothing : SQ3 = Nothing
    End Sub
    ''' <summary>
    ''' Hiding on Leave means the editor disappears whenever focus moves elsewhere, whether or not
    ''' Enter was pressed.
    ''' </summary>
    Private Sub TxtEditable_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEditable.Leave
        On Error Resume Next
        TxtEditable.Visible = False
    End Sub
    Private Sub txtITC_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtITC.DoubleClick
        On Error Resume Next
        Dim MYBP1 As String = String.Empty
        MYBP1 = "ITC ELIGIBLE,ITC NOT ELIGIBLE"
        ' The two ITC options are offered, with txtProdCategory passed as the box that follows.
        Call Sk_SelectionwindowTx(txtITC, MYBP1, "LIST OF INPUT TAX CREDIT", txtProdCategory)
        MYBP1 = Nothing
    End Sub
    Private Sub txtITC_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtITC.Enter
        On Error Resume Next
        Dim MYBP1 As String = String.Empty
        ' Entering an empty ITC box opens the picker at once, so the user chooses before typing. A
        ' filled box is only selected.
        If Me.txtITC.Text.Trim = "" Then
            MYBP1 = "ITC ELIGIBLE,ITC NOT ELIGIBLE"
            Call Sk_SelectionwindowTx(txtITC, MYBP1, "LIST OF INPUT TAX CREDIT", txtProdCategory)
        End If
        Me.txtITC.SelectAll()
    End Sub
    Private Sub txtITC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtITC.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        Dim MYBP1 As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' OrElse short-circuits, so dmIsITCValueValid is not called on a blank box. A valid
            ' value moves focus straight to txtProdCategory.
            If txtITC.Text.Trim = "" OrElse dmIsITCValueValid(txtITC.Text) = False Then
                MYBP1 = "ITC ELIGIBLE,ITC NOT ELIGIBLE"
                Call Sk_SelectionwindowTx(txtITC, MYBP1, "LIST OF INPUT TAX CREDIT", txtProdCategory)
            Else
                Me.txtProdCategory.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        MYBP1 = Nothing
    End Sub
    Private Sub txtITC_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtITC.Validating
        On Error Resume Next
        Dim MYBP1 As String = String.Empty
        MYBP1 = txtITC.Text.Trim.ToUpper
        ' Comparison happens after Trim and ToUpper, so " itc eligible " passes. Anything other
        ' than the two options or a blank shows a message and cancels.
        If MYBP1 = "ITC ELIGIBLE" Then
        ElseIf MYBP1 = "ITC NOT ELIGIBLE" Then
        ElseIf MYBP1 = "" Then
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        MYBP1 = Nothing
    End Sub
    Private Sub TxtPotancil_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPotancil.Enter
        On Error Resume Next
        Me.TxtPotancil.BackColor = System.Drawing.Color.Lime
        Me.TxtPotancil.SelectAll()
    End Sub
    Private Sub TxtPotancil_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPotancil.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' GetNMaster fires on F2 without Shift, F2 with Ctrl or Alt, Insert without Shift, or
        ' Ctrl+D. Shift+Ctrl+F2 matches here and also the Shift+F2 check below, so both calls run.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Me.ActiveControl)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' Shift+F2 calls SK_GetNarration_PMS with "product", "Potancil", this box, the length
            ' of the current selection, and 0.
            Call SK_GetNarration_PMS("product", "Potancil", TxtPotancil, Len(TxtPotancil.SelectedText), 0)
        End If
    End Sub
    Private Sub TxtPotancil_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPotancil.KeyPress
        On Error Resume Next
        ' Subtracting 32 turns a lowercase letter into uppercase: 'a' (97) becomes 'A' (65).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
        ' Double quote (34), apostrophe (39), comma (44) and backtick (96) are replaced by
        ' ChrW(0), so none of them reach the box.
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then eventArgs.KeyChar = ChrW(0)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub TxtPotancil_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPotancil.Leave
        Me.TxtPotancil.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtProdCategory_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProdCategory.DoubleClick
        On Error Resume Next
        Dim MYBP1 As String = String.Empty
        MYBP1 = "GST APPLICABLE, NIL RATED, EXEMPTED, NON GST,ZERO RATED"
        ' Five category options are offered, with Txtstatus(0) passed as the box that follows.
        Call Sk_SelectionwindowTx(txtProdCategory, MYBP1, "LIST OF PRODUCT CATEGORY", Txtstatus(0))
        MYBP1 = Nothing
    End Sub
    Private Sub txtProdCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProdCategory.Enter
        On Error Resume Next
        Dim MYBP1 As String = String.Empty
        ' As with txtITC, an empty category box opens the picker as soon as it is entered.
        If Me.txtProdCategory.Text.Trim = "" Then
            MYBP1 = "GST APPLICABLE, NIL RATED, EXEMPTED, NON GST,ZERO RATED"
            Call Sk_SelectionwindowTx(txtProdCategory, MYBP1, "LIST OF PRODUCT CATEGORY", _Txtstatus_0)
        End If
        Me.txtProdCategory.SelectAll()
    End Sub
    Private Sub txtProdCategory_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProdCategory.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        Dim MYBP1 As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' OrElse skips dmIsProductCategoryValueValid on a blank box. A value that passes sends
            ' focus straight to _Txtstatus_0 without opening the list.
            If txtProdCategory.Text.Trim = "" OrElse dmIsProductCategoryValueValid(txtProdCategory.Text) = False Then
                MYBP1 = "GST APPLICABLE, NIL RATED, EXEMPTED, NON GST,ZERO RATED"
                Call Sk_SelectionwindowTx(txtProdCategory, MYBP1, "LIST OF PRODUCT CATEGORY", _Txtstatus_0)
            Else
                Me._Txtstatus_0.Focus()
            End If
        End If
        MYBP1 = Nothing
    End Sub
End Class
