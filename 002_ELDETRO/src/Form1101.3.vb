' Event handlers for a group of combo boxes on Form1101 that fill their lists, pass the Enter key
' on, and check typed text before focus may leave. Enter handlers load or refresh the lists, and
' some open the drop-down. Validating handlers either look the text up in a DAO recordset
' (Mytable3, Mytable8, Mytable70) or compare it with a fixed set of words, and set Cancel to keep
' focus on a bad entry. Each recordset's Index must be set before Seek, because Seek searches on
' the current index. The party list is shared through PartyTableAll, and
' NewPartyNameFromMasterCalling carries a name from elsewhere that is applied once and then
' cleared.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    Public WithEvents Combo16 As System.Windows.Forms.ComboBox

    Private Sub Combo16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo16.Validating
        On Error Resume Next

        ' A True result from GodownValidTrue is treated as an invalid godown, so the message is
        ' shown and focus stays in Combo16.
        Dim b As Boolean = GodownValidTrue(Combo16)
        If b Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        b = False
    End Sub


    Private Sub Combo17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo17.Enter
        On Error Resume Next

        Dim temppcode As String = String.Empty
        Dim SelectedLedger As String = String.Empty
        Dim dt As New DataTable
        Dim TempTable As DataTable

        ' When a new party name is pending, the party data is reloaded and PartyCre is reset to 0.
        ' Otherwise it is loaded only if PartyTableAll has no rows yet.
        If NewPartyNameFromMasterCalling <> "" Then
            PartyCre = 0
            KbPartyThreadTsk(TempTable, "", 1, "", False)
        Else
            If PartyTableAll.Rows.Count = 0 Then
                KbPartyThreadTsk(TempTable, "", 1, "", False)
            End If

        End If
        ' Keeps only accounttype 30 with StaffPerson 2 or 0, passing pname as the last argument.
        dt = pmsReturnDataFromDatatable(PartyTableAll, " accounttype=30 and StaffPerson in(2,0) ", "pname")

        ' The list is rebuilt only when the row count differs, so a changed row with the same
        ' count leaves the old items in place.
        If Combo17.Items.Count <> dt.Rows.Count Then

            Combo17.Items.Clear()

            Dim ram As DataRow

            For Each ram In dt.Rows

                SelectedLedger = ""

                SelectedLedger = ram("pname").ToString

                ' Items take the form "name  code", for example "Ram Traders  105".
                ' Combo17_Validating takes the text after the last space to get 105 back.
                SelectedLedger = SelectedLedger & "  " & ram("pcode").ToString.Trim

                Combo17.Items.Add(SelectedLedger)

            Next

        End If
        ' With parameter value 2 and no text yet, the box is prefilled with the ledger whose pcode
        ' equals oprPcode, in the same "name  code" form.
        If GetParameterDataTable("ShowToutsalesperson", False, 0) = 2 Then
            If Combo17.Items.Count > 0 Then
                If Combo17.Text = "" Then
                    dt = New DataTable
                    dt = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & oprPcode.ToString, "")
                    If dt.Rows.Count > 0 Then
                        SelectedLedger = ""
                        SelectedLedger = dt.Rows(0)("pname").ToString & "  " & dt.Rows(0)("pcode").ToString.Trim
                        Combo17.Text = SelectedLedger

                    End If
                End If
            End If
        End If

        dt.Clear()
        dt.Dispose()
        dt = Nothing

        ' A pending name from another screen overrides any prefilled text and is cleared next, so
        ' it applies to a single Enter only.
        If NewPartyNameFromMasterCalling <> "" Then
            Combo17.Text = NewPartyNameFromMasterCalling


        End If
        NewPartyNameFromMasterCalling = ""
        Combo17.DroppedDown = True
        ' If nothing has been chosen by this point, the first item is selected.
        If Combo17.Text.Trim = "" Then
            If Combo17.Items.Count > 0 Then
                Combo17.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub Combo17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo17.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        ' The key is replaced by whatever code KeyValidateSpecialChar returns for it.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Combo17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo17.Validating
        On Error Resume Next

        Dim SelectedLedger As String = String.Empty
        ' Seek uses the current index, so party1 is set first and the ledger code is used as the
        ' key.
        Mytable3.Index = "party1"

        SelectedLedger = Combo17.Text.Trim

        If SelectedLedger = "" Then
            Exit Sub
        End If
        ' If the text has no space, StartIndex is 0 and the whole text goes to Val, which yields 0
        ' for text such as "Ram".
        Dim StartIndex As Integer = SelectedLedger.LastIndexOf(" ") + 1
        Dim Ledgercode As Integer = Val(SelectedLedger.Substring(StartIndex))

        Mytable3.Seek("=", Ledgercode)
        If Mytable3.NoMatch = True Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub Combo25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo25.Enter
        On Error Resume Next
        Combo25.DroppedDown = True
    End Sub

    Private Sub Combo25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo25.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Combo25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo25.Validating
        On Error Resume Next

        Dim Effectivedate As String = String.Empty
        ' Accepts five rate names, ignoring case. Empty text keeps focus without a message, and
        ' any other text shows "Invalid Entry".
        Dim cancel1 As Boolean = eventArgs.Cancel
        Effectivedate = Combo25.Text.Trim.ToLower
        If Effectivedate.ToLower = "saleRate".ToLower Then
        ElseIf Effectivedate.ToLower = "traderate".ToLower Then
        ElseIf Effectivedate.ToLower = "mrp".ToLower Then
        ElseIf Effectivedate.ToLower = "instrate".ToLower Then
        ElseIf Effectivedate.ToLower = "purchaseRate".ToLower Then
        ElseIf Effectivedate = "" Then
            cancel1 = True
        Else
            MsgBox("Invalid Entry")
            cancel1 = True
        End If
        eventArgs.Cancel = cancel1
        Effectivedate = vbNullString
    End Sub

    Private Sub Combo7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.Enter
        On Error Resume Next
        Combo7.DroppedDown = True
    End Sub

    Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Combo7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo7.Validating
        On Error Resume Next

        Dim temp As String = String.Empty
        ' The tax plan name itself is the key on the taxplan1 index.
        Mytable70.Index = "taxplan1"
        temp = Combo7.Text.Trim
        If temp = "" Then
            ' Empty text jumps past the lookup, so a blank tax plan is accepted.
            GoTo ERR1
        End If

        Mytable70.Seek("=", temp)
        If Mytable70.NoMatch = True Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
ERR1:
        temp = vbNullString
    End Sub

    Private Sub Combo8_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.SelectedIndexChanged
        On Error Resume Next

        Dim temp7 As String = String.Empty
        Dim temp As Integer
        Dim temp6 As Integer
        temp7 = Combo8.Text
        If temp7 = "" Then
            Exit Sub
        End If
        ' The product number is taken after the last space of the "name   number" item, for
        ' example 7 from "Soap   7".
        temp6 = temp7.LastIndexOf(" ") + 1
        ' The string is converted to Integer implicitly, which Option Strict Off allows.
        temp = temp7.Substring(temp6)
        ' No Index is set here, so the search uses whatever index Mytable8 last had, such as
        ' product1 set in Combo8_Validating.
        Mytable8.Seek("=", temp)

        If Mytable8.NoMatch = True Then

        Else
            ' A non-blank touttax takes precedence over saletax for Combo14.
            If Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                Combo14.Text = Mytable8.Fields("touttax").Value
            Else

                Combo14.Text = Mytable8.Fields("saletax").Value
            End If
            ' Shows the pack size as "pack1 X pack2", for example "10 X 6".
            Text60.Text = Mytable8.Fields("pack1").Value.ToString.Trim & " X " & Mytable8.Fields("pack2").Value.ToString.Trim
        End If
        temp6 = 0
        temp7 = vbNullString
        temp = 0
    End Sub

    Private Sub Combo8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.Enter
        On Error Resume Next

        Dim temp As String = String.Empty
        Dim temp1 As Integer
        ' The product row count is compared with the item count, and the list is rebuilt only when
        ' they differ.
        temp = "select count(*) as pp from product"
        mytemp = Db.OpenRecordset(temp, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        temp1 = mytemp.Fields("pp").Value

        If Combo8.Items.Count <> temp1 Then
            Combo8.Items.Clear()
            If Mytable8.RecordCount > 0 Then
                Mytable8.MoveFirst()

                Do While Not Mytable8.EOF
                    ' Val turns pno1 into a number, so "007" appears as 7 in the item text.
                    Combo8.Items.Add(Mytable8.Fields("pname").Value.ToString & "   " & Val(Mytable8.Fields("pno1").Value.ToString.Trim))
                    Mytable8.MoveNext()
                Loop
            End If
        End If

        DropCombo(Combo8, 0)
        temp = vbNullString
        temp1 = 0
    End Sub

    Private Sub Combo8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo8.KeyPress
        If Asc(eventArgs.KeyChar) = 13 Then
            ' BARCODEACTIVE values 5, -5, 6, 7 and -7 send Enter to the barcode routine instead of
            ' KeyF. This handler has no On Error Resume Next, so errors from either call are
            ' raised.
            If GetParameterDataTable("BARCODEACTIVE", False, 0) = 5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 6 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 7 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -7 Then
                asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5()
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Combo8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.Leave
        On Error Resume Next

        Dim temp7 As String = String.Empty


        ' The returned string is not used and is cleared straight away.
        temp7 = ProductShowPno1PNameFind(Combo8)

        temp7 = vbNullString
    End Sub

    Private Sub Combo8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo8.Validating
        On Error Resume Next

        Dim temp7 As String = String.Empty
        Dim productname As String = String.Empty
        Dim temp6 As Integer
        Dim temp As Integer
        Mytable8.Index = "product1"
        productname = ProductShowPno1PNameFind(Combo8)
        temp7 = Combo8.Text.Trim
        If temp7 = "" Then
            GoTo ERR1
        End If
        temp6 = temp7.LastIndexOf(" ") + 1
        ' Val reads the trailing number, so text without digits at the end gives 0, which normally
        ' finds no product.
        temp = CInt(Val(temp7.Substring(temp6)))
        Mytable8.Seek("=", temp)
        If Mytable8.NoMatch = True Then

            ' On no match, a parameter of 0 (compared here as False) rejects the text. The barcode
            ' values let the barcode routine decide, and focus stays only if it returns False. Any
            ' other value accepts unmatched text.
            If GetParameterDataTable("barcodeactive", False, 0) = False Then
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            ElseIf GetParameterDataTable("BARCODEACTIVE", False, 0) = 5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 6 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 7 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -7 Then
                If asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH_F5() = False Then
                    eventArgs.Cancel = True
                End If
            End If
        End If
ERR1:
        temp = 0
        temp6 = 0
        temp7 = vbNullString
        productname = vbNullString

    End Sub
    Private Sub Combo9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.Enter
        On Error Resume Next
        Combo9.DroppedDown = True
    End Sub

    Private Sub Combo9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo9.KeyPress
        On Error Resume Next

        ' Every key, not only Enter, is passed to KeyF.
        KeyF(eventArgs)
    End Sub

    Private Sub Combo9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo9.Validating
        On Error Resume Next

        Dim temp As String = String.Empty
        temp = Combo9.Text.Trim.ToLower

        ' Only "cash" or "credit" in any letter case is accepted. Empty text keeps focus without a
        ' message.
        If temp = "Cash".ToLower Then
        ElseIf temp = "Credit".ToLower Then
        ElseIf temp = "" Then
            eventArgs.Cancel = True
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        temp = vbNullString
    End Sub

End Class
