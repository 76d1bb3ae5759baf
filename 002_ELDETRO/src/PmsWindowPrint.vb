' Prints sale documents through a stored print format chosen by record name. It reads the format
' row from distributionparameter, checks that its report file exists under WArea, and collects
' layout settings from that row. When printing to the printer, it also reads a default print set
' from parameter2. If the format's remarks style is 1101, it passes everything to
' SK_SaleInvoicePreview_NET, either once for the whole record list or once per record and copy.
' Runtime errors show a message box and execution continues.
Imports System.IO
Imports pmsCommonNet4v2.common
Partial Module PmsWindowPrint
    Public Function PmsWindowsPrintingCustom(Txfile As String, Optional RecNm As String = "", Optional recno As String = "", Optional StPg As Integer = 0, Optional EnPg As Integer = 0, Optional N_Copies As Integer = 0, Optional PrintToDevice As String = "", Optional ExtraInfo As String = "")
        '    ********************************************************************************************************** Window Printing of Data on Application Forms
        On Error GoTo Err_Renamed
        Dim RecName As Object, FormatPath As Object
        Dim sformat As String
        Dim vBorder As Integer
        Dim Lineno As Long
        'Variables Used At Runtime
        Dim OutputMode As Long
        Dim itinwordspos As Integer
        Dim itremarks As Integer
        'Internal use
        Dim tt As Object, i As Object
        Dim strsql As String
        Dim paraRs As DataTable = New DataTable
        Dim paraRecordCount As Integer
        Dim printset As Object
        Dim Rscount As Integer
        Dim Itproductheader, Itpheadertype, ItBotmline, Itline10, Itline11, Itline12, Itline13, Itline14, Itline15 As Long

        ' Maps the device name to the output mode code passed on to the preview routine; for
        ' example "PDF" gives 5, and an empty or unknown name falls back to 0, the same as
        ' "PREVIEW".
        Select Case PrintToDevice
            Case Is = "PREVIEW"
                Lineno = 0
            Case "PRINTER"
                Lineno = 1
            Case Is = "MS-EXCEL"
                Lineno = 2
            Case Is = "MS-WORD"
                Lineno = 3
            Case Is = "TXT"
                Lineno = 4
            Case Is = "PDF"
                Lineno = 5
            Case Else
                Lineno = 0
        End Select
        RecName = RecNm
        recno = recno
        Dim StPgBck, j As Integer
        StPgBck = Val(StPg)
        vBorder = Val(EnPg)
        ' The copy count defaults to 0, so it is raised to 1 to make sure at least one copy is
        ' produced.
        j = Val(N_Copies)
        If j = 0 Then
            j = 1
        End If
        sformat = ""
        paraRecordCount = 0
            ' Doubling single quotes keeps a record name containing an apostrophe inside the SQL
            ' literal; only the first returned row is ever read.
            sformat = "select headline10,remarksstyle,ProductOrder,customfooter,productheader,pheadertype,bottomlinestyle, line10,line11,line12,line13,line14,line15,InWordsPosition,printcreditadj,Hlinestyle,ExtraLines  from distributionparameter where recordname='" & Replace(CStr(RecName), "'", "''") & "'"
            paraRs = pmsFillDataTable(sformat, ADOStrcnn)
            paraRecordCount = paraRs.Rows.Count
            ' When no format row matches, nothing is printed and the function ends without a
            ' message.
            If paraRecordCount > 0 Then
                OutputMode = Lineno
                FormatPath = paraRs.Rows(0).Item("headline10").ToString()
            ' headline10 holds the report file name relative to WArea; if that file is missing,
            ' the user is told and nothing is printed.
            If File.Exists(WArea & "\" & FormatPath) = False Then
                MsgBox("Printing Report File: " & FormatPath & " For Format: " & RecName & " At Location: " & WArea & " Is Not Found!" & Chr(13) & "Please Choose Other Format!", vbInformation, "Report Format")
                    Exit Function
                End If
                'Read Other Parameter Settings
                itremarks = Val(paraRs.Rows(0).Item("ProductOrder").ToString())
                ' These header and footer settings are read only when customfooter is true;
                ' otherwise they keep their default of 0.
                If paraRs.Rows(0).Item("customfooter") = True Then
                    Itproductheader = paraRs.Rows(0).Item("productheader")
                    Itpheadertype = paraRs.Rows(0).Item("pheadertype").ToString()
                    ItBotmline = paraRs.Rows(0).Item("bottomlinestyle").ToString()
                    Itline10 = Val(paraRs.Rows(0).Item("line10").ToString())
                    Itline11 = Val(paraRs.Rows(0).Item("line11").ToString())
                    Itline12 = Val(paraRs.Rows(0).Item("line12").ToString())
                    Itline13 = Val(paraRs.Rows(0).Item("line13").ToString())
                    Itline14 = Val(paraRs.Rows(0).Item("line14").ToString())
                    Itline15 = Val(paraRs.Rows(0).Item("line15").ToString())
                End If
                itinwordspos = 0
            itinwordspos = Val(paraRs.Rows(0).Item("InWordsPosition").ToString())
            Dim TiPrintCreditAdjust As Boolean = True
            ' Any non-zero number turns the flag on; an empty or non-numeric value gives Val 0 and
            ' leaves it off.
            If Val(paraRs.Rows(0).Item("printcreditadj").ToString()) = 0 Then
                TiPrintCreditAdjust = False
            End If
            Dim TiHlinestyle As Boolean = True
            If Val(paraRs.Rows(0).Item("Hlinestyle").ToString()) = 0 Then
                TiHlinestyle = False
            End If
            ' Remaps InWordsPosition so that 1 becomes 0 and 2 becomes 1, and other values pass
            ' unchanged. The order matters: running the second test first would turn 2 into 1 and
            ' then into 0.
            If itinwordspos = 1 Then
                itinwordspos = 0
            End If
            If itinwordspos = 2 Then
                itinwordspos = 1
            End If
            printset = 0
            Rscount = 0
                Dim ExtraLines As Integer
                ' The default print set is looked up only for the printer; for other devices
                ' printset stays 0.
                If PrintToDevice = "PRINTER" Then
                    strsql = "SELECT FiledValue2 FROM parameter2 WHERE FieldName1='defaultprintset'"
                    Dim Rsset As DataTable = New DataTable
                    Rsset = pmsFillDataTable(strsql, ADOStrcnn)
                    Rscount = Rsset.Rows.Count
                    If Rscount > 0 Then
                        If Rsset.Rows(0).Item("FiledValue2").ToString() <> "" And Not IsDBNull(Rsset.Rows(0).Item("FiledValue2").ToString()) Then
                            printset = Rsset.Rows(0).Item("FiledValue2").ToString()
                        End If
                    End If
                End If
                ExtraLines = 0
                ExtraLines = paraRs.Rows(0).Item("ExtraLines").ToString()
                ' Only remarks style 1101 produces output; any other style reaches the end without
                ' printing.
                If Val(paraRs.Rows(0).Item("remarksstyle").ToString()) = 1101 Then
                    Dim vv As Boolean = False
                    ' Separate calls are used when printing to the printer with print set 2 or
                    ' with more than one copy.
                    If (printset = 2 And PrintToDevice = "PRINTER") Or (PrintToDevice = "PRINTER" And j > 1) Then
                        vv = True
                    End If
                    If vv Then
                        Dim ss() As String
                        Dim Range As Integer
                        ' Splits the comma-separated record numbers and prints each one j times
                        ' with a copy count of 1. For example, "101,102" with two copies gives
                        ' four calls in the order 101, 101, 102, 102.
                        ss = Split(recno, ",")
                        Range = UBound(ss)
                        common.ii = 0
                        While common.ii <= Range
                            recno = ss(common.ii)
                            For tt = 1 To j
                                Call SK_SaleInvoicePreview_NET(FormatPath, recno, "SALE", "sale", "saledetail", OutputMode, Itproductheader, ItBotmline, Itline10, Itline11, Itpheadertype, Itline12, Itline13, Itline14, Itline15, 1, itremarks, itinwordspos, TiPrintCreditAdjust, TiHlinestyle, ExtraLines, i)
                            Next
                            common.ii = common.ii + 1
                        End While
                    Else
                        ' Otherwise the whole record number string goes in a single call, with the
                        ' copy count j left to the preview routine.
                        Call SK_SaleInvoicePreview_NET(FormatPath, recno, "SALE", "sale", "saledetail", OutputMode, Itproductheader, ItBotmline, Itline10, Itline11, Itpheadertype, Itline12, Itline13, Itline14, Itline15, j, itremarks, itinwordspos, TiPrintCreditAdjust, TiHlinestyle, ExtraLines, i)
                    End If
                End If
            End If

            Exit Function
' Shows the error text, then resumes at the statement after the one that failed, so later steps
' still run with whatever values had been set.
Err_Renamed:
        MsgBox(Err.Description)
        Resume Next

    End Function

End Module
