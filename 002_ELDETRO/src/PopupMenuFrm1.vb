Option Strict Off
Option Explicit On

''' <summary>
''' Holder of the entry screens' right-click menu (mnupopupmenu4Format). The screens set the
''' items' Visible and Checked state from their settings before showing it and read Checked
''' afterwards; the options clicked on the sale entry screen are saved to Parameter2 under the
''' names the screen reads them from. lblFormName / lblMethodName / lblSourceName say which
''' screen opened the menu.
''' </summary>
Partial Class PopupMenuFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>Stores a sale-entry option (fieldvalue1 = 1 or 0) and refreshes the Parameter2 cache.</summary>
    Private Sub SaveSaleOption(ByVal fieldName As String, ByVal item As ToolStripMenuItem)
        If Not String.Equals(lblFormName.Text.Trim(), "Sale Entry", StringComparison.OrdinalIgnoreCase) Then Exit Sub
        Try
            Dim value As Integer = If(item.Checked, 1, 0)
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = pms.G_Con
            cmd.CommandText = "UPDATE Parameter2 SET FieldValue1 = ? WHERE FieldName1 = ?"
            cmd.Parameters.Append(cmd.CreateParameter("v", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, value))
            cmd.Parameters.Append(cmd.CreateParameter("n", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, fieldName))
            Dim affected As Object = 0
            cmd.Execute(affected)
            If Val(affected) = 0 Then
                cmd.CommandText = "INSERT INTO Parameter2 (FieldValue1, FieldName1) VALUES (?, ?)"
                cmd.Execute()
            End If
            KbModCommonForAll.pmsSynchronizeParameter2CacheValue(fieldName, "FieldValue1", value)
        Catch ex As Exception
            MsgBox("The option could not be saved: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub mnuStopCursorOnBillSeries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStopCursorOnBillSeries.Click
        SaveSaleOption("SALESTOPONSERIES", mnuStopCursorOnBillSeries)
    End Sub

    Private Sub mnuAutoShowDPackConverter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAutoShowDPackConverter.Click
        SaveSaleOption("SALEDPACKCONVERTER", mnuAutoShowDPackConverter)
    End Sub

    Private Sub mnuAllowOnlyPartyInPartyBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllowOnlyPartyInPartyBox.Click
        SaveSaleOption("SALEALLOWONLYPARTYENTRY", mnuAllowOnlyPartyInPartyBox)
    End Sub
End Class
