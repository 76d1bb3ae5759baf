' Validates the order form before acceptance, checking the serial number, date, calculation type
' and then the item grid. The first failing check shows a message, focuses a control and returns
' 0, while a full pass returns 1.
Imports DateFormatDll

Partial Module Module15

    Public Function CompanyOrderCheck(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim CheckForValidDateRange As Boolean
        CompanyOrderCheck = 0


        If pms.Menu1001 = 1001 Then
            If Form1001.Text1.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form1001.Text1.Focus()
                Exit Function
            End If
        ElseIf pms.Menu1001 = 1002 Or pms.Menu1001 = 1003 Then
            ' In modes 1002 and 1003, a blank serial number moves focus to Combo1 instead of
            ' Text1.
            If Form1001.Text1.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form1001.Combo1.Focus()
                Exit Function
            End If
        End If


        If IsMaskDateBlank(Form1001.Text2) = True Then
            MsgBox("Date Cannot be Blank")
            Form1001.Text2.Focus()
            Exit Function
        ElseIf Form1001.Combo3.Text.Trim.Length = 0 Then
            MsgBox("Calculation Type Not Selected ")
            Form1001.Combo3.Focus()
            Exit Function
        ElseIf Form1001.MSHFlexList.Rows < 2 Then
            MsgBox("No. Item Selected ")
            Form1001.txtPrdName.Focus()
            Exit Function
        End If


        CheckForValidDateRange = False
        ' A row counts only if its column 0 is non-empty, so a grid whose item rows all have a
        ' blank column 0 still fails.
        For I As Integer = 1 To Form1001.MSHFlexList.Rows - 1
            If Form1001.MSHFlexList.TextMatrix(I, 0) <> "" Then
                CheckForValidDateRange = True
                Exit For
            End If
        Next

        If CheckForValidDateRange = False Then
            MsgBox("Product Detail List Must Not Blank.")
            Exit Function
        End If



        ' Reached only when every earlier check passed.
        CompanyOrderCheck = 1
    End Function
End Module
