' Holds menu-click handlers, timers and helpers for the MDI parent form: they open child forms,
' run a verification picked in a selection dialog, set up voucher printing, and refresh the window
' title. Several handlers share global state, such as the connection G_Con, the Menu7 code and the
' recordsets Mytable328, Mytable900 and Mytable1000. Most routines use On Error Resume Next, so a
' failing statement is skipped rather than reported. Logging goes either to a global error handler
' or to a text file that is appended to under the application folder.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new instance is created on every click, and LoadMain must run before ShowOperatorEntry.
    ''' The entry screen gets this form and the three child forms that the title timer also treats
    ''' specially.
    ''' </summary>
    Public Sub mnuutluser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutluser.Click
        pmsuser = New PmsUserRightsNet4.Main
            pmsuser.LoadMain(G_Con)

            pmsuser.ShowOperatorEntry(G_Con, LoginOperator, Me, Form11, Form111, Extra1)
    End Sub
    Private Sub mnuvocmaindel_Click()
        On Error Resume Next


        ' Only records 8013 in the shared Menu7 value; there is no Handles clause, so it runs only
        ' when called directly.
        Menu7 = 8013
    End Sub
    Public Sub mnuutmultiprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutmultiprint.Click
        On Error Resume Next


        PrintSelectSeries.Show()
    End Sub
    Public Sub mnuVerificationsOthers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuVerificationsOthers.Click
        On Error Resume Next
        ' The first argument is a comma-separated list of two options; after the call returns, the
        ' selection form's check box and grid are read to see what was picked.
        Sk_LoadCusparty("TAX VERIFICATION,DISCOUNT VERIFICATION (10.45-47)", 1, "SELECT VERIFICATION TYPE", "8000", "1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' An unchecked cbCheckReject ends the handler without running either verification.
        If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        ' A grid with a single row holds only its header, so there is nothing to act on.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        Dim PmsConvertUtility As New PmsConversionNet4.Main
        PmsConvertUtility = New PmsConversionNet4.Main
        ' Column 1 holds a flag for each option row: row 1 is tax verification and row 2 is the
        ' sale-versus-detail check. If row 1 is flagged, only the tax verification runs.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            Sk_SaleTaxVerification_160510()
            Exit Sub
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            Sk_Mod_Req_Globalfunction.CheckAndVerifySaleVsSaleDetails()
        End If

    End Sub

    Public Sub mnuvocmainprint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim tempvoucherstyle As Object
        Dim invoicestyle As Object
        Dim printdialogflag As Object

        ' Stores 8014 in Menu7 before printing is set up.
        Menu7 = 8014
        If Mytable328.Fields("invoiceformatselection").Value = False Then
            Mytable900.MoveFirst()
            If Mytable900.RecordCount > 0 Then
                Mytable900.MoveFirst()
                ' Scans for the first record whose trimmed, upper-cased recordname is VOUCHER.
                Do Until Mytable900.EOF
                    If LTrim(RTrim(UCase(Mytable900.Fields("recordname").Value))) = "VOUCHER" Then
                        printdialogflag = 1
                    End If
                    If printdialogflag = 1 Then Exit Do
                    Mytable900.MoveNext()
                Loop
            End If
            If printdialogflag = 1 Then
                invoicestyle = Mytable900.Fields("invoiceprintno").Value
                Select Case invoicestyle
                    Case 1, 4444
                End Select
            End If
        Else
            ' When format selection is enabled, the print dialog is prepared for vouchers and
            ' shown modally.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "VOUCHER"
            PrintDialog.Text5.Text = tempvoucherstyle
            PrintDialog.Combo1.Text = "VOUCHER"
            PrintDialog.ShowDialog()
        End If

    End Sub

    Public Sub pmslrentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmslrentry.Click
        On Error Resume Next
        SK_frmSInvLrNo.MdiParent = Me
        Dim lrNoForm As SK_frmSInvLrNo
        ' This uses the form's default instance, so clearing lrNoForm afterwards drops only the
        ' local reference and the open child form stays.
        lrNoForm = SK_frmSInvLrNo
        lrNoForm.BringToFront()
        lrNoForm.Show()
        lrNoForm = Nothing
    End Sub

    Public Sub productsetting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles productsetting.Click
        On Error Resume Next
        ' Places the form just below the menu bar and centres it horizontally; for example, a
        ' 1200-wide parent and a 400-wide form give Left = 400.
        asFrmProductListSetting.Top = Me.Top + (MainMenu1.Height - 16)
        asFrmProductListSetting.Left = ((Me.Width - asFrmProductListSetting.Width) / 2)
        asFrmProductListSetting.MdiParent = Me
        asFrmProductListSetting.Show()
    End Sub
    Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
        On Error Resume Next
        Dim mytext As String
        Dim ii As Short
        Dim msglen As Object
        Dim companyhead As Object
        Dim cellmsg As String
        cellmsg = String.Empty
        companyhead = My.Application.Info.Title & " ( " & Mytable1000.Fields("companyinfo").Value & " )"
        msglen = Len(companyhead)
        ' The date and time text is cut to 100 minus the heading length; for example, a
        ' 60-character heading leaves 40 characters.
        ii = 100 - msglen
        mytext = VB6.Format(Today, "Long Date") + "  " + VB6.Format(TimeOfDay, "HH:MM:SS AMPM")
        cellmsg = VB.Left(mytext, ii)
        ' While Form11, Form111 or Extra1 is the active child, the title is left as it is.
        If ActiveMdiChild.Name = "Form11" Or ActiveMdiChild.Name = "Form111" Or ActiveMdiChild.Name = "Extra1" Then
        Else
            Me.Text = companyhead & cellmsg
        End If

        Dim ab As Object
        ab = 0
    End Sub


    Private Sub Timer7_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer7.Tick
        Dim BB As Object
        Dim bbb As Boolean
        ' BB is never assigned, so it converts to False and the timer turns itself off on its
        ' first tick.
        bbb = BB
        If bbb = False Then
            Timer7.Enabled = False
        End If
    End Sub
    Private Sub TimerSaver_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerSaver.Tick
        On Error Resume Next
        ' Both idle checks run on each tick in this order, and their errors are ignored.
        CheckIdle()
        CheckIdleStop()
    End Sub

    Private Sub Txtppt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtppt.TextChanged
        Dim originalHelpFile As Object
        originalHelpFile = WArea & "\WPMSHELP.pps"
    End Sub
    Private Sub asWriteLogForPmsUtility(ByRef asText As String, Optional ByRef asDELETELOGFILE As Boolean = False)
        On Error Resume Next
        Dim sPath As String
        Dim ow As IWshRuntimeLibrary.TextStream
        Dim FSO As New IWshRuntimeLibrary.FileSystemObject
        sPath = String.Empty
        sPath = My.Application.Info.DirectoryPath & "\OPERATION"
        ' The folders are created one level at a time because CreateFolder does not create missing
        ' parent folders.
        If FSO.FolderExists(sPath) = False Then
            FSO.CreateFolder(sPath)
        End If
        sPath = My.Application.Info.DirectoryPath & "\OPERATION" & "\" & "PMSLOG"
        If FSO.FolderExists(sPath) = False Then
            FSO.CreateFolder(sPath)
        End If
        sPath = My.Application.Info.DirectoryPath & "\OPERATION" & "\" & "PMSLOG" & "\" & "PMSUTILITYLOG.TXT"
        ' With the delete flag set and the file present, the log is removed and nothing is
        ' written. If the file is missing, the entry is written anyway.
        If asDELETELOGFILE = True Then
            If FSO.FileExists(sPath) = True Then
                FSO.DeleteFile(sPath, True)
                FSO = Nothing
                Exit Sub
            End If
        End If
        ' ForAppending with create set to True makes the file on first use. Each entry starts on a
        ' new line followed by a timestamp.
        ow = FSO.OpenTextFile(sPath, IWshRuntimeLibrary.IOMode.ForAppending, True)
        ow.WriteLine()
        ow.Write(VB6.Format(Now, "dd/MM/yyyy hh:mm:ss am/pm") & ":" & "   " & asText)
        ow.Close()
        FSO = Nothing
    End Sub
    Private Sub LogLicenseValidationMessage(ByVal messageText As String, ByVal functionName As String, ByVal formName As String, Optional ByVal isFailure As Boolean = False)
        If isFailure Then
            ' Failures go to the global handler; everything else is appended to the utility log
            ' file.
            GlobalErrorHandler.LogMessage(messageText, functionName, formName)
        Else
            Dim lbPMSERROR As Boolean = False
            ' Passing False means this path never clears the log.
            asWriteLogForPmsUtility(messageText, lbPMSERROR)
        End If
    End Sub

    Private Sub asLoadMenu()
        On Error Resume Next


        ' Builds the frequent-items menu under mnuFrequent for this form.
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, True, 0)
    End Sub
    Private Sub asShowQuickSaleMenu()
        On Error Resume Next
        Dim lsSQL As String
        Dim lors_ParameterTable As ADODB.Recordset
        lsSQL = String.Empty
        lors_ParameterTable = New ADODB.Recordset
        lsSQL = "select * from parameter2 where UCASE(fieldname1)='SALEFORMSTYLE'"
        Dim liSALEFORMSTYLE As Int16
        liSALEFORMSTYLE = 0
        ' A static cursor gives a usable RecordCount. When no row matches, the style stays 0.
        lors_ParameterTable.Open(lsSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim liPARAMETERCOUNT As Int16
        liPARAMETERCOUNT = lors_ParameterTable.RecordCount
        If liPARAMETERCOUNT > 0 Then
            liSALEFORMSTYLE = lors_ParameterTable.Fields("fieldvalue1").Value
        End If
        lors_ParameterTable.Close()
        ' Style 0 shows only regular sale entry, 1 only quick sale, and 2 both. Any other value
        ' leaves both items as they were.
        If liSALEFORMSTYLE = 0 Then
            mnuQuickSale.Visible = False
            mnusaleent.Visible = True
        ElseIf liSALEFORMSTYLE = 1 Then
            mnuQuickSale.Visible = True
            mnusaleent.Visible = False
        ElseIf liSALEFORMSTYLE = 2 Then
            mnuQuickSale.Visible = True
            mnusaleent.Visible = True
        End If

    End Sub
End Class
