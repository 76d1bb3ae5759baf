' Keeps per-form, per-operator "frequent menu" text files and a favourites file, and reads one
' godown quantity from the stock database. WriteFrequentMenuMenujk records each use of a command
' as a "caption|method|source@count" line. MakeFrequentMenujk reads that file, sorts entries by
' count and rebuilds a drop-down whose items forward their clicks to existing menu items. The
' Clear History and More/Less items it adds are wired back into this module: one deletes the file,
' the other rebuilds the drop-down with a larger or default limit. The public routines run under
' On Error Resume Next, so a failing step is skipped rather than raised.
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop
Imports ADODB
Imports System.Data.SqlClient

Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Builds the drop-down from the usage file. Addlimitmore widens the number of items shown, and
    ''' Rearrange rewrites the file with its counts renumbered.
    ''' </summary>
    Public Sub MakeFrequentMenujk(ByVal MainMenujk As ToolStripMenuItem, ByVal ToolStripMenuItem As Object, ByRef MDIForm1 As Object, Optional ByVal Rearrange As Boolean = False, Optional ByVal Addlimitmore As Integer = 0)
        On Error Resume Next
        Dim RecordExceedIntegerLimit As Boolean = False
        Dim NoofRecordToRead As Integer = 0
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        Dim MyReader As System.IO.StreamReader
        Dim MenuFromFile As String = String.Empty
        Dim rsTemp As New ADODB.Recordset
        Dim I As Integer = 0
        Dim ConfiguredLimitValue As Integer = 0
        ' The maximum item count comes from the second column of this Parameter2 row. When the row
        ' is absent or its value is 0, 10 is used.
        rsTemp.Open("select FieldValue1,FiledValue2 from Parameter2 where ucase(FieldName1)='FREQUENTMENUMAX' and val(FieldValue1)=1", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        I = rsTemp.RecordCount
        If I > 0 Then
            ConfiguredLimitValue = Val(rsTemp.Fields(1).Value) : If ConfiguredLimitValue = 0 Then ConfiguredLimitValue = 10
        Else
            MainMenujk.Visible = True : ConfiguredLimitValue = 10
        End If
        rsTemp.Close()
        ' NoofRecordToRead keeps the base limit for the check after the loop. ConfiguredLimitValue
        ' adds the extra, so a base of 10 plus 15 from More gives 25.
        NoofRecordToRead = ConfiguredLimitValue
        ConfiguredLimitValue = ConfiguredLimitValue + Addlimitmore
        MenuFromFile = GetMenuOperationDirectory()
        If FSO.FolderExists(MenuFromFile) = False Then
            MainMenujk.Visible = False
            Exit Sub
        End If
        ' The upper-cased form name and operator select the file, which is the same name
        ' mnuClearHistory_Click builds. WriteFrequentMenuMenujk builds it too when its source
        ' equals the form name.
        MenuFromFile = IO.Path.Combine(GetMenuOperationDirectory(), "PMSFREQUENTMENU_" & MDIForm1.Name.ToUpper & "_" & pms.LoginOperator.ToUpper & ".TXT")
        If FSO.FileExists(MenuFromFile) = False Then
            MainMenujk.Visible = False
            Exit Sub
        End If
        MyReader = My.Computer.FileSystem.OpenTextFileReader(MenuFromFile)
        Dim CurrentRecordNo As Integer = 0
        Dim strMenuName As String()
        ' Clearing first keeps a rebuild from stacking a second copy of every item.
        If MainMenujk.HasDropDownItems Then MainMenujk.DropDownItems.Clear()
        CurrentRecordNo = 0

        Dim MenuString As String = String.Empty
        ' The key is the text before "@" (caption|method|source) and the value is the usage count
        ' after it.
        Dim sl As SortedList(Of String, Long) = New SortedList(Of String, Long)()

        While MyReader.Peek >= 0
            MenuString = MyReader.ReadLine
            strMenuName = Split(MenuString, "@")


            ' Only the first line for a key is kept. The ContainsKey check stops Add from raising
            ' on a later duplicate, whose count is ignored.
            If CurrentRecordNo = 0 Then
                sl.Add(strMenuName(0).ToString, strMenuName(1))
            Else
                If Not (sl.ContainsKey(strMenuName(0).ToString)) Then
                    sl.Add(strMenuName(0).ToString, strMenuName(1))
                End If
            End If


            CurrentRecordNo = CurrentRecordNo + 1
        End While

        ' Puts the most used entries first. The query is only evaluated when the loop below
        ' enumerates it.
        Dim sorted =
        From pair In sl
        Order By pair.Value Descending
        Select pair

        CurrentRecordNo = 1
        Dim mnuClearHistory As ToolStripMenuItem

        For Each s As KeyValuePair(Of String, Long) In sorted

            ' Clear History is added once, above the first entry, and only when the file holds at
            ' least one entry. Its Tag carries the form name, which the handler needs to rebuild
            ' the file path.
            If CurrentRecordNo = 1 Then
                mnuClearHistory = New ToolStripMenuItem
                mnuClearHistory.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
                mnuClearHistory.Image = My.Resources.Resources.delete
                mnuClearHistory.Text = "Clear History"
                mnuClearHistory.Tag = MDIForm1.Name.ToUpper
                mnuClearHistory.Name = "mnuclearhistory"
                mnuClearHistory.Visible = True
                MainMenujk.DropDownItems.Add(mnuClearHistory)
                ' Removing before adding guarantees a single subscription.
                RemoveHandler mnuClearHistory.Click, AddressOf mnuClearHistory_Click
                AddHandler mnuClearHistory.Click, AddressOf mnuClearHistory_Click
            End If

            ' Entries 1 to the limit become items. The first entry past the limit adds the
            ' More/Less item instead and ends the loop.
            If CurrentRecordNo <= ConfiguredLimitValue Then
                Dim MyMnu As ToolStripMenuItem
                MyMnu = New ToolStripMenuItem
                ' The key splits on "|": the first part is the caption, and the second part
                ' becomes Tag and Name. The third part is not used here.
                strMenuName = Split(s.Key.ToString, "|")
                MyMnu.Text = strMenuName(0)
                MyMnu.Tag = strMenuName(1)
                MyMnu.Name = strMenuName(1)
                MyMnu.Visible = True

                Dim _MnuItem As ToolStripMenuItem = Nothing
                On Error Resume Next

                If MyMnu.Tag <> "" Then

                    ' The target item is looked up on the passed form first, then on Form11. An
                    ' entry with no match adds no item but still uses up one slot of the limit.
                    _MnuItem = TryResolveMenuItemMember(MDIForm1, MyMnu.Tag)
                    If _MnuItem Is Nothing Then _MnuItem = TryResolveMenuItemMember(Form11, MyMnu.Tag)

                    If _MnuItem IsNot Nothing Then
                        MainMenujk.DropDownItems.Add(MyMnu)
                        ' Clicking the shortcut runs the original item's PerformClick, so the real
                        ' command executes.
                        RemoveHandler MyMnu.Click, AddressOf _MnuItem.PerformClick
                        AddHandler MyMnu.Click, AddressOf _MnuItem.PerformClick
                    End If

                End If

                CurrentRecordNo = CurrentRecordNo + 1
            Else
                RecordExceedIntegerLimit = True
                Dim mnuMore As ToolStripMenuItem
                mnuMore = New ToolStripMenuItem


                Dim strLegendText As String = String.Empty

                ' Addlimitmore above 0 means the list is already expanded, so the toggle offers
                ' Less. Its Tag holds the form, which mnuMore_Click passes back in.
                If Addlimitmore > 0 Then
                    strLegendText = "Less..."
                    mnuMore.Image = My.Resources.Resources.lessArrow
                Else
                    strLegendText = "More..."
                    mnuMore.Image = My.Resources.Resources.moreArrow
                End If

                mnuMore.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
                mnuMore.Text = strLegendText
                mnuMore.Tag = MDIForm1
                mnuMore.Name = "mnumore"
                mnuMore.Visible = True
                MainMenujk.DropDownItems.Add(mnuMore)
                RemoveHandler mnuMore.Click, AddressOf mnuMore_Click
                AddHandler mnuMore.Click, AddressOf mnuMore_Click
                Exit For
            End If

        Next

        ' This adds the toggle when every entry fit but more than the base count was shown. For
        ' example, with base 10, limit 25 and 18 entries, the loop ends at 19, which exceeds 10,
        ' so Less is added. With exactly 10 entries and no extra, the counter ends at 11, so More
        ' is added as well.
        If CurrentRecordNo > NoofRecordToRead And RecordExceedIntegerLimit = False Then

            Dim mnuMore As ToolStripMenuItem
            mnuMore = New ToolStripMenuItem


            Dim strLegendText As String = String.Empty

            If Addlimitmore > 0 Then
                strLegendText = "Less..."
                mnuMore.Image = My.Resources.Resources.lessArrow
            Else
                strLegendText = "More..."
                mnuMore.Image = My.Resources.Resources.moreArrow
            End If

            mnuMore.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
            mnuMore.Text = strLegendText
            mnuMore.Tag = MDIForm1
            mnuMore.Name = "mnumore"
            mnuMore.Visible = True
            MainMenujk.DropDownItems.Add(mnuMore)
            RemoveHandler mnuMore.Click, AddressOf mnuMore_Click
            AddHandler mnuMore.Click, AddressOf mnuMore_Click


        End If


        ' Rewrites each count as its rank in ascending order: the least used entry gets 1 and the
        ' most used gets n. This keeps the order while shrinking the numbers. Equal counts keep
        ' their SortedList key order.
        If Rearrange Then

            Dim W_Sr As Integer = 0
            Dim strToWrite As String = String.Empty

            MenuString = ""


            Dim sortedNew =
            From pair In sl
            Order By pair.Value Ascending
            Select pair

            For Each s As KeyValuePair(Of String, Long) In sortedNew
                W_Sr = W_Sr + 1
                MenuString = s.Key.ToString & "@" & W_Sr.ToString
                If strToWrite = "" Then
                    strToWrite = MenuString
                Else
                    strToWrite = strToWrite & vbCrLf & MenuString
                End If

            Next

            ' The reader must be closed before the file can be deleted. Opening for append
            ' afterwards then creates a fresh file.
            MyReader.Close()

            FSO.DeleteFile(MenuFromFile, True)

            If strToWrite <> "" Then
                Dim MyWriter As System.IO.StreamWriter
                MyWriter = My.Computer.FileSystem.OpenTextFileWriter(MenuFromFile, True)
                MyWriter.WriteLine(strToWrite)
                MyWriter.Close()
            End If


        End If

        MainMenujk.Visible = True
        MyReader.Close()
        FSO = Nothing
        Exit Sub


ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Deletes the usage file named from the Tag and the current operator, then empties the owning
    ''' drop-down, including this item itself. OwnerItem is reached late-bound.
    ''' </summary>
    Private Sub mnuClearHistory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MenuFromFile As String = String.Empty
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        MenuFromFile = IO.Path.Combine(GetMenuOperationDirectory(), "PMSFREQUENTMENU_" & eventSender.Tag & "_" & pms.LoginOperator.ToUpper & ".TXT")
        If FSO.FileExists(MenuFromFile) = False Then
            Exit Sub
        End If
        FSO.DeleteFile(MenuFromFile, True)

        Dim attachedMenu As ToolStripMenuItem = eventSender.owneritem
        attachedMenu.DropDownItems.Clear()

    End Sub

    ''' <summary>
    ''' Works as a toggle: More rebuilds with 15 extra items, and Less rebuilds with none. Each
    ''' toggle also renumbers the file, then reopens the drop-down so it stays visible.
    ''' </summary>
    Private Sub mnuMore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim intLimit As Integer = 0

        If eventSender.text = "More..." Then
            intLimit = 15
        Else
            intLimit = 0
        End If
        Dim attachedMenu As ToolStripMenuItem = eventSender.owneritem

        MakeFrequentMenujk(attachedMenu, "", eventSender.tag, True, intLimit)
        attachedMenu.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Records one use of a command by rewriting the whole usage file.
    ''' </summary>
    Public Sub WriteFrequentMenuMenujk(ByVal ModuleCaptionjk As String, ByVal MethodNamejk As String, ByVal Sourcejk As String)
        On Error Resume Next
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        Dim MenuText As String = String.Empty
        MenuText = ""
        ' A new entry starts at count 0. It stays at the top of the file only when no existing
        ' line shares its caption.
        MenuText = ModuleCaptionjk & "|" & MethodNamejk & "|" & Sourcejk & "@" & "0"

        Dim MenuFromFile As String = String.Empty
        MenuFromFile = GetMenuOperationDirectory()
        ' The folder is created on first write, whereas the readers hide the menu or exit when it
        ' is missing.
        If FSO.FolderExists(MenuFromFile) = False Then
            FSO.CreateFolder(MenuFromFile)
        End If
        MenuFromFile = IO.Path.Combine(GetMenuOperationDirectory(), "PMSFREQUENTMENU_" & Sourcejk.ToUpper & "_" & pms.LoginOperator.ToUpper & ".TXT")
        Dim MyReader As System.IO.StreamReader
        Dim MyWriter As System.IO.StreamWriter
        Dim CurrentRecordNo As Integer = 0
        Dim strMenuName As String()
        Dim MenuString As String = String.Empty
        Dim NewNo As Integer
        Dim XSplit As String()
        If FSO.FileExists(MenuFromFile) Then
            MyReader = My.Computer.FileSystem.OpenTextFileReader(MenuFromFile)

            CurrentRecordNo = 1
            While MyReader.Peek >= 0
                MenuString = MyReader.ReadLine
                strMenuName = Split(MenuString, "|")
                ' Only the caption before the first "|" is compared, ignoring case, so every line
                ' with that caption is incremented. For example, "Sales|mnuSales|MAIN@4" becomes
                ' "Sales|mnuSales|MAIN@5", and the pending "@0" line is removed from the text.
                If UCase(strMenuName(0)) = UCase(ModuleCaptionjk) Then
                    ' The version with a trailing line break is removed first, so no blank line is
                    ' left behind. The second Replace catches the case where the pending line is
                    ' the whole text.
                    MenuText = Replace(MenuText, ModuleCaptionjk & "|" & MethodNamejk & "|" & Sourcejk & "@" & "0" & vbCrLf, "")
                    MenuText = Replace(MenuText, ModuleCaptionjk & "|" & MethodNamejk & "|" & Sourcejk & "@" & "0", "")
                    CurrentRecordNo = CurrentRecordNo + 1
                    XSplit = Split(MenuString, "@")
                    NewNo = XSplit(1) + 1
                    MenuString = XSplit(0) & "@" & NewNo
                    If MenuText = "" Then
                        MenuText = MenuString
                    Else
                        MenuText = MenuText & vbCrLf & MenuString
                    End If
                Else
                    If MenuText = "" Then
                        MenuText = MenuString
                    Else
                        MenuText = MenuText & vbCrLf & MenuString
                    End If
                End If
            End While

            MyReader.Close()

            FSO.DeleteFile(MenuFromFile, True)
        End If

        ' Append is False, so the file is overwritten with the rebuilt text.
        MyWriter = My.Computer.FileSystem.OpenTextFileWriter(MenuFromFile, False)
        MyWriter.WriteLine(MenuText)
        MyWriter.Close()
        FSO = Nothing
    End Sub

    ''' <summary>
    ''' Sets the caption to "Remove Favourite" when PMSFAVOURITEMENU.TXT holds a line equal to
    ''' caption|method|source, ignoring case. Otherwise it sets "Set Favourite". When the folder is
    ''' missing, the caption is left unchanged.
    ''' </summary>
    Public Sub asEnableDisableFavouriteMenu(ByVal asModuleCaption As String, ByVal asMethodName As String, ByVal asSource As String, ByVal mnu As ToolStripMenuItem)
        On Error Resume Next


        Dim MenuFromFile As String = String.Empty
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject

        Dim MyReaderFile As System.IO.StreamReader
        Dim MenuString As String = String.Empty
        MenuString = ""
        MenuString = asModuleCaption & "|" & asMethodName & "|" & asSource

        Dim strCompare As String = String.Empty
        strCompare = ""

        MenuFromFile = GetMenuOperationDirectory()
        If FSO.FolderExists(MenuFromFile) = False Then
            Exit Sub
        End If
        MenuFromFile = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU.TXT")
        If FSO.FileExists(MenuFromFile) = False Then

            mnu.Text = "Set Favourite"
            Exit Sub
        End If

        Dim FoundItem As Boolean = False

        MyReaderFile = My.Computer.FileSystem.OpenTextFileReader(MenuFromFile)

        Dim StrFromFile As String = String.Empty
        While MyReaderFile.Peek >= 0
            StrFromFile = String.Empty
            StrFromFile = MyReaderFile.ReadLine()
            ' A whole line must match exactly apart from case. A partial match does not count, and
            ' the scan stops at the first hit.
            If UCase(StrFromFile) = UCase(MenuString) Then
                FoundItem = True
                Exit While
            End If
        End While


        MyReaderFile.Close()
        FSO = Nothing
        If FoundItem Then
            mnu.Text = "Remove Favourite"
        Else
            mnu.Text = "Set Favourite"
        End If
        Exit Sub


ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Returns the quantity of the stockgodown row for this product, batch and godown, or 0 when no
    ''' row exists. When several rows match, the first row's value is returned.
    ''' </summary>
    Public Function asGetGodownWiseQuntityFromStockGodownTable(ByRef asProductCode As Integer, ByRef asBatchNO As String, ByRef asGodownName As String) As Double
        On Error Resume Next
        Dim StrQry As String = String.Empty
        StrQry = ""
        ' Single quotes in the batch and godown names are doubled so they stay inside the SQL
        ' string literals.
        StrQry = "select quantity from stockgodown where pno1=" & asProductCode & " and batchno='" & Replace(asBatchNO, "'", "''") & "' and godownname='" & Replace(asGodownName, "'", "''") & "'"
        Dim rsT As Microsoft.Office.Interop.Access.Dao.Recordset
        rsT = pms.Db.OpenRecordset(StrQry, RecordsetTypeEnum.dbOpenDynaset)
        Dim stockInGodown As Integer = rsT.RecordCount

        Dim lgnQuantityInVoucher As Double = 0

        ' For a dynaset, RecordCount is nonzero as soon as any row exists, which is enough for
        ' this check.
        If stockInGodown > 0 Then
            lgnQuantityInVoucher = rsT.Fields("quantity").Value
        End If

        rsT.Close()


        Return lgnQuantityInVoucher
    End Function


End Module
