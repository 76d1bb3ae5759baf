' Runs part of an SMS settings form: a party picker grid (DataGridView6) collects mobile numbers
' into txtPMobileNos, a button tidies that list, and a type box (Text23) with a dependent
' invoice-type box (TxtInvoiceType) sets which filter controls appear. Ticked grid rows, or the
' current row if none qualify, give up to three phone columns chosen by ChecPhone1..3, and the
' result is inserted at the caret in txtPMobileNos. Escape, Enter on the grid and Button5 all
' close the picker panel fl3 the same way. Both type boxes offer comma-separated option lists
' through Sk_ModSelection.Sk_SelectionwindowTx and clear the dg grid, so earlier results never
' stay on screen under a changed type.
Option Explicit On
Imports PmsGuidSourceNet4v2
Imports System.ComponentModel
Imports AxMSHierarchicalFlexGridLib
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports DateFormatDll


Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them; the invoice-type label
    ''' and box are visible only while the SMS type is INVOICE BULK SMS.
    ''' </summary>
    Public WithEvents TxtInvoiceType As TextBox
    Public WithEvents Check3 As CheckBox
    Public WithEvents Text23 As TextBox
    Public WithEvents LblInvoicetype As Label
    Public WithEvents Command10 As Button

    ''' <summary>
    ''' Keyboard control of the picker grid: Space toggles the tick in column 0 of the current row,
    ''' F3 ticks or clears every row, Escape closes the picker, and Enter gathers numbers. On Error
    ''' Resume Next makes any failure, such as having no current cell, skip silently to the next
    ''' statement.
    ''' </summary>
    Private Sub DataGridView6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView6.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Space Then
            ' Column 0 holds the tick; any value that is not True is treated as unticked and
            ' becomes True.
            If DataGridView6.Item(0, DataGridView6.CurrentCell.RowIndex).Value = True Then
                DataGridView6.Item(0, DataGridView6.CurrentCell.RowIndex).Value = False
            Else
                DataGridView6.Item(0, DataGridView6.CurrentCell.RowIndex).Value = True
            End If
        End If
        If e.KeyCode = Keys.Escape Then
            LLabInsertParty.Image = My.Resources.sms_plus

            fl3.Visible = False

            If txtPMobileNos.Visible = True Then
                txtPMobileNos.Focus()
            End If
        End If


        ' Plain F3 ticks all rows; F3 with Shift or Alt held clears them all.
        If e.KeyCode = Keys.F3 And e.Shift = False And e.Alt = False Then
            For r As Integer = 0 To DataGridView6.RowCount - 1
                DataGridView6.Item(0, r).Value = True
            Next
        ElseIf e.KeyCode = Keys.F3 And (e.Shift = True Or e.Alt = True) Then
            For r As Integer = 0 To DataGridView6.RowCount - 1
                DataGridView6.Item(0, r).Value = False
            Next
        End If


        ' Enter builds a comma-and-space separated list from the ticked rows, then hands it to
        ' txtPMobileNos and closes the picker.
        If e.KeyCode = Keys.Enter Then
            Dim mob As String = String.Empty
            For r As Integer = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(0, r).Value = True Then
                    ' Columns 2, 3 and 4 are read only when ChecPhone1, ChecPhone2 or ChecPhone3
                    ' is checked. A value counts only if its trimmed text is exactly 10
                    ' characters, but the untrimmed text is what gets appended. Example: two
                    ' ticked rows with column 2 values 9876543210 and 12345, and ChecPhone1
                    ' checked, give just 9876543210.
                    If ChecPhone1.Checked = True Then
                        ' The empty test only decides whether a separator goes first, so the list
                        ' never starts with a comma.
                        If mob = "" Then
                            If IsDBNull(DataGridView6.Item(2, r).Value) = False Then
                                If DataGridView6.Item(2, r).Value.ToString.Trim <> "" And DataGridView6.Item(2, r).Value.ToString.Trim.Length = 10 Then
                                    mob = DataGridView6.Item(2, r).Value.ToString
                                End If
                            End If
                        Else
                            If IsDBNull(DataGridView6.Item(2, r).Value) = False Then
                                If DataGridView6.Item(2, r).Value.ToString.Trim <> "" And DataGridView6.Item(2, r).Value.ToString.Trim.Length = 10 Then
                                    mob = mob & ", " & DataGridView6.Item(2, r).Value.ToString
                                End If
                            End If
                        End If
                    End If
                    If ChecPhone2.Checked = True Then
                        If mob = "" Then
                            If IsDBNull(DataGridView6.Item(3, r).Value) = False Then
                                If DataGridView6.Item(3, r).Value.ToString.Trim <> "" And DataGridView6.Item(3, r).Value.ToString.Trim.Length = 10 Then
                                    mob = DataGridView6.Item(3, r).Value.ToString
                                End If
                            End If
                        Else
                            If IsDBNull(DataGridView6.Item(3, r).Value) = False Then
                                If DataGridView6.Item(3, r).Value.ToString.Trim <> "" And DataGridView6.Item(3, r).Value.ToString.Trim.Length = 10 Then
                                    mob = mob & ", " & DataGridView6.Item(3, r).Value.ToString
                                End If
                            End If
                        End If
                    End If
                    If ChecPhone3.Checked = True Then
                        If mob = "" Then
                            If IsDBNull(DataGridView6.Item(4, r).Value) = False Then
                                If DataGridView6.Item(4, r).Value.ToString.Trim <> "" And DataGridView6.Item(4, r).Value.ToString.Trim.Length = 10 Then
                                    mob = DataGridView6.Item(4, r).Value.ToString
                                End If
                            End If
                        Else
                            If IsDBNull(DataGridView6.Item(4, r).Value) = False Then
                                If DataGridView6.Item(4, r).Value.ToString.Trim <> "" And DataGridView6.Item(4, r).Value.ToString.Trim.Length = 10 Then
                                    mob = mob & ", " & DataGridView6.Item(4, r).Value.ToString
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' When no ticked row produced a valid number, the same column rules are applied to the
            ' current row alone, so pressing Enter on one row works without ticking it.
            If mob = "" Then
                Dim o As Object = DataGridView6.CurrentCell.RowIndex
                If ChecPhone1.Checked = True Then
                    If mob = "" Then
                        If IsDBNull(DataGridView6.Item(2, o).Value) = False Then
                            If DataGridView6.Item(2, o).Value.ToString.Trim <> "" And DataGridView6.Item(2, o).Value.ToString.Trim.Length = 10 Then
                                mob = DataGridView6.Item(2, o).Value.ToString

                            End If
                        End If
                    Else
                        If IsDBNull(DataGridView6.Item(2, o).Value) = False Then
                            If DataGridView6.Item(2, o).Value.ToString.Trim <> "" And DataGridView6.Item(2, o).Value.ToString.Trim.Length = 10 Then
                                mob = mob & ", " & DataGridView6.Item(2, o).Value.ToString
                            End If
                        End If
                    End If
                End If
                If ChecPhone2.Checked = True Then
                    If mob = "" Then
                        If IsDBNull(DataGridView6.Item(3, o).Value) = False Then
                            If DataGridView6.Item(3, o).Value.ToString.Trim <> "" And DataGridView6.Item(3, o).Value.ToString.Trim.Length = 10 Then
                                mob = DataGridView6.Item(3, o).Value.ToString
                            End If
                        End If
                    Else
                        If IsDBNull(DataGridView6.Item(3, o).Value) = False Then
                            If DataGridView6.Item(3, o).Value.ToString.Trim <> "" And DataGridView6.Item(3, o).Value.ToString.Trim.Length = 10 Then
                                mob = mob & ", " & DataGridView6.Item(3, o).Value.ToString
                            End If
                        End If
                    End If
                End If


                If ChecPhone3.Checked = True Then
                    If mob = "" Then
                        If IsDBNull(DataGridView6.Item(4, o).Value) = False Then
                            If DataGridView6.Item(4, o).Value.ToString.Trim <> "" And DataGridView6.Item(4, o).Value.ToString.Trim.Length = 10 Then
                                mob = DataGridView6.Item(4, o).Value.ToString
                            End If
                        End If
                    Else
                        If IsDBNull(DataGridView6.Item(4, o).Value) = False Then
                            If DataGridView6.Item(4, o).Value.ToString.Trim <> "" And DataGridView6.Item(4, o).Value.ToString.Trim.Length = 10 Then
                                mob = mob & ", " & DataGridView6.Item(4, o).Value.ToString
                            End If
                        End If
                    End If
                End If
            End If

            ' The numbers replace any selection at the caret in txtPMobileNos. The separator
            ' depends on how the whole text ends, not on the caret position. Example: text ending
            ' in "9876543210," gets " " plus the list, while empty text (or only line breaks) gets
            ' the list alone.
            If mob <> "" Then
                Dim mob1 As String = mob
                If txtPMobileNos.Text.Replace(ControlChars.CrLf, "").Trim.Length > 0 Then
                    If txtPMobileNos.Text.EndsWith(", ") Then
                        txtPMobileNos.SelectedText = mob1
                    ElseIf txtPMobileNos.Text.EndsWith(",") Then
                        txtPMobileNos.SelectedText = " " & mob1
                    Else
                        txtPMobileNos.SelectedText = ", " & mob1
                    End If
                Else
                    txtPMobileNos.SelectedText = mob1
                End If
                txtPMobileNos.Focus()

            End If

            ' Closing the picker matches the Escape branch and Button5: reset the icon, hide fl3,
            ' and return focus to the number box.
            LLabInsertParty.Image = My.Resources.sms_plus

            fl3.Visible = False


            If txtPMobileNos.Visible = True Then
                txtPMobileNos.Focus()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Mouse ticking is limited to cells in column 0; clicks on headers or other columns change
    ''' nothing.
    ''' </summary>
    Private Sub DataGridView6_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView6.MouseClick
        Dim ht As DataGridView.HitTestInfo = DataGridView6.HitTest(e.X, e.Y)
        If ht.Type = DataGridViewHitTestType.Cell Then
            If ht.ColumnIndex = 0 Then
                If DataGridView6.Item(0, ht.RowIndex).Value = True Then
                    DataGridView6.Item(0, ht.RowIndex).Value = False
                Else
                    DataGridView6.Item(0, ht.RowIndex).Value = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the number box into one de-duplicated, comma-and-space separated list. It does
    ''' not check number lengths.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        On Error Resume Next
        ' Line breaks become commas first so that multi-line input splits like comma input.
        txtPMobileNos.Text = Replace(txtPMobileNos.Text, ControlChars.CrLf, ",")
        ' Spaces are turned into commas so "a, b" and "a b" both split; ",," is collapsed once, so
        ' runs of three commas still leave empty entries. Example: "111, 222" plus a line break
        ' and "111" becomes "111,222,111", splits into three items, and Distinct leaves 111 and
        ' 222.
        Dim arrMObilenos() As String = Split(Replace(Replace(Replace(txtPMobileNos.Text, ", ", ","), " ", ","), ",,", ","), ",")
        txtPMobileNos.Clear()
        txtPMobileNos.Text = String.Join(", ", arrMObilenos.Distinct)
        ' Empty entries join as ", ,", which this collapses. Example: "111,,,222" joins as "111, ,
        ' 222" and becomes "111, 222".
        txtPMobileNos.Text = Replace(txtPMobileNos.Text, ", ,", ",")
        ' A trailing empty entry leaves ", " at the end (input "111," gives "111, "), which is cut
        ' off here.
        If txtPMobileNos.Text.EndsWith(", ") Then
            txtPMobileNos.Text = txtPMobileNos.Text.Remove(txtPMobileNos.Text.Length - 2, 2)
        End If
    End Sub


    ''' <summary>
    ''' Cancels the picker without inserting numbers, using the same close steps as Escape.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        On Error Resume Next
        LLabInsertParty.Image = My.Resources.sms_plus

        fl3.Visible = False

        If txtPMobileNos.Visible = True Then
            txtPMobileNos.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Choosing the plain message option hides the special SMS panel and shows the compose panel.
    ''' Unchecking only hides compose and does not bring the special panel back.
    ''' </summary>
    Private Sub RadMSG_CheckedChanged(sender As Object, e As EventArgs) Handles RadMSG.CheckedChanged
        If RadMSG.Checked = True Then
            PanSpecialsms.Visible = False
            pnlCompose.Visible = True
            txtPMobileNos.Focus()
        Else
            pnlCompose.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rejects any non-empty SMS type that is not one of the five known names, compared
    ''' case-insensitively after trimming. It shows a message and cancels validation, so focus stays
    ''' in Text23. MESSAGES is accepted here even though the selection list does not offer it.
    ''' </summary>
    Private Sub Text23_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next

        Dim str As String = String.Empty
        str = Text23.Text
        If str <> "" Then
            str = Text23.Text.Trim.ToUpper
            If str.ToUpper = "SALES OUTSTANDING" Then Exit Sub
            If str.ToUpper = "DWM STATUS" Then Exit Sub
            If str.ToUpper = "MESSAGES" Then Exit Sub
            If str.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then Exit Sub
            If str.ToUpper = "INVOICE BULK SMS" Then Exit Sub
            ' Reached when the text was only whitespace: the untrimmed text passed the empty test
            ' but trims to nothing, and that is accepted.
            If str = "" Then Exit Sub
            MsgBox("Invalid Entry")
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Lower-case letters a to z are upper-cased as typed, so the case-sensitive comparisons below
    ''' match typed names. Example: typing "dwm status" stores "DWM STATUS".
    ''' </summary>
    Private Sub Text23_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next

        Dim str As String = String.Empty
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString.ToUpper
        End If
        ' Enter first clears the dg grid. An exact type name then goes on through KeyF; anything
        ' else opens the type list.
        If Asc(e.KeyChar) = 13 Then
            dg.Rows = 0
            dg.Cols = 0
            If Text23.Text.Trim <> "SALES OUTSTANDING" And Text23.Text.Trim <> "DWM STATUS" And Text23.Text.Trim <> "MESSAGES" And Text23.Text.Trim <> "SALEINVOICEWISE OUTSTANDING" And Text23.Text.Trim <> "INVOICE BULK SMS" Then
                str = "SALES OUTSTANDING,DWM STATUS,SALEINVOICEWISE OUTSTANDING,INVOICE BULK SMS"
                If Text23.Text = "INVOICE BULK SMS" Then
                    ' The fourth argument is the control passed on after the choice:
                    ' TxtInvoiceType for invoice bulk SMS, otherwise Check3.
                    Sk_ModSelection.Sk_SelectionwindowTx(Text23, str, "SMS TYPES ", TxtInvoiceType)
                Else
                    Sk_ModSelection.Sk_SelectionwindowTx(Text23, str, "SMS TYPES ", Check3)
                End If
                ' The layout follows the type that was chosen. MESSAGES leaves it untouched.
                ' INVOICE BULK SMS shows the invoice-type controls and shifts Check3 and Command10
                ' right to x 548 and 649. Any other type hides those controls and moves the pair
                ' back to x 302 and 403.
                If Text23.Text = "MESSAGES" Then
                Else
                    If Text23.Text = "INVOICE BULK SMS" Then

                        LblInvoicetype.Visible = True
                        TxtInvoiceType.Visible = True
                        Check3.Location = New Point(548, 12)
                        Command10.Location = New Point(649, 11)
                        Check3.Visible = True
                        Command10.Visible = True

                        TxtInvoiceType.Focus()
                    Else
                        Check3.Visible = True
                        Command10.Visible = True

                        LblInvoicetype.Visible = False
                        TxtInvoiceType.Visible = False
                        Check3.Location = New Point(302, 12)
                        Command10.Location = New Point(403, 11)

                        Check3.Focus()
                    End If
                End If
            Else
                KeyF(e)
            End If


        End If
        str = Nothing
    End Sub

    ''' <summary>
    ''' Key-down handling is forwarded to the shared Keyb routine.
    ''' </summary>
    Private Sub Text23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next

        Keyb(e)
    End Sub

    ''' <summary>
    ''' Selecting all on entry lets a new typed type replace the old text.
    ''' </summary>
    Private Sub Text23_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text23.Enter
        On Error Resume Next

        Text23.SelectAll()
    End Sub

    ''' <summary>
    ''' Double-click always opens the type list, even when the text is already valid, then applies
    ''' the same layout rules as Enter. Here dg is cleared after the list closes rather than before
    ''' it opens.
    ''' </summary>
    Private Sub Text23_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text23.DoubleClick
        On Error Resume Next

        Dim str As String = String.Empty
        str = "SALES OUTSTANDING,DWM STATUS,SALEINVOICEWISE OUTSTANDING,INVOICE BULK SMS"
        If Text23.Text = "INVOICE BULK SMS" Then
            Sk_ModSelection.Sk_SelectionwindowTx(Text23, str, "SMS TYPES ", TxtInvoiceType)
        Else
            Sk_ModSelection.Sk_SelectionwindowTx(Text23, str, "SMS TYPES ", Check3)
        End If
        If Text23.Text = "MESSAGES" Then
        Else
            If Text23.Text = "INVOICE BULK SMS" Then
                LblInvoicetype.Visible = True
                TxtInvoiceType.Visible = True
                Check3.Location = New Point(548, 11)
                Command10.Location = New Point(649, 11)
                Check3.Visible = True
                Command10.Visible = True

                TxtInvoiceType.Focus()
            Else
                Check3.Visible = True
                Command10.Visible = True
                LblInvoicetype.Visible = False
                TxtInvoiceType.Visible = False
                Check3.Location = New Point(302, 11)
                Command10.Location = New Point(403, 11)

                Check3.Focus()
            End If
        End If
        dg.Rows = 0
        dg.Cols = 0
        str = Nothing
    End Sub

    ''' <summary>
    ''' Check3 forwards key-down to Keyb and key-press to KeyF, like the type box.
    ''' </summary>
    Private Sub Check3_KeyDown(sender As Object, e As KeyEventArgs) Handles Check3.KeyDown
        On Error Resume Next

        Keyb(e)
    End Sub

    Private Sub Check3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Check3.KeyPress
        On Error Resume Next

        KeyF(e)
    End Sub

    ''' <summary>
    ''' Double-click always offers the invoice-type list; after a choice the next control is Check3.
    ''' </summary>
    Private Sub TxtInvoiceType_DoubleClick(sender As Object, e As EventArgs) Handles TxtInvoiceType.DoubleClick
        On Error Resume Next

        Dim str As String = String.Empty
        str = "SALE,TOUT,MONEY RECIEPT,VOUCHER,EMI ALERT"
        Sk_ModSelection.Sk_SelectionwindowTx(TxtInvoiceType, str, "INVOICE TYPES ", Check3)
        dg.Rows = 0
        dg.Cols = 0
        str = Nothing
    End Sub

    Private Sub TxtInvoiceType_Enter(sender As Object, e As EventArgs) Handles TxtInvoiceType.Enter
        On Error Resume Next

        TxtInvoiceType.SelectAll()
    End Sub

    ''' <summary>
    ''' On Enter, SALE, TOUT, MONEY RECIEPT and VOUCHER are taken as typed and passed to KeyF, and
    ''' any other text opens the invoice-type list. There is no upper-casing here, unlike Text23, so
    ''' typing "sale" opens the list.
    ''' </summary>
    Private Sub TxtInvoiceType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtInvoiceType.KeyPress
        On Error Resume Next

        Dim str As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            dg.Rows = 0
            dg.Cols = 0
            If TxtInvoiceType.Text.Trim <> "SALE" And TxtInvoiceType.Text.Trim <> "TOUT" And TxtInvoiceType.Text.Trim <> "MONEY RECIEPT" And TxtInvoiceType.Text.Trim <> "VOUCHER" Then
                str = "SALE,TOUT,MONEY RECIEPT,VOUCHER,EMI ALERT"
                Sk_ModSelection.Sk_SelectionwindowTx(TxtInvoiceType, str, "INVOICE TYPES ", Check3)
            Else
                KeyF(e)
            End If
        End If
        str = Nothing
    End Sub



End Class
