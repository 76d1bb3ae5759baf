Option Strict Off
Option Explicit On

''' <summary>
''' Drop-down list of matching names shown under an entry box while the user types (filled by
''' Sk_Mod_Req_Globalfunction; Label1 holds the entry box's name). A double click or Enter in
''' the list puts the row's first column into the entry box; the timer closes the list once
''' neither the list nor the entry box has the focus.
''' </summary>
Partial Class Sk_FrmMList
    Inherits System.Windows.Forms.Form

    ''' <summary>The entry box named in Label1, on the form the list belongs to.</summary>
    Private Function EntryBox() As Control
        Dim host As Form = If(Me.Owner, If(TypeOf Me.Parent Is Form, CType(Me.Parent, Form), Form.ActiveForm))
        If host Is Nothing OrElse Label1.Text = "" Then Return Nothing
        Dim found() As Control = host.Controls.Find(Label1.Text, True)
        Return If(found.Length > 0, found(0), Nothing)
    End Function

    Private Sub PickRow()
        Dim box As Control = EntryBox()
        If box IsNot Nothing AndAlso MSHFlexGrid1.Row >= MSHFlexGrid1.FixedRows AndAlso MSHFlexGrid1.Row < MSHFlexGrid1.Rows Then
            box.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)
        End If
        Timer1.Enabled = False
        Me.Close()
        If box IsNot Nothing Then box.Focus()
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        PickRow()
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        If eventArgs.keyCode = Keys.Return Then
            PickRow()
        ElseIf eventArgs.keyCode = Keys.Escape Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Me.ContainsFocus Then Exit Sub
        Dim box As Control = EntryBox()
        If box IsNot Nothing AndAlso box.Focused Then Exit Sub
        Timer1.Enabled = False
        Me.Close()
    End Sub
End Class
