' Works out which kind of accounting document is in the selected cell of a hierarchical flex grid
' and sends it to the matching printer routine. It does this by finding a type prefix in the cell
' text, such as SALE-, PUR-, a configurable transfer prefix, MRT-, VHR-, JRL-, CDT- or DBT-, and
' taking the document number that follows it. When the invoiceformatselection parameter is False,
' it looks up the print layout number for that document type in Mytable900 and calls a fixed print
' routine. Otherwise it fills in and opens PrintDialog modally so the user can choose the layout.
' The shared recordsets Mytable900 and Mytable341, the database handle Db and the flags Menu3q and
' Menu1101q are module-level state that must already be open or set up before this is called.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO.File
Imports System.Data.OleDb
Imports Scripting

Imports zxing
Imports zxing.common
Imports zxing.qrcode
Imports zxing.datamatrix
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop
Imports Microsoft.office.Interop.Access.Dao
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Vbe.Interop.Forms
Imports Microsoft.Office
Imports ADODB
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Net.Mime.MediaTypeNames
Imports ELDETRO.General

Partial Module PmsUtl

    ''' <summary>
    ''' Prints the document whose reference is in the grid's current cell. TargetMsh must be an
    ''' AxMSHFlexGrid. The return value is never assigned, so callers always receive Nothing, and
    ''' all of the work happens through side effects.
    ''' </summary>
    Function PrintRecordFromReport(ByRef TargetMsh As Object) As Object 'PC-14-09-2021
        ' With Resume Next, a failing statement such as a grid cast, parameter lookup, seek or
        ' print call is skipped and execution moves on to the next line. Variables therefore keep
        ' whatever value they had before the failure.
        On Error Resume Next
        Dim PrintRecordFrom As String = String.Empty
        Dim _Table900 As Microsoft.office.Interop.Access.Dao.Recordset
        Dim INVOICE As String = String.Empty
        Dim ROWP As Integer
        Dim COLP As Integer
        Dim EXTRACTREFERENCE As String = String.Empty
        Dim invoiceprintnoo As Object
        Dim BILLPREFIX As String = String.Empty
        Dim i, temp, temp1 As Integer
        Dim temp2 As Object
        Dim writeString As String = String.Empty
        Dim BackUpFileName As String = String.Empty
        Dim temp12 As Integer
        Dim l, m As Integer
        Dim BILLPREFTIN As String = String.Empty
        Dim BILLPREFTOUT As String = String.Empty
        Dim p As Integer
        Dim temp19 As Integer
        Dim temp25 As Integer
        Dim temp26 As Integer
        Dim l1, l2, l3 As Integer
        Dim billprintnoo As Object
        ' Under Option Strict Off this is a late-bound conversion from Object to the grid control
        ' type.
        Dim TargetGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = TargetMsh
        ' Row and Col are the grid's current cell, so the reference comes from whatever cell the
        ' user last selected.
        ROWP = TargetGrid.Row
        COLP = TargetGrid.Col
        INVOICE = ""

        ' The transfer-out prefix can be configured. An empty parameter falls back to "TOUT-", and
        ' any other value gets a hyphen appended, so "TRF" becomes "TRF-".
        BILLPREFTOUT = KbModCommonForAll.GetParameterDataTable("ToutReportWord", False, 0)
        If BILLPREFTOUT = "" Then
            BILLPREFTOUT = "TOUT-"
        Else
            BILLPREFTOUT = BILLPREFTOUT & "-"
        End If

        ' The transfer-in prefix is built the same way as the transfer-out one, with "TIN-" as the
        ' default.
        BILLPREFTIN = KbModCommonForAll.GetParameterDataTable("TinReportWord", False, 0)
        If BILLPREFTIN = "" Then
            BILLPREFTIN = "TIN-"
        Else
            BILLPREFTIN = BILLPREFTIN & "-"
        End If

        ' Each InStr gives the 1-based position of a prefix in the upper-cased cell text, or 0
        ' when that prefix is absent. Text before a prefix is ignored, so "NO SALE-12" still
        ' matches SALE- at position 4.
        EXTRACTREFERENCE = TargetGrid.get_TextMatrix(ROWP, COLP)
        temp19 = InStr(UCase(EXTRACTREFERENCE), "SALE" & "-")
        temp12 = InStr(UCase(EXTRACTREFERENCE), "PUR" & "-")
        temp1 = InStr(UCase(EXTRACTREFERENCE), BILLPREFTOUT) 'PC-1015-2021
        temp = InStr(UCase(EXTRACTREFERENCE), BILLPREFTIN) 'PC-1015-2021
        temp25 = InStr(UCase(EXTRACTREFERENCE), "MRT-")       'proj-*2006
        temp26 = InStr(UCase(EXTRACTREFERENCE), "VHR-")       'proj-*2006
        l3 = InStr(UCase(EXTRACTREFERENCE), "JRL-")         'proj-*2006
        l2 = InStr(UCase(EXTRACTREFERENCE), "CDT-")         'proj-*2006
        l1 = InStr(UCase(EXTRACTREFERENCE), "DBT-")         'proj-*2006

        ' The prefixes are tested in a fixed order: SALE, PUR, transfer-out, transfer-in, MRT,
        ' VHR, JRL, CDT, DBT. The first match wins even if several prefixes appear. If nothing
        ' matches, PrintRecordFrom stays empty and the Select below does nothing.
        PrintRecordFrom = ""
        If temp19 > 0 Then
            PrintRecordFrom = "SALE"
            ' Mid starts just after the hyphen and takes the rest of the original text, keeping
            ' its case. For "SALE-1001", temp19 = 1 and the start is 5 + 1 = 6, which gives
            ' "1001".
            INVOICE = Mid(EXTRACTREFERENCE, Len("SALE" & "-") + temp19)
        Else
            If temp12 > 0 Then
                PrintRecordFrom = "PUR"
                INVOICE = Mid(EXTRACTREFERENCE, Len("PUR" & "-") + temp12)
            Else
                If temp1 > 0 Then
                    PrintRecordFrom = "TOUT"
                    ' The start offset uses the length of the configured prefix, so a prefix of
                    ' "TRF-" at position 1 makes the document number start at character 5.
                    INVOICE = Mid(EXTRACTREFERENCE, Len(BILLPREFTOUT) + temp1) 'PC-1015-2021
                Else
                    If temp > 0 Then
                        PrintRecordFrom = "TIN"
                        INVOICE = Mid(EXTRACTREFERENCE, Len(BILLPREFTIN) + temp) 'PC-1015-2021
                    ElseIf temp25 > 0 Then                             'proj-*2006
                        PrintRecordFrom = "MRT"
                        INVOICE = Mid(EXTRACTREFERENCE, Len("MRT-") + temp25)
                    ElseIf temp26 > 0 Then                             'proj-*2006
                        PrintRecordFrom = "VHR"
                        INVOICE = Mid(EXTRACTREFERENCE, Len("VHR-") + temp26)
                    ElseIf l3 > 0 Then                                 'proj-*2006
                        PrintRecordFrom = "JRL"
                        INVOICE = Mid(EXTRACTREFERENCE, Len("JRL-") + l3)
                    ElseIf l2 > 0 Then                                 'proj-*2006
                        PrintRecordFrom = "CDT"
                        INVOICE = Mid(EXTRACTREFERENCE, Len("CDT-") + l2)
                    ElseIf l1 > 0 Then                                 'proj-*2006
                        PrintRecordFrom = "DBT"
                        INVOICE = Mid(EXTRACTREFERENCE, Len("DBT-") + l1)
                    Else
                    End If
                End If
            End If
        End If
        ' Spaces are stripped from both ends, so a cell like "SALE- 1001 " yields "1001".
        ' billprintnoo starts as the same trimmed number and is what goes into the dialog's Text5
        ' box.
        INVOICE = LTrim(RTrim(INVOICE))
        billprintnoo = LTrim(Trim(INVOICE))

        ' Each branch follows the same shape: read the invoiceformatselection parameter, then
        ' either print directly from the stored layout number or open PrintDialog preset for that
        ' document type.
        Select Case PrintRecordFrom

            Case "SALE"
                billprintnoo = INVOICE
                ' These index settings prepare the table-type DAO recordsets. Mytable900 must be
                ' indexed on distributionparameter1 for the Seek further down.
                Mytable900.Index = "distributionparameter1"
                Mytable341.Index = "BillSeries1"
                ' When Mytable341 has rows, the bill prefix is the first (billseriessize - 1)
                ' characters of the number. With billseriessize = 4 and INVOICE = "AB/123",
                ' Mid(INVOICE, 1, 3) gives "AB/".
                If Mytable341.RecordCount > 0 Then
                    temp2 = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)
                    BILLPREFIX = Mid(INVOICE, 1, temp2 - 1)
                Else
                    BILLPREFIX = ""
                End If
                ' Menu3q is held at 503 for the whole sale print and set back to 0 once the branch
                ' ends.
                Menu3q = 503
                l = 0
                i = 0
                m = 0
                ' False means the layout is fixed by configuration and printing starts straight
                ' away without asking the user.
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    Mytable900.MoveFirst()
                    Mytable900.Index = "distributionparameter1"
                    ' Seek looks up the DISTRIBUTION key on the current index, and NoMatch tells
                    ' whether it was found. Only a match (p = 1) leads to printing.
                    Mytable900.Seek("=", "DISTRIBUTION")
                    If Mytable900.NoMatch = False Then
                        p = 1
                    Else
                        p = 0
                    End If

                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value

                        ' invoiceprintno picks the sale layout. Values 2, 6, 21, 22, 44 and 403,
                        ' and any value not listed, print nothing. Some routines get the number
                        ' and others get Nothing or 0.
                        Select Case invoiceprintnoo
                            Case 1
                                InvoicePrintDosGeneral3(0) 'PC-02-02-2022
                            Case 2
                            Case 3
                                InvoicePrintDosGeneral3Half(Nothing) 'PC-15-09-2021
                            Case 4
                                InvoicePrintDosGeneral4()
                            Case 5
                                InvoicePrintDosGeneral4Half(billprintnoo)
                            Case 6
                            Case 21                                             'Pc-14-01-2022
                            Case 22                                             'Pc-14-01-2022
                            Case 30
                                InvoicePrintDosGeneral4HalfNew(Nothing) 'PC-02-02-2022
                            Case 4444  'pc-2307-14-09-2021
                                ModDos.InvoicePrintDosGeneral4444Half(billprintnoo, "", 1, "", "")
                            Case 44  'pc-2307-14-09-2021
                            Case 444  'pc-2307-14-09-2021
                                InvoicePrintDosGeneral444(Nothing)
                            Case 203  'pc-2307-14-09-2021
                                InvoicePrintDosGeneral203Half(0) 'PC-1106-2021
                            Case 302  'pc-2307-14-09-2021
                                InvoicePrintDosGeneral302Half(Nothing) 'PC-23-12-2021
                            Case 403                                                    'PC-20-04-2020
                            Case 100
                                InvoicePrintWindows(Nothing)               'psc-511-14-09-2021
                        End Select
                    End If
                Else
                    ' The user-selection path shows Frame8 and presets the dialog's fields before
                    ' opening it modally.
                    PrintDialog.Frame8.Visible = True
                    If Len(BILLPREFIX) > 0 Then
                        ' Single quotes in the prefix are doubled so the prefix stays a valid SQL
                        ' string literal. Only SALE rows of billseries with that exact series name
                        ' are read.
                        writeString = "select billseries.* from billseries where seriesname='" & VB.Replace(BILLPREFIX, "'", "''") & "' and billtype = 'SALE' "
                        _Table900 = Db.OpenRecordset(writeString, RecordsetTypeEnum.dbOpenDynaset)
                        If _Table900.RecordCount > 0 Then
                            _Table900.MoveFirst()
                            ' The layout name stored for the series is upper-cased. An empty name
                            ' falls back to DISTRIBUTION. If there is no billseries row, Combo1
                            ' keeps its current text.
                            BackUpFileName = UCase(_Table900.Fields("PrintRecordName").Value)
                            If BackUpFileName <> "" Then
                                PrintDialog.Combo1.Text = BackUpFileName
                            Else
                                PrintDialog.Combo1.Text = "DISTRIBUTION"
                            End If
                        End If
                    Else
                        PrintDialog.Combo1.Text = "DISTRIBUTION"
                    End If
                    ' Tag tells the dialog which document type it is printing, and Text5 carries
                    ' the document number.
                    PrintDialog.Tag = "DISTRIBUTION"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.ShowDialog()
                End If
                ' Menu3q is cleared on both the direct path and the dialog path once printing or
                ' the dialog returns.
                Menu3q = 0

            Case "TOUT"
                ' Menu1101q is the transfer-out counterpart of Menu3q and is set to 503 here, then
                ' reset to 0 at the end of the branch.
                Menu1101q = 503
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    ' Transfer-out has no index seek. It scans Mytable900 from the first row for a
                    ' recordname that equals TRANSFEROUT after trimming and upper-casing. If none
                    ' is found, the cursor ends at EOF and p stays 0, so nothing prints.
                    Mytable900.MoveFirst()
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "TRANSFEROUT" Then
                                p = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If


                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        ' Unlike the sale branch, any layout number not listed falls back to the
                        ' 4444 transfer-out routine. Values 2, 6, 44 and 444 still print nothing.
                        Select Case invoiceprintnoo
                            Case 1
                                TransferOutPrintDosGeneral(Nothing)
                            Case 2
                            Case 5
                                TransferOutPrintDosGeneral4Half(0) 'PC-15-09-2021
                            Case 6
                            Case 44
                            Case 444
                            Case 4444
                                ModFunctions.TransferOutPrintDosGeneral4444Half(billprintnoo)
                            Case 203
                                TransferOutPrintDosGeneral203Half(0)
                            Case Else
                                ModFunctions.TransferOutPrintDosGeneral4444Half(billprintnoo)
                        End Select
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "TRANSFEROUT"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "TRANSFEROUT"
                    PrintDialog.ShowDialog()
                End If
                Menu1101q = 0

            Case "PUR"
                ' Purchase uses the same row scan, looking for a PURCHASE row. Before the scan, p
                ' is still 0 from its declaration because only one branch runs per call.
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "PURCHASE" Then
                                p = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value

                        ' Every outcome except layout 4444 uses the general purchase routine. That
                        ' includes unknown layout numbers and a missing PURCHASE row.
                        Select Case invoiceprintnoo
                            Case 1
                                PurchasePrintDosGeneral3(INVOICE)
                            Case 4444  'pc-23232-14-09-2021
                                ModDos.PurchasePrintDosGeneral4444Half(INVOICE, "", 1, "", "")
                            Case Else
                                PurchasePrintDosGeneral3(INVOICE)
                        End Select
                    Else
                        ' When no PURCHASE row exists, the general purchase routine still prints,
                        ' so a purchase reference always produces some output on this path.
                        PurchasePrintDosGeneral3(INVOICE)
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "PURCHASE"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "PURCHASE"
                    PrintDialog.ShowDialog()
                End If
            Case "TIN"
                ' Transfer-in looks for a TRANSFERIN row. Layout 4444 uses the half-page routine,
                ' and every other case, including a missing row, uses TransferInPrintDosGeneral3.
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "TRANSFERIN" Then
                                p = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value

                        Select Case invoiceprintnoo
                            Case 1
                                TransferInPrintDosGeneral3(INVOICE)              'pcv2-Mar10-22
                            Case 4444  'pc-23232-14-09-2021
                                ModFunctions.TransferInPrintDosGeneral4444Half(INVOICE)      'pcv2-Mar10-22
                            Case Else
                                TransferInPrintDosGeneral3(INVOICE)              'pcv2-Mar10-22
                        End Select
                    Else
                        TransferInPrintDosGeneral3(INVOICE)                           'pcv2-Mar10-22
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "TRANSFERIN"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "TRANSFERIN"
                    PrintDialog.ShowDialog()
                End If
            Case "DBT"
                ' Debit notes follow the same pattern: a DEBITNOTE row with layout 4444 picks the
                ' half-page routine, and anything else falls back to DebitPrintDosGeneral3.
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "DEBITNOTE" Then
                                p = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then

                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        Select Case invoiceprintnoo
                            Case 1
                                DebitPrintDosGeneral3(INVOICE)
                            Case 4444  'pc-2307-14-09-2021
                                ModFunctions.DebitPrintDosGeneral4444Half(INVOICE)

                            Case Else
                                DebitPrintDosGeneral3(INVOICE)
                        End Select
                    Else
                        DebitPrintDosGeneral3(INVOICE)
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "DEBITNOTE"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "DEBITNOTE"
                    PrintDialog.ShowDialog()
                End If
            Case "CDT"
                ' Credit notes look for a CREDITNOTE row. Layout 4444 goes to the ModDos half-page
                ' routine with fixed extra arguments, and everything else goes to
                ' CreditPrintDosGeneral3.
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "CREDITNOTE" Then
                                p = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        Select Case invoiceprintnoo
                            Case 1
                                CreditPrintDosGeneral3(INVOICE)
                            Case 4444  'pc-2307-14-09-2021
                                ModDos.CreditPrintDosGeneral4444Half(INVOICE, "", 1, "", "")
                            Case Else
                                CreditPrintDosGeneral3(INVOICE)
                        End Select
                    Else
                        CreditPrintDosGeneral3(INVOICE)
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "CREDITNOTE"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "CREDITNOTE"
                    PrintDialog.ShowDialog()
                End If
            Case "MRT"
                ' Money receipts look for a MONEYRECEIPT row. The loop sets p and then exits on
                ' the same check, so the cursor stays on the matching row.
                billprintnoo = INVOICE
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "MONEYRECEIPT" Then
                                p = 1
                            End If
                            If p = 1 Then Exit Do
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        Select Case invoiceprintnoo
                            Case 1
                                ' Layout 1 passes Nothing, while every other direct path in this
                                ' branch passes the trimmed receipt number.
                                MoneyPrintDosGeneral(Nothing)               'pc-285-24-08-2021 '
                            Case 4444  'pc-2307-14-09-2021
                                ModDos.MoneyPrintDosGeneral4444Half(INVOICE, "", 1, "", "")
                            Case Else
                                MoneyPrintDosGeneral(INVOICE)
                        End Select
                    Else
                        MoneyPrintDosGeneral(INVOICE)
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "MONEYRECEIPT"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "MONEYRECEIPT"
                    PrintDialog.ShowDialog()
                End If

            ' For vouchers there is no direct print routine. Layouts 1 and 4444 return at once,
            ' and any other value or a missing VOUCHER row simply reaches the end of the function.
            Case "VHR"
                billprintnoo = INVOICE

                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    Mytable900.MoveFirst()
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "VOUCHER" Then p = 1
                            If p = 1 Then Exit Do
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        Select Case invoiceprintnoo
                            Case 1
                                Exit Function
                            Case 4444  'pc-2307-14-09-2021
                                Exit Function
                        End Select
                    End If
                Else
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "VOUCHER"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "VOUCHER"
                    PrintDialog.ShowDialog()
                    ' On the dialog path the function returns right after the modal dialog closes.
                    ' That has the same effect as falling through, since no code follows the
                    ' Select.
                    Exit Function
                End If

            ' Journals look for a JOURNAL row. Layout 4444 uses the ModFunctions half-page
            ' routine, and every other case, including a missing row, uses JournalPrintDosGeneral.
            Case "JRL"
                If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    Mytable900.MoveFirst()
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        Do While ((Mytable900.EOF) = False)
                            If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "JOURNAL" Then p = 1
                            If p = 1 Then Exit Do
                            Mytable900.MoveNext()

                        Loop
                    End If
                    If p = 1 Then
                        invoiceprintnoo = Mytable900.Fields("invoiceprintno").Value
                        Select Case invoiceprintnoo
                            Case 1
                                JournalPrintDosGeneral(INVOICE)
                            Case 4444  'pc-2307-14-09-2021
                                ModFunctions.JournalPrintDosGeneral4444Half(INVOICE)
                            Case Else
                                JournalPrintDosGeneral(INVOICE)
                        End Select
                    Else
                        JournalPrintDosGeneral(INVOICE)
                    End If
                Else
                    ' As in the other branches, the dialog path leaves the choice of layout to the
                    ' user, with JOURNAL preselected and the journal number in Text5.
                    PrintDialog.Frame8.Visible = True
                    PrintDialog.Tag = "JOURNAL"
                    PrintDialog.Text5.Text = billprintnoo
                    PrintDialog.Combo1.Text = "JOURNAL"
                    PrintDialog.ShowDialog()
                End If
        End Select

    End Function

End Module
