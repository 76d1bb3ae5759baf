' Handles the main MDI window's menu behaviour and its shutdown. Every nested menu item gets a
' mouse-down hook. A left click records the item as a frequently used menu and rebuilds the
' frequent list. A right click temporarily adds an "Add To Favorite" entry whose click saves the
' item held in Mymenujk, and that entry is removed when the dropdown closes. FormClosing routes
' ordinary closes to the exit handler, while FormClosed stops the SMS utility process and releases
' the DAO and ADO connections; a restart path closes every open form before this one, and the
' remaining handlers open account and voucher screens as MDI children.
Imports ELDETRO.Utility
Imports System.Security.Principal
Imports System.Management
Imports AxMSHierarchicalFlexGridLib
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports System.ComponentModel

Imports System.IO.Path
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.clsSmsUrlSetup
Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hooks SendToFavoritemnu_Click to the mouse-down of every menu item under mnu, at any depth.
    ''' </summary>
    Private Sub AddHandlerForMouseClick(ByVal mnu As ToolStripMenuItem)
        ' Entries that are not ToolStripMenuItem, such as separators, are skipped and not
        ' descended into.
        For Each i In mnu.DropDownItems
            If TypeOf i Is ToolStripMenuItem Then
                Dim child As ToolStripMenuItem = i
                ' Removing before adding keeps one subscription per item, so calling this again on
                ' the same tree does not make one click fire the handler twice.
                RemoveHandler child.MouseDown, AddressOf SendToFavoritemnu_Click
                AddHandler child.MouseDown, AddressOf SendToFavoritemnu_Click
                AddHandlerForMouseClick(child)
            End If
        Next
    End Sub

    Private Sub SendToFavoritemnu_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mymenu As ToolStripMenuItem
            mymenu = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
            ' Stores the right-clicked item in the form-level Mymenujk. SendToFavorite reads it
            ' later because the click it handles comes from the new "Add To Favorite" item, not
            ' from this menu.
            Mymenujk = mymenu
            Dim myitem As ToolStripMenuItem = New ToolStripMenuItem
            myitem.Text = "Add To Favorite"
            myitem.Image = My.Resources.favorite
            myitem.BackColor = System.Drawing.Color.Azure
            RemoveHandler myitem.Click, AddressOf SendToFavorite
            RemoveHandler mymenu.MouseLeave, AddressOf fav_DropDownClosed
            AddHandler myitem.Click, AddressOf SendToFavorite
            AddHandler mymenu.DropDownClosed, AddressOf fav_DropDownClosed
            Dim i As Integer = 0
            Dim isOkay As Boolean = True
            ' The entry is matched by its text. If an earlier right-click left one in place, no
            ' second copy is added and the dropdown is not reopened.
            If mymenu.HasDropDownItems Then

                For i = 0 To mymenu.DropDownItems.Count - 1
                    If mymenu.DropDownItems(i).Text = "Add To Favorite" Then
                        isOkay = False
                        Exit For
                    End If
                Next i
                If isOkay = True Then
                    mymenu.DropDownItems.Add(myitem)
                    mymenu.ShowDropDown()
                End If
            Else
                mymenu.DropDownItems.Add(myitem)
                mymenu.ShowDropDown()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mymenu As ToolStripMenuItem
            mymenu = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
            ' Purchase and sale entry items are stored with a fixed prefix. The prefix is stripped
            ' and then re-added, so a caption of "Entry" and one of "Purchase Entry" both become
            ' "Purchase Entry".
            If mymenu.Name = "mnupurent" Then
                Call Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk("Purchase " & Replace(mymenu.Text, "Purchase ", ""), mymenu.Name, Me.Name)
            ElseIf mymenu.Name = "mnusaleent" Then
                Call Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk("Sale " & Replace(mymenu.Text, "Sale ", ""), mymenu.Name, Me.Name)
            Else
                Call Sk_Mod_Req_Globalfunction.WriteFrequentMenuMenujk(mymenu.Text, mymenu.Name, Me.Name)
            End If
            ' Rebuilds the frequent-menu list under mnuFrequent after each recorded click, so the
            ' new entry appears at once.
            Call Sk_Mod_Req_Globalfunction.MakeFrequentMenujk(Me.mnuFrequent, Me.mnuFre1, Me, False, 0)
        End If
    End Sub
    Private Sub SendToFavorite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim myitem As ToolStripMenuItem
        myitem = DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem)
        ' Mymenujk must have been set by a right-click in SendToFavoritemnu_Click before this
        ' runs. The same Purchase/Sale prefix handling is applied, so favourite names match the
        ' frequent-menu names.
        If Mymenujk.Name = "mnupurent" Then
            Sk_Mod_Req_Globalfunction.asWriteFavouriteMenu("Purchase " & Replace(Mymenujk.Text, "Purchase ", ""), Mymenujk.Name, Me.Name)
        ElseIf Mymenujk.Name = "mnusaleent" Then
            Sk_Mod_Req_Globalfunction.asWriteFavouriteMenu("Sale " & Replace(Mymenujk.Text, "Sale ", ""), Mymenujk.Name, Me.Name)
        Else
            Call Sk_Mod_Req_Globalfunction.asWriteFavouriteMenu(Mymenujk.Text, Mymenujk.Name, Me.Name)
        End If
    End Sub

    Private Sub fav_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim mymenu As System.Windows.Forms.ToolStripMenuItem
            mymenu = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
            If mymenu.HasDropDownItems Then
                Dim k As Integer = 0
                ' Finds the temporary entry by its text, removes it and reopens the parent's
                ' dropdown. Any exception raised in this loop is discarded by the empty Catch.
                For k = 0 To mymenu.DropDownItems.Count - 1
                    If mymenu.DropDownItems(k).Text = "Add To Favorite" Then
                        Dim myitem As New ToolStripMenuItem
                        myitem = DirectCast(mymenu.DropDownItems(k), System.Windows.Forms.ToolStripMenuItem)
                        mymenu.DropDownItems.Remove(myitem)
                        mymenu.ShowDropDown()
                    End If
                Next k
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public WithEvents mnuutlinvconvert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Public WithEvents discountwiseratechange As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents WebBrowser1 As System.Windows.Forms.RichTextBox

    Private Sub InstallBackupCenterMenu()
        ' Adds the menu at most once per form. Both the cached _backupCenterMenu and the feature
        ' gate, checked against the application folder, return early.
        If _backupCenterMenu IsNot Nothing OrElse Not LocalSyncFeatureGate.IsEnabled(My.Application.Info.DirectoryPath) Then Return
        _backupCenterMenu = New ToolStripMenuItem("Backup Center")
        AddHandler _backupCenterMenu.Click, AddressOf BackupCenterMenuClick
        ' Places the item directly after the cloud-drive item when that item is in
        ' mnuMoresettings. Otherwise IndexOf gives -1 and the item is appended at the end.
        Dim backupMenuIndex As Integer = mnuMoresettings.DropDownItems.IndexOf(mnupmsclouddrive)
        If backupMenuIndex >= 0 Then mnuMoresettings.DropDownItems.Insert(backupMenuIndex + 1, _backupCenterMenu) Else mnuMoresettings.DropDownItems.Add(_backupCenterMenu)
    End Sub

    Private Sub BackupCenterMenuClick(sender As Object, e As EventArgs)
        ' Selects the Google Drive page on the backup form before the form is displayed.
        kfrmnewbackup.PrepareCloudDrivesPage(LocalSyncProviderKind.GoogleDrive)
        ShowBackupDialogSafe()
    End Sub

    Public WithEvents K_frmSysTray As Object

    Public Sub Adminapp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Adminapp.Click
        On Error Resume Next

        ' The operator screen opens only when pms.allowAppAdmin is set. On Error Resume Next makes
        ' any failure silent.
        If pms.allowAppAdmin = True Then

            Call AutoExport.dmLoadOperator()
        End If


    End Sub

    Public Sub IEInvoice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IEInvoice.Click
        On Error Resume Next
        Call AutoExport.dmOpenPMSIE_EXE(pms.ADOStrcnn)
    End Sub

    Private Sub MDIForm1_FormClosing(
		ByVal eventSender As System.Object,
		ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' During a user switch or an application restart, neither the exit routine nor the process
        ' kill runs here.
        If AllowChangeUSER = True Then Exit Sub
        If pms.IsApplicationRestarting Then Exit Sub
        ' Closes for any reason other than Application.Exit go through the exit menu handler. A
        ' close triggered by Application.Exit is cancelled instead.
        If eventArgs.CloseReason <> CloseReason.ApplicationExitCall Then
            mnupurexit_Click(eventSender, System.EventArgs.Empty)
        Else
            eventArgs.Cancel = True
        End If


        ' This runs after both branches, so the pmsLt helper process is killed even when the close
        ' was cancelled.
        Call SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")
    End Sub

    Private Sub RequestApplicationRestart(markCompanyChange As Boolean)
        On Error Resume Next
        If pms.IsApplicationRestarting Then Exit Sub
        ' When the new instance cannot be started, this form stays open and a pending
        ' company-change flag is cleared.
        If Not common.StartPmsApplicationRestart(markCompanyChange, "--pms-restart=1", False) Then
            If markCompanyChange Then isChangeCompanyThroughMenu = False
            Exit Sub
        End If

        CloseOpenFormsForRestart()
        Me.Close()
    End Sub

    Private Sub CloseOpenFormsForRestart()
        ' Copies the open forms into a list first, because closing a form removes it from
        ' My.Application.OpenForms and would break a live enumeration.
        Dim openForms As New List(Of Form)
        For Each frm As Form In My.Application.OpenForms
            If frm IsNot Nothing AndAlso Not frm.IsDisposed Then openForms.Add(frm)
        Next

        ' Closes forms from the last one backward. A failure on one form is ignored, so the
        ' remaining forms are still closed.
        For i As Integer = openForms.Count - 1 To 0 Step -1
            Try
                openForms(i).Close()
            Catch
            End Try
        Next
    End Sub

    Private Sub MDIForm_Terminate_Renamed()
        On Error Resume Next
        If AllowChangeUSER = True Then Exit Sub
        Dim ResponseJK, pipeNum
        Dim FSO As Object
        Dim rsTemp As Recordset
        Dim intLoad As Integer

        ' Walks OpenForms from the end, so forms that drop out of the collection when closed do
        ' not shift the indices still to be visited.
        For intLoad = My.Application.OpenForms.Count - 1 To 0 Step -1
            Dim frm As Form = My.Application.OpenForms(intLoad)
            If Not frm Is Nothing Then
                frm.Close()
            End If
        Next


        ' Clears the ActiveLogin flag of the current operator. A Seek on the UserName index finds
        ' the row, and a case-insensitive, left-trimmed name check confirms the match before the
        ' row is edited.
        rsTemp = pms.Db.OpenRecordset("operator", RecordsetTypeEnum.dbOpenTable)

        With rsTemp
            .Index = "UserName"
            If .RecordCount > 0 Then
                .MoveFirst()
                .Seek("=", LoginOperator)
                If Not .NoMatch Then
                    If UCase(LTrim(.Fields("Username").Value)) = UCase(LTrim(LoginOperator)) Then
                        If .Fields("ActiveLogin").Value = True Then
                            .Edit()
                            .Fields("ActiveLogin").Value = False
                            .Update()
                        End If
                    End If
                End If
            End If
        End With
        SafeCloseDaoRs(rsTemp)

        ResponseJK = MsgBox("Closing Program ?" & Chr(13) & "Please wait !", MsgBoxStyle.Critical)

        If smsUtilityWindowId > 0 Then asMdlXML.asTerminateProcess(smsUtilityWindowId)

        SafeCloseDaoDb(db)
        SafeCloseAdoConnection(G_Con)
        DAODBEngine_definst.Workspaces(0).Close()

        If FSO.FolderExists(My.Application.Info.DirectoryPath & "\Marquee") = True Then
            FSO.DeleteFolder(My.Application.Info.DirectoryPath & "\Marquee")
        End If
        FileClose(pipeNum)
        End

Err1:
        MsgBox("Terminate: " & Err.Description)

    End Sub

    Private Sub MDIForm1_FormClosed(
		ByVal eventSender As System.Object,
		ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If AllowChangeUSER = True Then Exit Sub
        Call SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")
        ' When asFirstClosingStep is 1, a short path only stops the SMS utility and releases the
        ' database, the ADO connection and the default workspace, then resets the flag to 0. Any
        ' other value runs the full shutdown below.
        If asFirstClosingStep = 1 Then
            If smsUtilityWindowId > 0 Then
                asMdlXML.asTerminateProcess(smsUtilityWindowId)
                ' Zeroing the id stops a later shutdown step from terminating the same process
                ' again.
                smsUtilityWindowId = 0
            End If
            SafeCloseDaoDb(db)
            SafeCloseAdoConnection(G_Con)
            DAODBEngine_definst.Workspaces(0).Close()

            asFirstClosingStep = 0
        Else
            Timer7.Enabled = False
            If smsUtilityWindowId > 0 Then
                asMdlXML.asTerminateProcess(smsUtilityWindowId)
                smsUtilityWindowId = 0
            End If
            Dim isUnloadReplica As Integer
            Dim dbNo As Integer = 0  ' CLOSE ALL REPLICA DB
            ' Replica databases are unloaded before the main DAO and ADO connections are released.
            If Sk_ModRestoreReplica.Sk_UnLoadReplica(dbNo) Then isUnloadReplica = 1

            SafeCloseDaoDb(db)
            SafeCloseAdoConnection(G_Con)
            DAODBEngine_definst.Workspaces(0).Close()

            Dim KFRM As Sk_FrmCpanel = Sk_FrmCpanel
            KFRM = Nothing
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Marquee") = True Then
                System.IO.Directory.Delete(My.Application.Info.DirectoryPath & "\Marquee")
            End If

        End If

    End Sub


    Public Sub mnuaccmaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmaster.Click
        On Error Resume Next

        ' Creates a new party-modification module on each click and passes it the shared ADO
        ' connection G_Con and this form as its parent.
        Dim mdl As New PmsPartyModificationNet4.Main

        mdl.jkShowPartyModification(G_Con, Me, 0)
    End Sub
    Public Sub mnuaccmultivoucher_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmultivoucher.Click
        On Error Resume Next

        SK_FrmMultiVoucher.BringToFront()
        ' Applies the operator's rights for this menu to the form before the form is attached as
        ' an MDI child and shown.
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(mnuaccmultivoucher, SK_FrmMultiVoucher, 0, 0)
        SK_FrmMultiVoucher.MdiParent = Me
        Call SK_ModMultiVoucher.SK_ShowMultiVoucherForm(SK_FrmMultiVoucher, "")

    End Sub


    Public Sub mnuaccountaccgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccgroup.Click

        On Error Resume Next
        ' Setting MdiParent before Show opens the group master inside this window instead of as a
        ' separate top-level form.
        SK_frmGroupAccountmaster.MdiParent = Me
        SK_frmGroupAccountmaster.BringToFront()
        SK_frmGroupAccountmaster.Show()
    End Sub


End Class
