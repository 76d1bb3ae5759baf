Option Strict Off
Option Explicit On

Partial Class Form4

    Private Sub lblSno_TextChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        ' The next series number is written into lblSno; the product number takes it.
        Text7.Text = lblSno.Text
    End Sub

    ' Sale tax left blank takes the sale plan (applicablefor=1) of the same percent as the purchase tax.
    Private Sub dmAutoFillTaxFromPurchaseTax()
        On Error Resume Next
        If Combo5.Text.Trim = "" Or Combo7.Text.Trim <> "" Then Exit Sub
        Using cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cmd As New OleDb.OleDbCommand("select b.taxname from taxplan a, taxplan b where a.taxname=? and a.orderby=1 and b.applicablefor=1 and b.orderby=1 and b.[percent]=a.[percent]", cn)
            cmd.Parameters.AddWithValue("?", Combo5.Text.Trim)
            Dim r As Object = cmd.ExecuteScalar()
            If Not IsDBNull(r) AndAlso r IsNot Nothing Then Combo7.Text = r.ToString
        End Using
    End Sub

    ' 0 = ask how the net rate is found, 3 = ask once on entering the net rate, else calculate.
    Private Function dmGetPurchaseRateCalMode() As Integer
        Return Val(GetSetting("PMS", "Product", "PurchaseRateCalMode", "0"))
    End Function

    Private Sub dmPromptProductNetRateCalculationChoice()
        On Error Resume Next
        If dmText22PromptInProgress Then Exit Sub
        dmText22PromptInProgress = True
        Dim r As MsgBoxResult = MsgBox("Calculate Net Rate from Purchase Rate, Scheme, Discount and Tax ?" & vbCr & "(Cancel: do not ask again in this window)", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
        If r = MsgBoxResult.Yes Then dmRunPurchaseRateCalByMode()
        If r = MsgBoxResult.Cancel Then dmSkipProductNetRateChoiceForThisOpen = True
        dmText22PromptInProgress = False
    End Sub

    Private Sub dmPromptMode2NetRateOnFocus()
        On Error Resume Next
        If dmText22PromptInProgress Or dmMode2NetRtPromptHandled Then Exit Sub
        dmText22PromptInProgress = True
        dmMode2NetRtPromptHandled = True
        If MsgBox("Calculate Net Rate ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then dmRunPurchaseRateCalByMode()
        dmText22PromptInProgress = False
    End Sub

    Private Sub dmRunPurchaseRateCalByMode()
        On Error Resume Next
        Dim tax As String = CmbToutTax.Text
        Dim nr As Double = SK_ModProdStockOpening.Sk_GetProdStockOpNetRatePmsw(Val(Text20.Text), Val(Text23.Text), tax, Val(Text45.Text), Val(Text24.Text), Val(Text28.Text), Text44.Text, Val(Text7.Text))
        If nr > 0 Then Text22.Text = nr
    End Sub

    Private Sub dmPrepareCloseWithoutValidation()
        dmIsClosingProduct = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
    End Sub

    Private Sub dmRunProductCloseCleanup()
        On Error Resume Next
        If dmCloseCleanupDone Then Exit Sub
        dmCloseCleanupDone = True
        Timer1.Enabled = False
        pnlProductSearch.Visible = False
        dmReleaseProductFormDbLocks()
    End Sub

    Private Sub dmCloseProductFormNow()
        On Error Resume Next
        dmPrepareCloseWithoutValidation()
        Me.Close()
    End Sub

End Class
