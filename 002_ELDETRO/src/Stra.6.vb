' Moves the selected row of a late-bound form's grid back into the form's edit fields and then
' deletes that row from the grid. Columns 0 to 6 map in order to Text10, Text1, Text6, Text8,
' txtqtyG, Text11 and txtqtyfarechargeperqtyamt.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Partial Module Stra
    Public Sub GridClear(ByVal strans As Object)
        ' Errors are ignored, so a missing control or a bad row index does not stop the later
        ' steps.
        On Error Resume Next
        strans.Label8.Text = 0
        Dim R As Integer
        Dim RRow As Integer
        RRow = strans.MSHFlexGrid1.Row
        strans.Text10.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 0)
        strans.Text1.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 1)
        strans.Text6.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 2)
        strans.Text8.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 3)
        strans.txtqtyG.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 4)
        strans.Text11.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 5)
        strans.txtqtyfarechargeperqtyamt.Text = strans.MSHFlexGrid1.TextMatrix(RRow, 6)
        ' The cells are blanked first. If the selected row is the last one, the loop below does
        ' not run, and this row is the one removed.
        strans.MSHFlexGrid1.TextMatrix(RRow, 0) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 1) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 2) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 3) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 4) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 5) = ""
        strans.MSHFlexGrid1.TextMatrix(RRow, 6) = ""

        ' Each later row moves up one place. For example, with 5 rows and row 2 selected, rows 3
        ' and 4 are copied into rows 2 and 3.
        For R = RRow To strans.MSHFlexGrid1.Rows - 2

            strans.MSHFlexGrid1.TextMatrix(R, 0) = strans.MSHFlexGrid1.TextMatrix(R + 1, 0)
            strans.MSHFlexGrid1.TextMatrix(R, 1) = strans.MSHFlexGrid1.TextMatrix(R + 1, 1)
            strans.MSHFlexGrid1.TextMatrix(R, 2) = strans.MSHFlexGrid1.TextMatrix(R + 1, 2)
            strans.MSHFlexGrid1.TextMatrix(R, 3) = strans.MSHFlexGrid1.TextMatrix(R + 1, 3)
            strans.MSHFlexGrid1.TextMatrix(R, 4) = strans.MSHFlexGrid1.TextMatrix(R + 1, 4)
            strans.MSHFlexGrid1.TextMatrix(R, 5) = strans.MSHFlexGrid1.TextMatrix(R + 1, 5)
            strans.MSHFlexGrid1.TextMatrix(R, 6) = strans.MSHFlexGrid1.TextMatrix(R + 1, 6)
        Next
        ' The final row is now a copy of the row above it, so dropping one row removes it.
        strans.MSHFlexGrid1.Rows = strans.MSHFlexGrid1.Rows - 1
        If strans.Label8.Text <> 0 Then
            ' After the shift, RRow holds the data of the row that followed the deleted one.
            If strans.MSHFlexGrid1.TextMatrix(RRow, 1) <> "" Then
                strans.Label8.Text = strans.Label8.Text - 1
            End If
        End If
        R = 0
        RRow = 0
    End Sub
End Module
