' Reads and saves the full-screen display setting, which is kept in the parameter2 row whose
' FieldName1 is FULLSCREEN. Load copies the row's height and width into two text boxes, and its
' mode code (0, 1 or 2) into settingVal. Shown then turns settingVal into a radio choice, so Load
' must run before Shown. The plus and minus buttons step the text values, and the radio handlers
' enable the custom panel only for radCustom. Apply pushes the choice into pms globals and saves
' the row before closing.
Option Strict Off
Option Explicit On

Friend Class JK_FrmSetResolution
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Window class style bit for a drop shadow, OR'd into CreateParams below.
    ''' </summary>
    Const CS_DROPSHADOW As Integer = &H20000
    ''' <summary>
    ''' Carries the stored mode from Load to Shown: 2 means custom, 1 means default, and anything
    ''' else means none. It starts at 0.
    ''' </summary>
    Dim settingVal As Integer = 0

    ''' <summary>
    ''' Adds the shadow bit to the base creation parameters and keeps every other class style bit
    ''' already set.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Sub JK_FrmSetResolution_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With Resume Next, a failed Open makes the RecordCount read fail as well, so RsCount
        ' stays 0 and the no-row branch shows "0" for both sizes.
        On Error Resume Next
        Dim reso As New ADODB.Recordset
        Dim RsCount As Integer = 0
        Dim strSQL As String
        strSQL = ("select * from parameter2 where FieldName1='FULLSCREEN'")
        ' A static cursor lets RecordCount report the actual number of matching rows.
        reso.Open(strSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        RsCount = reso.RecordCount
        If RsCount > 0 Then
            ' Height comes from FiledValue2 and width from FiledUsedName, and an empty stored
            ' value is shown as "0".
            If reso.Fields("FiledValue2").Value <> String.Empty Then
                txtResolutionH.Text = reso.Fields("FiledValue2").Value
            Else
                txtResolutionH.Text = "0"
            End If
            If reso.Fields("FiledUsedName").Value <> String.Empty Then
                txtResolutionW.Text = reso.Fields("FiledUsedName").Value
            Else
                txtResolutionW.Text = "0"
            End If
            ' For example, a FieldValue1 of 2 gives settingVal 2 and radCustom at Shown, while a
            ' value of 5 falls through to 0 and radNone.
            If reso.Fields("FieldValue1").Value = 2 Then
                settingVal = 2
            ElseIf reso.Fields("FieldValue1").Value = 1 Then
                settingVal = 1
            Else
                settingVal = 0
            End If
        Else
            txtResolutionH.Text = "0"
            txtResolutionW.Text = "0"
            ' This radDefault check does not last: Shown runs later with settingVal still 0 and
            ' checks radNone instead.
            radDefault.Checked = True
        End If
        reso.Close()
    End Sub

    Private Sub btnhplus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnhplus.Click
        On Error Resume Next
        ' Val reads only the leading number, so "12px" becomes 13 and "abc" becomes 1. There is no
        ' bound, so the minus buttons can take 0 to -1.
        txtResolutionH.Text = Val(txtResolutionH.Text) + 1
    End Sub

    Private Sub btnhplus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnhplus.Enter
        On Error Resume Next
        ' The step buttons take focus and turn green on Enter, then go back to white on Leave.
        ' These late-bound calls on eventSender depend on Option Strict Off.
        eventSender.Select()
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    Private Sub btnhplus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnhplus.Leave
        On Error Resume Next
        eventSender.BackColor = Color.White
    End Sub

    Private Sub btnHminus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHminus.Click
        On Error Resume Next
        txtResolutionH.Text = Val(txtResolutionH.Text) - 1
    End Sub

    Private Sub btnHminus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHminus.Enter
        On Error Resume Next
        eventSender.Select()
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    Private Sub btnHminus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHminus.Leave
        On Error Resume Next
        eventSender.BackColor = Color.White
    End Sub

    Private Sub btnWplus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWplus.Click
        On Error Resume Next
        txtResolutionW.Text = Val(txtResolutionW.Text) + 1
    End Sub

    Private Sub btnWplus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWplus.Enter
        On Error Resume Next
        eventSender.Select()
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    Private Sub btnWplus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWplus.Leave
        On Error Resume Next
        eventSender.BackColor = Color.White
    End Sub

    Private Sub btnWminus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWminus.Click
        On Error Resume Next
        txtResolutionW.Text = Val(txtResolutionW.Text) - 1
    End Sub

    Private Sub btnWminus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWminus.Enter
        On Error Resume Next
        eventSender.Select()
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    Private Sub btnWminus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWminus.Leave
        On Error Resume Next
        eventSender.BackColor = Color.White
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub btnapply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnapply.Click
        On Error Resume Next
        ' The height text goes to PmsDesignY and the width text to PmsDesignX before anything is
        ' saved.
        pms.PmsDesignY = txtResolutionH.Text
        pms.PmsDesignX = txtResolutionW.Text
        Dim reso As New ADODB.Recordset
        Dim RsCount As Integer = 0
        Dim strSQL As String
        Dim setVal As Integer = 0
        ' radDefault saves 1 (full screen, no fill), radCustom saves 2 (full screen with fill),
        ' and any other case saves 0 (no full screen). The menu check mirrors PMSFullScreen, and
        ' these codes are the ones Load reads back.
        If radDefault.Checked = True Then
            setVal = 1
            pms.PMSFullScreen = True
            pms.PMSFullScreenFill = False
            pms.MDIForm1.mnuutlFullScreen.Checked = True
        ElseIf radCustom.Checked = True Then
            setVal = 2
            pms.PMSFullScreen = True
            pms.PMSFullScreenFill = True
            pms.MDIForm1.mnuutlFullScreen.Checked = True
        Else
            setVal = 0
            pms.PMSFullScreen = False
            pms.PMSFullScreenFill = False
            pms.MDIForm1.mnuutlFullScreen.Checked = False
        End If

        strSQL = ("select * from parameter2 where FieldName1='FULLSCREEN'")
        ' A pessimistic lock makes the fields editable, so Update writes the changes back through
        ' pms.G_Con.
        reso.Open(strSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        RsCount = reso.RecordCount
        ' An existing FULLSCREEN row is edited in place. Otherwise a new row is added, with
        ' FieldName1 set so the next Load query finds it.
        If RsCount > 0 Then
            reso.Fields("FieldValue1").Value = setVal
            reso.Fields("FiledValue2").Value = txtResolutionH.Text
            reso.Fields("FiledUsedName").Value = txtResolutionW.Text
            reso.Update()
        Else
            reso.AddNew()
            reso.Fields("FieldValue1").Value = setVal
            reso.Fields("FieldName1").Value = "FULLSCREEN"
            reso.Fields("FiledValue2").Value = txtResolutionH.Text
            reso.Fields("FiledUsedName").Value = txtResolutionW.Text
            reso.Update()
        End If
        reso.Close()
        ' Because errors are skipped, the form closes even when the save did not succeed.
        Me.Close()
    End Sub

    Private Sub btnapply_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnapply.Enter
        On Error Resume Next
        eventSender.BackColor = Color.Orange
    End Sub

    Private Sub btnapply_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnapply.Leave
        ' Apply and Cancel turn orange on focus and green on leaving. These handlers have no
        ' Resume Next.
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    Private Sub btnCancel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Enter
        eventSender.BackColor = Color.Orange
    End Sub

    Private Sub btnCancel_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Leave
        eventSender.BackColor = Color.FromArgb(100, 192, 0)
    End Sub

    ''' <summary>
    ''' Each radio handler acts only when its own button becomes checked. Unchecking the others
    ''' raises their handlers too, but those do nothing because their buttons are no longer checked.
    ''' </summary>
    Private Sub radCustom_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radCustom.CheckedChanged
        On Error Resume Next
        If radCustom.Checked = True Then
            radDefault.Checked = False
            radNone.Checked = False
            pnlCustom.Enabled = True
        End If
    End Sub

    Private Sub radDefault_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radDefault.CheckedChanged
        On Error Resume Next
        If radDefault.Checked = True Then
            radNone.Checked = False
            radCustom.Checked = False
            pnlCustom.Enabled = False
        End If
    End Sub

    Private Sub radNone_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radNone.CheckedChanged
        On Error Resume Next
        If radNone.Checked = True Then
            radDefault.Checked = False
            radCustom.Checked = False
            pnlCustom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after Load has set settingVal. Checking a radio here also raises its CheckedChanged
    ''' handler, which sets pnlCustom the same way.
    ''' </summary>
    Private Sub JK_FrmSetResolution_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        If settingVal = 2 Then
            radCustom.Checked = True
            radNone.Checked = False
            radDefault.Checked = False
            pnlCustom.Enabled = True
        ElseIf settingVal = 1 Then
            radCustom.Checked = False
            radNone.Checked = False
            radDefault.Checked = True
            pnlCustom.Enabled = False
        Else
            radCustom.Checked = False
            radNone.Checked = True
            radDefault.Checked = False
            pnlCustom.Enabled = False
        End If
    End Sub
End Class
