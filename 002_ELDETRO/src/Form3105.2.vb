' Runs the keyboard, focus and validation events of a form that edits shortage records stored in a
' DAO database reached through pms.Db. Combo boxes load godown names and shortage invoice numbers
' on entry, reloading only when the table's row count differs from the item count. Validating
' handlers keep focus until the godown name, rate type or invoice number is acceptable. Choosing
' or leaving an invoice number clears the form and reads that record through ShortageEditRead.
' Focused controls turn Lime or Red and go back to White or Lime on Leave.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Microsoft.Office.Interop.Access
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll.Module1
Imports PMSWNET.BL
Partial Friend Class Form3105
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Shift+Escape (key code 27) closes Frame7, re-enables Frame2 and Frame5 and returns focus to
    ''' Command2; Check2 repeats this exactly.
    ''' </summary>
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = 27 And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub

    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = 27 And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The type label is set before ShowDialog so the modal dialog sees "SHORTAGE" while it is
    ''' open; the Text1.Focus call runs only after the dialog has closed.
    ''' </summary>
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        cmdAddlInfo.TabStop = True
        pmsFrmOtherInfoShortage.lblOtherInfoType.Text = "SHORTAGE"
        pmsFrmOtherInfoShortage.ShowDialog()
        pmsFrmOtherInfoShortage.Text1.Focus()

    End Sub

    Private Sub cmdAddlInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub cmdAddlInfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The current width is saved in twips in Tag so Combo2_Leave can restore it, and the combo is
    ''' widened to 1200 twips while it has focus.
    ''' </summary>
    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next

        Dim acnt As DAO.Recordset
        Dim i%
        Dim s$ = String.Empty
        Combo2.Tag = VB6.PixelsToTwipsX(Combo2.Width)
        Combo2.Width = VB6.TwipsToPixelsX(1200)
        Combo2.BringToFront()
        i = 0

        ' The godown row count is compared with the item count, and the list is rebuilt only when
        ' they differ; for example, 5 items against 6 rows clears and reloads all 6 names.
        acnt = pms.Db.OpenRecordset("select count(*) as p1 from godown", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Dim xyzz As Integer
        xyzz = CInt(acnt.Fields("p1").Value)
        If Combo2.Items.Count = xyzz Then
        Else
            Combo2.Items.Clear()
            acnt = pms.Db.OpenRecordset("select godown.* from godown", DAO.RecordsetTypeEnum.dbOpenDynaset)
            Do While acnt.EOF <> True
                Combo2.Items.Add((acnt.Fields("godownname").Value))
                acnt.MoveNext()
            Loop
        End If

        If s <> "" Then
            For i = 0 To Combo2.Items.Count - 1
                If UCase(VB6.GetItemString(Combo2, i)) = UCase(s) Then
                    Combo2.Text = s
                    Combo2.SelectAll()
                    DropCombo(Combo2, 0)
                    If Combo2.Text.Trim = "" Then
                        Combo2.SelectedIndex = 0
                    End If
                    Exit For
                End If
            Next
        Else
            Combo2.SelectAll()
            DropCombo(Combo2, 0)
            If Combo2.Text.Trim = "" Then
                Combo2.SelectedIndex = 0
            End If
        End If
        s = ""
        ' On an empty list the earlier SelectedIndex = 0 assignments raise errors that On Error
        ' Resume Next skips; this check selects the first name only when items exist.
        If Combo2.Text = "" And Combo2.Items.Count > 0 Then
            Combo2.SelectedIndex = 0
        End If
        Combo2.SelectAll()
        Combo2.BackColor = System.Drawing.Color.Lime
        ' Closes whichever recordset acnt holds last: the count query, or the full godown list if
        ' the list was reloaded.
        If Not acnt Is Nothing Then
            acnt.Close()
        End If
        acnt = Nothing
        i = 0
        xyzz = 0
        s = Nothing
    End Sub

    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        If eventArgs.KeyChar = Chr(13) Then
            Command1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Depends on Combo2_Enter having stored the width in Tag; if Tag is empty, CSng fails, the
    ''' error is skipped and the width stays as it is.
    ''' </summary>
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        On Error Resume Next
        Combo2.Width = VB6.TwipsToPixelsX(CSng(Combo2.Tag))
        Combo2.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' A True result from GodownValidTrue is treated as an invalid name, and setting Cancel keeps
    ''' focus in Combo2 until a valid godown is entered.
    ''' </summary>
    Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next
        With Me
            Dim I As Boolean
            I = GodownValidTrue(Combo2)
            If I = True Then
                MsgBox("Invalid Godown Name")
                eventArgs.Cancel = True
            End If
            I = False
        End With
    End Sub


    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        DropCombo(Combo3, 0)
        Combo3.DroppedDown = True
    End Sub

    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        On Error Resume Next
        Combo3.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Both sides are lowered and the input is trimmed, so " MRP " becomes "mrp" and is accepted;
    ''' empty text keeps focus silently, and any other text shows a message first.
    ''' </summary>
    Private Sub Combo3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo3.Validating
        On Error Resume Next
        Dim S As String
        S = String.Empty
        S = Combo3.Text.Trim.ToLower
        If S = "SaleRate".ToLower Then
        ElseIf S = "TradeRate".ToLower Then
        ElseIf S = "InstRate".ToLower Then
        ElseIf S = "PurchaseRate".ToLower Then
        ElseIf S = "NetRate".ToLower Then
        ElseIf S = "MRP".ToLower Then

        Else
            If S = "" Then
                eventArgs.Cancel = True
            Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            End If
        End If
        S = Nothing
    End Sub
    ''' <summary>
    ''' The form is cleared before the read, so fields from the previously shown invoice do not
    ''' remain when the new one is loaded.
    ''' </summary>
    Private Sub Combo5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.SelectedIndexChanged
        On Error Resume Next
        ShortageClear(Me)
        With Combo5
            With Combo5
                ShortageEditRead(.Text, pmsFrmOtherInfoShortage, Me)
            End With
        End With

    End Sub
    ''' <summary>
    ''' The flag lets Combo5_KeyPress treat the first Escape as closing this open list rather than
    ''' leaving the combo.
    ''' </summary>
    Private Sub Combo5_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.DropDown
        On Error Resume Next
        DrpCm = True
    End Sub
    ''' <summary>
    ''' The list is rebuilt only when Mytable3105's record count differs from the item count, and
    ''' the sort direction comes from the comboascdsc field of Mytable328.
    ''' </summary>
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error Resume Next
        Dim resrec As DAO.Recordset
        If pms.Mytable3105.RecordCount = Combo5.Items.Count Then
        Else
            Combo5.Items.Clear()
            If pms.Mytable328.Fields("comboascdsc").Value = True Then
                resrec = pms.Db.OpenRecordset("select shortage.invno from shortage order by invno asc", DAO.RecordsetTypeEnum.dbOpenDynaset)
            Else
                resrec = pms.Db.OpenRecordset("select shortage.invno from shortage order by invno desc", DAO.RecordsetTypeEnum.dbOpenDynaset)
            End If
            ' MoveFirst runs only when rows exist, because it would raise an error on an empty
            ' recordset.
            If resrec.RecordCount > 0 Then resrec.MoveFirst()
            Do While resrec.EOF <> True
                Combo5.Items.Add((resrec.Fields("invno").Value))
                resrec.MoveNext()
            Loop
        End If
        ' The list is dropped only when DispStack is zero or less.
        If pms.DispStack <= 0 Then
            DropCombo(Combo5, 0)
        End If
        Combo5.BackColor = System.Drawing.Color.Lime
        If Not resrec Is Nothing Then
            resrec.Close()
        End If
        resrec = Nothing
    End Sub

    ''' <summary>
    ''' Leaving repeats the clear-and-read done on selection, so an invoice number typed rather than
    ''' picked is also loaded.
    ''' </summary>
    Private Sub Combo5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Leave
        On Error Resume Next
        ShortageClear(Me)
        With Combo5
            ShortageEditRead(.Text, pmsFrmOtherInfoShortage, Me)
        End With
        Combo5.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' The index must be set before Seek. Non-numeric text such as "12a" cancels silently, while
    ''' "15" seeks key 15 and shows "Not Found" and cancels when no row matches.
    ''' </summary>
    Private Sub Combo5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo5.Validating
        On Error Resume Next
        pms.Mytable3105.Index = "sale1"
        Dim mvarBookCode As Integer
        If (IsNumeric(Combo5.Text)) = False Then
            eventArgs.Cancel = True
        Else
            mvarBookCode = Val(Combo5.Text)
            pms.Mytable3105.Seek("=", mvarBookCode)
            If pms.Mytable3105.NoMatch = True Then
                MsgBox("Not Found !!!!!")
                eventArgs.Cancel = True
            End If
        End If

        mvarBookCode = 0

    End Sub

    ''' <summary>
    ''' Enter is passed to KeyF. The first Escape after a drop-down only clears DrpCm, and a later
    ''' Escape moves focus to List1.
    ''' </summary>
    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        On Error Resume Next
        If eventArgs.KeyChar = Chr(13) Then
            KeyF(eventArgs)
        ElseIf eventArgs.KeyChar = Chr(27) Then
            If DrpCm = True Then
                DrpCm = False
            Else
                List1.Focus()

            End If
        End If
    End Sub
    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter, Command2.Enter, Command3.Enter, Command4.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for cmdAddlInfo.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave, Command2.Leave, Command3.Leave, Command4.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub
End Class
