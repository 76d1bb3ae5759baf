Option Strict Off
Option Explicit On

Partial Module Module1400

    ' Cash / Credit list of the sample entry, preset from the defaultcashcredit parameter.
    Public Sub P_ComboAddSample(ByVal MyForm As Form305)
        On Error Resume Next
        If Not MyForm.Combo9.Items.Contains("Cash") Then MyForm.Combo9.Items.Add("Cash")
        If Not MyForm.Combo9.Items.Contains("Credit") Then MyForm.Combo9.Items.Add("Credit")
        If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            MyForm.Combo9.Text = "Cash"
        Else
            MyForm.Combo9.Text = "Credit"
        End If
    End Sub

End Module
