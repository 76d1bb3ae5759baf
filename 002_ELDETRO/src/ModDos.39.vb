' Prints the header block of a half-page credit document to file number 1, driven by layout flags
' in Mytable900. It writes a dashed rule, then one row of column titles placed at the given tab
' stops, then a closing rule. When page2 is set, each rule and the title row are also printed at
' an offset, so that a second copy sits beside the first. The function returns the number of lines
' it wrote.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Partial Module ModDos

    Function CreditPrintDosGeneral4444HalfPageHead(ByVal InP As String, ByRef Tabs() As Integer, ByRef tval() As String) As Integer
        ' Any failing field read or print is skipped, and execution continues with the next
        ' statement.
        On Error Resume Next
        Dim prefix, suffix As Object
        Dim sqty, i, totline, foldpage As Object
        Dim strf, Dates As String
        Dim Lserial As Double
        Dim ss, aa, lseg As String
        Dim pstr As String
        Dim s, k, j, page2pos As Object
        Dim page2posline As Object
        strf = String.Empty
        Dates = String.Empty
        ss = String.Empty
        aa = String.Empty
        lseg = String.Empty
        pstr = String.Empty
        prefix = Mytable1000.Fields("prefix").Value
        suffix = Mytable1000.Fields("suffix").Value
        ' ESC ! 0 is the ESC/P master-select command with value 0, which resets the print mode
        ' before the rule is drawn.
        Print(1, TAB(1), ChrW(27) & "!" & ChrW(0))
        Print(1, New String("-", Mytable900.Fields("prodlinesize").Value))
        If Mytable900.Fields("page2").Value = True Then
            page2posline = Mytable900.Fields("page2posline").Value
            Print(1, TAB(page2posline), New String("-", Mytable900.Fields("prodlinesize").Value))
        End If
        foldpage += 1
        Call PrintStyle("")
        ' Index 0 of Tabs and tval is never read. A column whose tab is zero or negative is left
        ' out.
        For j = 1 To UBound(Tabs)
            If Tabs(j) > 0 Then
                If Mytable900.Fields("hline").Value = False Then
                    Print(1, TAB(Tabs(j)), tval(j))
                Else
                    Print(1, TAB(Tabs(j)), "|" & tval(j))
                End If
            End If
        Next
        ' When hline is set, a final bar closes the last column of the row.
        If Mytable900.Fields("hline").Value = False Then
        Else
            Print(1, "|")
        End If
        If Mytable900.Fields("page2").Value = True Then
            page2pos = Mytable900.Fields("page2pos").Value
            For j = 1 To UBound(Tabs)
                If Tabs(j) > 0 Then
                    If Mytable900.Fields("hline").Value = False Then
                        ' The second copy adds page2pos to each tab. For example, page2pos 40 and
                        ' a tab of 5 print at column 45.
                        Print(1, TAB(page2pos + Tabs(j)), tval(j))
                    Else
                        Print(1, TAB(page2pos + Tabs(j)), "|" & tval(j))
                    End If
                End If
            Next
            If Mytable900.Fields("hline").Value = False Then
            Else
                Print(1, "|")
            End If
        End If
        foldpage += 1
        Print(1, TAB(1), ChrW(27) & "!" & ChrW(0))
        Print(1, New String("-", Mytable900.Fields("prodlinesize").Value))
        If Mytable900.Fields("page2").Value = True Then
            page2posline = Mytable900.Fields("page2posline").Value
            Print(1, TAB(page2posline), New String("-", Mytable900.Fields("prodlinesize").Value))
        End If
        foldpage += 1
        ' foldpage starts as Nothing, which counts as 0, so the three increments return 3.
        CreditPrintDosGeneral4444HalfPageHead = foldpage
    End Function
    
End Module
