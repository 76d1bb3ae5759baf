' Wires this form's events to existing handlers: the scroll bar's final position goes to
' VScroll1_Change, Alt+R or Alt+F3 runs Command3's click code, and double-clicking MSHFlexGrid2
' calls Sk_Setsearchtext with Text1, Label11 and Frame6. On closing, the form clears its fields
' and then forces a collection.
Partial Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
	Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        ' Only EndScroll is handled, so the change code runs once when the user finishes
        ' scrolling, not on each intermediate step.
        Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				VScroll1_Change(eventArgs.NewValue)
		End Select
	End Sub
    Private Sub Sk_FrmPartyQCmaster_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any error in this handler is skipped, so a failure in Command3_Click ends without
        ' reaching the user.
        On Error Resume Next
        If e.Alt = True And (e.KeyCode = Windows.Forms.Keys.R Or e.KeyCode = Windows.Forms.Keys.F3) Then
            Call Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub
    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        Call Sk_Setsearchtext(Me, Text1, Label11, 13, Frame6, 0)
    End Sub
	Private Sub Sk_FrmPartyQCmaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' The fields are cleared before GC.Collect so the objects they held are no longer
		' referenced by this form when the collection runs.
		Me.TxtDrag = Nothing
        Me.MTxtDrag = Nothing
        Me.LBlDrag = Nothing
        Me.MSKDrag = Nothing
        Me.CMBDrag = Nothing
        Me.CMDDrag = Nothing
        Me.MSHDrag = Nothing
        Me.TxtId = Nothing
        Me.MTxtId = Nothing
        Me.LblId = Nothing
        Me.MskId = Nothing
        Me.CmbId = Nothing
        Me.CmdId = Nothing
        Me.MshId = Nothing
        Me.Ind = Nothing
        Me.Cont = Nothing
        Me.r = Nothing
        GC.Collect()
    End Sub
End Class
