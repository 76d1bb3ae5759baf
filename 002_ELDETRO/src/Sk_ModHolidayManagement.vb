' Drives the holiday management form: meeting reminders tied to account groups and parties,
' per-column message heads, weekly and national holidays with their period, reminder settings,
' per-operator special date reminders, and contact book entries with an optional picture. Loader
' routines query the shared ADO connection pms.G_Con and write rows into the form's MSHFlexGrid
' controls. Keys such as Sno, party code and date sort keys sit in grid columns one twip wide.
' Fill routines check the input boxes in a fixed order, call a Save function that inserts a record
' with the next serial number, and only then append a grid row. Remove routines copy the selected
' row back into the inputs, delete its record by serial number and drop the row, so a removed
' entry can be edited and added again. Most routines resume after errors instead of raising them,
' so a failed statement leaves earlier work in place and execution carries on.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Module Sk_ModHolidayManagement
    ''' <summary>
    ''' ANSI binding used by GetTempDir; the API fills the caller's string buffer and returns the
    ''' length of the path it wrote, or 0 when it fails.
    ''' </summary>
    Private Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
    Private Declare Function GetTempFileName Lib "kernel32" Alias "GetTempFileNameA" (ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As String) As Integer
    ''' <summary>
    ''' Public ANSI binding of the Win32 CopyFile; a nonzero bFailIfExists makes the copy fail
    ''' rather than overwrite an existing target.
    ''' </summary>
    Public Declare Function CopyFile Lib "kernel32" Alias "CopyFileA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer

    ''' <summary>
    ''' Returns text ready to sit inside a single-quoted SQL literal. Nothing and DBNull become an
    ''' empty string, and each apostrophe is doubled, so it's becomes it''s and no longer closes the
    ''' literal early. The queries below pass their quoted user and grid text through it, except the
    ''' contact name in the contact book insert, which has its apostrophes stripped instead.
    ''' </summary>
    Private Function SK_SqlText(ByVal P_Value As Object) As String
        If P_Value Is Nothing OrElse IsDBNull(P_Value) Then Return ""
        Return P_Value.ToString.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs each loader in turn and then shows the first tab, so the form opens with every grid and
    ''' setting filled from the database.
    ''' </summary>
    Public Sub Sk_PrepareHolidayManagementForm()

        ' With errors resumed, a loader that fails does not stop the ones after it, so a missing
        ' table leaves only its own grid or control empty.
        On Error Resume Next
        With Sk_FrmHolidayManagement


            ' Heads and meetings fill MSHFlexGrid2 and MSHFlexGrid1, weekly and national holidays
            ' fill MSHFlexGrid3 and MSHFlexGrid4, and special dates fill MSHFlexGrid5; each loader
            ' rebuilds its own grid from scratch.
            Call SK_GetMeetingHeadsDetail()
            Call SK_GetMeetingDetail()
            Call Sk_GetWeeklyHolidayAll()
            Call JK_GetReminderDetail()
            ' The operator list must be loaded before JK_GetSpecialDateEntry, which ticks
            ' ListView1 items by matching their Tag against the stored viewer list; with an empty
            ' list nothing could be ticked.
            Call JK_LoadListViewForOperator()
            Call JK_GetSpecialDateEntry()

            .SSTab1.SelectTab(0)

        End With
    End Sub

    ''' <summary>
    ''' Resets MSHFlexGrid1 to a header row with nine columns. Five columns are visible. Four are
    ''' one twip wide and carry party code (5), serial number (6), the inverted continue flag (7)
    ''' and group number (8) for the add and remove routines.
    ''' </summary>
    Public Sub Sk_ResizeMeetingDetailGrid()

        On Error Resume Next
        Dim I As Integer


        With Sk_FrmHolidayManagement

            ' The grid is shrunk and then regrown to two rows, so FixedRows = 1 can be set while a
            ' row exists below the header. It is cut back by one further down, leaving only the
            ' header.
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 9
            .MSHFlexGrid1.FixedRows = 1

            .MSHFlexGrid1.set_TextMatrix(0, 0, "Date")
            .MSHFlexGrid1.set_ColWidth(0, 1380)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "A/C Group")
            .MSHFlexGrid1.set_ColWidth(1, 2460)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "A/C Name")
            .MSHFlexGrid1.set_ColWidth(2, 3030)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 3, "Message")
            .MSHFlexGrid1.set_ColWidth(3, 4000)
            .MSHFlexGrid1.set_ColAlignment(3, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 4, "Disontinue")
            .MSHFlexGrid1.set_ColWidth(4, 1500)
            .MSHFlexGrid1.set_ColAlignment(4, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

            ' A width of one twip keeps these key columns in the grid's TextMatrix while leaving
            ' them effectively invisible to the user.
            .MSHFlexGrid1.set_ColWidth(5, 1)
            .MSHFlexGrid1.set_ColWidth(6, 1)
            .MSHFlexGrid1.set_ColWidth(7, 1)
            .MSHFlexGrid1.set_ColWidth(8, 1) 'gno

            ' Drops the blank second row, so Rows becomes 1 and only the header is left.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1

            ' Row 0 is painted cell by cell with the fixed-row colours; callers set FixedRows = 1
            ' again only after they have added data rows.
            For I = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = I
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets MSHFlexGrid2 to two columns, Head and Remarks, and leaves a header plus four blank
    ''' rows: Rows goes to 6 and then to 6 - 1 = 5.
    ''' </summary>
    Public Sub Sk_ResizeHeadRemarksGrid()

        On Error Resume Next
        Dim I As Integer

        With Sk_FrmHolidayManagement

            .MSHFlexGrid2.Rows = 0
            .MSHFlexGrid2.Rows = 6
            .MSHFlexGrid2.Cols = 2

            .MSHFlexGrid2.set_TextMatrix(0, 0, "Head")
            .MSHFlexGrid2.set_ColWidth(0, 2000)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 1, "Remarks")
            .MSHFlexGrid2.set_ColWidth(1, 11990)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)

            ' FixedRows is set after the captions, while the grid still has six rows.
            .MSHFlexGrid2.FixedRows = 1

            ' Unlike the other resize routines, this one leaves blank rows below the header rather
            ' than the header on its own.
            .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1

            For I = 0 To .MSHFlexGrid2.Cols - 1
                .MSHFlexGrid2.Row = 0
                .MSHFlexGrid2.Col = I
                .MSHFlexGrid2.CellBackColor = .MSHFlexGrid2.BackColorFixed
                .MSHFlexGrid2.CellForeColor = .MSHFlexGrid2.ForeColorFixed
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds MSHFlexGrid3 for weekly holidays. Date and Remarks are visible; the holiday serial
    ''' number in column 2 and a yyyyMMdd copy of the date in column 3 are one twip wide.
    ''' </summary>
    Public Sub Sk_ResizeWeeklyHolidayGrid()

        On Error Resume Next
        Dim I As Integer

        With Sk_FrmHolidayManagement

            .MSHFlexGrid3.Rows = 0
            .MSHFlexGrid3.Rows = 2
            .MSHFlexGrid3.Cols = 4
            .MSHFlexGrid3.FixedRows = 1

            .MSHFlexGrid3.set_TextMatrix(0, 0, "Date")
            .MSHFlexGrid3.set_ColWidth(0, 1350)
            .MSHFlexGrid3.set_ColAlignment(0, 1)

            .MSHFlexGrid3.set_TextMatrix(0, 1, "Remarks")
            .MSHFlexGrid3.set_ColWidth(1, 3800)
            .MSHFlexGrid3.set_ColAlignment(1, 1)

            ' Column 3 is the sort key because dd/MM/yyyy text does not sort by date. As text,
            ' 02/01/2024 sorts before 15/12/2023, while 20240102 sorts after 20231215, which
            ' matches the real order.
            .MSHFlexGrid3.set_ColWidth(2, 1)
            .MSHFlexGrid3.set_ColWidth(3, 1)

            ' Leaves just the header row; SK_AddSundaysBetweenDate calls this after deleting the
            ' stored weekly holidays, so the grid matches the emptied table.
            .MSHFlexGrid3.Rows = .MSHFlexGrid3.Rows - 1

            For I = 0 To .MSHFlexGrid3.Cols - 1
                .MSHFlexGrid3.Row = 0
                .MSHFlexGrid3.Col = I
                .MSHFlexGrid3.CellBackColor = .MSHFlexGrid3.BackColorFixed
                .MSHFlexGrid3.CellForeColor = .MSHFlexGrid3.ForeColorFixed
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows the multi-column party picker just under P_Nbox and fills it from P_Sql on P_Con.
    ''' After the modal dialog closes, the picker's Text1 is copied back into P_Nbox. The picker's
    ''' own boxes are cleared first, and Label1 is seeded with the current text of P_Nbox.
    ''' </summary>
    Public Function Sk_PartySelectionwindow(ByRef P_Nbox As Control, ByRef P_Sql As Object, ByRef P_Title As Object, ByRef P_Con As Connection, ByRef P_Sbox As Control)

        On Error Resume Next
        Dim j As Integer
        Dim Total As Integer
        Dim TotalWidth As Object
        Dim TotalHeight As Object
        Dim MaxLeft As Object
        Dim MaxTop As Object
        Dim Left As Object
        Dim Top As Object
        Dim R As Recordset

        With SK_FrmMulticolSelection

            SK_FrmMulticolSelection.Text1.Text = ""
            SK_FrmMulticolSelection.Text2.Text = ""
            SK_FrmMulticolSelection.Label1.Text = P_Nbox.Text

            SK_FrmMulticolSelection.Label10.Text = "LIST OF PARTY ACCOUNTS"

            ' PointToScreen turns the box's top-left corner into screen coordinates; the picker is
            ' placed one pixel below the box's bottom edge, at the same left position.
            Dim p As Point = P_Nbox.PointToScreen(New Point(0, 0))
            Dim p1 As New Point(p.X, p.Y + P_Nbox.Height + 1)
            Top = p1.Y
            Left = p1.X
            If TotalWidth > VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                Left = MaxLeft - SK_FrmMulticolSelection.Width
            End If
            If TotalHeight > VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                Top = MaxTop - SK_FrmMulticolSelection.Height
            End If
            SK_FrmMulticolSelection.Top = Top
            SK_FrmMulticolSelection.Left = Left

            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 7
            .MSHFlexGrid1.FixedRows = 1

            R = New Recordset
            ' A static cursor is used so that RecordCount reports the real number of rows.
            R.Open(P_Sql, P_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Total = R.RecordCount

            If Total > 0 Then
                ' The grid is bound only when the query returned rows; with none, it keeps the two
                ' empty rows set above.
                .MSHFlexGrid1.Recordset = R
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            ' Widths and captions for the seven columns are set after binding, so they apply to
            ' whatever layout the recordset produced.
            .MSHFlexGrid1.set_ColWidth(0, 1000)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 0, "P.CODE")

            .MSHFlexGrid1.set_ColWidth(1, 3000)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 1, "PARTY NAME")

            .MSHFlexGrid1.set_ColWidth(2, 3000)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 2, "ADDRESS1")

            .MSHFlexGrid1.set_ColWidth(3, 5500)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)
            .MSHFlexGrid1.set_ColAlignment(3, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 3, "ADDRESS2")

            .MSHFlexGrid1.set_ColWidth(4, 2000)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)
            .MSHFlexGrid1.set_ColAlignment(4, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 4, "CITY")

            .MSHFlexGrid1.set_ColWidth(5, 2000)
            .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)
            .MSHFlexGrid1.set_ColAlignment(5, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 5, "STATE")

            .MSHFlexGrid1.set_ColWidth(6, 2000)
            .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)
            .MSHFlexGrid1.set_ColAlignment(6, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 6, "GROUP UNDER")

            .MSHFlexGrid1.Col = 1

            ' When P_Nbox already held text, that text is passed with the grid and two zero
            ' arguments to PmsUtl.SK_Resetgridtext before the picker is shown.
            If SK_FrmMulticolSelection.Label1.Text.Trim <> "" Then
                Call PmsUtl.SK_Resetgridtext(SK_FrmMulticolSelection.MSHFlexGrid1, SK_FrmMulticolSelection.Label1.Text, 0, 0)
            End If

            ' Past 13 rows the picker shows how many more there are. With 20 rows, Rows - 13 = 7
            ' and Label3 reads "7 MORE RECORDS"; the header row is part of Rows.
            If .MSHFlexGrid1.Rows > 13 Then
                .Label2.Visible = True
                .Label3.Visible = True
                j = .MSHFlexGrid1.Rows - 13
                .Label3.Text = j & " " & "MORE RECORDS"
            End If

            ' ShowDialog blocks until the picker closes, so the lines after it read the user's
            ' final choice.
            .ShowDialog()

            P_Nbox.Text = .Text1.Text

            ' Val turns a blank or non-numeric Text2 into 0, and in that case focus moves on to
            ' P_Sbox.
            If Val(.Text2.Text) = 0 Then
                P_Sbox.Focus()
            End If

        End With
    End Function

    ''' <summary>
    ''' Reloads the meeting grid: resets MSHFlexGrid1, then adds one row per Meeting record in mdate
    ''' order. Group and party names come through left joins, so a meeting whose group or party is
    ''' missing still appears, with that cell blank.
    ''' </summary>
    Public Sub SK_GetMeetingDetail()

        ' Err1 only resumes at the next statement, so a bad field on one record skips that cell
        ' and the loop goes on.
        On Error GoTo Err1
        Dim i As Integer
        Dim Rows As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        With Sk_FrmHolidayManagement

            Sk_ResizeMeetingDetailGrid()

            R = New Recordset
            ' Aliases give the loop fixed field names (Grp, Party, Remarks, Continue, Pcode, Sno,
            ' Gno) to read below.
            Sql = "SELECT [Meeting].mdate As mdate, groupaccount.groupname As Grp, party.pname As Party, [Meeting].narration As Remarks, [Meeting].[Continue] As [Continue], [Meeting].pcode As Pcode, [Meeting].Sno As Sno,[Meeting].Gno As Gno FROM ( [Meeting] LEFT JOIN groupaccount ON [Meeting].gno = groupaccount.groupaccno) LEFT JOIN party ON [Meeting].pcode = party.pcode Order By mdate"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Rows = R.RecordCount

            If Rows > 0 Then

                While R.EOF = False

                    ' Each record appends a row at the current end, so the header stays at row 0
                    ' and records follow in query order.
                    i = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = i + 1

                    ' Null and empty values leave the cell blank; a set date is shown as
                    ' dd/MM/yyyy, the same layout the ##/##/#### mask box gives when a meeting is
                    ' added by hand.
                    If IsDBNull(R.Fields("mdate").Value) = False Then
                        If R.Fields("mdate").Value.ToString <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(i, 0, Format(R.Fields("mdate").Value, "dd/MM/yyyy"))
                        Else
                            .MSHFlexGrid1.set_TextMatrix(i, 0, "")
                        End If
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 0, "")
                    End If

                    If IsDBNull(R.Fields("Grp").Value) = False Then
                        If R.Fields("Grp").Value.ToString <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(i, 1, R.Fields("Grp").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(i, 1, "")
                        End If
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 1, "")
                    End If

                    If IsDBNull(R.Fields("Party").Value) = False Then
                        If R.Fields("Party").Value.ToString <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(i, 2, R.Fields("Party").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(i, 2, "")
                        End If
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 2, "")
                    End If

                    If IsDBNull(R.Fields("Remarks").Value) = False Then
                        If R.Fields("Remarks").Value.ToString <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(i, 3, R.Fields("Remarks").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(i, 3, "")
                        End If
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 3, "")
                    End If

                    ' Continue True shows Image1 and stores 0 in hidden column 7; False shows
                    ' Image2 and stores 1. The add and remove routines treat column 7 = 1 as
                    ' Check1 ticked, and Sk_SaveMeetingDetail saves a ticked Check1 as Continue
                    ' False, so all four stay in step.
                    If R.Fields("Continue").Value = True Then
                        .MSHFlexGrid1.Row = i
                        .MSHFlexGrid1.Col = 4
                        .MSHFlexGrid1.CellPicture = .Image1.Image
                        .MSHFlexGrid1.CellPictureAlignment = 4
                    Else
                        .MSHFlexGrid1.Row = i
                        .MSHFlexGrid1.Col = 4
                        .MSHFlexGrid1.CellPicture = .Image2.Image
                        .MSHFlexGrid1.CellPictureAlignment = 4
                    End If

                    ' The remove routine reads these hidden cells to refill Text7 and Text6 and to
                    ' find the record by Sno.
                    .MSHFlexGrid1.set_TextMatrix(i, 5, R.Fields("Pcode").Value)
                    .MSHFlexGrid1.set_TextMatrix(i, 6, R.Fields("Sno").Value)
                    .MSHFlexGrid1.set_TextMatrix(i, 8, R.Fields("Gno").Value)

                    If R.Fields("Continue").Value = True Then
                        .MSHFlexGrid1.set_TextMatrix(i, 7, 0)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 7, 1)
                    End If

                    R.MoveNext()
                End While
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            ' Restores the fixed header that the resize step left as a plain row, once at least
            ' one data row exists.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
        End With
        Exit Sub
Err1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds a meeting from the input boxes. It checks date, message and account group in that
    ''' order, and stops at the first missing one with a message and focus on that box. Otherwise it
    ''' saves the meeting and appends a matching grid row.
    ''' </summary>
    Public Sub Sk_FillMeetingdetailGrid()

        On Error Resume Next
        Dim i As Integer
        Dim Sno As Integer
        With Sk_FrmHolidayManagement
            ' A blank ##/##/#### mask leaves only the two slashes once spaces are removed, so "//"
            ' means no date was typed.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()

            ElseIf .Text3.Text.Trim = "" Then
                MsgBox("Please Enter Message ???", MsgBoxStyle.Information)
                .Text3.Focus()

            ElseIf .Text1.Text.Trim = "" Then
                MsgBox("Please Select A/C Group ???", MsgBoxStyle.Information)
                .Text1.Focus()

            Else
                ' The row is added to the grid only after the insert returns a serial number above
                ' zero, so the grid never shows a meeting without its stored key.
                Sno = Sk_SaveMeetingDetail()

                If Val(Sno) > 0 Then
                    i = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = i + 1

                    If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                        .MSHFlexGrid1.set_TextMatrix(i, 0, .MaskEdBox1.Text)
                    End If

                    .MSHFlexGrid1.set_TextMatrix(i, 1, .Text1.Text.Trim)
                    .MSHFlexGrid1.set_TextMatrix(i, 2, .Text2.Text.Trim)
                    .MSHFlexGrid1.set_TextMatrix(i, 3, .Text3.Text.Trim)

                    ' A ticked Check1 means discontinued here: it gets Image2 and a 1 in column 7,
                    ' matching what SK_GetMeetingDetail shows for Continue False.
                    If .Check1.Checked = True Then
                        .MSHFlexGrid1.Row = i
                        .MSHFlexGrid1.Col = 4
                        .MSHFlexGrid1.CellPicture = .Image2.Image
                        .MSHFlexGrid1.CellPictureAlignment = 4
                    Else
                        .MSHFlexGrid1.Row = i
                        .MSHFlexGrid1.Col = 4
                        .MSHFlexGrid1.CellPicture = .Image1.Image
                        .MSHFlexGrid1.CellPictureAlignment = 4
                    End If

                    ' The hidden keys mirror what was saved: party code from Text7, the new Sno,
                    ' and group number from Text6.
                    .MSHFlexGrid1.set_TextMatrix(i, 5, Val(.Text7.Text))
                    .MSHFlexGrid1.set_TextMatrix(i, 6, Val(Sno))
                    .MSHFlexGrid1.set_TextMatrix(i, 8, Val(.Text6.Text))

                    If .Check1.Checked = True Then
                        .MSHFlexGrid1.set_TextMatrix(i, 7, 1)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(i, 7, 0)
                    End If

                    If .MSHFlexGrid1.Rows > 1 Then
                        .MSHFlexGrid1.FixedRows = 1
                    End If

                    .Text1.Text = ""
                    .Text2.Text = ""
                    .Text3.Text = ""
                    .Text6.Text = ""
                    .Text7.Text = ""
                    .Check1.Checked = False
                    .Check1.Checked = False

                    ' The mask is removed while Text is cleared and then put back, so the box
                    ' returns to an empty ##/##/#### pattern for the next entry.
                    .MaskEdBox1.Mask = ""
                    .MaskEdBox1.Text = ""
                    .MaskEdBox1.Mask = "##/##/####"

                    ' The group box is reset to 1 and handed, with Text6 and the groupaccount
                    ' columns groupaccno and groupname, to SK_Strvalidate, so the next entry
                    ' starts from group 1 rather than from a blank box.
                    .Text1.Text = 1
                    Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(.Text1, .Text6, "groupaccno", "groupname", "groupaccount", pms.G_Con, "")

                    .MaskEdBox1.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Takes the selected meeting out for editing. Its cells go back into the input boxes, its
    ''' record is deleted by Sno and its row is removed. Adding it again stores it as a new record
    ''' with a new serial number.
    ''' </summary>
    Public Sub Sk_RemoveMeetingdetailGridItem()

        On Error Resume Next
        Dim [Sno] As String = String.Empty
        Dim I As Integer
        With Sk_FrmHolidayManagement
            I = .MSHFlexGrid1.Row
            ' Row 0 is the header; a selection there does nothing.
            If I > 0 Then
                ' A blank date cell leaves the mask box as it was, instead of writing an empty
                ' string into masked text.
                If .MSHFlexGrid1.get_TextMatrix(I, 0).Trim <> "" Then
                    .MaskEdBox1.Text = .MSHFlexGrid1.get_TextMatrix(I, 0)
                End If
                .Text1.Text = .MSHFlexGrid1.get_TextMatrix(I, 1)
                .Text2.Text = .MSHFlexGrid1.get_TextMatrix(I, 2)
                .Text3.Text = .MSHFlexGrid1.get_TextMatrix(I, 3)
                .Text7.Text = .MSHFlexGrid1.get_TextMatrix(I, 5)
                .Text6.Text = .MSHFlexGrid1.get_TextMatrix(I, 8)
                [Sno] = .MSHFlexGrid1.get_TextMatrix(I, 6)

                ' Column 7 = 1 restores a ticked Check1, the discontinued state.
                If Val(.MSHFlexGrid1.get_TextMatrix(I, 7)) = 1 Then
                    .Check1.Checked = True
                Else
                    .Check1.Checked = False
                End If

                Call SK_DeleteMeetingDetail([Sno])

                ' set_RowPosition moves the selected row to the last position, so cutting Rows by
                ' one removes exactly that row. With Rows = 5 and row 2 selected, row 2 moves to 4
                ' and Rows becomes 4.
                .MSHFlexGrid1.set_RowPosition(I, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .MaskEdBox1.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Inserts one Meeting record from the input boxes and returns its Sno, the serial number the
    ''' grid keeps in hidden column 6.
    ''' </summary>
    Public Function Sk_SaveMeetingDetail() As Integer

        On Error GoTo Err1
        Dim i As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        With Sk_FrmHolidayManagement
            R = New Recordset
            i = 0

            ' The next serial number is one more than the largest numeric Sno: with stored values
            ' 1, 2 and 7 the new record gets 8. On an empty table Max gives Null, i stays 0, and
            ' the first record gets 1.
            Sql = "Select Max(Val(Sno)) As Sno From [Meeting]"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Dim total As Integer = R.RecordCount
            If total > 0 Then
                If IsDBNull(R.Fields("Sno").Value) = False Then
                    If R.Fields("Sno").Value.ToString <> "" Then
                        i = R.Fields("Sno").Value
                    Else
                        i = 0
                    End If
                Else
                    i = 0
                End If
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            i = i + 1
            Sql1 = "Select * From [Meeting]"
            ' The table is reopened with a pessimistic lock because AddNew needs an updatable
            ' recordset; the aggregate query before it is only read.
            R.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            R.AddNew()

            R.Fields("Sno").Value = Val(i)
            R.Fields("Pcode").Value = Val(.Text7.Text)
            R.Fields("Gno").Value = Val(.Text6.Text)

            ' A blank message or date leaves that field unset on the new record, rather than
            ' storing empty text.
            If .Text3.Text.Trim <> "" Then
                R.Fields("Narration").Value = .Text3.Text.Trim
            End If

            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then
                R.Fields("mdate").Value = .MaskEdBox1.Text
            End If

            ' A ticked Check1 is stored as Continue False, the inverse of the box.
            ' SK_GetMeetingDetail and the discontinued option of SK_ClearMettingDetail both read
            ' it that way.
            If .Check1.Checked = True Then
                R.Fields("Continue").Value = False
            Else
                R.Fields("Continue").Value = True
            End If

            R.Update()
            R.Update()
            ' The return value is read back from the saved record; callers treat anything not
            ' above zero as a failed save.
            Sk_SaveMeetingDetail = R.Fields("Sno").Value

            If R IsNot Nothing Then
                R.Close()
            End If
        End With
        Exit Function
Err1:
        Resume Next
    End Function

    ''' <summary>
    ''' Deletes the Meeting record whose numeric Sno matches P_Sno. The value is escaped and quoted,
    ''' and only the current record of the result, the first match, is deleted.
    ''' </summary>
    Public Function SK_DeleteMeetingDetail(ByRef P_Sno As Object)

        On Error Resume Next
        Dim R As New Recordset
        Dim Total As Integer
        Dim Sql As String = String.Empty

        Sql = "Select * From [Meeting] Where Val(Sno) = '" & SK_SqlText(P_Sno) & "'"
        R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        Total = R.RecordCount
        If Total > 0 Then
            R.Delete()
        End If

        If R IsNot Nothing Then
            R.Close()
        End If
    End Function

    ''' <summary>
    ''' Fills MSHFlexGrid2 from the Message table turned on its side. Each column becomes one grid
    ''' row: its name in upper case is the Head, and the first record's value, also in upper case,
    ''' is the Remarks.
    ''' </summary>
    Public Sub SK_GetMeetingHeadsDetail()

        On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        Dim Total As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        With Sk_FrmHolidayManagement

            ' Rows = 1 keeps only the header; each field then appends its own row.
            .MSHFlexGrid2.Rows = 1
            .MSHFlexGrid2.Cols = 2
            .MSHFlexGrid2.FixedCols = 0

            .MSHFlexGrid2.set_TextMatrix(0, 0, "HEAD")
            .MSHFlexGrid2.set_ColWidth(0, 2000)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 1, "REMARKS")
            .MSHFlexGrid2.set_ColWidth(1, 11990)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)

            R = New Recordset

            Sql = "Select * From Message"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Total = R.RecordCount

            ' Rows are created per field, not per record, so the grid lists every column even when
            ' the table is empty; Total = 0 then leaves every remark blank.
            For j = 0 To R.Fields.Count - 1
                i = .MSHFlexGrid2.Rows
                .MSHFlexGrid2.Rows = i + 1
                .MSHFlexGrid2.set_TextMatrix(i, 0, R.Fields(j).Name.ToUpper)

                If Total > 0 Then
                    ' A DBNull value converts to an empty string, so null columns also leave the
                    ' remark blank.
                    If R.Fields(j).Value.ToString <> "" Then
                        .MSHFlexGrid2.set_TextMatrix(i, 1, R.Fields(j).Value.ToString.ToUpper)
                    End If
                End If
            Next

            If R IsNot Nothing Then
                R.Close()
            End If

            ' Once rows exist, the grid is sorted on the Head column, and column 0 is then fixed
            ' so that only the remarks sit in the scrolling area.
            If .MSHFlexGrid2.Rows > 1 Then
                .MSHFlexGrid2.FixedRows = 1
                .MSHFlexGrid2.Col = 0
                .MSHFlexGrid2.Sort = 1
                .MSHFlexGrid2.Col = 1
                .MSHFlexGrid2.FixedCols = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the heads grid back into the single Message record. For each grid row it finds the
    ''' column whose name equals the Head, ignoring case and spaces, and stores the trimmed Remarks
    ''' there, or Null when the remark is blank.
    ''' </summary>
    Public Sub Sk_AcceptMeetingHeaddetail()

        On Error Resume Next
        Dim Fields As String = String.Empty
        Dim i As Integer
        Dim Total As Integer
        Dim j As Integer
        Dim Found As String = String.Empty
        Dim Sql As String = String.Empty
        Dim R As Recordset

        With Sk_FrmHolidayManagement

            R = New Recordset
            For j = 1 To (.MSHFlexGrid2.Rows - 1)
                Found = .MSHFlexGrid2.get_TextMatrix(j, 0)
                ' The table is reopened for every grid row. After the first row inserts into an
                ' empty table, the later rows see one record and update it instead of adding
                ' another.
                Sql = "Select * From message"
                R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                Total = R.RecordCount
                For i = 0 To R.Fields.Count - 1
                    Fields = R.Fields(i).Name
                    If Found.Trim.ToUpper = Fields.Trim.ToUpper Then
                        ' With no record yet, AddNew creates the only one; otherwise the first
                        ' record is edited in place.
                        If Total = 0 Then
                            R.AddNew()
                        End If

                        If .MSHFlexGrid2.get_TextMatrix(j, 1).Trim <> "" Then
                            R.Fields(Fields).Value = .MSHFlexGrid2.get_TextMatrix(j, 1).Trim
                        Else
                            R.Fields(Fields).Value = DBNull.Value
                        End If

                        If Total = 0 Then
                            R.Update()
                        Else
                            R.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If

                        If Total = 0 Then
                            R.Update()
                        Else
                            R.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If

                        ' Only the first matching column is written per grid row; a head that
                        ' matches no column writes nothing.
                        Exit For
                    End If
                Next

                If R IsNot Nothing Then
                    R.Close()
                End If
            Next

            .Check2.Checked = False
        End With
    End Sub

    ''' <summary>
    ''' Adds one weekly holiday. It requires the period start and end, the holiday date and remarks,
    ''' in that order, and rejects a date and remark pair already stored as type W. It then saves
    ''' the holiday, appends a grid row and sorts the grid by date.
    ''' </summary>
    Public Sub Sk_FillWeeklyHolidayGrid()

        On Error Resume Next
        Dim i As Integer
        Dim Sno As Integer
        With Sk_FrmHolidayManagement
            If Replace(.MaskEdBox4.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox4.Focus()

            ElseIf Replace(.MaskEdBox5.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox5.Focus()

            ElseIf Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()

            ElseIf .Text4.Text.Trim = "" Then
                MsgBox("Please Enter Remarks ???", MsgBoxStyle.Information)
                .Text4.Focus()

            Else
                ' The duplicate test needs both the date and the trimmed remark to match, so the
                ' same date with a different remark is accepted.
                If JK_CheckDuplicateWeeklyHoliday(.MaskEdBox2.Text, .Text4.Text.Trim) = True Then
                    MsgBox("Duplicate Weekly Holiday Entry Is Not Allowed ???", MsgBoxStyle.Information)
                    .MaskEdBox2.Focus()
                Else
                    ' The untrimmed Text4 is passed on; Sk_SaveWeeklyHoliday trims it before
                    ' storing it.
                    Sno = Sk_SaveWeeklyHoliday(.MaskEdBox2.Text, .Text4.Text)

                    If Val(Sno) > 0 Then
                        i = .MSHFlexGrid3.Rows
                        .MSHFlexGrid3.Rows = i + 1

                        If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                            .MSHFlexGrid3.set_TextMatrix(i, 0, .MaskEdBox2.Text)
                        End If

                        .MSHFlexGrid3.set_TextMatrix(i, 1, .Text4.Text.Trim)
                        ' Column 2 keeps the serial number that Sk_RemoveWeeklyHolidayGridItem
                        ' deletes by, and column 3 the yyyyMMdd key that the sort on column 3
                        ' below uses.
                        .MSHFlexGrid3.set_TextMatrix(i, 2, Sno)
                        .MSHFlexGrid3.set_TextMatrix(i, 3, Format(.MaskEdBox2.Text, "yyyyMMdd"))

                        If .MSHFlexGrid3.Rows > 1 Then
                            .MSHFlexGrid3.FixedRows = 1
                        End If

                        .MSHFlexGrid3.Col = 3
                        .MSHFlexGrid3.Sort = 1

                        ' Every successful add also rewrites the single Weeklyholiday period
                        ' record from MaskEdBox4, MaskEdBox5 and the weekday in Text9.
                        Call Sk_SaveWeeklyHolidayPeriod(.MaskEdBox4.Text, .MaskEdBox5.Text, .Text9.Text)

                        .Text4.Text = ""
                        .Check2.Checked = False

                        .MaskEdBox2.Mask = ""
                        .MaskEdBox2.Text = ""
                        .MaskEdBox2.Mask = "##/##/####"

                        .MaskEdBox2.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reports whether Weeklyholidaydetail already holds a type W row with this date and this exact
    ''' remark; the date is sent as MM/dd/yyyy text in quotes. Errors are resumed, so a failed query
    ''' leaves A False and the entry counts as new.
    ''' </summary>
    Public Function JK_CheckDuplicateWeeklyHoliday(ByVal R_Date, ByRef R_Remarks) As Boolean
        On Error Resume Next
        Dim A As Boolean = False, Rs_DUPDuplicateWeeklyHoliday As New ADODB.Recordset
        Dim Sql As String = String.Empty

        Sql = "Select * From Weeklyholidaydetail Where Date = '" & Format(R_Date, "MM/dd/yyyy") & "' And Remarks ='" & SK_SqlText(R_Remarks) & "' And Type ='W'"
        Rs_DUPDuplicateWeeklyHoliday.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        If Rs_DUPDuplicateWeeklyHoliday.RecordCount > 0 Then
            A = True
        End If

        If Rs_DUPDuplicateWeeklyHoliday IsNot Nothing Then Rs_DUPDuplicateWeeklyHoliday.Close()
        Rs_DUPDuplicateWeeklyHoliday = Nothing

        Return A
    End Function

    ''' <summary>
    ''' Takes the selected weekly holiday back into MaskEdBox2 and Text4, deletes its record by the
    ''' Sno in hidden column 2, and removes the row by moving it to the end and shrinking the grid.
    ''' </summary>
    Public Sub Sk_RemoveWeeklyHolidayGridItem()

        On Error Resume Next
        Dim Sno As Object
        Dim j As Integer

        With Sk_FrmHolidayManagement

            Dim row_no As Integer = .MSHFlexGrid3.Row

            If row_no > 0 Then

                .MaskEdBox2.Text = .MSHFlexGrid3.get_TextMatrix(row_no, 0)
                .Text4.Text = .MSHFlexGrid3.get_TextMatrix(row_no, 1)
                Sno = .MSHFlexGrid3.get_TextMatrix(row_no, 2)

                Call SK_DeleteHolidaySno(Sno)

                .MSHFlexGrid3.set_RowPosition(row_no, .MSHFlexGrid3.Rows - 1)
                .MSHFlexGrid3.Rows = .MSHFlexGrid3.Rows - 1

                ' Once only the header is left, it is repainted with the fixed colours, as the
                ' resize routines do.
                If .MSHFlexGrid3.Rows = 1 Then
                    For j = 0 To .MSHFlexGrid3.Cols - 1
                        .MSHFlexGrid3.Row = 0
                        .MSHFlexGrid3.Col = j
                        .MSHFlexGrid3.CellBackColor = .MSHFlexGrid3.BackColorFixed
                        .MSHFlexGrid3.CellForeColor = .MSHFlexGrid3.ForeColorFixed
                    Next
                End If


                .MaskEdBox2.Focus()

            End If

        End With
    End Sub

    ''' <summary>
    ''' Adds one national holiday by the same steps as the weekly one, using MaskEdBox3, Text5,
    ''' MSHFlexGrid4 and type N. The period boxes are still required, and the period record is
    ''' rewritten on each add.
    ''' </summary>
    Public Sub Sk_FillNationalHolidayGrid()

        On Error Resume Next
        Dim i As Integer
        Dim Sno As Integer
        With Sk_FrmHolidayManagement
            If Replace(.MaskEdBox4.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox4.Focus()

            ElseIf Replace(.MaskEdBox5.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox5.Focus()

            ElseIf Replace(.MaskEdBox3.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox3.Focus()

            ElseIf .Text5.Text.Trim = "" Then
                MsgBox("Please Enter Remarks ???", MsgBoxStyle.Information)
                .Text5.Focus()

            Else
                ' Duplicates are judged only among type N rows, so one date can be both a weekly
                ' and a national holiday.
                If JK_CheckDuplicateNationalHoliday(.MaskEdBox3.Text, .Text5.Text.Trim) = True Then
                    MsgBox("Duplicate National Holiday Entry Is Not Allowed ???", MsgBoxStyle.Information)
                    .MaskEdBox3.Focus()
                Else
                    Sno = Sk_SaveNationalHoliday(.MaskEdBox3.Text, .Text5.Text)

                    If Val(Sno) > 0 Then
                        i = .MSHFlexGrid4.Rows
                        .MSHFlexGrid4.Rows = i + 1

                        If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                            .MSHFlexGrid4.set_TextMatrix(i, 0, .MaskEdBox3.Text)
                        End If

                        .MSHFlexGrid4.set_TextMatrix(i, 1, .Text5.Text.Trim)
                        .MSHFlexGrid4.set_TextMatrix(i, 2, Sno)
                        .MSHFlexGrid4.set_TextMatrix(i, 3, Format(.MaskEdBox3.Text, "yyyyMMdd"))

                        If .MSHFlexGrid4.Rows > 1 Then
                            .MSHFlexGrid4.FixedRows = 1
                        End If

                        .MSHFlexGrid4.Col = 3
                        .MSHFlexGrid4.Sort = 1

                        Call Sk_SaveWeeklyHolidayPeriod(.MaskEdBox4.Text, .MaskEdBox5.Text, .Text9.Text)

                        .Text5.Text = ""
                        .Check2.Checked = False

                        .MaskEdBox3.Mask = ""
                        .MaskEdBox3.Text = ""
                        .MaskEdBox3.Mask = "##/##/####"

                        .MaskEdBox3.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Type N counterpart of JK_CheckDuplicateWeeklyHoliday; both types share the
    ''' Weeklyholidaydetail table and are told apart by the Type column.
    ''' </summary>
    Public Function JK_CheckDuplicateNationalHoliday(ByVal R_Date, ByVal R_Remarks) As Boolean
        On Error Resume Next
        Dim A As Boolean = False, Rs_DUPDuplicateWeeklyHoliday As New ADODB.Recordset
        Dim Sql As String = String.Empty

        Sql = "Select * From Weeklyholidaydetail Where Date = '" & Format(R_Date, "MM/dd/yyyy") & "' And Remarks ='" & SK_SqlText(R_Remarks) & "' And Type = 'N'"
        Rs_DUPDuplicateWeeklyHoliday.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        If Rs_DUPDuplicateWeeklyHoliday.RecordCount > 0 Then
            A = True
        End If

        If Rs_DUPDuplicateWeeklyHoliday IsNot Nothing Then Rs_DUPDuplicateWeeklyHoliday.Close()
        Rs_DUPDuplicateWeeklyHoliday = Nothing

        Return A
    End Function

    ''' <summary>
    ''' Removes the selected national holiday the same way as the weekly remover, reading the Sno
    ''' from column 2 of MSHFlexGrid4.
    ''' </summary>
    Public Sub Sk_RemoveNationalHolidayGridItem()

        On Error Resume Next
        Dim Sno As Integer
        Dim j As Integer, I As Integer

        With Sk_FrmHolidayManagement
            I = .MSHFlexGrid4.Row

            If I > 0 Then

                .MaskEdBox3.Text = .MSHFlexGrid4.get_TextMatrix(I, 0)
                .Text5.Text = .MSHFlexGrid4.get_TextMatrix(I, 1)
                ' Sno is declared Integer here, so the grid text is converted to a number before
                ' the delete.
                Sno = .MSHFlexGrid4.get_TextMatrix(I, 2)

                Call SK_DeleteHolidaySno(Sno)

                .MSHFlexGrid4.set_RowPosition(I, .MSHFlexGrid4.Rows - 1)
                .MSHFlexGrid4.Rows = .MSHFlexGrid4.Rows - 1
                .MaskEdBox3.Focus()

                If .MSHFlexGrid4.Rows = 1 Then
                    For j = 0 To .MSHFlexGrid4.Cols - 1
                        .MSHFlexGrid4.Row = 0
                        .MSHFlexGrid4.Col = j
                        .MSHFlexGrid4.CellBackColor = .MSHFlexGrid4.BackColorFixed
                        .MSHFlexGrid4.CellForeColor = .MSHFlexGrid4.ForeColorFixed
                    Next
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds weekly holiday rows for each P_Day between the period dates in MaskEdBox4 and
    ''' MaskEdBox5. When P_Day differs from the weekday stored in Weeklyholiday, all type W rows are
    ''' deleted first and the grid is reset. Switching the weekday therefore replaces the old list
    ''' instead of adding to it.
    ''' </summary>
    Public Function SK_AddSundaysBetweenDate(ByRef P_Day)

        On Error GoTo Err1
        Dim i As Integer
        Dim j As Integer
        Dim wk_day1 As Integer
        Dim Sno As Integer
        Dim Day1 As Date
        Dim Day2 As Date
        With Sk_FrmHolidayManagement
            Dim Sql As String = String.Empty
            Dim R As Recordset
            Dim Wholiday As String = String.Empty
            Dim Wday As String = String.Empty
            Dim Total As Integer

            ' Both period dates must be filled in; otherwise nothing changes.
            If Replace(.MaskEdBox4.Text, " ", "") = "//" Then Exit Function
            If Replace(.MaskEdBox5.Text, " ", "") = "//" Then Exit Function

            R = New Recordset
            Sql = "Select * From Weeklyholiday"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Total = R.RecordCount
            If Total > 0 Then
                Wday = R.Fields("Weekday").Value
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            ' The comparison ignores case and surrounding spaces. An empty Weeklyholiday table
            ' gives an empty Wday, which differs from any day name, so the type W rows are
            ' cleared.
            If Wday.Trim.ToUpper <> P_Day.ToString.Trim.ToUpper Then
                Wholiday = "Select * From Weeklyholidaydetail Where Type = 'W'"
                R.Open(Wholiday, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

                Total = R.RecordCount

                If Total > 0 Then
                    ' Deleting the current record and moving next walks the whole set, removing
                    ' all type W rows; type N rows are untouched.
                    While R.EOF = False
                        R.Delete()
                        R.MoveNext()
                    End While
                End If

                If R IsNot Nothing Then
                    R.Close()
                End If

                Call Sk_ResizeWeeklyHolidayGrid()

            End If

            ' The period and the new weekday are saved before generation, so the next call
            ' compares against this P_Day and keeps the existing rows.
            Call Sk_SaveWeeklyHolidayPeriod(.MaskEdBox4.Text, .MaskEdBox5.Text, P_Day)

            ' Day names map to Weekday numbers counted from Sunday = 1. Only the exact upper-case
            ' names match, which is the form Sk_DayNameValidate produces. Any other text leaves
            ' wk_day1 at 0, which Weekday never returns, so no holidays are added.
            If P_Day = "SUNDAY" Then wk_day1 = 1
            If P_Day = "MONDAY" Then wk_day1 = 2
            If P_Day = "TUESDAY" Then wk_day1 = 3
            If P_Day = "WEDNESDAY" Then wk_day1 = 4
            If P_Day = "THURSDAY" Then wk_day1 = 5
            If P_Day = "FRIDAY" Then wk_day1 = 6
            If P_Day = "SATURDAY" Then wk_day1 = 7

            Day1 = CDate(.MaskEdBox4.Text)
            Day2 = CDate(.MaskEdBox5.Text)

            ' The loop stops before Day2, so the end date itself is never added. With a Monday as
            ' start date, the Monday two weeks later as end date and MONDAY as P_Day, the first
            ' two Mondays are added and the end date is not.
            While Day1 < Day2
                j = Weekday(Day1, vbSunday)
                If Val(j) = Val(wk_day1) Then
                    ' Dates already shown in the grid are skipped, so running it twice over the
                    ' same period with the same weekday adds nothing new.
                    If Sk_DuplicateDate(.MSHFlexGrid3, Day1) = False Then
                        Sno = Sk_SaveWeeklyHoliday(Day1, P_Day)
                        i = .MSHFlexGrid3.Rows
                        .MSHFlexGrid3.Rows = i + 1
                        .MSHFlexGrid3.set_TextMatrix(i, 0, Format(Day1, "dd/MM/yyyy"))
                        .MSHFlexGrid3.set_TextMatrix(i, 1, P_Day)
                        .MSHFlexGrid3.set_TextMatrix(i, 2, Sno)
                        ' Day1 is a Date here, so column 3 receives a real yyyyMMdd key for the
                        ' sort.
                        .MSHFlexGrid3.set_TextMatrix(i, 3, Format(Day1, "yyyyMMdd"))
                    End If
                End If
                Day1 = DateAdd(DateInterval.Day, 1, Day1)
            End While

            If .MSHFlexGrid3.Rows > 1 Then
                .MSHFlexGrid3.FixedRows = 1
            End If

            ' Sorting on column 3 once, after the loop, puts the generated rows and the earlier
            ' rows together in date order.
            .MSHFlexGrid3.Col = 3
            .MSHFlexGrid3.Sort = 1
        End With
        Exit Function
Err1:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when any data row of P_Tgt has a column 0 date equal to P_Date; blank cells are
    ''' skipped and the header is never checked. The cell text goes through a Date variable, so
    ''' dates are compared by value, not as text.
    ''' </summary>
    Public Function Sk_DuplicateDate(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Date As Object) As Boolean

        On Error Resume Next
        Dim i As Integer
        Dim wk_Date As Date

        Sk_DuplicateDate = False

        For i = 1 To P_Tgt.Rows - 1
            If P_Tgt.get_TextMatrix(i, 0).Trim <> "" Then
                wk_Date = P_Tgt.get_TextMatrix(i, 0)
                If wk_Date = CDate(P_Date) Then
                    Sk_DuplicateDate = True
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Keeps the holiday period in Weeklyholiday as a single record: when the table is empty it
    ''' inserts one, otherwise it overwrites the first record's Fromdate, Todate and Weekday.
    ''' </summary>
    Public Function Sk_SaveWeeklyHolidayPeriod(ByRef P_Date1, ByRef P_Date2, ByRef P_Wday) As Integer

        On Error Resume Next
        Dim R As Recordset
        Dim Total As Integer
        Dim Sql As String = String.Empty

        With Sk_FrmHolidayManagement

            R = New Recordset
            Total = 0

            Sql = "Select * From Weeklyholiday"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            Total = R.RecordCount
            If Total = 0 Then
                R.AddNew()
            End If

            R.Fields("Fromdate").Value = P_Date1
            R.Fields("Todate").Value = P_Date2
            R.Fields("Weekday").Value = P_Wday

            If Total = 0 Then
                R.Update()
            Else
                R.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If Total = 0 Then
                R.Update()
            Else
                R.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If R IsNot Nothing Then
                R.Close()
            End If
        End With
    End Function

    ''' <summary>
    ''' Inserts a type W row into Weeklyholidaydetail and returns its Sno. The next number comes
    ''' from the largest Sno in the whole table, national rows included. Weekly and national
    ''' holidays therefore share one sequence, and SK_DeleteHolidaySno can delete by Sno alone.
    ''' </summary>
    Public Function Sk_SaveWeeklyHoliday(ByRef P_Date, ByRef P_Remarks) As Integer

        On Error GoTo Err1
        Dim i As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        With Sk_FrmHolidayManagement
            R = New Recordset
            i = 0

            Sql = "Select Max(Val(Sno)) As Sno From Weeklyholidaydetail"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Dim total As Integer = R.RecordCount
            If total > 0 Then
                If IsDBNull(R.Fields("Sno").Value) = False Then
                    If R.Fields("Sno").Value.ToString <> "" Then
                        i = R.Fields("Sno").Value
                    Else
                        i = ""
                    End If
                Else
                    i = ""
                End If
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            i = i + 1
            Sql1 = "Select * From Weeklyholidaydetail"
            R.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            R.AddNew()

            ' The date is stored as passed: a Date when called from SK_AddSundaysBetweenDate, the
            ' mask box text when called from Sk_FillWeeklyHolidayGrid.
            R.Fields("Sno").Value = Val(i)
            R.Fields("Date").Value = P_Date
            R.Fields("Type").Value = "W"

            ' Remarks are stored trimmed, and a blank remark leaves the field unset.
            If P_Remarks.ToString.Trim <> "" Then
                R.Fields("Remarks").Value = P_Remarks.ToString.Trim
            End If

            R.Update()
            ' The returned Sno is read back from the saved record, and the grid's column 2 keeps
            ' it for removal.
            Sk_SaveWeeklyHoliday = R.Fields("Sno").Value

            If R IsNot Nothing Then
                R.Close()
            End If
        End With
        Exit Function
Err1:
        Resume Next
    End Function

    ''' <summary>
    ''' Type N twin of Sk_SaveWeeklyHoliday, drawing on the same serial sequence; only the Type
    ''' value written differs.
    ''' </summary>
    Public Function Sk_SaveNationalHoliday(ByRef P_Date, ByRef P_Remarks) As Integer

        On Error Resume Next
        Dim i As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        With Sk_FrmHolidayManagement
            R = New Recordset
            i = 0

            Sql = "Select Max(Val(Sno)) As Sno From Weeklyholidaydetail"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Dim total As Integer = R.RecordCount
            If total > 0 Then
                If IsDBNull(R.Fields("Sno").Value) = False Then
                    If R.Fields("Sno").Value.ToString <> "" Then
                        i = R.Fields("Sno").Value
                    Else
                        i = ""
                    End If
                Else
                    i = ""
                End If
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            i = i + 1
            Sql1 = "Select * From Weeklyholidaydetail"
            R.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            R.AddNew()

            R.Fields("Sno").Value = Val(i)
            R.Fields("Date").Value = P_Date
            R.Fields("Type").Value = "N"

            If P_Remarks.ToString.Trim <> "" Then
                R.Fields("Remarks").Value = P_Remarks.ToString.Trim
            End If

            R.Update()
            Sk_SaveNationalHoliday = R.Fields("Sno").Value

            If R IsNot Nothing Then
                R.Close()
            End If
        End With
    End Function

    ''' <summary>
    ''' Deletes the first Weeklyholidaydetail row whose numeric Sno matches, whatever its type;
    ''' because the sequence is shared, that row belongs to only one of the two lists.
    ''' </summary>
    Public Function SK_DeleteHolidaySno(ByRef P_Sno As Object)

        On Error Resume Next
        Dim R As New Recordset
        Dim Total As Integer
        Dim Sql As String = String.Empty

        Sql = "Select * From Weeklyholidaydetail Where Val(Sno) = '" & SK_SqlText(P_Sno) & "'"
        R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        Total = R.RecordCount
        If Total > 0 Then
            R.Delete()
        End If

        If R IsNot Nothing Then
            R.Close()
        End If
    End Function

    ''' <summary>
    ''' Loads the holiday tab. The stored period and weekday go into MaskEdBox4, MaskEdBox5 and
    ''' Text9. MSHFlexGrid3 is then bound to the type W rows and MSHFlexGrid4 to the type N rows,
    ''' each ordered by date.
    ''' </summary>
    Public Sub Sk_GetWeeklyHolidayAll()

        On Error GoTo Err1
        Dim i As Integer
        Dim Total As Integer
        Dim R As Recordset
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        Dim Sql2 As String = String.Empty
        With Sk_FrmHolidayManagement

            R = New Recordset

            Sql = "Select * From Weeklyholiday"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            Total = R.RecordCount

            If Total > 0 Then
                ' A null or empty stored date leaves its mask box as it is.
                If IsDBNull(R.Fields("Fromdate").Value) = False Then
                    If R.Fields("Fromdate").Value.ToString <> "" Then
                        .MaskEdBox4.Text = Format(R.Fields("Fromdate").Value, "dd/MM/yyyy")
                    End If
                End If

                If IsDBNull(R.Fields("Todate").Value) = False Then
                    If R.Fields("Todate").Value.ToString <> "" Then
                        .MaskEdBox5.Text = Format(R.Fields("Todate").Value, "dd/MM/yyyy")
                    End If
                End If

                If R.Fields("Weekday").Value.ToString <> "" Then
                    .Text9.Text = R.Fields("Weekday").Value
                End If
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            .MSHFlexGrid3.Clear()
            .MSHFlexGrid3.Rows = 2
            .MSHFlexGrid3.get_Cols(4)
            .MSHFlexGrid3.FixedRows = 1
            .MSHFlexGrid3.FixedCols = 0

            ' The query returns the four grid columns in order: the display date, the remarks, the
            ' Sno, and the yyyyMMdd sort key.
            Sql1 = "Select Format(Date,'dd/MM/yyyy'),Remarks,Sno,Format(Date,'yyyyMMdd') From Weeklyholidaydetail Where Type = 'W' Order By Date"
            ' With a dynamic cursor RecordCount may not be reported, so an empty result is
            ' detected through EOF instead.
            R.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            If R.EOF = False Then
                .MSHFlexGrid3.Recordset = R
            Else
                ' An empty result drops the blank row and repaints the header with the fixed
                ' colours, as the resize routines do.
                .MSHFlexGrid3.Rows = .MSHFlexGrid3.Rows - 1

                For i = 0 To .MSHFlexGrid3.Cols - 1
                    .MSHFlexGrid3.Row = 0
                    .MSHFlexGrid3.Col = i
                    .MSHFlexGrid3.CellBackColor = .MSHFlexGrid3.BackColorFixed
                    .MSHFlexGrid3.CellForeColor = .MSHFlexGrid3.ForeColorFixed
                Next
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            ' Widths and captions are set after binding so they apply to the layout the recordset
            ' produced; the two key columns are cut to one twip.
            .MSHFlexGrid3.set_ColWidth(0, 1350)
            .MSHFlexGrid3.set_ColWidth(1, 3800)
            .MSHFlexGrid3.set_ColWidth(2, 1)
            .MSHFlexGrid3.set_ColWidth(3, 1)

            .MSHFlexGrid3.set_TextMatrix(0, 0, "Date")
            .MSHFlexGrid3.set_TextMatrix(0, 1, "Remarks")
            .MSHFlexGrid3.set_ColAlignment(0, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid3.set_ColAlignment(1, 1)
            .MSHFlexGrid3.set_ColAlignmentFixed(1, 1)

            ' MSHFlexGrid4 gets the same treatment for type N rows, with a wider Remarks column.
            .MSHFlexGrid4.Rows = 0
            .MSHFlexGrid4.Rows = 2
            .MSHFlexGrid4.Cols = 4
            .MSHFlexGrid4.FixedRows = 1
            .MSHFlexGrid4.FixedCols = 0

            Sql2 = "Select Format(Date,'dd/MM/yyyy'),Remarks,Sno,Format(Date,'yyyyMMdd') From Weeklyholidaydetail Where Type = 'N' Order By Date"
            R.Open(Sql2, pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            If R.EOF = False Then
                .MSHFlexGrid4.Recordset = R
            Else
                .MSHFlexGrid4.Rows = .MSHFlexGrid4.Rows - 1

                For i = 0 To .MSHFlexGrid4.Cols - 1
                    .MSHFlexGrid4.Row = 0
                    .MSHFlexGrid4.Col = i
                    .MSHFlexGrid4.CellBackColor = .MSHFlexGrid4.BackColorFixed
                    .MSHFlexGrid4.CellForeColor = .MSHFlexGrid4.ForeColorFixed
                Next
            End If

            If R IsNot Nothing Then
                R.Close()
            End If

            .MSHFlexGrid4.set_ColWidth(0, 1350)
            .MSHFlexGrid4.set_ColWidth(1, 5550)
            .MSHFlexGrid4.set_ColWidth(2, 1)
            .MSHFlexGrid4.set_ColWidth(3, 1)

            .MSHFlexGrid4.set_TextMatrix(0, 0, "Date")
            .MSHFlexGrid4.set_TextMatrix(0, 1, "Remarks")
            .MSHFlexGrid4.set_ColAlignment(0, 1)
            .MSHFlexGrid4.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid4.set_ColAlignment(1, 1)
            .MSHFlexGrid4.set_ColAlignmentFixed(1, 1)
        End With
        Exit Sub
Err1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes meetings in bulk after asking which set: all of them, only the discontinued ones
    ''' (Continue False), or those whose mdate falls in a range chosen through Module2.Get_Dialog.
    ''' The meeting grid is reloaded afterwards.
    ''' </summary>
    Public Sub SK_ClearMettingDetail()

        On Error GoTo Err1
        Dim Rows As Integer
        Dim Date1 As Date
        Dim Date2 As Date
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        Dim Sql2 As String = String.Empty

        Dim R As New Recordset
        Dim cusDialog As New cusParty

        cusDialog.List1.Items.Clear()
        cusDialog.List2.Items.Clear()
        cusDialog.List3.Items.Clear()
        cusDialog.List4.Items.Clear()

        ' The order of these entries matters: GetSelected(0), (1) and (2) below choose the delete
        ' query by position.
        cusDialog.List2.Items.Add("All Messages")
        cusDialog.List2.Items.Add("All Discontiued Messages")
        cusDialog.List2.Items.Add("All Messages UpTo Date")
        cusDialog.List2.SelectionMode = SelectionMode.One
        ' The first option is preselected, so accepting the dialog unchanged deletes every
        ' meeting.
        cusDialog.List2.SetSelected(0, True)

        cusDialog.List1.Visible = False
        cusDialog.List2.Visible = True
        cusDialog.List3.Visible = False
        cusDialog.List4.Visible = False

        cusDialog.List2.Left = cusDialog.List1.Left
        cusDialog.List2.Width = 300
        cusDialog.List2.Height = 67
        cusDialog.Width = 260
        cusDialog.Command1.Top = cusDialog.List2.Bottom + 2
        cusDialog.FormBorderStyle = FormBorderStyle.FixedSingle
        cusDialog.Command2.Top = cusDialog.List2.Bottom + 2
        cusDialog.Command1.Left = cusDialog.List2.Left + 2
        cusDialog.Command2.Left = cusDialog.Command1.Left + cusDialog.Command1.Width + 20
        cusDialog.Label1.Width = cusDialog.Width
        cusDialog.Label1.Left = 0
        cusDialog.Height = 147
        cusDialog.CancelButton = cusDialog.Command2
        cusDialog.lblStat.Text = 0

        cusDialog.ShowDialog()
        If cusDialog.List2.Items.Count = 0 Then Exit Sub

        ' A lblStat of 2 after the dialog closes ends the routine without deleting anything, and
        ' lblStat is set back to 0.
        If cusDialog.lblStat.Text = 2 Then
            cusDialog.lblStat.Text = 0
            Exit Sub
        End If

        If cusDialog.List2.GetSelected(0) Then
            Sql = "Select * From [Meeting]"
            R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        Else
            If cusDialog.List2.GetSelected(1) Then
                ' Discontinued means Continue False, which is how a ticked Check1 is saved.
                Sql1 = "Select * From [Meeting] Where [Continue] = False"
                R.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            Else
                If cusDialog.List2.GetSelected(2) Then
                    ' The range comes back in pms.cdt1 and pms.cdt2 and is used in an inclusive
                    ' Between with #-delimited dates.
                    Call Module2.Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                    Date1 = Format(pms.cdt1, "MM/dd/yyyy")
                    Date2 = Format(pms.cdt2, "MM/dd/yyyy")
                    Sql2 = "Select * From [Meeting] Where mdate Between #" & Date1 & "# And #" & Date2 & "#"
                    R.Open(Sql2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                End If
            End If
        End If

        Rows = R.RecordCount
        If Rows > 0 Then
            ' Each record is deleted and the cursor moved on, so the whole chosen set is removed.
            While R.EOF = False
                R.Delete()
                R.MoveNext()
            End While
        End If

        If R IsNot Nothing Then
            R.Close()
        End If

        cusDialog.Close()
        ' The grid is rebuilt from the table, so it shows only the meetings that remain.
        Call SK_GetMeetingDetail()
        Exit Sub
Err1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the trimmed Remarks of the Headdetail row whose trimmed Head equals P_Head. With no
    ''' such row, or a null or empty Remarks, it returns an empty string.
    ''' </summary>
    Public Function SK_HeadRemarks(ByRef P_Head)

        On Error Resume Next
        Dim Remarks As String = String.Empty
        Dim Sql As String = String.Empty
        Dim Total As Integer
        Dim R As New Recordset

        Sql = "Select * From Headdetail Where ltrim(rtrim([Head])) = '" & SK_SqlText(P_Head.ToString.Trim) & "'"
        R.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Total = R.RecordCount
        If Total > 0 Then
            If IsDBNull(R.Fields("Remarks").Value) = False Then
                If R.Fields("Remarks").Value.ToString <> "" Then
                    Remarks = R.Fields("Remarks").Value
                Else
                    Remarks = ""
                End If
            Else
                Remarks = ""
            End If
        End If

        If R IsNot Nothing Then
            R.Close()
        End If

        SK_HeadRemarks = Remarks.Trim
    End Function

    ''' <summary>
    ''' Expands the text typed in P_Nbox into a full upper-case day name and returns True. When
    ''' nothing matches it returns False and leaves the box unchanged. A blank box returns True. For
    ''' example, WED becomes WEDNESDAY.
    ''' </summary>
    Public Function Sk_DayNameValidate(ByRef P_Nbox As TextBox) As Boolean

        On Error GoTo Err1
        Dim set1 As String = String.Empty
        Dim str1 As String = String.Empty
        Dim str2 As String = String.Empty
        Dim str3 As String = String.Empty
        Dim str4 As String = String.Empty
        Dim str5 As String = String.Empty
        Dim str6 As String = String.Empty
        Dim str7 As String = String.Empty
        Dim wk1 As Integer
        Dim wk2 As Integer
        Dim wk3 As Integer
        Dim wk4 As Integer
        Dim wk5 As Integer
        Dim wk6 As Integer
        Dim wk7 As Integer
        Dim wk8 As Integer
        If P_Nbox.Text.Trim <> "" Then
            str7 = "SUNDAY"
            str6 = "MONDAY"
            str5 = "TUESDAY"
            str4 = "WEDNESDAY"
            str3 = "THURSDAY"
            str2 = "FRIDAY"
            str1 = "SATURDAY"
            set1 = P_Nbox.Text.Trim.ToUpper
            ' For each day starting with the same letter, InStr checks that the typed text occurs
            ' in that day's name; a hit sets the day's flag.
            If Microsoft.VisualBasic.Left(set1, 1) = "S" Then wk8 = InStr(str7, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "M" Then wk7 = InStr(str6, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "T" Then wk6 = InStr(str5, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "W" Then wk5 = InStr(str4, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "T" Then wk4 = InStr(str3, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "F" Then wk3 = InStr(str2, set1)
            If Microsoft.VisualBasic.Left(set1, 1) = "S" Then wk2 = InStr(str1, set1)
            ' Later lines overwrite earlier ones, so on ambiguous input the later day wins. S
            ' matches both SUNDAY and SATURDAY and gives SATURDAY, and T gives THURSDAY. SU gives
            ' SUNDAY and TU gives TUESDAY, because the other name does not contain them.
            If wk8 > 0 Then wk1 = 1
            If wk7 > 0 Then wk1 = 2
            If wk6 > 0 Then wk1 = 3
            If wk5 > 0 Then wk1 = 4
            If wk4 > 0 Then wk1 = 5
            If wk3 > 0 Then wk1 = 6
            If wk2 > 0 Then wk1 = 7
            ' wk1 follows Weekday numbering with Sunday = 1, the same numbering
            ' SK_AddSundaysBetweenDate uses.
            Select Case wk1
                Case 1
                    P_Nbox.Text = "SUNDAY"
                    Sk_DayNameValidate = True
                Case 2
                    P_Nbox.Text = "MONDAY"
                    Sk_DayNameValidate = True
                Case 3
                    P_Nbox.Text = "TUESDAY"
                    Sk_DayNameValidate = True
                Case 4
                    P_Nbox.Text = "WEDNESDAY"
                    Sk_DayNameValidate = True
                Case 5
                    P_Nbox.Text = "THURSDAY"
                    Sk_DayNameValidate = True
                Case 6
                    P_Nbox.Text = "FRIDAY"
                    Sk_DayNameValidate = True
                Case 7
                    P_Nbox.Text = "SATURDAY"
                    Sk_DayNameValidate = True
                Case Else
                    Sk_DayNameValidate = False
            End Select
        Else
            Sk_DayNameValidate = True
        End If
        Exit Function
Err1:
        Resume Next
    End Function


    ''' <summary>
    ''' Saves the reminder settings in parameter2 as name and value rows. It first inserts any of
    ''' MeetingReminderIn, ReminderShowOnStart and ReminderShowOnEnd that is missing, so each Find
    ''' below has a record to land on. It then writes Text10 and the states of Check3 and Check4
    ''' into FieldValue1.
    ''' </summary>
    Public Function JK_AcceptReminderDetail()

        On Error GoTo Err1
        Dim rs As New ADODB.Recordset
        Dim Sql As String = String.Empty
        Dim Sql1 As String = String.Empty
        Dim Sql2 As String = String.Empty
        Dim Sql3 As String = String.Empty

        Sql = "select * from parameter2 where FieldName1='MeetingReminderIn'"
        rs.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        If rs.RecordCount <= 0 Then
            pms.G_Con.Execute("insert into parameter2(FieldName1) values('MeetingReminderIn')")
        End If

        If rs IsNot Nothing Then
            rs.Close()
        End If

        Sql1 = "select * from parameter2 where FieldName1='ReminderShowOnStart'"
        rs.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        If rs.RecordCount <= 0 Then
            pms.G_Con.Execute("insert into parameter2(FieldName1) values('ReminderShowOnStart')")
        End If

        If rs IsNot Nothing Then
            rs.Close()
        End If

        Sql2 = "select * from parameter2 where FieldName1='ReminderShowOnEnd'"
        rs.Open(Sql2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        If rs.RecordCount <= 0 Then
            pms.G_Con.Execute("insert into parameter2(FieldName1) values('ReminderShowOnEnd')")
        End If

        If rs IsNot Nothing Then
            rs.Close()
        End If

        Dim rs1 As New ADODB.Recordset
        Sql3 = "select * from parameter2"
        ' A single recordset over the whole table is searched for each name in turn.
        rs1.Open(Sql3, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        rs1.Find("FieldName1 = 'MeetingReminderIn'")
        ' Val keeps the reminder value numeric; a blank or non-numeric Text10 is stored as 0.
        rs1.Fields("FieldValue1").Value = Val(Sk_FrmHolidayManagement.Text10.Text)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)
        ' Find searches forward from the current record, so Requery returns the cursor to the
        ' start before the next name is looked up. Without it, a name stored before the previous
        ' one would not be found.
        rs1.Requery()

        rs1.Find("FieldName1 = 'ReminderShowOnStart'")
        rs1.Fields("FieldValue1").Value = Val(Sk_FrmHolidayManagement.Check3.Checked)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)
        rs1.Requery()

        rs1.Find("FieldName1 = 'ReminderShowOnEnd'")
        rs1.Fields("FieldValue1").Value = Val(Sk_FrmHolidayManagement.Check4.Checked)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)
        rs1.UpdateBatch(AffectEnum.adAffectCurrent)

        If rs1 IsNot Nothing Then
            rs1.Close()
        End If

        If rs IsNot Nothing Then rs = Nothing
        If rs1 IsNot Nothing Then rs1 = Nothing
        Exit Function
Err1:
        Resume Next
    End Function


    ''' <summary>
    ''' Reads the three parameter2 settings back into Text10, Check3 and Check4; a setting whose
    ''' value is Null leaves its control unchanged.
    ''' </summary>
    Public Function JK_GetReminderDetail()
        On Error Resume Next
        Dim Sql As String = String.Empty
        Dim rs As New ADODB.Recordset

        Sql = "select * from parameter2"
        rs.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rs.Find("FieldName1 = 'MeetingReminderIn'")

        If IsDBNull(rs.Fields("FieldValue1").Value) = False Then
            Sk_FrmHolidayManagement.Text10.Text = rs.Fields("FieldValue1").Value
        End If

        ' As in JK_AcceptReminderDetail, Requery returns to the first record before each forward
        ' Find.
        rs.Requery()
        rs.Find("FieldName1 = 'ReminderShowOnStart'")

        If IsDBNull(rs.Fields("FieldValue1").Value) = False Then
            ' Any nonzero stored value ticks the box, and zero clears it.
            Sk_FrmHolidayManagement.Check3.Checked = Val(rs.Fields("FieldValue1").Value)
        End If

        rs.Requery()
        rs.Find("FieldName1 = 'ReminderShowOnEnd'")

        If IsDBNull(rs.Fields("FieldValue1").Value) = False Then
            Sk_FrmHolidayManagement.Check4.Checked = Val(rs.Fields("FieldValue1").Value)
        End If

        If rs IsNot Nothing Then rs.Close()
        If rs IsNot Nothing Then rs = Nothing

    End Function

    ''' <summary>
    ''' Fills ListView1 with the operators whose group is nonzero, sorted by name, leaving out the
    ''' logged-in operator (compared without regard to case). Each item's Tag holds that operator's
    ''' Sno as text. JK_SaveSpecialDateEntry joins these Tags into OperatorRightView, and
    ''' JK_GetSpecialDateEntry matches against them.
    ''' </summary>
    Public Function JK_LoadListViewForOperator()
        On Error Resume Next
        Dim Sql As String = String.Empty
        Dim rs As New ADODB.Recordset

        With Sk_FrmHolidayManagement
            Sql = "select Sno,UserName from Operator where val(group) <> 0 order by UserName "
            rs.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' The list is cleared before filling, so ticks from an earlier load are dropped and
            ' only those restored by JK_GetSpecialDateEntry appear.
            .ListView1.Items.Clear()

            If rs.RecordCount > 0 Then

                While rs.EOF = False
                    If rs.Fields("UserName").Value.ToString.ToUpper <> pms.LoginOperator.ToUpper Then
                        Dim lstSpecialreminder As ListViewItem = .ListView1.Items.Add(CStr(rs.Fields("UserName").Value))
                        lstSpecialreminder.Tag = rs.Fields("sno").Value.ToString
                    End If

                    rs.MoveNext()
                End While

            End If
            If rs IsNot Nothing Then rs.Close()
            If rs IsNot Nothing Then rs = Nothing
        End With
    End Function

    ''' <summary>
    ''' Adds a special date reminder for the logged-in operator. It requires date, message and name
    ''' in that order, saves the reminder, then appends a row with the new Sno in column 5 and the
    ''' operator number in column 6 and clears the inputs. Address and contact number may stay
    ''' blank.
    ''' </summary>
    Public Sub JK_FillSpecialDateEntryGrid()

        On Error Resume Next
        Dim i As Integer
        Dim Sno As Integer

        With Sk_FrmHolidayManagement
            If Replace(.MaskEdBox6.Text, " ", "") = "//" Then
                MsgBox("Please Enter Date ???", MsgBoxStyle.Information)
                .MaskEdBox6.Focus()

            ElseIf .TxtMessage.Text.Trim = "" Then
                MsgBox("Please Enter Message ???", MsgBoxStyle.Information)
                .TxtMessage.Focus()

            ElseIf .TxtName.Text.Trim = "" Then
                MsgBox("Please Enter Name ???", MsgBoxStyle.Information)
                .TxtName.Focus()

            Else
                Sno = JK_SaveSpecialDateEntry()

                If Val(Sno) > 0 Then
                    i = .MSHFlexGrid5.Rows
                    .MSHFlexGrid5.Rows = i + 1

                    If Replace(.MaskEdBox6.Text, " ", "") <> "//" Then
                        .MSHFlexGrid5.set_TextMatrix(i, 0, .MaskEdBox6.Text)
                    End If

                    .MSHFlexGrid5.set_TextMatrix(i, 1, .TxtMessage.Text.Trim)
                    .MSHFlexGrid5.set_TextMatrix(i, 2, .TxtName.Text.Trim)
                    .MSHFlexGrid5.set_TextMatrix(i, 3, .TxtAddress.Text.Trim)
                    .MSHFlexGrid5.set_TextMatrix(i, 4, .TxtContactNo.Text.Trim)
                    .MSHFlexGrid5.set_TextMatrix(i, 5, Val(Sno))
                    .MSHFlexGrid5.set_TextMatrix(i, 6, JK_ModUserRightGlobalfunction.JK_CodeInt("UserName", "Sno", pms.LoginOperator, "Operator", pms.G_Con))

                    If .MSHFlexGrid5.Rows > 1 Then
                        .MSHFlexGrid5.FixedRows = 1
                    End If

                    .TxtMessage.Text = ""
                    .TxtName.Text = ""
                    .TxtAddress.Text = ""
                    .TxtContactNo.Text = ""

                    .MaskEdBox6.Mask = ""
                    .MaskEdBox6.Text = ""
                    .MaskEdBox6.Mask = "##/##/####"
                    .MaskEdBox6.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves special reminder data for the logged-in operator in one of two modes. With cOM1 = 1 it
    ''' replaces the operator's single SpecialReminder record, which lists the operators allowed to
    ''' view, and returns 0. With the default 0 it inserts a SpecialReminderDetail record from the
    ''' input boxes and returns its new Sno.
    ''' </summary>
    Public Function JK_SaveSpecialDateEntry(Optional ByVal cOM1 As Object = 0) As Integer
        On Error GoTo Err1
        Dim i As Integer, j As Integer, Rs_SRDRecord As New ADODB.Recordset
        Dim k As Integer, Sql As String = String.Empty, Sql1 As String = String.Empty
        Dim Sql2 As String = String.Empty, Sql3 As String = String.Empty
        Dim h As Integer

        With Sk_FrmHolidayManagement
            Rs_SRDRecord = New ADODB.Recordset
            h = 0
            ' k is the operator number JK_CodeInt gives for the logged-in user name; both tables
            ' store it as OperatorNo.
            k = JK_ModUserRightGlobalfunction.JK_CodeInt("UserName", "Sno", pms.LoginOperator, "Operator", pms.G_Con)

            If cOM1 = 1 Then
                ' Deleting first and then adding keeps one SpecialReminder record per operator.
                Sql = "Delete * From [SpecialReminder] Where OperatorNo=" & Val(k)
                ' A DELETE opened through the recordset returns no rows and leaves the recordset
                ' closed, which is why the same object can be opened again on the next line.
                Rs_SRDRecord.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

                Sql1 = "Select * From [SpecialReminder]"
                Rs_SRDRecord.Open(Sql1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                Rs_SRDRecord.AddNew()

                Rs_SRDRecord.Fields("OperatorNo").Value = k
                ' OperatorRightView defaults to the operator's own number and is replaced when any
                ' list item is ticked.
                Rs_SRDRecord.Fields("OperatorRightView").Value = Rs_SRDRecord.Fields("OperatorNo").Value
                Dim str As String = String.Empty

                ' Tags of ticked items are joined with commas and no spaces. Ticking operators
                ' tagged 3 and 7 stores "3,7", which JK_GetSpecialDateEntry splits on commas to
                ' tick them again.
                For i = 0 To .ListView1.Items.Count - 1
                    If .ListView1.Items(i).Checked = True Then
                        If str = "" Then
                            str = .ListView1.Items(i).Tag
                        Else
                            str = str & "," & .ListView1.Items(i).Tag
                        End If
                    End If
                Next

                If str.Trim <> "" Then
                    Rs_SRDRecord.Fields("OperatorRightView").Value = str
                End If

                Rs_SRDRecord.Update()
                Rs_SRDRecord.Update()

                If Rs_SRDRecord IsNot Nothing Then Rs_SRDRecord.Close()
                JK_SaveSpecialDateEntry = 0
            End If

            If cOM1 = 0 Then
                ' The next Sno is one above the largest stored; h stays 0 on an empty table, so
                ' the first record gets 1.
                Sql2 = "Select Max(Val(Sno)) As Sno From [SpecialReminderDetail]"
                Rs_SRDRecord.Open(Sql2, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                j = Rs_SRDRecord.RecordCount

                If j > 0 Then
                    If IsDBNull(Rs_SRDRecord.Fields("Sno").Value) = False Then
                        If Rs_SRDRecord.Fields("Sno").Value.ToString <> "" Then h = Val(Rs_SRDRecord.Fields("Sno").Value)
                    End If
                End If

                If Rs_SRDRecord IsNot Nothing Then Rs_SRDRecord.Close()

                h = h + 1
                Sql3 = "Select * From [SpecialReminderDetail]"
                Rs_SRDRecord.Open(Sql3, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                Rs_SRDRecord.AddNew()
                Rs_SRDRecord.Fields("Sno").Value = Val(h)

                ' A blank date leaves Rdate unset; the other text fields are stored trimmed,
                ' including blank ones.
                If Replace(.MaskEdBox6.Text, " ", "") <> "//" Then
                    Rs_SRDRecord.Fields("Rdate").Value = .MaskEdBox6.Text
                End If

                Rs_SRDRecord.Fields("Message").Value = .TxtMessage.Text.Trim
                Rs_SRDRecord.Fields("Name").Value = .TxtName.Text.Trim
                Rs_SRDRecord.Fields("Address").Value = .TxtAddress.Text.Trim
                Rs_SRDRecord.Fields("ContactNo").Value = .TxtContactNo.Text.Trim
                Rs_SRDRecord.Fields("OperatorNo").Value = k

                Rs_SRDRecord.Update()
                Rs_SRDRecord.Update()
                Rs_SRDRecord.Close()

                JK_SaveSpecialDateEntry = Val(h)
            End If
        End With
        Exit Function
Err1:
        Resume Next
    End Function

    ''' <summary>
    ''' Resets MSHFlexGrid5 to a header row with Date, Message, Name, Address and ContactNo
    ''' captions, and narrows the key columns after ContactNo to one twip.
    ''' </summary>
    Public Sub JK_ResizeSpecialDateEntryGrid()

        On Error Resume Next
        Dim I As Integer

        With Sk_FrmHolidayManagement
            .MSHFlexGrid5.Rows = 0
            .MSHFlexGrid5.Rows = 2
            .MSHFlexGrid5.Cols = 6
            .MSHFlexGrid5.FixedRows = 1

            .MSHFlexGrid5.set_TextMatrix(0, 0, "Date")
            .MSHFlexGrid5.set_ColWidth(0, 1330)
            .MSHFlexGrid5.set_ColAlignment(0, 1)
            .MSHFlexGrid5.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid5.set_TextMatrix(0, 1, "Message")
            .MSHFlexGrid5.set_ColWidth(1, 3300)
            .MSHFlexGrid5.set_ColAlignment(1, 1)
            .MSHFlexGrid5.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid5.set_TextMatrix(0, 2, "Name")
            .MSHFlexGrid5.set_ColWidth(2, 2000)
            .MSHFlexGrid5.set_ColAlignment(2, 1)
            .MSHFlexGrid5.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid5.set_TextMatrix(0, 3, "Address")
            .MSHFlexGrid5.set_ColWidth(3, 2600)
            .MSHFlexGrid5.set_ColAlignment(3, 1)
            .MSHFlexGrid5.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid5.set_TextMatrix(0, 4, "ContactNo")
            .MSHFlexGrid5.set_ColWidth(4, 1300)
            .MSHFlexGrid5.set_ColAlignment(4, 1)
            .MSHFlexGrid5.set_ColAlignmentFixed(4, 1)

            .MSHFlexGrid5.set_ColWidth(5, 1)
            .MSHFlexGrid5.set_ColWidth(6, 1)
            .MSHFlexGrid5.Rows = .MSHFlexGrid5.Rows - 1

            For I = 0 To .MSHFlexGrid5.Cols - 1
                .MSHFlexGrid5.Row = 0
                .MSHFlexGrid5.Col = I
            Next
        End With
    End Sub

    ''' <summary>
    ''' Loads the special date tab for the logged-in operator. It ticks the ListView1 operators
    ''' listed in this operator's SpecialReminder record, then appends one grid row per
    ''' SpecialReminderDetail record of this operator, in RDate order.
    ''' </summary>
    Public Sub JK_GetSpecialDateEntry()

        On Error GoTo Err1
        Dim i As Integer, j As Integer, k As Integer
        Dim Total As Integer, Rs_SpeciaDatelEntry As New ADODB.Recordset
        Dim Sql As String = String.Empty, Sql1 As String = String.Empty, Operator_No As Integer
        Dim Found As Boolean

        With Sk_FrmHolidayManagement
            JK_ResizeSpecialDateEntryGrid()

            Rs_SpeciaDatelEntry = New ADODB.Recordset
            Operator_No = Val(JK_ModUserRightGlobalfunction.JK_CodeInt("UserName", "Sno", pms.LoginOperator, "Operator", pms.G_Con))

            Sql = "Select * From SpecialReminder Where OperatorNo = " & Operator_No

            Rs_SpeciaDatelEntry.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            Total = Rs_SpeciaDatelEntry.RecordCount
            If Total > 0 Then
                ' OperatorRightView is split on commas, and each ListView item is ticked when its
                ' Tag equals one of the parts exactly. The match is text against text, so it
                ' depends on the plain comma-joined numbers JK_SaveSpecialDateEntry writes.
                Dim ItemsArray() As String = Split(Rs_SpeciaDatelEntry.Fields("OperatorRightView").Value, ",")
                For j = 0 To .ListView1.Items.Count - 1
                    Found = False
                    For k = 0 To ItemsArray.Length - 1
                        Dim viewOperatorSno As String = String.Empty
                        viewOperatorSno = .ListView1.Items(j).Tag
                        ' Items that do not match are left as they are; they start unticked
                        ' because the list was reloaded just before.
                        If ItemsArray(k) = viewOperatorSno Then
                            Found = True
                            .ListView1.Items(j).Checked = True
                            Exit For
                        End If
                    Next
                Next
            End If

            If Rs_SpeciaDatelEntry IsNot Nothing Then
                Rs_SpeciaDatelEntry.Close()
            End If

            Sql1 = "SELECT * From SpecialReminderDetail Where OperatorNo = " & Operator_No & " Order By RDate"
            Rs_SpeciaDatelEntry.Open(Sql1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            Total = Rs_SpeciaDatelEntry.RecordCount
            If Total > 0 Then
                While Rs_SpeciaDatelEntry.EOF = False
                    i = .MSHFlexGrid5.Rows
                    .MSHFlexGrid5.Rows = i + 1

                    If IsDBNull(Rs_SpeciaDatelEntry.Fields("RDate").Value) = False Then
                        If Rs_SpeciaDatelEntry.Fields("RDate").Value.ToString <> "" Then
                            ' Stored dates are shown as dd/MM/yyyy; null or empty fields leave
                            ' their cell blank.
                            .MSHFlexGrid5.set_TextMatrix(i, 0, Format(CDate(Rs_SpeciaDatelEntry.Fields("RDate").Value), "dd/MM/yyyy"))
                        End If
                    End If

                    If IsDBNull(Rs_SpeciaDatelEntry.Fields("Message").Value) = False Then
                        If Rs_SpeciaDatelEntry.Fields("Message").Value.ToString <> "" Then
                            .MSHFlexGrid5.set_TextMatrix(i, 1, Rs_SpeciaDatelEntry.Fields("Message").Value)
                        End If
                    End If

                    If IsDBNull(Rs_SpeciaDatelEntry.Fields("Name").Value) = False Then
                        If Rs_SpeciaDatelEntry.Fields("Name").Value.ToString <> "" Then
                            .MSHFlexGrid5.set_TextMatrix(i, 2, Rs_SpeciaDatelEntry.Fields("Name").Value)
                        End If
                    End If

                    If IsDBNull(Rs_SpeciaDatelEntry.Fields("Address").Value) = False Then
                        If Rs_SpeciaDatelEntry.Fields("Address").Value.ToString <> "" Then
                            .MSHFlexGrid5.set_TextMatrix(i, 3, Rs_SpeciaDatelEntry.Fields("Address").Value)
                        End If
                    End If

                    If IsDBNull(Rs_SpeciaDatelEntry.Fields("ContactNo").Value) = False Then
                        If Rs_SpeciaDatelEntry.Fields("ContactNo").Value.ToString <> "" Then
                            .MSHFlexGrid5.set_TextMatrix(i, 4, Rs_SpeciaDatelEntry.Fields("ContactNo").Value)
                        End If
                    End If

                    ' Column 5 carries the Sno that JK_RemoveSpecialDateEntryGridItem deletes by,
                    ' and column 6 the operator number.
                    .MSHFlexGrid5.set_TextMatrix(i, 5, Rs_SpeciaDatelEntry.Fields("Sno").Value)
                    .MSHFlexGrid5.set_TextMatrix(i, 6, Rs_SpeciaDatelEntry.Fields("OperatorNo").Value)

                    Rs_SpeciaDatelEntry.MoveNext()
                End While
            End If

            If Rs_SpeciaDatelEntry IsNot Nothing Then
                Rs_SpeciaDatelEntry.Close()
            End If

            If .MSHFlexGrid5.Rows > 1 Then
                .MSHFlexGrid5.FixedRows = 1
            End If
        End With
        Exit Sub
Err1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Takes the selected special date back into the inputs, deletes its record by the Sno in
    ''' column 5, and removes the grid row the same way the other remove routines do.
    ''' </summary>
    Public Sub JK_RemoveSpecialDateEntryGridItem()

        On Error Resume Next
        Dim Sno As Object
        Dim Row_No As Integer

        With Sk_FrmHolidayManagement
            Row_No = .MSHFlexGrid5.Row
            If Row_No > 0 Then
                If .MSHFlexGrid5.get_TextMatrix(Row_No, 0).Trim <> "" Then
                    .MaskEdBox6.Text = .MSHFlexGrid5.get_TextMatrix(Row_No, 0)
                End If
                .TxtMessage.Text = .MSHFlexGrid5.get_TextMatrix(Row_No, 1)
                .TxtName.Text = .MSHFlexGrid5.get_TextMatrix(Row_No, 2)
                .TxtAddress.Text = .MSHFlexGrid5.get_TextMatrix(Row_No, 3)
                .TxtContactNo.Text = .MSHFlexGrid5.get_TextMatrix(Row_No, 4)
                Sno = .MSHFlexGrid5.get_TextMatrix(Row_No, 5)

                Call JK_DeleteSpecialDateEntry(Sno)

                .MSHFlexGrid5.set_RowPosition(Row_No, .MSHFlexGrid5.Rows - 1)
                .MSHFlexGrid5.Rows = .MSHFlexGrid5.Rows - 1
                .MaskEdBox6.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes one SpecialReminderDetail record by Sno, then the contactbook rows linked to that
    ''' record for the same operator.
    ''' </summary>
    Public Function JK_DeleteSpecialDateEntry(ByRef P_Sno As Object)

        On Error Resume Next
        Dim Total As Integer, Operator_no As Integer, Sql1 As String = String.Empty, Sql As String = String.Empty, rs As New ADODB.Recordset

        Sql = "Select * From [SpecialReminderDetail] Where Val(Sno) = '" & SK_SqlText(P_Sno) & "'"
        rs.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        Total = rs.RecordCount
        ' OperatorNo is read before the delete, because the fields of a deleted record can no
        ' longer be read for the contactbook query.
        Operator_no = rs.Fields("OperatorNo").Value
        If Total > 0 Then rs.Delete()
        If rs IsNot Nothing Then rs.Close()

        ' Contact book entries are keyed by detail number and operator number, so only the entries
        ' belonging to this reminder are removed.
        Sql1 = "delete * from contactbook where specialreminderdetailno=" & Val(P_Sno) & " and " & " operatorno=" & Operator_no & ""
        rs.Open(Sql1, pms.G_Con)
        If rs IsNot Nothing Then rs.Close()
        If rs IsNot Nothing Then rs = Nothing
    End Function

    ''' <summary>
    ''' Clears all special date reminders of the logged-in operator, both the detail records and the
    ''' SpecialReminder viewer record. It then reloads the operator list and the special date grid
    ''' so the tab shows the empty state.
    ''' </summary>
    Public Function JK_DeleteSpecialDateALLEntry()

        On Error Resume Next
        Dim Total As Integer, operator_no As Integer, Sql As String = String.Empty, Sql1 As String = String.Empty, rs As New ADODB.Recordset
        operator_no = JK_ModUserRightGlobalfunction.JK_CodeInt("UserName", "Sno", pms.LoginOperator, "Operator", pms.G_Con)
        Sql = "Select * From [SpecialReminderDetail] Where Val(OperatorNo) = " & operator_no & ""

        rs.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        Total = rs.RecordCount
        If Total > 0 Then
            ' Delete followed by MoveNext steps through all matching detail records.
            While rs.EOF = False
                rs.Delete()
                rs.MoveNext()
            End While

        End If

        If rs IsNot Nothing Then rs.Close()

        Sql1 = "Select * From [SpecialReminder] Where Val(OperatorNo) = " & operator_no & ""
        rs.Open(Sql1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Total = rs.RecordCount
        If Total > 0 Then rs.Delete()
        If rs IsNot Nothing Then rs.Close()

        JK_LoadListViewForOperator()
        JK_GetSpecialDateEntry()
        Sk_FrmHolidayManagement.MaskEdBox6.Focus()
    End Function

    ''' <summary>
    ''' Puts the contact book controls back to their resting colours: text inputs white, the party
    ''' box and the browse and remove buttons set from fixed OLE colour values, and the accept,
    ''' delete and reject buttons lime.
    ''' </summary>
    Public Sub mkm_Lost_Focus()
        On Error Resume Next
        With Sk_FrmHolidayManagement
            .contacttype_COMBO.BackColor = Color.White
            .party_TXT.BackColor = ColorTranslator.FromOle(&HC0FFFF)
            .name_TXT.BackColor = Color.White
            .address_TXT.BackColor = Color.White
            .contactno_TXT.BackColor = Color.White
            .city_TXT.BackColor = Color.White
            .district_TXT.BackColor = Color.White
            .state_TXT.BackColor = Color.White
            .pincode_TXT.BackColor = Color.White
            .phone1_TXT.BackColor = Color.White
            .phone2_TXT.BackColor = Color.White
            .mobile1_TXT.BackColor = Color.White
            .mobile2_TXT.BackColor = Color.White
            .fax_TXT.BackColor = Color.White
            .email_TXT.BackColor = Color.White

            .accept_BTN.BackColor = Color.Lime
            .delete_BTN.BackColor = Color.Lime
            .reject_BTN.BackColor = Color.Lime
            .browse_BTN.BackColor = ColorTranslator.FromOle(&HC0C0C0)
            .remove_BTN.BackColor = ColorTranslator.FromOle(&HC0C0C0)

        End With
    End Sub

    ''' <summary>
    ''' Empties the contact book inputs. The party number is set to "0" rather than blank, the same
    ''' value mkm_get_contact_detail uses when no party name is shown.
    ''' </summary>
    Public Sub mkm_contactbook_clear()
        On Error Resume Next
        With Sk_FrmHolidayManagement
            .contacttype_COMBO.Text = ""
            .partyno_TXT.Text = "0"
            .party_no_txt.Text = ""
            .party_TXT.Text = ""
            .name_TXT.Text = ""
            .address_TXT.Text = ""
            .contactno_TXT.Text = ""
            .city_TXT.Text = ""
            .district_TXT.Text = ""
            .state_TXT.Text = ""
            .pincode_TXT.Text = ""
            .phone1_TXT.Text = ""
            .phone2_TXT.Text = ""
            .mobile1_TXT.Text = ""
            .mobile2_TXT.Text = ""
            .fax_TXT.Text = ""
            .email_TXT.Text = ""
            .ext_TXT.Text = ""
            .filename_TXT.Text = ""
            .ext_1_TXT.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Lets only digits and backspace through a key handler. Any other key code becomes 0, both in
    ''' the returned value and, because the argument is ByRef, in the caller's variable. Code 53,
    ''' the digit 5, is kept; code 65, the letter A, becomes 0.
    ''' </summary>
    Public Function KeyValidateOnlyNumeric(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim strValue As String = String.Empty
        strValue = "0123456789" & Chr(8)
        If InStr(strValue, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        Return Intkeyvalue
    End Function

    ''' <summary>
    ''' Loads the contact book entry for operator op_no and special reminder slno into the contact
    ''' inputs. When an entry is found, the accept button reads &amp;Modify and delete is enabled;
    ''' otherwise it reads &amp;Accept and delete is disabled. mkm_save_contact_detail uses that
    ''' caption to choose between update and insert.
    ''' </summary>
    Public Sub mkm_get_contact_detail(ByRef op_no As Short, ByRef slno As Short)
        On Error GoTo err_mkm_get_contact_detail
        Dim image_name As String, extension As String, file_image As String, picpath As String
        Dim temp() As String, rs As New Recordset, ext As String, Sql As String = String.Empty
        With Sk_FrmHolidayManagement
            rs = New Recordset

            Sql = "Select * from contactbook Where operatorno =" & op_no & " and specialreminderdetailno=" & slno & ""
            rs.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            If rs.RecordCount > 0 Then

                ' IIf maps each Null field to an empty string before it reaches a text box.
                .contacttype_COMBO.Text = IIf(IsDBNull(rs.Fields("contacttype").Value) = True, "", rs.Fields("contacttype").Value)
                .partyno_TXT.Text = IIf(IsDBNull(rs.Fields("partyno").Value) = True, "", rs.Fields("partyno").Value)
                ' The party number is forced to "0" when the party name box is blank.
                If .party_TXT.Text = "" Then .partyno_TXT.Text = "0"
                .name_TXT.Text = IIf(IsDBNull(rs.Fields("name").Value) = True, "", rs.Fields("name").Value)
                .contactno_TXT.Text = IIf(IsDBNull(rs.Fields("contactno").Value) = True, "", rs.Fields("contactno").Value)
                .address_TXT.Text = IIf(IsDBNull(rs.Fields("address").Value) = True, "", rs.Fields("address").Value)
                .city_TXT.Text = IIf(IsDBNull(rs.Fields("city").Value) = True, "", rs.Fields("city").Value)
                .district_TXT.Text = IIf(IsDBNull(rs.Fields("district").Value) = True, "", rs.Fields("district").Value)
                .state_TXT.Text = IIf(IsDBNull(rs.Fields("state").Value) = True, "", rs.Fields("state").Value)
                .pincode_TXT.Text = IIf(IsDBNull(rs.Fields("pincode").Value) = True, "", rs.Fields("pincode").Value)
                .phone1_TXT.Text = IIf(IsDBNull(rs.Fields("phone1").Value) = True, "", rs.Fields("phone1").Value)
                .phone2_TXT.Text = IIf(IsDBNull(rs.Fields("phone2").Value) = True, "", rs.Fields("phone2").Value)
                .mobile1_TXT.Text = IIf(IsDBNull(rs.Fields("mobile1").Value) = True, "", rs.Fields("mobile1").Value)
                .mobile2_TXT.Text = IIf(IsDBNull(rs.Fields("mobile2").Value) = True, "", rs.Fields("mobile2").Value)
                .fax_TXT.Text = IIf(IsDBNull(rs.Fields("fax").Value) = True, "", rs.Fields("fax").Value)
                .email_TXT.Text = IIf(IsDBNull(rs.Fields("email").Value) = True, "", rs.Fields("email").Value)
                .accept_BTN.Text = "&Modify"
                .delete_BTN.Enabled = True

                ' A picture is loaded only when contactimage is set and the contactimage folder
                ' exists under the application directory; otherwise the picture box is emptied.
                If Not IsDBNull(rs.Fields("contactimage").Value) Then
                    If Directory.Exists(My.Application.Info.DirectoryPath & "\contactimage") Then
                        image_name = rs.Fields("contactimage").Value

                        ' The extension is the part after the last dot: for 123.jpg the loop ends
                        ' with jpg. It is copied into ext_TXT and ext_1_TXT, from which the save
                        ' routine builds the file names.
                        temp = Split(image_name, ".")
                        For Each ext In temp
                            extension = ext
                        Next

                        .ext_TXT.Text = extension
                        .ext_1_TXT.Text = extension
                        file_image = rs.Fields("contactimage").Value
                        picpath = My.Application.Info.DirectoryPath & "\contactimage\" & file_image
                        ' filename_TXT keeps the full path, so a later save can copy the picture
                        ' from it.
                        .filename_TXT.Text = picpath
                        .contactimage.Image = Image.FromFile(picpath)

                    Else
                        .contactimage.Image = Nothing
                    End If
                Else
                    .contactimage.Image = Nothing
                End If
            Else
                .contactimage.Image = Nothing
                .accept_BTN.Text = "&Accept"
                .delete_BTN.Enabled = False
            End If

            If rs IsNot Nothing Then rs.Close()
            rs = Nothing
            image_name = Nothing
            temp = Nothing
            extension = Nothing
            file_image = Nothing
            picpath = Nothing
        End With
        Exit Sub
err_mkm_get_contact_detail:
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the contact inputs to contactbook. It inserts when btn is &amp;Accept and updates the
    ''' row for the same special reminder and operator when btn is &amp;Modify, then handles the
    ''' picture file in the contactimage folder.
    ''' </summary>
    Public Sub mkm_save_contact_detail(ByRef btn As String)
        On Error GoTo err_mkm_save_contact_detail
        Dim fso As Object, rs As Recordset, abc As Object, br As Object, s As String
        Dim image1 As Object, dest As String, image2 As String, dest2 As String
        Dim Sql As String = String.Empty

        abc = New Object()
        With Sk_FrmHolidayManagement
            If .contactimage.Image Is Nothing Then
                br = ""
            Else
                ' The stored image name is the reminder number and the operator number run
                ' together, plus the extension: slno 12, operator 3 and extension jpg give
                ' 123.jpg. With no picture shown, an empty name is stored.
                br = "" & .slno_TXT.Text & .operatorno_TXT.Text & "" & "." & "" & .ext_TXT.Text & ""
            End If

            ' After an insert the button changes to &Modify and delete is enabled, so the next
            ' save updates the same row.
            If btn = "&Accept" Then
                rs = New Recordset
                ' Text values go through SK_SqlText, while the contact name has its apostrophes
                ' removed instead. Numbers pass through Val, so a blank box stores 0.
                Sql = "insert into contactbook(contacttype,partyno,partyname,name,address,city,district, [state],pincode,phone1,phone2, mobile1,mobile2,fax,email,specialreminderdetailno, operatorno,contactno,contactimage) values('" & SK_SqlText(.contacttype_COMBO.Text) & "'," & Val(.partyno_TXT.Text) & ",'" & SK_SqlText(.party_TXT.Text) & "','" & .name_TXT.Text.Replace("'", "") & "','" & SK_SqlText(.address_TXT.Text) & "', '" & SK_SqlText(.city_TXT.Text) & "','" & SK_SqlText(.district_TXT.Text) & "','" & SK_SqlText(.state_TXT.Text) & "','" & SK_SqlText(.pincode_TXT.Text) & "','" & SK_SqlText(.phone1_TXT.Text) & "','" & SK_SqlText(.phone2_TXT.Text) & "','" & SK_SqlText(.mobile1_TXT.Text) & "','" & SK_SqlText(.mobile2_TXT.Text) & "','" & SK_SqlText(.fax_TXT.Text) & "', '" & SK_SqlText(.email_TXT.Text) & "'," & Val(.slno_TXT.Text) & "," & Val(.operatorno_TXT.Text) & ",  '" & SK_SqlText(.contactno_TXT.Text) & "','" & SK_SqlText(br) & "')"
                rs.Open(Sql, pms.G_Con)
                .accept_BTN.Text = "&Modify"
                .delete_BTN.Enabled = True
            End If
            If btn = "&Modify" Then
                rs = New Recordset
                ' The update is keyed on specialreminderdetailno and operatorno, the same pair
                ' mkm_get_contact_detail loads by.
                s = "update contactbook set contacttype='" & SK_SqlText(.contacttype_COMBO.Text) & "',partyno=" & Val(.partyno_TXT.Text) & ",  partyname='" & SK_SqlText(.party_TXT.Text) & "',name='" & SK_SqlText(.name_TXT.Text) & "',address='" & SK_SqlText(.address_TXT.Text) & "',  city='" & SK_SqlText(.city_TXT.Text) & "',district='" & SK_SqlText(.district_TXT.Text) & "',state='" & SK_SqlText(.state_TXT.Text) & "',  pincode='" & SK_SqlText(.pincode_TXT.Text) & "',phone1='" & SK_SqlText(.phone1_TXT.Text) & "',phone2='" & SK_SqlText(.phone2_TXT.Text) & "',  mobile1='" & SK_SqlText(.mobile1_TXT.Text) & "',mobile2='" & SK_SqlText(.mobile2_TXT.Text) & "',fax='" & SK_SqlText(.fax_TXT.Text) & "',  email='" & SK_SqlText(.email_TXT.Text) & "',contactno='" & SK_SqlText(.contactno_TXT.Text) & "',contactimage='" & SK_SqlText(br) & "'" & " where specialreminderdetailno=" & Val(.slno_TXT.Text) & " and " & " operatorno=" & Val(.operatorno_TXT.Text) & ""
                rs.Open(s, pms.G_Con)
            End If
            If .contactimage.Image Is Nothing Then
                If fso.FolderExists(My.Application.Info.DirectoryPath & "\contactimage") = True Then
                    image1 = "" & .slno_TXT.Text & .operatorno_TXT.Text & "" & "." & "" & .ext_1_TXT.Text & ""
                    dest = My.Application.Info.DirectoryPath & "\contactimage\" & image1
                    If fso.FileExists(dest) Then
                        fso.DeleteFile(dest)
                    End If
                    .ext_1_TXT.Text = ""
                End If
            Else
                If (abc.FolderExists(My.Application.Info.DirectoryPath & "\contactimage") = False) Then
                    abc.CreateFolder(My.Application.Info.DirectoryPath & "\contactimage")
                End If
                abc = Nothing
                image2 = "" & .slno_TXT.Text & .operatorno_TXT.Text & "" & "." & "" & .ext_TXT.Text & ""
                dest2 = My.Application.Info.DirectoryPath & "\contactimage\" & image2
                abc.GetFile(.filename_TXT.Text)
                abc.CopyFile(.filename_TXT.Text, dest2, True)
            End If
        End With
        Exit Sub
err_mkm_save_contact_detail:
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the contactbook row for the current reminder and operator after handling its picture
    ''' file, then returns the buttons to &amp;Accept with delete disabled.
    ''' </summary>
    Public Sub mkm_delete_contact_detail()
        On Error GoTo err_mkm_delete_contact_detail
        Dim rsImage As Recordset, subdir As String, rs As New Recordset, abc As Object, temp() As String
        Dim ext As Object, image1 As String, dest As String, extension As String
        Dim sql As String = String.Empty, sql1 As String = String.Empty
        With Sk_FrmHolidayManagement
            rsImage = New Recordset

            ' Only the stored picture name is read here, to get the extension of the file name
            ' built from slno and operator number.
            sql = "SELECT contactimage FROM contactbook where specialreminderdetailno=" & Val(.slno_TXT.Text) & " and " & " operatorno=" & Val(.operatorno_TXT.Text) & ""
            rsImage.Open(sql, pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not IsDBNull(rsImage.Fields("contactimage").Value) Then
                If abc.FolderExists(My.Application.Info.DirectoryPath & "\contactimage") = True Then
                    subdir = rsImage.Fields("contactimage").Value
                    temp = Split(subdir, ".")
                    For Each ext In temp
                        extension = ext
                    Next
                    image1 = "" & .slno_TXT.Text & .operatorno_TXT.Text & "" & "." & "" & extension & ""
                    dest = My.Application.Info.DirectoryPath & "\contactimage\" & image1
                    If (abc.FileExists(dest)) Then
                        abc.DeleteFile(dest)
                    End If

                End If
            End If
            If rsImage IsNot Nothing Then rsImage.Close()
            rs = New Recordset

            ' The row is deleted by the same two keys the load and save routines use.
            sql1 = "delete * from contactbook where specialreminderdetailno=" & Val(.slno_TXT.Text) & " and " & " operatorno=" & Val(.operatorno_TXT.Text) & ""
            rs.Open(sql1, pms.G_Con)
            .accept_BTN.Text = "&Accept"
            .delete_BTN.Enabled = False
        End With
        Exit Sub
err_mkm_delete_contact_detail:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the Windows temporary folder path obtained through GetTempPath.
    ''' </summary>
    Private Function GetTempDir() As String

        On Error Resume Next
        Dim RetVal As Integer, OutStr As String = String.Empty, OutStrLen As Object

        OutStr = New [String](vbNullChar, OutStrLen)

        RetVal = GetTempPath(OutStrLen, OutStr)

        If RetVal = 0 Then
            Exit Function
        End If

        ' GetTempPath returns the number of characters it wrote, so Left cuts the buffer down to
        ' the path; a return of 0 exits first and leaves the result empty.
        GetTempDir = Microsoft.VisualBasic.Left(OutStr, RetVal)
    End Function

End Module
