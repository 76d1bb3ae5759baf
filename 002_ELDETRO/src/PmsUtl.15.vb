' Product-level helpers: one totals the tax on an invoice line from the rows of a named tax plan,
' one empties the Prodselection table, and one checks that listed files exist and registers any
' DLLs among them. The tax routine reads TaxPlan rows over the caller's ADO connection and adds up
' tax row by row, so a later row can be charged on earlier rows' tax. The delete routine runs
' either on a freshly opened connection or on the shared pms.G_Con. The file check looks in
' Module1.WArea first, then in the Windows system folder, and returns a text report instead of
' raising errors. All three run under On Error Resume Next, so a failing statement is skipped and
' execution goes on.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports ADODB

Partial Module PmsUtl

    ''' <summary>
    ''' Returns the tax for one line as a two-decimal string. Each TaxPlan row whose trimmed Taxname
    ''' matches P_TaxPlan adds one tax component. Quotes in the plan name are doubled so the name
    ''' stays a valid SQL literal.
    ''' </summary>
    Function Sk_ProdTaxAmt(ByRef P_TaxPlan As Object, ByRef P_Qty As Object, ByRef p_free As Object, ByRef P_Rate As Object, ByRef P_Mrp As Object, ByRef P_DISPER As Object, ByRef P_Con As ADODB.Connection) As Object
        On Error Resume Next
        Dim wTotTaxAmt As Double
        Dim wTotalTaxAmt As Double
        Dim wTaxAmt As Double
        Dim wLessAmt As Double
        Dim wTaxOnAmt As Double
        Dim w1 As Double
        Dim w2 As Double
        Dim wLessAmt1 As Double
        Dim wTaxPercent As Double
        Dim wDis_Amt As Double
        Dim wStr As String = String.Empty
        Dim wTot_Recs As Integer
        Dim WTaxRec As New ADODB.Recordset
        '[3-06-2003]
        wStr = "Select * From TaxPlan Where ltrim(Rtrim(Taxname)) = '" & Replace(LTrim(RTrim(P_TaxPlan)), "'", "''") & "'"
        '[3-06-2003]
        WTaxRec.Open(wStr, P_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' A static cursor is opened so RecordCount is a real count; zero matching rows skips the
        ' loop and returns "0.00".
        wTot_Recs = WTaxRec.RecordCount
        If wTot_Recs > 0 Then
            Do Until WTaxRec.EOF
                ' The discount is worked out on quantity times rate, for example 10 x 20 at 5%
                ' gives 10. It is subtracted only for rate-based rows flagged afterbefore = 1.
                If Val(P_DISPER) > 0 Then
                    wDis_Amt = (Val(P_Qty) * Val(P_Rate) * Val(P_DISPER)) / 100
                End If

                ' A blank Percent or LessPerOnAmt counts as 0, so that row adds no tax or no
                ' deduction.
                If WTaxRec.Fields("Percent").Value.ToString <> "" Then
                    wTaxPercent = WTaxRec.Fields("Percent").Value
                Else
                    wTaxPercent = 0
                End If
                If WTaxRec.Fields("LessPerOnAmt").Value.ToString <> "" Then
                    wLessAmt1 = Format$(WTaxRec.Fields("LessPerOnAmt").Value, "########0.00")
                Else
                    wLessAmt1 = 0
                End If
                ' Because P_Qty is ByRef, adding the free quantity also changes the caller's
                ' variable.
                If WTaxRec.Fields("TaxonFree").Value = True Then
                    P_Qty = Val(P_Qty) + Val(p_free)
                End If
                ' CalculateOn "2" clears the running tax, so this row's base does not include the
                ' tax charged by earlier rows.
                If WTaxRec.Fields("CalculateOn").Value = "2" Then
                    wTotalTaxAmt = 0
                End If
                ' TaxOnRate picks the base: "1" is quantity x rate, "2" is quantity x MRP, and "3"
                ' is MRP with the tax taken back out.
                If WTaxRec.Fields("TaxOnRate").Value = "1" Then
                    wTaxOnAmt = Val(P_Qty) * Val(P_Rate)
                Else
                    If WTaxRec.Fields("TaxOnRate").Value = "2" Then
                        wTaxOnAmt = Val(P_Qty) * Val(P_Mrp)

                        '[20-08-2003]
                        w2 = Val(P_Qty) * Val(P_Mrp)

                        w1 = Val(P_Qty) * Val(P_Rate)

                    Else
                        ' The MRP is treated as tax-inclusive. For example, 2 x 55 = 110 at 10%
                        ' gives 110 / 110 x 100 = 100 as the taxable base.
                        If WTaxRec.Fields("TaxOnRate").Value = "3" Then
                            w1 = 100 + Val(wTaxPercent)
                            w2 = 0
                            wLessAmt = 0
                            wTaxOnAmt = Val(P_Qty) * Val(P_Mrp)
                            If Val(wLessAmt1) > 0 Then
                                wLessAmt = Val(wTaxOnAmt) * Val(wLessAmt1) / 100
                            End If
                            If Val(wTaxOnAmt) > 0 Then
                                If Val(w1) > 0 Then
                                    w2 = Val(wTaxOnAmt) / Val(w1) * 100
                                End If
                            End If
                            wTaxOnAmt = Val(w2)

                            w2 = Val(w2)
                            w1 = Val(P_Qty) * Val(P_Rate)

                            wTaxAmt = Format(Val(w2), "########0.00")
                        End If
                    End If
                End If
                ' LessPerOnAmt takes a percentage off the base before tax. For example, a base of
                ' 200 with 5% off becomes 190.
                If Val(wLessAmt1) > 0 Then
                    wLessAmt = Val(wTaxOnAmt) * Val(wLessAmt1) / 100
                    wLessAmt = Format(Val(wLessAmt), "########0.00")
                End If
                wTaxOnAmt = Val(wTaxOnAmt) - Val(wLessAmt) + Val(wTotalTaxAmt)

                ' afterbefore = 1 together with TaxOnRate "1" means tax is charged on the rate
                ' after the line discount is removed.
                If WTaxRec.Fields("afterbefore").Value = 1 And WTaxRec.Fields("TaxOnRate").Value = "1" Then
                    wTaxOnAmt = Val(wTaxOnAmt) - Val(wDis_Amt)
                End If

                wTaxOnAmt = Val(wTaxOnAmt) + Val(wTotalTaxAmt)
                ' The tax for each row is rounded to two decimals before it is added, so the total
                ' is a sum of rounded row amounts. For example, 190 at 4% gives 7.60.
                wTaxAmt = Val(wTaxOnAmt) * Val(wTaxPercent) / 100
                wTaxAmt = Format(Val(wTaxAmt), "########0.00")
                ' wTotalTaxAmt feeds the next row's base (tax on tax), and wTotTaxAmt is the
                ' figure the function returns.
                wTotalTaxAmt = Val(wTotalTaxAmt) + Val(wTaxAmt)
                wTotTaxAmt = Val(wTotTaxAmt) + Val(wTaxAmt)
                WTaxRec.MoveNext()
            Loop
        End If
        If WTaxRec Is Nothing = False Then
            WTaxRec.Close()
        End If
        Return Format(Val(wTotTaxAmt), "########0.00")
    End Function
    ''' <summary>
    ''' Empties Prodselection. P_Strcnn only chooses the connection: when it is non-blank, a new
    ''' connection is opened from pms.ADOStrcnn; when it is blank, the shared pms.G_Con is used.
    ''' Nothing is returned.
    ''' </summary>
    Function Sk_DeleteProdSelectionTbl(Optional ByRef P_Strcnn As String = "") As Object
        On Error Resume Next
        Dim wChkStr As String = String.Empty
        Dim wStr As String = String.Empty
        Dim MainRs As New ADODB.Recordset
        Dim wCn As ADODB.Connection
        If LTrim(RTrim(P_Strcnn)) <> "" Then
            wCn = New ADODB.Connection
            wCn.Open(pms.ADOStrcnn)

            '[6-10-2003]
            wChkStr = "Delete * From Prodselection"
            ' Opening a recordset with a DELETE statement just executes it; no rows come back.
            MainRs.Open(wChkStr, wCn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Else
            wStr = "Delete * From Prodselection"
            MainRs.Open(wStr, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        End If
        ' On the pms.G_Con path wCn was never set, so this Close raises an error that On Error
        ' Resume Next passes over, and the shared connection stays open.
        wCn.Close()
        wCn = Nothing
        wChkStr = Nothing
        wStr = Nothing
        MainRs = Nothing
    End Function
    ''' <summary>
    ''' Takes a list of file names joined by P_Seperator. It returns Nothing when every file is
    ''' found and every DLL registers. Otherwise it returns a report with lines separated by
    ''' carriage returns.
    ''' </summary>
    Function Sk_FindFile(ByRef P_Files As Object, ByRef P_Seperator As Object) As Object
        On Error Resume Next
        Dim wDllStr As String = String.Empty
        Dim wErr As Integer
        Dim wIErr1Str As String = String.Empty
        Dim wIErr2Str As String = String.Empty
        Dim wIErr3Str As String = String.Empty
        Dim wIErr4Str As String = String.Empty
        Dim wIErr5Str As String = String.Empty
        Dim wExtStr As String = String.Empty
        Dim wMissedFilesStr As String = String.Empty
        Dim wChk_File As String = String.Empty
        Dim wFileFound As Integer
        Dim wDIRStr As String = String.Empty
        Dim iI As Integer
        Dim wFiles As Object
        Dim Fs As New IWshRuntimeLibrary.FileSystemObject
        wFiles = Split(P_Files, P_Seperator)
        For iI = LBound(wFiles) To UBound(wFiles)
            Dim wFileName As String = wFiles(iI)
            wFileFound = 0
            ' The application's work folder is searched first; the system folder is tried only
            ' when the file is not there.
            wChk_File = Module1.WArea & "\" & wFileName
            If Fs.FileExists(wChk_File) = False Then
                wDIRStr = Fs.GetSpecialFolder(IWshRuntimeLibrary.SpecialFolderConst.SystemFolder).Path
                wChk_File = wDIRStr & "\" & wFileName
                If Fs.FileExists(wChk_File) = False Then
                    If wMissedFilesStr = "" Then
                        wMissedFilesStr = "Missed Files !!!" & vbCr & "    " & wFileName
                    Else
                        wMissedFilesStr = wMissedFilesStr & vbCr & "    " & wFileName
                    End If
                Else
                    ' Any non-zero wFileFound marks the file as found; wChk_File then holds the
                    ' path where it was found, which is the one registered below.
                    wFileFound = 5
                End If
            Else
                wFileFound = 5
            End If

            If wFileFound > 0 Then
                ' Only names whose last three characters are DLL (any case) are self-registered;
                ' other found files are just confirmed to exist.
                wExtStr = Microsoft.VisualBasic.Right(wFileName, 3)
                If Microsoft.VisualBasic.UCase(wExtStr) = "DLL" Then
                    wIErr1Str = "Could Not Initialize OLE In Order To Register File"
                    wIErr2Str = "LoadLibrary() Failed While Registering File"
                    wIErr3Str = "No Entry Point For DllRegisterServer() Was Found"
                    wIErr4Str = "DllRegisterServer() In The File Returned Failure"
                    wIErr5Str = "Unexpected Error While Registering File"
                    wErr = DLLSelfRegister(wChk_File)
                    ' Codes 2 to 5 map to specific messages; 0 is success; any other code,
                    ' including 1, gets the generic message.
                    Select Case wErr
                        Case 0
                        Case 2
                            If wDllStr = "" Then
                                wDllStr = "Unregistered Dlls : !!!" & vbCr & "    " & wFileName & " - " & wIErr1Str
                            Else
                                wDllStr = wDllStr & vbCr & "    " & wFileName & " - " & wIErr1Str
                            End If
                        Case 3
                            If wDllStr = "" Then
                                wDllStr = "Unregistered Dlls : !!!" & vbCr & "    " & wFileName & " - " & wIErr2Str
                            Else
                                wDllStr = wDllStr & vbCr & "    " & wFileName & " - " & wIErr2Str
                            End If
                        Case 4
                            If wDllStr = "" Then
                                wDllStr = "Unregistered Dlls : !!!" & vbCr & "    " & wFileName & " - " & wIErr3Str
                            Else
                                wDllStr = wDllStr & vbCr & "    " & wFileName & " - " & wIErr3Str
                            End If
                        Case 5
                            If wDllStr = "" Then
                                wDllStr = "Unregistered Dlls : !!!" & vbCr & "    " & wFileName & " - " & wIErr4Str
                            Else
                                wDllStr = wDllStr & vbCr & "    " & wFileName & " - " & wIErr4Str
                            End If
                        Case Else
                            If wDllStr = "" Then
                                wDllStr = "Unregistered Dlls : !!!" & vbCr & "    " & wFileName & " - " & wIErr5Str
                            Else
                                wDllStr = wDllStr & vbCr & "    " & wFileName & " - " & wIErr5Str
                            End If
                    End Select
                End If
            End If
        Next iI
        ' If only DLL failures occurred, the result starts with a carriage return, because Chr(13)
        ' is appended to the still-empty return value.
        If wMissedFilesStr <> "" Then Sk_FindFile = wMissedFilesStr
        If wDllStr <> "" Then Sk_FindFile = Sk_FindFile & Chr(13) & wDllStr
    End Function
End Module
