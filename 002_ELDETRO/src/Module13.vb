' Maintains party share divisions. Each division has one header row in the partyshare table,
' reached through mytable88, and one partysharedetail row per msr entry holding its percentage,
' written through mytable89. SharingLoad fills the form's pick lists, ShareRead and
' ShareReadPrevious pull stored divisions into the form, SharingCheck validates the entries, and
' SharingAdd writes them in accept or modify mode depending on the Command2 caption that ShareRead
' sets. Codes travel inside display text as the token after the last space, so each list builder
' puts the code last and each reader parses that final token back with Val. List1 and List2 are
' parallel lists: item i of List2 is the percentage for the msr in item i of List1.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access

Module Module13
    ''' <summary>
    ''' Writes the form's division to the database. Because of On Error Resume Next, a failing
    ''' statement (for example CDate on text that is not a date) is skipped and execution carries
    ''' on, so no error reaches the caller.
    ''' </summary>
    Sub SharingAdd(ByVal Form14 As Object)
        On Error Resume Next
        Dim Ssdel As Integer
        Dim Ssno As Integer
        Dim Idel As Integer
        Dim Mysubname As String = String.Empty
        Dim Des As Integer
        Dim strsql As String = String.Empty
        Dim Mydel1 As Object
        Dim PartyCode As Integer
        Dim Ch As Integer
        Dim ST1 As String = String.Empty
        Dim ST As String = String.Empty, var As String = String.Empty
        Dim Mytable8 As Dao.Recordset
        ' The Seek in the Modify branch needs this index to be selected first.
        mytable88.Index = "partyshare1"
        Mysubname = Form14.Combo1.Text
        If Mysubname = "" Then Exit Sub
        ' Example: for Combo1 text "Party A   42", LastIndexOf(" ") finds the space before "42",
        ' adding 1 moves to its first digit, and Val gives 42. With no space, LastIndexOf returns
        ' -1, the start becomes 0, and Val reads the whole text, giving 0 if it begins with a
        ' letter.
        Ch = Mysubname.LastIndexOf(" ") + 1
        PartyCode = Val(Mysubname.Substring(Ch))
        ' Only month and year are compared, so two dates in the same month count as the same
        ' division period. A blank date gives "", which also matches stored rows whose sdate is
        ' null.
        If Form14.Text5.Text.ToString.Trim = "" Then
            Mydel1 = ""
        Else
            Mydel1 = Format(CDate(Form14.Text5.Text), "MM/yyyy")
        End If
        ' This duplicate test runs before the mode is chosen, so it applies in both Accept and
        ' Modify. A stored row of this party for the entered month stops the procedure before
        ' anything is written.
        strsql = "select partyshare.* from partyshare where pcode = " & Val(PartyCode)
        Mytable8 = Db.OpenRecordset(strsql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Mytable8.RecordCount > 0 Then
            Mytable8.MoveFirst()
            Do While Mytable8.EOF <> True
                If IsDBNull(Mytable8.Fields("sdate").Value) Then
                    ST1 = ""
                Else
                    ST1 = Format(CDate(Mytable8.Fields("sdate").Value), "MM/yyyy")
                End If
                If ST1 = Mydel1 Then
                    MsgBox("Division For This Party Can Not Be Performed Because This Has Been Already Performed")
                    Exit Sub
                End If
                Mytable8.MoveNext()
            Loop
        End If
        ' ShareRead sets this caption to "&Modify" when the division already has detail rows and
        ' to "&Accept" otherwise.
        If Form14.Command2.Text = "&Accept" Then
            If mytable88.RecordCount > 0 Then mytable88.MoveLast()
            mytable88.AddNew()
            mytable88.Fields("sno").Value = Val(Form14.Text4.Text)
            mytable88.Fields("sdate").Value = Format(CDate(Form14.Text5.Text), "dd/MM/yyyy")
            Mysubname = Form14.Combo1.Text
            If Mysubname = "" Then Exit Sub
            Ch = Mysubname.LastIndexOf(" ") + 1
            PartyCode = Val(Mysubname.Substring(Ch))
            mytable88.Fields("pcode").Value = PartyCode
            mytable88.Fields("noitem").Value = Val(Form14.Text2.Text)
            mytable88.Fields("totalper").Value = Val(Form14.Text3.Text)
            mytable88.Update(1)
            ' Each pass selects the same index in both lists, so List1.Text and List2.Text read a
            ' matching msr and percentage; Des runs from 1 to Count, hence Des - 1. An empty List1
            ' item ends the procedure and leaves the rows already added in place.
            For Des = 1 To Val(Form14.List1.Items.Count)
                mytable89.AddNew()
                mytable89.Fields("sno").Value = Val(Form14.Text4.Text)
                Form14.List1.SelectedIndex = Des - 1
                Form14.List2.SelectedIndex = Des - 1
                Mysubname = Form14.List1.Text
                If Mysubname = "" Then Exit Sub
                Ch = Mysubname.LastIndexOf(" ") + 1
                Idel = Val(Mysubname.Substring(Ch))
                mytable89.Fields("msrno").Value = Idel
                mytable89.Fields("msrper").Value = Val(Form14.List2.Text)
                mytable89.Fields("sdate").Value = Format(CDate(Form14.Text5.Text), "dd/MM/yyyy")
                mytable89.Fields("partycode").Value = PartyCode
                mytable89.Update(1)
            Next
        ElseIf Form14.Command2.Text = "&Modify" Then
            ' The division number is the trailing token of Text4, parsed the same way as party
            ' codes.
            var = Form14.Text4.Text.ToString.Trim
            Ch = var.LastIndexOf(" ") + 1
            Ssno = Val(var.Substring(Ch))
            Ssdel = Val(Ssno)
            mytable88.Seek("=", Ssdel)
            If mytable88.NoMatch Then
                MsgBox("Invalid Division No.")
                Exit Sub
            End If
            ' The existing detail rows are deleted first and then rebuilt from the lists. Entries
            ' removed from the form therefore disappear, and the rest are rewritten with the
            ' current percentages.
            ST = "select partysharedetail.* from partysharedetail where sno = " & Val(Ssdel) & " order by [sno]"
            Mytable8 = Db.OpenRecordset(ST, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Mytable8.RecordCount > 0 Then
                Mytable8.MoveFirst()
                Do While Mytable8.EOF <> True
                    Mytable8.Delete()
                    Mytable8.MoveNext()
                Loop
            End If
            ' The header keeps its sno; only the date, party, item count and total are
            ' overwritten.
            mytable88.Edit()
            mytable88.Fields("sdate").Value = Format(CDate(Form14.Text5.Text), "dd/MM/yyyy")
            Mysubname = Form14.Combo1.Text
            If Mysubname = "" Then Exit Sub
            Ch = Mysubname.LastIndexOf(" ") + 1
            PartyCode = Val(Mysubname.Substring(Ch))
            mytable88.Fields("pcode").Value = PartyCode
            mytable88.Fields("noitem").Value = Val(Form14.Text2.Text)
            mytable88.Fields("totalper").Value = Val(Form14.Text3.Text)
            mytable88.Update(1)
            ' The rebuilt rows take Ssdel as their sno, so they attach to the header found by Seek
            ' rather than to Text4's raw text.
            For Des = 1 To Val(Form14.List1.Items.Count)
                mytable89.AddNew()
                mytable89.Fields("sno").Value = Ssdel
                Form14.List1.SelectedIndex = Des - 1
                Form14.List2.SelectedIndex = Des - 1
                Mysubname = Form14.List1.Text
                If Mysubname = "" Then Exit Sub
                Ch = Mysubname.LastIndexOf(" ") + 1
                Idel = Val(Mysubname.Substring(Ch))
                mytable89.Fields("msrno").Value = Idel
                mytable89.Fields("msrper").Value = Val(Form14.List2.Text)
                mytable89.Fields("sdate").Value = Format(CDate(Form14.Text5.Text), "dd/MM/yyyy")
                mytable89.Fields("partycode").Value = PartyCode
                mytable89.Update(1)
            Next
        End If
        Ssno = 0
        var = Nothing
        Idel = 0
        Des = 0
        Mytable8 = Nothing
        Mydel1 = Nothing
        PartyCode = 0
        Ch = 0
        Mysubname = Nothing
        Ssdel = 0
        strsql = Nothing
        ST = Nothing
        ST1 = Nothing
    End Sub
    ''' <summary>
    ''' Validates the form before a save. Returns 1 only after every test passes; otherwise it
    ''' returns 0 after showing a message and, for most tests, focusing the control involved.
    ''' </summary>
    Function SharingCheck(ByVal Form14 As Object) As Object
        On Error Resume Next
        Dim Des As Integer
        Dim Partyname As String = String.Empty
        Dim PartyCode As Integer, Des1 As Integer, Mytype As Integer
        Dim SDEL As String = String.Empty, ColDel As String = String.Empty
        Dim Mytable8 As Dao.Recordset
        SharingCheck = 0
        ' Where the serial number is read from depends on Menu14: 7091 checks Text4, while 7092 or
        ' 7093 checks Combo3. ShareRead sets 7092 on loading and switches to 7091, together with
        ' the "&Accept" caption, when the division has no detail rows. Any other value skips this
        ' check.
        If Menu14 = 7091 Then
            If Form14.Text4.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form14.Text4.Focus()
                Exit Function
            End If
        ElseIf Menu14 = 7092 Or Menu14 = 7093 Then
            If Form14.Combo3.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form14.Combo3.Focus()
                Exit Function
            End If
        End If
        If Form14.Text5.Text.Trim.Length = 0 Then
            MsgBox("Date Cannot be Blank")
            Form14.Text5.Focus()
            Exit Function
        End If
        If Form14.Combo1.Text.Trim.Length = 0 Then
            MsgBox("Party Name Not Selected ")
            Form14.Combo1.Focus()
            Exit Function
        End If
        mytable3.Index = "party1"
        mytable88.Index = "partyshare1"
        If Form14.Combo1.Text.Trim.Length > 0 Then
            Partyname = Form14.Combo1.Text
            If Partyname = "" Then Exit Function
            Mytype = Partyname.LastIndexOf(" ") + 1
            PartyCode = Val(Partyname.Substring(Mytype))
            ' A party code that is not found in mytable3 under the "party1" index rejects the
            ' entry.
            mytable3.Seek("=", PartyCode)
            If mytable3.NoMatch Then
                MsgBox("Party Not Found")
                Exit Function
            End If
            SDEL = Form14.Combo3.Text
            Mytype = SDEL.LastIndexOf(" ") + 1
            ' Des is the division being edited, parsed from Combo3, so that its own stored row is
            ' not counted as a duplicate.
            Des = Val(SDEL.Substring(Mytype))
            ColDel = "select partyshare.* from partyshare where pcode = " & Val(PartyCode)
            Mytable8 = Db.OpenRecordset(ColDel, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Mytable8.RecordCount > 0 Then
                ' The flag reflects the last same-month row in recordset order. With same-month
                ' rows sno 5 then 7 and Des 7, row 5 sets 1 and row 7 resets it to 0, so the check
                ' passes. With Des 5, row 7 comes last and leaves 1, so the check fails.
                Do Until Mytable8.EOF = True
                    If Format(CDate(Form14.Text5.Text), "MM/yyyy") = Format(CDate(Mytable8.Fields("sdate").Value), "MM/yyyy") Then
                        Des1 = 1
                        If Des = Mytable8.Fields("sno").Value Then Des1 = 0
                    End If
                    Mytable8.MoveNext()
                Loop
                If Des1 = 1 Then
                    MsgBox("Duplicate Sharing for Same " & Chr(13) & "  Month Not Allowed  ")
                    Exit Function
                End If
            End If
        End If
        If Form14.List1.Items.Count = 0 Then
            MsgBox("No. Item  Selected ")
            Form14.Text1.Focus()
            Exit Function
        End If
        ' Only totals below 100 are rejected; a total above 100 passes this test.
        If Val(Form14.Text3.Text) < 100.0# Then
            MsgBox("Sharing is Not 100 Percent ")
            Form14.Text1.Focus()
            Exit Function
        End If
        SharingCheck = 1
        Des1 = 0
        Mytable8 = Nothing
        Des = 0
        SDEL = Nothing
        PartyCode = 0
        Mytype = 0
        Partyname = Nothing
        ColDel = Nothing
    End Function
    ''' <summary>
    ''' Prepares the form for a new entry. Text4 gets the value SK_NewMultiIntSNo returns for the
    ''' sno column of partyshare, the date defaults to today, and both combo lists are rebuilt from
    ''' the recordsets.
    ''' </summary>
    Sub SharingLoad(ByVal Form14 As Form14)
        On Error Resume Next
        Dim Ser As String = String.Empty
        Dim Mysubname As String = String.Empty
        mytable88.Index = "partyshare1"
        mytable3.Index = "party1"
        Form14.Text4.Text = SK_NewMultiIntSNo("sno", "partyshare", G_Con, Nothing, "")
        Form14.Text5.Text = Format(Today, "dd/MM/yyyy")
        Form14.Show()
        If mytable88.RecordCount > 0 Then mytable88.MoveFirst()
        Form14.Combo4.Items.Clear()
        Dim Idel As Integer
        If mytable88.RecordCount > 0 Then
            Do While mytable88.EOF <> True
                Idel = mytable88.Fields("pcode").Value
                mytable3.Seek("=", Idel)
                If mytable3.NoMatch <> True Then
                    Ser = mytable3.Fields("pname").Value.ToString.Trim & "    "
                Else
                    Ser = " "
                End If
                ' Combo4 entries have the layout party name, four spaces, abbreviated month and
                ' year, two spaces, then sno. Putting sno last lets ShareReadPrevious parse it
                ' back. A header whose party is missing starts with a single space instead of a
                ' name.
                Ser = Ser & Format(CDate(mytable88.Fields("sdate").Value), "MMM.yyyy") & "  "
                Ser = Ser & mytable88.Fields("sno").Value.ToString.Trim
                Form14.Combo4.Items.Add(Ser)
                mytable88.MoveNext()
            Loop
        End If
        If mytable88.RecordCount > 0 Then mytable88.MoveFirst()
        If mytable88.RecordCount > 0 Then
            Do While mytable88.EOF <> True
                Idel = mytable88.Fields("pcode").Value
                mytable3.Seek("=", Idel)
                If mytable3.NoMatch <> True Then
                    Ser = mytable3.Fields("pname").Value.ToString.Trim & "    "
                Else
                    Ser = " "
                End If
                Ser = Ser & Format(CDate(mytable88.Fields("sdate").Value), "MMM.yyyy") & "  "
                Ser = Ser & mytable88.Fields("sno").Value.ToString.Trim
                mytable88.MoveNext()
            Loop
        End If
        If mytable3.RecordCount > 0 Then mytable3.MoveFirst()
        Form14.Combo1.Items.Clear()
        If mytable3.RecordCount > 0 Then
            Do While mytable3.EOF <> True
                ' Only parties with accounttype 1 are offered. Each entry reads "pname   pcode"
                ' with the code last, so SharingAdd and SharingCheck can parse it.
                If mytable3.Fields("accounttype").Value = 1 Then
                    Mysubname = ""
                    Mysubname = Mysubname + mytable3.Fields("pname").Value
                    Mysubname = Mysubname & "   " & mytable3.Fields("pcode").Value.ToString.Trim
                    Form14.Combo1.Items.Add(Mysubname)
                End If
                mytable3.MoveNext()
            Loop
        End If
        Mysubname = Nothing
        Ser = Nothing
        Idel = 0
    End Sub
    ''' <summary>
    ''' Empties the entry fields for a fresh division; Text4 and Text5 keep their values.
    ''' </summary>
    Sub SharingClear(ByVal Form14 As Form14)
        On Error Resume Next
        Form14.Text3.Text = ""
        Form14.Combo1.Text = ""
        Form14.Text2.Text = ""
        Form14.Combo2.Text = ""
        Form14.List1.Items.Clear()
        Form14.List2.Items.Clear()
    End Sub
    ''' <summary>
    ''' Works like SharingClear but keeps the party selection and Combo2, so the party stays chosen
    ''' while the totals and both lists are emptied.
    ''' </summary>
    Sub SharingClearPrevious(ByVal Form14 As Form14)
        On Error Resume Next
        Form14.Text3.Text = ""
        Form14.Text2.Text = ""
        Form14.List1.Items.Clear()
        Form14.List2.Items.Clear()
    End Sub
    ''' <summary>
    ''' Loads the division whose number is the trailing token of Text4 and sets the save mode. Items
    ''' are appended to List1 and List2 without clearing them, so the lists must already be empty or
    ''' the old and new entries mix.
    ''' </summary>
    Sub ShareRead(ByVal Form14 As Form14)
        On Error Resume Next
        Dim Mytable8 As Dao.Recordset
        Dim Serno As Integer
        Dim Ch As Integer, Snod As Integer, Snp As String = String.Empty, Snp1 As String = String.Empty, strsql1 As String = String.Empty
        ' Setting 7092 first makes SharingCheck test Combo3; it is changed below when no detail
        ' rows exist.
        Menu14 = 7092
        mytable88.Index = "partyshare1"
        mytable32.Index = "msr1"
        mytable3.Index = "party1"
        Snp = Form14.Text4.Text.Trim
        Ch = Snp.LastIndexOf(" ") + 1
        Snod = Val(Snp.Substring(Ch))
        Serno = Val(Snod)
        mytable88.Seek("=", Serno)
        If mytable88.NoMatch <> True Then
            If IsDBNull(mytable88.Fields("sdate").Value) <> True Then
                Form14.Text5.Text = mytable88.Fields("sdate").Value
            Else
                Form14.Text5.Text = ""
            End If
            mytable3.Seek("=", mytable88.Fields("pcode").Value)
            If mytable3.NoMatch <> True Then
                ' The text is rebuilt as "pname   pcode" so the parsers find the code. When the
                ' party is missing, the raw code alone is shown, which also parses because it has
                ' no space.
                Form14.Combo1.Text = mytable3.Fields("pname").Value.ToString & "   " & Val(mytable3.Fields("pcode").Value.ToString)
            Else
                Form14.Combo1.Text = mytable88.Fields("pcode").Value
            End If
            Form14.Text3.Text = mytable88.Fields("totalper").Value.ToString
            Form14.Text2.Text = mytable88.Fields("noitem").Value
            strsql1 = "select partysharedetail.* from partysharedetail where sno = " & Val(Serno)
            Mytable8 = Db.OpenRecordset(strsql1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Mytable8.RecordCount > 0 Then
                Mytable8.MoveFirst()
                Do While Mytable8.EOF <> True
                    mytable32.Seek("=", Mytable8.Fields("msrno").Value)
                    If mytable32.NoMatch <> True Then
                        ' Each detail row adds one item to both lists together, which keeps the
                        ' index pairing that SharingAdd relies on. An msr not found in mytable32
                        ' shows its raw msrno.
                        Form14.List1.Items.Add(mytable32.Fields("msrname").Value & "   " & Val(mytable32.Fields("msrno").Value.ToString))
                    Else
                        Form14.List1.Items.Add(Mytable8.Fields("msrno").Value)
                    End If
                    Form14.List2.Items.Add(Mytable8.Fields("msrper").Value)
                    Mytable8.MoveNext()
                Loop
                Mytable8.Close()
            End If
        End If
        ' The mode comes from a fresh query of the detail rows. Any row gives Modify; none gives
        ' Accept with Menu14 7091. A division number that is not yet stored finds no header and no
        ' details, so it ends in Accept mode.
        Snp1 = "select partysharedetail.* from partysharedetail where sno = " & Val(Serno)
        Mytable8 = Db.OpenRecordset(Snp1, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Mytable8.RecordCount > 0 Then
            Form14.Command2.Text = "&Modify"
        Else
            Menu14 = 7091
            Form14.Command2.Text = "&Accept"
        End If
        Mytable8 = Nothing
        Serno = 0
        Snod = 0
        Ch = 0
        Snp = Nothing
        strsql1 = Nothing
        Snp1 = Nothing
    End Sub
    ''' <summary>
    ''' Merges a stored division, chosen from Combo4, into the current form. Totals are added rather
    ''' than replaced: Text3 "40" plus a stored totalper of 60 gives 100, and Text2's item count
    ''' grows the same way, while the detail rows are appended to both lists.
    ''' </summary>
    Sub ShareReadPrevious(ByVal Form14 As Form14)
        On Error Resume Next
        Dim Mytable8 As Dao.Recordset
        Dim Serno As Integer
        Dim Ch As Integer, Snod As Integer, Ssno As String = String.Empty, Snp As String = String.Empty
        mytable88.Index = "partyshare1"
        mytable32.Index = "msr1"
        mytable3.Index = "party1"
        Ssno = Form14.Combo4.Text
        ' The sno is the last token of the Combo4 entry built by SharingLoad.
        Ch = Ssno.LastIndexOf(" ") + 1
        Snod = Val(Ssno.Substring(Ch))
        Serno = Val(Snod)
        mytable88.Seek("=", Serno)
        If mytable88.NoMatch <> True Then
            Form14.Text3.Text = Val(Form14.Text3.Text) + (mytable88.Fields("totalper").Value)
            Form14.Text2.Text = Val(Form14.Text2.Text) + (mytable88.Fields("noitem").Value)
            Snp = "select partysharedetail.* from partysharedetail where sno = " & Val(Serno)
            Mytable8 = Db.OpenRecordset(Snp, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Mytable8.RecordCount > 0 Then
                Mytable8.MoveFirst()
                Do While Mytable8.EOF <> True
                    mytable32.Seek("=", Mytable8.Fields("msrno").Value)
                    If mytable32.NoMatch <> True Then
                        Form14.List1.Items.Add(mytable32.Fields("msrname").Value.ToString & "   " & Val(mytable32.Fields("msrno").Value.ToString))
                    Else
                        Form14.List1.Items.Add(Mytable8.Fields("msrno").Value)
                    End If
                    Form14.List2.Items.Add(Mytable8.Fields("msrper").Value)
                    Mytable8.MoveNext()
                Loop
            End If
        Else
            ' An unmatched number changes nothing on the form.
            MsgBox("Invalid Party Division Number")
        End If
        Mytable8 = Nothing
        Serno = 0
        Snod = 0
        Ch = 0
        Ssno = Nothing
        Snp = Nothing
    End Sub
End Module
