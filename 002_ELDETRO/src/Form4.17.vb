' Adds event handlers to the partial Form4 for tax lookups, an e-commerce product button and an
' online-display checkbox. When either tax combo is entered while blank, a selection window lists
' tax names from taxplan: purchase tax uses applicablefor 2 and sale tax uses applicablefor 1, and
' each call also passes the next combo. The product button hands the shared connections to a Main
' instance, then shows the product form locked to Text7's item.
Imports System.Data.SqlClient
Imports PmsMarqueeNet4V2.MarqueeCode
Imports PmsCommonNet4v2
Imports ADODB
Partial Class Form4
    Inherits System.Windows.Forms.Form

#Region "Event Declaration"
    Public WithEvents BtnEcommerPrd As System.Windows.Forms.Button
    Public WithEvents chkViewOnly As System.Windows.Forms.CheckBox
#End Region

#Region "Event Codes"

#Region "Combo Enter"
    Private Sub Combo19_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo19.Enter
        ' Any error jumps to the empty ERR1 label, so a failed lookup just leaves the handler with
        ' no message.
        On Error GoTo ERR1
        Dim mitm As String = String.Empty

        ' Only a blank combo triggers the lookup, so re-entering a filled one opens no window.
        If Combo19.Text.Trim = "" Then

            mitm = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            Call SK_Selectionwindow(Combo19, mitm, "Purchase Tax(I)", G_Con, Combo16, 0)
            mitm = Nothing
        End If
        Exit Sub
ERR1:
    End Sub
    Private Sub Combo16_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo16.Enter
        On Error GoTo ERR1
        Dim mitm As String = String.Empty
        If Combo16.Text.Trim = "" Then
            mitm = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call SK_Selectionwindow(Combo16, mitm, "Sale Tax(I)", G_Con, Combo20, 0)
            mitm = Nothing
        End If
        Exit Sub
ERR1:
    End Sub

#End Region

#Region "BtnEcommerPrd_Click"
    Private Sub BtnEcommerPrd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnEcommerPrd.Click
        On Error Resume Next
        Dim MDIForm1 As New PmsConversionNet4.Main
        MDIForm1.G_conJK = G_Con
        MDIForm1.Set_ADOStrcnn = ADOStrcnn
        MDIForm1.Mytable328JK = Mytable328
        Dim FrmItemMaster As New PmsConversionNet4.ECommerceProduct
        FrmItemMaster.prdid.Text = Text7.Text
        ' Disabling prdid keeps the product form tied to the item passed in from Text7.
        FrmItemMaster.prdid.Enabled = False
        SK_MasterForm(BtnEcommerPrd, FrmItemMaster, 1)
    End Sub
#End Region

#Region "CheckChanged"
    Private Sub chkShowOnline_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowOnline.CheckedChanged
        ' chkViewOnly is shown only while chkShowOnline is checked.
        If chkShowOnline.Checked = True Then
            chkViewOnly.Visible = True
        Else
            chkViewOnly.Visible = False
        End If
    End Sub
#End Region

#End Region
End Class
