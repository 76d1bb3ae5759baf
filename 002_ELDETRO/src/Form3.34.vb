' When the sale plan box is left, the plan's discount-basis codes are looked up and written as
' descriptions on discount boxes 4 to 7. The time box selects its text on entry and passes each
' keypress to an outside key routine.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub txtSalePlan_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalePlan.Leave
        Dim cmd As String
        On Error Resume Next
        ' A blank plan name leaves the existing descriptions unchanged.
        If txtSalePlan.Text.Trim = "" Then Exit Sub
        Dim I As Short
        ' Single quotes are doubled so a name like O'Neil stays inside the SQL string literal.
        cmd = "select Disc1,Disc2,Disc3,Disc4 from saleplan where [name]='" & Replace(txtSalePlan.Text, "'", "''") & "'"
        Dim RsTmp As Access.Dao.Recordset = pms.Db.OpenRecordset(cmd, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        I = RsTmp.RecordCount
        ' Only the first matching row is used; with no match the descriptions stay as they were.
        If I > 0 Then
            RsTmp.MoveFirst()
            ' Box 4 is always described as base rate, whatever the stored Disc1 value.
            txtDiscCommon.Item(4).AccessibleDescription = "Calculation On BASE RATE."
            ' For Disc2, only code 1 means base rate; any other value means after all.
            If RsTmp.Fields("Disc2").Value = 1 Then
                txtDiscCommon.Item(5).AccessibleDescription = "Calculation On BASE RATE."
            Else
                txtDiscCommon.Item(5).AccessibleDescription = "Calculation On AFTER ALL."
            End If
            If RsTmp.Fields("Disc3").Value = 1 Then
                txtDiscCommon.Item(6).AccessibleDescription = "Calculation On BASE RATE."
            Else
                ' Code 3 means after discount 1. For Disc3, code 4 or 2 falls through to after
                ' all, while Disc4 also maps code 4 to after discount 2.
                If RsTmp.Fields("Disc3").Value = 3 Then
                    txtDiscCommon.Item(6).AccessibleDescription = "Calculation On AFTER DISCOUNT 1."
                Else
                    txtDiscCommon.Item(6).AccessibleDescription = "Calculation On AFTER ALL."
                End If
            End If
            If RsTmp.Fields("Disc4").Value = 1 Then
                txtDiscCommon.Item(7).AccessibleDescription = "Calculation On BASE RATE."
            Else
                If RsTmp.Fields("Disc4").Value = 3 Then
                    txtDiscCommon.Item(7).AccessibleDescription = "Calculation On AFTER DISCOUNT 1."
                Else
                    If RsTmp.Fields("Disc4").Value = 4 Then
                        txtDiscCommon.Item(7).AccessibleDescription = "Calculation On AFTER DISCOUNT 2."
                    Else
                        txtDiscCommon.Item(7).AccessibleDescription = "Calculation On AFTER ALL."
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtTime_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTime.Enter
        On Error Resume Next
        txtTime.SelectAll()
    End Sub

    Private Sub txtTime_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTime.KeyPress
        On Error Resume Next
        ' KeyF receives the event arguments, through which it can change or suppress the typed
        ' character.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
End Class
