' Handles keyboard, mouse and focus events for the discount master form's item level, tax plan,
' quantity, date and percentage boxes. The four item level boxes form a chain: SK_Strvalidate
' checks each name box against its ProdLevel table together with its code box. Enter on a blank or
' unmatched name opens SK_Selectionwindow on the same table, checks again, and passes on the next
' box, ending at Text5. Escape with a matched name hides FrameSubgroup and returns to Text4, while
' Validating keeps focus in any box whose name does not match. The tax plan box follows the same
' pattern against Taxplan by name only, and three percentage boxes accept blank or a number from
' -100 to 100.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class SK_FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Code boxes paired with the level name boxes; each is handed to SK_Strvalidate with its name
    ''' box, and those for levels 2 to 4 are reset to 0 when their name box is cleared.
    ''' </summary>
    Public WithEvents txtlabel4No As System.Windows.Forms.TextBox
    Public WithEvents txtlabel3No As System.Windows.Forms.TextBox
    Public WithEvents txtlabel2No As System.Windows.Forms.TextBox
    Public WithEvents txtlabel1No As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Name boxes for item levels 1 to 4, checked against ProdLevel1 to ProdLevel4 with Sname as
    ''' the name column and Sno as the code column.
    ''' </summary>
    Public WithEvents txtLabel4 As System.Windows.Forms.TextBox
    Public WithEvents txtLabel3 As System.Windows.Forms.TextBox
    Public WithEvents txtlabel2 As System.Windows.Forms.TextBox
    Public WithEvents txtlabel1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Hidden by Escape in any level box, but only once that box holds a matched name.
    ''' </summary>
    Public WithEvents FrameSubgroup As System.Windows.Forms.GroupBox
    Public WithEvents txtToQty As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text5 is reached from level 4 and by F3 from any level; Text4 gets focus when Escape hides
    ''' FrameSubgroup.
    ''' </summary>
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both date boxes turn lime and select all on focus, and go back to white when focus leaves.
    ''' </summary>
    Public WithEvents MaskFromDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskToDate As System.Windows.Forms.MaskedTextBox

#Region "Item Level (levels 1-4)"
    ''' <summary>
    ''' Passes the key to Keyb first, then acts on Escape and F3 only when SK_Strvalidate accepts
    ''' the level 1 name, so an unmatched name leaves focus where it is.
    ''' </summary>
    Private Sub txtLabel1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtlabel1.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Escape
                If SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", pms.G_Con, "") = True Then
                    FrameSubgroup.Visible = False
                    Text4.Focus()
                End If
            ' F2 is matched so it takes no other branch, and it does nothing beyond the Keyb call
            ' above.
            Case System.Windows.Forms.Keys.F2
            Case System.Windows.Forms.Keys.F3
                If SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", pms.G_Con, "") = True Then
                    Text5.Focus()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Upper-cases letters as they are typed and, on Enter, either opens the level 1 picker or
    ''' hands the key to KeyF.
    ''' </summary>
    Private Sub txtLabel1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtlabel1.KeyPress
        ' A failing statement jumps to L0, whose Resume Next carries on at the statement after it,
        ' so a failed lookup does not stop the handler.
        On Error GoTo L0
        ' Codes 97 to 122 are the ASCII letters a to z; for example 'b' (98) becomes 'B' before it
        ' reaches the box.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase((Chr((Asc(eventArgs.KeyChar)))))
        End If
        Dim strsqlstring, Sqlst As String
        strsqlstring = String.Empty
        ' Keys.Enter has the value 13, the carriage return code that KeyPress delivers for the
        ' Enter key.
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter) Then
            ' Or does not short-circuit in VB, so SK_Strvalidate runs even when the box is blank.
            If txtlabel1.Text.Trim = "" Or SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", pms.G_Con, "") = False Then
                strsqlstring = "select Sname,Sno  from ProdLevel1 Order by Sname"
                ' Lists every ProdLevel1 row sorted by name; txtlabel2 is passed as the next box
                ' in the chain.
                SK_Selectionwindow(txtlabel1, strsqlstring, "Lebel1 Name", pms.G_Con, txtlabel2, 0)
                ' Runs the check again so the picked name is matched with txtlabel1No passed
                ' alongside; the result is not used here.
                SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", pms.G_Con, "")
            Else
                ' A name that is already matched leaves the Enter key to KeyF instead of opening
                ' the picker.
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        strsqlstring = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Starts from the incoming Cancel flag so a cancel that is already set stays set; a failed
    ''' check adds one, which holds focus in the box.
    ''' </summary>
    Private Sub txtlabel1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtlabel1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtlabel1, txtlabel1No, "Sno", "Sname", "ProdLevel1", pms.G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Clearing the level 2 name also clears its code, so a blank name never keeps an earlier Sno.
    ''' </summary>
    Private Sub txtlabel2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel2.TextChanged
        On Error Resume Next
        If Trim(txtlabel2.Text) = "" Then
            ' With Option Strict Off the integer 0 is converted to the text "0".
            txtlabel2No.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Double-click opens the same picker as Enter but does not check the box first, then validates
    ''' the picked name.
    ''' </summary>
    Private Sub txtlabel2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel2.DoubleClick
        On Error Resume Next
        Dim strsql As String
        strsql = String.Empty
        strsql = "select Sname,Sno  from ProdLevel2 Order by Sname"
        SK_Selectionwindow(txtlabel2, strsql, "Lebel2 Name", pms.G_Con, txtLabel3, 0)
        SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "")
        strsql = Nothing
    End Sub

    ''' <summary>
    ''' Selecting all on entry lets typing replace the previous name.
    ''' </summary>
    Private Sub txtLabel2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlabel2.Enter
        On Error Resume Next
        txtlabel2.SelectAll()
    End Sub

    ''' <summary>
    ''' Same Escape and F3 rule as level 1, checked against ProdLevel2.
    ''' </summary>
    Private Sub txtLabel2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtlabel2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Escape
                If SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "") = True Then
                    FrameSubgroup.Visible = False
                    Text4.Focus()
                End If
            Case System.Windows.Forms.Keys.F2
            Case System.Windows.Forms.Keys.F3
                If SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "") = True Then
                    Text5.Focus()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same flow as level 1 against ProdLevel2, passing txtLabel3 as the next box.
    ''' </summary>
    Private Sub txtLabel2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtlabel2.KeyPress
        On Error GoTo L0
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase((Chr((Asc(eventArgs.KeyChar)))))
        End If
        Dim strsqlstring, Sqlst As String
        strsqlstring = String.Empty
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter) Then
            If txtlabel2.Text.Trim = "" Or SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "") = False Then
                strsqlstring = "select Sname,Sno  from ProdLevel2 Order by Sname"
                SK_Selectionwindow(txtlabel2, strsqlstring, "Lebel2 Name", pms.G_Con, txtLabel3, 0)
                SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        strsqlstring = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Holds focus in txtlabel2 while its name has no match in ProdLevel2.
    ''' </summary>
    Private Sub txtlabel2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtlabel2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtlabel2, txtlabel2No, "Sno", "Sname", "ProdLevel2", pms.G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Same reset as level 2, applied to the level 3 code.
    ''' </summary>
    Private Sub txtLabel3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel3.TextChanged
        On Error Resume Next
        If Trim(txtLabel3.Text) = "" Then
            txtlabel3No.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Double-click picker for level 3, passing txtLabel4 as the next box.
    ''' </summary>
    Private Sub txtLabel3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel3.DoubleClick
        On Error Resume Next
        Dim strsql As String
        strsql = String.Empty
        strsql = "select Sname,Sno  from ProdLevel3 Order by Sname"
        SK_Selectionwindow(txtLabel3, strsql, "Lebel3 Name", pms.G_Con, txtLabel4, 0)
        SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "")
        strsql = Nothing
    End Sub

    Private Sub txtLabel3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel3.Enter
        On Error Resume Next
        txtLabel3.SelectAll()
    End Sub

    ''' <summary>
    ''' Uses GoTo L0 rather than Resume Next, but L0 resumes at the next statement, so the effect
    ''' matches the other level KeyDown handlers.
    ''' </summary>
    Private Sub txtLabel3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLabel3.KeyDown
        On Error GoTo L0
        Keyb(eventArgs)
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Escape
                If SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "") = True Then
                    FrameSubgroup.Visible = False
                    Text4.Focus()
                End If
            Case System.Windows.Forms.Keys.F2
            Case System.Windows.Forms.Keys.F3
                If SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "") = True Then
                    Text5.Focus()
                End If
        End Select
        Exit Sub
L0:
        Resume Next
    End Sub
    Private Sub txtLabel3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel3.KeyPress
        On Error Resume Next
        ' The second On Error statement replaces the first, so errors go to L0, which resumes at
        ' the next statement.
        On Error GoTo L0
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase((Chr((Asc(eventArgs.KeyChar)))))
        End If
        Dim strsqlstring, Sqlst As String
        strsqlstring = String.Empty
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter) Then
            ' Blank or unmatched level 3 names open the ProdLevel3 picker; matched names pass the
            ' key to KeyF.
            If txtLabel3.Text.Trim = "" Or SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "") = False Then
                strsqlstring = "select Sname,Sno  from ProdLevel3 Order by Sname"
                SK_Selectionwindow(txtLabel3, strsqlstring, "Lebel3 Name", pms.G_Con, txtLabel4, 0)
                SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        strsqlstring = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Holds focus in txtLabel3 while its name has no match in ProdLevel3.
    ''' </summary>
    Private Sub txtLabel3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtLabel3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtLabel3, txtlabel3No, "Sno", "Sname", "ProdLevel3", pms.G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Same reset as levels 2 and 3, applied to the level 4 code.
    ''' </summary>
    Private Sub txtLabel4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel4.TextChanged
        On Error Resume Next
        If Trim(txtLabel4.Text) = "" Then
            txtlabel4No.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Level 4 ends the chain, so Text5 is passed as the next box.
    ''' </summary>
    Private Sub txtLabel4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel4.DoubleClick
        On Error Resume Next
        Dim strsql As String
        strsql = String.Empty
        strsql = "select Sname,Sno  from ProdLevel4 Order by Sname"
        SK_Selectionwindow(txtLabel4, strsql, "Lebel3 Name", pms.G_Con, Text5, 0)
        SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "")
        strsql = Nothing
    End Sub

    Private Sub txtLabel4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel4.Enter
        On Error Resume Next
        txtLabel4.SelectAll()
    End Sub

    ''' <summary>
    ''' Same Escape and F3 rule as the other levels, checked against ProdLevel4.
    ''' </summary>
    Private Sub txtLabel4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLabel4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Escape
                If SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") = True Then
                    FrameSubgroup.Visible = False
                    Text4.Focus()
                End If
            Case System.Windows.Forms.Keys.F2
            Case System.Windows.Forms.Keys.F3
                If SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") = True Then
                    Text5.Focus()
                End If
        End Select
    End Sub
    Private Sub txtLabel4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel4.KeyPress
        On Error Resume Next
        ' Only this GoTo L0 handler is active, and L0 resumes at the next statement.
        On Error GoTo L0
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase((Chr((Asc(eventArgs.KeyChar)))))
        End If
        Dim strsqlstring, Sqlst As String
        strsqlstring = String.Empty
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter) Then
            ' Blank or unmatched level 4 names open the ProdLevel4 picker, which passes on Text5;
            ' matched names pass the key to KeyF.
            If txtLabel4.Text.Trim = "" Or SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") = False Then
                strsqlstring = "select Sname,Sno  from ProdLevel4 Order by Sname"
                SK_Selectionwindow(txtLabel4, strsqlstring, "Lebel3 Name", pms.G_Con, Text5, 0)
                SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        strsqlstring = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Holds focus in txtLabel4 while its name has no match in ProdLevel4.
    ''' </summary>
    Private Sub txtLabel4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtLabel4.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(txtLabel4, txtlabel4No, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

#End Region

    'Tax Plan Codes
    Private Sub txtTaxPlan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.DoubleClick
        ' Distinct lists each tax plan name once, even when Taxplan holds several rows with that
        ' name; Text6 is passed as the next box.
        On Error Resume Next
        Dim strsql As String
        strsql = String.Empty
        strsql = "Select Distinct Taxname As B From Taxplan Order By Taxname"
        SK_Selectionwindow(txttaxplan, strsql, "TAX PLAN LIST", pms.G_Con, Text6, 0)
        strsql = Nothing
    End Sub

    ''' <summary>
    ''' Selects all and turns lime on entry; Leave then sets a different colour rather than white.
    ''' </summary>
    Private Sub txttaxplan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.Enter
        On Error Resume Next
        txttaxplan.SelectAll()
        txttaxplan.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Same Enter flow as the level boxes, except SK_SNamevalidate checks only the Taxname column
    ''' with no code box, and no second check follows the picker.
    ''' </summary>
    Private Sub txtTaxPlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttaxplan.KeyPress
        On Error Resume Next
        ' The GoTo L0 handler replaces Resume Next; L0 still resumes at the next statement.
        On Error GoTo L0
        Dim strsqlstring, Sqlst As String
        strsqlstring = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = UCase((Chr((Asc(eventArgs.KeyChar)))))
        End If
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter) Then
            ' Or does not short-circuit, so SK_SNamevalidate runs even on a blank box.
            If txttaxplan.Text.Trim = "" Or SK_SNamevalidate(txttaxplan, "Taxname", "Taxplan", pms.G_Con) = False Then
                strsqlstring = "Select Distinct Taxname As B From Taxplan Order By Taxname"
                SK_Selectionwindow(txttaxplan, strsqlstring, "TAX PLAN LIST", pms.G_Con, Text6, 0)
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        strsqlstring = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub txttaxplan_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txttaxplan.Leave
        On Error Resume Next
        txttaxplan.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Holds focus in txttaxplan while SK_SNamevalidate finds no matching Taxname.
    ''' </summary>
    Private Sub txtTaxPlan_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txttaxplan.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_SNamevalidate(txttaxplan, "Taxname", "Taxplan", pms.G_Con) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtToQty_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtToQty.Enter
        On Error Resume Next
        txtToQty.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape moves straight to Command1 without checking the quantity.
    ''' </summary>
    Private Sub txtToQty_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtToQty.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' KeyF sees the key first; then the character is replaced by the code KeyValidate returns for
    ''' it.
    ''' </summary>
    Private Sub txtToQty_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtToQty.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Val reads the leading number and ignores the rest, so "12abc" becomes "12" and a blank box
    ''' becomes "0".
    ''' </summary>
    Private Sub txtToQty_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtToQty.Leave
        On Error Resume Next
        txtToQty.Text = Val(txtToQty.Text)
        txtToQty.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The tax plan box only passes keys to Keyb here; it has no Escape or F3 branch, and its check
    ''' waits for Validating.
    ''' </summary>
    Private Sub txttaxplan_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txttaxplan.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub

    ''' <summary>
    ''' Selecting all on focus lets a new date overwrite the old one.
    ''' </summary>
    Private Sub MaskToDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskToDate.GotFocus
        On Error Resume Next
        MaskToDate.SelectAll()
        MaskToDate.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskToDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskToDate.LostFocus
        On Error Resume Next
        MaskToDate.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same highlight and select-all as the to-date box.
    ''' </summary>
    Private Sub MaskFromDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskFromDate.GotFocus
        On Error Resume Next
        MaskFromDate.SelectAll()
        MaskFromDate.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskFromDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskFromDate.LostFocus
        On Error Resume Next
        MaskFromDate.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Both buttons only close the form, which raises the Closing handler below.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Close()
    End Sub
    ''' <summary>
    ''' A mouse click sets the caret after focus arrives, so selecting again keeps the whole date
    ''' selected.
    ''' </summary>
    Private Sub MaskFromDate_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MaskFromDate.MouseClick
        On Error Resume Next
        MaskFromDate.SelectAll()
    End Sub
    Private Sub MaskToDate_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MaskToDate.MouseClick
        On Error Resume Next
        MaskToDate.SelectAll()
    End Sub
    ''' <summary>
    ''' Forces a full garbage collection each time the form starts to close; this handler leaves
    ''' e.Cancel untouched.
    ''' </summary>
    Private Sub SK_FrmDiscountMaster_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        On Error Resume Next
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Accepts blank or a number from -100 to 100 inclusive; for example "150" and "abc" cancel, ""
    ''' passes unchanged, and "12.50" is rewritten as "12.5".
    ''' </summary>
    Private Sub Text6_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        ' IsNumeric fails on blank text, so the length test lets an empty box pass while rejecting
        ' text such as "abc".
        If Not IsNumeric(Text6.Text) Then
            If Text6.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            ' Limits are inclusive: 100 and -100 pass, while 100.5 cancels and keeps focus in the
            ' box.
            If Val(Text6.Text) > 100 Then
                e.Cancel = True
            ElseIf Val(Text6.Text) < -100 Then
                e.Cancel = True
            Else
                ' Rewrites the box in Val's form, so " 7" becomes "7" and "12.50" becomes "12.5".
                Text6.Text = Val(Text6.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as Text6: blank passes, other text that is not numeric cancels, and numbers must
    ''' lie from -100 to 100.
    ''' </summary>
    Private Sub txtCash2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCash2.Validating
        On Error Resume Next
        If Not IsNumeric(txtCash2.Text) Then
            If txtCash2.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(txtCash2.Text) > 100 Then
                e.Cancel = True
            ElseIf Val(txtCash2.Text) < -100 Then
                e.Cancel = True
            Else
                ' An accepted value is rewritten through Val, as in Text6.
                txtCash2.Text = Val(txtCash2.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same blank-or-range rule as Text6 and txtCash2, applied to Text7.
    ''' </summary>
    Private Sub Text7_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        On Error Resume Next
        If Not IsNumeric(Text7.Text) Then
            If Text7.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(Text7.Text) > 100 Then
                e.Cancel = True
            ElseIf Val(Text7.Text) < -100 Then
                e.Cancel = True
            Else
                ' An accepted value is rewritten through Val, so "050" becomes "50".
                Text7.Text = Val(Text7.Text)
            End If
        End If
    End Sub

End Class
