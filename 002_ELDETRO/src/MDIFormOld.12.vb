' Menu click handlers for the MDI parent form. They toggle the scrolling marquee and store its
' state in the scrollexpiry field, and open the money receipt form with single- or multi-window
' handling. Discount and scheme masters open at the top-left, some handlers only set menu code
' fields, and one permission check drives the server maintenance menu items. Every handler with
' code uses On Error Resume Next, so a failing statement is skipped and the next one runs.
Option Strict Off
Option Explicit On
Imports PmsUserRightsNet4
Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Public Sub mnuutlscrollsout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollsout.Click
        On Error Resume Next
        ' The item's check state works as the toggle: a checked item is turned off, scrollexpiry
        ' is written False, and the picture, browser and marquee are closed.
        If mnuutlscrollsout.CheckState = System.Windows.Forms.CheckState.Checked Then
            mnuutlscrollsout.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' Edit must come before the field assignment and Update after it, or the change is not
            ' written to the table.
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update()
            Picture1.Visible = False
            WebBrowser1.Visible = False
            pmsmarquee.ProcessClose()
        Else
            ' Turning on starts the marquee with the current connection and operator, saves its
            ' data as downloaded, and stores True before extraction is tried.
            pmsmarquee.Main(G_Con.ConnectionString, LoginOperator)
            pmsmarquee.ScrollDataSave(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.DownLoaded)
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update()
            ' The check marks and display change only when extraction returns True; the other
            ' scroll and date options are then unchecked, so one of them shows as active.
            If pmsmarquee.extractExpMarqueeFile() = True Then
                mnuutlscrollsout.Checked = True
                mnuutlscrollexp.Checked = False
                mnuutlscrollpout.Checked = False
                mnuutlscrollshortlist.Checked = False
                mnuimpdate.Checked = False
                Me.Picture1.Visible = True
                Me.WebBrowser1.Visible = True
            End If
        End If
    End Sub

    Private Sub mnuacccredel_Click()
        On Error Resume Next
        ' Only stores the menu code; nothing is opened here.
        Menu12 = 8403
    End Sub

    Public Sub mnuacccreedit_Click()
        On Error Resume Next
        Menu12 = 8402
    End Sub

    Public Sub mnuaccmoneyedit_Click()
        On Error Resume Next
        Menu8 = 8012
    End Sub

    Public Sub mnuaccountaccgropycre_Click()
    End Sub

    Public Sub mnuaccmoneyent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmoneyent.Click
        On Error Resume Next
        Menu_Renamed = 801
        ' Usage is recorded in the run files and the recent-used-menu list before any form is
        ' opened.
        pmsRmapp.jkWriteRmwFiles("Money Receipt", "mnuaccmoneyent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Money Receipt", "mnuaccmoneyent_Click", "MDI", 1)
        Dim mymodule As New Object
        Dim strName As String = String.Empty
        Dim bol_multiform As Boolean
        Dim Multidc_multiform As String = String.Empty
        Dim frm As String

        ' In multi-window mode a new Form8 is always created, skipping the open-form check and
        ' BringToFront.
        If UseMultiWindow = True Then
            mymodule = New Form8
        Else
            frm = "Form8"
            strName = asCheckFormIsOpened(frm)
            Dim checkarray() As String

            ' The first "|PMS|" segment is the open flag, so a result starting "1|PMS|" gives 1. A
            ' value of 1 means already open, 0 means not open, and any other value creates a new
            ' instance.
            checkarray = Split(strName, "|PMS|")
            If (Val(checkarray(0))) = 1 Then

                ' If Form8 is open but another form is active, the existing Form8 is brought
                ' forward instead of creating one.
                If UCase(Form.ActiveForm.Name) <> UCase("Form8") Then
                    frm = "Form8"
                    asSetFormActivate(frm)
                Else
                    bol_multiform = asSetMultiWindowAuto("Form8", "MONEY RECEIPT")


                    If bol_multiform = True Then
                        mymodule = New Form8
                    Else

                        ' With Form8 active, declining a further window ends the handler without
                        ' showing anything.
                        Exit Sub
                    End If
                End If

            ElseIf (Val(checkarray(0))) = 0 Then
                bol_multiform = asSetMultiWindowAuto("Form8", "MONEY RECEIPT")

                If bol_multiform = True Then
                    mymodule = New Form8
                Else
                    ' When no Form8 is open and multiple windows are declined, the default Form8
                    ' instance is reused.
                    mymodule = Form8
                End If
            Else
                mymodule = New Form8
            End If
            mymodule.BringToFront()

        End If


        ' Rights are applied before the form is parented and shown, so restricted controls are set
        ' up first.
        Sk_ModOperator.Sk_GetMenuRight(mnuaccmoneyent, mymodule, 0, 0)

        mymodule.MdiParent = Me
        ' The date field starts as today in two-digit day, two-digit month and four-digit year
        ' form.
        mymodule.Text2.Text = Format(Now, "dd/MM/yyyy")
        P_ModMoney.ShowMoney(mymodule, 0, "")

    End Sub

    Public Sub mnuaccvocmainedit_Click()
        On Error Resume Next
        Menu7 = 8012
    End Sub

    Private Sub mnucrecompdel_Click()
        On Error Resume Next
        Dim FCreditCar As Object
        FCreditCar.Show()
    End Sub

    Private Sub mnucrecompedit_Click()
        On Error Resume Next
        Dim FCreditCar As Object
        FCreditCar.Show()
    End Sub

    Public Sub mnucrecompent_Click()
        On Error Resume Next
        Dim FSalper As Object
        FSalper.Show()
    End Sub
    Public Sub mnucredis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucredis.Click
        On Error Resume Next
        With SK_FrmDiscountMaster
            .MdiParent = Me
            ' The form is placed at the top-left of the MDI client area.
            .Left = CType(0, Single)
            .Top = CType(0, Single)
            .BringToFront()


            .Show()
        End With
    End Sub
    Public Sub mnucrescheme_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrescheme.Click
        On Error Resume Next
        With SK_FrmSchemeMaster
            .MdiParent = Me
            .Left = CType(0, Single)
            .Top = CType(0, Single)
            .BringToFront()


            .Show()
        End With
    End Sub
    Private Sub mnucreunitdel_Click()
        On Error Resume Next
        Dim FCreditUnit As Object
        FCreditUnit.Show()
    End Sub

    Private Sub mnucreunitmodi_Click()
        On Error Resume Next
        Dim FCreditUnit As Object
        FCreditUnit.Show()
    End Sub

    Private Sub JK_ApplyServerMaintenanceUiState()
        ' The utility menu is enabled in every case, while each maintenance item follows this
        ' single result.
        Dim blnServerOperatorAllowed As Boolean = JK_CanRunServerDatabaseMaintenance("Database Maintenance", False)
        tsmMultiUtility.Enabled = True
        mnuutlrepair.Enabled = blnServerOperatorAllowed
        mnuutldbcopy.Enabled = blnServerOperatorAllowed
        InvoiceReArrange.Enabled = blnServerOperatorAllowed
        mnuutlrestorefull.Enabled = blnServerOperatorAllowed
        mnuutlrestoredate.Enabled = blnServerOperatorAllowed
        mnuCopy.Enabled = blnServerOperatorAllowed
        mnuserviceclear.Enabled = blnServerOperatorAllowed
        mnuservicecleardata.Enabled = blnServerOperatorAllowed
        mnuserviceclose.Enabled = blnServerOperatorAllowed
    End Sub

End Class
