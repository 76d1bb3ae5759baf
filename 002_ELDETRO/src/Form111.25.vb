' Lets a grid column be moved by OLE drag-and-drop, and maximizes the form inside its MDI parent
' once shown, deferring that step until after layout.
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

	Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
		On Error Resume Next
		' Only data offering this format is accepted as a move; anything else shows the no-drop
		' effect.
		If e.data.GetFormat(ADODB.DataTypeEnum.adBSTR) Then
			'Set drop effect to move
			e.effect = MSHierarchicalFlexGridLib.DropEffectConstants.flexOLEDropEffectMove
		Else
			e.effect = MSHierarchicalFlexGridLib.DropEffectConstants.flexOLEDropEffectNone
		End If
	End Sub

	Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
		On Error Resume Next
		' Places the dragged column at the column under the mouse; errors are silently skipped.
		MSHFlexGrid1.ColPosition(intDragColumn) = MSHFlexGrid1.MouseCol
	End Sub

	Private Sub Form111_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
		On Error Resume Next
		MaximizeMdiChildAfterLayout()
	End Sub

	Private Sub MaximizeMdiChildAfterLayout()
		On Error Resume Next
		If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then Return
		' Queues the maximize on the message loop so it runs after Shown returns.
		Me.BeginInvoke(New MethodInvoker(AddressOf MaximizeMdiChildNow))
	End Sub

	Private Sub MaximizeMdiChildNow()
		On Error Resume Next
		' Rechecks because the form may have closed or lost its parent before the queued call ran.
		If Me.MdiParent Is Nothing OrElse Me.IsDisposed OrElse Not Me.Visible Then Return
		' Going through Normal forces a real state change, so Maximized applies even if already
		' set.
		Me.WindowState = FormWindowState.Normal
		Me.WindowState = FormWindowState.Maximized
	End Sub

End Class
