Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports AxMSHierarchicalFlexGridLib
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ionic.Zip
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only acts when the grid has more than one row and the current column is index 1; otherwise
    ''' the combo keeps its place, list and visibility.
    ''' </summary>
    Public Function Rk_SetComboBoxLocation(ByRef ValueToAdd As String)
        ' On Error Resume Next

        Dim Tarow, Tacol As Integer
        Dim Trow, Tcol As Integer
        Dim TaValue() As String
        Dim TaI As Integer

        With Rk_FlexGrid1

            If .Rows > 1 Then
                If .Col = 1 Then    'Makes the combo box to appear only for column two'
                    Tarow = .Row
                    Tacol = .Col
                    Trow = Tarow
                    Tcol = Tacol
                    .Row = Trow
                    .Col = Tcol
                    ComboMover.Text = .TextMatrix(Trow, Tcol)  'Gets the text from the grid
                    ' Cell positions and sizes come in twips and are converted to pixels for the
                    ' combo.
                    ComboMover.Top = VB6.TwipsToPixelsY(.CellTop + 65)  '65 is to match the top border of the combo with the current cell's top edge'
                    ComboMover.Left = VB6.TwipsToPixelsX(.CellLeft - 30) '30 is to equate the left edge of the combo and highlighted cell
                    ComboMover.Width = VB6.TwipsToPixelsX(.CellWidth)

                    ' Items are not trimmed, so "A, B" adds " B" with its leading space.
                    TaValue = Split(ValueToAdd, ",")     'List box values
                    ComboMover.Items.Clear()
                    For TaI = LBound(TaValue) To UBound(TaValue)
                        ComboMover.Items.Add(TaValue(TaI))
                    Next TaI
                    ComboMover.Text = .TextMatrix(Trow, Tcol)
                    ComboMover.Visible = True
                    ' Selects the whole text so typing replaces it.
                    ComboMover.SelectionStart = 0
                    ComboMover.SelectionLength = Len(ComboMover.Text)
                    ' Keeps the combo drawn over the grid.
                    ComboMover.BringToFront()
                    ComboMover.Focus()
                End If
            End If
        End With
    End Function

End Class
