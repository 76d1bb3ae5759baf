Option Strict Off
Option Explicit On
Partial Module Module1101
    ''' <summary>
    ''' Fills the Cash / Credit list of the transfer out screen, as P_ComboAddDistribution does
    ''' for the sale screen. The defaultcashcredit setting True starts in Cash, else Credit.
    ''' </summary>
    Public Sub P_ComboAddTransferOut(ByVal asFrm As Form1101)
        On Error Resume Next
        If Not asFrm.Combo9.Items.Contains("Cash") Then asFrm.Combo9.Items.Add("Cash")
        If Not asFrm.Combo9.Items.Contains("Credit") Then asFrm.Combo9.Items.Add("Credit")
        If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            asFrm.Combo9.Text = "Cash"
        Else
            asFrm.Combo9.Text = "Credit"
        End If
    End Sub

    ''' <summary>
    ''' Gives the transfer out item grid its 61 columns (0 to 60, the highest the routines write)
    ''' before rows are added, as DistributionGridResize does for the sale grid. Rows already in
    ''' the grid are kept; a grid that already has them is left as it is.
    ''' </summary>
    Public Sub TransferOutGridResize(ByVal asFrm As Object)
        On Error Resume Next
        If asFrm.ListGrid.Cols >= 61 Then Exit Sub
        asFrm.ListGrid.Cols = 61
        asFrm.ListGrid.FixedCols = 0
        asFrm.ListGrid.set_ColWidth(0, 3530)
        asFrm.ListGrid.set_ColAlignment(0, 1)
        asFrm.ListGrid.set_ColWidth(1, 1475)
        asFrm.ListGrid.set_ColAlignment(1, 1)
        For i As Integer = 2 To 60
            asFrm.ListGrid.set_ColWidth(i, 1000)
        Next
    End Sub
End Module
