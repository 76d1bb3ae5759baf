' Formats invoice output as text in three ways: it evaluates small formulas over stored parameters
' into two-decimal strings, it prints per-product case quantities for an invoice's non-shop
' godowns, and it prints a ruled column-header block. Everything is written with Print to file
' number 1, and column positions come from TAB. Layout settings such as rule length, vertical bars
' and a second copy offset across the page are read from fields of pms.Mytable900.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Partial Module ModDos
    ''' <summary>
    ''' Scans d1 left to right with no operator precedence. Text between a pair of "!" is a token,
    ''' and a single character outside a token is either an operator or part of a trailing constant.
    ''' For example, "!A:B!*1.5" with A-&gt;B worth 10 first sets result to 10, then collects "*"
    ''' and "1.5", and finally returns "15.00".
    ''' </summary>
    Public Function DstCal(ByVal d1 As String, Optional ByVal MyTempSale As ADODB.Recordset = Nothing, Optional ByVal fmtp As Integer = 0)
        Dim formula As Object = d1
        Dim pos As Object
        Dim closePos As Object
        Dim token As Object
        Dim colonPos As Object
        Dim paramGroup As Object
        Dim paramName As Object
        Dim op As String = String.Empty
        Dim literal As Object
        Dim operand As Object
        Dim ch As Object
        Dim paramValue As Double
        Dim result As Double
        pos = 1
        Do While pos <= Len(formula)
            If Mid(formula, pos, 1) = "!" Then
                ' The token runs up to the next "!" after the opening one, and the scan resumes
                ' just past that closing mark.
                closePos = InStr(pos + 1, formula, "!")
                If closePos > 0 Then
                    token = Mid(formula, pos + 1, closePos - (pos + 1))
                End If
                If Len(token) > 0 Then
                    colonPos = InStr(token, ":")
                    If colonPos > 0 Then
                        paramGroup = Mid(token, 1, colonPos - 1)
                        paramName = Mid(token, colonPos + 1)
                        ' When fmtp is 1, no lookup is made and paramValue keeps its previous
                        ' value, which is 0 for the first token.
                        If fmtp = 1 Then
                        Else
                            ' A "group:name" token is looked up as "group->name" with 20 and the
                            ' optional recordset passed through.
                            paramValue = ParaMeterValue(paramGroup + "->" + paramName, 20, MyTempSale)
                        End If
                        operand = paramValue
                    Else
                        operand = token
                    End If
                    ' Only the first token, or any token with no pending operator, sets result
                    ' directly. Each later token is combined with result by the last operator
                    ' seen.
                    If Len(op) > 0 Then
                        Select Case op
                            Case "+"
                                result = result + operand
                            Case "-"
                                result = result - operand
                            Case "*"
                                result = result * operand
                            Case "/"
                                result = result / operand
                            Case Else
                        End Select
                        op = ""
                        ' Constant digits typed between an operator and a following token are
                        ' dropped here. As a result, a constant only takes effect when it comes
                        ' after the final operator.
                        literal = ""
                    Else
                        result = paramValue
                    End If
                    pos = closePos + 1
                End If
            Else
                ch = Mid(formula, pos, 1)
                Select Case ch
                    Case "+"
                        ' A later operator character replaces an earlier one that has not yet been
                        ' used.
                        op = ch
                    Case "-"
                        op = ch
                    Case "*"
                        op = ch
                    Case "/"
                        op = ch
                    Case Else
                        ' Digits and other plain characters are joined into a string. Late binding
                        ' converts that string to a number when it is applied.
                        literal = literal + ch
                End Select
                pos = pos + 1
            End If
        Loop
        ' Applies a constant left at the end of the formula, for example "+2" adds 2 to the
        ' accumulated result.
        If Len(op) > 0 And Len(literal) > 0 Then
            Select Case op
                Case "+"
                    result = result + literal
                Case "-"
                    result = result - literal
                Case "*"
                    result = result * literal
                Case "/"
                    result = result / literal
                Case Else
            End Select
        End If
        ' The returned value is a string with two decimals and no grouping, for example 3.456
        ' becomes "3.46".
        Return Format(result, "#########0.00")
    End Function

    Public Function SalePrintGodownQty(ByVal d2 As Integer, ByVal d3 As Integer, ByVal d4 As Integer, ByVal inv As String)
        Dim MyEst As New ADODB.Recordset
        ' The name column takes 70% and the quantity column 30% of width d4, both truncated. For
        ' d4 = 80 this gives 56 and 24.
        Dim nameWidth As Integer = Int((d4 / 100) * 70)
        Dim qtyWidth As Integer = Int((d4 / 100) * 30)
        Dim MyRsUnit As ADODB.Recordset
        Dim invoiceNo As Object
        Dim caseSize As Object
        Dim nameText As Object
        Dim qtyText As Object
        Dim MyRsCase As ADODB.Recordset
        invoiceNo = inv
        ' Sums paid and free quantities per product for the invoice, but only from godowns whose
        ' shop flag is false. Quotes are doubled to keep the SQL literal intact. Cursor type 3 is
        ' a static cursor, so RecordCount is available.
        MyEst.Open("select product.pname, sum(quantity+freequantity) as qt from saledetail inner join product on saledetail.pno1 = product.pno1 where invno ='" & Replace(LTrim(invoiceNo), "'", "''") & "' and godownname in (select godown.godownname from godown where shop=false) group by product.pname", pms.G_Con, 3)
        MyRsUnit = New ADODB.Recordset
        MyRsCase = New ADODB.Recordset
        If MyEst.RecordCount > 0 Then
            MyEst.MoveFirst()
            Dim MyScm As Object = 0
            Do While Not MyEst.EOF
                If MyRsUnit.State = 1 Then MyRsUnit.Close()
                ' Reads the product's unit row, and its subhead3 becomes the text suffix after the
                ' quantity.
                MyRsUnit.Open("select unit.subhead1,unit.subhead3 from unit inner join product on unit.unitno = product.unit where unitno in (select product.unit from product where pname='" & Replace(MyEst.Fields("pname").Value & "", "'", "''") & "')", pms.G_Con, 3)
                If MyRsUnit.RecordCount > 0 Then
                    MyScm = " " & MyRsUnit.Fields("subhead3").Value
                Else
                    MyScm = " "
                End If
                If MyRsCase.State = 1 Then MyRsCase.Close()
                MyRsCase.Open("select product.noofcase from product where pname='" & Replace(MyEst.Fields("pname").Value & "", "'", "''") & "'", pms.G_Con, 3)
                If MyRsCase.RecordCount > 0 Then
                    MyScm = " " & MyRsUnit.Fields("subhead3").Value
                Else
                    MyScm = " "
                End If
                caseSize = MyRsCase.Fields("noofcase").Value
                nameText = TextStyle(MyEst.Fields("pname").Value, d3, nameWidth)
                ' Converts the quantity to whole cases, for example qt 25 with noofcase 12 gives
                ' Int(2.08) = 2, printed as "2" plus the suffix.
                qtyText = TextStyle(LTrim(RTrim(Str(Int(MyEst.Fields("qt").Value / caseSize)))) + MyScm, d3, qtyWidth)
                ' Prints one line per product, starting at column d2.
                Print(1, TAB(d2), nameText + qtyText)
                MyEst.MoveNext()
            Loop
        End If
    End Function

    ''' <summary>
    ''' Prints a header block made of a rule, the column titles and a closing rule. It returns the
    ''' number of lines it counted, which is 3.
    ''' </summary>
    Public Function InvoicePrintDosGeneral4444HalfPageHead(ByVal InP As String, ByRef Tabs() As Integer, ByRef tval() As String, Optional ByVal Dis_Count As Double = 0) As Integer
        Dim linePos As Object
        Dim lineCount As Object
        Dim col As Object
        Dim page2Pos As Object
        Dim nk As Object
        ' ESC ! 0 resets the printer to its normal print mode before each rule.
        Print(1, TAB(1), Chr(27) & "!" & Chr(0))
        Print(1, New [String]("-", CInt(pms.Mytable900.Fields("prodlinesize").Value)))
        If pms.Mytable900.Fields("page2").Value = True Then
            linePos = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(linePos), New [String]("-", CInt(pms.Mytable900.Fields("prodlinesize").Value)))
        End If
        ' lineCount starts as Nothing, so the first increment makes it 1.
        lineCount = lineCount + 1
        If pms.Mytable900.Fields("printmidstyle").Value <> 5 Then
            nk = ""
            PrintStyle(nk)
        End If
        ' Index 0 is skipped, and any column whose tab is not positive is not printed.
        For col = 1 To UBound(Tabs, 1)
            If Tabs(col) > 0 Then
                ' With hline set, each title is prefixed by "|" and a closing "|" ends the row.
                If pms.Mytable900.Fields("hline").Value = False Then
                    Print(1, TAB(Tabs(col)), tval(col))
                Else
                    Print(1, TAB(Tabs(col)), "|" & tval(col))
                End If
            End If
        Next
        If pms.Mytable900.Fields("hline").Value = False Then
        Else
            Print(1, "|")
        End If

        ' The second copy repeats the titles shifted right by page2pos, for example page2pos 68
        ' with tab 10 prints at column 78.
        If pms.Mytable900.Fields("page2").Value = True Then
            page2Pos = pms.Mytable900.Fields("page2pos").Value
            For col = 1 To UBound(Tabs, 1)
                If Tabs(col) > 0 Then
                    If pms.Mytable900.Fields("hline").Value = False Then
                        Print(1, TAB(page2Pos + Tabs(col)), tval(col))
                    Else
                        Print(1, TAB(page2Pos + Tabs(col)), "|" & tval(col))
                    End If
                End If
            Next
            If pms.Mytable900.Fields("hline").Value = False Then
            Else
                Print(1, "|")
            End If
        End If

        lineCount = lineCount + 1
        Print(1, TAB(1), Chr(27) & "!" & Chr(0))
        Print(1, New [String]("-", CInt(pms.Mytable900.Fields("prodlinesize").Value)))
        If pms.Mytable900.Fields("page2").Value = True Then
            linePos = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(linePos), New [String]("-", CInt(pms.Mytable900.Fields("prodlinesize").Value)))
        End If
        lineCount = lineCount + 1
        Return lineCount
    End Function

End Module
