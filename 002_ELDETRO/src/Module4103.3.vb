' Computes a kit replacement figure for a scheme change and shows it on the passed form. Unless
' flag is 100, it first calls FreeCalReplaceOut, then reads the first rsl7 record. The figure is
' scheme2 / scheme1 times the tests-per-kit value from Text23. If pnoon equals pnofrom, the figure
' goes to Text42 and Text19; otherwise the pnofrom product from mytable8 is shown in Label44 and
' Label46. Because of On Error Resume Next, a failing step is skipped and execution goes on.
Partial Module Module4103

 Public Sub ReplaceOutSchemeChange(ByVal Form4103)
        On Error Resume Next
        ' The Seek below matches pnofrom against this product1 index, so the index must be set
        ' first.
        mytable8.Index = "product1"
        Dim ReplaceFlag, ChargeOut, sca1, sca2, QtyUsed, TestsPerKit, TotalTestsPerStockUnit, TestsUsed, KitReplace As Double
        Dim rsl7, RsLabStock4103 As Microsoft.Office.Interop.Access.Dao.Recordset
        If flag = 100 Then
           
        Else
            FreeCalReplaceOut(Form4103)
           
            With rsl7
                ' An empty recordset ends the sub before any form control is changed.
                If .RecordCount > 0 Then .MoveFirst() Else Exit Sub
                sca1 = .Fields("scheme1").Value
                sca2 = .Fields("scheme2").Value
                TestsPerKit = Val(Form4103.Text23.Text)
                ' For example, scheme1 2, scheme2 3 and Text23 "10" give 15; non-numeric text
                ' makes Val return 0.
                KitReplace = (sca2 / sca1) * TestsPerKit
                Dim tm, tm2 As String
                ' DBNull becomes an empty string, so two null product numbers compare equal.
                tm = String.Empty : tm = IIf(IsDBNull(rsl7.Fields("pnoon").Value), "", rsl7.Fields("pnoon").Value)
                tm2 = String.Empty : tm2 = IIf(IsDBNull(rsl7.Fields("pnofrom").Value), "", rsl7.Fields("pnofrom").Value)
                If tm = tm2 Then
                    ReplaceFlag = 1
                    Form4103.Text42.Text = sca1.ToString.Trim & "+" & sca2.ToString.Trim
                    ' A fractional value such as 7.5 shows as "7.5", while a whole value such as
                    ' 15 shows unformatted.
                    If Int(KitReplace) < KitReplace Then
                        Form4103.Text19.Text = Format(KitReplace, "#####0.0")
                    Else
                        Form4103.Text19.Text = KitReplace
                    End If
                    ' Zero scheme1 and scheme2 give 0/0 = NaN, which is shown as a blank.
                    If Form4103.Text19.Text.Trim = "NaN" Then Form4103.Text19.Text = ""
                Else
                    ReplaceFlag = 2
                    mytable8.Seek("=", rsl7.Fields("pnofrom").Value)
                    If Not mytable8.NoMatch Then
                        Form4103.Label44.Text = mytable8.Fields("pname").Value +
                            "   " + mytable8.Fields("pno1").Value.ToString.Trim
                        Form4103.Label46.Text = KitReplace.ToString.Trim
                    End If
                End If
            End With
        End If
        ReplaceFlag = 0 : ChargeOut = 0 : sca1 = 0 : sca2 = 0 : QtyUsed = 0 : TestsPerKit = 0 : TotalTestsPerStockUnit = 0 : TestsUsed = 0 : KitReplace = 0
        rsl7 = Nothing
    End Sub
End Module
