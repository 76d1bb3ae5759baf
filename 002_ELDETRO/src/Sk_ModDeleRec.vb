''' <summary>
''' Keeps a recycle bin of deleted records in the DeleRec table and lets the user list, restore or
''' purge them from Sk_FrmRecycleBin. SK_SendToRecycle reads every row that matches a record key
''' from a main table, from optional detail tables and from optional serial tables, and saves them
''' in one new DeleRec row as delimited text. Values are split by "|P|M|S|" between columns,
''' "|D|N|D|" after each row and "|D|Y|N|O|D|E|" between tables, and Sk_RestoreRecycle splits them
''' back with the same markers. Sk_LoadRecycleBin and Sk_GetRecycleBin fill the form's grid, where
''' hidden column 5 holds the DeleRec Sno and column 6 holds a 0/1 selection flag.
''' SK_RecycleSelection sets that flag from the keyboard, and Sk_RestoreRecycle and Sk_DeleteRecycle
''' act only on rows whose flag is above 0. Every routine uses pms.G_Con and ends with
''' Sk_GetRecycleBin where it changes DeleRec, so the grid is refilled.
''' </summary>
Module Sk_ModDeleRec

    ''' <summary>
    ''' Saves a snapshot of the record whose key column P_NoFld equals P_No and returns the Sno of
    ''' the new DeleRec row, or Nothing when the main table P_Tbl gives no rows. When P_NOFLdType is
    ''' 0 the key is compared as quoted text, and any other value compares Val(P_No) as a number.
    ''' P_OTbl/P_OTblNoFld and P_STbl/P_STblNoFld are parallel comma lists of tables and key
    ''' columns. The P_Stock* arguments are only stored for Sk_RestoreRecycle to use later. The
    ''' source rows are only read here and are not deleted.
    ''' </summary>
    Public Function SK_SendToRecycle(ByRef P_No As Object, ByRef P_NoFld As Object, ByRef P_NOFLdType As Object, ByRef P_Tbl As Object, ByRef P_Type As Object,
                                     Optional ByRef P_OTbl As String = "", Optional ByRef P_OTblNoFld As String = "", Optional ByRef P_StockProdFld As String = "", Optional ByRef P_StockBatchFld As String = "",
                                     Optional ByRef P_StockQtyFld As String = "", Optional ByRef P_StockQtyCal As String = "",
                                     Optional ByRef P_STbl As String = "", Optional ByRef P_STblNoFld As String = "", Optional ByRef P_STblExtStrFLd As String = "", Optional ByRef P_STblExtNumFLd As String = "", Optional ByRef P_STblExtStrFLdValue As String = "", Optional ByRef P_STblExtNumFLdValue As String = "",
                                     Optional ByRef P_Status As String = "DEL")

        ' Errors do not propagate: any failing statement, such as an Open on a missing table or
        ' column, is skipped and the next one runs, so callers only see the return value.
        On Error Resume Next
        ' Stays Nothing unless the DeleRec insert below runs and reads back its Sno.
        SK_SendToRecycle = Nothing
        Dim ADORs1 As New ADODB.Recordset
        Dim SSql As String = String.Empty
        Dim StrNo As String = String.Empty
        Dim StrFlds As String = String.Empty
        Dim StrVal As String = String.Empty
        Dim StrExtStrFld As String = String.Empty
        Dim StrExtNumFld As String = String.Empty
        Dim TmpStrFlds As String = String.Empty
        Dim TmpStrExtStrFld As String = String.Empty
        Dim TmpStrExtNumFld As String = String.Empty
        Dim ArrFlds() As String
        Dim ArrNoFld() As String
        Dim ArrExtStrFld() As String
        Dim ArrExtNumFld() As String
        Dim ArrExtStrVal() As String
        Dim ArrExtNumVal() As String
        Dim I As Integer
        Dim Cntr As Integer
        Dim RsCntr As Integer
        Dim TFlds As String = String.Empty
        Dim TFldVal As String = String.Empty
        Dim TFields As String = String.Empty
        Dim TFieldsVal As String = String.Empty
        Dim TTables As String = String.Empty
        Dim TableName As String = String.Empty
        Dim TmpNoFld As String = String.Empty
        Dim FldName As String = String.Empty
        Dim SqlExt As String = String.Empty
        Dim WhrExt As String = String.Empty
        Dim ExtStrFld As String = String.Empty
        Dim ExtStrFldVal As String = String.Empty
        Dim ExtNumFld As String = String.Empty
        Dim ExtNumFldVal As String = String.Empty
        Dim Sql As String = String.Empty
        Dim StrSelProFld As String = String.Empty
        Dim StrSelBatchFld As String = String.Empty

        StrFlds = ""
        StrVal = ""
        TFlds = ""
        TFldVal = ""
        StrSelProFld = ""
        StrSelBatchFld = ""

        ' Snapshots the main table. StrFlds stays empty when P_Tbl is blank or no row matches, and
        ' that stops the DeleRec insert further down.
        If P_Tbl <> "" Then
            ' Type 0 quotes the key and doubles any single quote, so O'Brien becomes 'O''Brien'.
            ' Otherwise Val reads leading digits, so "12A" gives 12 and a non-numeric key gives 0.
            If P_NOFLdType = 0 Then
                SSql = "Select * From " & P_Tbl & " Where " & P_NoFld & " = '" & Convert.ToString(P_No).Replace("'", "''") & "'"
                ' Cursor type 3 is a static ADO cursor, so RecordCount below is a real row count
                ' and not -1.
                ADORs1.Open(SSql, pms.G_Con, 3, -1)
            Else
                SSql = "Select * From " & P_Tbl & " Where " & P_NoFld & " = (" & Val(P_No) & ")"
                ADORs1.Open(SSql, pms.G_Con, 3, -1)
            End If

            RsCntr = ADORs1.RecordCount
            If RsCntr > 0 Then
                ' Builds the column list in recordset order. Given columns Invno, Pno1 and Qty it
                ' yields "Invno,Pno1,Qty". Restore pairs names with values by position, so this
                ' order must match GetString's column order, which it does because both come from
                ' the same recordset.
                For Cntr = 0 To ADORs1.Fields.Count - 1
                    FldName = ADORs1.Fields(Cntr).Name
                    If TmpStrFlds = "" Then
                        TmpStrFlds = FldName
                    Else
                        TmpStrFlds = TmpStrFlds & "," & FldName
                    End If
                Next
                StrFlds = TmpStrFlds
                ' GetString in clip-string form returns all rows and puts "|P|M|S|" between values
                ' and "|D|N|D|" after each row, the last one included. Two rows (1,5) and (1,7)
                ' give "1|P|M|S|5|D|N|D|1|P|M|S|7|D|N|D|", and the empty piece after the last
                ' marker is skipped on restore. With no null expression given, NULL values come
                ' out as empty text.
                StrVal = ADORs1.GetString(2, -1, "|P|M|S|", "|D|N|D|")
            End If
            ' Closing lets the same recordset object be reopened for the detail and serial queries
            ' that follow.
            If Not ADORs1 Is Nothing Then ADORs1.Close()
        End If

        ' Snapshots the detail tables. TFields collects each table's column list and TFieldsVal
        ' each table's rows, with one "|D|Y|N|O|D|E|" segment per table in list order, so restore
        ' can index them in step with the comma-split table list.
        If P_OTbl <> "" Then
            FldName = ""
            TmpStrFlds = ""
            ArrFlds = Split(P_OTbl, ",")
            ' Key columns line up with P_OTbl by position. Where an entry is blank, or the list is
            ' shorter and the read of ArrNoFld(I) fails and is skipped, TmpNoFld stays empty and
            ' the main key column P_NoFld is used instead.
            ArrNoFld = Split(P_OTblNoFld, ",")

            For I = LBound(ArrFlds) To UBound(ArrFlds)
                TTables = ""
                TmpNoFld = ""
                TTables = ArrFlds(I)
                TmpNoFld = ArrNoFld(I)
                ' Blank table names, such as the one produced by a trailing comma in P_OTbl, are
                ' not queried and add nothing to TFields or TFieldsVal.
                If TTables.Trim <> "" Then
                    TmpStrFlds = ""
                    FldName = ""
                    ' Cleared for each table, so a table with no matching rows adds empty text
                    ' instead of the previous table's data.
                    TFlds = ""
                    TFldVal = ""
                    If TmpNoFld.Trim <> "" Then
                        TableName = TmpNoFld
                    Else
                        TableName = P_NoFld
                    End If
                    If P_NOFLdType = 0 Then
                        Sql = "Select * From " & TTables & " Where " & TableName & " = '" & Convert.ToString(P_No).Replace("'", "''") & "'"
                        ADORs1.Open(Sql, pms.G_Con, 3, -1)
                    Else
                        Sql = "Select * From " & TTables & " Where " & TableName & " = (" & Val(P_No) & ")"
                        ADORs1.Open(Sql, pms.G_Con, 3, -1)
                    End If
                    RsCntr = ADORs1.RecordCount
                    If RsCntr > 0 Then
                        For Cntr = 0 To ADORs1.Fields.Count - 1
                            FldName = ADORs1.Fields(Cntr).Name
                            If TmpStrFlds = "" Then
                                TmpStrFlds = FldName
                            Else
                                TmpStrFlds = TmpStrFlds & "," & FldName
                            End If
                        Next
                        TFlds = TmpStrFlds
                        TFldVal = ADORs1.GetString(2, -1, "|P|M|S|", "|D|N|D|")
                    End If
                    If Not ADORs1 Is Nothing Then ADORs1.Close()

                    ' Appends this table's column list as a new segment. The first non-empty value
                    ' starts the string without a leading separator.
                    If TFields = "" Then
                        TFields = TFlds
                    Else
                        TFields = TFields & "|D|Y|N|O|D|E|" & TFlds
                    End If
                    If TFieldsVal = "" Then
                        TFieldsVal = TFldVal
                    Else
                        TFieldsVal = TFieldsVal & "|D|Y|N|O|D|E|" & TFldVal
                    End If
                End If
            Next
        End If

        ' Snapshots the serial tables. Each table is filtered by its own key column from
        ' P_STblNoFld, with no fall back to P_NoFld, plus optional extra text and numeric
        ' conditions taken at the same list index.
        If P_STbl <> "" Then
            FldName = ""
            TmpStrFlds = ""
            ArrFlds = Split(P_STbl, ",")
            ArrNoFld = Split(P_STblNoFld, ",")

            ArrExtStrFld = Split(P_STblExtStrFLd, ",")
            ArrExtNumFld = Split(P_STblExtNumFLd, ",")
            ArrExtStrVal = Split(P_STblExtStrFLdValue, ",")
            ArrExtNumVal = Split(P_STblExtNumFLdValue, ",")

            For I = LBound(ArrFlds) To UBound(ArrFlds)
                TTables = ""
                TmpNoFld = ""
                TTables = ArrFlds(I)
                ' TmpNoFld is cleared before this read, so if P_STblNoFld has fewer entries than
                ' P_STbl, the failed read leaves it empty.
                TmpNoFld = ArrNoFld(I)   '--- NoFld
                If P_NOFLdType = 0 Then
                    WhrExt = TmpNoFld & " = '" & Convert.ToString(P_No).Replace("'", "''") & "'"
                Else
                    WhrExt = TmpNoFld & " = (" & Val(P_No) & ")"
                End If
                ' Extra conditions apply only when both the field list and the value list are
                ' non-blank. For example, with P_STblExtStrFLd "Type,Type", values "S,P" and I =
                ' 1, the clause gets " And Type = 'P'".
                If P_STblExtStrFLd.Trim <> "" And P_STblExtStrFLdValue.Trim <> "" Then
                    ExtStrFld = ""
                    ExtStrFldVal = ""
                    ExtStrFld = ArrExtStrFld(I)
                    ExtStrFldVal = ArrExtStrVal(I)
                Else
                    ExtStrFld = ""
                    ExtStrFldVal = ""
                End If
                If P_STblExtNumFLd.Trim <> "" And P_STblExtNumFLdValue.Trim <> "" Then
                    ExtNumFld = ""
                    ExtNumFldVal = ""
                    ExtNumFld = ArrExtNumFld(I)
                    ExtNumFldVal = ArrExtNumVal(I)
                Else
                    ExtNumFld = ""
                    ExtNumFldVal = ""
                End If
                If ExtStrFld <> "" And ExtStrFldVal <> "" Then
                    WhrExt = WhrExt & " And " & ExtStrFld & " = '" & ExtStrFldVal.Replace("'", "''") & "'"
                End If
                If ExtNumFld <> "" And ExtNumFldVal <> "" Then
                    ' The numeric extra condition goes through Val, so a value such as "3x"
                    ' filters on 3.
                    WhrExt = WhrExt & " And " & ExtNumFld & " = (" & Val(ExtNumFldVal) & ")"
                End If

                ' WhrExt always holds at least the key comparison at this point, so this test is
                ' always true.
                If WhrExt.Trim <> "" Then
                    TmpStrFlds = ""
                    FldName = ""
                    TmpStrExtStrFld = ""
                    TmpStrExtNumFld = ""
                    ' The trailing & "" adds nothing to the statement.
                    SqlExt = "Select * From " & TTables & " Where " & WhrExt & ""
                    ADORs1.Open(SqlExt, pms.G_Con, 3, -1)
                    RsCntr = ADORs1.RecordCount
                    If RsCntr > 0 Then
                        For Cntr = 0 To ADORs1.Fields.Count - 1
                            FldName = ADORs1.Fields(Cntr).Name
                            If TmpStrFlds = "" Then
                                TmpStrFlds = FldName
                            Else
                                TmpStrFlds = TmpStrFlds & "," & FldName
                            End If
                        Next
                        ' In this section TmpStrExtStrFld receives the column list and
                        ' TmpStrExtNumFld receives the GetString row data. DeleRec stores them in
                        ' SFLD and SFLDVAL in that sense.
                        TmpStrExtStrFld = TmpStrFlds
                        TmpStrExtNumFld = ADORs1.GetString(2, -1, "|P|M|S|", "|D|N|D|")
                    End If
                    If Not ADORs1 Is Nothing Then ADORs1.Close()

                    ' Each serial table adds one segment to both strings, split by
                    ' "|D|Y|N|O|D|E|", in the same order as P_STbl.
                    If StrExtStrFld = "" Then
                        StrExtStrFld = TmpStrExtStrFld
                    Else
                        StrExtStrFld = StrExtStrFld & "|D|Y|N|O|D|E|" & TmpStrExtStrFld
                    End If
                    If StrExtNumFld = "" Then
                        StrExtNumFld = TmpStrExtNumFld
                    Else
                        StrExtNumFld = StrExtNumFld & "|D|Y|N|O|D|E|" & TmpStrExtNumFld
                    End If
                End If
            Next
        End If

        ' A DeleRec row is written only when the main table gave data. Detail and serial snapshots
        ' collected above are dropped if the main one is empty, and the function then returns
        ' Nothing.
        If StrFlds.Trim <> "" Then
            ' This query only opens an updatable recordset on DeleRec with lock type 2. Rows it
            ' matches are not changed, and AddNew appends a new row whatever it finds.
            SSql = "Select * From DeleRec Where Recno = '" & StrNo.Replace("'", "''") & "' And Rectype = '" & Convert.ToString(P_Type).Replace("'", "''") & "'"
            ADORs1.Open(SSql, pms.G_Con, 3, 2)

            ADORs1.AddNew()
            ' Date and time are written as day-first text and a 12-hour clock with AM/PM.
            ' Sk_GetRecycleBin filters on Sdate and orders by Sdate, Stime.
            ADORs1.Fields("Sdate").Value = Format(Today, "dd/MM/yyyy")
            ADORs1.Fields("Stime").Value = Format(TimeOfDay, "hh:mm:ss tt")

            ' Rectype is stored trimmed and upper-cased. The restore branches compare it with
            ' upper-case names such as SALE or PURCHASE, and the list filter compares it with the
            ' trimmed Text1 value.
            ADORs1.Fields("Rectype").Value = P_Type.ToString.Trim.ToUpper
            ADORs1.Fields("Recno").Value = P_No
            ADORs1.Fields("RecnoFld").Value = P_NoFld
            ' Val keeps the key type numeric. Restore treats 0 as a text key to quote and any
            ' other value as a numeric key.
            ADORs1.Fields("RecnoFldtype").Value = Val(P_NOFLdType)
            ' Optional columns are set only when non-blank and stay null otherwise. Restore reads
            ' null and empty text the same way.
            If P_Tbl.ToString.Trim <> "" Then
                ADORs1.Fields("MTBL").Value = P_Tbl
            End If
            If StrFlds.Trim <> "" Then
                ADORs1.Fields("MFLD").Value = StrFlds
            End If
            If StrVal.Trim <> "" Then
                ADORs1.Fields("MFLDVAL").Value = StrVal
            End If
            If P_OTbl.Trim <> "" Then
                ADORs1.Fields("DTBL").Value = P_OTbl
            End If
            If P_OTblNoFld.Trim <> "" Then
                ADORs1.Fields("DTBLNOFLD").Value = P_OTblNoFld
            End If
            If TFields.Trim <> "" Then
                ADORs1.Fields("DFLD").Value = TFields
            End If
            ' DFLDVAL is written whenever the detail column list is non-blank, so detail names and
            ' values are stored as a pair.
            If TFields.Trim <> "" Then
                ADORs1.Fields("DFLDVAL").Value = TFieldsVal
            End If
            ' Delby records the signed-in operator from pms.LoginOperator and is shown in the
            ' grid's DELETED BY column.
            If pms.LoginOperator.Trim <> "" Then
                ADORs1.Fields("Delby").Value = pms.LoginOperator.Trim
            End If

            ' These are the product, batch and quantity column names, plus the StockQtyCal
            ' direction list, as comma lists. Restore matches them, ignoring case, against detail
            ' columns to rebuild the Stock quantity.
            If P_StockProdFld.Trim <> "" Then
                ADORs1.Fields("StockPnoFld").Value = P_StockProdFld
            End If
            If P_StockBatchFld.Trim <> "" Then
                ADORs1.Fields("StockBatchFld").Value = P_StockBatchFld
            End If
            If P_StockQtyFld.Trim <> "" Then
                ADORs1.Fields("StockQtyFld").Value = P_StockQtyFld
            End If
            If P_StockQtyCal.Trim <> "" Then
                ADORs1.Fields("StockQtyCal").Value = P_StockQtyCal
            End If

            If P_STbl.Trim <> "" Then
                ADORs1.Fields("STBL").Value = P_STbl
            End If
            ' SFLD holds the serial tables' column lists. SFLDVAL gets StrExtNumFld, which holds
            ' their row data, and is written only when a column list exists.
            If StrExtStrFld.Trim <> "" Then
                ADORs1.Fields("SFLD").Value = StrExtStrFld
            End If
            If StrExtStrFld.Trim <> "" Then
                ADORs1.Fields("SFLDVAL").Value = StrExtNumFld
            End If
            ' Status defaults to "DEL". The list and purge queries treat a null Status as "DEL"
            ' and match it against the form's Combo1.
            ADORs1.Fields("Status").Value = P_Status
            ADORs1.Update()
            ' Reads back the key the provider gives the row just added. This Sno is what grid
            ' column 5 later shows and what restore and purge select on.
            SK_SendToRecycle = ADORs1.Fields("Sno").Value

            If Not ADORs1 Is Nothing Then ADORs1.Close()
        End If

        ' The assignments from here to the end only clear local references and have no effect on
        ' the result.
        StrNo = Nothing
        StrFlds = Nothing
        StrVal = Nothing
        StrExtStrFld = Nothing
        StrExtNumFld = Nothing

        SSql = Nothing
        Sql = Nothing
        TmpStrFlds = Nothing
        TmpStrExtStrFld = Nothing
        TmpStrExtNumFld = Nothing

        FldName = Nothing

        SqlExt = Nothing
        WhrExt = Nothing

        ExtStrFld = Nothing
        ExtStrFldVal = Nothing
        ExtNumFld = Nothing
        ExtNumFldVal = Nothing

        ArrFlds = Nothing
        ArrNoFld = Nothing
        ArrExtStrFld = Nothing
        ArrExtNumFld = Nothing

        ArrExtStrVal = Nothing
        ArrExtNumVal = Nothing

        TFields = Nothing
        TFieldsVal = Nothing
        Cntr = Nothing
        TableName = Nothing
        I = Nothing
        RsCntr = Nothing
        TTables = Nothing
        TmpNoFld = Nothing

        StrSelProFld = Nothing
        StrSelBatchFld = Nothing
        TFlds = Nothing
        TFldVal = Nothing
        ADORs1 = Nothing

    End Function
    ''' <summary>
    ''' Sets both date masks on Sk_FrmRecycleBin to today before listing, so the first view shows
    ''' only records deleted today under the status in Combo1.
    ''' </summary>
    Public Sub Sk_LoadRecycleBin()
        On Error Resume Next
        With Sk_FrmRecycleBin
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
            Sk_GetRecycleBin()
        End With
    End Sub
    ''' <summary>
    ''' Refills MSHFlexGrid1 from DeleRec using four filters on Sk_FrmRecycleBin: Combo1 as status,
    ''' MaskEdBox1 as the from date, MaskEdBox2 as the to date and Text1 as the record type. A mask
    ''' with its spaces removed that reads "//" counts as empty. That gives eight query forms: with
    ''' or without a type, combined with both dates, from date only, to date only, or no date. The
    ''' selected columns Recno, Rectype, Deldate, Delby, Sno and a constant '0' flag fill grid
    ''' columns 1 to 6 after the fixed column 0.
    ''' </summary>
    Public Sub Sk_GetRecycleBin()
        On Error Resume Next
        Dim RsRecycleBin As ADODB.Recordset
        Dim Ctr As Integer
        Dim Cntr As Integer
        Dim SSql1 As String = String.Empty
        Dim SSql2 As String = String.Empty
        Dim SSql3 As String = String.Empty
        Dim SSql As String = String.Empty

        With Sk_FrmRecycleBin

            RsRecycleBin = New ADODB.Recordset

            ' A non-blank Text1 adds a test against the trimmed Rectype. Rectype was stored in
            ' upper case, so the typed text must match exactly in the case the comparison uses.
            If .Text1.Text.Trim <> "" Then
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" And Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                    ' The SQL uses Jet-style iif, Format and #date# literals. iif counts a null
                    ' Status as 'DEL'. Each date is parsed by CDate from the mask and rewritten as
                    ' MM/dd/yyyy, because # literals are read month first: a day 5, month 3 entry
                    ' is sent as 03/05.
                    SSql = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                           & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                           & " Where iif(Status is null,'DEL',Status) " _
                           & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                           & " And Sdate Between #" & Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy") & "# And #" & Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy") & "#" _
                           & " And Ltrim(Rtrim(Rectype)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'" _
                           & " Order By Sdate,Stime"
                    RsRecycleBin.Open(SSql, pms.G_Con, 2, -1)
                Else
                    ' Only a from date is given, so the list covers records on or after that day.
                    If Replace(.MaskEdBox1.Text, " ", "") <> "//" And Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                        SSql1 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                & " Where iif(Status is null,'DEL',Status) " _
                                & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                & " And Sdate >= #" & Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Ltrim(Rtrim(Rectype)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'" _
                                & " Order By Sdate,Stime"
                        RsRecycleBin.Open(SSql1, pms.G_Con, 2, -1)
                    Else
                        ' Only a to date is given, so the list covers records on or before that
                        ' day.
                        If Replace(.MaskEdBox1.Text, " ", "") = "//" And Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                            SSql3 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                    & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                    & " Where iif(Status is null,'DEL',Status) " _
                                    & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                    & " And Sdate <= #" & Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy") & "# And Ltrim(Rtrim(Rectype)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'" _
                                    & " Order By Sdate,Stime"
                            RsRecycleBin.Open(SSql3, pms.G_Con, 2, -1)
                        Else
                            ' With both masks empty, only the status and record type filters
                            ' apply.
                            SSql2 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                    & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                    & " Where iif(Status is null,'DEL',Status) " _
                                    & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                    & " And Ltrim(Rtrim(Rectype)) = '" & .Text1.Text.Trim.Replace("'", "''") & "'" _
                                    & " Order By Sdate,Stime"
                            RsRecycleBin.Open(SSql2, pms.G_Con, 2, -1)
                        End If
                    End If
                End If
            Else
                ' With Text1 blank, the same four date cases follow without the Rectype test.
                If Replace(.MaskEdBox1.Text, " ", "") <> "//" And Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                    SSql = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                           & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                           & " Where iif(Status is null,'DEL',Status) " _
                           & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                           & " And Sdate Between #" & Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy") & "# And #" & Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy") & "#" _
                           & " Order By Sdate,Stime"
                    RsRecycleBin.Open(SSql, pms.G_Con, 2, -1)
                Else
                    If Replace(.MaskEdBox1.Text, " ", "") <> "//" And Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                        SSql1 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                & " Where iif(Status is null,'DEL',Status) " _
                                & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                & " And Sdate >= #" & Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy") & "#" _
                                & " Order By Sdate,Stime"
                        RsRecycleBin.Open(SSql1, pms.G_Con, 2, -1)
                    Else
                        If Replace(.MaskEdBox1.Text, " ", "") = "//" And Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                            SSql3 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                    & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                    & " Where iif(Status is null,'DEL',Status) " _
                                    & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                    & " And Sdate <= #" & Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy") & "#" _
                                    & " Order By Sdate,Stime"
                            RsRecycleBin.Open(SSql3, pms.G_Con, 2, -1)
                        Else
                            ' Neither a type nor a date is given, so every record of the chosen
                            ' status is listed in date and time order.
                            SSql3 = "Select DeleRec.Recno, DeleRec.Rectype, Format(DeleRec.Sdate,'dd/MM/yyyy')+' '+Format(DeleRec.Stime,'hh:nn:ss AM/PM') AS Deldate" _
                                    & ", DeleRec.Delby, DeleRec.Sno,'0' As SelS From DeleRec" _
                                    & " Where iif(Status is null,'DEL',Status) " _
                                    & " = '" & .Combo1.Text.Replace("'", "''") & "'" _
                                    & " Order By Sdate,Stime"
                            RsRecycleBin.Open(SSql3, pms.G_Con, 2, -1)
                        End If
                    End If
                End If
            End If


            ' Resets the grid to a header row plus one blank row across seven columns, with row 0
            ' and column 0 fixed, before any binding.
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 7
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 1
            ' The grid is bound only when the query returned rows. Cntr = 5 records that fact for
            ' the two layout steps below, and Cntr stays 0 otherwise.
            If Not RsRecycleBin.EOF Then
                .MSHFlexGrid1.Recordset = RsRecycleBin
                Cntr = 5
            End If

            If Not RsRecycleBin Is Nothing Then RsRecycleBin.Close()

            ' With no rows, the blank data row is removed so only the header remains, and each
            ' header cell is painted in the fixed colours.
            If Val(Cntr) = 0 Then
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For Ctr = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = Ctr
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If

            ' Column 0 is a narrow marker column. Columns 5 (Sno) and 6 (selection flag) are given
            ' width 1 so they are hidden, yet restore, purge and SK_RecycleSelection still read
            ' and write them through TextMatrix.
            .MSHFlexGrid1.TextMatrix(0, 0) = ""
            .MSHFlexGrid1.ColWidth(0) = 250
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "RECNO"
            .MSHFlexGrid1.ColWidth(1) = 2000
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "ORIGINAL LOCATION"
            .MSHFlexGrid1.ColWidth(2) = 3400
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            .MSHFlexGrid1.TextMatrix(0, 3) = "DATE DELETED"
            .MSHFlexGrid1.ColWidth(3) = 2200
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1

            .MSHFlexGrid1.TextMatrix(0, 4) = "DELETED BY"
            .MSHFlexGrid1.ColWidth(4) = 3000
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1

            .MSHFlexGrid1.TextMatrix(0, 5) = "RCLNO"
            .MSHFlexGrid1.ColWidth(5) = 1
            .MSHFlexGrid1.ColAlignment(5) = 1
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1

            .MSHFlexGrid1.TextMatrix(0, 6) = "SEL"
            .MSHFlexGrid1.ColWidth(6) = 1
            .MSHFlexGrid1.ColAlignment(6) = 1
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1

            ' With FillStyle 1, one CellPicture and CellBackColor call paints column 0 for every
            ' data row in the selection range at once. FillStyle then goes back to 0 so later cell
            ' writes affect one cell only, and the cursor is set on row 1, column 1.
            If Val(Cntr) > 0 Then
                .MSHFlexGrid1.FillStyle = 1
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 0
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.FillStyle = 0

                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 1
                .MSHFlexGrid1.RowSel = 1
                .MSHFlexGrid1.ColSel = 1
            End If
        End With

        Ctr = Nothing
        Cntr = Nothing
        RsRecycleBin = Nothing
        SSql1 = Nothing
        SSql2 = Nothing
        SSql3 = Nothing
        SSql = Nothing
    End Sub
    ''' <summary>
    ''' Handles a key pressed on the recycle grid P_Tgt. P_Frm is the form, used late-bound for
    ''' Image1 (unmarked), Image2 (marked) and Text1. Space toggles the current row's column-6 flag
    ''' between 0 and 1 and changes its marker. F3 marks or unmarks every row at once. The function
    ''' always returns Nothing, and whatever the key, it ends by restoring the original row and
    ''' column, painting that cell and focusing the grid.
    ''' </summary>
    Public Function SK_RecycleSelection(ByRef P_Frm As Object, ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error Resume Next
        SK_RecycleSelection = Nothing
        Dim Row As Integer
        Dim Col As Integer
        ' Saves the cursor position, because the painting below moves Row and Col and the end of
        ' the routine puts them back.
        Row = P_Tgt.Row
        Col = P_Tgt.Col
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Space
                ' Val turns an empty or non-numeric flag into 0, so such a row counts as unmarked
                ' and the first Space marks it.
                If Val(P_Tgt.TextMatrix(Row, 6)) = 0 Then
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Image
                    P_Tgt.CellBackColor = Color.Red
                    P_Tgt.TextMatrix(Row, 6) = 1
                Else
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Image
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.TextMatrix(Row, 6) = 0
                End If
                ' Focus moves briefly to Text1. The closing P_Tgt.Focus call brings it back to the
                ' grid.
                P_Frm.Text1.Focus()
            Case System.Windows.Forms.Keys.F3
                Row = P_Tgt.Row
                Col = P_Tgt.Col
                ' ColData(0) records which way the last F3 went. At 0 this press marks all rows
                ' and sets it to 1, and at 1 it unmarks all rows and sets it back to 0, so
                ' repeated F3 presses alternate.
                If P_Tgt.ColData(0) = 0 Then
                    P_Tgt.FillStyle = 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Image
                    P_Tgt.CellPictureAlignment = 4
                    P_Tgt.CellBackColor = Color.Red
                    P_Tgt.Row = 1
                    P_Tgt.Col = 6
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 6
                    ' With FillStyle 1 and the range set to column 6 from row 1 to the last row,
                    ' this single Text assignment writes 1 into every row's flag.
                    P_Tgt.Text = 1
                    P_Tgt.FillStyle = 0
                    P_Tgt.Row = 1
                    P_Tgt.Col = 1
                    P_Tgt.RowSel = 1
                    P_Tgt.ColSel = 1
                    P_Tgt.ColData(0) = 1
                Else
                    P_Tgt.FillStyle = 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Image
                    P_Tgt.CellPictureAlignment = 4
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.Row = 1
                    P_Tgt.Col = 6
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 6
                    ' The same range write sets every flag to 0, which leaves nothing marked for
                    ' restore or purge.
                    P_Tgt.Text = 0
                    P_Tgt.Row = 1
                    P_Tgt.Col = 2
                    P_Tgt.RowSel = 1
                    P_Tgt.ColSel = 2
                    P_Tgt.FillStyle = 0
                    P_Tgt.ColData(0) = 0
                End If
        End Select
        ' Puts the cursor back where it was on entry and paints that cell as the current-cell
        ' highlight.
        P_Tgt.Row = Row
        P_Tgt.Col = Col
        P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
        P_Tgt.Focus()

        Col = 0
        Row = 0
    End Function
    ''' <summary>
    ''' Restores the DeleRec records marked in the grid. For each record it checks that the main
    ''' table has no row with that key, then rebuilds the main rows, detail rows and serial rows
    ''' from the stored text. Along the way it adjusts Stock quantities and gathers multi-unit rows,
    ''' then deletes the DeleRec row and flags the invoice number in use in the list table for its
    ''' Rectype. A record whose key already exists is left in the bin and a message says so. The
    ''' grid is refilled at the end.
    ''' </summary>
    Public Sub Sk_RestoreRecycle()
        On Error Resume Next
        Dim Rs13 As ADODB.Recordset
        Dim Rs131 As ADODB.Recordset
        Dim Rs43 As ADODB.Recordset
        Dim SSql As String = String.Empty
        Dim SSql2 As String = String.Empty
        Dim SSql5 As String = String.Empty
        Dim Sql1 As String = String.Empty
        Dim FldName As String = String.Empty
        Dim FldVal As String = String.Empty
        Dim MTbl As String = String.Empty
        Dim MFld As String = String.Empty
        Dim MFldVal As String = String.Empty
        Dim DTbl As String = String.Empty
        Dim DTblNoFld As String = String.Empty
        Dim DFld As String = String.Empty
        Dim DFldVal As String = String.Empty
        Dim RecnoFld As String = String.Empty
        Dim Recno As String = String.Empty
        Dim GstSaleType As String = String.Empty
        Dim DFldValTmp As String = String.Empty
        Dim TmpDtbl As String = String.Empty
        Dim TmpDFld As String = String.Empty
        Dim TmpDFldVal As String = String.Empty
        Dim TDtblNoFld As String = String.Empty
        Dim TmpTblFld As String = String.Empty
        Dim TmpRowVal As String = String.Empty
        Dim SrNoTbl As String = String.Empty
        Dim SrNoExtFldStr As String = String.Empty
        Dim SrNoExtFldNum As String = String.Empty
        Dim Array1() As String
        Dim Array2() As String
        Dim Array9() As String
        Dim Array10() As String
        Dim Array11() As String
        Dim Array12() As String
        Dim Array13() As String
        Dim Array14() As String
        Dim DynaArray1() As String
        Dim DynaArray2() As String
        Dim Cntr As Integer
        Dim Cntr1 As Integer
        Dim CntrDyn1 As Integer
        Dim CntrDyn2 As Integer
        Dim RsCntr As Integer
        Dim RsCntr1 As Integer
        Dim StrSelProFld As String = String.Empty
        Dim StrSelBatchFld As String = String.Empty
        Dim StrSelQtyFld As String = String.Empty
        Dim StrSelQtyCal As String = String.Empty
        Dim StrSelQty As Double = 0.0
        Dim StrSelProdNo As Integer = 0
        Dim StrSelBatchNo As String = String.Empty
        Dim ArrStockProdFld() As String
        Dim ArrStockBatchFld() As String
        Dim ArrStockQtyFld() As String
        Dim TStockFld As String = String.Empty
        Dim LoopCntr As Integer
        Dim StrCalKey As String = String.Empty
        Dim Temp1() As String
        Dim Temp2 As String = String.Empty
        Dim Rs132Cnt As Integer = 0
        Dim CalUpdate As Double = 0.0
        Dim SelQty As Double = 0.0
        Dim objMainUnit As New pmsClsMultiUnit_UC
        Dim dtMain As New DataTable
        Dim packing1 As Integer
        Dim ProductPos As Integer
        Dim StrNo As String = String.Empty
        Dim TmpStrNo As String = String.Empty
        Dim I As Integer
        Dim resp As MsgBoxResult

        With Sk_FrmRecycleBin

            ' Rows above 1 means at least one data row under the header.
            If .MSHFlexGrid1.Rows > 1 Then
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    ' StrNo collects the Sno values of marked rows as a comma list for an IN
                    ' clause. Rows 12 and 15 marked give "12,15". Val turns a non-numeric Sno into
                    ' 0.
                    If .MSHFlexGrid1.TextMatrix(I, 6) > 0 Then
                        TmpStrNo = .MSHFlexGrid1.TextMatrix(I, 5)
                        If StrNo = "" Then
                            StrNo = Val(.MSHFlexGrid1.TextMatrix(I, 5))
                        Else
                            StrNo = StrNo & "," & Val(.MSHFlexGrid1.TextMatrix(I, 5))
                        End If
                    End If
                Next
                ' When rows exist but none is marked, the user is told and nothing changes.
                If StrNo.Trim = "" Then
                    MsgBox("Select Record No First.", MsgBoxStyle.Information)
                    .MSHFlexGrid1.BringToFront()
                    .MSHFlexGrid1.Focus()
                    Exit Sub
                End If
            Else
                MsgBox("There is no any record to select", MsgBoxStyle.Information)
                Exit Sub
            End If

            resp = MsgBox("Restore ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If resp = MsgBoxResult.Yes Then
                If StrNo.Trim <> "" Then
                    Rs13 = New ADODB.Recordset
                    Rs131 = New ADODB.Recordset
                    SSql = "Select * From DeleRec Where Sno In (" & StrNo & ")"
                    ' Lock type 2 makes the recordset updatable, which Rs13.Delete needs further
                    ' down.
                    Rs13.Open(SSql, pms.G_Con, 3, 2)
                    RsCntr = Rs13.RecordCount
                    If RsCntr > 0 Then
                        Do While Not Rs13.EOF
                            RecnoFld = ""
                            ' Recno is a String, so assigning 0 stores "0". Each DeleRec row
                            ' starts from cleared values so nothing carries over from the previous
                            ' record.
                            Recno = 0
                            MTbl = ""
                            MFld = ""
                            MFldVal = ""
                            DTbl = ""
                            DFld = ""
                            DFldVal = ""
                            StrSelProFld = ""
                            StrSelBatchFld = ""
                            StrSelQtyFld = ""
                            Temp2 = 0

                            ' Every stored column is read the same way: DBNull and empty text both
                            ' become an empty string. StockQtyFld is the one exception and falls
                            ' back to "0".
                            If Not IsDBNull(Rs13.Fields("Rectype").Value) Then
                                If Rs13.Fields("Rectype").Value.ToString <> "" Then
                                    GstSaleType = Rs13.Fields("Rectype").Value
                                Else
                                    GstSaleType = ""
                                End If
                            Else
                                GstSaleType = ""
                            End If

                            If Not IsDBNull(Rs13.Fields("RecnoFld").Value) Then
                                If Rs13.Fields("RecnoFld").Value.ToString <> "" Then
                                    RecnoFld = Rs13.Fields("RecnoFld").Value
                                Else
                                    RecnoFld = ""
                                End If
                            Else
                                RecnoFld = ""
                            End If

                            If Not IsDBNull(Rs13.Fields("Recno").Value) Then
                                If Rs13.Fields("Recno").Value.ToString <> "" Then
                                    Recno = Rs13.Fields("Recno").Value
                                Else
                                    Recno = 0
                                End If
                            Else
                                Recno = 0
                            End If
                            If Not IsDBNull(Rs13.Fields("MTBL").Value) Then
                                If Rs13.Fields("MTBL").Value.ToString <> "" Then
                                    MTbl = Rs13.Fields("MTBL").Value
                                Else
                                    MTbl = ""
                                End If
                            Else
                                MTbl = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("MFLD").Value) Then
                                If Rs13.Fields("MFLD").Value.ToString <> "" Then
                                    MFld = Rs13.Fields("MFLD").Value
                                Else
                                    MFld = ""
                                End If
                            Else
                                MFld = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("MFLDVAL").Value) Then
                                If Rs13.Fields("MFLDVAL").Value.ToString <> "" Then
                                    MFldVal = Rs13.Fields("MFLDVAL").Value
                                Else
                                    MFldVal = ""
                                End If
                            Else
                                MFldVal = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("DTBL").Value) Then
                                If Rs13.Fields("DTBL").Value.ToString <> "" Then
                                    DTbl = Rs13.Fields("DTBL").Value
                                Else
                                    DTbl = ""
                                End If
                            Else
                                DTbl = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("DTBLNOFLD").Value) Then
                                If Rs13.Fields("DTBLNOFLD").Value.ToString <> "" Then
                                    DTblNoFld = Rs13.Fields("DTBLNOFLD").Value
                                Else
                                    DTblNoFld = ""
                                End If
                            Else
                                DTblNoFld = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("DFLD").Value) Then
                                If Rs13.Fields("DFLD").Value.ToString <> "" Then
                                    DFld = Rs13.Fields("DFLD").Value
                                Else
                                    DFld = ""
                                End If
                            Else
                                DFld = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("DFLDVAL").Value) Then
                                If Rs13.Fields("DFLDVAL").Value.ToString <> "" Then
                                    DFldVal = Rs13.Fields("DFLDVAL").Value
                                Else
                                    DFldVal = ""
                                End If
                            Else
                                DFldVal = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("StockPnoFld").Value) Then
                                If Rs13.Fields("StockPnoFld").Value.ToString <> "" Then
                                    StrSelProFld = Rs13.Fields("StockPnoFld").Value
                                Else
                                    StrSelProFld = ""
                                End If
                            Else
                                StrSelProFld = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("StockBatchFld").Value) Then
                                If Rs13.Fields("StockBatchFld").Value.ToString <> "" Then
                                    StrSelBatchFld = Rs13.Fields("StockBatchFld").Value
                                Else
                                    StrSelBatchFld = ""
                                End If
                            Else
                                StrSelBatchFld = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("StockQtyFld").Value) Then
                                If Rs13.Fields("StockQtyFld").Value.ToString <> "" Then
                                    StrSelQtyFld = Rs13.Fields("StockQtyFld").Value
                                Else
                                    StrSelQtyFld = 0
                                End If
                            Else
                                StrSelQtyFld = 0
                            End If
                            If Not IsDBNull(Rs13.Fields("StockQtyCal").Value) Then
                                If Rs13.Fields("StockQtyCal").Value.ToString <> "" Then
                                    StrSelQtyCal = Rs13.Fields("StockQtyCal").Value
                                Else
                                    StrSelQtyCal = ""
                                End If
                            Else
                                StrSelQtyCal = ""
                            End If

                            ' The serial-table columns are copied as they are. Blank values are
                            ' caught by the Trim test before the serial restore.
                            If Not IsDBNull(Rs13.Fields("STBL").Value) Then
                                SrNoTbl = Rs13.Fields("STBL").Value
                            Else
                                SrNoTbl = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("SFLD").Value) Then
                                SrNoExtFldStr = Rs13.Fields("SFLD").Value
                            Else
                                SrNoExtFldStr = ""
                            End If
                            If Not IsDBNull(Rs13.Fields("SFLDVAL").Value) Then
                                SrNoExtFldNum = Rs13.Fields("SFLDVAL").Value
                            Else
                                SrNoExtFldNum = ""
                            End If

                            ' A record is processed only when its main table name, column list and
                            ' row data are all present. Otherwise it is skipped with no message
                            ' and stays in DeleRec.
                            If MTbl.Trim <> "" And MFld.Trim <> "" And MFldVal.Trim <> "" Then
                                ' When Combo1 shows CANCEL, the main table's current rows for this
                                ' key are deleted first, through a Jet "delete *" statement run by
                                ' Recordset.Open. The existence check that follows then passes and
                                ' the snapshot replaces them. Detail and serial tables are not
                                ' cleared here.
                                If .Combo1.Text.ToUpper = "CANCEL" Then
                                    If Rs13.Fields("RecnoFldtype").Value = 0 Then
                                        SSql2 = "delete * From " & MTbl & " Where " & RecnoFld & " = '" & Recno.Replace("'", "''") & "'"
                                        Rs131.Open(SSql2, pms.G_Con, 3, 2)

                                        If Not Rs131 Is Nothing Then Rs131.Close()
                                        ' A new Recordset object follows each close, so the next
                                        ' Open starts on a fresh object.
                                        Rs131 = New ADODB.Recordset
                                    Else
                                        SSql2 = "delete * From " & MTbl & " Where " & RecnoFld & " = (" & Val(Recno) & ")"
                                        Rs131.Open(SSql2, pms.G_Con, 3, 2)

                                        If Not Rs131 Is Nothing Then Rs131.Close()
                                        Rs131 = New ADODB.Recordset
                                    End If
                                End If

                                ' Counts the main-table rows with this key. Any match stops the
                                ' restore for this record, and the message in the Else branch
                                ' below names it as existing.
                                If Rs13.Fields("RecnoFldtype").Value = 0 Then
                                    SSql2 = "Select * From " & MTbl & " Where " & RecnoFld & " = '" & Recno.Replace("'", "''") & "'"
                                    Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                Else
                                    SSql2 = "Select * From " & MTbl & " Where " & RecnoFld & " = (" & Val(Recno) & ")"
                                    Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                End If
                                RsCntr1 = Rs131.RecordCount
                                If Not Rs131 Is Nothing Then Rs131.Close()
                                If RsCntr1 = 0 Then
                                    ' Array13 holds the main column names and Array14 the rows.
                                    ' The trailing empty piece GetString leaves after the last
                                    ' "|D|N|D|" fails the Trim test and is skipped.
                                    Array13 = Split(MFld, ",")
                                    Array14 = Split(MFldVal, "|D|N|D|")
                                    For Cntr = LBound(Array14) To UBound(Array14)
                                        DFldValTmp = ""
                                        DFldValTmp = Array14(Cntr)
                                        If DFldValTmp.Trim <> "" Then
                                            ' Each stored row gets its own Open, AddNew, Update
                                            ' and Close on a key-filtered updatable recordset.
                                            If Rs13.Fields("RecnoFldtype").Value = 0 Then
                                                SSql2 = "Select * From " & MTbl & " Where " & RecnoFld & " = '" & Recno.Replace("'", "''") & "'"
                                                Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                            Else
                                                SSql2 = "Select * From " & MTbl & " Where " & RecnoFld & " = (" & Val(Recno) & ")"
                                                Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                            End If

                                            Rs131.AddNew()

                                            ' Values pair with column names by position. A blank
                                            ' value is not assigned, so that column gets the
                                            ' table's default or null. Values are trimmed, so
                                            ' leading and trailing spaces in the original data are
                                            ' not kept.
                                            DynaArray2 = Split(DFldValTmp, "|P|M|S|")
                                            For Cntr1 = LBound(Array13) To UBound(Array13)
                                                FldName = ""
                                                FldVal = ""
                                                FldName = Array13(Cntr1)
                                                FldVal = DynaArray2(Cntr1)
                                                If FldVal.Trim <> "" Then
                                                    Rs131.Fields(FldName & "").Value = FldVal.Trim
                                                End If
                                            Next
                                            Rs131.Update()

                                            If Not Rs131 Is Nothing Then Rs131.Close()
                                        End If
                                    Next

                                    ' Detail restore needs the table list, the column segments and
                                    ' the value segments all present. Index Cntr reads the same
                                    ' position from all four splits: table, column list, rows and
                                    ' key column.
                                    If DTbl.Trim <> "" And DFld.Trim <> "" And DFldVal.Trim <> "" Then
                                        Array10 = Split(DTbl, ",")
                                        Array11 = Split(DFld, "|D|Y|N|O|D|E|")
                                        Array12 = Split(DFldVal, "|D|Y|N|O|D|E|")
                                        Array9 = Split(DTblNoFld, ",")

                                        For Cntr = LBound(Array10) To UBound(Array10)
                                            TmpDtbl = ""
                                            TDtblNoFld = ""
                                            TmpDFld = ""
                                            TmpDFldVal = ""
                                            TmpDtbl = Array10(Cntr)
                                            TmpDFld = Array11(Cntr)
                                            TmpDFldVal = Array12(Cntr)
                                            TDtblNoFld = Array9(Cntr)
                                            If TmpDtbl.Trim <> "" And TmpDFld.Trim <> "" And TmpDFldVal.Trim <> "" Then
                                                Array1 = Split(TmpDFld, ",")
                                                Array2 = Split(TmpDFldVal, "|D|N|D|")
                                                For CntrDyn1 = LBound(Array2) To UBound(Array2)
                                                    TmpRowVal = ""
                                                    TmpRowVal = Array2(CntrDyn1)
                                                    If TmpRowVal.Trim <> "" Then
                                                        ' Uses the stored per-table key column, or RecnoFld
                                                        ' when it is blank, in the same way SK_SendToRecycle
                                                        ' chose it.
                                                        If TDtblNoFld.Trim <> "" Then
                                                            TmpTblFld = TDtblNoFld
                                                        Else
                                                            TmpTblFld = RecnoFld
                                                        End If
                                                        If Rs13.Fields("RecnoFldtype").Value = 0 Then
                                                            SSql2 = "Select * From " & TmpDtbl & " Where " & TmpTblFld & " = '" & Recno.Replace("'", "''") & "'"
                                                            Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                                        Else
                                                            SSql2 = "Select * From " & TmpDtbl & " Where " & TmpTblFld & " = (" & Val(Recno) & ")"
                                                            Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                                        End If

                                                        Rs131.AddNew()

                                                        DynaArray1 = Split(TmpRowVal, "|P|M|S|")
                                                        ' Resets the product, batch and quantity gathered
                                                        ' from one detail row before that row's columns are
                                                        ' copied.
                                                        StrSelProdNo = 0
                                                        StrSelBatchNo = ""
                                                        StrSelQty = 0
                                                        Rs132Cnt = 0
                                                        SelQty = 0
                                                        CalUpdate = 0

                                                        For CntrDyn2 = LBound(Array1) To UBound(Array1)
                                                            packing1 = 0
                                                            FldName = ""
                                                            FldVal = ""
                                                            FldName = Array1(CntrDyn2)
                                                            FldVal = DynaArray1(CntrDyn2)
                                                            If FldVal.Trim <> "" Then
                                                                Rs131.Fields(FldName & "").Value = FldVal.Trim
                                                            End If
                                                            ' While each column is copied, its name is compared,
                                                            ' ignoring case, with the stored product, batch and
                                                            ' quantity lists in that order. packing1 = 5 stops
                                                            ' the later lists from being checked once one
                                                            ' matches. The product goes through CInt, and every
                                                            ' quantity column adds to the total: with
                                                            ' StockQtyFld "Qty,FreeQty" and values 4 and 1,
                                                            ' StrSelQty becomes 5.
                                                            If StrSelProFld.Trim <> "" And StrSelBatchFld.Trim <> "" And StrSelQtyFld.Trim <> "" Then
                                                                ArrStockProdFld = Split(StrSelProFld, ",")
                                                                For LoopCntr = LBound(ArrStockProdFld) To UBound(ArrStockProdFld)
                                                                    TStockFld = ArrStockProdFld(LoopCntr)
                                                                    If FldName.ToUpper = TStockFld.ToUpper Then
                                                                        StrSelProdNo = CInt(FldVal)
                                                                        packing1 = 5
                                                                        Exit For
                                                                    End If
                                                                Next
                                                                If Val(packing1) = 0 Then
                                                                    ArrStockBatchFld = Split(StrSelBatchFld, ",")
                                                                    For LoopCntr = LBound(ArrStockBatchFld) To UBound(ArrStockBatchFld)
                                                                        TStockFld = ArrStockBatchFld(LoopCntr)
                                                                        If FldName.ToUpper = TStockFld.ToUpper Then
                                                                            StrSelBatchNo = FldVal
                                                                            packing1 = 5
                                                                            Exit For
                                                                        End If
                                                                    Next
                                                                End If
                                                                If Val(packing1) = 0 Then
                                                                    ArrStockQtyFld = Split(StrSelQtyFld, ",")
                                                                    For LoopCntr = LBound(ArrStockQtyFld) To UBound(ArrStockQtyFld)
                                                                        TStockFld = ArrStockQtyFld(LoopCntr)
                                                                        If FldName.ToUpper = TStockFld.ToUpper Then
                                                                            StrSelQty = Val(StrSelQty) + Val(FldVal)
                                                                            packing1 = 5
                                                                            Exit For
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        Next

                                                        ' ProductPos is read from the new row before Update.
                                                        ' If the table has no such column, the error is
                                                        ' skipped and ProductPos keeps its earlier value.
                                                        ProductPos = Rs131.Fields("ProductPos").Value
                                                        Rs131.Update()
                                                        ' Only when pms.sectorId is 5: the product's pack2
                                                        ' value is looked up over a separate OleDb
                                                        ' connection, and a row is added to dtMain. dtMain
                                                        ' is passed later to dmAcceptMultiUnit for the
                                                        ' record's Rectype.
                                                        If pms.sectorId = 5 Then
                                                            Dim SProductPack As String = String.Empty
                                                            Dim dtProductPack As New DataTable
                                                            Dim dpProductPack As New System.Data.OleDb.OleDbDataAdapter("select pack2 from product where pno1=" & StrSelProdNo, pms.ADOStrcnn)
                                                            dpProductPack.Fill(dtProductPack)
                                                            If dtProductPack.Rows.Count > 0 Then
                                                                SProductPack = dtProductPack.Rows(0)("pack2").ToString
                                                            End If
                                                            objMainUnit.dmFillMultiUnitDatatable(dtMain, StrSelProdNo, StrSelBatchNo, ProductPos, SProductPack, StrSelQty, 0, 0, "", "", "", "")
                                                        End If

                                                        If Not Rs131 Is Nothing Then Rs131.Close()

                                                        ' The stock step is chosen from Rectype and the
                                                        ' row's third stored value, DynaArray1(2), which is
                                                        ' the third column in snapshot order. Cases that
                                                        ' meet the first two conditions have empty branches
                                                        ' and change no stock.
                                                        If GstSaleType.ToUpper = "CREDIT" And DynaArray1(2) = "B" Or DynaArray1(2) = "E" Or DynaArray1(2) = "P" Then
                                                        ElseIf GstSaleType.ToUpper = "REPLACEIN" And DynaArray1(2) = "B" Or DynaArray1(2) = "E" Or DynaArray1(2) = "P" Then
                                                        ElseIf GstSaleType.ToUpper = "DEBIT" And DynaArray1(2) = "B" Or DynaArray1(2) = "E" Or DynaArray1(2) = "P" Then
                                                            Rs43 = New ADODB.Recordset
                                                            ' The DEBIT case changes stock only when parameter2
                                                            ' has LessQtyOnBkgExp with value 1. RecordCount is
                                                            ' above 0 only in that case.
                                                            SSql5 = "select FieldValue1 from parameter2 where FieldName1= 'LessQtyOnBkgExp' and FieldValue1 = 1"
                                                            Rs43.Open(SSql5, pms.G_Con, 3, 2)
                                                            RsCntr = Rs43.RecordCount
                                                            If RsCntr > 0 Then
                                                                If GstSaleType.ToUpper = "DEBIT" And DynaArray1(2) = "B" Or DynaArray1(2) = "E" Then
                                                                    If Val(StrSelProdNo) > 0 And Val(StrSelQty) > 0 And StrSelBatchNo.Trim <> "" Then
                                                                        ' Stock is changed only when a product number and a
                                                                        ' positive quantity were gathered and the batch is
                                                                        ' non-blank. The row is found by Pno1 and the
                                                                        ' trimmed batchno.
                                                                        StrCalKey = "Select * From Stock Where Pno1 = (" & Val(StrSelProdNo) & ") And Ltrim(Rtrim(batchno)) = '" & StrSelBatchNo.Trim.Replace("'", "''") & "'"
                                                                        Rs131.Open(StrCalKey, pms.G_Con, 3, 2)
                                                                        Rs132Cnt = Rs131.RecordCount
                                                                        If Rs132Cnt > 0 Then
                                                                            CalUpdate = Rs131.Fields("Quantity").Value
                                                                        Else
                                                                            CalUpdate = 0
                                                                        End If
                                                                        ' The entry of the comma list StockQtyCal at the
                                                                        ' current detail-table index Cntr sets the
                                                                        ' direction. With Stock at 10 and 3 restored, a
                                                                        ' positive entry gives 7 and any other entry gives
                                                                        ' 13. With no list stored, the quantity is always
                                                                        ' added.
                                                                        If StrSelQtyCal.Trim <> "" Then
                                                                            Temp2 = ""
                                                                            Temp1 = Split(StrSelQtyCal, ",")
                                                                            Temp2 = Temp1(Cntr)
                                                                            If Val(Temp2) > 0 Then
                                                                                SelQty = Val(CalUpdate) - Val(StrSelQty)
                                                                            Else
                                                                                SelQty = Val(CalUpdate) + Val(StrSelQty)
                                                                            End If
                                                                        Else
                                                                            SelQty = Val(CalUpdate) + Val(StrSelQty)
                                                                        End If
                                                                        ' When no Stock row exists, a new one is started
                                                                        ' with Pno1 and Batchno. An existing row only gets
                                                                        ' its Quantity replaced.
                                                                        If Rs132Cnt = 0 Then
                                                                            Rs131.AddNew()
                                                                        End If
                                                                        If Rs132Cnt = 0 Then
                                                                            Rs131.Fields("Pno1").Value = Val(StrSelProdNo)
                                                                        End If
                                                                        If Rs132Cnt = 0 Then
                                                                            Rs131.Fields("Batchno").Value = StrSelBatchNo
                                                                        End If
                                                                        Rs131.Fields("Quantity").Value = Val(SelQty)
                                                                        If Rs132Cnt = 0 Then
                                                                            Rs131.Update()
                                                                        Else
                                                                            Rs131.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                        End If
                                                                        If Rs132Cnt = 0 Then
                                                                            Rs131.Update()
                                                                        Else
                                                                            Rs131.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                        End If

                                                                        If Not Rs131 Is Nothing Then Rs131.Close()
                                                                    End If
                                                                End If
                                                            End If
                                                            If Not Rs43 Is Nothing Then Rs43.Close()
                                                        Else
                                                            ' Every case not handled by the branches above
                                                            ' adjusts Stock directly, with the same rules and no
                                                            ' parameter check.
                                                            If Val(StrSelProdNo) > 0 And Val(StrSelQty) > 0 And StrSelBatchNo.Trim <> "" Then
                                                                StrCalKey = "Select * From Stock Where Pno1 = (" & Val(StrSelProdNo) & ") And Ltrim(Rtrim(batchno)) = '" & StrSelBatchNo.Trim.Replace("'", "''") & "'"
                                                                Rs131.Open(StrCalKey, pms.G_Con, 3, 2)
                                                                Rs132Cnt = Rs131.RecordCount
                                                                If Rs132Cnt > 0 Then
                                                                    CalUpdate = Rs131.Fields("Quantity").Value
                                                                Else
                                                                    CalUpdate = 0
                                                                End If
                                                                If StrSelQtyCal.Trim <> "" Then
                                                                    Temp2 = ""
                                                                    Temp1 = Split(StrSelQtyCal, ",")
                                                                    Temp2 = Temp1(Cntr)
                                                                    If Val(Temp2) > 0 Then
                                                                        SelQty = Val(CalUpdate) - Val(StrSelQty)
                                                                    Else
                                                                        SelQty = Val(CalUpdate) + Val(StrSelQty)
                                                                    End If
                                                                Else
                                                                    SelQty = Val(CalUpdate) + Val(StrSelQty)
                                                                End If
                                                                If Rs132Cnt = 0 Then
                                                                    Rs131.AddNew()
                                                                End If
                                                                If Rs132Cnt = 0 Then
                                                                    Rs131.Fields("Pno1").Value = Val(StrSelProdNo)
                                                                End If
                                                                If Rs132Cnt = 0 Then
                                                                    Rs131.Fields("Batchno").Value = StrSelBatchNo
                                                                End If
                                                                Rs131.Fields("Quantity").Value = Val(SelQty)
                                                                If Rs132Cnt = 0 Then
                                                                    Rs131.Update()
                                                                Else
                                                                    Rs131.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                End If
                                                                If Rs132Cnt = 0 Then
                                                                    Rs131.Update()
                                                                Else
                                                                    Rs131.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                End If

                                                                If Not Rs131 Is Nothing Then Rs131.Close()
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If

                                    ' Serial rows are restored only when the table list, SFLD
                                    ' column segments and SFLDVAL row segments are all present.
                                    ' Cntr pairs each comma-split table with its "|D|Y|N|O|D|E|"
                                    ' segment.
                                    If SrNoTbl.Trim <> "" And SrNoExtFldStr.Trim <> "" And SrNoExtFldNum.Trim <> "" Then
                                        Array10 = Split(SrNoTbl, ",")
                                        Array11 = Split(SrNoExtFldStr, "|D|Y|N|O|D|E|")
                                        Array12 = Split(SrNoExtFldNum, "|D|Y|N|O|D|E|")

                                        For Cntr = LBound(Array10) To UBound(Array10)
                                            TmpDtbl = ""
                                            TmpDFld = ""
                                            TmpDFldVal = ""
                                            TmpDtbl = Array10(Cntr)
                                            TmpDFld = Array11(Cntr)
                                            TmpDFldVal = Array12(Cntr)
                                            If TmpDtbl.Trim <> "" And TmpDFld.Trim <> "" And TmpDFldVal.Trim <> "" Then
                                                Array1 = Split(TmpDFld, ",")
                                                Array2 = Split(TmpDFldVal, "|D|N|D|")
                                                For CntrDyn1 = LBound(Array2) To UBound(Array2)
                                                    TmpRowVal = ""
                                                    TmpRowVal = Array2(CntrDyn1)
                                                    If TmpRowVal.Trim <> "" Then
                                                        If TDtblNoFld.Trim <> "" Then
                                                            TmpTblFld = TDtblNoFld
                                                        Else
                                                            TmpTblFld = RecnoFld
                                                        End If

                                                        ' The whole table is opened with no filter, only to
                                                        ' get an updatable recordset for AddNew. Each stored
                                                        ' row is appended as a new row, with blank values
                                                        ' skipped and values trimmed.
                                                        SSql2 = "Select * From " & TmpDtbl & ""
                                                        Rs131.Open(SSql2, pms.G_Con, 3, 2)
                                                        Rs131.AddNew()

                                                        DynaArray1 = Split(TmpRowVal, "|P|M|S|")
                                                        For CntrDyn2 = LBound(Array1) To UBound(Array1)
                                                            FldName = ""
                                                            FldVal = ""
                                                            FldName = Array1(CntrDyn2)
                                                            FldVal = DynaArray1(CntrDyn2)

                                                            If FldVal.Trim <> "" Then
                                                                Rs131.Fields(FldName & "").Value = FldVal.Trim
                                                            End If
                                                        Next
                                                        Rs131.Update()
                                                        If Not Rs131 Is Nothing Then Rs131.Close()
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                    ' The DeleRec row is removed only on this path, after main,
                                    ' detail and serial rows have been written back. Records
                                    ' refused above stay in the bin.
                                    Rs13.Delete()
                                    Sql1 = String.Empty
                                    ' A separate connection from pms.ADOStrcnn3 updates the
                                    ' invoice number lists. It is opened and closed once for each
                                    ' restored record.
                                    Dim objcn As New ADODB.Connection
                                    objcn.ConnectionString = pms.ADOStrcnn3
                                    objcn.Open()
                                    ' For each known Rectype, the restored number is flagged in
                                    ' use (usingstatus=1) in that type's number-list table, and
                                    ' dmAcceptMultiUnit receives dtMain, Recno and a type-specific
                                    ' numeric code. Any other Rectype skips both steps.
                                    If GstSaleType.ToUpper = "SALE" Then
                                        Sql1 = "update invnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 1101, 1, True)

                                    ElseIf GstSaleType.ToUpper = "PURCHASE" Then
                                        Sql1 = "update purchaseinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 2101, 1, True)

                                    ElseIf GstSaleType.ToUpper = "PURCHALLAN" Then
                                        Sql1 = "update challaninvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 2201, 0, True)

                                    ElseIf GstSaleType.ToUpper = "TOUT" Then
                                        Sql1 = "update transferoutinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 3301, 0, True)

                                    ElseIf GstSaleType.ToUpper = "CREDIT" Then
                                        Sql1 = "update creditinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 3101, 0, True)

                                    ElseIf GstSaleType.ToUpper = "DEBIT" Then
                                        Sql1 = "update debitinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 31301, 0, True)

                                    ElseIf GstSaleType.ToUpper = "TRANSFERIN" Then
                                        Sql1 = "update transferininvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 3201, 0, True)

                                    ElseIf GstSaleType.ToUpper = "QUOTATION" Then
                                        Sql1 = "update quotationinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 31001, 0, True)

                                    ElseIf GstSaleType.ToUpper = "PACK" Then
                                        Sql1 = "update PackinvnoList set usingstatus=1 where invno='" & Recno.Replace("'", "''") & "'"
                                        objcn.Execute(Sql1)
                                        objMainUnit.dmAcceptMultiUnit(dtMain, Recno, 0, 1201, 0, True)

                                    End If
                                    objcn.Close()
                                    ' One success message is shown per restored record, naming its
                                    ' number and Rectype.
                                    MsgBox("NO-" & Recno & " Restored To " & GstSaleType & " Successfully !!!", MsgBoxStyle.Information)
                                Else
                                    MsgBox("NO-" & Recno & " Exists In " & GstSaleType & " ???", MsgBoxStyle.Information)
                                End If
                            End If
                            Rs13.MoveNext()
                        Loop
                    End If
                End If
                ' Refilling the grid removes restored records and clears every selection flag.
                Sk_GetRecycleBin()
            End If
        End With

        ' The assignments from here to the end only clear local references.
        Temp1 = Nothing
        ArrStockQtyFld = Nothing
        ArrStockBatchFld = Nothing
        TStockFld = Nothing
        LoopCntr = Nothing
        ArrStockProdFld = Nothing
        packing1 = Nothing
        CalUpdate = Nothing
        SelQty = Nothing
        Rs132Cnt = Nothing
        StrSelQty = Nothing
        StrSelBatchNo = Nothing
        StrSelProdNo = Nothing
        DynaArray1 = Nothing
        TmpTblFld = Nothing
        TmpRowVal = Nothing
        Array2 = Nothing
        Array1 = Nothing
        TmpDFldVal = Nothing
        TmpDFld = Nothing
        TDtblNoFld = Nothing
        TmpDtbl = Nothing
        Cntr = Nothing
        Array9 = Nothing
        Array12 = Nothing
        Array11 = Nothing
        Array10 = Nothing
        FldVal = Nothing
        FldName = Nothing
        Cntr1 = Nothing
        CntrDyn2 = Nothing
        DynaArray2 = Nothing
        DFldValTmp = Nothing
        CntrDyn1 = Nothing
        Array14 = Nothing
        Array13 = Nothing
        RsCntr1 = Nothing
        SrNoExtFldNum = Nothing
        SrNoExtFldStr = Nothing
        SrNoTbl = Nothing
        StrSelQtyCal = Nothing
        DTblNoFld = Nothing
        GstSaleType = Nothing
        Temp2 = Nothing
        StrSelQtyFld = Nothing
        StrSelBatchFld = Nothing
        StrSelProFld = Nothing
        DFldVal = Nothing
        SSql = Nothing
        SSql2 = Nothing
        SSql5 = Nothing
        StrCalKey = Nothing
        DFld = Nothing
        DTbl = Nothing
        MFldVal = Nothing
        MFld = Nothing
        MTbl = Nothing
        Recno = Nothing
        RecnoFld = Nothing
        RsCntr = Nothing
        resp = Nothing
        StrNo = Nothing
        TmpStrNo = Nothing
        I = Nothing
        Rs13 = Nothing
        Rs131 = Nothing
        Rs43 = Nothing
    End Sub

    ''' <summary>
    ''' Permanently deletes the marked DeleRec rows. The confirmation comes first, even when nothing
    ''' is marked, and then the Sno values in column 5 of rows with a column-6 flag above 0 are
    ''' collected. No source table is touched.
    ''' </summary>
    Public Sub Sk_DeleteRecycle()
        On Error Resume Next

        Dim ADORs13 As ADODB.Recordset
        Dim Rs131 As ADODB.Recordset
        Dim RsCnt As Integer
        Dim StrNo As String = String.Empty
        Dim TmpStrNo As String = String.Empty
        Dim Sql9 As String = String.Empty
        Dim I As Integer
        Dim resp As MsgBoxResult

        With Sk_FrmRecycleBin
            resp = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If resp = MsgBoxResult.Yes Then
                ' When the grid holds only its header, this loop does not run, StrNo stays empty
                ' and nothing is deleted, but the grid is still refilled.
                For I = 1 To .MSHFlexGrid1.Rows - 1
                    If .MSHFlexGrid1.TextMatrix(I, 6) > 0 Then
                        TmpStrNo = .MSHFlexGrid1.TextMatrix(I, 5)
                        If StrNo = "" Then
                            StrNo = Val(.MSHFlexGrid1.TextMatrix(I, 5))
                        Else
                            StrNo = StrNo & "," & Val(.MSHFlexGrid1.TextMatrix(I, 5))
                        End If
                    End If
                Next

                If StrNo.Trim <> "" Then
                    ADORs13 = New ADODB.Recordset
                    Rs131 = New ADODB.Recordset
                    ' The status test keeps the purge to rows of the status in Combo1, so a record
                    ' with a stale flag under another status stays.
                    Sql9 = "Select * From DeleRec Where Sno In (" & StrNo & ")" _
                           & " And iif(Status is null,'DEL',Status) " _
                           & " = '" & .Combo1.Text.Replace("'", "''") & "'"
                    ADORs13.Open(Sql9, pms.G_Con, 3, 2)
                    RsCnt = ADORs13.RecordCount
                    If RsCnt > 0 Then
                        Do While Not ADORs13.EOF
                            ' Each row is deleted and the cursor then moves on, which is how ADO
                            ' walks a recordset while deleting its current row.
                            ADORs13.Delete()
                            ADORs13.MoveNext()
                        Loop
                    End If
                End If
                ' Refilling the grid drops the purged rows from view and resets all flags.
                Sk_GetRecycleBin()
            End If
        End With

        RsCnt = Nothing
        StrNo = Nothing
        TmpStrNo = Nothing
        I = Nothing
        Sql9 = Nothing
        resp = Nothing
        ADORs13 = Nothing
        Rs131 = Nothing
    End Sub
End Module
