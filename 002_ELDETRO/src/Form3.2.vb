' Event handlers for a sale-entry form. They fill the tax-plan, godown and bill-series combo boxes
' from a DAO database when the boxes gain focus, check typed entries when focus leaves, recompute
' the inclusive sale rate and totals when the tax plan changes, and open an express print dialog.
' Each list-loading Enter handler counts the matching rows first and reloads its items only when
' that count differs from the items already shown. The tax-plan and godown handlers read shared
' "new name from master" values so a name just created elsewhere is picked on entry, then clear
' them. Every method runs under On Error Resume Next, so a failing statement is skipped and
' execution continues with the next one.
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    Public WithEvents TextParty As System.Windows.Forms.TextBox
    Public WithEvents Command18 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Keeps the existing footer-detail form and resets it for the next invoice while it is still
    ''' alive; builds a new one only when it is Nothing or disposed, because a disposed form cannot
    ''' be shown again.
    ''' </summary>
    Private Sub asResetSaleFooterForm()
        On Error Resume Next
        If Sk_FrmFooter Is Nothing OrElse Sk_FrmFooter.IsDisposed Then
            Sk_FrmFooter = New SK_FrmFooterdetail
        Else
            Sk_FrmFooter.ResetForNextInvoice()
        End If
    End Sub


    ''' <summary>
    ''' Appends one entry to a UTF-8 log under the startup folder: a header line with the time and
    ''' sourceTag, the query text, then a dashed separator so that consecutive entries stay
    ''' distinguishable.
    ''' </summary>
    Private Sub asLogSaleF2Blank(queryText As String, sourceTag As String)
        On Error Resume Next
        Dim logFolder As String
        Dim fullFile As String

        logFolder = Application.StartupPath & "\OPERATION\PMSLOG"
        ' Creates the log folder on first use; CreateDirectory also creates any missing parent
        ' folders along the path.
        If Not System.IO.Directory.Exists(logFolder) Then
            System.IO.Directory.CreateDirectory(logFolder)
        End If

        fullFile = logFolder & "\sale_F2_blank.log"

        ' The True argument opens the file for appending and creates it if it is absent; Using
        ' closes and flushes the writer even if a write stops partway.
        Using sw As New System.IO.StreamWriter(fullFile, True, System.Text.Encoding.UTF8)
            ' The timestamp is written as day/month/year with a 12-hour clock and an AM/PM marker.
            sw.WriteLine("[" & Format(Now(), "dd/MM/yyyy hh:mm:ss tt") & "] " & sourceTag)
            sw.WriteLine(queryText)
            sw.WriteLine("------------------------------------------------------------")
        End Using
    End Sub

    ''' <summary>
    ''' Does anything only when a parameter row exists with FieldName1 EXPRESSPRINT and FieldValue1
    ''' 1; with no such row the click returns at once.
    ''' </summary>
    Private Sub btnExpressPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExpressPrint.Click
        On Error Resume Next
        Dim rsDefault As New ADODB.Recordset
        Dim myRows() As DataRow = GetParameter2DataTable("FieldName1='EXPRESSPRINT' AND FieldValue1=1", False, 0, False)
        Dim myRowCount As Integer
        Dim SV_Ref As String
        myRowCount = myRows.Length
        If myRowCount <= 0 Then Exit Sub

        SV_Ref = Text5.Text
        Dim asDefaultPrinter As String = ""
        asDefaultPrinter = Combo17.Text.Trim
        PrintDialog.Frame8.Visible = True
        ' The print layout comes from the SALE bill series selected in Combo17, using its
        ' PrintRecordName upper-cased and trimmed; it falls back to DISTRIBUTION when no series is
        ' selected or the lookup finds no row.
        If asDefaultPrinter.Length > 0 Then
            If rsDefault.State = 1 Then rsDefault.Close()
            ' Single quotes are doubled so that a series name containing an apostrophe stays
            ' inside the SQL literal; the static cursor makes RecordCount usable for the check
            ' below.
            rsDefault.Open("select * from billseries where seriesname='" & Replace(asDefaultPrinter, "'", "''") & "' and billtype = 'SALE'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If rsDefault.RecordCount > 0 Then
                PrintDialog.Combo1.Text = rsDefault.Fields("PrintRecordName").Value.ToString.ToUpper.Trim
            Else
                PrintDialog.Combo1.Text = "DISTRIBUTION"
            End If
        Else
            PrintDialog.Combo1.Text = "DISTRIBUTION"
        End If
        ' The Tag marks the dialog as opened for express print, and Text5 carries this form's
        ' reference into it; the dialog is shown modally, owned by this form.
        PrintDialog.Tag = "EXPRESSPRINT"
        PrintDialog.Text5.Text = SV_Ref
        PrintDialog.ShowDialog(Me)
    End Sub
    Private Sub cbShift_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbShift.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Recomputes the rate while the tax-plan text is being typed, but only when BatchWiseTaxPlan
    ''' is on and no sale plan applies, meaning txtSalePlan is hidden or empty.
    ''' </summary>
    Private Sub Combo10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.TextChanged
        On Error Resume Next
        If BatchWiseTaxPlan = True Then
            If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
                ' A Tag of 1 on txtCommon(2) records that its value no longer equals the
                ' recalculated rate in Text8.
                If Val(txtCommon(2).Text) <> Val(Text8.Text) Then txtCommon(2).Tag = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' The BASERATEONTAXCHANGE parameter chooses what happens. With value 1, Text8 is restored from
    ''' Label300 when Label300 is positive, and asDoNotClearScheme becomes False. With value 2 the
    ''' same restore happens, but asDoNotClearScheme becomes True. Any other positive value, such as
    ''' 3, skips both branches but still recomputes. A value of 0 or a missing row only sets the
    ''' flag False.
    ''' </summary>
    Private Sub Combo10_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.SelectedIndexChanged
        On Error Resume Next
        Dim myRowCount As Integer
        Dim myRows() As DataRow = GetParameter2DataTable("fieldname1='BASERATEONTAXCHANGE'", False, 0, False)
        myRowCount = myRows.Length
        Dim FIELDVALUE1 As Integer
        ' The colon puts both assignments under the single-line If, so FIELDVALUE1 is read only
        ' when a row exists and otherwise keeps its default of 0.
        If myRowCount > 0 Then FIELDVALUE1 = 0 : FIELDVALUE1 = Val(myRows(0).Item("FIELDVALUE1").ToString)
        If FIELDVALUE1 > 0 Then
            If FIELDVALUE1 = 1 Then
                If Val(Label300.Text) > 0 Then
                    asDoNotClearScheme = False
                    Text8.Text = Label300.Text
                Else
                    asDoNotClearScheme = False
                End If
            ElseIf FIELDVALUE1 = 2 Then
                If Val(Label300.Text) > 0 Then
                    asDoNotClearScheme = True
                    Text8.Text = Label300.Text
                Else
                    asDoNotClearScheme = True
                End If
            End If
            SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
            If Val(txtCommon(2).Text) <> Val(Text8.Text) Then txtCommon(2).Tag = 1
        Else
            asDoNotClearScheme = False
        End If
    End Sub

    ''' <summary>
    ''' Counts applicable tax plans (orderby 1 and applicablefor 1) and reloads the items only when
    ''' the count differs, so entering the box repeatedly does not re-read every row.
    ''' </summary>
    Private Sub Combo10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Enter
        On Error Resume Next
        Dim recTotal As Short
        Dim recTotal1 As Microsoft.Office.Interop.Access.Dao.Recordset
        recTotal1 = Db.OpenRecordset("select count(taxname) as p1 from taxplan where (orderby = 1  and applicablefor=1)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset) '24/7/09
        recTotal = CShort(recTotal1.Fields("p1").Value)
        If Combo10.Items.Count = recTotal Then

        Else
            Combo10.Items.Clear()
            recTotal1 = Db.OpenRecordset("select taxplan.* from taxplan where orderby = 1 and applicablefor=1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset) '24/7/09
            Do While Not recTotal1.EOF
                Combo10.Items.Add(recTotal1.Fields("taxname").Value)
                recTotal1.MoveNext()
            Loop

        End If
        Dim recJ As Short
        ' A plan name just created from the master screen is matched against the items ignoring
        ' case and then selected. Without such a name, the list is simply opened.
        If NewTaxNameFromMasterCalling <> "" Then
            For recJ = 0 To Combo10.Items.Count - 1
                If Combo10.Items.Item(recJ).ToString.ToUpper = NewTaxNameFromMasterCalling.ToUpper Then
                    Combo10.Text = NewTaxNameFromMasterCalling
                    DropCombo(Combo10, 0)
                    Exit For
                End If
            Next

        Else
            Combo10.DroppedDown = True
        End If

        ' Clearing these shared values means the new name is applied on this one entry only.
        NewTaxNameFromMasterCalling = "" : NewTaxNameCre = 0
        ' Empty text falls back to the first plan; otherwise the text is replaced by the currently
        ' selected item.
        If Combo10.Text.Trim = "" Then
            Combo10.SelectedIndex = 0
        Else
            Combo10.Text = CStr(Combo10.SelectedItem)
        End If

    End Sub
    Private Sub Combo10_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo10.KeyDown
        On Error Resume Next
        Mytable3.Index = "party1"
        ' And binds tighter than Or, so the test reads (Ctrl and D) or F11; either opens the tax
        ' details for this form.
        If e.Control And e.KeyCode = System.Windows.Forms.Keys.D Or e.KeyCode = System.Windows.Forms.Keys.F11 Then
            Dim clsFormInfoList As New clsPmsFormInformations
            clsFormInfoList.pmsTaxDetails((Me))
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Insert Then
            Command20.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke goes through KeyValidateSpecialChar, and its result replaces the typed
    ''' character before KeyF handles the key.
    ''' </summary>
    Private Sub Combo10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo10.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' On leaving, a zero Text44 that is visible is filled from MrpOnExciseSale using the chosen
    ''' plan and Text43. The rate is then recomputed when no sale plan applies, and totals are
    ''' recalculated so they reflect the new tax plan. Unlike TextChanged, this recalculation does
    ''' not depend on BatchWiseTaxPlan.
    ''' </summary>
    Private Sub Combo10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Leave
        On Error Resume Next
        Dim Temp1 As String
        If Text44.Visible = True Then
            Temp1 = Combo10.Text
            If Val(Text44.Text) = 0 Then
                Text44.Text = MrpOnExciseSale(Temp1, Val(Text43.Text))
            End If
        End If
        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
            SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
        End If
        DistributionCalTotal((Me))
        Combo10.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Combo10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo10.Validating
        On Error Resume Next
        ' While the form is closing, validation is skipped so that a bad entry cannot block the
        ' close.
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        Dim cancel As Boolean = eventArgs.Cancel
        Dim Temp As String
        Temp = Combo10.Text.Trim
        ' Blank text is accepted. Any other text must pass dmValidateTaxPlan for the sale plan
        ' type, or the message is shown and Cancel keeps focus in the box.
        If Temp = "" Then
            eventArgs.Cancel = cancel
            Exit Sub
        End If
        If dmValidateTaxPlan(taxplanType.sale, Temp) = False Then
            MsgBox("Invalid Entry")
            cancel = True
        End If

        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' Uses the same count-then-reload scheme as Combo10, but the reloaded list is sorted by tax
    ''' name, and the shared master values are cleared only after the text is settled.
    ''' </summary>
    Private Sub Combo14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo14.Enter
        On Error Resume Next
        Combo14.DroppedDown = True
        Dim recTotal As Integer
        Dim recJ As Integer
        Dim recTotal1 As Microsoft.Office.Interop.Access.Dao.Recordset
        recJ = 0
        recTotal1 = Db.OpenRecordset("select count(taxname) as p1 from taxplan where (orderby = 1  and applicablefor=1)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        recTotal = recTotal1.Fields("p1").Value
        If Combo14.Items.Count = recTotal Then

        Else
            Combo14.Items.Clear()
            recTotal1 = Db.OpenRecordset("select taxplan.* from taxplan where orderby = 1 and applicablefor=1 ORDER BY taxname", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not recTotal1.EOF
                Combo14.Items.Add(recTotal1.Fields("taxname").Value)
                recTotal1.MoveNext()
            Loop
        End If
        If NewTaxNameFromMasterCalling <> "" Then
            For recJ = 0 To Combo14.Items.Count - 1
                If UCase(Combo14.Text) = UCase(NewTaxNameFromMasterCalling) Then
                    Combo14.Text = NewTaxNameFromMasterCalling
                    Me.Combo14.Select()
                    Combo14.DroppedDown = True
                    Exit For
                End If
            Next
        Else
            Combo14.DroppedDown = True

        End If
        If Combo14.Text.Trim = "" Then
            Combo14.SelectedIndex = 0
        Else
            Combo14.Text = CStr(Combo14.SelectedItem)
        End If
        NewTaxNameFromMasterCalling = "" : NewTaxNameCre = 0
    End Sub
    Private Sub Combo14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo14.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub

    Private Sub Combo14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo14.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        Dim cancel As Boolean = eventArgs.Cancel
        ' Validates by seeking the trimmed text on the taxplan1 index of Mytable70; NoMatch means
        ' the name is not a known tax plan.
        Mytable70.Index = "taxplan1"
        Dim Temp As String
        Temp = Combo14.Text.Trim
        If Temp = "" Then
            eventArgs.Cancel = cancel
            Exit Sub
        End If
        Mytable70.Seek("=", Temp)
        If Mytable70.NoMatch = True Then
            MsgBox("Invalid Entry")
            cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Combo16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo16.Enter
        On Error Resume Next
        Combo16.BringToFront()
        ' Returns at once when a godown is already chosen, so an existing choice is neither
        ' reloaded nor reset.
        If Combo16.Text.Trim <> "" Then Exit Sub
        Dim recTotal As Short
        Dim recTotal1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim recJ As Short
        recJ = 0
        ' When useSaleFromShop is set, both the count and the list are limited to godowns flagged
        ' as shop.
        If Not useSaleFromShop Then
            recTotal1 = Db.OpenRecordset("select count(*) as p1 from godown", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            recTotal1 = Db.OpenRecordset("select count(*) as p1 from godown where shop=true", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
        recTotal = recTotal1.Fields("p1").Value
        If Combo16.Items.Count = recTotal Then

        Else
            Combo16.Items.Clear()
            If Not useSaleFromShop Then
                recTotal1 = Db.OpenRecordset("select godown.* from godown", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                recTotal1 = Db.OpenRecordset("select godown.* from godown where godown.shop=true", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            Do While Not recTotal1.EOF
                Combo16.Items.Add(recTotal1.Fields("godownname").Value)
                ' After the loop, Tag holds the name of the last shop-flagged godown that was
                ' read.
                If recTotal1.Fields("Shop").Value = True Then Combo16.Tag = recTotal1.Fields("godownname").Value
                recTotal1.MoveNext()
            Loop

        End If
        If NewGodownNameFromMasterCalling <> "" Then
            For recJ = 0 To Combo16.Items.Count - 1
                If Combo16.Items.Item(recJ).ToString.ToUpper = NewGodownNameFromMasterCalling.ToUpper Then
                    Combo16.Text = NewGodownNameFromMasterCalling
                    TextSelect(Combo16)
                    Combo16.DroppedDown = True
                    Combo16.SelectedIndex = 0
                    Exit For
                End If
            Next

        Else
            ' Without a new master name, the text is selected, the list is opened and the first
            ' godown is picked.
            TextSelect(Combo16)
            Combo16.DroppedDown = True
            Combo16.SelectedIndex = 0
        End If

        NewGodownNameFromMasterCalling = ""

        If Combo16.Text.Trim = "" Then
            Combo16.SelectedIndex = 0
        Else
            Combo16.Text = CStr(Combo16.SelectedItem)
        End If
    End Sub


    Private Sub Combo16_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo16.KeyDown
        On Error Resume Next

        ' Ctrl+W runs asSaleAutoUpdateWithCreateBatchMenthod with 0; Insert clicks Command21.
        If EventArgs.Control And EventArgs.KeyCode = Windows.Forms.Keys.W Then
            asSaleAutoUpdateWithCreateBatchMenthod(0)
        End If
        If EventArgs.KeyCode = Windows.Forms.Keys.Insert Then
            Command21.PerformClick()
        End If

    End Sub
    Private Sub Combo16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo16.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub

    Private Sub Combo16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo16.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        Dim cancel As Boolean = eventArgs.Cancel
        ' A True result from GodownValidTrue is treated as an invalid name, which shows the
        ' message and cancels the focus change.
        If GodownValidTrue(Combo16) Then
            MsgBox("Invalid Godown Name")
            cancel = True
        End If

        eventArgs.Cancel = cancel
    End Sub
    Private Sub Combo17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo17.Enter
        On Error Resume Next
        ' Returns without loading when AccessibleDescription is "1", when the list has no items
        ' yet, or when a tax, godown or party was just created from master. A newly created
        ' product sends focus to TextPrd instead.
        If Me.AccessibleDescription = "1" Then
            Exit Sub
        End If
        If Combo17.Items.Count = 0 Then Exit Sub
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus() '08-04-10
            Exit Sub
        End If
        If NewTaxNameCre = 1 Or NewGodownNameFromMasterCalling <> "" Or PartyCre = 1 Then Exit Sub
        Dim recTotal As Integer
        Dim recTotal1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim recJ As Integer
        recJ = 0
        recTotal1 = Db.OpenRecordset("select count(*) as p1 from billseries where billtype='SALE'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        recTotal = recTotal1.Fields("p1").Value
        ' Because an empty list has already returned above, this reload only refreshes a list that
        ' already holds series.
        If Combo17.Items.Count = recTotal Then

        Else
            Combo17.Items.Clear()
            recTotal1 = Db.OpenRecordset("select billseries.seriesname from billseries where billtype='SALE'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not recTotal1.EOF
                Combo17.Items.Add(recTotal1.Fields("seriesname").Value)
                recTotal1.MoveNext()
            Loop
        End If
        ' Command18's enabled state is made to follow Command2's each time the series box is
        ' entered.
        If Command2.Enabled = True Then
            Command18.Enabled = True
        Else
            Command18.Enabled = False
        End If
        Combo17.DroppedDown = True
    End Sub
    Private Sub Combo17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo17.KeyPress
        On Error Resume Next
        ' With no series loaded, both the special-character filter and KeyF are skipped, and the
        ' key is left to the combo box's default handling.
        If Combo17.Items.Count = 0 Then Exit Sub
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub
End Class
