' Maintains bill series master records: a header row in BillSeries keyed by serial number, plus
' company rows in BillSeriesCOMPdetail and district rows in BillSeriesHQtrdetail. All of these are
' edited through a late-bound form whose controls are read and written directly. GetBillSeriesno
' loads a serial into the form, AcceptBillSeriesno validates it and writes header and detail rows,
' and DeleteBillSeriesno removes them. After saving or deleting, the listing grid is rebuilt
' through ShowBillSeriesnogrid. The helper functions query the shared connection G_Con to decide
' whether a series may be created, resized, renamed or deleted, based on which bill types already
' have series and whether documents of that type exist. Every routine runs under On Error Resume
' Next, so a failing statement is skipped and no error reaches the caller.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Module SK_ModInvseries

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, showing a message and
    ''' focusing the offending box; only input that passes every check reaches SaveBillSeries. Mform
    ''' is untyped, so each member access through Mform1 is resolved at run time.
    ''' </summary>
    Public Sub AcceptBillSeriesno(ByRef Mform)
        On Error Resume Next

        Dim l_cnt, l_cntr As Integer
        Dim l_ErrFlag As Integer
        Dim l_field1, l_field2, l_NewSql2 As String
        Dim l_NewSql1 As String
        ' 1 when the serial is new and 2 when an existing row is edited; it becomes the action
        ' code passed to WriteUserlog (DeleteBillSeriesno passes 3).
        Dim l_MFlag As Integer
        Dim l_RsTemp As ADODB.Recordset
        ' Late-bound local copy of the form; clearing it at the end does not touch the caller's
        ' reference, which is why ShowBillSeriesnogrid is still handed Mform.
        Dim Mform1 = Mform
        l_field1 = String.Empty
        l_field2 = String.Empty
        l_NewSql1 = String.Empty
        l_NewSql2 = String.Empty

        If Mform1.Text1.Text = "" Then
            MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Exclamation)
            Mform1.Text1.Focus()
            Exit Sub
        End If

        ' Only the exact text "0" is refused here; text such as "00" passes this check.
        If Mform1.Text1.Text = "0" Then
            MsgBox("Serial No. Cannot be Zero ???", MsgBoxStyle.Exclamation)
            Mform1.Text1.Focus()
            Exit Sub
        End If

        If Mform1.Text2.Text.ToString.Trim = "" Then
            MsgBox("Please Enter Series Name ???", MsgBoxStyle.Exclamation)
            Mform1.Text2.Focus()
            Exit Sub
        End If


        ' Runs before the size rule, so a duplicate name is reported even when the size is also
        ' wrong.
        If DuplicateBillSeries(Mform) = True Then
            MsgBox("Duplicate Series Name Not Allowed ???", MsgBoxStyle.Exclamation)
            Mform1.Text2.Focus()
            Exit Sub
        End If
        ' l_ErrFlag is filled by reference with the size stored on the first existing series, so
        ' the message can quote it: stored 3 and entered 4 gives "Cannot Be More or Less Than 3".
        If Sk_InvalidSeriesSize(Mform, l_ErrFlag) = True Then
            MsgBox("Series Size Cannot Be More or Less Than " & l_ErrFlag & "", MsgBoxStyle.Information)
            Mform1.Text2.Focus()
            Exit Sub
        End If


        If Mform1.Text5.Text.ToString.Trim = "" Then
            MsgBox("Please Enter Bill Type ???", MsgBoxStyle.Information)
            Mform1.Text5.Focus()
            Exit Sub
        End If

        ' The three reverse-charge types skip the invoice type and print record name checks and
        ' jump to SaveBillSeries after their own three checks; any other type falls through to the
        ' general path below.
        If Mform1.Text5.Text.ToString.Trim.ToUpper = "PURRCM".ToUpper Or Mform1.Text5.Text.ToString.Trim.ToUpper = "VCHRCM".ToUpper Or Mform1.Text5.Text.ToString.Trim.ToUpper = "MJRLRCM".ToUpper Then
            ' Passes when the type is SALE or when the BillSeries table already holds at least one
            ' row.
            If Sk_BillSeriesForSaleExist(Mform1.Text5.Text) = False Then
                MsgBox("Not Allowed !!!" & Chr(13) & "Please First Create Bill Series For Sale ???", MsgBoxStyle.Information)
                Mform1.Text5.Focus()
                Exit Sub

            End If

            ' Refuses the first series for a type whose document table already has rows.
            If Sk_BillSeriesCreatePermission(Mform1.Text5.Text) = False Then
                MsgBox("Record Exists !!!" & Chr(13) & "Cannot Create Bill Series For " & Mform1.Text5.Text & " ???", MsgBoxStyle.Information)
                Mform1.Text5.Focus()
                Exit Sub
            End If


            ' Allows at most one series per reverse-charge type. Create permission returns True
            ' whenever a series of the type exists, so that case is caught here instead, including
            ' when the serial being saved is that existing series.
            If rKBillSeriesForRCMExist(Mform1.Text5.Text) = True Then
                MsgBox("The Bill Series For " & Mform1.Text5.Text & " Already Has Been Created  !!!" & Chr(13) & "You Cannot Create Bill Series Now ???", MsgBoxStyle.Information)
                Mform1.Text5.Focus()
                Exit Sub
            End If

            GoTo SaveBillSeries

        End If


        ' The type here is not a reverse-charge one, so invoice type and print record name are
        ' mandatory before the same two permission checks run.
        If Mform1.Text6.Text.ToString.Trim = "" Then
            MsgBox("Please Enter Invoice Type ???", MsgBoxStyle.Information)
            Mform1.Text6.Focus()
            Exit Sub
        End If

        If Mform1.Text7.Text.ToString.Trim = "" Then
            MsgBox("Please Enter Printing Record Name ???", MsgBoxStyle.Information)
            Mform1.Text7.Focus()
            Exit Sub
        End If

        If Sk_BillSeriesForSaleExist(Mform1.Text5.Text) = False Then
            MsgBox("Not Allowed !!!" & Chr(13) & "Please First Create Bill Series For Sale ???", MsgBoxStyle.Information)
            Mform1.Text5.Focus()
            Exit Sub
        End If

        If Sk_BillSeriesCreatePermission(Mform1.Text5.Text) = False Then
            MsgBox("Record Exists !!!" & Chr(13) & "Cannot Create Bill Series For " & Mform1.Text5.Text & " ???", MsgBoxStyle.Information)
            Mform1.Text5.Focus()
            Exit Sub
        End If


' Reached by both paths. The header row for the serial is opened with a pessimistic lock; when
' none is found a new row is added and given the serial, otherwise the existing row is edited in
' place.
SaveBillSeries:

        l_RsTemp = New ADODB.Recordset
        l_field1 = "Select * from [BillSeries] Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_field1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        l_cnt = l_RsTemp.RecordCount
        l_MFlag = IIf(l_cnt = 0, 1, 2)
        If l_cnt = 0 Then l_RsTemp.AddNew()
        If l_cnt = 0 Then
            l_RsTemp.Fields("Serialno").Value = Mform1.Text1.Text.ToString.Trim
        End If

        ' Name, size, type, description and print record name are written only when non-blank, so
        ' on an edit a cleared box keeps the stored value. The Win print record, the two inter
        ' record names, the two flags and godown are always written, so clearing them on the form
        ' clears them in the table.
        If Mform1.Text2.Text.ToString.Trim <> "" Then
            l_RsTemp.Fields("Seriesname").Value = Mform1.Text2.Text.ToString.Trim
        End If

        ' Val turns blank or non-numeric text into 0, so such input leaves SeriesSize unchanged.
        If Val(Mform1.Text4.Text) > 0 Then
            l_RsTemp.Fields("SeriesSize").Value = Val(Mform1.Text4.Text)
        End If

        If Mform1.Text5.Text.ToString.Trim <> "" Then
            l_RsTemp.Fields("BillType").Value = Mform1.Text5.Text.ToString.Trim
        End If

        If Mform1.Txtseries.Text.ToString.Trim <> "" Then
            l_RsTemp.Fields("SeriesDese").Value = Mform1.Txtseries.Text.ToString.Trim
        End If

        ' Only the two exact texts map to a code: TAX INVOICE to 1 and BILL OF SUPPLY to 2. Any
        ' other text, including the blank box left by the reverse-charge path, leaves InvoiceType
        ' as stored.
        If Mform1.Text6.Text.ToString.Trim = "TAX INVOICE" Then
            l_RsTemp.Fields("InvoiceType").Value = 1
        End If

        If Mform1.Text6.Text.ToString.Trim = "BILL OF SUPPLY" Then
            l_RsTemp.Fields("InvoiceType").Value = 2
        End If

        If Mform1.Text7.Text.ToString.Trim <> "" Then
            l_RsTemp.Fields("PrintRecordName").Value = Mform1.Text7.Text.ToString.Trim
        End If
        l_RsTemp.Fields("PrintRecordNamewin").Value = Mform1.Text10.Text.ToString.Trim

        l_RsTemp.Fields("InterDosRecordName").Value = Mform1.Text13.Text.ToString.Trim
        l_RsTemp.Fields("InterWinRecordName").Value = Mform1.Text14.Text.ToString.Trim

        ' Check boxes are stored as 1 or 0, the same codes GetBillSeriesno reads back.
        If Mform1.chkRetail.checked = True Then
            l_RsTemp.Fields("retailUse").Value = 1
        Else
            l_RsTemp.Fields("retailUse").Value = 0
        End If

        If Mform1.ChkDefault.Checked = True Then
            l_RsTemp.Fields("isdefault").Value = 1
        Else
            l_RsTemp.Fields("isdefault").Value = 0
        End If

        l_RsTemp.Fields("godownname").Value = Mform1.txtGodown.Text
        ' A new row is committed with Update, an existing one with UpdateBatch limited to the
        ' current record.
        If l_cnt = 0 Then l_RsTemp.Update() Else l_RsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        If l_cnt = 0 Then
            l_RsTemp.Update()
        Else
            l_RsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If

        ' Copies the second column of the saved header row into the shared P_MasterStr while the
        ' recordset is still open.
        P_MasterStr = l_RsTemp.Fields(1).Value
        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If

        ' Company rows are replaced wholesale. Every existing row for the serial is deleted, then
        ' one row is inserted per List1 entry, so the table ends up mirroring the list.
        l_NewSql1 = "Select * from BillSeriesCOMPdetail Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_NewSql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        l_cnt = l_RsTemp.RecordCount

        If l_cnt > 0 Then
            l_RsTemp.MoveFirst()

            ' Delete does not move the cursor, so MoveNext steps to the following row until EOF is
            ' reached.
            Do While l_RsTemp.EOF = False

                l_RsTemp.Delete()
                l_RsTemp.MoveNext()
            Loop
        End If

        ' Count - 1 is -1 for an empty list, so the loop body never runs and the serial is left
        ' with no company rows.
        Dim Slist1 As Integer
        Slist1 = Mform1.List1.Items.Count - 1
        l_cntr = 0
        Dim temp1 As Object
        For l_cntr = 0 To Slist1
            l_RsTemp.AddNew()
            l_RsTemp.Fields("Serialno").Value = Mform1.Text1.Text.ToString.Trim
            If Mform1.Text2.Text.ToString.Trim <> "" Then
                l_RsTemp.Fields("Seriesname").Value = Mform1.Text2.Text.ToString.Trim
            End If

            temp1 = Mform1.List1.Items(l_cntr)
            ' GetBillSeriesno builds each entry as name, four spaces, code, so splitting on that
            ' separator puts the code at index 1. For example, "CITY STORES    12" yields
            ' companyno 12. A zero or non-numeric code leaves companyno unset on the new row.
            Dim L_TransArr() As String = Split(temp1, "    ")

            If Val(L_TransArr(1)) > 0 Then
                l_RsTemp.Fields("companyno").Value = Val(L_TransArr(1))
            End If
            l_RsTemp.Update()
        Next


        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If

        ' District rows follow the same delete-and-reinsert pattern, driven by List2 and writing
        ' districtno.
        l_NewSql2 = "Select * from BillSeriesHQtrdetail Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_NewSql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        l_cnt = l_RsTemp.RecordCount

        If l_cnt > 0 Then
            l_RsTemp.MoveFirst()

            Do While l_RsTemp.EOF = False

                l_RsTemp.Delete()
                l_RsTemp.MoveNext()
            Loop
        End If


        Dim Slist2 As Integer
        Slist2 = Mform1.List2.Items.Count - 1
        l_cntr = 0

        For l_cntr = 0 To Slist2
            l_RsTemp.AddNew()
            l_RsTemp.Fields("Serialno").Value = Mform1.Text1.Text.ToString.Trim
            If Mform1.Text2.Text.ToString.Trim <> "" Then
                l_RsTemp.Fields("Seriesname").Value = Mform1.Text2.Text.ToString.Trim
            End If

            temp1 = Mform1.List2.Items(l_cntr)
            Dim L_TransArr() As String = Split(temp1, "    ")

            If Val(L_TransArr(1)) > 0 Then
                l_RsTemp.Fields("districtno").Value = Val(L_TransArr(1))
            End If

            l_RsTemp.Update()
        Next


        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If


        ' Logged as an entry or an edit according to l_MFlag, keyed by the serial.
        WriteUserlog(IIf(l_MFlag = 1, "Bill Series Entry", "Bill Series Edit"), Mform1.Text1.Text.ToString.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, l_MFlag, 0)
        Call ShowBillSeriesnogrid(Mform)
        ' Button text still reading &Accept means a new series was saved, because GetBillSeriesno
        ' switches it to &Modify for an existing one. The box is therefore advanced to the next
        ' free serial for the following entry.
        If Mform1.Command2.Text = "&Accept" Then
            Mform1.Text1.Text = SK_NewMultiIntSNo("Serialno", "BillSeries", G_Con, Nothing, "")

        End If
        Mform1.Text1.Focus()

        Mform1 = Nothing
        l_cntr = 0
        l_cnt = 0
        l_ErrFlag = 0
        l_field2 = Nothing
        l_RsTemp = Nothing
        l_field1 = Nothing
        l_NewSql1 = Nothing
        l_NewSql2 = Nothing
        l_MFlag = 0

    End Sub
    ''' <summary>
    ''' Looks up rows with the same series name and reports a duplicate when the first match belongs
    ''' to a different serial. A match on the serial being edited is not a duplicate; renaming
    ''' serial 4 to a name held by serial 2 returns True. Only the first matching row is compared.
    ''' </summary>
    Public Function DuplicateBillSeries(ByRef Mform) As Boolean

        On Error Resume Next

        Dim l_Rsdata As ADODB.Recordset
        Dim l_NewSql As String
        Dim l_cnt, l_cnt1 As Integer
        Dim Mfrom = Mform
        l_NewSql = String.Empty
        DuplicateBillSeries = False
        l_Rsdata = New ADODB.Recordset
        l_NewSql = "Select Serialno , SeriesName from [BillSeries] Where SeriesName = '" & Mfrom.Text2.Text.ToString.Trim.Replace("'", "''") & "'"
        l_Rsdata.Open(l_NewSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        l_cnt1 = l_Rsdata.RecordCount
        If l_cnt1 > 0 Then
            ' The stored serial is read into an Integer before the Val comparison with the serial
            ' box.
            l_cnt = l_Rsdata.Fields(0).Value
            If Val(l_cnt) <> Val(Mfrom.Text1.Text) Then
                DuplicateBillSeries = True
            End If
        End If
        If l_Rsdata Is Nothing = False Then
            l_Rsdata.Close()
        End If

        Mfrom = Nothing
        l_cnt = 0
        l_cnt1 = 0
        l_Rsdata = Nothing
        l_NewSql = Nothing
    End Function

    ''' <summary>
    ''' Deletes only when no document of the series' bill type carries a number starting with the
    ''' series name; otherwise it asks the user to remove those bills first. After confirmation it
    ''' removes the header row and every company and district row for the serial, logs action code 3
    ''' and refreshes the grid.
    ''' </summary>
    Public Sub DeleteBillSeriesno(ByRef Mform)
        On Error Resume Next

        Dim l_Rs_Delete As ADODB.Recordset
        Dim l_Ans As MsgBoxResult
        Dim l_cnt, l_cnt1 As Integer
        Dim l_NewSql1, l_NewSql2, l_NewSql3 As String
        Dim Mform1 = Mform
        l_NewSql1 = String.Empty
        l_NewSql2 = String.Empty
        l_NewSql3 = String.Empty

        If Sk_BillSeriesDelPermission(Mform1.Text2.Text, Mform1.Text5.Text) = True Then
            l_Ans = MsgBox("Delete  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If l_Ans = MsgBoxResult.Yes Then
                l_Rs_Delete = New ADODB.Recordset


                ' Only the current row of this result is deleted from BillSeries, which is the
                ' first row matching the serial.
                l_NewSql1 = "Select Serialno , SeriesName from [BillSeries] Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
                l_Rs_Delete.Open(l_NewSql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                l_cnt = l_Rs_Delete.RecordCount
                If l_cnt > 0 Then
                    l_Rs_Delete.Delete()
                End If
                If l_Rs_Delete Is Nothing = False Then
                    l_Rs_Delete.Close()
                End If


                l_NewSql2 = "Select * from BillSeriescompdetail Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
                l_Rs_Delete.Open(l_NewSql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                l_cnt1 = 0
                l_cnt1 = l_Rs_Delete.RecordCount

                If l_cnt1 > 0 Then
                    l_Rs_Delete.MoveFirst()

                    Do While l_Rs_Delete.EOF = False

                        l_Rs_Delete.Delete()


                        l_Rs_Delete.MoveNext()
                    Loop
                End If
                If l_Rs_Delete Is Nothing = False Then
                    l_Rs_Delete.Close()
                End If

                l_NewSql3 = "Select * from BillSeriesHQtrdetail Where Val(Serialno) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
                l_Rs_Delete.Open(l_NewSql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                l_cnt1 = 0
                l_cnt1 = l_Rs_Delete.RecordCount

                If l_cnt1 > 0 Then
                    l_Rs_Delete.MoveFirst()

                    Do While l_Rs_Delete.EOF = False


                        l_Rs_Delete.Delete()


                        l_Rs_Delete.MoveNext()
                    Loop
                End If
                If l_Rs_Delete Is Nothing = False Then
                    l_Rs_Delete.Close()
                End If


                WriteUserlog("Bill Series Delete", Mform1.Text1.Text.ToString.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)

                Call ShowBillSeriesnogrid(Mform)

                ' l_cnt is an Integer, so the serial text is converted to a number; "007" comes
                ' back as "7". Blanking the box and then restoring it makes the text change even
                ' though the serial stays the same.
                l_cnt = Mform1.Text1.Text

                Mform1.Text1.Text = ""
                Mform1.Text1.Text = l_cnt
                Mform1.Text1.Focus()

            End If
        Else
            MsgBox("First Delete All Bills Using This Series ???", MsgBoxStyle.Information)
            Mform1.Text2.Focus()
        End If

        Mform1 = Nothing
        l_cnt = 0
        l_cnt1 = 0
        l_Ans = Nothing
        l_Rs_Delete = Nothing
        l_NewSql1 = Nothing
        l_NewSql2 = Nothing
        l_NewSql3 = Nothing
    End Sub

    ''' <summary>
    ''' Resets every field on the form, unlocks name and type, and sets the button to &amp;Accept
    ''' before looking up the serial in Text1, so a serial that is not found leaves a blank form
    ''' ready for a new entry. When a row is found, header fields fill the boxes, both lists are
    ''' rebuilt from the detail tables, and the button becomes &amp;Modify.
    ''' </summary>
    Public Sub GetBillSeriesno(ByRef Mform As SK_FrmInvseries)
        On Error Resume Next

        Dim l_Rs_Retrive As ADODB.Recordset
        Dim l_NewSql1 As String
        Dim l_NewSql2 As String
        Dim l_cnt, l_cntr As Integer
        Dim Mform1 = Mform
        l_NewSql1 = String.Empty
        l_NewSql2 = String.Empty
        Mform1.Text2.ReadOnly = False
        Mform1.Text5.ReadOnly = False
        Mform1.Text5.Text = ""
        Mform1.Text6.Text = ""
        Mform1.Text7.Text = ""
        Mform1.Text4.Text = ""
        Mform1.Text2.Text = ""
        Mform1.Check1.Checked = False
        Mform1.Command2.Text = "&Accept"
        Mform1.Text11.Text = ""
        Mform1.Text8.Text = ""
        Mform1.Text12.Text = ""
        Mform1.Text9.Text = ""
        Mform1.Txtseries.Text = ""
        Mform1.List1.Items.Clear()
        Mform1.List2.Items.Clear()
        Mform1.Text10.Text = ""
        Mform1.ChkDefault.Checked = False
        Mform1.Text13.Text = ""
        Mform1.Text14.Text = ""
        Mform1.chkRetail.Checked = False
        Mform1.txtGodown.Text = ""
        l_Rs_Retrive = New ADODB.Recordset
        l_NewSql2 = "Select * from [BillSeries] Where Val([Serialno]) = '" & Mform1.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        l_Rs_Retrive.Open(l_NewSql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        l_cnt = l_Rs_Retrive.RecordCount

        If l_cnt > 0 Then


            ' Null and empty column values both leave the box blank.
            If IsDBNull(l_Rs_Retrive.Fields("Seriesname").Value) = False Then
                If l_Rs_Retrive.Fields("Seriesname").Value.ToString <> "" Then
                    Mform1.Text2.Text = l_Rs_Retrive.Fields("Seriesname").Value
                Else
                    Mform1.Text2.Text = ""

                End If
            Else
                Mform1.Text2.Text = ""

            End If

            If IsDBNull(l_Rs_Retrive.Fields("BillType").Value) = False Then
                If l_Rs_Retrive.Fields("BillType").Value.ToString <> "" Then
                    Mform1.Text5.Text = l_Rs_Retrive.Fields("BillType").Value
                Else
                    Mform1.Text5.Text = ""

                End If
            Else
                Mform1.Text5.Text = ""

            End If

            If IsDBNull(l_Rs_Retrive.Fields("SeriesDese").Value) = False Then
                If l_Rs_Retrive.Fields("SeriesDese").Value.ToString <> "" Then
                    Mform1.Txtseries.Text = l_Rs_Retrive.Fields("SeriesDese").Value
                Else
                    Mform1.Txtseries.Text = ""

                End If
            Else
                Mform1.Txtseries.Text = ""

            End If

            ' Stored code 1 is shown as TAX INVOICE and 2 as RETAIL/COMM INVOICE; any other code
            ' leaves the box blank from the reset above.
            If l_Rs_Retrive.Fields("InvoiceType").Value = 1 Then
                Mform1.Text6.Text = "TAX INVOICE"
            End If

            If l_Rs_Retrive.Fields("InvoiceType").Value = 2 Then
                Mform1.Text6.Text = "RETAIL/COMM INVOICE"
            End If

            If IsDBNull(l_Rs_Retrive.Fields("InterDosRecordName").Value) Then
                Mform1.Text13.Text = ""
            Else
                Mform1.Text13.Text = l_Rs_Retrive.Fields("InterDosRecordName").Value
            End If
            If IsDBNull(l_Rs_Retrive.Fields("InterWinRecordName").Value) Then
                Mform1.Text14.Text = ""
            Else
                Mform1.Text14.Text = l_Rs_Retrive.Fields("InterWinRecordName").Value
            End If

            If IsDBNull(l_Rs_Retrive.Fields("PrintRecordName").Value) = False Then
                If l_Rs_Retrive.Fields("PrintRecordName").Value.ToString <> "" Then
                    Mform1.Text7.Text = l_Rs_Retrive.Fields("PrintRecordName").Value
                Else
                    Mform1.Text7.Text = ""

                End If
            Else
                Mform1.Text7.Text = ""

            End If

            If IsDBNull(l_Rs_Retrive.Fields("PrintRecordNameWin").Value) = False Then
                If l_Rs_Retrive.Fields("PrintRecordNameWin").Value.ToString <> "" Then
                    Mform1.Text10.Text = l_Rs_Retrive.Fields("PrintRecordNameWin").Value
                Else
                    Mform1.Text10.Text = ""

                End If
            Else
                Mform1.Text10.Text = ""

            End If
            ' Name and type become read-only once documents numbered with this series exist,
            ' because Sk_BillSeriesDelPermission matches documents by exactly these two values.
            If Sk_BillSeriesDelPermission(Mform1.Text2.Text, Mform1.Text5.Text) = True Then
                Mform1.Text2.ReadOnly = False
                Mform1.Text5.ReadOnly = False
            Else
                Mform1.Text2.ReadOnly = True
                Mform1.Text5.ReadOnly = True
            End If

            If l_Rs_Retrive.Fields("isdefault").Value = 1 Then
                Mform1.ChkDefault.Checked = True
            Else
                Mform1.ChkDefault.Checked = False
            End If

            ' retailUse is tested for null first; any value other than 1 leaves the box unchecked
            ' from the reset.
            If IsDBNull(l_Rs_Retrive.Fields("retailUse").Value) = False Then
                If l_Rs_Retrive.Fields("retailUse").Value = 1 Then
                    Mform1.chkRetail.Checked = True
                End If
            End If
            If IsDBNull(l_Rs_Retrive.Fields("godownname").Value) = False Then
                Mform1.txtGodown.Text = l_Rs_Retrive.Fields("godownname").Value
            End If
            If l_Rs_Retrive Is Nothing = False Then
                l_Rs_Retrive.Close()
            End If

            ' The left join keeps detail rows even when no matching party exists. Each entry is
            ' written in the name, four spaces, code format that AcceptBillSeriesno splits.
            l_NewSql1 = "Select BillSeriesCOMPdetail.*, Party.Pname as PName from BillSeriesCOMPdetail left join party on Billseriescompdetail.companyno=party.pcode  Where Val(Serialno) = '" & Mform1.Text1.Text.Trim.Replace("'", "''") & "'"
            l_Rs_Retrive.Open(l_NewSql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            l_cnt = 0
            l_cnt = l_Rs_Retrive.RecordCount
            l_cntr = 0
            If l_cnt > 0 Then
                l_Rs_Retrive.MoveFirst()

                Do While l_Rs_Retrive.EOF = False

                    Mform1.List1.Items.Add(l_Rs_Retrive.Fields("pname").Value & "    " & l_Rs_Retrive.Fields("companyno").Value)
                    l_cntr = l_cntr + 1
                    l_Rs_Retrive.MoveNext()
                Loop
            End If
            If l_Rs_Retrive Is Nothing = False Then
                l_Rs_Retrive.Close()
            End If
            ' District names come from the district table in the same way and use the same entry
            ' format for List2.
            l_NewSql1 = "Select BillSeriesHQtrdetail.*,district.districtname as DistrictName from BillSeriesHQtrdetail left join district on BillSeriesHQtrdetail.districtno=district.districtno Where Val(Serialno) = '" & Mform1.Text1.Text.Trim.Replace("'", "''") & "'"
            l_Rs_Retrive.Open(l_NewSql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            l_cnt = 0
            l_cnt = l_Rs_Retrive.RecordCount
            l_cntr = 0
            If l_cnt > 0 Then
                l_Rs_Retrive.MoveFirst()

                Do While l_Rs_Retrive.EOF = False
                    Mform1.List2.Items.Add(l_Rs_Retrive.Fields("districtname").Value & "    " & l_Rs_Retrive.Fields("districtno").Value)

                    l_cntr = l_cntr + 1
                    l_Rs_Retrive.MoveNext()
                Loop
            End If
            If l_Rs_Retrive Is Nothing = False Then
                l_Rs_Retrive.Close()
            End If
            Mform1.Command2.Text = "&Modify"

        Else
            Mform1.Command2.Text = "&Accept"
        End If

        If l_Rs_Retrive Is Nothing = False Then
            l_Rs_Retrive.Close()
        End If
        Mform1 = Nothing
        l_cntr = 0
        l_cnt = 0
        l_NewSql1 = Nothing
        l_Rs_Retrive = Nothing
        l_NewSql2 = Nothing

    End Sub


    ''' <summary>
    ''' Rebuilds the MSHFlexGrid listing of all series. Rows are cut to 0 to discard old contents,
    ''' then restored to one header row plus one row. The grid is bound to the BillSeries query when
    ''' the query returns anything, and it is then given captions and widths for the six selected
    ''' columns.
    ''' </summary>
    Public Sub ShowBillSeriesnogrid(ByRef Mform)
        On Error Resume Next

        Dim l_cntr As Integer
        Dim l_Rs_Grid As ADODB.Recordset
        Dim l_SqlStr As String
        Dim Mform1 = Mform

        l_SqlStr = String.Empty

        Mform1.Label2.Text = ""
        Mform1.MSHFlexGrid3.Rows = 0
        Mform1.MSHFlexGrid3.rows = 2
        Mform1.MSHFlexGrid3.set_cols(5)
        Mform1.MSHFlexGrid3.FixedRows = 1
        Mform1.MSHFlexGrid3.FixedCols = 0
        l_Rs_Grid = New ADODB.Recordset
        l_SqlStr = "Select Serialno , SeriesName,Billtype,Invoicetype,Printrecordname,GodownName from [BillSeries]"
        l_Rs_Grid.Open(l_SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        l_cntr = l_Rs_Grid.RecordCount
        ' With an empty table nothing is bound and the grid keeps a single blank data row under
        ' the header.
        If l_cntr > 0 Then
            Mform1.MSHFlexGrid3.Recordset = l_Rs_Grid
        End If
        If l_Rs_Grid Is Nothing = False Then
            l_Rs_Grid.Close()
        End If

        ' Captions are written after binding so they are what row 0 finally shows.
        Mform1.MSHFlexGrid3.set_TextMatrix(0, 0, "No.")
        Mform1.MSHFlexGrid3.set_ColWidth(0, 700)
        Mform1.MSHFlexGrid3.set_ColAlignment(0, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(0, 1)


        Mform1.MSHFlexGrid3.set_TextMatrix(0, 1, "Series Name")
        Mform1.MSHFlexGrid3.set_ColWidth(1, 2000)
        Mform1.MSHFlexGrid3.set_ColAlignment(1, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(1, 1)

        Mform1.MSHFlexGrid3.set_TextMatrix(0, 2, "Bill Type")
        Mform1.MSHFlexGrid3.set_ColWidth(2, 2000)
        Mform1.MSHFlexGrid3.set_ColAlignment(2, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(2, 1)

        Mform1.MSHFlexGrid3.set_TextMatrix(0, 3, "Invoice Type")
        Mform1.MSHFlexGrid3.set_ColWidth(3, 2000)
        Mform1.MSHFlexGrid3.set_ColAlignment(3, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(3, 1)

        Mform1.MSHFlexGrid3.set_TextMatrix(0, 4, "Print Record Name")
        Mform1.MSHFlexGrid3.set_ColWidth(4, 2000)
        Mform1.MSHFlexGrid3.set_ColAlignment(4, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(4, 1)

        Mform1.MSHFlexGrid3.set_TextMatrix(0, 5, "Godown Name")
        Mform1.MSHFlexGrid3.set_ColWidth(5, 2000)
        Mform1.MSHFlexGrid3.set_ColAlignment(5, 1)
        Mform1.MSHFlexGrid3.set_ColAlignmentFixed(5, 1)

        Mform1 = Nothing
        l_SqlStr = Nothing
        l_cntr = 0
        l_Rs_Grid = Nothing

    End Sub
    'this function will validate bill type.
    Public Function Sk_BillTypeValidate(ByRef P_Nbox As TextBox) As Boolean
        ' Expands an abbreviation in the box to its full bill type and returns True when one
        ' matches. A blank box returns True; any other text returns False and is left unchanged.
        ' Comparisons are case-sensitive on the trimmed text.
        On Error Resume Next


        If P_Nbox.Text.Trim <> "" Then
            Sk_BillTypeValidate = False
            ' Each later check reads the box after earlier checks may have rewritten it, so order
            ' settles overlapping prefixes. "S" or "SA" become SALE, and the SAMPLE check then
            ' sees SALE and does not match, while "SAM" reaches SAMPLE.
            If P_Nbox.Text.Trim = "S" Or P_Nbox.Text.Trim = "SA" Or P_Nbox.Text.Trim = "SAL" Or P_Nbox.Text.Trim = "SALE" Then
                P_Nbox.Text = "SALE"
                Sk_BillTypeValidate = True
            End If

            If P_Nbox.Text.Trim = "T" Or P_Nbox.Text.Trim = "TO" Or P_Nbox.Text.Trim = "TOU" Or P_Nbox.Text.Trim = "TOUT" Then
                P_Nbox.Text = "TOUT"
                Sk_BillTypeValidate = True
            End If


            If P_Nbox.Text.Trim = "S" Or P_Nbox.Text.Trim = "SA" Or P_Nbox.Text.Trim = "SAM" Or P_Nbox.Text.Trim = "SAMP" Or P_Nbox.Text.Trim = "SAMPL" Or P_Nbox.Text.Trim = "SAMPLE" Then
                P_Nbox.Text = "SAMPLE"
                Sk_BillTypeValidate = True
            End If


            If P_Nbox.Text.Trim = "Q" Or P_Nbox.Text.Trim = "QU" Or P_Nbox.Text.Trim = "QUO" Or P_Nbox.Text.Trim = "QUOT" Or P_Nbox.Text.Trim = "QUOTA" Or P_Nbox.Text.Trim = "QUOTAT" Or P_Nbox.Text.Trim = "QUOTATI" Or P_Nbox.Text.Trim = "QUOTATIO" Or P_Nbox.Text.Trim = "QUOTATION" Then
                P_Nbox.Text = "QUOTATION"
                Sk_BillTypeValidate = True
            End If


            ' CDT and DBT are the types whose documents the permission checks look up in the
            ' credit and debit tables.
            If P_Nbox.Text.Trim = "C" Or P_Nbox.Text.Trim = "CD" Or P_Nbox.Text.Trim = "CDT" Then
                P_Nbox.Text = "CDT"
                Sk_BillTypeValidate = True
            End If

            If P_Nbox.Text.Trim = "D" Or P_Nbox.Text.Trim = "DB" Or P_Nbox.Text.Trim = "DBT" Then
                P_Nbox.Text = "DBT"
                Sk_BillTypeValidate = True
            End If


            ' PURRCM, VCHRCM and MJRLRCM are the reverse-charge types that AcceptBillSeriesno
            ' saves without invoice type or print record name.
            If P_Nbox.Text.Trim = "P" Or P_Nbox.Text.Trim = "PU" Or P_Nbox.Text.Trim = "PUR" Or P_Nbox.Text.Trim = "PURR" Or P_Nbox.Text.Trim = "PURRC" Or P_Nbox.Text.Trim = "PURRCM" Then
                P_Nbox.Text = "PURRCM"
                Sk_BillTypeValidate = True
            End If


            If P_Nbox.Text.Trim = "V" Or P_Nbox.Text.Trim = "VC" Or P_Nbox.Text.Trim = "VCH" Or P_Nbox.Text.Trim = "VCHR" Or P_Nbox.Text.Trim = "VCHRC" Or P_Nbox.Text.Trim = "VCHRCM" Then
                P_Nbox.Text = "VCHRCM"
                Sk_BillTypeValidate = True
            End If

            If P_Nbox.Text.Trim = "M" Or P_Nbox.Text.Trim = "MJ" Or P_Nbox.Text.Trim = "MJR" Or P_Nbox.Text.Trim = "MJRL" Or P_Nbox.Text.Trim = "MJRLR" Or P_Nbox.Text.Trim = "MJRLRC" Or P_Nbox.Text.Trim = "MJRLRCM" Then
                P_Nbox.Text = "MJRLRCM"
                Sk_BillTypeValidate = True
            End If

        Else
            Sk_BillTypeValidate = True
        End If

    End Function

    ''' <summary>
    ''' Applies the same prefix expansion to invoice types: any leading part of TAX INVOICE,
    ''' RETAIL/COMM INVOICE or BILL OF SUPPLY, such as "BILL O", becomes the full text. Input ending
    ''' in a space, such as "TAX ", is trimmed to "TAX" and still matches. Blank input returns True.
    ''' </summary>
    Public Function Sk_InvoiceTypeValidate(ByRef P_Nbox As TextBox) As Boolean
        On Error Resume Next


        If P_Nbox.Text.Trim <> "" Then
            Sk_InvoiceTypeValidate = False

            If P_Nbox.Text.Trim = "T" Or P_Nbox.Text.Trim = "TA" Or P_Nbox.Text.Trim = "TAX" Or P_Nbox.Text.Trim = "TAX I" Or P_Nbox.Text.Trim = "TAX IN" Or P_Nbox.Text.Trim = "TAX INV" Or P_Nbox.Text.Trim = "TAX INVO" Or P_Nbox.Text.Trim = "TAX INVOI" Or P_Nbox.Text.Trim = "TAX INVOIC" Or P_Nbox.Text.Trim = "TAX INVOICE" Then
                P_Nbox.Text = "TAX INVOICE"
                Sk_InvoiceTypeValidate = True
            End If

            If P_Nbox.Text.Trim = "R" Or P_Nbox.Text.Trim = "RE" Or P_Nbox.Text.Trim = "RET" Or P_Nbox.Text.Trim = "RETA" Or P_Nbox.Text.Trim = "RETAI" Or P_Nbox.Text.Trim = "RETAIL" Or P_Nbox.Text.Trim = "RETAIL/" Or P_Nbox.Text.Trim = "RETAIL/C" Or P_Nbox.Text.Trim = "RETAIL/CO" Or P_Nbox.Text.Trim = "RETAIL/COM" Or P_Nbox.Text.Trim = "RETAIL/COMM" Or P_Nbox.Text.Trim = "RETAIL/COMM I" Or P_Nbox.Text.Trim = "RETAIL/COMM IN" Or P_Nbox.Text.Trim = "RETAIL/COMM INV" Or P_Nbox.Text.Trim = "RETAIL/COMM INVO" Or P_Nbox.Text.Trim = "RETAIL/COMM INVOI" Or P_Nbox.Text.Trim = "RETAIL/COMM INVOIC" Or P_Nbox.Text.Trim = "RETAIL/COMM INVOICE" Then
                P_Nbox.Text = "RETAIL/COMM INVOICE"
                Sk_InvoiceTypeValidate = True
            End If

            If P_Nbox.Text.Trim = "B" Or P_Nbox.Text.Trim = "BI" Or P_Nbox.Text.Trim = "BIL" Or P_Nbox.Text.Trim = "BILL" Or P_Nbox.Text.Trim = "BILL O" Or P_Nbox.Text.Trim = "BILL OF" Or P_Nbox.Text.Trim = "BILL OF S" Or P_Nbox.Text.Trim = "BILL OF SU" Or P_Nbox.Text.Trim = "BILL OF SUP" Or P_Nbox.Text.Trim = "BILL OF SUPP" Or P_Nbox.Text.Trim = "BILL OF SUPPL" Or P_Nbox.Text.Trim = "BILL OF SUPPLY" Then
                P_Nbox.Text = "BILL OF SUPPLY"
                Sk_InvoiceTypeValidate = True
            End If


        Else
            Sk_InvoiceTypeValidate = True
        End If

    End Function

    ''' <summary>
    ''' Returns True when Distributionparameter holds a row whose trimmed Recordname equals the
    ''' trimmed argument; quotes in the argument are doubled for the SQL literal.
    ''' </summary>
    Public Function Sk_RecordNameValidate(ByRef P_Sname) As Boolean

        On Error Resume Next
        Dim l_RsTemp As ADODB.Recordset
        Dim l_Qrystr As String
        Dim cnt As Integer
        l_Qrystr = String.Empty
        l_RsTemp = New ADODB.Recordset
        l_Qrystr = "Select * From Distributionparameter Where Ltrim(rtrim(Recordname)) = '" & P_Sname.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        cnt = l_RsTemp.RecordCount
        If cnt > 0 Then
            Sk_RecordNameValidate = True
        Else
            Sk_RecordNameValidate = False
        End If
        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If

        cnt = 0
        l_RsTemp = Nothing
    End Function

    ''' <summary>
    ''' All series must share one size. The SeriesSize of the first BillSeries row is compared with
    ''' the form's size box; a mismatch returns True and passes the stored size back through P_Sz.
    ''' With no series yet, any size is accepted.
    ''' </summary>
    Public Function Sk_InvalidSeriesSize(ByRef Mform, ByRef P_Sz) As Boolean
        On Error Resume Next

        Dim l_Field1 As Integer
        Dim cnt As Integer
        Dim l_Qrystr As String
        Dim l_RsTemp As ADODB.Recordset
        Dim ll_MForm = Mform
        l_Qrystr = String.Empty
        Sk_InvalidSeriesSize = False

        l_RsTemp = New ADODB.Recordset
        l_Qrystr = "Select * From BillSeries"
        l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        cnt = l_RsTemp.RecordCount
        If cnt > 0 Then
            ' A blank size box gives Val 0, so it fails whenever the stored size is nonzero.
            l_Field1 = l_RsTemp.Fields("SeriesSize").Value

            If Val(l_Field1) <> Val(ll_MForm.Text4.Text) Then
                Sk_InvalidSeriesSize = True
                P_Sz = l_Field1
            End If
        End If
        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If
        ll_MForm = Nothing
        l_Field1 = 0
        cnt = 0
        l_Qrystr = Nothing
        l_RsTemp = Nothing
    End Function

    ''' <summary>
    ''' Starts as True and turns False only when the document table for the bill type has a number
    ''' beginning with the series name. Depending on the type, that number is Invno, creditno or
    ''' UID, matched with a LIKE 'name%' pattern, so series INV matches INV001. A blank type skips
    ''' the lookup and permits.
    ''' </summary>
    Public Function Sk_BillSeriesDelPermission(ByRef P_Seriesname, ByRef P_Type) As Boolean

        On Error Resume Next
        Dim cnt As Integer
        Dim l_Qrystr As String
        Dim l_Field1 As String
        Dim l_Getstr As String
        l_Qrystr = String.Empty
        l_Field1 = String.Empty
        l_Getstr = String.Empty
        Sk_BillSeriesDelPermission = True

        If P_Type.ToString.Trim <> "" Then
            l_Getstr = Replace(P_Seriesname, "'", "''") & "%"
            Dim l_RsTemp As ADODB.Recordset = New ADODB.Recordset
            l_Field1 = "SALE,TOUT,SAMPLE,QUOTATION"

            If P_Type = "SALE" Then
                l_Qrystr = "Select * From Sale Where Ltrim(rtrim(Invno)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "TOUT" Then
                l_Qrystr = "Select * From Transferout Where Ltrim(rtrim(Invno)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "SAMPLE" Then
                l_Qrystr = "Select * From Sample Where Ltrim(rtrim(Invno)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "QUOTATION" Then
                l_Qrystr = "Select * From Quotation Where Ltrim(rtrim(Invno)) Like '" & l_Getstr & "'"
            End If


            If P_Type = "CDT" Then
                l_Qrystr = "Select * From credit Where Ltrim(rtrim(creditno)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "DBT" Then
                l_Qrystr = "Select * From debit Where Ltrim(rtrim(creditno)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "PURRCM" Then
                l_Qrystr = "Select * From purrevchargedetail Where Ltrim(rtrim(UID)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "VCHRCM" Then
                l_Qrystr = "Select * From voucherrevchargedetail Where Ltrim(rtrim(UID)) Like '" & l_Getstr & "'"
            End If

            If P_Type = "MJRLRCM" Then
                l_Qrystr = "Select * From mjournalrevchargedetail Where Ltrim(rtrim(UID)) Like '" & l_Getstr & "'"
            End If


            l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            cnt = l_RsTemp.RecordCount
            If cnt > 0 Then
                Sk_BillSeriesDelPermission = False
                Exit Function
            End If
            If l_RsTemp Is Nothing = False Then
                l_RsTemp.Close()
            End If

        End If
        cnt = 0
        l_Qrystr = Nothing
        l_Field1 = Nothing
        l_Getstr = Nothing
    End Function

    ''' <summary>
    ''' Returns False only for the first series of a type whose document table already has rows. If
    ''' a series of the type already exists, or the type is blank, it returns True without looking
    ''' at documents.
    ''' </summary>
    Public Function Sk_BillSeriesCreatePermission(ByRef P_Type) As Boolean

        On Error Resume Next
        Dim cnt As Integer
        Dim l_Qrystr As String
        Dim cnt1 As Integer
        Dim l_Getstr As String
        l_Qrystr = String.Empty
        l_Getstr = String.Empty
        Sk_BillSeriesCreatePermission = True
        Dim l_RsTemp As ADODB.Recordset = New ADODB.Recordset
        l_Getstr = "Select * From BillSeries Where Ltrim(Rtrim(BillType)) = '" & P_Type.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_Getstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Number of existing series with this bill type; the document table is consulted only when
        ' it is zero.
        cnt1 = l_RsTemp.RecordCount
        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If

        If cnt1 = 0 Then
            If P_Type.ToString.Trim <> "" Then
                If P_Type = "SALE" Then
                    l_Qrystr = "Select * From Sale"
                End If

                If P_Type = "TOUT" Then
                    l_Qrystr = "Select * From Transferout"
                End If

                If P_Type = "SAMPLE" Then
                    l_Qrystr = "Select * From Sample"
                End If

                If P_Type = "QUOTATION" Then
                    l_Qrystr = "Select * From Quotation"
                End If

                If P_Type = "CDT" Then
                    l_Qrystr = "Select * From credit"
                End If

                If P_Type = "DBT" Then
                    l_Qrystr = "Select * From debit"
                End If

                If P_Type = "PURRCM" Then
                    l_Qrystr = "Select * From purrevchargedetail"
                End If

                If P_Type = "VCHRCM" Then
                    l_Qrystr = "Select * From voucherrevchargedetail"
                End If

                If P_Type = "MJRLRCM" Then
                    l_Qrystr = "Select * From mjournalrevchargedetail"
                End If

                l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                cnt = l_RsTemp.RecordCount
                If l_RsTemp Is Nothing = False Then
                    l_RsTemp.Close()
                End If


                If cnt > 0 Then
                    Sk_BillSeriesCreatePermission = False
                End If
            End If
        End If
        cnt = 0
        l_Qrystr = Nothing
        cnt1 = 0
        l_Getstr = Nothing
        l_RsTemp = Nothing
    End Function

    ''' <summary>
    ''' SALE itself always passes. For any other type the answer is True as soon as BillSeries has
    ''' any row. Only on an empty table does it look specifically for a SALE series, which finds
    ''' none and returns False.
    ''' </summary>
    Public Function Sk_BillSeriesForSaleExist(ByRef P_Type) As Boolean
        On Error Resume Next
        Dim cnt As Integer
        Dim l_RsTemp As ADODB.Recordset
        Dim l_Qrystr As String
        Dim l_Getstr As String
        l_Qrystr = String.Empty
        l_Getstr = String.Empty
        If P_Type <> "SALE" Then
            l_RsTemp = New ADODB.Recordset
            l_Getstr = "Select * From BillSeries"
            l_RsTemp.Open(l_Getstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            cnt = l_RsTemp.RecordCount
            If cnt = 0 Then
                Sk_BillSeriesForSaleExist = False
                l_RsTemp = New ADODB.Recordset
                ' Overwrites the by-reference argument with SALE before the SALE lookup is built.
                P_Type = "SALE"
                l_Qrystr = "Select * From BillSeries Where Ltrim(Rtrim(BillType)) = '" & P_Type.ToString.Trim & "'"
                l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                cnt = l_RsTemp.RecordCount
                If l_RsTemp Is Nothing = False Then
                    l_RsTemp.Close()
                End If

                If cnt > 0 Then
                    Sk_BillSeriesForSaleExist = True
                End If
            Else
                Sk_BillSeriesForSaleExist = True
            End If
            If l_RsTemp Is Nothing = False Then
                l_RsTemp.Close()
            End If
        Else
            Sk_BillSeriesForSaleExist = True
        End If
        cnt = 0
        l_RsTemp = Nothing
        l_Qrystr = Nothing
    End Function

    ''' <summary>
    ''' Opens the distribution parameter form with the caller's name and T, fills its grid for
    ''' InvType and shows Frame6. It then previews the first data row by passing the grid's column 0
    ''' and column 94 values to mkmShowPreviewOnForm.
    ''' </summary>
    Public Sub mkm_showpreview(ByVal Frmname As String, ByVal T As Short, ByVal InvType As String)
        On Error Resume Next

        Dim l_BillSeries As String
        Dim l_MasterStr As String

        l_BillSeries = String.Empty
        l_MasterStr = String.Empty
        ' My.Forms returns the project's default instance, so repeated calls reuse the same form.
        Dim frm As Sk_FrmDistributionPara = My.Forms.Sk_FrmDistributionPara
        frm.frmnm = Frmname
        frm.TXT = T
        frm.Show()
        frm.showImage = False
        Sk_DistributionParaGrid(InvType)
        frm.Frame6.Visible = True
        ' showImage was cleared just above, so this branch runs on every call and marks the form
        ' afterwards.
        If Not frm.showImage Then
            l_BillSeries = ""
            l_MasterStr = ""
            l_BillSeries = frm.MSHFlexGrid1.get_TextMatrix(1, 0).Trim
            l_MasterStr = frm.MSHFlexGrid1.get_TextMatrix(1, 94).Trim
            frm.mkmShowPreviewOnForm(l_BillSeries, l_MasterStr)
            frm.showImage = True
        End If
        frm = Nothing
        l_BillSeries = Nothing
        l_MasterStr = Nothing
    End Sub
    ''' <summary>
    ''' True when any BillSeries row already has this trimmed bill type; AcceptBillSeriesno uses it
    ''' to allow a single series per reverse-charge type.
    ''' </summary>
    Public Function rKBillSeriesForRCMExist(ByRef P_Type) As Boolean
        On Error Resume Next

        Dim cnt As Integer
        Dim l_Qrystr As String
        l_Qrystr = String.Empty
        rKBillSeriesForRCMExist = False
        Dim l_RsTemp As ADODB.Recordset = New ADODB.Recordset
        l_Qrystr = "Select * From BillSeries Where Ltrim(Rtrim(BillType)) = '" & P_Type.ToString.Trim.Replace("'", "''") & "'"
        l_RsTemp.Open(l_Qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        cnt = l_RsTemp.RecordCount
        If l_RsTemp Is Nothing = False Then
            l_RsTemp.Close()
        End If
        If cnt > 0 Then
            rKBillSeriesForRCMExist = True
        End If
        cnt = 0

        l_RsTemp = Nothing
    End Function
    ''' <summary>
    ''' Key filter for series names. The uppercased character is looked up in a set of A-Z, digits,
    ''' backspace (8) and Enter (13), with hyphen allowed unless the setting is 2. A rejected key
    ''' becomes 0 both in the by-reference argument and in the return value, so "-" under setting 2
    ''' returns 0. An accepted key keeps its original code, so "a" passes as lowercase.
    ''' </summary>
    Public Function ValidateBillSeriesName(ByRef Intkeyvalue As Short)
        On Error Resume Next
        Dim Searchstr As String = String.Empty
        ' The setting is queried up to twice per key press; 0, meaning no setting row, and 1 both
        ' allow the hyphen.
        If RkChkSpecialCharactorBillSeries() = 1 Or RkChkSpecialCharactorBillSeries() = 0 Then
            Searchstr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789-" & Chr(8) & Chr(13)
        ElseIf RkChkSpecialCharactorBillSeries() = 2 Then
            Searchstr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & Chr(8) & Chr(13)
        Else
            Searchstr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789-" & Chr(8) & Chr(13)
        End If
        If InStr(Searchstr, UCase(Chr(Intkeyvalue))) > 0 Then
        Else
            Intkeyvalue = 0
        End If
        ValidateBillSeriesName = Intkeyvalue
    End Function
    ''' <summary>
    ''' Reads the ALLOWSPLCHARINSERIES parameter row with a positive FieldValue1 and returns that
    ''' value converted to Short. When no such row exists, the function returns its default of 0.
    ''' </summary>
    Public Function RkChkSpecialCharactorBillSeries() As Short
        On Error Resume Next
        On Error Resume Next
        Dim DrForValidate As DataRow()
        DrForValidate = GetParameter2DataTable("FieldName1='ALLOWSPLCHARINSERIES' AND FIELDVALUE1>0", False, 0, False)
        If DrForValidate.Length > 0 Then
            RkChkSpecialCharactorBillSeries = DrForValidate(0).Item("FieldValue1").ToString
        End If
    End Function

End Module
