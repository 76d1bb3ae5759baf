' Saves the five rates typed on a form into the product's row in Mytable8, found by the product id
' stored in the product box's AccessibleDescription.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System
Imports System.Reflection
Partial Module Module15000

    Public Sub MasterRateUpdate(ByVal frmpur As Object)
        ' On Error Resume Next

        Dim sdsmp As String = String.Empty

        Dim sd As Int32

        Mytable8.Index = "product1"
        sdsmp = frmpur.TextPrd.Text

        If sdsmp = "" Then
            MsgBox("First Select The Product")

            frmpur.TextPrd.Focus()
            Return
        End If
        ' Val yields 0 for a blank or non-numeric description, and 0 is then sought like any other
        ' id.
        sd = Val(frmpur.TextPrd.AccessibleDescription)

        Mytable8.Seek("=", sd)
        ' An unmatched id leaves the record unchanged and shows no message.
        If Mytable8.NoMatch Then
            Return
        End If
        Mytable8.Edit()
        Mytable8.Fields("mrp").Value = DecimalUpto24(frmpur.Text23)

        Mytable8.Fields("purchaserate").Value = DecimalUpto24(frmpur.Text8)
        Mytable8.Fields("salerate").Value = DecimalUpto24(frmpur.Text18)
        Mytable8.Fields("traderate").Value = DecimalUpto24(frmpur.Text4)
        Mytable8.Fields("instrate").Value = DecimalUpto24(frmpur.Text16)
        Mytable8.Update()
        MsgBox("Master Rate Updated")
    End Sub



End Module
