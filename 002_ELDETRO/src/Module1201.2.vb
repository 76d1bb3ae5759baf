' Copies five rate values (mrp, purchase, sale, trade, inst) from a late-bound form's text boxes
' into the product record found by the item code in the product box's AccessibleDescription.
Imports System.Data.OleDb
Imports System.Reflection
Imports logManager
Imports xlibrary
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports pms
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports Ionic.Zip
Imports System.Deployment.Application
Partial Module Module1201

    Public Sub MasterRateUpdateTin(ByRef frmTIN As Object)
        ' Any failing step, such as a control missing from frmTIN, is skipped and the method
        ' carries on.
        On Error Resume Next
        Dim itmcode As Long
        Dim produc As String = String.Empty

        ' The index must be chosen before Seek so the lookup matches on item code.
        pms.Mytable8.Index = "product1"
        produc = frmTIN.TextPrd.Text.ToString().Trim()

        If produc = "" Then
            MsgBox("First Select The Product")
            frmTIN.TextPrd.Focus()
        End If
        If produc = "" Then Exit Sub
        ' Val gives 0 for non-numeric text, so an unset description seeks code 0.
        itmcode = Val(frmTIN.TextPrd.AccessibleDescription)

        pms.Mytable8.Seek("=", itmcode)
        ' If no record matches, nothing is written and no message is shown.
        If pms.Mytable8.NoMatch = False Then
            pms.Mytable8.Edit()
            pms.Mytable8.Fields("mrp").Value = pms.DecimalUpto24(frmTIN.Text23)
            pms.Mytable8.Fields("purchaserate").Value = pms.DecimalUpto24(frmTIN.Text8)
            pms.Mytable8.Fields("salerate").Value = pms.DecimalUpto24(frmTIN.Text18)
            pms.Mytable8.Fields("traderate").Value = pms.DecimalUpto24(frmTIN.Text4)
            pms.Mytable8.Fields("instrate").Value = pms.DecimalUpto24(frmTIN.Text16)
            pms.Mytable8.Update()
            MsgBox("Master Rate Updated")
        End If
        itmcode = 0
        produc = Nothing
    End Sub

End Module
