' The web-order entry of pmsCommonNet4.xmlUtility. Sale orders become sale invoices in the sale
' invoice screen itself (Alt+F9 or ORD in the item grid picks the party's pending orders, and
' saving releases them), so mode 1 opens that screen. The web-order download (mode 0) is the
' maker's and no source or format of it is in the repository.
Namespace Global.pmsCommonNet4

    Partial Public Class xmlUtility

        ''' <summary>Mode 0 imports web orders, mode 1 converts sale orders to sale invoices.</summary>
        Public Sub pmsShowComfed(ByVal conStr As String, ByVal mode As Integer, ByVal conStr3 As String)
            If mode = 1 Then
                Global.ELDETRO.pms.MDIForm1.mnusaleent_Click(Nothing, EventArgs.Empty)
            Else
                MsgBox("Web order import is not part of this build.", MsgBoxStyle.Information)
            End If
        End Sub

    End Class

End Namespace
