' Supports the distribution-parameter form by checking whether a print record name already exists,
' translating between numeric bill codes and bill-type names, and linking a record name to rows in
' the BillSeries table. Each database routine opens its own ADODB connection from ADOStrcnn and
' builds SQL from the controls of the default form instance Sk_FrmDistributionPara, doubling
' single quotes in the values. The code in Txtremarksstyle goes through mkm_getBillType and
' mkm_getDosOrWindowPrint, which choose whether the DOS column PrintRecordName or the Windows
' column PrintRecordNameWin is read or written. Another routine moves the preview file kept under
' the application's PrintSetting folder. Errors resume at the next statement, so a failing step
' does not stop the routine.
Partial Module Sk_ModDistributionPara

#Region "Form Method"


    ''' <summary>
    ''' Returns True only when the trimmed name in Text1 differs from Text2 and at least one
    ''' distributionparameter row has that record name, ignoring spaces around the stored name.
    ''' </summary>
    Public Function Sk_DplDistParaRecordName() As Boolean

        On Error GoTo ERR1
        Dim tmpQry As String
        Dim rs As ADODB.Recordset
        Dim CN As ADODB.Connection
        Dim recordcount As Integer
        tmpQry = String.Empty
        ' Works on the form's default instance, so it reads whatever the open form currently
        ' shows.
        Dim ObjForm As Sk_FrmDistributionPara = Sk_FrmDistributionPara
        Sk_DplDistParaRecordName = False
        ' When Text1 and Text2 hold the same trimmed text, the function returns False without a
        ' query, so keeping a record's own name never counts as a duplicate.
        If ObjForm.Text1.Text.Trim = ObjForm.Text2.Text.Trim Then Exit Function
        rs = New ADODB.Recordset
        CN = New ADODB.Connection
        CN.Open(ADOStrcnn)
        ' The column is trimmed on both sides inside SQL, so a stored value like ' Rec1 ' matches
        ' the input 'Rec1'.
        tmpQry = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & Replace(ObjForm.Text1.Text.Trim, "'", "''") & "'"
        rs.Open(tmpQry, CN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The count is copied before the recordset is closed, because the result is decided after
        ' both objects are released.
        recordcount = rs.RecordCount
        If rs IsNot Nothing Then rs.Close()
        If CN IsNot Nothing Then CN.Close()
        If recordcount > 0 Then Sk_DplDistParaRecordName = True Else Sk_DplDistParaRecordName = False
        ObjForm = Nothing
        CN = Nothing
        rs = Nothing
        recordcount = Nothing
        tmpQry = Nothing
        Exit Function
' Any runtime error resumes at the following statement. If opening the query fails, for example,
' recordcount keeps its default of 0 and the function returns False.
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Maps a bill code to its type name. Both the short form and the same digits followed by "01"
    ''' give one name, so "12" and "1201" both return "PACKINGSLIP". An empty string, "0" or any
    ''' code not listed returns "".
    ''' </summary>
    Public Function mkm_getBillType(ByRef billcode As String) As String

        On Error GoTo ERR1
        mkm_getBillType = ""
        ' Empty and "0" are handled first so they never reach the table below.
        If (billcode = "" Or billcode = "0") Then
            mkm_getBillType = ""
        Else
            If billcode = "11" Or billcode = "1101" Then
                mkm_getBillType = "SALE"
            ElseIf billcode = "12" Or billcode = "1201" Then
                mkm_getBillType = "PACKINGSLIP"
            ElseIf billcode = "13" Or billcode = "1301" Then
                mkm_getBillType = "SALEORDER"
            ElseIf billcode = "14" Or billcode = "1401" Then
                mkm_getBillType = "SAMPLE"
            ElseIf billcode = "15" Or billcode = "1501" Then
                mkm_getBillType = "MONEYRECEIPT"
            ElseIf billcode = "21" Or billcode = "2101" Then
                mkm_getBillType = "PURCHASE"
            ElseIf billcode = "22" Or billcode = "2201" Then
                mkm_getBillType = "CHALLAN"
            ElseIf billcode = "24" Or billcode = "2401" Then
                mkm_getBillType = "ORDERFORM"
            ElseIf billcode = "31" Or billcode = "3101" Then
                mkm_getBillType = "CREDITNOTE"
            ElseIf billcode = "32" Or billcode = "3201" Then
                mkm_getBillType = "TRANSFERIN"
            ElseIf billcode = "33" Or billcode = "3301" Then
                mkm_getBillType = "TRANSFEROUT"
            ElseIf billcode = "34" Or billcode = "3401" Then
                mkm_getBillType = "REPLACEIN"
            ElseIf billcode = "35" Or billcode = "3501" Then
                mkm_getBillType = "REPLACEOUT"
            ElseIf billcode = "36" Or billcode = "3601" Then
                mkm_getBillType = "SHORTAGE"
            ElseIf billcode = "37" Or billcode = "3701" Then
                mkm_getBillType = "SURPLUS"
            ElseIf billcode = "38" Or billcode = "3801" Then
                mkm_getBillType = "BREAKAGE"
            ElseIf billcode = "39" Or billcode = "3901" Then
                mkm_getBillType = "GODOWNTRANSFER"
            ElseIf billcode = "310" Or billcode = "31001" Then
                mkm_getBillType = "QUOTATION"
            ElseIf billcode = "311" Or billcode = "31101" Then
                mkm_getBillType = "HOLD"
            ElseIf billcode = "312" Or billcode = "31201" Then
                mkm_getBillType = "RELEASE"
            ElseIf billcode = "313" Or billcode = "31301" Then
                mkm_getBillType = "DEBITNOTE"
            ElseIf billcode = "51" Or billcode = "5101" Then
                mkm_getBillType = "VOUCHER"
            ElseIf billcode = "52" Or billcode = "5201" Then
                mkm_getBillType = "JOURNAL"
            ElseIf billcode = "53" Or billcode = "5301" Then
                mkm_getBillType = "MJOURNAL"
            End If
        End If
        Exit Function
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Reverses mkm_getBillType, but it returns only the long "01" form, as "SALE" gives "1101".
    ''' Passing that result to mkm_getDosOrWindowPrint therefore always yields "WINDOW".
    ''' </summary>
    Public Function JK_getBillcode(ByRef billType As String) As String

        On Error GoTo ERR1
        JK_getBillcode = ""
        ' An empty type and any unknown type both return "0", which mkm_getBillType and
        ' mkm_getDosOrWindowPrint turn back into "".
        If billType = "" Then
            JK_getBillcode = "0"
        ElseIf billType = "SALE" Then
            JK_getBillcode = "1101"
        ElseIf billType = "PACKINGSLIP" Then
            JK_getBillcode = "1201"
        ElseIf billType = "SALEORDER" Then
            JK_getBillcode = "1301"
        ElseIf billType = "SAMPLE" Then
            JK_getBillcode = "1401"
        ElseIf billType = "MONEYRECEIPT" Then
            JK_getBillcode = "1501"
        ElseIf billType = "PURCHASE" Then
            JK_getBillcode = "2101"
        ElseIf billType = "CHALLAN" Then
            JK_getBillcode = "2201"
        ElseIf billType = "ORDERFORM" Then
            JK_getBillcode = "2401"
        ElseIf billType = "CREDITNOTE" Then
            JK_getBillcode = "3101"
        ElseIf billType = "TRANSFERIN" Then
            JK_getBillcode = "3201"
        ElseIf billType = "TRANSFEROUT" Then
            JK_getBillcode = "3301"
        ElseIf billType = "REPLACEIN" Then
            JK_getBillcode = "3401"
        ElseIf billType = "REPLACEOUT" Then
            JK_getBillcode = "3501"
        ElseIf billType = "SHORTAGE" Then
            JK_getBillcode = "3601"
        ElseIf billType = "SURPLUS" Then
            JK_getBillcode = "3701"
        ElseIf billType = "BREAKAGE" Then
            JK_getBillcode = "3801"
        ElseIf billType = "GODOWNTRANSFER" Then
            JK_getBillcode = "3901"
        ElseIf billType = "QUOTATION" Then
            JK_getBillcode = "31001"
        ElseIf billType = "HOLD" Then
            JK_getBillcode = "31101"
        ElseIf billType = "RELEASE" Then
            JK_getBillcode = "31201"
        ElseIf billType = "DEBITNOTE" Then
            JK_getBillcode = "31301"
        ElseIf billType = "VOUCHER" Then
            JK_getBillcode = "5101"
        ElseIf billType = "JOURNAL" Then
            JK_getBillcode = "5201"
        ElseIf billType = "MJOURNAL" Then
            JK_getBillcode = "5301"
        Else
            JK_getBillcode = "0"
        End If
        Exit Function
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Picks the print mode from the form of the code. Short codes give "DOS" and codes ending in
    ''' "01" give "WINDOW", so "21" gives "DOS" and "2101" gives "WINDOW". Anything else gives "",
    ''' and callers then skip both modes.
    ''' </summary>
    Public Function mkm_getDosOrWindowPrint(ByRef billcode As String) As String

        On Error GoTo ERR1
        mkm_getDosOrWindowPrint = ""
        If (billcode = "" Or billcode = "0") Then
            mkm_getDosOrWindowPrint = ""
        ElseIf (billcode = "11" Or billcode = "12" Or billcode = "13" Or billcode = "14" Or billcode = "15" Or billcode = "21" Or billcode = "22" Or billcode = "24" Or billcode = "31" Or billcode = "32" Or billcode = "33" Or billcode = "34" Or billcode = "35" Or billcode = "36" Or billcode = "37" Or billcode = "38" Or billcode = "39" Or billcode = "310" Or billcode = "311" Or billcode = "312" Or billcode = "313" Or billcode = "51" Or billcode = "52" Or billcode = "53") Then
            mkm_getDosOrWindowPrint = "DOS"
        ElseIf (billcode = "1101" Or billcode = "1201" Or billcode = "1301" Or billcode = "1401" Or billcode = "1501" Or billcode = "2101" Or billcode = "2201" Or billcode = "2401" Or billcode = "3101" Or billcode = "3201" Or billcode = "3301" Or billcode = "3401" Or billcode = "3501" Or billcode = "3601" Or billcode = "3701" Or billcode = "3801" Or billcode = "3901" Or billcode = "31001" Or billcode = "31101" Or billcode = "31201" Or billcode = "31301" Or billcode = "5101" Or billcode = "5201" Or billcode = "5301") Then
            mkm_getDosOrWindowPrint = "WINDOW"
        End If
        Exit Function
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Refills billseriese_combo with the series names stored for one bill type, with a blank entry
    ''' added.
    ''' </summary>
    Public Sub mkm_bindBillSeries(ByRef billType As String)
        On Error GoTo ERR1
        Dim CN As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim tmpQry As String
        tmpQry = String.Empty
        With Sk_FrmDistributionPara
            ' The combo is cleared before the query, so if the query fails the list stays empty
            ' rather than keeping the names of another type.
            .billseriese_combo.Items.Clear()
            CN = New ADODB.Connection
            rs = New ADODB.Recordset
            CN.Open(ADOStrcnn)
            ' DISTINCT turns the blank row into a single ' ' entry however many rows the table
            ' has. UNION also drops repeated series names. An empty BillSeries table gives no
            ' entries at all, not even the blank one.
            tmpQry = "select distinct ' ' as SeriesName from BillSeries union Select SeriesName From BillSeries Where BillType= '" & Replace(billType, "'", "''") & "' order by SeriesName asc"
            rs.Open(tmpQry, CN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Every row is added in query order. Rows are read only when the count is above zero.
            If rs.RecordCount > 0 Then
                While Not rs.EOF()
                    .billseriese_combo.Items.Add(rs.Fields("SeriesName").Value)
                    rs.MoveNext()
                End While
            End If
            If rs IsNot Nothing Then rs.Close()
        End With
        CN = Nothing
        rs = Nothing
        tmpQry = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Stores Text1 as the print record name on the BillSeries row that matches the given type and
    ''' the series selected in the combo. The mode decides which column is written.
    ''' </summary>
    Public Sub mkm_updateBillSeries(ByRef billType As String, ByRef printmode As String)
        On Error GoTo ERR1
        Dim CN As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim tmpQry As String
        Dim tmpQryWin As String
        tmpQry = String.Empty
        tmpQryWin = String.Empty
        With Sk_FrmDistributionPara
            CN = New ADODB.Connection
            rs = New ADODB.Recordset
            CN.Open(ADOStrcnn)
            ' "DOS" writes PrintRecordName and "WINDOW" writes PrintRecordNameWin. Any other mode
            ' writes nothing.
            If printmode = "DOS" Then
                ' The combo text is matched as it stands, without trimming, while the record name
                ' is trimmed. A blank series matches only rows whose SeriesName is exactly that
                ' text.
                tmpQry = "update BillSeries set PrintRecordName='" & Replace(.Text1.Text.Trim, "'", "''") & "' Where  BillType= '" & Replace(billType, "'", "''") & "' and SeriesName='" & Replace(.billseriese_combo.Text, "'", "''") & "' "
                rs.Open(tmpQry, CN)
            End If
            If printmode = "WINDOW" Then
                tmpQryWin = "update BillSeries set PrintRecordNameWin='" & Replace(Trim(.Text1.Text), "'", "''") & "' Where  BillType= '" & Replace(billType, "'", "''") & "' and SeriesName='" & Replace(.billseriese_combo.Text, "'", "''") & "' "
                rs.Open(tmpQryWin, CN)
            End If
            If rs IsNot Nothing Then rs.Close()
        End With
        CN = Nothing
        rs = Nothing
        tmpQry = Nothing
        tmpQryWin = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Removes every link to a record name from both print columns. Links are reset to a single
    ''' space, the same value that mkm_bindBillSeries offers as the blank series.
    ''' </summary>
    Public Sub mkm_deleteBillSeries(ByRef RecordName As String)
        ' Each error is skipped, so a failure in the first UPDATE does not stop the second.
        On Error Resume Next
        Dim CN As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim tmpQry As String
        Dim tmpQryWin As String
        tmpQry = String.Empty
        tmpQryWin = String.Empty
        With Sk_FrmDistributionPara
            CN = New ADODB.Connection
            rs = New ADODB.Recordset
            CN.Open(ADOStrcnn)
            tmpQry = "update BillSeries set PrintRecordName=' ' Where  PrintRecordName= '" & Replace(RecordName, "'", "''") & "'"
            rs.Open(tmpQry, CN)
            If rs IsNot Nothing Then rs.Close()
            ' The recordset is closed after the first statement, which lets the same object run
            ' the Windows-column UPDATE.
            tmpQryWin = "update BillSeries set PrintRecordNameWin=' ' Where  PrintRecordNameWin= '" & Replace(RecordName, "'", "''") & "'"
            rs.Open(tmpQryWin, CN)
            If rs IsNot Nothing Then rs.Close()
        End With
        CN = Nothing
        rs = Nothing
        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads the form from the code in Txtremarksstyle and the record name in Text1. It shows the
    ''' series already linked to that record and ticks default_checkbox when such a link exists.
    ''' </summary>
    Public Sub mkm_getBillSeries()
        On Error GoTo ERR1
        Dim CN As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim tmpQry As String
        Dim tmpQryWin As String
        Dim tmpBillcode As String = String.Empty
        Dim printmode As String = String.Empty
        tmpQry = String.Empty
        tmpQryWin = String.Empty
        tmpBillcode = ""
        printmode = ""
        With Sk_FrmDistributionPara
            ' Despite its variable name, tmpBillcode holds the type name, such as "SALE", because
            ' the BillType column is compared with names.
            tmpBillcode = mkm_getBillType(.Txtremarksstyle.Text.Trim)
            ' Trace: "12" gives type "PACKINGSLIP" and mode "DOS", so only PrintRecordName is
            ' searched. A blank or unknown code gives mode "", and the combo and checkbox keep
            ' their current values.
            printmode = mkm_getDosOrWindowPrint(.Txtremarksstyle.Text.Trim)
            CN = New ADODB.Connection
            rs = New ADODB.Recordset
            CN.Open(ADOStrcnn)
            If printmode = "DOS" Then
                tmpQry = "Select SeriesName from BillSeries Where PrintRecordName= '" & Replace(Trim(.Text1.Text), "'", "''") & "'  and BillType='" & tmpBillcode & "' "
                rs.Open(tmpQry, CN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Only the first matching row is shown. With no match, the combo is cleared and
                ' the checkbox is unticked, so an earlier selection is not left on screen.
                If rs.RecordCount > 0 Then
                    .billseriese_combo.Text = rs.Fields("SeriesName").Value
                    .default_checkbox.Checked = True
                Else
                    .billseriese_combo.Text = ""
                    .default_checkbox.Checked = False
                End If
            End If
            ' The Windows branch repeats the DOS branch against PrintRecordNameWin, and at most
            ' one branch runs for a given mode.
            If printmode = "WINDOW" Then
                tmpQryWin = "Select SeriesName from BillSeries Where PrintRecordNameWin= '" & Replace(Trim(.Text1.Text), "'", "''") & "'  and BillType='" & tmpBillcode & "' "
                rs.Open(tmpQryWin, CN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    .billseriese_combo.Text = rs.Fields("SeriesName").Value
                    .default_checkbox.Checked = True
                Else
                    .billseriese_combo.Text = ""
                    .default_checkbox.Checked = False
                End If
            End If
            If rs IsNot Nothing Then rs.Close()
        End With
        CN = Nothing
        rs = Nothing
        tmpQry = Nothing
        tmpQryWin = Nothing
        tmpBillcode = Nothing
        printmode = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Moves the preview file of a record to its new name, keeping the file's extension. Only one
    ''' file is moved.
    ''' </summary>
    Sub mkm_renamepreviewfile(ByVal RecordName As String, ByVal newRecordName As String)
        On Error GoTo ERR1
        Dim ext As String = String.Empty
        ext = ""
        Dim FN As String = String.Empty
        FN = ""
        Dim DestFN As String = String.Empty
        DestFN = ""
        Dim file1 As String = String.Empty
        Dim file2 As String = String.Empty
        Dim file3 As String = String.Empty
        Dim file4 As String = String.Empty
        Dim file5 As String = String.Empty
        Dim file6 As String = String.Empty
        file1 = ""
        file2 = ""
        file3 = ""
        file4 = ""
        file5 = ""
        file6 = ""
        Dim tmpi As Short = 0

        Dim fso As New IWshRuntimeLibrary.FileSystemObject

        ' Candidate paths sit in the PrintSetting folder under the application's directory. They
        ' are tried in this order: pdf, jpg, jpeg, bmp, gif, png.
        file1 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".pdf"
        file2 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpg"
        file3 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".jpeg"
        file4 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".bmp"
        file5 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".gif"
        file6 = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & ".png"

        ' The first existing candidate wins and tmpi records that one was found. If both Rec1.jpg
        ' and Rec1.png exist, only Rec1.jpg is moved and Rec1.png stays.
        If fso.FileExists(file1) = True Then
            FN = file1
            tmpi = 1
            ext = ".pdf"
        Else
            If fso.FileExists(file2) = True Then
                FN = file2
                tmpi = 1
                ext = ".jpg"
            Else
                If fso.FileExists(file3) = True Then
                    FN = file3
                    tmpi = 1
                    ext = ".jpeg"
                Else
                    If fso.FileExists(file4) = True Then
                        FN = file4
                        tmpi = 1
                        ext = ".bmp"
                    Else
                        If fso.FileExists(file5) = True Then
                            FN = file5
                            tmpi = 1
                            ext = ".gif"
                        Else
                            If fso.FileExists(file6) = True Then
                                FN = file6
                                tmpi = 1
                                ext = ".png"
                            Else
                                tmpi = 0
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Nothing happens when no candidate exists. Renaming "Rec1" to "Rec2" with Rec1.pdf
        ' present produces Rec2.pdf.
        If tmpi = 1 Then
            DestFN = My.Application.Info.DirectoryPath & "\PrintSetting\" & newRecordName & ext
            ' Copying with overwrite and then deleting the source works as a move: an existing
            ' destination file is replaced and the old name disappears.
            fso.CopyFile(FN, DestFN, True)
            fso.DeleteFile(FN)
        End If
        ext = Nothing
        FN = Nothing
        DestFN = Nothing
        file1 = Nothing
        file2 = Nothing
        file3 = Nothing
        file4 = Nothing
        file5 = Nothing
        file6 = Nothing
        tmpi = 0
        fso = Nothing
        Exit Sub
ERR1:
        Resume Next
    End Sub
#End Region

End Module
