Option Strict Off
Option Explicit On
Partial Module Sk_ModPartySharing
    ''' <summary>
    ''' Adds the M.S.R. in Text2 (number in Text1) with the share in Text3 to MSHFlexGrid1 of
    ''' SK_FrmPartyMsrSharing, after the duplicate and remaining-share checks, then clears the boxes.
    ''' </summary>
    Public Sub Sk_FillPartyMSRgrid(ByVal SK_FrmPartyMsrSharing As Object)
        On Error GoTo ErrFill
        Dim w As Object = Nothing
        Dim R As Integer
        With SK_FrmPartyMsrSharing
            If .Text2.Text.Trim = "" Or Val(.Text1.Text) = 0 Then
                MsgBox("Please Select M.S.R. Name ???", MsgBoxStyle.Information) : .Text2.Focus() : Exit Sub
            End If
            If Sk_DuplicateMSRForPartyShare(SK_FrmPartyMsrSharing) = True Then
                MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information) : .Text2.Focus() : Exit Sub
            End If
            If Sk_ValidPartyMsrPer(SK_FrmPartyMsrSharing, w) = False Then
                MsgBox("M.S.R% Cannot Be More Than " & Format(Val(w), "########0.00") & "", MsgBoxStyle.Information)
                .Text3.Text = Format(Val(w), "########0.00") : .Text3.Focus() : Exit Sub
            End If
            R = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = R + 1
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.set_TextMatrix(R, 0, .Text2.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(R, 1, Format(Val(.Text3.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(R, 2, Val(.Text1.Text))
            .Text2.Text = "" : .Text1.Text = "" : .Text3.Text = ""
            .Text2.Focus()
        End With
        Exit Sub
ErrFill:
        Resume Next
    End Sub

    ''' <summary>
    ''' Takes the current grid row back into Text2, Text3 and Text1 for editing and removes it; the
    ''' last data row is dropped by shrinking the grid to its header.
    ''' </summary>
    Public Sub Sk_RemovePartyMSRgridItem(ByVal SK_FrmPartyMsrSharing As Object)
        On Error GoTo ErrRemove
        Dim R As Integer
        With SK_FrmPartyMsrSharing
            R = .MSHFlexGrid1.Row
            If R < 1 Or .MSHFlexGrid1.Rows < 2 Then Exit Sub
            .Text2.Text = .MSHFlexGrid1.get_TextMatrix(R, 0)
            .Text3.Text = .MSHFlexGrid1.get_TextMatrix(R, 1)
            .Text1.Text = .MSHFlexGrid1.get_TextMatrix(R, 2)
            If .MSHFlexGrid1.Rows > 2 Then
                .MSHFlexGrid1.RemoveItem(R)
            Else
                .MSHFlexGrid1.Rows = 1
            End If
            .Text2.Focus()
        End With
        Exit Sub
ErrRemove:
        Resume Next
    End Sub
End Module
