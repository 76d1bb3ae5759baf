' Helpers behind a financial-year form. The form holds the year's start and end dates, an entry
' row of month, from-date and to-date boxes, three list boxes used as parallel columns, and a
' count box. Entry rows are checked, appended to the lists, and pulled back out for editing.
' YearAdd writes MyYear1 as one header row and MyYear2 as one row per list index, and ShowYearData
' loads them back. Each list operation touches List1, List2 and List3 at the same index, and each
' routine runs under On Error Resume Next, so failing conversions or calls are skipped rather than
' raised.
Imports DateFormatDll

Module FinYear
    ''' <summary>
    ''' Puts focus back on the box when it holds text that is not a date; a box reported blank is
    ''' left alone.
    ''' </summary>
    Public Sub Chdate(ByRef target As Control)
        On Error Resume Next
        Dim IsBlank As Boolean = False

        IsBlank = IsMaskDateBlank(target)
        If IsBlank = True Then Exit Sub

        If IsDate(target.Text) Then
        Else
            target.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Warns and returns 1 when target's date is not strictly earlier than target1's, so 05/04/2024
    ''' in both gives 1; otherwise, or when target is blank, the untyped result stays Nothing.
    ''' </summary>
    Public Function CheckLess(ByRef target As Control, ByRef target1 As Control)
        On Error Resume Next
        Dim IsBlank As Boolean = False
        IsBlank = IsMaskDateBlank(target)
        If IsBlank = True Then Exit Function


        If CDate(target.Text) < CDate(target1.Text) Then
        Else
            MsgBox("Sorry! To Date Should Be Greater Than From Date", MsgBoxStyle.OkOnly)
            target1.Focus()
            CheckLess = 1
        End If
    End Function
    ''' <summary>
    ''' Checks the month, from and to boxes in that order and focuses the first blank one without
    ''' adding anything; a complete row is appended at the same index in all three lists.
    ''' </summary>
    Public Sub AddYearList(ByVal Formyear As Object)


        On Error Resume Next

        Dim IsBlank As Boolean = False
        IsBlank = IsMaskDateBlank(Formyear.Text3)
        If IsBlank = True Then
            Formyear.Text3.Focus()
            Exit Sub
        End If

        IsBlank = IsMaskDateBlank(Formyear.Text4)


        If IsBlank = True Then
            Formyear.Text4.Focus()
            Exit Sub
        End If

        IsBlank = IsMaskDateBlank(Formyear.Text5)
        If IsBlank = True Then
            Formyear.Text5.Focus()
            Exit Sub
        End If
        Formyear.List1.Items.Add(Formyear.Text3.Text)
        Formyear.List2.Items.Add(Formyear.Text4.Text)
        Formyear.List3.Items.Add(Formyear.Text5.Text)
        ' The mask is dropped before clearing and set again afterwards, so each box comes back
        ' empty with its month or full-date pattern.
        Formyear.Text3.Mask = ""
        Formyear.Text3.Text = ""
        Formyear.Text3.Mask = "##/####"
        Formyear.Text4.Mask = ""
        Formyear.Text4.Text = ""
        Formyear.Text4.Mask = "##/##/####"
        Formyear.Text5.Mask = ""
        Formyear.Text5.Text = ""
        Formyear.Text5.Mask = "##/##/####"

        Formyear.Text3.Focus()
        Formyear.Text6.Text = Formyear.List1.Items.Count
    End Sub
    ''' <summary>
    ''' Moves the selected row back into the edit boxes and removes it from all three lists at that
    ''' index; re-adding it with AddYearList places it at the end.
    ''' </summary>
    Public Sub ListYearClick(ByVal Formyear As Formyear)
        On Error Resume Next
        Dim Index As Integer
        Index = Formyear.List1.SelectedIndex
        Formyear.Text3.Text = Formyear.List1.Items(Index).ToString
        Formyear.Text4.Text = Formyear.List2.Items(Index).ToString
        Formyear.Text5.Text = Formyear.List3.Items(Index).ToString
        Formyear.List1.Items.RemoveAt(Index)
        Formyear.List2.Items.RemoveAt(Index)
        Formyear.List3.Items.RemoveAt(Index)
        Formyear.Text6.Text = Formyear.List1.Items.Count
        Formyear.Text4.Focus()
        Index = 0
    End Sub
    ''' <summary>
    ''' Warns and returns 1 when the entered month falls outside the year's months, else 0; a blank
    ''' month returns 0.
    ''' </summary>
    Function CheckMonth(Formyear As Formyear) As Integer
        On Error Resume Next
        CheckMonth = 0
        Dim IsBlank As Boolean = False
        IsBlank = IsMaskDateBlankExp(Formyear.Text3, False)
        If IsBlank = True Then Exit Function

        ' Each year bound is cut to its month and parsed again, so the comparison works by month:
        ' with a year of 01/04/2024 to 31/03/2025, 03/2025 passes as equal to the upper bound
        ' while 03/2024 fails.
        If CDate(Formyear.Text3.Text) < CDate(Format(CDate(Formyear.Text1.Text), "MM/yyyy")) Then
            MsgBox("Sorry!Wrong Month", MsgBoxStyle.OkOnly)
            Formyear.Text3.Focus()
            CheckMonth = 1
        ElseIf CDate(Formyear.Text3.Text) > CDate(Format(CDate(Formyear.Text2.Text), "MM/yyyy")) Then
            MsgBox("Sorry!Wrong Month", MsgBoxStyle.OkOnly)
            Formyear.Text3.Focus()
            CheckMonth = 1
        End If
    End Function
    ''' <summary>
    ''' Replaces the saved year: deletes the first MyYear1 row and writes a new header, then deletes
    ''' every MyYear2 row and adds one per list index.
    ''' </summary>
    Public Sub YearAdd(Formyear As Formyear)
        On Error Resume Next
        Dim i As Integer

        MyYear1.MoveFirst()
        MyYear1.Delete()
        MyYear1.AddNew()
        MyYear1.Fields("fdate").Value = CDate(Trim(Formyear.Text1.Text))
        MyYear1.Fields("todate").Value = CDate(Trim(Formyear.Text2.Text))
        MyYear1.Fields("noofitems").Value = Val(Trim(Formyear.Text6.Text))
        MyYear1.Update()

        If MyYear2.RecordCount > 0 Then
            MyYear2.MoveFirst()
            ' The cursor moves on after each Delete until EOF, which clears the table before the
            ' list rows are written.
            While (MyYear2.EOF = False)
                MyYear2.Delete()
                MyYear2.Update()
                If MyYear2.EOF = False Then
                    MyYear2.MoveNext()
                End If
            End While
        End If
        If Formyear.List1.Items.Count > 0 Then
            For i = 0 To Formyear.List1.Items.Count - 1
                MyYear2.AddNew()
                ' Month is stored as MM/yyyy text, and the dates come from List2 and List3 at the
                ' same index.
                MyYear2.Fields("month").Value = Format(CDate(Trim(Formyear.List1.Items.Item(i).ToString)), "MM/yyyy")
                MyYear2.Fields("fdate").Value = CDate(Trim(Formyear.List2.Items.Item(i).ToString))
                MyYear2.Fields("todate").Value = CDate(Trim(Formyear.List3.Items.Item(i).ToString))
                MyYear2.Update()
            Next
        End If
        i = 0
    End Sub
    ''' <summary>
    ''' Mytable1000's year bounds are written first, so they remain shown when no saved year exists.
    ''' </summary>
    Public Sub ShowYearData(Formyear As Formyear)
        On Error Resume Next
        Formyear.Text1.Text = Format(CDate(Mytable1000.Fields("yearfrom").Value), "dd/MM/yyyy")
        Formyear.Text2.Text = Format(CDate(Mytable1000.Fields("yearto").Value), "dd/MM/yyyy")

        ' Is Nothing gives True, which is -1 in Visual Basic; negated it is 1, so the test passes
        ' only when MyYear1 is Nothing.
        If -(MyYear1 Is Nothing = True) > 0 Then
            Formyear.Text1.Text = Format(CDate(Mytable1000.Fields("yearfrom").Value), "dd/MM/yyyy")
            Formyear.Text2.Text = Format(CDate(Mytable1000.Fields("yearto").Value), "dd/MM/yyyy")
            Exit Sub
        End If

        MyYear1.MoveFirst()
        Formyear.Text1.Text = Format(CDate(MyYear1.Fields("fdate").Value), "dd/MM/yyyy")
        Formyear.Text2.Text = Format(CDate(MyYear1.Fields("todate").Value), "dd/MM/yyyy")
        Formyear.Text6.Text = MyYear1.Fields("noofitems").Value
        ' Saved rows are appended after the lists' current items, one per MyYear2 row, in the same
        ' order in all three lists.
        If MyYear2.RecordCount > 0 Then
            MyYear2.MoveFirst()
            While (MyYear2.EOF = False)
                Formyear.List1.Items.Add(Format(CDate(MyYear2.Fields("month").Value), "MM/yyyy"))
                Formyear.List2.Items.Add(Format(CDate(MyYear2.Fields("fdate").Value), "dd/MM/yyyy"))
                Formyear.List3.Items.Add(Format(CDate(MyYear2.Fields("todate").Value), "dd/MM/yyyy"))
                MyYear2.MoveNext()
            End While
        End If
    End Sub
    ''' <summary>
    ''' Warns, returns 1 and stops at the first list item that meets the test below; otherwise
    ''' returns 0.
    ''' </summary>
    Public Function CheckRepeat1(ByRef target As Control, ByRef target1 As ListBox) As Integer
        On Error Resume Next


        Dim i As Integer, Tdate As Date, Ldate As Date
        CheckRepeat1 = 0
        For i = 0 To target1.Items.Count - 1

            If target.Text <> "" Then
                ' An untouched month mask holds only spaces and the separator, so removing the
                ' spaces leaves "/" and the value becomes Date.MinValue, the same as empty text.
                If Replace(target.Text, " ", "") = "/" Then
                    Tdate = Date.MinValue
                Else
                    Tdate = CDate(target.Text.Trim)
                End If
            Else
                Tdate = Date.MinValue
            End If

            Ldate = CDate(target1.Items(i).ToString.Trim)

            If Tdate = Date.MinValue Then

                If (Tdate = Ldate) Then
                    MsgBox("Sorry!Duplicate Month Not Allowed", MsgBoxStyle.OkOnly)
                    target.Focus()
                    CheckRepeat1 = 1
                    Exit For
                End If
            End If

        Next
        i = 0
        s = Nothing
    End Function
    Public Sub ListYearSelect(ByVal Formyear As Formyear)
        On Error Resume Next
        Dim Index As Integer
        Index = Formyear.List1.SelectedIndex
        Formyear.List2.SelectedIndex = Index
        Formyear.List3.SelectedIndex = Index
        Index = 0
    End Sub
    ''' <summary>
    ''' Selects the row after List1's in List2 and List3; past the last row the index is out of
    ''' range, the error is skipped and their selection stays unchanged.
    ''' </summary>
    Public Sub ListYearSelect1(ByVal Formyear As Formyear)
        On Error Resume Next
        Dim Index As Integer
        Index = Formyear.List1.SelectedIndex
        Formyear.List2.SelectedIndex = Index + 1
        Formyear.List3.SelectedIndex = Index + 1
        Index = 0
    End Sub
    ''' <summary>
    ''' Selects the row before List1's; with List1 on row 0 the index is -1, which clears the
    ''' selection in List2 and List3.
    ''' </summary>
    Public Sub ListYearSelect2(ByVal Formyear As Formyear)
        On Error Resume Next
        Dim Index As Integer
        Index = Formyear.List1.SelectedIndex
        Formyear.List2.SelectedIndex = Index - 1
        Formyear.List3.SelectedIndex = Index - 1
        Index = 0
    End Sub
    ''' <summary>
    ''' Finds the MyYear2 row whose month matches the given date's month and year, so 15/06/2024
    ''' matches 06/2024. Its dates go to cdt1 and cdt2, with null fields as Date.MinValue, and the
    ''' function returns 1. No match or non-date input returns 0 and leaves cdt1 and cdt2 untouched.
    ''' </summary>
    Function SearchFdate(ByRef target As Object) As Integer
        On Error Resume Next
        SearchFdate = 0
        Dim i As Integer = 0, ldate As Date, Tdate As Date

        If IsDate(target) Then
            MyYear2.MoveFirst()
            While (MyYear2.EOF = False)
                If Format(CDate(target), "MM/yyyy") = Format(CDate(MyYear2.Fields("month").Value), "MM/yyyy") Then

                    If IsDBNull(MyYear2.Fields("fdate").Value) = True Then
                        ldate = Date.MinValue
                    Else
                        ldate = CDate(MyYear2.Fields("fdate").Value)
                    End If
                    If IsDBNull(MyYear2.Fields("todate").Value) = True Then
                        Tdate = Date.MinValue
                    Else
                        Tdate = CDate(MyYear2.Fields("todate").Value)
                    End If

                    cdt1 = ldate
                    cdt2 = Tdate
                    i = i + 1
                    SearchFdate = i
                    Exit Function
                End If
                MyYear2.MoveNext()
            End While
            SearchFdate = i
        End If
        i = 0
        ldate = Date.MinValue
        Tdate = Date.MinValue
    End Function
End Module
