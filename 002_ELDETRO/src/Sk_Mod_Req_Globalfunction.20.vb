' Holds helpers shared across the application's forms, grouped into three areas. The first
' converts a tax-inclusive sale rate. The second filters keystrokes for mobile-number fields. The
' third configures the shared PopupMenuFrm1 right-click menu and maintains the favourites menu.
' Favourites live in pipe-delimited text files under an OPERATION folder beside the executable,
' one "caption|method|source" row each. Writers put the new row first and keep up to nine others,
' removers rewrite the file without the matching row, and MakeFavoriteMenujk rebuilds a dropdown
' from the per-form, per-operator file by finding each stored method name as a menu item on the
' form. Right-clicking a rebuilt item adds a "Remove" child, which deletes the row and rebuilds
' the menu.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Data.OleDb
Imports IWshRuntimeLibrary
Imports System.Web

Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' The textbox text changes only when the tax plan's first row (by descending orderby) is
    ''' flagged InclusiveInSaleRate. In that case the sale rate and MRP go through
    ''' Sk_RateWithoutTax_250310, and the result is formatted by pms.DecimalUpto24Num. In every
    ''' other case the textbox keeps its current text. Because errors resume at the next line, a
    ''' failed query or a missing field is skipped without any message.
    ''' </summary>
    Public Sub asSaleRateInclusinveWhileSalePlan(ByRef asSaleRateObject As System.Windows.Forms.TextBox, ByVal asTaxPlan As String, ByVal asSaleRate As Double, ByVal asMRP As Double)
        On Error Resume Next
        ' An empty plan name or a zero or negative rate returns before any database access,
        ' leaving the textbox as it was.
        If asTaxPlan = "" Then Exit Sub
        If asSaleRate <= 0 Then Exit Sub
        Dim asRateWithoutTax As Object
        Dim asSaleDbUpdate As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        ' The name is trimmed on both sides and single quotes are doubled, so a name containing an
        ' apostrophe stays inside the SQL string literal. Only the current (first) row of the
        ' result is read.
        asSaleDbUpdate = pms.Db.OpenRecordset("select taxplan.* from taxplan where taxname='" & Replace(LTrim(RTrim(asTaxPlan)), "'", "''") & "' order by orderby desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If asSaleDbUpdate.Fields("InclusiveInSaleRate").Value = True Then
            Dim asMRPForInclSale As Double = 0
            Dim asSaleRateForInclSale As Double = 0
            asSaleRateForInclSale = asSaleRate
            asMRPForInclSale = asMRP
            If asSaleRateForInclSale <= 0 Then Exit Sub
            asRateWithoutTax = asSaleRateForInclSale
            asRateWithoutTax = Sk_RateWithoutTax_250310(asRateWithoutTax, asTaxPlan, asMRPForInclSale)
            asSaleRateObject.Text = pms.DecimalUpto24Num(asRateWithoutTax)
        End If
        ' The recordset is closed on both branches, whether or not the rate was rewritten.
        asSaleDbUpdate.Close()
    End Sub


    ''' <summary>
    ''' Accepts digits, comma, backspace (8) and Enter (13), and zeroes any other key code in place
    ''' through ByRef as well as returning it. For example, 65 ('A') becomes 0, while 44 (',') and 8
    ''' pass through. A key code of 0 stays 0, because Chr(0) is not in the allowed set.
    ''' </summary>
    Public Function KeyValidateMobile(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim strvalidtest As String = String.Empty
        strvalidtest = "0123456789," & Chr(8) & Chr(13)
        If InStr(strvalidtest, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        Return Intkeyvalue
    End Function

    ''' <summary>
    ''' PopupMenuFrm1 is a single shared form, so any item this routine does not set keeps whatever
    ''' visibility an earlier call gave it. The first group compares form names exactly as given,
    ''' while the later groups compare through UCase.
    ''' </summary>
    Public Sub asShowFavouritMenu(ByVal frm As Object, ByVal asParentFormName As String, ByVal asMethodName As String, ByVal asSourceName As String)
        If asParentFormName = "Sale Entry" Or asParentFormName = "Money Receipt" Or
            asParentFormName = "Order In" Then
            PopupMenuFrm1.mnu4Scheme.Visible = False
            PopupMenuFrm1.mnu4Purchase.Visible = False
            PopupMenuFrm1.mnu4NetRate.Visible = False
            PopupMenuFrm1.pmsexptoprint.Visible = False
            PopupMenuFrm1.pmsmfg.Visible = False
            If asParentFormName = "Sale Entry" Then
                PopupMenuFrm1.mnuSaleCursorMovement.Visible = True
                PopupMenuFrm1.mnuAutoShowDPackConverter.Visible = True
                PopupMenuFrm1.mnuShowUnadjustedCreditNote.Visible = True
            Else
                PopupMenuFrm1.mnuAutoShowDPackConverter.Visible = False
                PopupMenuFrm1.mnuSaleCursorMovement.Visible = False
                PopupMenuFrm1.mnuShowUnadjustedCreditNote.Visible = False
            End If
        Else
            PopupMenuFrm1.mnuSaleCursorMovement.Visible = False
            PopupMenuFrm1.mnuAutoShowDPackConverter.Visible = False
        End If

        If UCase(asParentFormName) = "TRANSFEROUT ENTRY" Then
            PopupMenuFrm1.mnuTOUTAutoShowDPackConverter.Visible = True
        Else
            PopupMenuFrm1.mnuTOUTAutoShowDPackConverter.Visible = False
        End If
        If UCase(asParentFormName) = "PACKING SLIP" Then
            PopupMenuFrm1.mnuPACKAutoShowDPackConverter.Visible = True
        Else
            PopupMenuFrm1.mnuPACKAutoShowDPackConverter.Visible = False
        End If

        If UCase(asParentFormName) = "SALE ENTRY" Or UCase(asParentFormName) = "TRANSFEROUT ENTRY" Or
            UCase(asParentFormName) = "PACKING SLIP" Then
            PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Visible = True
        Else
            PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Visible = False
        End If
        If UCase(asParentFormName) = "SALE ENTRY" Then
            PopupMenuFrm1.mnuStopCursorOnCashDiscount.Visible = True
            PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Visible = True
            PopupMenuFrm1.mnuStopCursorOnOtherAdj.Visible = True
        Else
            PopupMenuFrm1.mnuStopCursorOnCashDiscount.Visible = False
            PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Visible = False
            PopupMenuFrm1.mnuStopCursorOnOtherAdj.Visible = False
        End If

        PopupMenuFrm1.mnuDoNotShowExtraFields.Visible = True
        ' The set-favourite item is handed to asEnableDisableFavouriteMenu along with the same
        ' three values, before the labels are filled and the popup is shown.
        asEnableDisableFavouriteMenu(asParentFormName, asMethodName, asSourceName, PopupMenuFrm1.mnuSetFavourit)
        PopupMenuFrm1.lblFormName.Text = (asParentFormName)
        PopupMenuFrm1.lblMethodName.Text = (asMethodName)
        PopupMenuFrm1.lblSourceName.Text = (asSourceName)
        ' frm is late-bound, so the object passed in must expose a PopupMenu method taking a menu
        ' and a mouse button.
        frm.PopupMenu(PopupMenuFrm1.mnupopupmenu4Format, Windows.Forms.MouseButtons.Right)
    End Sub
    ''' <summary>
    ''' Writes the shared PMSFAVOURITEMENU.TXT file, not the per-form file that MakeFavoriteMenujk
    ''' reads. The new row always goes first. After it come existing rows whose caption differs,
    ''' compared case-insensitively, so re-adding a caption moves it to the top instead of
    ''' duplicating it.
    ''' </summary>
    Public Sub asWriteFavouriteMenu(ByVal asModuleCaption As String, ByVal asMethodName As String, ByVal asSource As String)
        Dim asOverwrite As Object
        Dim FileSystemJK As New IWshRuntimeLibrary.FileSystemObjectClass
        Dim asBuildString As String = String.Empty
        asBuildString = ""
        asBuildString = asModuleCaption & "|" & asMethodName & "|" & asSource

        Dim asFavouriteFilePath As String = String.Empty

        ' The OPERATION folder is created if missing, so the writer below has a directory to write
        ' into.
        asFavouriteFilePath = GetMenuOperationDirectory()
        If FileSystemJK.FolderExists(asFavouriteFilePath) = False Then
            FileSystemJK.CreateFolder(asFavouriteFilePath)
        End If
        asFavouriteFilePath = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU.TXT")
        ' When no file exists yet, nothing is read and the file will contain only the new row.
        If FileSystemJK.FileExists(asFavouriteFilePath) = False Then

        Else

            Dim asRowString As String = String.Empty
            Dim ReadTextFile As System.IO.StreamReader = Nothing
            ReadTextFile = My.Computer.FileSystem.OpenTextFileReader(asFavouriteFilePath)
            ' The counter starts at 1 and is incremented before the test, so only values 2 to 10
            ' pass, which keeps nine old rows. For example, twelve existing rows with other
            ' captions produce a file of ten rows: the new one plus the first nine.
            Dim AsCounter As Integer = 1
            Do While ReadTextFile.Peek <> -1
                asRowString = ReadTextFile.ReadLine()
                Dim AsField() As String = Split(asRowString, "|")
                If UCase(AsField(0)) <> UCase(asModuleCaption) Then
                    AsCounter = AsCounter + 1
                    If AsCounter <= 10 Then
                        If asBuildString = "" Then
                            asBuildString = asRowString
                        Else
                            asBuildString = asBuildString & vbNewLine & asRowString

                        End If
                    End If
                End If
            Loop
            ReadTextFile.Close()
            ' The old file is deleted once fully read, and then written again from the built text.
            FileSystemJK.DeleteFile(asFavouriteFilePath, True)
        End If

        ' asOverwrite is never assigned, so the Nothing it holds converts to False for the append
        ' flag, and the writer creates a fresh file.
        Dim asWriteTextFile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(asFavouriteFilePath, asOverwrite)

        ' WriteLine adds a trailing newline. Readers stop when Peek returns -1 after it, so no
        ' empty row is read back.
        asWriteTextFile.WriteLine(asBuildString)
        asWriteTextFile.Close()

        FileSystemJK = Nothing
    End Sub
    ''' <summary>
    ''' Removes every row equal to the full "caption|method|source" text, compared
    ''' case-insensitively, so duplicate rows all go. It returns silently when the folder or file is
    ''' missing. If no rows remain, the file is deleted and not recreated.
    ''' </summary>
    Public Sub asRemoveFavouriteMenu(ByVal asModuleCaption As String, ByVal asMethodName As String, ByVal asSource As String)
        Dim asOverwrite As Object
        Dim FileSystemJK As New IWshRuntimeLibrary.FileSystemObjectClass
        Dim asBuildString As String = String.Empty
        asBuildString = ""
        asBuildString = asModuleCaption & "|" & asMethodName & "|" & asSource

        Dim asDeleteRowString As String = String.Empty
        asDeleteRowString = ""

        Dim asFavouriteFilePath As String = String.Empty

        asFavouriteFilePath = GetMenuOperationDirectory()
        If FileSystemJK.FolderExists(asFavouriteFilePath) = False Then Exit Sub

        asFavouriteFilePath = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU.TXT")
        If FileSystemJK.FileExists(asFavouriteFilePath) = False Then Exit Sub

        Dim asRowString As String = String.Empty
        Dim ReadTextFile As System.IO.StreamReader = Nothing

        ReadTextFile = My.Computer.FileSystem.OpenTextFileReader(asFavouriteFilePath)

        Do While ReadTextFile.Peek <> -1
            asRowString = ReadTextFile.ReadLine()
            If UCase(asRowString) <> UCase(asBuildString) Then
                If asDeleteRowString = "" Then
                    asDeleteRowString = asRowString
                Else
                    asDeleteRowString = asDeleteRowString & vbNewLine & asRowString

                End If
            End If
        Loop
        ReadTextFile.Close()

        FileSystemJK.DeleteFile(asFavouriteFilePath, True)

        If asDeleteRowString <> "" Then
            Dim asWriteTextFile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(asFavouriteFilePath, asOverwrite)

            asWriteTextFile.WriteLine(asDeleteRowString)
            asWriteTextFile.Close()
        End If

        FileSystemJK = Nothing
    End Sub

    ''' <summary>
    ''' Every favourites path is built from this folder under Application.StartupPath, so both
    ''' writers and readers agree on the location.
    ''' </summary>
    Private Function GetMenuOperationDirectory() As String
        Return System.IO.Path.Combine(Application.StartupPath, "OPERATION")
    End Function

    ''' <summary>
    ''' Looks up an instance member by name, public or not and ignoring case. It checks a
    ''' parameterless property first and a field second. The result is Nothing when the host or name
    ''' is missing, when the trimmed name is empty, when no member matches, or when the member's
    ''' value is not a ToolStripMenuItem. WithEvents variables in VB are exposed as properties,
    ''' which is why the property lookup can find designer menu items.
    ''' </summary>
    Private Function TryResolveMenuItemMember(ByVal menuHost As Object, ByVal memberName As Object) As ToolStripMenuItem
        If menuHost Is Nothing OrElse memberName Is Nothing Then Return Nothing

        Dim asMemberName As String = Convert.ToString(memberName).Trim()
        If asMemberName = String.Empty Then Return Nothing

        Dim asBindingFlags As System.Reflection.BindingFlags = _
            System.Reflection.BindingFlags.Instance Or _
            System.Reflection.BindingFlags.Public Or _
            System.Reflection.BindingFlags.NonPublic Or _
            System.Reflection.BindingFlags.IgnoreCase

        Dim asHostType As Type = menuHost.GetType()

        Dim asPropertyInfo As System.Reflection.PropertyInfo = asHostType.GetProperty(asMemberName, asBindingFlags)
        If asPropertyInfo IsNot Nothing AndAlso asPropertyInfo.GetIndexParameters().Length = 0 Then
            Return TryCast(asPropertyInfo.GetValue(menuHost, Nothing), ToolStripMenuItem)
        End If

        Dim asFieldInfo As System.Reflection.FieldInfo = asHostType.GetField(asMemberName, asBindingFlags)
        If asFieldInfo Is Nothing Then Return Nothing

        Return TryCast(asFieldInfo.GetValue(menuHost), ToolStripMenuItem)
    End Function

    ''' <summary>
    ''' Rebuilds asMainMenu from PMSFAVOURITEMENU_&lt;FORM NAME&gt;_&lt;OPERATOR&gt;.TXT, with both
    ''' parts in upper case. Each row's first field becomes the item text, and the second field
    ''' becomes its Name and the member looked up on MDIForm1. Rows whose member is not a menu item
    ''' on the form are dropped. Kept items then have their Tag replaced by the form, so the removal
    ''' handler can read Tag.Name.
    ''' </summary>
    Public Sub MakeFavoriteMenujk(ByVal asMainMenu As ToolStripMenuItem, ByVal ToolStripMenuItem As Object, ByRef MDIForm1 As Object)
        On Error GoTo ErrHand
        Dim JKFile As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObjectClass
        Dim Tsmif As System.IO.StreamReader

        Dim asFavouriteFilePath As String = String.Empty
        asFavouriteFilePath = GetMenuOperationDirectory()
        ' A missing folder only makes the menu visible. The file check below then finds no file
        ' and exits after clearing the old items.
        If JKFile.FolderExists(asFavouriteFilePath) = False Then
            asMainMenu.Visible = True
        End If

        asFavouriteFilePath = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU_" & (MDIForm1.Name).ToUpper & "_" & pms.LoginOperator.ToUpper & ".TXT")

        ' With no file for this form and operator, any earlier items are cleared so favourites
        ' from another operator or form do not linger.
        If JKFile.FileExists(asFavouriteFilePath) = False Then
            If asMainMenu.HasDropDownItems Then asMainMenu.DropDownItems.Clear()
            asMainMenu.Visible = True

            Exit Sub
        End If
        Tsmif = My.Computer.FileSystem.OpenTextFileReader(asFavouriteFilePath)
        Dim i As Integer = 0
        If asMainMenu.HasDropDownItems Then asMainMenu.DropDownItems.Clear()

        i = 0


        Do While Tsmif.Peek <> -1
            Dim tsmiRec As String = Tsmif.ReadLine()
            Dim tsmiItem As ToolStripMenuItem = Nothing
            Dim ArrayItem() As String
            tsmiItem = New ToolStripMenuItem

            ArrayItem = Split(tsmiRec, "|")
            If i = 0 Then
                tsmiItem.Text = ArrayItem(0)
                tsmiItem.Tag = ArrayItem(1)
                tsmiItem.Name = ArrayItem(1)
                tsmiItem.Visible = True
            Else
                tsmiItem.Text = ArrayItem(0)
                tsmiItem.Tag = ArrayItem(1)
                tsmiItem.Name = ArrayItem(1)
                tsmiItem.Visible = True
            End If
            Dim asResolvedMenuItem As ToolStripMenuItem = Nothing
            ' From here the error mode switches to resume-next for the rest of the loop. Later
            ' failures in any row are skipped silently instead of reaching ErrHand.
            On Error Resume Next
            If tsmiItem.Tag <> "" Then
                asResolvedMenuItem = TryResolveMenuItemMember(MDIForm1, tsmiItem.Tag)
                If asResolvedMenuItem IsNot Nothing Then
                    asMainMenu.DropDownItems.Add(tsmiItem)
                    tsmiItem.Tag = MDIForm1
                    ' A click on the favourite forwards to the form's own menu item through
                    ' PerformClick, so the favourite runs whatever that item's handlers do.
                    RemoveHandler tsmiItem.Click, AddressOf asResolvedMenuItem.PerformClick
                    AddHandler tsmiItem.Click, AddressOf asResolvedMenuItem.PerformClick
                    ' MouseDown is wired so that a right-click can offer the "Remove" child.
                    RemoveHandler tsmiItem.MouseDown, AddressOf DeleteFavoritemnu_Click
                    AddHandler tsmiItem.MouseDown, AddressOf DeleteFavoritemnu_Click
                End If
            End If
            i = i + 1
        Loop
        ' The menu is made visible even when no row resolved, leaving an empty dropdown.
        asMainMenu.Visible = True
        Tsmif.Close()
        JKFile = Nothing
        Exit Sub
' Shows the error text, then continues with the statement after the one that failed.
ErrHand:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same rules as asWriteFavouriteMenu: the new row goes first, at most nine other captions are
    ''' kept, and a matching caption is dropped. It writes to the per-source, per-operator file, so
    ''' when SourceJK is the form's Name, MakeFavoriteMenujk reads this file back.
    ''' </summary>
    Public Sub WriteFavouriteMenuJK(ByVal ModuleCaptionJK As String, ByVal MethodNameJK As String, ByVal SourceJK As String)
        Dim asOverwrite As Object
        Dim FileSystemJK As New IWshRuntimeLibrary.FileSystemObjectClass
        Dim asBuildString As String = String.Empty
        asBuildString = ""
        asBuildString = ModuleCaptionJK & "|" & MethodNameJK & "|" & SourceJK

        Dim asFavouriteFilePath As String = String.Empty

        asFavouriteFilePath = GetMenuOperationDirectory()

        If FileSystemJK.FolderExists(asFavouriteFilePath) = False Then
            FileSystemJK.CreateFolder(asFavouriteFilePath)
        End If
        asFavouriteFilePath = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU_" & SourceJK.ToUpper & "_" & pms.LoginOperator.ToUpper & ".TXT")

        If FileSystemJK.FileExists(asFavouriteFilePath) = False Then

        Else
            Dim asRowString As String = String.Empty
            Dim ReadTextFile As System.IO.StreamReader = Nothing
            ReadTextFile = My.Computer.FileSystem.OpenTextFileReader(asFavouriteFilePath)
            Dim AsCounter As Integer = 1
            Do While ReadTextFile.Peek <> -1
                asRowString = ReadTextFile.ReadLine()
                Dim AsField() As String = Split(asRowString, "|")
                If UCase(AsField(0)) <> UCase(ModuleCaptionJK) Then
                    AsCounter = AsCounter + 1
                    If AsCounter <= 10 Then
                        If asBuildString = "" Then
                            asBuildString = asRowString
                        Else
                            asBuildString = asBuildString & vbNewLine & asRowString

                        End If
                    End If
                End If
            Loop
            ReadTextFile.Close()
            FileSystemJK.DeleteFile(asFavouriteFilePath, True)
        End If

        Dim asWriteTextFile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(asFavouriteFilePath, asOverwrite)

        asWriteTextFile.WriteLine(asBuildString)
        asWriteTextFile.Close()

        FileSystemJK = Nothing
    End Sub
    ''' <summary>
    ''' Removes rows matching the full "caption|method|source" text, case-insensitively, from the
    ''' per-source, per-operator file. A missing folder or file does nothing, and errors are
    ''' skipped. The file is deleted when no rows remain.
    ''' </summary>
    Public Sub RemoveFavouriteMenujk(ByVal asModuleCaption As String, ByVal asMethodName As String, ByVal asSource As String)
        On Error Resume Next
        Dim asOverwrite As Object
        Dim FileSystemJK As New IWshRuntimeLibrary.FileSystemObjectClass
        Dim asBuildString As String = String.Empty
        asBuildString = ""
        asBuildString = asModuleCaption & "|" & asMethodName & "|" & asSource

        Dim asDeleteRowString As String = String.Empty
        asDeleteRowString = ""

        Dim asFavouriteFilePath As String = String.Empty

        asFavouriteFilePath = GetMenuOperationDirectory()
        If FileSystemJK.FolderExists(asFavouriteFilePath) = False Then

        Else
            asFavouriteFilePath = System.IO.Path.Combine(GetMenuOperationDirectory(), "PMSFAVOURITEMENU_" & asSource.ToUpper & "_" & pms.LoginOperator.ToUpper & ".TXT")

            If FileSystemJK.FileExists(asFavouriteFilePath) = False Then Exit Sub

            Dim asRowString As String = String.Empty
            Dim ReadTextFile As System.IO.StreamReader = Nothing

            ReadTextFile = My.Computer.FileSystem.OpenTextFileReader(asFavouriteFilePath)

            Do While ReadTextFile.Peek <> -1
                asRowString = ReadTextFile.ReadLine()
                If UCase(asRowString) <> UCase(asBuildString) Then
                    If asDeleteRowString = "" Then
                        asDeleteRowString = asRowString
                    Else
                        asDeleteRowString = asDeleteRowString & vbNewLine & asRowString

                    End If

                End If
            Loop
            ReadTextFile.Close()


            FileSystemJK.DeleteFile(asFavouriteFilePath, True)


            If asDeleteRowString <> "" Then
                Dim asWriteTextFile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(asFavouriteFilePath, asOverwrite)

                asWriteTextFile.WriteLine(asDeleteRowString)
                asWriteTextFile.Close()
            End If
            FileSystemJK = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Only the right mouse button acts. A new "Remove" item is created whose Tag is the
    ''' favourite's Tag, the form set by MakeFavoriteMenujk, and it is wired to RemoveFavoritejk.
    ''' </summary>
    Private Sub DeleteFavoritemnu_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim TSMI As ToolStripMenuItem
            Dim TSMI1 As ToolStripMenuItem
            TSMI = CType(sender, ToolStripMenuItem)
            TSMI1 = New ToolStripMenuItem


            TSMI1.Text = "Remove"
            TSMI1.Tag = TSMI.Tag
            TSMI1.Image = My.Resources.Resources.delete
            TSMI1.BackColor = Color.Azure
            RemoveHandler TSMI1.Click, AddressOf RemoveFavoritejk
            AddHandler TSMI1.Click, AddressOf RemoveFavoritejk

            ' The loop bound is fixed at the starting count. The new Remove item is added and the
            ' dropdown opened for each existing child not titled "Remove", so a favourite whose
            ' children are all "Remove" gets no new one.
            If TSMI.HasDropDownItems = True Then
                Dim asCheckDropDownItemCount As Integer = 0
                For asCheckDropDownItemCount = 0 To TSMI.DropDownItems.Count - 1
                    If TSMI.DropDownItems(asCheckDropDownItemCount).Text = "Remove" Then
                        Continue For
                    End If

                    TSMI.DropDownItems.Add(TSMI1)
                    TSMI.ShowDropDown()
                Next
            Else
                TSMI.DropDownItems.Add(TSMI1)
                TSMI.ShowDropDown()


            End If
        End If

    End Sub
    ''' <summary>
    ''' The sender is the Remove item. Its owner is the favourite, whose Text is the caption, Name
    ''' is the method and Tag is the form, and the owner's owner is the favourites menu. Passing the
    ''' form's Name as the source targets the same file MakeFavoriteMenujk read.
    ''' </summary>
    Private Sub RemoveFavoritejk(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim TSMI As ToolStripMenuItem
        Dim TSMI1 As ToolStripMenuItem
        Dim tsmiParent As ToolStripMenuItem
        TSMI = CType(eventSender.OwnerItem, ToolStripMenuItem)
        tsmiParent = CType(eventSender.OwnerItem.OwnerItem, ToolStripMenuItem)

        RemoveFavouriteMenujk(TSMI.Text, TSMI.Name, TSMI.Tag.Name)


        TSMI1 = tsmiParent
        ' The menu is rebuilt from the file just rewritten, so the removed favourite disappears at
        ' once.
        MakeFavoriteMenujk(TSMI1, "", TSMI.Tag)
    End Sub
    ''' <summary>
    ''' Removes children titled "Remove" from the closed item and reopens its dropdown. Any
    ''' exception is caught and ignored, so a failure leaves the dropdown as it stands.
    ''' </summary>
    Private Sub favRemove_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim TSMI, TSMI1 As ToolStripMenuItem
            TSMI = CType(sender, ToolStripMenuItem)
            If TSMI.HasDropDownItems = True Then
                Dim asCheckDropDownItemCount As Integer = 0
                For asCheckDropDownItemCount = 0 To TSMI.DropDownItems.Count - 1
                    If TSMI.DropDownItems(asCheckDropDownItemCount).Text = "Remove" Then
                        TSMI1 = New ToolStripMenuItem
                        TSMI1 = CType(TSMI.DropDownItems(asCheckDropDownItemCount), ToolStripMenuItem)
                        TSMI.DropDownItems.Remove(TSMI1)
                        TSMI.ShowDropDown()
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

End Module
