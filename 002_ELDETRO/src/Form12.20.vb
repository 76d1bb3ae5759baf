' Handles events for a form that shares state with the rest of the program through module-level
' flags and sms fields. The confirm button turns the display flags on and asks for confirmation
' using the caption of Command3. On OK it passes Text6 to the credit rejection call and closes the
' form. Closing resets the listed shared flags and fields to their defaults, and typing a product
' number into Text45 fills the unit and pack labels from the Product table.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6


Imports System.Data.Odbc
Imports Newtonsoft.Json
Imports pmsSmEss
Imports System.Security.Cryptography
Imports DateFormatDll




Partial Friend Class Form12
    Inherits System.Windows.Forms.Form







    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With Resume Next, a failure anywhere, including inside JK_RejectAll, is skipped and the
        ' following lines still run.
        On Error Resume Next
        Dim S As String = String.Empty
        Dim S1 As String = String.Empty


        Showpcode = True
        ShowStatus = True
        ShowProd = True
        showTaxplan = True
        showTaxplan = True
        ShowBillseries = True
        ShowSalesPer = True
        ShowSalesPerBill = True

        Dim Ans As MsgBoxResult
        Dim icon1 As MsgBoxStyle
        icon1 = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
        S = Command3.Text.Trim
        ' Mid from position 2 drops the caption's first character, so a caption such as "&Reject"
        ' shows as "    Reject !!!" followed by a line asking to close the window.
        S1 = Space(4) & Mid(S, 2, S.Length) & " !!! " & vbCr & "Close This Window."
        Ans = MsgBox(S1, icon1)
        ' On Cancel, JK_RejectAll is not called and the form stays open.
        If Ans = MsgBoxResult.Ok Then


            ' Sends Text6 with the "credit" type and the form's window handle as a 32-bit integer.
            pmsessgballCredit.JK_RejectAll(Text6.Text, "credit", Me.Handle.ToInt32, 1, Nothing)


            Me.Close()
        End If
        S = Nothing
        S1 = Nothing
        Ans = Nothing
        icon1 = Nothing

    End Sub


    Private Sub Form12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Only plain F1 opens help; Ctrl+F1 falls through and does nothing here.
        If e.Control = False And e.KeyCode = Keys.F1 Then
            ShowCurrentHelp(Me)
            Exit Sub
        End If

    End Sub


    Private Sub txtSalesPerBill_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSalesPerBill.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub


    Private Sub Form12_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next


        ' Assigning Nothing resets each variable to its type's default: False for the Show flags,
        ' 0 for counts, and Nothing for strings and objects. The form that next reads them then
        ' sees no values left from this session, and GC.Collect forces a collection once these
        ' references are dropped.
        DrpCm = Nothing
        Showpcode = Nothing
        ShowProd = Nothing
        ShowStatus = Nothing
        showTaxplan = Nothing
        ShowGodown = Nothing
        ShowBillseries = Nothing
        prdFlag = Nothing

        ShowSalesPer = Nothing
        ShowSalesPerBill = Nothing

        P_PrdCount = Nothing
        KCount = Nothing


        smsInvoiceNo = Nothing
        smsInvoiceDate = Nothing
        smsInvoiceTime = Nothing
        smsPayModeDate = Nothing
        smsPayModeTime = Nothing
        smsCashCredit = Nothing
        smsNOItem = Nothing
        smsGross = Nothing
        smsAmount = Nothing
        smsTaxAmt = Nothing
        smsDiscAmount = Nothing
        smsInvoiceType = Nothing
        smsPaidAmt = Nothing
        smsBalanceAmt = Nothing
        smsPartyName = Nothing
        smsPartyCode = Nothing
        smsPPhone1 = Nothing
        smsPPhone2 = Nothing
        smsPPhone3 = Nothing
        smsPAdd1 = Nothing
        smsPAdd2 = Nothing
        smsPAdd3 = Nothing
        smsPCity = Nothing
        smsPState = Nothing
        smsPBSTNo = Nothing
        smsPCSTNo = Nothing
        smsPContactPerson = Nothing
        smsPFax = Nothing
        smsPEmail = Nothing
        smsPDLNo = Nothing
        smsPPinCode = Nothing
        smsEntryName = Nothing
        smsPayBank = Nothing
        smsPayModeNo = Nothing
        smsPaybleAt = Nothing
        smsCHDDNo = Nothing
        smsCHDDClearDate = Nothing
        smsPayMode = Nothing
        smsCHDDDate = Nothing


        Mtableparty = Nothing
        Mtablecompany = Nothing

        Ps_code = Nothing
        cs_code = Nothing
        PopupMenuFrm1 = Nothing
        P_Cl = Nothing
        GC.Collect()

    End Sub


    Private Sub Text45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text45.TextChanged
        On Error Resume Next
        Dim Sqlstr As String = String.Empty
        Dim DtProdDetails As New DataTable
        Dim PnoValue As Long
        If Text45.Text.Trim.Length > 0 Then
            ' If the text is not a whole number, such as "12a", no query runs. The new table stays
            ' empty and the labels keep their earlier values.
            If Long.TryParse(Text45.Text.Trim, PnoValue) Then
                Sqlstr = "Select unit,pack1,pack2 from Product where Pno1=" & PnoValue
                DtProdDetails = pmsFillDataTable(Sqlstr, ADOStrcnn)
            End If
            If DtProdDetails.Rows.Count > 0 Then
                lblUnitNo.Text = DtProdDetails.Rows(0).Item("unit").ToString
                ' Str turns each value into a number string with a leading space for positives,
                ' which the trims remove. For pack1 6 and pack2 10 this gives "6 X 10".
                lblpack.Text = LTrim(RTrim(Str(DtProdDetails.Rows(0).Item("pack1").ToString))) & " X " & LTrim(RTrim(Str(DtProdDetails.Rows(0).Item("pack2").ToString)))
            End If
            Sqlstr = Nothing
            ' Releases the lookup table; an empty Text45 skips this whole block and leaves the
            ' labels unchanged.
            DtProdDetails.Clear()
            DtProdDetails.Dispose()
        End If
    End Sub

End Class
