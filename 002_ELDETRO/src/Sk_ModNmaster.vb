' Keeps a master list of reusable narration texts, each tied to a form name and control name, and
' lets the user pick one into a control or add, edit, delete and undo edits of entries.
' NMasterCall handles the key press: F2 fills the grid on the default Sk_FrmNmaster instance
' through SK_NmasterGrid or SK_GetNarration, shows it modally and splices the chosen row into the
' control, while Insert saves the control text through SK_Savenmasterdetail. The edit routines
' share Mrow, Mcol and Pdetail: EditNmasterNDetail records the grid cell and lays Text2 over it,
' the up and down routines move that cell, and UpdateNmasterNDetail writes or deletes using
' Pdetail as the old text. Edits leave registry entries through SaveSetting, which
' SK_NM_UndoNmasteredit reads back and DeleteNmasterNDetail removes. Every routine runs under On
' Error Resume Next, so a failing statement is skipped and the following ones still run.
Imports ADODB
Imports pmsCommonNet4v2.PmsUtl
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Sk_ModNMaster

    ''' <summary>
    ''' Grid column and row of the cell being edited, set when editing, deleting or undoing starts
    ''' and moved by the up and down routines; later calls rely on them still pointing at that cell.
    ''' </summary>
    Public Mcol As Integer
    Public Mrow As Integer
    Public NDsno
    ''' <summary>
    ''' Text of the edited cell before the change; UpdateNmasterNDetail finds the database record by
    ''' matching this text, so it must be set before that routine is called.
    ''' </summary>
    Public Pdetail As String = String.Empty


    ''' <summary>
    ''' Writes an audit entry through WriteUserlog_Thread under the "MASTERCREATION" tag, with
    ''' "Description " put before ActionName. RecNo carries the narration text, and callers here
    ''' pass EntryMode 1 for entry, 2 for edit and 3 for delete.
    ''' </summary>
    Private Sub WriteNMasterUserlog(ByVal ActionName As String, ByVal RecNo As Object,
                              ByVal EntryMode As Integer,
                              Optional ByVal FrmName As Object = "",
                              Optional ByVal CtlName As Object = "")

        On Error Resume Next

        ' Convert.ToString turns Nothing into an empty string, so a null or blank text ends the
        ' call below and nothing is logged.
        Dim strRecNo As String = Convert.ToString(RecNo).Trim

        If strRecNo = "" Then
            Exit Sub
        End If

        WriteUserlog_Thread("Description " & ActionName, strRecNo, "MASTERCREATION",
                            Convert.ToString(FrmName).Trim, Convert.ToString(CtlName).Trim, "", "", "", Nothing, EntryMode, 0)

    End Sub

    'FOR NEW NARRATION MASTER NUMBERING 

    Public Function SK_Newnmastersno(Optional ByVal tableName As String = "Nmaster") As Integer

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        ' The next serial is the highest numeric sno at or below 50000, plus one; rows numbered
        ' above 50000 do not affect it. With an empty table MAX gives null, the Integer assignment
        ' fails and is skipped, vl stays 0 and the function returns 1.
        SqlStr = "Select max(val(sno)) as vl From " & tableName & " WHERE val(sno) <=50000"
        Dim lngTemp As Integer
        Dim Adp1 As OleDb.OleDbDataAdapter
        Dim tbl As DataTable

        Dim vl As Integer = 0

        tbl = New DataTable
        Adp1 = New OleDb.OleDbDataAdapter
        Adp1 = New OleDb.OleDbDataAdapter(SqlStr, ADOStrcnn)
        Adp1.Fill(tbl)
        If tbl.Rows.Count > 0 Then
            vl = tbl.Rows(0)("vl")
        End If

        Adp1.Dispose()
        tbl.Dispose()
        lngTemp = vl

        ' Example: a highest sno of 120 gives 121, and no usable maximum gives 1.
        If (lngTemp > 0) Then
            lngTemp = lngTemp + 1
        Else : lngTemp = 1
        End If

        Return lngTemp

    End Function

    ''' <summary>
    ''' Lists NDetail values into the picker grid. The modifier on the key press chooses the filter:
    ''' Alt lists every record, Ctrl lists those of the calling form, and no modifier lists those of
    ''' the calling form and control. All three lists are ordered by NDetail.
    ''' </summary>
    Public Function SK_NmasterGrid(ByVal E As KeyEventArgs,
                                   ByVal P_Frmname As String,
                                   ByVal P_Ctlname As String) As Long

        On Error Resume Next
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Frm.Label1.Text = ""

        ' Turns sorting off and cuts the grid back to one header row and one empty data row, so no
        ' earlier list is left over. An empty result therefore leaves that single blank row.
        Frm.MSHFlexGrid1.Sort = 0
        Frm.MSHFlexGrid1.Rows = 2
        Frm.MSHFlexGrid1.Cols = 1
        Frm.MSHFlexGrid1.FixedRows = 1

        Dim rs1 As Recordset
        Dim sql As String = String.Empty,
            sQurey1 As String = String.Empty,
            sQurey2 As String = String.Empty

        rs1 = New Recordset

        If E.Alt = True Then
            sql = "Select Ndetail From NMaster order by Ndetail"
            rs1.Open(sql, G_Con, CursorTypeEnum.adOpenDynamic)
            If rs1.EOF = False Then
                ' Binding the recordset loads its rows into the grid. It is done only when there
                ' is at least one row.
                Frm.MSHFlexGrid1.Recordset = rs1
            End If
            If rs1 IsNot Nothing Then rs1.Close()
        Else
            If E.Control = True Then
                sQurey1 = "Select Ndetail From NMaster Where FName = '" & P_Frmname & "' order by Ndetail"
                rs1.Open(sQurey1, G_Con, CursorTypeEnum.adOpenDynamic)
                If rs1.EOF = False Then
                    Frm.MSHFlexGrid1.Recordset = rs1
                End If
                If rs1 IsNot Nothing Then rs1.Close()
            Else
                sQurey2 = "Select Ndetail From NMaster Where FName = '" & P_Frmname & "' and LName = '" & P_Ctlname & "' order by Ndetail"
                rs1.Open(sQurey2, G_Con, CursorTypeEnum.adOpenDynamic)
                If rs1.EOF = False Then
                    Frm.MSHFlexGrid1.Recordset = rs1
                End If
                If rs1 IsNot Nothing Then rs1.Close()
            End If
        End If

        ' The header text is set after binding because loading the recordset replaces row 0. Sort
        ' = 1 then sorts the rows again, and the current cell is highlighted lime.
        Frm.MSHFlexGrid1.ColWidth(0) = 8300
        Frm.MSHFlexGrid1.TextMatrix(0, 0) = "N. Detail"
        Frm.MSHFlexGrid1.ColAlignment(0) = 1
        Frm.MSHFlexGrid1.FixedRows() = 1
        Frm.MSHFlexGrid1.FixedCols() = 0
        Frm.MSHFlexGrid1.Sort = 1
        Frm.MSHFlexGrid1.Focus()
        Frm.MSHFlexGrid1.CellBackColor = Color.Lime
        rs1 = Nothing
        sql = Nothing
        sQurey1 = Nothing
        sQurey2 = Nothing
        Frm = Nothing


    End Function

    ''' <summary>
    ''' Removes the last character from the search text shown in Label1, like a backspace, and trims
    ''' what is left; for example "ABC" becomes "AB". Empty text is left unchanged.
    ''' </summary>
    Public Sub SetnmastersearchText()

        On Error Resume Next

        Dim tlen1 As Integer
        Dim tlen2 As Integer

        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        tlen1 = Frm.Label1.Text.Trim.Length

        If tlen1 > 0 Then


            tlen2 = tlen1 - 1
            Frm.Label1.Text = VB.Left(Frm.Label1.Text, tlen2).Trim

        End If
        Frm = Nothing
        tlen1 = Nothing
        tlen2 = Nothing


    End Sub

    Public Function NMasterCall(ByVal E As KeyEventArgs,
                             ByVal P_Frm As Form,
                             ByVal P_Ctl As Control,
                             ByVal P_Cnn As ADODB.Connection,
                             Optional ByVal P_St As Integer = 0,
                             Optional ByVal P_Sl As Long = 0L,
                             Optional ByVal P_Fld As String = "",
                             Optional ByVal P_Tbl As String = "",
                             Optional ByVal P_Sql As String = "") As Long

        On Error Resume Next


        Dim strCaption As String = String.Empty,
            strMtxt As String = String.Empty

        Dim str2 As String = String.Empty,
            stx1 As String = String.Empty,
            stx2 As String = String.Empty,
            stx3 As String = String.Empty,
            stx4 As String = String.Empty

        strMtxt = ""
        strCaption = ""

        Dim tlen1, tlen2, tlen3, tlen4, rws As Integer

        ' F2 opens the picker dialog. Shift+F2 ticks Check1 and lists values from P_Tbl and P_Fld,
        ' or from P_Sql, through SK_GetNarration. Without Shift, the master list for this form and
        ' control is shown, with their names stored in Label11 and Label12 for the dialog to use.
        If E.KeyCode = Keys.F2 Then

            stx1 = P_Frm.Name
            stx2 = P_Ctl.Name
            Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
            strCaption = P_Ctl.Text

            If E.Shift = True Then
                Frm.Check1.Checked = True
                SK_GetNarration(P_Tbl, P_Fld, P_Cnn, P_Sql)
            Else
                Frm.Label11.Text = P_Frm.Name
                Frm.Label12.Text = P_Ctl.Name
                SK_NmasterGrid(E, P_Frm.Name, P_Ctl.Name)
            End If

            SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, strCaption, 0, 0)
            ' ShowDialog blocks until the dialog closes. Afterwards a numeric value above zero in
            ' its TextBox1 means a row was chosen, and the grid's current row supplies the text.
            Frm.ShowDialog()
            Frm = Nothing

            If Val(Sk_FrmNmaster.TextBox1.Text) > 0 Then

                rws = Sk_FrmNmaster.MSHFlexGrid1.Row

                stx4 = Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(rws, 0)
                Sk_FrmNmaster.Close()

                If stx4.Trim <> "" Then

                    ' Splices the chosen text into the control: the first P_St characters are
                    ' kept, P_Sl characters after them are dropped, and the tail is kept. Example:
                    ' "ABCDEF" with P_St 2, P_Sl 2 and choice "xy" gives strMtxt "AB", tlen4
                    ' 6-4=2, tail "EF", result "ABxyEF". With both set to 0 the choice goes before
                    ' the whole text.
                    strCaption = P_Ctl.Text
                    tlen1 = strCaption.Trim.Length
                    strMtxt = VB.Left(strCaption, P_St)
                    tlen2 = strMtxt.Length
                    tlen3 = tlen2 + P_Sl
                    tlen4 = tlen1 - tlen3
                    ' A negative tail length, when start plus length passes the end, is clamped to
                    ' 0 so nothing after the choice is kept.
                    If tlen4 < 0 Then
                        tlen4 = 0
                    End If
                    stx3 = VB.Right(strCaption, tlen4)
                    P_Ctl.Text = strMtxt & stx4 & stx3

                End If

            End If

        ElseIf E.KeyCode = Keys.Insert Then

            ' Insert saves the whole control text when P_Sl is 0. Otherwise it saves the P_Sl
            ' characters starting at 1-based position P_St. Blank text saves nothing.
            If P_Ctl.Text.Trim <> "" Then

                If P_Sl = 0 Then
                    str2 = P_Ctl.Text
                Else
                    str2 = Mid(P_Ctl.Text, P_St, P_Sl)
                End If

                SK_Savenmasterdetail(P_Frm.Name, P_Ctl.Name, str2.Trim)

            End If

        End If

        ' For a TextBox the caret is placed after the last character, and in every case focus goes
        ' back to the calling control.
        If TypeOf (P_Ctl) Is TextBox Then
            Dim t As New TextBox
            t = P_Ctl
            t.Select(t.Text.Length, 1)
        End If

        P_Ctl.Focus()

        strCaption = Nothing
        strMtxt = Nothing
        stx1 = Nothing
        stx2 = Nothing
        str2 = Nothing
        stx3 = Nothing
        tlen1 = Nothing
        tlen2 = Nothing
        tlen3 = Nothing
        tlen4 = Nothing
        rws = Nothing
        stx4 = Nothing

    End Function

    '' For search nmaster decription
    Public Function SK_Resetgridtext1(ByVal Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                   ByVal Tx As String) As Long

        On Error Resume Next

        ' Looks in column 0 for the first data row whose text starts with Tx, ignoring case. That
        ' row is scrolled to the top, selected and highlighted lime. For example, Tx "pa" matches
        ' "Paid cash" because Left gives "Pa".
        Dim ar, ac, ta, al As Integer
        Dim bar, baa, bal As String

        bar = String.Empty
        baa = String.Empty
        bal = String.Empty

        ' The lime highlight on the current cell is cleared first, so at most one highlighted cell
        ' remains after a match.
        Tgt.CellBackColor = Tgt.BackColor
        ar = Tgt.Rows
        ac = 0

        ' Rows 1 to Rows-2 are checked; with 5 rows (a header and four data rows) that is rows 1
        ' to 3. The loop stops at the first match.
        For al = 1 To ar - 2

            ta = Tx.Trim.Length
            bal = Tgt.TextMatrix(al, ac)
            bar = Tx
            baa = VB.Left(bal, ta)

            If bar.ToUpper = baa.ToUpper Then
                Tgt.TopRow = al
                Tgt.Row = al
                Tgt.Col = ac
                Tgt.CellBackColor = Color.Lime
                Exit For
            End If
        Next

        ar = Nothing
        ac = Nothing
        ta = Nothing
        al = Nothing
        bar = Nothing
        baa = Nothing
        bal = Nothing


    End Function

    Public Function SK_Savenmasterdetail(ByVal P_Fname As String, ByVal P_Ctname As String,
                                 ByVal P_Stx As String) As Long

        On Error Resume Next

        Dim MSG1 As MsgBoxResult, a As Integer, b As Integer,
            SQRY1 As String = String.Empty,
            STR7 As String = String.Empty
        ' Saves P_Stx as a new master entry for the given form and control after a Yes/No
        ' confirmation. Blank text only shows a message. Text over 80 trimmed characters goes to
        ' NmasterLong; shorter text goes to Nmaster.
        MSG1 = MsgBox("Save To Word Master ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

        If MSG1 = MsgBoxResult.Yes Then

            If P_Stx.Trim = "" Then
                MsgBox("Please Enter Ndetail ??? ", vbInformation)
            Else


                ' Long text asks a second time. A result of 2 from the custom box ends the call
                ' with nothing saved.
                If P_Stx.Trim.Length > 80 Then
                    Dim result As Short
                    Dim strMsg1 As String

                    strMsg1 = "Text have more than 80 Characters ???" & vbCrLf & "No. Of Characters Entered : " & P_Stx.Trim.Length.ToString & ". To Get this Word Master use Ctrl+Shift+F2. Do you want to Save ???."
                    Dim strTitle As String

                    strTitle = " &Ok,&Cancel"

                    result = ShowCustomeMsgBoxJK(strMsg1, strTitle, "Are You Sure.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)

                    If result = 2 Then Exit Function

                    Dim rs1 As Recordset
                    rs1 = New Recordset

                    ' In NmasterLong, Ndetail holds the character count as text and NdetailLong
                    ' holds the full text, so the duplicate lookup compares Ndetail with the
                    ' count.
                    SQRY1 = "Select * from NmasterLong Where Ltrim(Rtrim(NDetail)) = '" & P_Stx.Trim.Length & "' and FName = '" & P_Fname & "' and LName = '" & P_Ctname & "'"
                    rs1.Open(SQRY1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                    b = rs1.RecordCount
                    If b = 0 Then
                        ' The serial comes from NmasterLong's own maximum, so the two tables are
                        ' numbered separately.
                        a = SK_Newnmastersno("NmasterLong")

                        ' AddNew followed by Update on the static, pessimistically locked
                        ' recordset inserts the row. It then logs an entry with mode 1.
                        rs1.AddNew()
                        rs1.Fields("Sno").Value = a
                        rs1.Fields("Ndetail").Value = P_Stx.Trim.Length.ToString
                        rs1.Fields("NdetailLong").Value = P_Stx
                        rs1.Fields("Fname").Value = P_Fname
                        rs1.Fields("Lname").Value = P_Ctname
                        rs1.Update()

                        STR7 = "Nmaster" & a
                        WriteNMasterUserlog("Entry", P_Stx, 1, P_Fname, P_Ctname)
                    Else
                        MsgBox("Duplicate Ndetail Not Allowed ???", MsgBoxStyle.Information)
                    End If

                    If rs1 IsNot Nothing Then rs1.Close()
                    rs1 = Nothing

                Else

                    Dim rs2 As Recordset
                    rs2 = New Recordset

                    ' Single quotes in the text are doubled for the SQL literal, so O'Neil is sent
                    ' as O''Neil. A record with the same trimmed text for the same form and
                    ' control counts as a duplicate and is not added.
                    SQRY1 = "Select * from Nmaster Where Ltrim(Rtrim(NDetail)) = '" & P_Stx.Replace("'", "''") & "' and FName = '" & P_Fname & "' and LName = '" & P_Ctname & "'"
                    rs2.Open(SQRY1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                    b = rs2.RecordCount
                    If b = "0" Then
                        a = SK_Newnmastersno("Nmaster")

                        rs2.AddNew()
                        rs2.Fields("Sno").Value = a
                        rs2.Fields("Ndetail").Value = P_Stx
                        rs2.Fields("Fname").Value = P_Fname
                        rs2.Fields("Lname").Value = P_Ctname
                        rs2.Update()

                        STR7 = "Nmaster" & a
                        WriteNMasterUserlog("Entry", P_Stx, 1, P_Fname, P_Ctname)
                    Else
                        MsgBox("Duplicate Ndetail Not Allowed ???", MsgBoxStyle.Information)
                    End If

                    If rs2 IsNot Nothing Then rs2.Close()
                    rs2 = Nothing

                End If
            End If
        End If

        MSG1 = Nothing
        a = Nothing
        b = Nothing
        STR7 = Nothing
        MSG1 = Nothing
        SQRY1 = Nothing

    End Function

    Public Sub EditNmasterNDetail()

        On Error Resume Next

        ' Starts editing in place. The selected cell is stored in Mrow and Mcol, its text in
        ' Pdetail, and Text2 is laid over the cell holding the same text.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Mcol = Frm.MSHFlexGrid1.Col
        Mrow = Frm.MSHFlexGrid1.Row
        Pdetail = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)


        Frm.Text2.Visible = True

        ' Grid cell positions are in twips and are converted to pixels for the text box, with
        ' small offsets of 100 and 40 twips inside the cell.
        Frm.Text2.Top = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellTop + 100)
        Frm.Text2.Left = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellLeft + 40)
        Frm.Text2.Height = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellHeight)
        Frm.Text2.Width = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellWidth)
        Frm.Text2.Text = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)

        Frm.Text2.Visible = True
        Frm.Text2.Focus()
        Frm = Nothing

    End Sub

    Public Sub UpdateNmasterNDetail()

        On Error Resume Next

        Dim msg1 As MsgBoxResult, Tp As Integer, Tr As Integer, ch As String, Tt As Integer,
            i As Integer, Tfld1 As String, Tfld2 As String

        ch = String.Empty
        Tfld1 = String.Empty
        Tfld2 = String.Empty

        ' Applies the in-place edit. Empty Text2 means delete the record whose trimmed NDetail
        ' equals Pdetail, after a confirmation. Otherwise the record gets the Text2 text, which
        ' may be at most 80 trimmed characters. The lookup uses NDetail only, so the delete or
        ' update acts on the first record returned for that text.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Dim rs As Recordset
        Dim Tstr As String = String.Empty
        Dim stx1 As String = String.Empty
        Dim Tlen As Integer
        rs = New Recordset

        If Frm.Text2.Text = "" Then
            msg1 = MsgBox("Would You Like To Delete ???" & Chr(13) & "Ndetail : " & Pdetail & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If msg1 = MsgBoxResult.Yes Then
                Tstr = "Select * From NMaster Where ltrim(rtrim(NDetail)) = '" & Pdetail.Trim.Replace("'", "''") & "'"
                rs.Open(Tstr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Tp = rs.RecordCount
                If Tp > 0 Then

                    If IsDBNull(rs.Fields("Fname").Value) Then
                        Tfld1 = ""
                    Else
                        Tfld1 = rs.Fields("Fname").Value
                    End If

                    If IsDBNull(rs.Fields("Lname").Value) Then
                        Tfld2 = ""
                    Else
                        Tfld2 = rs.Fields("Lname").Value
                    End If

                    rs.Delete()

                    WriteNMasterUserlog("Delete", Pdetail, 3, Tfld1, Tfld2)

                    ' Removes the deleted row from the grid by copying each following row up one
                    ' place and then dropping the last row. Example: Rows 5 and Mrow 2 copy row 3
                    ' into 2 and row 4 into 3, then Rows becomes 4.
                    Tt = Frm.MSHFlexGrid1.Rows()

                    i = Mrow
                    Do While i <> Tt - 1
                        Frm.MSHFlexGrid1.TextMatrix(i, 0) = Frm.MSHFlexGrid1.TextMatrix(i + 1, 0)
                        i = i + 1
                    Loop

                    Frm.MSHFlexGrid1.Rows = Tt - 1
                    Frm.Text2.Visible = False
                    Frm.MSHFlexGrid1.Col = Mcol
                    Frm.MSHFlexGrid1.Row = Mrow
                    ' The old cell loses its highlight and the highlight moves to the first data
                    ' row.
                    Frm.MSHFlexGrid1.CellBackColor = Frm.MSHFlexGrid1.BackColor
                    Frm.MSHFlexGrid1.Focus()
                    Frm.MSHFlexGrid1.Col = 0
                    Frm.MSHFlexGrid1.Row = 1
                    Frm.MSHFlexGrid1.CellBackColor = Color.Lime
                End If
                If rs IsNot Nothing Then rs.Close()
            End If
        Else
            Tlen = Frm.Text2.Text.Trim.Length

            ' The same 80-character limit as when saving. Longer text keeps Text2 open with focus
            ' so it can be shortened.
            If Val(Tlen) > 80 Then

                MsgBox("Ndetail Cannot be more than 80 Characters" & VB.Chr(13) & VB.Chr(10) & "No. Of Characters Entered : " & Tlen & "" + "")
                Frm.Text2.Focus()

            Else

                Tstr = "Select * From NMaster Where ltrim(rtrim(NDetail)) = '" & Pdetail.Trim.Replace("'", "''") & "'"
                rs.Open(Tstr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Tp = rs.RecordCount
                If Tp > 0 Then

                    If IsDBNull(rs.Fields("Fname").Value) Then
                        Tfld1 = ""
                    Else
                        Tfld1 = rs.Fields("Fname").Value
                    End If

                    ' Lname goes through Convert.ToString because it may be null. Tlen is then
                    ' reused to hold Val of Lname for the registry keys below.
                    Tfld2 = Convert.ToString(rs.Fields("Lname").Value)

                    Tlen = Val(Tfld2)

                    rs.Fields("Ndetail").Value = Frm.Text2.Text
                    rs.UpdateBatch(AffectEnum.adAffectCurrent)
                    rs.UpdateBatch(AffectEnum.adAffectCurrent)

                    stx1 = "Previous" & Mrow & Tfld1 & Tlen
                    Tr = "Now" & Mrow & Tfld1 & Tlen
                    ch = "Row" & Mrow & Tfld1 & Tlen

                    ' Under the NMasterdetail registry key, the Saved section marks this row as
                    ' edited. The NMEdit section keeps the old text, from Pdetail, and the new
                    ' text, so the undo routine can restore the old value.
                    SaveSetting("NMasterdetail", "Saved", ch, "Yes")
                    SaveSetting("NMasterdetail", "NMEdit", stx1, Pdetail)
                    SaveSetting("NMasterdetail", "NMEdit", Tr, Frm.Text2.Text)

                    WriteNMasterUserlog("Edit", Frm.Text2.Text, 2, Tfld1, Tfld2)

                    ' The grid cell is updated in place instead of reloading the list, and the
                    ' editor is hidden.
                    Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol) = Frm.Text2.Text
                    Frm.Text2.Visible = False

                    Frm.MSHFlexGrid1.Focus()
                    Frm.MSHFlexGrid1.Col = Mcol
                    Frm.MSHFlexGrid1.Row = Mrow

                End If
                If rs IsNot Nothing Then rs.Close()
            End If
        End If

        Frm = Nothing
        msg1 = Nothing
        Tp = Nothing
        Tr = Nothing
        ch = Nothing
        Tt = Nothing
        i = Nothing
        Tstr = Nothing
        Tfld1 = Nothing
        Tfld2 = Nothing
        stx1 = Nothing
        Tlen = Nothing

    End Sub

    Public Sub CancelupdateNmasterNDetail()

        On Error Resume Next

        ' Leaves the edit without saving: Text2 is hidden and the grid cell at Mrow and Mcol gets
        ' focus again.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster

        Frm.Text2.Visible = False

        Frm.MSHFlexGrid1.Focus()
        Frm.MSHFlexGrid1.Col = Mcol
        Frm.MSHFlexGrid1.Row = Mrow
        Frm = Nothing

    End Sub
    Public Sub EditdownNmasterNdetail()

        On Error Resume Next


        ' Moves the editor to the next row, unless Mrow is already the last row, Rows-1. Example:
        ' with 4 rows the editable rows are 1 to 3, so at row 3 nothing happens. Text typed for
        ' the previous row is replaced without being saved here.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Dim ttt As Integer

        ttt = Frm.MSHFlexGrid1.Rows()

        If Not Mrow >= (ttt - 1) Then


            Frm.MSHFlexGrid1.Col = Mcol
            Frm.MSHFlexGrid1.Row = Mrow
            ' The highlight moves from the old cell to the new one, and Pdetail takes the new
            ' row's text so a later update finds the right record.
            Frm.MSHFlexGrid1.CellBackColor = Frm.MSHFlexGrid1.BackColor

            Mcol = Mcol
            Mrow = Mrow + 1
            Pdetail = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)
            Frm.MSHFlexGrid1.Col = Mcol
            Frm.MSHFlexGrid1.Row = Mrow
            Frm.MSHFlexGrid1.CellBackColor = Color.Lime

            Frm.Text2.Top = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellTop + 100)
            Frm.Text2.Left = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellLeft + 40)
            Frm.Text2.Height = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellHeight)
            Frm.Text2.Width = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellWidth)
            Frm.Text2.Text = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)

            Frm.MSHFlexGrid1.Focus()
            Frm.Text2.Focus()

        End If

        Frm = Nothing
        ttt = Nothing

    End Sub

    Public Sub EditUpNmasterNdetail()

        On Error Resume Next


        ' Moves the editor to the previous row. It stops at row 1, so the fixed header row 0 is
        ' never edited.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster

        If Not Mrow <= 1 Then

            Frm.MSHFlexGrid1.Col = Mcol
            Frm.MSHFlexGrid1.Row = Mrow
            Frm.MSHFlexGrid1.CellBackColor = Frm.MSHFlexGrid1.BackColor

            Mcol = Mcol
            Mrow = Mrow - 1

            Pdetail = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)
            Frm.MSHFlexGrid1.Col = Mcol
            Frm.MSHFlexGrid1.Row = Mrow
            Frm.MSHFlexGrid1.CellBackColor = Color.Lime

            Frm.Text2.Top = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellTop + 100)
            Frm.Text2.Left = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellLeft + 40)
            Frm.Text2.Height = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellHeight)
            Frm.Text2.Width = VB6.TwipsToPixelsX(Frm.MSHFlexGrid1.CellWidth)
            Frm.Text2.Text = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)

            Frm.MSHFlexGrid1.Focus()
            Frm.Text2.Focus()

        End If

        Frm = Nothing

    End Sub

    Public Sub DeleteNmasterNDetail()

        On Error Resume Next

        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster

        Dim c28 As String = String.Empty,
        c38 As String = String.Empty,
        str2 As String = String.Empty,
        Tstr1 = String.Empty,
        Tstr2 = String.Empty,
        Tfld1 = String.Empty,
        Tfld2 = String.Empty,
        Dts = String.Empty

        c28 = ""
        c38 = ""
        ' The selected cell's text is read into Cs and used to find the record's Fname and Lname,
        ' which form the registry keys for this row. Cs is later reused for the message box
        ' result.
        Mrow = Frm.MSHFlexGrid1.Row
        Mcol = Frm.MSHFlexGrid1.Col
        Dim Cs As Object
        Cs = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)

        Dim SQRY As String = String.Empty,
            str1 As String = String.Empty

        Dim rs As Recordset
        rs = New Recordset
        str1 = "Select * From NMaster Where ltrim(rtrim(NDetail)) = '" & Replace(Cs.trim, "'", "''") & "'"
        rs.Open(str1, G_Con, CursorTypeEnum.adOpenStatic)
        Dim pr As Integer = rs.RecordCount
        If pr > 0 Then
            If IsDBNull(rs.Fields("Fname").Value) Then
                c28 = ""
            Else
                c28 = rs.Fields("Fname").Value
            End If
            If IsDBNull(rs.Fields("Lname").Value) Then
                c38 = ""
            Else
                c38 = rs.Fields("Lname").Value
            End If
        End If

        If rs IsNot Nothing Then rs.Close()

        Tstr1 = "Previous" & Mrow & c28 & c38
        Tstr2 = "Now" & Mrow & c28 & c38
        Tfld1 = "Row" & Mrow & c28 & c38
        Tfld2 = GetSetting("NMasterdetail", "Saved", Tfld1, "No")

        ' Any saved undo entries for this row are removed before the delete confirmation is asked.
        If Tfld2 = "Yes" Then
            DeleteSetting("NMasterdetail", "Saved", Tfld1)
            DeleteSetting("NMasterdetail", "NMEdit", Tstr1)
            DeleteSetting("NMasterdetail", "NMEdit", Tstr2)
        End If

        Dim Tr As Integer = Frm.MSHFlexGrid1.Row
        Dts = Frm.MSHFlexGrid1.Rows()

        ' Row 0 is the header, so only data rows can be deleted.
        If Tr > 0 Then

            Cs = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            If Cs = MsgBoxResult.Yes Then

                str2 = Frm.MSHFlexGrid1.TextMatrix(Tr, 0)

                SQRY = "Select * From NMaster Where ltrim(rtrim(NDetail)) = '" & str2.Trim.Replace("'", "''") & "'"

                ' The recordset closed above is opened again with pessimistic locking so Delete
                ' can remove the first matching record. The audit log then gets mode 3.
                rs.Open(SQRY, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                pr = rs.RecordCount

                If pr > 0 Then

                    rs.Delete()
                    WriteNMasterUserlog("Delete", str2, 3, c28, c38)

                End If

                If rs IsNot Nothing Then rs.Close()

                Dts = Frm.MSHFlexGrid1.Rows()

                ' The grid row is removed by copying the rows below it up one place and then
                ' cutting the row count by one, as in UpdateNmasterNDetail.
                Do While Tr <> Dts - 1
                    Frm.MSHFlexGrid1.TextMatrix(Tr, 0) = Frm.MSHFlexGrid1.TextMatrix(Tr + 1, 0)
                    Tr = Tr + 1
                Loop

                Frm.MSHFlexGrid1.Rows = Dts - 1
            End If
        End If

        c28 = Nothing
        c38 = Nothing
        Cs = Nothing
        pr = Nothing
        Tstr1 = Nothing
        Tstr2 = Nothing
        Tfld1 = Nothing
        Tfld2 = Nothing
        Tr = Nothing
        str2 = Nothing
        SQRY = Nothing
        str1 = Nothing
        Frm = Nothing

    End Sub

    Public Sub SK_NM_UndoNmasteredit()

        On Error Resume Next

        Dim strDetail As String = String.Empty,
        c28 As String = String.Empty,
        c38 As String = String.Empty,
        Tstr1 = String.Empty,
        Tstr2 = String.Empty,
        Tfld1 = String.Empty,
        Tfld3 = String.Empty,
        Cs As String = String.Empty

        ' Undoes the last saved edit of the selected row. The record's Fname and Lname rebuild the
        ' registry keys, and if the Saved flag is "Yes" the stored new text becomes Pdetail (used
        ' to find the record) and the stored old text goes into Text2.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Mrow = Frm.MSHFlexGrid1.Row
        Mcol = Frm.MSHFlexGrid1.Col
        strDetail = Frm.MSHFlexGrid1.TextMatrix(Mrow, Mcol)

        Dim rs As Recordset
        rs = New Recordset
        Dim pr As Integer

        Cs = "Select * From NMaster Where ltrim(rtrim(NDetail)) = '" & strDetail.Trim.Replace("'", "''") & "'"
        rs.Open(Cs, G_Con, CursorTypeEnum.adOpenStatic)
        pr = rs.RecordCount

        If pr > 0 Then

            If IsDBNull(rs.Fields("Fname").Value) Then
                c28 = ""
            Else
                c28 = rs.Fields("Fname").Value
            End If

            If IsDBNull(rs.Fields("Lname").Value) Then
                c38 = ""
            Else
                c38 = rs.Fields("Lname").Value
            End If

        End If

        If rs IsNot Nothing Then rs.Close()

        Tstr1 = "Previous" & Mrow & c28 & c38
        Tstr2 = "Now" & Mrow & c28 & c38
        Tfld1 = "Row" & Mrow & c28 & c38
        Tfld3 = GetSetting("NMasterdetail", "Saved", Tfld1, "No")

        If Tfld3 = "No" Then
            MsgBox("Not Any Previous Edit Exists For Undo ???", MsgBoxStyle.OkOnly)
        Else
            Pdetail = GetSetting("NMasterdetail", "NMEdit", Tstr2, "")
            Frm.Text2.Text = GetSetting("NMasterdetail", "NMEdit", Tstr1, "")
            ' UpdateNmasterNDetail then writes the old text back, using the Mrow and Mcol set
            ' above. If no old text was stored, Text2 is empty and that routine takes its delete
            ' path, with its confirmation.
            UpdateNmasterNDetail()
        End If

        Frm = Nothing
        strDetail = Nothing
        pr = Nothing
        c28 = Nothing
        c38 = Nothing
        Tstr1 = Nothing
        Tstr2 = Nothing
        Tfld1 = Nothing
        Tfld3 = Nothing
        Cs = Nothing

    End Sub

    Public Function SK_GetNarration(ByVal P_Tbl As String,
                                 ByVal P_Fld As String,
                                 ByVal P_Cnn As ADODB.Connection,
                                 Optional ByVal P_Sql As String = "") As Long

        On Error Resume Next

        Dim Tstr As String = String.Empty
        Dim Tstr1 As String = String.Empty
        Dim Tstr2 As String = String.Empty
        Dim Tstr3 As String = String.Empty
        Dim Tlen As Integer
        Dim DataType
        ' Fills the picker grid from any table and field, or from P_Sql when one is given, using
        ' connection P_Cnn, with the same grid reset and header as SK_NmasterGrid.
        Dim Frm As Sk_FrmNmaster = Sk_FrmNmaster
        Frm.Label1.Text = ""

        Frm.MSHFlexGrid1.Sort = 0
        Frm.MSHFlexGrid1.Rows = 2
        Frm.MSHFlexGrid1.Cols = 1
        Frm.MSHFlexGrid1.FixedRows = 1

        Dim rs1 As Recordset
        rs1 = New Recordset

        If P_Sql.Trim <> "" Then

            rs1.Open(P_Sql, P_Cnn, CursorTypeEnum.adOpenDynamic)

        Else
            ' The whole table is opened only to read the field's ADO type, then closed before the
            ' value query reuses the recordset.
            Tstr3 = "Select * From " & P_Tbl & ""

            rs1.Open(Tstr3, P_Cnn, CursorTypeEnum.adOpenStatic)

            ' Square brackets around the field name are stripped before the Fields lookup.
            ' Example: "[Narr Text]" has length 11, Left 10 gives "[Narr Text", and Right 9 gives
            ' "Narr Text".
            If (Microsoft.VisualBasic.Left(P_Fld, 1)) = "[" Then

                Tlen = P_Fld.Trim.Length
                Tstr = Microsoft.VisualBasic.Left(P_Fld, Tlen - 1)
                Tlen = Tstr.Trim.Length
                Tstr = Microsoft.VisualBasic.Right(Tstr, Tlen - 1)

            Else
                Tstr = P_Fld
            End If

            DataType = rs1.Fields().Item(If(Tstr, "")).Type

            If rs1 IsNot Nothing Then rs1.Close()

            ' A field of ADO type 203 is listed without Distinct, and other types list distinct
            ' values. Null values are left out in both cases, and the list is ordered by the
            ' field.
            If DataType = 203 Then
                Tstr1 = "Select " & P_Fld & " from " & P_Tbl & " Where " & P_Fld & " is not null order By " & P_Fld & ""
                rs1.Open(Tstr1, P_Cnn, CursorTypeEnum.adOpenStatic)
            Else
                Tstr2 = "Select Distinct " & P_Fld & " from " & P_Tbl & " Where " & P_Fld & " is not null order By " & P_Fld & ""
                rs1.Open(Tstr2, P_Cnn, CursorTypeEnum.adOpenDynamic)
            End If

        End If

        If rs1.EOF = False Then
            Frm.MSHFlexGrid1.Recordset = rs1
        End If

        If rs1 IsNot Nothing Then rs1.Close()

        Frm.MSHFlexGrid1.ColWidth(0) = 8300
        Frm.MSHFlexGrid1.TextMatrix(0, 0) = "N. Detail"
        Frm.MSHFlexGrid1.FixedRows() = 1
        Frm.MSHFlexGrid1.FixedCols() = 0
        Frm.MSHFlexGrid1.Sort = 1
        Frm.MSHFlexGrid1.CellBackColor = Color.Lime
        Frm = Nothing
        Tlen = Nothing
        Tstr = Nothing
        DataType = Nothing
        Tstr3 = Nothing
        Tstr1 = Nothing
        Tstr2 = Nothing

    End Function

End Module
