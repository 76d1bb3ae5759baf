''' <summary>
''' Keeps a dispatch register in two parts: header rows reached through Mytable33111 (keyed by
''' commttno through the "commtt1" index) and detail rows in lrdispatchdetail, one per invoice
''' listed in the form's seven-column grid. The shared Menu33111 value selects the mode: 101 appends
''' a new header, 102 edits an existing one, and 103 deletes it. LrDispatchLoad prepares the form
''' and proposes the next number. LrDispatchEditRead fills the grid from saved detail rows and
''' switches the mode. LrDispatchAdd writes the header, rewrites every detail row from the grid and
''' stamps courier data onto the matching Opening, Distribution or Transfer Out record, first
''' blanking the stamps of previously linked records so only current grid rows stay flagged as
''' dispatched. Every routine runs under On Error Resume Next, so a failing statement is skipped and
''' the next one runs.
''' </summary>
Module Module33111
    ''' <summary>
    ''' Prepares the form for a session. In every mode it proposes the number after the last header,
    ''' then resets the date box to today and rebuilds an empty grid through LrDispatchClear.
    ''' </summary>
    Public Sub LrDispatchLoad()
        On Error Resume Next
        If Menu33111 = 101 Then
            Form33111.Text101.Focus()
            ' The proposal is the commttno of the last record plus one, so a last number of 41
            ' puts "42" in Text1. An empty table starts at "1".
            If Mytable33111.RecordCount > 0 Then
                Mytable33111.MoveLast()
                Form33111.Text1.Text = CStr(Mytable33111.Fields("commttno").Value + 1)
            Else
                Form33111.Text1.Text = "1"
            End If
            Form33111.Command1.Text = "&Accept"
        ElseIf Menu33111 = 102 Or Menu33111 = 103 Then
            ' Only the modify and delete modes force the number box visible. They still propose
            ' the next free number, which the user replaces with an existing one.
            Form33111.Text1.Visible = True
            If Mytable33111.RecordCount > 0 Then
                Mytable33111.MoveLast()
                Form33111.Text1.Text = CStr(Mytable33111.Fields("commttno").Value + 1)
            Else
                Form33111.Text1.Text = "1"
            End If
            Form33111.Text101.Focus()
        End If
        Form33111.Show()
        Form33111.Text101.Focus()
        ' Clearing the mask before writing empty text lets the box accept a value that does not
        ' fit the pattern. The day/month/year mask is then restored and today's date is written in
        ' the same layout.
        Form33111.Text101.Mask = ""
        Form33111.Text101.Text = ""
        Form33111.Text101.Mask = "##/##/####"
        Form33111.Text101.Text = Format(Today, "dd/MM/yyyy")
        ' The grid is rebuilt here and again inside LrDispatchClear.
        RkResizeMshflexgridlrdispatch()
        Call LrDispatchClear()
    End Sub
    ''' <summary>
    ''' Saves the form according to Menu33111. Mode 101 appends a header numbered from Text1. Mode
    ''' 102 finds the header and undoes the courier stamping of its old detail rows. Mode 103 undoes
    ''' that stamping, removes the header and its detail rows, and returns without reading the grid.
    ''' Modes 101 and 102 then continue to the shared date write, the detail rewrite and the per-row
    ''' stamping.
    ''' </summary>
    Public Sub LrDispatchAdd()
        On Error Resume Next
        Dim INo As Integer
        Dim IcounterGrid As Integer
        Dim INocases As Integer
        Dim ICourierdate As String = String.Empty
        Dim ICourierno As String = String.Empty
        Dim Icouriername As String = String.Empty
        Dim Idate As String = String.Empty
        Dim IDisnoingrid As String = String.Empty
        Dim ITypeingrid As String = String.Empty
        Dim Ichrxvzcc As String = String.Empty
        ' The Seek calls below depend on these indexes: the header by its number, and the three
        ' source tables by invoice number.
        Mytable33111.Index = "commtt1"
        Dim mRecordset As Microsoft.Office.Interop.Access.Dao.Recordset
        IcounterGrid = 1
        Mytable5.Index = "sale1"
        Mytable323.Index = "openingbalance1"
        Mytable1101.Index = "sale1"
        If Menu33111 = 101 Then
            ' Val reads only the leading number of the text, so "12abc" gives 12 and a non-numeric
            ' box gives 0.
            INo = Val(Form33111.Text1.Text)
            If Mytable33111.RecordCount > 0 Then Mytable33111.MoveLast()
            ' The new record stays pending until the shared Update after the mode branches, where
            ' its date is filled in.
            Mytable33111.AddNew()
            Mytable33111.Fields("commttno").Value = INo
        ElseIf Menu33111 = 102 Then
            INo = Val(Form33111.Text1.Text)
            ' NoMatch after this Seek means the number is unknown. The user is told so and nothing
            ' is changed.
            Mytable33111.Seek("=", INo)
            If Mytable33111.NoMatch = False Then
                ' The Edit opened here is committed by the same shared Update that mode 101 uses.
                Mytable33111.Edit()
                ' The stored detail rows are read before they are deleted further down, so that
                ' the invoices they point to can be unmarked first.
                mRecordset = Db.OpenRecordset("select lrdispatchdetail.* from lrdispatchdetail where commttno = " + INo.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mRecordset.RecordCount > 0 Then mRecordset.MoveFirst()
                Do While mRecordset.EOF = False
                    ' Each old detail row is routed by its invtype to the matching source table,
                    ' and other types are passed over. The Opening table is sought with the
                    ' trimmed text of invno, the other two with the raw field value.
                    If mRecordset.Fields("invtype").Value = "Opening" Then
                        Mytable323.Seek("=", mRecordset.Fields("invno").Value.ToString.Trim)
                        If Mytable323.NoMatch = False Then
                            Mytable323.Edit()
                            ' The courier name, consignment number and date are blanked and the
                            ' lrdispatch flag is cleared. An invoice dropped from the grid
                            ' therefore stops showing as dispatched, while rows still in the grid
                            ' are stamped again in the loop below.
                            Mytable323.Fields("couriername").Value = ""
                            Mytable323.Fields("consgno").Value = ""
                            Mytable323.Fields("consgdate").Value = Nothing
                            Mytable323.Fields("lrdispatch").Value = False
                            Mytable323.Update()
                        End If
                    ElseIf mRecordset.Fields("invtype").Value = "Distribution" Then
                        Mytable5.Seek("=", mRecordset.Fields("invno").Value)
                        If Mytable5.NoMatch = False Then
                            Mytable5.Edit()
                            Mytable5.Fields("couriername").Value = ""
                            Mytable5.Fields("consgno").Value = ""
                            Mytable5.Fields("consgdate").Value = Nothing
                            Mytable5.Fields("lrdispatch").Value = False
                            Mytable5.Update()
                        End If
                    ElseIf mRecordset.Fields("invtype").Value = "Transfer Out" Then
                        Mytable1101.Seek("=", mRecordset.Fields("invno").Value)
                        If Mytable1101.NoMatch = False Then
                            Mytable1101.Edit()
                            Mytable1101.Fields("couriername").Value = ""
                            Mytable1101.Fields("consgno").Value = ""
                            Mytable1101.Fields("consgdate").Value = Nothing
                            Mytable1101.Fields("lrdispatch").Value = False
                            Mytable1101.Update()
                        End If
                    End If
                    mRecordset.MoveNext()
                Loop
            Else
                MsgBox("Invalid Lr Dispatch No.")
                Exit Sub
            End If
        ElseIf Menu33111 = 103 Then
            INo = Val(Form33111.Text1.Text)
            Mytable33111.Seek("=", INo)
            If Mytable33111.NoMatch = False Then
                ' The header goes first. The detail rows are then found by number alone, so
                ' removing them does not need the header.
                Mytable33111.Delete()
                mRecordset = Db.OpenRecordset("select lrdispatchdetail.* from lrdispatchdetail where commttno = " + LTrim(RTrim(Str(INo))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mRecordset.RecordCount > 0 Then mRecordset.MoveFirst()
                Do While mRecordset.EOF = False
                    If mRecordset.Fields("invtype").Value = "Opening" Then
                        Mytable323.Seek("=", mRecordset.Fields("invno").Value.ToString.Trim)
                        If Mytable323.NoMatch = False Then
                            Mytable323.Edit()
                            Mytable323.Fields("couriername").Value = ""
                            Mytable323.Fields("consgno").Value = ""
                            Mytable323.Fields("consgdate").Value = Nothing
                            Mytable323.Fields("lrdispatch").Value = False
                            Mytable323.Update()
                        End If
                    ElseIf mRecordset.Fields("invtype").Value = "Distribution" Then
                        Mytable5.Seek("=", mRecordset.Fields("invno").Value)
                        If Mytable5.NoMatch = False Then
                            Mytable5.Edit()
                            Mytable5.Fields("couriername").Value = ""
                            Mytable5.Fields("consgno").Value = ""
                            Mytable5.Fields("consgdate").Value = Nothing
                            Mytable5.Fields("lrdispatch").Value = False
                            Mytable5.Update()
                        End If
                    ElseIf mRecordset.Fields("invtype").Value = "Transfer Out" Then
                        Mytable1101.Seek("=", mRecordset.Fields("invno").Value)
                        If Mytable1101.NoMatch = False Then
                            Mytable1101.Edit()
                            Mytable1101.Fields("couriername").Value = ""
                            Mytable1101.Fields("consgno").Value = ""
                            Mytable1101.Fields("consgdate").Value = Nothing
                            Mytable1101.Fields("lrdispatch").Value = False
                            Mytable1101.Update()
                        End If
                    End If
                    mRecordset.MoveNext()
                Loop
                ' After unmarking, the detail rows themselves are removed. Exit Sub skips the date
                ' write and grid loop, which belong only to the add and modify modes.
                Ichrxvzcc = "delete * from lrdispatchdetail where commttno=" + INo.ToString.Trim
                Db.Execute(Ichrxvzcc)
                Exit Sub
            Else
                MsgBox("Invalid Lr Dispatch No.")
                Exit Sub
            End If
        End If
        ' The date text is parsed with CDate and stored again as day/month/year. The same value is
        ' written into every detail row below.
        Mytable33111.Fields("commttdate").Value = Format(CDate(Form33111.Text101.Text), "dd/MM/yyyy")
        Mytable33111.Update()

        ' Detail rows are replaced as a whole: every row for this number is deleted, then one is
        ' re-added per grid row, so a row removed from the grid disappears from the table. In mode
        ' 101 there is normally nothing to delete.
        Ichrxvzcc = "delete * from lrdispatchdetail where commttno=" + INo.ToString.Trim
        Db.Execute(Ichrxvzcc)
        ' Row 0 holds the headings, so data runs from row 1 to Rows-1. A grid with only its
        ' heading row (Rows = 1) writes no detail rows.
        For IcounterGrid = 1 To Form33111.MSHFlexGrid1.Rows - 1
            ' The column layout matches the headings set in RkResizeMshflexgridlrdispatch: 0 type,
            ' 1 invoice number, 2 invoice date, 3 courier, 4 consignment number, 5 courier date, 6
            ' number of cases.
            ITypeingrid = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 0)
            IDisnoingrid = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 1)
            Idate = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 2)
            Icouriername = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 3)
            ICourierno = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 4)
            ICourierdate = Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 5)
            INocases = CInt(Form33111.MSHFlexGrid1.get_TextMatrix(IcounterGrid, 6))
            Mytable33112.AddNew()
            Mytable33112.Fields("commttno").Value = INo
            Mytable33112.Fields("commttdate").Value = Format(CDate(Form33111.Text101.Text), "dd/MM/yyyy")
            Mytable33112.Fields("invtype").Value = ITypeingrid
            Mytable33112.Fields("invno").Value = IDisnoingrid.Trim
            Mytable33112.Fields("noofcases").Value = INocases

            ' The invoice is also marked in its own source table, found by its trimmed number. The
            ' row's courier name, consignment number and courier date are copied there, and
            ' lrdispatch is set to True, the reverse of the unmarking above.
            If ITypeingrid = "Opening" Then
                Mytable323.Seek("=", IDisnoingrid.Trim)
                If Mytable323.NoMatch = False Then
                    Mytable323.Edit()
                    Mytable323.Fields("couriername").Value = Icouriername
                    Mytable323.Fields("consgno").Value = ICourierno
                    Mytable323.Fields("consgdate").Value = CDate(ICourierdate)
                    Mytable323.Fields("lrdispatch").Value = True
                    Mytable323.Update()
                End If
            ElseIf ITypeingrid = "Distribution" Then
                Mytable5.Seek("=", IDisnoingrid.Trim)
                If Mytable5.NoMatch = False Then
                    Mytable5.Edit()
                    Mytable5.Fields("couriername").Value = Icouriername
                    Mytable5.Fields("consgno").Value = ICourierno
                    Mytable5.Fields("consgdate").Value = CDate(ICourierdate)
                    Mytable5.Fields("lrdispatch").Value = True
                    Mytable5.Update()
                End If
            ElseIf ITypeingrid = "Transfer Out" Then
                Mytable1101.Seek("=", IDisnoingrid.Trim)
                If Mytable1101.NoMatch = False Then
                    Mytable1101.Edit()
                    Mytable1101.Fields("couriername").Value = Icouriername
                    Mytable1101.Fields("consgno").Value = ICourierno
                    Mytable1101.Fields("consgdate").Value = CDate(ICourierdate)
                    Mytable1101.Fields("lrdispatch").Value = True
                    Mytable1101.Update()
                End If
            End If
            If IsDBNull(Idate) = False Then
                Mytable33112.Fields("invdate").Value = CDate(Idate)
            Else
                Mytable33112.Fields("invdate").Value = Nothing
            End If
            Mytable33112.Fields("couriername").Value = Icouriername
            Mytable33112.Fields("courierno").Value = ICourierno

            If IsDBNull(ICourierdate) = False Then
                Mytable33112.Fields("courierdate").Value = CDate(ICourierdate)
            Else
                Mytable33112.Fields("courierdate").Value = Nothing
            End If
            Mytable33112.Update()
            ' Each saved row triggers one message attempt for that grid row. The helper returns at
            ' once when UseSMS is False.
            rKPrepairLrDispatchSMS(IcounterGrid)
        Next IcounterGrid
        INocases = Nothing
        ICourierdate = Nothing
        Icouriername = Nothing
        ICourierno = Nothing
        Idate = Nothing
        IDisnoingrid = Nothing
        ITypeingrid = Nothing
        Ichrxvzcc = Nothing
        mRecordset = Nothing
        INo = Nothing
        IcounterGrid = Nothing
    End Sub
    ''' <summary>
    ''' Loads the header whose number is in Text1. It shows the header's date, appends one grid row
    ''' per saved detail row and sets the mode: 102 (Modify) when detail rows exist, otherwise 101
    ''' (Accept). The mode is decided by the detail rows found, not by whether the header Seek
    ''' matched.
    ''' </summary>
    Public Sub LrDispatchEditRead()
        On Error Resume Next
        Dim INocases As Integer
        Dim ICourierdate As String = String.Empty
        Dim ICourierno As String = String.Empty
        Dim Icouriername As String = String.Empty
        Dim Idate As String = String.Empty
        Dim IDisnoingrid As String = String.Empty
        Dim ITypeingrid As String = String.Empty
        Mytable33111.Index = "commtt1"
        Dim INo As Integer
        INo = Val(Form33111.Text1.Text)
        Mytable33111.Seek("=", INo)
        If IsDBNull(Mytable33111.Fields("commttdate").Value) = False Then
            Form33111.Text101.Text = Mytable33111.Fields("commttdate").Value
        Else
            Form33111.Text101.Text = ""
        End If
        Dim SqlSource As String = String.Empty
        Dim mRecordset As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        ' Detail rows are chosen only by number, and their order in the grid follows the
        ' recordset's order.
        SqlSource = "select lrdispatchdetail.* from lrdispatchdetail where commttno = " + INo.ToString.Trim
        mRecordset = Db.OpenRecordset(SqlSource, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim counter As Integer
        If mRecordset.RecordCount > 0 Then
            mRecordset.MoveFirst()
            Do While mRecordset.EOF = False
                ' The grid grows by one row per record, and the old row count is the index of the
                ' new last row. After a reset leaves only the heading row, the first record lands
                ' in row 1, the second in row 2, and so on.
                counter = Form33111.MSHFlexGrid1.Rows
                Form33111.MSHFlexGrid1.Rows = counter + 1
                ' A null field becomes empty text, so each grid cell receives a string.
                If IsDBNull(mRecordset.Fields("invtype").Value) = False Then
                    ITypeingrid = mRecordset.Fields("invtype").Value
                Else
                    ITypeingrid = ""
                End If
                If IsDBNull(mRecordset.Fields("invno").Value) = False Then
                    IDisnoingrid = mRecordset.Fields("invno").Value
                Else
                    IDisnoingrid = ""
                End If
                If IsDBNull(mRecordset.Fields("invdate").Value) = False Then
                    Idate = mRecordset.Fields("invdate").Value
                Else
                    Idate = ""
                End If
                If IsDBNull(mRecordset.Fields("couriername").Value) = False Then
                    Icouriername = mRecordset.Fields("couriername").Value
                Else
                    Icouriername = ""
                End If
                If IsDBNull(mRecordset.Fields("courierno").Value) = False Then
                    ICourierno = mRecordset.Fields("courierno").Value
                Else
                    ICourierno = ""
                End If
                If IsDBNull(mRecordset.Fields("courierdate").Value) = False Then
                    ICourierdate = mRecordset.Fields("courierdate").Value
                Else
                    ICourierdate = ""
                End If
                If IsDBNull(mRecordset.Fields("noofcases").Value) = False Then
                    INocases = mRecordset.Fields("noofcases").Value
                Else
                    INocases = CInt("")
                End If
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 0, ITypeingrid)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 1, IDisnoingrid)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 2, Idate)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 3, Icouriername)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 4, ICourierno)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 5, ICourierdate)
                Form33111.MSHFlexGrid1.set_TextMatrix(counter, 6, CStr(INocases))
                mRecordset.MoveNext()
                If mRecordset.EOF = True Then Exit Do
            Loop
            ' The heading row is kept fixed once data rows sit under it.
            If Form33111.MSHFlexGrid1.Rows > 1 Then
                Form33111.MSHFlexGrid1.FixedRows = 1
            End If
            ' The mode and button captions are switched together, so the next LrDispatchAdd either
            ' edits (102) or appends (101). rKPrepairLrDispatchSMS also reads Command1's caption
            ' to label its messages Entry or Modify.
            Menu33111 = 102
            Form33111.Command1.Text = "&Modify"
            Form33111.BtnAcceptPrint.Text = "Modify &Print"
        Else
            Menu33111 = 101
            Form33111.Command1.Text = "&Accept"
            Form33111.BtnAcceptPrint.Text = "Accept &Print"
        End If
        INocases = Nothing
        ICourierdate = Nothing
        Icouriername = Nothing
        ICourierno = Nothing
        Idate = Nothing
        IDisnoingrid = Nothing
        ITypeingrid = Nothing
        counter = Nothing
        mRecordset = Nothing
        INo = Nothing
    End Sub
    ''' <summary>
    ''' Resets the entry area. It empties the grid down to its heading row, puts today's date in the
    ''' date box, and blanks two text boxes and a label, leaving Text1 and Menu33111 as they are.
    ''' </summary>
    Public Sub LrDispatchClear()
        On Error Resume Next
        RkResizeMshflexgridlrdispatch()
        Form33111.Text101.Mask = ""
        Form33111.Text101.Text = ""
        ' Unlike the order in LrDispatchLoad, the date text is written while the mask is still
        ' empty, and the mask is applied afterwards.
        Form33111.Text101.Text = Format(Today, "dd/MM/yyyy")
        Form33111.Text101.Mask = "##/##/####"
        Form33111.Text5.Text = ""
        Form33111.Text2.Text = ""
        Form33111.Label3.Text = ""
    End Sub
    ''' <summary>
    ''' Does the same unmarking and removal as mode 103 of LrDispatchAdd, driven only by the number
    ''' in Text1 and without looking at Menu33111. An unknown number changes nothing and shows no
    ''' message.
    ''' </summary>
    Public Sub LrDispatchDelete()
        On Error Resume Next
        Dim ICounter As String = String.Empty
        Dim mRecordset As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim INo As Integer
        INo = Val(Form33111.Text1.Text)
        Mytable33111.Seek("=", INo)
        If Mytable33111.NoMatch = False Then

            Mytable33111.Delete()
            Dim SqlSource1 As String = String.Empty
            SqlSource1 = "select lrdispatchdetail.* from lrdispatchdetail where commttno = " + INo.ToString.Trim
            mRecordset = Db.OpenRecordset(SqlSource1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If mRecordset.RecordCount > 0 Then mRecordset.MoveFirst()
            Do While mRecordset.EOF = False

                If mRecordset.Fields("invtype").Value = "Opening" Then
                    Mytable323.Seek("=", mRecordset.Fields("invno").Value.ToString.Trim)
                    If Mytable323.NoMatch = False Then
                        Mytable323.Edit()
                        Mytable323.Fields("couriername").Value = ""
                        Mytable323.Fields("consgno").Value = ""
                        Mytable323.Fields("consgdate").Value = Nothing
                        Mytable323.Fields("lrdispatch").Value = False
                        Mytable323.Update()
                    End If
                ElseIf mRecordset.Fields("invtype").Value = "Distribution" Then
                    Mytable5.Seek("=", mRecordset.Fields("invno").Value)
                    If Mytable5.NoMatch = False Then
                        Mytable5.Edit()
                        Mytable5.Fields("couriername").Value = ""
                        Mytable5.Fields("consgno").Value = ""
                        Mytable5.Fields("consgdate").Value = Nothing
                        Mytable5.Fields("lrdispatch").Value = False
                        Mytable5.Update()
                    End If
                ElseIf mRecordset.Fields("invtype").Value = "Transfer Out" Then
                    Mytable1101.Seek("=", mRecordset.Fields("invno").Value)
                    If Mytable1101.NoMatch = False Then
                        Mytable1101.Edit()
                        Mytable1101.Fields("couriername").Value = ""
                        Mytable1101.Fields("consgno").Value = ""
                        Mytable1101.Fields("consgdate").Value = Nothing
                        Mytable1101.Fields("lrdispatch").Value = False
                        Mytable1101.Update()
                    End If
                End If
                mRecordset.MoveNext()
            Loop

            ICounter = "delete * from lrdispatchdetail where commttno=" + INo.ToString.Trim
            Db.Execute(ICounter)
        Else
            ICounter = Nothing
            mRecordset = Nothing
            INo = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Filters a typed key. If its character is one of the six listed punctuation marks, the code
    ''' becomes 0; otherwise it is unchanged. The result comes back both through the ByRef argument
    ''' and as the return value, so 39 (an apostrophe) gives 0 and 65 ("A") gives 65.
    ''' </summary>
    Public Function RkkeyvalidateSpecialcharactor(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim c As String = String.Empty
        c = ":;',.#"
        If InStr(c, Chr(Intkeyvalue)) > 0 Then
            Intkeyvalue = 0
        End If
        RkkeyvalidateSpecialcharactor = Intkeyvalue
        c = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the grid from scratch: it clears it, sets seven columns with fixed widths and
    ''' headings, marks row 0 as fixed, then drops the row count from 2 to 1 so only the heading row
    ''' remains.
    ''' </summary>
    Public Sub RkResizeMshflexgridlrdispatch()
        On Error Resume Next
        Form33111.MSHFlexGrid1.Clear()
        Form33111.MSHFlexGrid1.Rows = 2
        Form33111.MSHFlexGrid1.Cols = 7

        Form33111.MSHFlexGrid1.set_ColWidth(0, 1550)
        Form33111.MSHFlexGrid1.set_ColWidth(1, 1250)
        Form33111.MSHFlexGrid1.set_ColWidth(2, 1500)

        Form33111.MSHFlexGrid1.set_ColWidth(3, 3000)
        Form33111.MSHFlexGrid1.set_ColWidth(4, 2000)
        Form33111.MSHFlexGrid1.set_ColWidth(5, 1400)
        Form33111.MSHFlexGrid1.set_ColWidth(6, 1500)
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 0, "Inv Type")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 1, "Inv No")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 2, "Inv Date")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 3, "Courier Name")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 4, "Consingment No")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 5, "Courier Date")
        Form33111.MSHFlexGrid1.set_TextMatrix(0, 6, "No of Cases")
        Form33111.MSHFlexGrid1.set_ColAlignment(0, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(1, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(2, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(3, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(4, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(5, 1)
        Form33111.MSHFlexGrid1.set_ColAlignment(6, 1)
        Form33111.MSHFlexGrid1.FixedRows = 1
        Form33111.MSHFlexGrid1.Rows = Form33111.MSHFlexGrid1.Rows - 1
        Dim ICounter As Integer
        ' The current cell is moved across row 0 so that each heading cell takes the grid's
        ' fixed-row colours.
        For ICounter = 0 To Form33111.MSHFlexGrid1.Cols - 1
            Form33111.MSHFlexGrid1.Row = 0
            Form33111.MSHFlexGrid1.Col = ICounter
            Form33111.MSHFlexGrid1.CellBackColor = Form33111.MSHFlexGrid1.BackColorFixed
            Form33111.MSHFlexGrid1.CellForeColor = Form33111.MSHFlexGrid1.ForeColorFixed
        Next ICounter
        ICounter = Nothing
    End Sub
    ''' <summary>
    ''' Returns True when any data row's invoice-number column (column 1) equals Text3, with both
    ''' sides trimmed, so the same invoice can be refused a second row. The match is exact text: "
    ''' 105" matches "105 ", but "105" does not match "0105". A grid with only its heading row
    ''' returns False.
    ''' </summary>
    Public Function RkCheckDuplicateInvnoGrid() As Boolean
        On Error Resume Next
        RkCheckDuplicateInvnoGrid = False
        Dim Icounter As Integer
        For Icounter = 1 To Form33111.MSHFlexGrid1.Rows - 1
            If Form33111.MSHFlexGrid1.get_TextMatrix(Icounter, 1).Trim = Form33111.Text3.Text.Trim Then
                RkCheckDuplicateInvnoGrid = True
            End If
        Next
        Icounter = Nothing
    End Function
    ''' <summary>
    ''' Builds and sends one message for grid row RNo. It combines the dispatch number and date from
    ''' the form with the row's seven cells, looks up the party code and name of the linked invoice
    ''' through G_Con, and passes everything to rkSendSMSFromInvoices. It returns immediately when
    ''' UseSMS is False.
    ''' </summary>
    Private Sub rKPrepairLrDispatchSMS(ByRef RNo As Integer)
        On Error Resume Next
        Dim PPartyCode As Integer
        Dim PPartyName As String = String.Empty
        Dim PInvoiceNo As String = String.Empty
        Dim PInvDate As String = String.Empty
        Dim PDispatchType As String = String.Empty
        Dim PDispatchInvNo As String = String.Empty
        Dim PDispatchInvDate As String = String.Empty
        Dim PCourierName As String = String.Empty
        Dim PConsignmentNo As String = String.Empty
        Dim PConsignmentDate As String = String.Empty
        Dim PNoOfCases As String = String.Empty
        Dim RStrSqlQry As String = String.Empty
        Dim rsData As New ADODB.Recordset
        Dim RIntRC As Integer
        Dim Rstr As String = String.Empty
        Dim PLrDispStatus As String = String.Empty
        With Form33111
            If UseSMS = False Then Exit Sub
            RStrSqlQry = ""
            RIntRC = 0
            Rstr = "LRDISPATCH"
            ' An "&Accept" caption means a new register, so the status is Entry; any other caption
            ' gives Modify.
            If (.Command1.Text = "&Accept") Then
                PLrDispStatus = "Entry"
            Else
                PLrDispStatus = "Modify"
            End If

            PInvoiceNo = ""
            PInvDate = ""
            PInvoiceNo = Trim(.Text1.Text)
            ' The century is dropped from the date: the first six characters plus the last two
            ' turn dd/MM/yyyy into dd/MM/yy.
            PInvDate = Left(.Text101.Text, 6) & Right(.Text101.Text, 2)

            If (.Command1.Text = "&Accept") Then
                PInvoiceNo = .Text1.Text
            Else
                PInvoiceNo = .Text1.Text
            End If

            PDispatchInvNo = ""
            PDispatchInvDate = ""
            PConsignmentDate = ""
            PConsignmentNo = ""
            PCourierName = ""
            PDispatchType = ""
            PNoOfCases = ""

            PDispatchType = .MSHFlexGrid1.get_TextMatrix(RNo, 0)
            PDispatchInvNo = .MSHFlexGrid1.get_TextMatrix(RNo, 1)
            PDispatchInvDate = .MSHFlexGrid1.get_TextMatrix(RNo, 2)
            PCourierName = .MSHFlexGrid1.get_TextMatrix(RNo, 3)
            PConsignmentNo = .MSHFlexGrid1.get_TextMatrix(RNo, 4)
            PConsignmentDate = .MSHFlexGrid1.get_TextMatrix(RNo, 5)
            PNoOfCases = .MSHFlexGrid1.get_TextMatrix(RNo, 6)

            ' The party is looked up in the table that matches the row's type, and the Opening
            ' query also requires type 'Distribution'. Single quotes in the invoice number are
            ' doubled so the value stays inside the SQL literal. When nothing matches, the party
            ' code stays 0 and the name stays empty.
            If (PDispatchType = "Opening") Then
                RStrSqlQry = "select openingbalance.no1,party.pname,party.pcode from (openingbalance left join party on openingbalance.pcode=party.pcode) where (type='Distribution' and openingbalance.no1='" & PDispatchInvNo.Replace("'", "''") & "')"
                rsData.Open(RStrSqlQry, G_Con, 3, -1)
                RIntRC = rsData.RecordCount
                If (RIntRC > 0) Then
                    If IsDBNull(rsData.Fields("pcode").Value) = False Then
                        PPartyCode = rsData.Fields("pcode").Value
                    Else
                        PPartyCode = 0
                    End If

                    If IsDBNull(rsData.Fields("pname").Value) = False Then
                        PPartyName = rsData.Fields("pname").Value
                    Else
                        PPartyName = ""
                    End If
                End If
                ' The recordset is closed after each branch, so the same object can be reopened
                ' for the next row.
                If (rsData Is Nothing) = False Then rsData.Close()
            ElseIf (PDispatchType = "Distribution") Then
                RStrSqlQry = "select sale.invno,party.pname,party.pcode from (sale left join party on sale.pcode=party.pcode) where sale.invno='" & PDispatchInvNo.Replace("'", "''") & "'"
                rsData.Open(RStrSqlQry, G_Con, 3, -1)
                RIntRC = rsData.RecordCount
                If (RIntRC > 0) Then
                    If IsDBNull(rsData.Fields("pcode").Value) = False Then
                        PPartyCode = rsData.Fields("pcode").Value
                    Else
                        PPartyCode = 0
                    End If

                    If IsDBNull(rsData.Fields("pname").Value) = False Then
                        PPartyName = rsData.Fields("pname").Value
                    Else
                        PPartyName = ""
                    End If
                End If
                If (rsData Is Nothing) = False Then rsData.Close()
            ElseIf (PDispatchType = "Transfer Out") Then
                RStrSqlQry = "select transferout.invno,party.pname,party.pcode from (transferout left join party on transferout.pcode=party.pcode) where transferout.invno='" & PDispatchInvNo.Replace("'", "''") & "'"
                rsData.Open(RStrSqlQry, G_Con, 3, -1)
                RIntRC = rsData.RecordCount
                If (RIntRC > 0) Then
                    If IsDBNull(rsData.Fields("pcode").Value) = False Then
                        PPartyCode = rsData.Fields("pcode").Value
                    Else
                        PPartyCode = 0
                    End If

                    If IsDBNull(rsData.Fields("pname").Value) = False Then
                        PPartyName = rsData.Fields("pname").Value
                    Else
                        PPartyName = ""
                    End If
                End If
                If (rsData Is Nothing) = False Then rsData.Close()
            End If

            ' The fixed "Entry" argument and the "LRDISPATCH" tag are passed alongside
            ' PLrDispStatus, which carries the actual Entry or Modify status. The unused positions
            ' are filled with zeros and empty strings.
            If UseSMS = True Then rkSendSMSFromInvoices(ADJ_TYPE.ADJ_DISPATCH, PPartyCode, "Entry", Rstr, "", "", "", "", PPartyName, 0, 0, 0, 0, "", "", "", "", "", PInvoiceNo, PInvDate, PDispatchType, PDispatchInvNo, PDispatchInvDate, PCourierName, PConsignmentNo, PConsignmentDate, PNoOfCases, PLrDispStatus, 0, "", "", "", "", 0, 0, 0, "", "", 0, 0, "", "")

        End With
        PPartyCode = Nothing
        PPartyName = Nothing
        PInvoiceNo = Nothing
        PInvDate = Nothing
        PDispatchType = Nothing
        PDispatchInvNo = Nothing
        PDispatchInvDate = Nothing
        PCourierName = Nothing
        PConsignmentNo = Nothing
        PConsignmentDate = Nothing
        PNoOfCases = Nothing
        RStrSqlQry = Nothing
        rsData = Nothing
        RIntRC = Nothing
        Rstr = Nothing
        PLrDispStatus = Nothing

    End Sub
End Module
