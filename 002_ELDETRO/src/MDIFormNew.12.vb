' Handles the main MDI form's menu clicks and timers, and keeps its application menus and a local
' log file up to date. Menu handlers open child forms under this form or hand work to shared
' objects. They rely on module-level recordsets and globals such as G_Con. Timer4 rewrites the
' title bar with company details and a clock. Timer7 watches shared marquee flags and times out
' hung progress or worker loads. Most routines use On Error Resume Next, so a failed step is
' skipped and the routine carries on.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuFrequent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFre1 As System.Windows.Forms.ToolStripMenuItem

    Public Sub mnuutluser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutluser.Click
        ' Nothing opens unless TryInitializePmsUserRights succeeds. The connection, operator and
        ' the Form11, Form111 and Extra1 children are then passed on.
        If Not TryInitializePmsUserRights(True) Then Exit Sub
        JK_ModUserRightGlobalfunction.pmsuser.ShowOperatorEntry(G_Con, LoginOperator, Me, Form11, Form111, Extra1)
    End Sub

    Private Sub mnuvocmaindel_Click()

        On Error Resume Next
        Menu7 = 8013
    End Sub



    Public Sub mnuutmultiprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutmultiprint.Click
        On Error Resume Next
        PrintSelectSeries.MdiParent = Me
        PrintSelectSeries.Show()
    End Sub
    ''' <summary>
    ''' When invoiceformatselection is False, the routine looks for the VOUCHER row in Mytable900
    ''' and exits early for invoiceprintno 1 or 4444; any other value leaves it with nothing more to
    ''' do. When it is True, PrintDialog is set up for VOUCHER and shown modally.
    ''' </summary>
    Public Sub mnuvocmainprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error Resume Next
        Menu7 = 8014

        Dim myformname As Object

        Dim myresp As Object

        Dim myoption As Object
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                ' The loop stops on the first row whose trimmed, upper-cased recordname is
                ' VOUCHER. The cursor stays on that row, so the invoiceprintno read below comes
                ' from it.
                While Not Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "VOUCHER" Then
                        myoption = 1
                    End If
                    If myoption = 1 Then
                        Exit While
                    End If
                    Mytable900.MoveNext()
                End While
            End If
            If myoption = 1 Then
                myresp = Mytable900.Fields("invoiceprintno").Value
                Select Case myresp
                    Case 1
                        Exit Sub
                    Case 4444
                        Exit Sub


                End Select
            End If
        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "VOUCHER"
            PrintDialog.Text5.Text = myformname
            PrintDialog.Combo1.Text = "VOUCHER"
            PrintDialog.ShowDialog()
        End If
    End Sub
    Public Sub pmslrentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmslrentry.Click
        On Error Resume Next
        SK_frmSInvLrNo.MdiParent = Me
        With SK_frmSInvLrNo
            .BringToFront()
            .Show()
        End With
    End Sub
    Public Sub productsetting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles productsetting.Click
        On Error Resume Next
        ' The child is placed just under the menu strip and centred across the form. For example,
        ' a form width of 1000 and a child width of 400 give Left = 300.
        asFrmProductListSetting.Top = Me.Top + MainMenu1.Height - 16
        asFrmProductListSetting.Left = (Me.Width - asFrmProductListSetting.Width) / 2
        asFrmProductListSetting.MdiParent = Me
        asFrmProductListSetting.Show()
    End Sub
    Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
        On Error Resume Next
Label:
        Dim msg As Object
Label1:
        Dim mycom As Object
        Dim mylen_Renamed As Short
        Dim dateText As String
        Dim companyInfo As String
        Dim nullForm As Boolean = False
        ' If Mytable1000 is Nothing, the company text is built in null mode. If the recordset is
        ' at BOF or EOF, the tick returns and the title is left unchanged. If reading BOF/EOF
        ' raises an error, it is treated as null; Err.Clear before the check makes sure only that
        ' error counts.
        If Mytable1000 Is Nothing Then
            nullForm = True
        Else
            Err.Clear()
            If (Mytable1000.BOF OrElse Mytable1000.EOF) Then Return
            If Err.Number <> 0 Then nullForm = True : Err.Clear()
        End If

        companyInfo = GetCompanyInfoText(nullForm)
        ' If building the company text fails, the timer is switched off so the error does not
        ' repeat on every tick.
        If Err.Number <> 0 Then Timer4.Enabled = False : Err.Clear() : Exit Sub
        Dim formTitle As Object = My.Application.Info.Title & " ( " & companyInfo & " )"

        mycom = Len(formTitle)
        ' The clock text fills what remains of a 100-character budget. For example, a 40-character
        ' title passes 60 as the width to AlignRight.
        mylen_Renamed = 100 - mycom
        dateText = VB6.Format(Today, "Long Date") & "  " & VB6.Format(TimeOfDay, "HH:MM:SS AMPM")
        dateText = AlignRight(dateText, mylen_Renamed)
        ' While Form11, Form111 or Extra1 is the active child, the title is left as it is.
        If Not (ActiveMdiChild Is Nothing) Then
            If ActiveMdiChild.Name = "Form11" Or ActiveMdiChild.Name = "Form111" _
                Or ActiveMdiChild.Name = "Extra1" Then
            Else
                Me.Text = formTitle & dateText
            End If
        Else
            Me.Text = formTitle & dateText
        End If
        'Refreshing date time
        msg = 0
Label2:
    End Sub
    Private Sub Timer7_Tick(ByVal eventSender As System.Object,
                        ByVal eventArgs As System.EventArgs) Handles Timer7.Tick
        On Error Resume Next
        ' Progress that has been shown for 15 seconds or more without completing is logged and
        ' closed. marqueeProgressShownAt is compared with local Now, while the worker start time
        ' below is compared with UTC.
        If marqueeProgressVisible AndAlso marqueeProgressShownAt <> Nothing Then
            If DateDiff(DateInterval.Second, marqueeProgressShownAt, Now) >= 15 _
                Then
                GlobalErrorHandler.LogMessage(
                "Highlighted point progress timeout reached without completion event.",
                "Timer7_Tick",
                "PmsMdiMainNew.vb")
                CloseHungMarqueeProgress()
            End If
        End If

        ' A worker load still pending after 60 seconds is reported as a load failure.
        If marqueeWorkerLoadPending AndAlso marqueeWorkerStartedAtUtc <> Nothing Then
            If DateDiff(DateInterval.Second,
                                      marqueeWorkerStartedAtUtc, Date.UtcNow) >= 60 Then
                HandleMarqueeLoadFailure(
                    "Highlighted point worker timed out before fresh data was produced.")
            End If
        End If

        KeepHighlightedPointMarqueeAlive(False)

        ' A pending marquee restart waits until no reload, refresh or worker is busy, so that two
        ' loads do not overlap.
        If marqueeModeReloadPending AndAlso Not marqueeReloadInProgress AndAlso
                Not marqueeRefreshInProgress AndAlso Not marqueeWorkerBusy Then
            RestartPendingHighlightedPointMarquee()
        End If
    End Sub

    Private Sub TimerSaver_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerSaver.Tick
        On Error Resume Next
        ' The idle check runs before the idle-stop check on every tick.
        CheckIdle()
        CheckIdleStop()
    End Sub

    Private Sub Txtppt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtppt.TextChanged
Labell:
        Dim ppath
        ppath = WArea + "\WPMSHELP.pps"


    End Sub
    Private Sub asWriteLogForPmsUtility(ByRef asText As String, Optional ByRef asDELETELOGFILE As Boolean = False)
        On Error Resume Next
Label:
        Dim abc As IWshRuntimeLibrary.FileSystemObject
Label1:
        Dim myfile As IWshRuntimeLibrary.TextStream
Label2:
        Dim myfolder As String
        abc = New IWshRuntimeLibrary.FileSystemObjectClass
        myfolder = My.Application.Info.DirectoryPath & "\" & "OPERATION"
Label3:
        ' The parent OPERATION folder is created before PMSLOG, because
        ' FileSystemObject.CreateFolder does not create missing parent folders.
        If abc.FolderExists(myfolder) = False Then abc.CreateFolder(myfolder)
Label4:
        myfolder = My.Application.Info.DirectoryPath & "\" & "OPERATION\PMSLOG"
Label5:
        If abc.FolderExists(myfolder) = False Then abc.CreateFolder(myfolder)
Label6:
        myfolder = My.Application.Info.DirectoryPath & "\" & "OPERATION\PMSLOG\PMSUTILITYLOG.TXT"
Label7:
        ' In delete mode, an existing log file is removed and asText is not written. If no file
        ' exists, the routine goes on to write the entry.
        If asDELETELOGFILE = True Then
            If abc.FileExists(myfolder) Then
                abc.DeleteFile(myfolder, True)
                abc = Nothing : Exit Sub
            End If
        End If

Label8:
        ' Opening for appending with create set to True starts a new file when none exists. Each
        ' entry begins on a new line with a dd/MM/yyyy timestamp.
        myfile = abc.OpenTextFile(myfolder, IWshRuntimeLibrary.IOMode.ForAppending, True)
        myfile.WriteLine("")
        myfile.Write(VB6.Format(Now, "dd/MM/yyyy hh:mm:ss am/pm") & ":   " & asText)
Label9:
        If Not myfile Is Nothing Then myfile.Close()
Label10:
        abc = Nothing
    End Sub
    Private Sub asLoadMenu()
        On Error Resume Next
Label:

Label2:
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)

        ' The favorites menu is built first, then the frequent menu, from the two menu item pairs.
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, True, 0)
Label15:
Label18:
The_End:

    End Sub
    ''' <summary>
    ''' Reads the SALEFORMSTYLE row from parameter2 and sets which sale menus are visible.
    ''' </summary>
    Private Sub asShowQuickSaleMenu()
        On Error Resume Next
Label:
        Dim MySql As String, MyRs As ADODB.Recordset, rsRecordCount As Short
Label1:
        rsRecordCount = 0
        MyRs = New ADODB.Recordset
Label2:
        MySql = "select * from parameter2 where UCASE(fieldname1)='SALEFORMSTYLE'"
Label3:
        Dim SaleFormStyle As Short = 0
        ' A static cursor is used so that RecordCount gives a real count before fieldvalue1 is
        ' read.
        MyRs.Open(MySql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
Label4:

        rsRecordCount = MyRs.RecordCount
        If rsRecordCount > 0 Then
            SaleFormStyle = MyRs.Fields("fieldvalue1").Value
        End If
Label5:
label9:
        MyRs.Close()
Label21:
        ' Style 0 shows only regular sale entry, 1 shows only quick sale, and 2 shows both. If the
        ' row is missing, style 0 applies; any other value leaves visibility unchanged.
        If SaleFormStyle = 0 Then
            mnuQuickSale.Visible = False
            mnusaleent1.Visible = True
        ElseIf SaleFormStyle = 1 Then
            mnuQuickSale.Visible = True
            mnusaleent1.Visible = False
        ElseIf SaleFormStyle = 2 Then
            mnuQuickSale.Visible = True
            mnusaleent1.Visible = True
        End If
Label22:

    End Sub

    Private Sub LogLicenseValidationMessage(ByVal messageText As String, ByVal functionName As String, ByVal formName As String, Optional ByVal isFailure As Boolean = False)
        ' Failures go to GlobalErrorHandler. Other messages are appended to the utility log file
        ' through asWriteLogForPmsUtility.
        If isFailure Then
            GlobalErrorHandler.LogMessage(messageText, functionName, formName)
            Exit Sub
        End If

        asWriteLogForPmsUtility(messageText)
    End Sub

End Class
