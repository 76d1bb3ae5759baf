' Prints a three-row header block to file channel 1 for a dot-matrix purchase print: a dashed
' rule, a row of field captions, and another dashed rule. Layout comes from Mytable900: the rule
' length, whether column separators are drawn, and whether a second copy is printed to the right.
' The return value counts the rows written, so the caller can track its line position.
Imports System.Data.OleDb
Imports ELDETRO.Log
Partial Module ModDos

#Region "PurchaseandPrinting"

    'NEFT - DOT MATRX PRINT ROUTINE
    Function PurchasePrintDosGeneral4444HalfPageHead(ByVal InP As String, ByRef Tabs() As Integer, ByRef tval() As String) As Integer

        Dim Journal As String = String.Empty
        Dim prefix As Object
        Dim Jnardesc As String = String.Empty
        Dim particulars As String = String.Empty
        Dim Narlength As String = String.Empty
        Dim suffix As Object
        Dim touppr As String = String.Empty
        prefix = pms.Mytable1000.Fields("prefix").Value
        suffix = pms.Mytable1000.Fields("suffix").Value

        ' Sends ESC ! with a zero mode byte before the rule, so the row starts in the printer's
        ' base print mode.
        Print(1, TAB(1), Chr(27) + "!" + Chr(0))
        'print line
        Print(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))

        'print line at second spot
        If pms.Mytable900.Fields("page2").Value = True Then
            Dim tabe As Object
            ' The second copy's rule starts at its own column, page2posline, rather than at the
            ' field offset page2pos.
            tabe = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(tabe), New String("-", pms.Mytable900.Fields("prodlinesize").Value))
        End If

        ' The function result starts at 0, and each of the three rows adds one, so it returns 3.
        PurchasePrintDosGeneral4444HalfPageHead = PurchasePrintDosGeneral4444HalfPageHead + 1
        'want line for each print field

        'print each field……………………………………
        Dim curval As Object = ""
        Dim LING As Integer

        curval = "" '  this is repeating from modglobal because it was not detecting for do or eject field
        PrintStyle(curval)

        ' Index 0 of Tabs and tval is never read, and a field whose tab is 0 or negative is left
        ' out.
        For LING = 1 To UBound(Tabs)

            If Tabs(LING) > 0 Then

                If pms.Mytable900.Fields("hline").Value = False Then 'changes on 28 march 06
                    Print(1, TAB(Tabs(LING)), tval(LING))
                Else
                    ' With hline set, a '|' goes before each caption, and the one after the loop
                    ' closes the last column.
                    Print(1, TAB(Tabs(LING)), "|" + tval(LING))
                End If

            End If

        Next

        If pms.Mytable900.Fields("hline").Value = False Then 'changes on 28 march 06
        Else
            Print(1, "|")
        End If

        'page 2
        If pms.Mytable900.Fields("page2").Value = True Then
            Dim itempos As Object
            itempos = pms.Mytable900.Fields("page2pos").Value
            For LING = 1 To UBound(Tabs)

                If Tabs(LING) > 0 Then
                    If pms.Mytable900.Fields("hline").Value = False Then    'changes on 28 march 06
                        ' Each column is shifted by page2pos, so page2pos 40 with a tab of 5
                        ' prints at column 45.
                        Print(1, TAB(itempos + Tabs(LING)), tval(LING))
                    Else
                        Print(1, TAB(itempos + Tabs(LING)), "|" + tval(LING))
                    End If

                End If

            Next

            If pms.Mytable900.Fields("hline").Value = False Then    'changes on 28 march 06
            Else
                Print(1, "|") 'new
            End If

        End If

        PurchasePrintDosGeneral4444HalfPageHead = PurchasePrintDosGeneral4444HalfPageHead + 1

        Print(1, TAB(1), Chr(27) + "!" + Chr(0))
        'line print
        Print(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))

        'print line at second spot
        If pms.Mytable900.Fields("page2").Value = True Then
            Dim tabe As Object
            tabe = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(tabe), New String("-", pms.Mytable900.Fields("prodlinesize").Value))
        End If

        PurchasePrintDosGeneral4444HalfPageHead = PurchasePrintDosGeneral4444HalfPageHead + 1

    End Function
#End Region
End Module
