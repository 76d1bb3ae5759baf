' These are event handlers for one part of Form4 that fill in lookup fields and check them against
' the database. The unit, composition, tax-for-sample and godown boxes open Sk_Selectionwindow
' with a SQL query over PMS.G_Con when Enter is pressed or on double-click. A composition pick is
' appended to dgComposition, and duplicates are refused. Most tax combos are validated by a DAO
' Seek on the taxplan1 index, reusing the shared PMS.Mytable70 recordset. Combo5 and Combo7
' instead run an ADO query filtered on applicablefor and orderby. Every handler except Combo7's
' runs under On Error Resume Next, so a failing statement is skipped and the next one runs.
Imports ADODB
Imports Microsoft.Office.Interop.Access
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form

    Private Sub txtUnit_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtUnit.DoubleClick
        On Error Resume Next
        Dim str75 As String = String.Empty
        str75 = "Select p.unitname,p.unitno from [unit] as p Order By p.unitname"
        ' The last argument is 0 and the fifth is another form control; Sk_Selectionwindow gets
        ' the unit query sorted by unitname.
        Call Sk_Selectionwindow(txtUnit, str75, "Unit Name", PMS.G_Con, Text6, 0)
        ' Runs after the selection window, so it acts on whatever text the window left in txtUnit,
        ' with txtUnitNo and the unitno/unitname columns of [unit].
        Call SK_Strvalidate(txtUnit, txtUnitNo, "unitno", "unitname", "[unit]", PMS.G_Con, "")
        str75 = Nothing
    End Sub
    Private Sub txtComposition_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtComposition.KeyPress
        On Error Resume Next
        Dim flag As Integer = 0
        ' Only the Enter key (character code 13) starts the lookup; other keys pass through
        ' untouched.
        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate is called even when the box is
            ' blank. The window opens when the box is empty or when that call returns True.
            If txtComposition.Text.Trim = "" Or SK_Strvalidate(txtComposition, txtCompno, "compno", "compname", "[comp]", PMS.G_Con, "") Then
                Dim SSQL As String = String.Empty
                SSQL = "select p.compname,p.compno from [comp] as p Order By p.compno"
                Call Sk_Selectionwindow(txtComposition, SSQL, "Composition", PMS.G_Con, txtComposition, 0)
                ' A second call after the selection, so txtCompno is evaluated against the name
                ' now in the box before it is copied into the grid.
                Call SK_Strvalidate(txtComposition, txtCompno, "compno", "compname", "[comp]", PMS.G_Con, "")
                Dim existVal As Integer
                With Me.dgComposition
                    ' Each row's column 0 is trimmed and upper-cased before it is compared with
                    ' the box text. For example, "Cotton " already in the grid matches a new
                    ' "COTTON", so the second one is refused.
                    For existVal = 0 To .Rows.Count - 1
                        If Trim(.Item(0, existVal).Value.ToString.ToUpper) = Trim((txtComposition.Text).ToUpper) Then
                            flag = 1
                            Exit For
                        End If
                    Next
                End With
                ' Leaves before the box is cleared, so the rejected name stays visible for
                ' editing.
                If flag = 1 Then
                    MsgBox("Duplicate Composition Not Allowed ???", MsgBoxStyle.Information)
                    txtComposition.Focus()
                    Exit Sub
                End If
                ' An empty box adds no row. Otherwise column 0 takes the name and column 1 takes
                ' the code currently in txtCompno.
                If txtComposition.Text <> "" Then
                    dgComposition.Rows.Add()
                    Dim Row As Integer
                    Row = dgComposition.RowCount - 1
                    dgComposition.Item(0, Row).Value = txtComposition.Text
                    dgComposition.Item(1, Row).Value = txtCompno.Text
                End If
                ' Clears only the name box, so the next Enter starts a fresh pick; txtCompno keeps
                ' its last value.
                txtComposition.Text = ""
                SSQL = Nothing
            Else
                txtComposition.Focus()
            End If
        End If
        Dim Row1 As Integer
        Row1 = 0
    End Sub
    ''' <summary>
    ''' Follows the same path as the Enter handler, with no key check. There is also no Else branch,
    ''' so a rejected test leaves focus where it is.
    ''' </summary>
    Private Sub txtComposition_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtComposition.DoubleClick
        On Error Resume Next
        Dim Row As Integer
        Dim flag As Integer = 0
        If txtComposition.Text.Trim = "" Or SK_Strvalidate(txtComposition, txtCompno, "compno", "compname", "[comp]", PMS.G_Con, "") Then
            Dim SSQL As String = String.Empty
            SSQL = "select p.compname,p.compno from [comp] as p Order By p.compno"
            Call Sk_Selectionwindow(txtComposition, SSQL, "Composition", PMS.G_Con, txtComposition, 0)
            Call SK_Strvalidate(txtComposition, txtCompno, "compno", "compname", "[comp]", PMS.G_Con, "")
            Dim existVal As Integer
            With Me.dgComposition
                For existVal = 0 To .Rows.Count - 1
                    If Trim(.Item(0, existVal).Value.ToString.ToUpper) = Trim((txtComposition.Text).ToUpper) Then
                        flag = 1
                        Exit For
                    End If
                Next
            End With
            If flag = 1 Then
                MsgBox("Duplicate Composition Not Allowed ???", MsgBoxStyle.Information)
                txtComposition.Focus()
                Exit Sub
            End If
            If txtComposition.Text <> "" Then
                dgComposition.Rows.Add()
                Row = dgComposition.RowCount - 1
                dgComposition.Item(0, Row).Value = txtComposition.Text
                dgComposition.Item(1, Row).Value = txtCompno.Text
            End If
            txtComposition.Text = ""
            SSQL = Nothing
        End If
        Row = 0
    End Sub
    ''' <summary>
    ''' On Enter, the window opens when the box is empty or SK_SNamevalidate returns False for
    ''' taxname in taxplan. The list is limited to rows with applicablefor=1 and orderby=1.
    ''' </summary>
    Private Sub txtTaxSample_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtTaxSample.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            If txtTaxSample.Text.Trim = "" Or Not SK_SNamevalidate(txtTaxSample, "taxname", "taxplan", PMS.G_Con) Then
                Dim SSQL As String = String.Empty
                SSQL = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                Call Sk_Selectionwindow(txtTaxSample, SSQL, "Tax For Sample", PMS.G_Con, Chkdeemedexport, 0)
                SSQL = Nothing
            Else
                ' If the name is accepted, the window is skipped and input moves straight on to
                ' Text38.
                Text38.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Double-click applies the same test and query as the Enter handler, but does not move focus
    ''' when the name is accepted.
    ''' </summary>
    Private Sub txtTaxSample_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtTaxSample.DoubleClick
        On Error Resume Next
        If txtTaxSample.Text.Trim = "" Or Not SK_SNamevalidate(txtTaxSample, "taxname", "taxplan", PMS.G_Con) Then
            Dim SSQL As String = String.Empty
            SSQL = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call Sk_Selectionwindow(txtTaxSample, SSQL, "Tax For Sample", PMS.G_Con, Chkdeemedexport, 0)
            SSQL = Nothing
        End If
    End Sub
    ''' <summary>
    ''' On Enter, the window shows every godownname, with no filter, when the box is empty or the
    ''' name fails SK_SNamevalidate. A valid name moves focus to MaskEdBox1.
    ''' </summary>
    Private Sub txtGodown_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtGodown.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            If txtGodown.Text.Trim = "" Or Not SK_SNamevalidate(txtGodown, "godownname", "godown", PMS.G_Con) Then
                Dim SSQL As String = String.Empty
                SSQL = "select godownname from godown"
                Call Sk_Selectionwindow(txtGodown, SSQL, "Godown Name", PMS.G_Con, MaskEdBox1, 0)
                SSQL = Nothing
            Else
                MaskEdBox1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same test and unfiltered godown query as the Enter handler, without the focus move.
    ''' </summary>
    Private Sub txtGodown_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtGodown.DoubleClick
        On Error Resume Next
        If txtGodown.Text.Trim = "" Or Not SK_SNamevalidate(txtGodown, "godownname", "godown", PMS.G_Con) Then
            Dim SSQL As String = String.Empty
            SSQL = "select godownname from godown"
            Call Sk_Selectionwindow(txtGodown, SSQL, "Godown Name", PMS.G_Con, MaskEdBox1, 0)
            SSQL = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Reopens taxplan as a table-type DAO recordset into the shared PMS.Mytable70, replacing
    ''' whatever it held before. The Index must be set before Seek, which works only through an
    ''' index on this kind of recordset.
    ''' </summary>
    Private Sub combo11_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo11.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        invTyp = Combo11.Text.Trim
        ' A blank combo is accepted without a lookup.
        If invTyp = "" Then Exit Sub
        ' "=" asks for an exact key match on the trimmed text. NoMatch then tells whether any
        ' taxplan1 entry equals it.
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            ' Cancelling the Validating event keeps focus on the combo until a listed tax name is
            ' entered.
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    ''' <summary>
    ''' The same taxplan1 seek as Combo11's, applied to Combo20's trimmed text.
    ''' </summary>
    Private Sub Combo20_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo20.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        invTyp = Combo20.Text.Trim
        If invTyp = "" Then Exit Sub
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    ''' <summary>
    ''' The same taxplan1 seek as Combo11's, applied to Combo14's trimmed text.
    ''' </summary>
    Private Sub Combo14_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo14.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        invTyp = Combo14.Text.Trim
        If invTyp = "" Then Exit Sub
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    ''' <summary>
    ''' The same taxplan1 seek as Combo11's, applied to Combo21's trimmed text.
    ''' </summary>
    Private Sub Combo21_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo21.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        invTyp = Combo21.Text.Trim
        If invTyp = "" Then Exit Sub
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    Private Sub txtGodown_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtGodown.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        ' A True result from GodownValidTrue is treated as a rejection: the message is shown and
        ' validation is cancelled.
        Cancel = GodownValidTrue(txtGodown.Text)
        If Cancel Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        Cancel = False
    End Sub
    ''' <summary>
    ''' The same taxplan1 seek as Combo11's, applied to Combo16's trimmed text.
    ''' </summary>
    Private Sub Combo16_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo16.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        invTyp = Combo16.Text.Trim
        If invTyp = "" Then Exit Sub
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    Private Sub Combo5_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo5.Validating
        On Error Resume Next
        Dim taxRs As New ADODB.Recordset
        taxRs = New ADODB.Recordset
        Dim sqlState As Object
        Dim SSQL As String
        ' Single quotes are doubled so the name stays inside the SQL literal; for example, O'Brien
        ' becomes O''Brien. The match also requires applicablefor=2 and orderby=1.
        sqlState = "select taxname from taxplan where applicablefor=2 and taxname = '" & Replace(Combo5.Text, "'", "''") & "' and orderby = 1"
        ' A static cursor is used so RecordCount returns the real row count rather than -1.
        taxRs.Open(sqlState, PMS.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, -1)
        If taxRs.RecordCount > 0 Then
            ' Once the name is found in taxplan, the selection window opens only if
            ' SK_SNamevalidate rejects it. In either case dmAutoFillTaxFromPurchaseTax runs next.
            If Combo5.Text.Trim = "" Or Not SK_SNamevalidate(Combo5, "taxname", "taxplan", PMS.G_Con) Then
                SSQL = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                ' Combo7 is passed as the control that follows the purchase-tax pick.
                Call Sk_Selectionwindow(Combo5, SSQL, "Purchase Tax", PMS.G_Con, Combo7, 0)
                dmAutoFillTaxFromPurchaseTax()
                SSQL = Nothing
            Else
                dmAutoFillTaxFromPurchaseTax()
            End If
        Else
            ' When no row matches, a message is shown and Focus is called. eventArgs.Cancel is
            ' left unchanged here.
            MsgBox("Invalid Entry")
            Combo5.Focus()
        End If
        ' Because of On Error Resume Next, this line is still reached after a failed Open. Any
        ' error from Close is skipped as well.
        If IsNothing(taxRs) = False Then taxRs.Close()
    End Sub
    Private Sub Combo19_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo19.Validating
        On Error Resume Next
        Dim invTyp As String = String.Empty
        Dim OpenStr As String = String.Empty
        OpenStr = "taxplan"
        PMS.Mytable70 = PMS.Db.OpenRecordset(OpenStr, Dao.RecordsetTypeEnum.dbOpenTable)
        PMS.Mytable70.Index = "taxplan1"
        ' The text is not trimmed here, so a value with a trailing space, such as "X ", is sought
        ' exactly as typed.
        invTyp = Combo19.Text
        If invTyp = "" Then Exit Sub
        PMS.Mytable70.Seek("=", invTyp)
        If PMS.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        invTyp = Nothing
        OpenStr = Nothing
    End Sub
    ''' <summary>
    ''' This mirrors Combo5_Validating for sale tax (applicablefor=1), but calls no auto-fill.
    ''' Without On Error Resume Next, an error from Open or Close is raised to the caller of the
    ''' Validating event.
    ''' </summary>
    Private Sub Combo7_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo7.Validating
        Dim taxRs As New ADODB.Recordset
        taxRs = New ADODB.Recordset
        Dim sqlState As Object
        Dim SSQL As String
        sqlState = "select taxname from taxplan where applicablefor=1 and taxname = '" & Replace(Combo7.Text, "'", "''") & "' and orderby = 1"
        taxRs.Open(sqlState, PMS.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, -1)
        If taxRs.RecordCount > 0 Then
            If Combo7.Text.Trim = "" Or Not SK_SNamevalidate(Combo7, "taxname", "taxplan", PMS.G_Con) Then
                SSQL = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                ' Combo11 is passed as the control that follows the sale-tax pick.
                Call Sk_Selectionwindow(Combo7, SSQL, "Sale Tax", PMS.G_Con, Combo11, 0)
                SSQL = Nothing
            End If
        Else
            MsgBox("Invalid Entry")
            Combo7.Focus()
        End If
        If IsNothing(taxRs) = False Then taxRs.Close()
    End Sub
End Class
