' Loads the footer detail lines of one entry into a form and returns their signed total. The
' function first writes the entry number, date, type and debit-side flag into the form's text
' boxes. It then resets the grid through Sk_PrepareFooterdetailGrid and reads the matching
' Footerdetail rows, joined to Party, over the shared connection pms.G_Con. Each row becomes one
' grid line with a signed amount, and Text12 keeps the running total of those amounts, so the form
' passed in must have every control named here.
Partial Module Sk_ModFooterdetail

    Public Function Sk_GetFooterDetail(ByRef P_Frm As Object, ByRef P_Mno As Object, ByRef P_Date As Object, ByRef P_Type As Object, ByRef P_Drtype As Integer) As Object
        ' A failing statement is skipped and the next one runs, so a missing field or control
        ' leaves the form partly filled instead of raising an error.
        On Error Resume Next
        Dim Sk_RsFdetail As New ADODB.Recordset
        Dim Sk_SqlQstr As String = String.Empty

        Dim Sk_RowIndex As Integer
        Dim Sk_OnAmount As Double

        Dim Sk_CrAmount As Double
        Dim Sk_DrAmount As Double
        Dim Sk_CashBankCode As String = String.Empty
        Dim Sk_TotalRows As Integer

        With P_Frm

            .Text7.Text = ""
            .Text2.Text = ""
            .Text12.Text = 0
            .Text1.Text = P_Mno
            ' P_Date must convert with CDate, and it is shown as day/month/year.
            .MaskEdBox1.Text = Format(CDate(P_Date), "dd/MM/yyyy")
            .Text9.Text = P_Type
            .Text11.Text = P_Drtype


            Sk_PrepareFooterdetailGrid(P_Frm)

            ' Single quotes in the entry number and type are doubled so they stay inside the SQL
            ' string literals.
            Sk_SqlQstr = "Select Party.Pname As Party ,Footerdetail.* From Footerdetail INNER JOIN Party On Footerdetail.pcode = Party.Pcode Where Footerdetail.mno = '" & Replace(P_Mno & "", "'", "''") & "' And Footerdetail.Type = '" & Replace(P_Type & "", "'", "''") & "'"
            ' A static cursor is opened so that RecordCount returns the real row count used in the
            ' test below.
            Sk_RsFdetail.Open(Sk_SqlQstr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Sk_TotalRows = Sk_RsFdetail.RecordCount
            If Sk_TotalRows > 0 Then
                ' The party header comes from the first row only: a null PartyCode shows as 0, and
                ' Text2 then gets the name looked up for that code.
                If IsDBNull(Sk_RsFdetail.Fields("PartyCode").Value) Then
                    .Text7.Text = 0
                Else
                    .Text7.Text = Sk_RsFdetail.Fields("PartyCode").Value
                End If

                .Text2.Text = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pcode", Val(.Text7.Text), "Party", pms.G_Con)
                Do While Not Sk_RsFdetail.EOF


                    If Not IsDBNull(Sk_RsFdetail.Fields("acctype").Value) Then
                        If Sk_RsFdetail.Fields("acctype").Value.ToString <> "" Then
                            Sk_CashBankCode = Sk_RsFdetail.Fields("acctype").Value
                        Else
                            Sk_CashBankCode = ""
                        End If
                    Else
                        Sk_CashBankCode = ""
                    End If

                    If Not IsDBNull(Sk_RsFdetail.Fields("dramount").Value) Then
                        If Sk_RsFdetail.Fields("dramount").Value.ToString <> "" Then
                            Sk_DrAmount = Sk_RsFdetail.Fields("dramount").Value
                        Else
                            Sk_DrAmount = 0
                        End If
                    Else
                        Sk_DrAmount = 0
                    End If

                    If Not IsDBNull(Sk_RsFdetail.Fields("cramount").Value) Then
                        If Sk_RsFdetail.Fields("cramount").Value.ToString <> "" Then
                            Sk_CrAmount = Sk_RsFdetail.Fields("cramount").Value
                        Else
                            Sk_CrAmount = 0
                        End If
                    Else
                        Sk_CrAmount = 0
                    End If
                    ' Amounts are signed by the debit-side flag. With P_Drtype 1, a row with
                    ' cramount 250 gives -250 and a row with dramount 250 gives 250. Any other
                    ' flag value flips both signs. When both amounts are positive, the debit test
                    ' runs last and its value is kept.
                    If P_Drtype = 1 Then
                        If Sk_CrAmount > 0 Then
                            Sk_OnAmount = 0 - (Val(Sk_CrAmount))
                        End If
                        If Sk_DrAmount > 0 Then

                            Sk_OnAmount = (Val(Sk_DrAmount))
                        End If

                    Else
                        If Sk_CrAmount > 0 Then
                            Sk_OnAmount = (Val(Sk_CrAmount))
                        End If
                        If Sk_DrAmount > 0 Then

                            Sk_OnAmount = 0 - (Val(Sk_DrAmount))
                        End If
                    End If


                    ' The new line goes at the current row count, so the grid grows by one row for
                    ' each record.
                    Sk_RowIndex = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = Sk_RowIndex + 1


                    If Not IsDBNull(Sk_RsFdetail.Fields("Party").Value) Then
                        .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 0) = Sk_RsFdetail.Fields("Party").Value
                    Else
                        .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 0) = ""
                    End If

                    ' The original amount is rounded to two decimals with no padding, so 1234.5
                    ' shows as 1234.50.
                    .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 1) = Format(Val(Sk_RsFdetail.Fields("OnAmount").Value.ToString), "########0.00")
                    .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 2) = Val(Sk_RsFdetail.Fields("OnAmountPer").Value.ToString)

                    .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 3) = Format(Val(Sk_OnAmount), "########0.00")
                    If Not IsDBNull(Sk_RsFdetail.Fields("Remarks").Value) Then
                        If Sk_RsFdetail.Fields("Remarks").Value.ToString <> "" Then
                            .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 4) = Sk_RsFdetail.Fields("Remarks").Value

                        Else
                            .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 4) = ""
                        End If
                    Else
                        .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 4) = ""
                    End If

                    If Not IsDBNull(Sk_RsFdetail.Fields("Pcode").Value) Then
                        .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 5) = Sk_RsFdetail.Fields("Pcode").Value
                    Else
                        ' Column 5 holds the party code, and 0 when that code is null.
                        .MSHFlexGrid1.TextMatrix(Sk_RowIndex, 5) = 0
                    End If

                    ' Text12 holds the running sum of the signed amounts, which is also the
                    ' function's result.
                    .Text12.Text = Val(.Text12.Text) + Val(Sk_OnAmount)


                    Sk_RsFdetail.MoveNext()
                Loop
            End If
            If Not Sk_RsFdetail Is Nothing Then
                Sk_RsFdetail.Close()
            End If
            ' The first row is set as the fixed header only when the grid has more than one row.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If

            ' A zero total leaves the return value unset, so the caller gets Nothing instead of
            ' 0.00.
            If Val(.Text12.Text) <> 0 Then
                Sk_GetFooterDetail = Format(Val(.Text12.Text), "########0.00")
            End If

        End With


        Sk_RowIndex = vbNullString
        Sk_OnAmount = vbNullString
        Sk_CrAmount = vbNullString
        Sk_DrAmount = vbNullString
        Sk_TotalRows = vbNullString
        Sk_CashBankCode = vbNullString
        Sk_RsFdetail = Nothing
        Sk_SqlQstr = vbNullString
    End Function

End Module
