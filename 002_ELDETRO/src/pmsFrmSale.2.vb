' Runs the sale invoice form's lifecycle and its invoice-number box: it loads lookup tables and
' prepares the form, reserves a number when Escape is pressed, and releases the sale when the form
' closes. Load fills the data tables, starts the sale session and seeds the first grid row. Focus
' then moves from the number box to the party fields. Closing asks for confirmation through
' CheckBox1 and, on yes, rejects the sale under this window's handle. Every handler runs under On
' Error Resume Next, so a failing step is skipped and the next still runs.
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO.Path
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtGross As System.Windows.Forms.Label
    Public WithEvents lblItemRowNo As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Txtno As System.Windows.Forms.TextBox
    Public WithEvents txtSeriesName As System.Windows.Forms.TextBox
    Public WithEvents TxtPname As System.Windows.Forms.TextBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents Mskdate As System.Windows.Forms.MaskedTextBox
    Public WithEvents TxtGrid As System.Windows.Forms.TextBox
    Public WithEvents BtnReject As System.Windows.Forms.Button
    Public WithEvents BtnAccept As System.Windows.Forms.Button


    ''23/08/08


    Private Sub Sk_FrmSale_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Anything other than True from the unload prompt falls to the Else branch, which keeps
        ' the form open and skips the reject calls.
        If Sk_Mod_Req_Globalfunction.SK_UnloadForm(Me.CheckBox1, "Reject ???") = True Then

            '23/08/08
            pmsCommon.SK_CheckMultiStrSno_Sql(Me.Txtno, TextBox1, "Invno", "Invdate", "Sale")
            '23/08/08

            pmsModSale.pmsessgbSaleR.JK_RejectSale(Me.Txtno.Text, Me.txtSeriesName.Text, CStr(Me.Handle.ToInt32), 1, "")

            pmsModSale.asRejectSaleForm(Me)

        Else
            e.Cancel = True
        End If
    End Sub


    Private Sub Sk_FrmSale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' Form-level key presses go to the shared reject check, which uses CheckBox1 like the
        ' closing prompt.
        pmsCommon.RejectValidate_Sql(e, Me.CheckBox1)
    End Sub

    Private Sub Sk_FrmSale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next

        pmsLoadSaleInvoiceDataTable(False)
        pmsLoadPartyListDataTable(False)
        pmsLoadSalesPersonListDataTable(False)
        pmsLoadProductListDataTable(False)
        pmsTBL_TAXPLAN()

        ' The window handle is shown as this form's ID; closing passes the handle again, as a
        ' string, to reject the sale.
        lblWindowID.Text = Handle.ToInt64.ToString()


        ' The sale session is started with the connection and login values before the form is
        ' prepared.
        pmsessgbSaleR.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        pmsModSale.Sk_PrepareSaleForm(Me)

        Txtno.TabStop = False : Mskdate.TabStop = False : BtnReject.CausesValidation = False

        ' 23/08/08
        t1 = Now
        ' 23/08/08

        If dg.Rows.Count = 0 Then
            ' An empty grid gets one row, so RowCount is 1 and cell 19 receives 1; an existing
            ' grid gets "1" directly, so the first row's serial is 1 either way.
            dg.Rows.Add(1)
            dg.Rows(0).Cells(19).Value = dg.RowCount
        Else
            dg.Rows(0).Cells(19).Value = "1"
        End If


        dg.Rows(0).Cells(0).Value = ""

        asShowHideObjects()
    End Sub

    Private Sub TxtNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo.GotFocus
        On Error Resume Next
        Txtno.SelectAll()

        ' The floating grid editor is hidden while the number box has focus.
        TxtGrid.Visible = False

        asSetTooTip(sender)
    End Sub

    Private Sub TxtNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo.KeyDown
        On Error Resume Next

        Dim msg As String = String.Empty


        If e.KeyCode = System.Windows.Forms.Keys.Escape Then

            ' Escape first checks that no one else holds this number; msg receives the holder's
            ' name for the message.
            If Sk_MultiStrNoCreatable_Sql(Txtno, "Invno", "Invdate", "Sale", msg) = False Then

                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & msg & " ???", MsgBoxStyle.Information)
                Txtno.Focus()
                Exit Sub
            End If

            '23/08/08
            If SK_SavemultiStrSno_Sql(Txtno, "Invno", "Sale") = True Then
                '23/08/08

                If CheckBox2.Checked = True Then
                    ' CheckBox2 asks for a fresh serial once, and clearing it stops a repeat on
                    ' the next Escape.
                    Sk_GetSaleSno(Me)
                    CheckBox2.Checked = False
                End If


                ' Focus goes to TxtThrough when it is shown, otherwise straight to the party name.
                If TxtThrough.Visible = True Then
                    TxtThrough.Focus()
                Else
                    Me.TxtPname.Focus()
                End If

            End If

        End If

        If e.KeyCode = System.Windows.Forms.Keys.Insert Then

            ' Insert resets the date to today only in modify mode, written as dd/MM/yyyy.
            If Me.BtnAccept.Text = "&Modify" Then
                Me.Mskdate.Text = Format(DateTime.Now, "dd/MM/yyyy")
            End If
        End If
    End Sub

    Private Sub TxtNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNo.KeyPress
        On Error Resume Next

        ' Each key press passes the serial-number check with CheckBox2 and then the date-format
        ' key handler.
        SK_SerialNoValidate_Sql(e, Me.CheckBox2)

        DateFormatDll.Module1.KeyF(e)

    End Sub

End Class
