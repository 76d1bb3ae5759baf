' Event handlers for a Windows Forms form that picks a godown, a rate type and breakage details,
' backed by a DAO database reached through pms.Db. The godown combo reloads its list from the
' godown table when needed, widens while it has focus and restores its width on leave. The form
' validates each combo before focus can move on. A button opens a shared breakage dialog. Every
' handler starts with On Error Resume Next, so a failing statement, such as a database call, is
' skipped silently and the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Reflection
#Disable Warning IDE0079 ' Remove unnecessary suppression
#Disable Warning BC42105, BC42106, BC42107, BC42105, BC42106, BC42107
#Enable Warning BC42105, BC42106, BC42107, BC42105, BC42106, BC42107
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning IDE0079 ' Remove unnecessary suppression
#Disable Warning BC42105, BC42106, BC42107
#Enable Warning BC42105, BC42106, BC42107
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Public Class Form3101
    Inherits System.Windows.Forms.Form

    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkResize As System.Windows.Forms.CheckBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents lblMSHSearch As System.Windows.Forms.Label
    Public WithEvents grdItemList As System.Windows.Forms.DataGridView
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblbreakage As System.Windows.Forms.Label
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Created once with this form, so each click on cmdAddlInfo reopens the same dialog instance
    ''' and whatever it still holds.
    ''' </summary>
    Private pmsFrmOtherInfoBreakage As New JK_FrmSaleOtherInfo
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        On Error Resume Next
        ' Shift+Escape re-enables Frame2 and moves focus to Command2, which gives the user a
        ' keyboard way back to that frame.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Frame2.Enabled = True
            Command2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Does the same as Check1_KeyUp but takes the key code as a separate Short; 27 is the Escape
    ''' key code.
    ''' </summary>
    Private Sub Check2_KeyUp(ByRef KeyCode As Short, ByRef eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If KeyCode = 27 And eventArgs.Shift Then
            Frame2.Enabled = True
            Command2.Focus()
        End If
    End Sub
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        ' The label is set before ShowDialog so the dialog opens in BREAKAGE mode; ShowDialog is
        ' modal, so the Focus call below runs only after the dialog closes.
        cmdAddlInfo.TabStop = True
        pmsFrmOtherInfoBreakage.lblOtherInfoType.Text = "BREAKAGE"
        pmsFrmOtherInfoBreakage.ShowDialog()
        pmsFrmOtherInfoBreakage.Text1.Focus()
    End Sub
    Private Sub cmdAddlInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        ' Red marks the button while it has focus; Leave turns it lime again.
        cmdAddlInfo.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub cmdAddlInfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next
        Dim lastgodown As String = String.Empty
        ' The original width is kept in Tag as twips so Leave can restore it. The combo is then
        ' widened to 1200 twips, about 80 pixels at 96 DPI, and brought to the front so it
        ' overlaps its neighbours.
        Combo2.Tag = VB6.PixelsToTwipsX(Combo2.Width)
        Combo2.Width = VB6.TwipsToPixelsX(1200)
        Combo2.BringToFront()
        Dim Rstgodown As Recordset
        Dim i As Integer

        ' The list is rebuilt only when the item count differs from the godown table's row count;
        ' otherwise the existing items are reused without reading every row.
        Rstgodown = pms.Db.OpenRecordset("select count(*) as p1 from godown", RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
        Dim rcnt As Integer
        rcnt = Rstgodown.Fields("p1").Value
        If Combo2.Items.Count <> rcnt Then
            Combo2.Items.Clear()
            Rstgodown = pms.Db.OpenRecordset("select godown.* from godown", RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
            While Not Rstgodown.EOF
                Combo2.Items.Add(Rstgodown.Fields("godownname").Value)
                Rstgodown.MoveNext()
            End While
        End If

        ' A non-empty lastgodown is restored only if it matches an item case-insensitively; with
        ' an empty value the text is simply selected and the list dropped open.
        If lastgodown <> "" Then
            For i = 0 To Combo2.Items.Count - 1
                If (Combo2.Items(i).ToString.ToUpper = lastgodown.ToUpper()) Then
                    Combo2.Text = lastgodown
                    Combo2.SelectAll()
                    DropCombo(Combo2, 0)
                    Exit For
                End If
            Next i
        Else
            Combo2.SelectAll()
            DropCombo(Combo2, 0)
        End If
        ' With nothing typed or matched, the first godown is preselected, so leaving the field
        ' keeps a value when the table has rows.
        If Combo2.Text = "" And Combo2.Items.Count > 0 Then
            Combo2.SelectedIndex = 0
        End If
        Combo2.SelectAll()
        lastgodown = ""
        If Not (Rstgodown Is Nothing) Then
            Rstgodown.Close()
        End If
        Rstgodown = Nothing
        lastgodown = Nothing
        i = 0
        rcnt = 0
    End Sub
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        ' Keystroke handling goes to the shared KeyF routine, which Combo3 also uses.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        On Error Resume Next
        ' Converts the twips saved in Tag on Enter back to pixels, which undoes the widening.
        Combo2.Width = VB6.TwipsToPixelsX(CSng(Combo2.Tag))
        Combo2.SendToBack()
        Combo2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        ' A True result from pms.GodownValidTrue is treated as invalid. The user sees a message
        ' and eventArgs.Cancel keeps focus in the combo until a valid godown is chosen.
        Cancel = pms.GodownValidTrue(Combo2)

        If Cancel = True Then


            MsgBox("Invalid Godown Name")

            eventArgs.Cancel = True

        End If
        Cancel = False
    End Sub
    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        ' Opens the list as soon as the combo gets focus, so the user picks from the rate types
        ' instead of typing one.
        Combo3.DroppedDown = True
    End Sub
    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        On Error Resume Next
        Combo3.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error Resume Next
        Dim str As String
        str = String.Empty
        ' Trimmed and lower-cased before comparison, so " MRP " becomes "mrp" and is accepted.
        str = Combo3.Text.Trim.ToLower
        ' Each of the six accepted rate names jumps straight to the exit label and leaves
        ' eventArgs.Cancel unset.
        If str = "salerate" Then
            GoTo EventExitSub
        End If
        If str = "traderate" Then
            GoTo EventExitSub
        End If
        If str = "instrate" Then
            GoTo EventExitSub
        End If
        If str = "purchaserate" Then
            GoTo EventExitSub
        End If
        If str = "netrate" Then
            GoTo EventExitSub
        End If
        If str = "mrp" Then
            GoTo EventExitSub
        End If
        ' Empty text keeps focus in the combo without a message; any other unknown text falls
        ' through to the "Invalid Entry" message and also cancels.
        If str = "" Then
            eventArgs.Cancel = True
            GoTo EventExitSub
        End If
        MsgBox("Invalid Entry")
        eventArgs.Cancel = True
EventExitSub:
        str = Nothing
    End Sub
End Class
