' Copies the sample-detail entry fields of a late-bound form into one row of its MSHFlexList grid,
' either overwriting the row whose index is in txtIndPos or appending a new row. Control names are
' resolved only at run time, so the form passed in must expose every control used.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Imports ADODB
Partial Module Module1400

    Public Sub dmAddSampleDetailInList(ByVal Form305 As Object)
        ' Any failing statement is skipped and execution continues, so a missing control or bad
        ' index leaves the affected cells unchanged without raising.
        On Error Resume Next
        Dim mLI_v_counter, mLI_ROW As Integer
        With Form305
            ' The append target is computed before the grid grows, so with 5 rows the entry goes
            ' to row 5 once Rows becomes 6.
            If .txtIndPos.Text <> "" Then mLI_ROW = .txtIndPos.Text Else mLI_ROW = .MSHFlexList.Rows - 1
            If .txtIndPos.Text = "" Then .MSHFlexList.Rows = .MSHFlexList.Rows + 1
            .MSHFlexList.set_TextMatrix(mLI_ROW, 0, .TextPrd.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 1, .Text51.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 2, .Text13.Text)
            ' Val then two-decimal formatting turns "12.5" into "12.50" and non-numeric text into
            ' "0.00".
            .MSHFlexList.set_TextMatrix(mLI_ROW, 3, Format(Val(.Text43.Text), "########0.00"))
            .MSHFlexList.set_TextMatrix(mLI_ROW, 4, .Text23.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 5, .Text19.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 6, .Text45.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 7, .Text8.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 8, .Text32.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 9, Format(Val(.Text9.Text), "########0.00"))
            .MSHFlexList.set_TextMatrix(mLI_ROW, 10, .Text21.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 11, .Text33.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 12, .Combo10.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 13, Val(.Text35.Text))
            .MSHFlexList.set_TextMatrix(mLI_ROW, 14, .Text42.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 15, Format(Val(.Text41.Text), "########0.00"))
            .MSHFlexList.set_TextMatrix(mLI_ROW, 16, .Text1.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 17, .Combo8.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 18, .Text80.Text)
            .MSHFlexList.set_TextMatrix(mLI_ROW, 19, .Textprddetail.Text)
            ' Clearing the index makes the next call append unless an existing row is chosen
            ' again.
            .txtIndPos.Text = ""
        End With
        mLI_v_counter = 0
        mLI_ROW = 0
        Exit Sub
    End Sub

End Module
