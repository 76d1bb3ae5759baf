' Handles keyboard, selection-list and contact-editing behaviour for the mail compose form. The
' To, CC and BCC boxes open one shared multi-column picker over a union of party emails and
' contact-list rows, and each writes the picked codes into its own companion box. The
' compose-setting box picks a mailtextsetting row with p_type 3 and loads it through
' JK_LoadMailSetting whenever its text changes. A contact panel lays over the compose body: txtsno
' drives loading of a contactlist row, and btnsave inserts or updates depending on whether txtsno
' holds a number. Escape keys move focus around a fixed set of fields and buttons, and most
' handlers run under On Error Resume Next, so a failing step is skipped silently.
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports DateFormatDll

Partial Public Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a string of sp HTML non-breaking-space entities by repeated concatenation. For
    ''' example, sp = 3 gives "&amp;nbsp;&amp;nbsp;&amp;nbsp;", which is 18 characters. For zero or
    ''' negative sp the loop never runs, so the result is an empty string.
    ''' </summary>
    Private Function RG_FillSpace(ByVal sp As Integer) As String
        Dim j As Integer
        Dim sn As String
        sn = ""

        For j = 1 To sp
            If sn = "" Then
                sn = "&nbsp;"
            Else
                sn = sn + "&nbsp;"
            End If
        Next
        RG_FillSpace = sn
    End Function

    ''' <summary>
    ''' Fires on every edit, including text written by the selection window. So a setting is loaded
    ''' as soon as a picked name lands in the box, and partial typed names are also passed to the
    ''' loader.
    ''' </summary>
    Private Sub txtcemsetting_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcemsetting.TextChanged
        On Error Resume Next
        ' An emptied box drops the setting number and clears the subject and body. Both stay
        ' editable so a mail can still be written without a saved setting.
        If txtcemsetting.Text.Trim = "" Then
            txtcemsettingNo.Text = ""
            txtsubject.Enabled = True
            txtcemail.Enabled = True
            txtsubject.Text = ""
            txtcemail.Text = ""
            Exit Sub

        End If
        txtsubject.Enabled = True
        txtcemail.Enabled = True

        ' Any error raised inside the loader is swallowed by On Error Resume Next, leaving the
        ' fields as they were.
        JK_LoadMailSetting(txtcemsetting.Text)

    End Sub

    ''' <summary>
    ''' Double-click opens the compose-setting list. Its result is written back into txtcemsetting,
    ''' which in turn triggers TextChanged and the setting load.
    ''' </summary>
    Private Sub txtcemsetting_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcemsetting.DoubleClick
        On Error Resume Next

        Dim strsql As String = String.Empty
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        Dim fsize As String = String.Empty

        mhead = "COMPOSE SETTING"
        mwidth = "4000"
        malign = "1"

        strsql = "SELECT [transaction] FROM mailtextsetting where p_type=3 ORDER BY [transaction]"


        Sk_ModSelection.Sk_MultiColSelectionWindow(txtcemsetting, strsql, G_Con, txtcemsetting, mhead, mwidth, malign, 1, 0, Nothing, "LIST OF COMPOSE SETTING", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        ' Run after the picker with the same arguments used by Validating and the Enter key, so
        ' all three paths resolve the box the same way. Its return value is ignored here.
        SK_Strvalidate(txtcemsetting, txtcemsettingNo, "p_type", "[transaction]", "mailtextsetting", G_Con, "")
        strsql = Nothing
        mhead = Nothing
        mwidth = Nothing
        malign = Nothing
        fsize = Nothing
    End Sub

    Private Sub txtcemsetting_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtcemsetting.Validating
        On Error Resume Next

        ' A False result cancels the focus change, keeping the user in the setting box until the
        ' text passes the check.
        If SK_Strvalidate(txtcemsetting, txtcemsettingNo, "p_type", "[transaction]", "mailtextsetting", G_Con, "") = False Then e.Cancel = True
    End Sub

    Private Sub txtcemsetting_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcemsetting.KeyPress
        On Error Resume Next
        ' Upper-cases only ASCII a–z (97–122) as typed. For example, "m" (109) becomes "M" (77),
        ' while digits and punctuation pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar.ToString.ToUpper))

        Dim strsql
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        Dim fsize As String = String.Empty

        ' VB's Or evaluates both operands, so SK_Strvalidate runs on Enter even when the box is
        ' empty. An empty or failing value reopens the list; a valid one goes to KeyF, like every
        ' other KeyPress handler here.
        If Asc(e.KeyChar) = Keys.Enter Then
            If txtcemsetting.Text.Trim = "" Or Not SK_Strvalidate(txtcemsetting, txtcemsettingNo, "p_type", "[transaction]", "mailtextsetting", G_Con, "") Then

                mhead = "COMPOSE SETTING"
                mwidth = "4000"
                malign = "1"

                strsql = "SELECT [transaction] FROM mailtextsetting where p_type=3 ORDER BY [transaction]"

                Sk_ModSelection.Sk_MultiColSelectionWindow(txtcemsetting, strsql, G_Con, txtcemsetting, mhead, mwidth, malign, 1, 0, Nothing, "LIST OF COMPOSE SETTING", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

                SK_Strvalidate(txtcemsetting, txtcemsettingNo, "p_type", "[transaction]", "mailtextsetting", G_Con, "")
            Else
                KeyF(e)
            End If
        End If
        strsql = Nothing
        mhead = Nothing
        mwidth = Nothing
        malign = Nothing
        fsize = Nothing
    End Sub

    Private Sub txtto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtto.TextChanged
        ' Clearing the To text also clears txtPcode, so codes from an earlier pick are not kept
        ' for an empty recipient list.
        If txtto.Text.Trim = "" Then
            txtPcode.Text = ""
        End If
    End Sub

    Private Sub txtto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtto.KeyDown
        On Error Resume Next


        ' Escape from To goes to the setting box. Escape there goes to Send, and Escape on Send
        ' returns to To, forming a three-step cycle.
        If (e.KeyCode = Keys.Escape) Then
            txtcemsetting.Focus()
        End If

        If e.KeyCode = Keys.F2 Then
            Dim strsql As String
            Dim mhead As String = String.Empty
            Dim mwidth As String = String.Empty
            Dim malign As String = String.Empty
            mhead = "EMAIL ID,NAME,CITY,GROUP"
            mwidth = "4000,3000,1500,1500"
            malign = "1,1,1,1"
            ' The iif turns a Null email into '' so parties with Null or empty email are both
            ' excluded. The left join keeps parties with no matching group, whose group name is
            ' then Null. Contact-list rows are added with an empty group, and the whole result is
            ' ordered by email.
            strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
            ' The picker fills txtto with the chosen emails and txtPcode with the matching codes.
            ' The double-click and button paths pass identical arguments, so a change to the query
            ' or column layout must be made in all of them.
            JK_MultiSelectionwindowForMCol(txtto, strsql, "MAIL LIST", G_Con, txtPcode, mhead, mwidth, malign, 2)
            strsql = Nothing
        End If
    End Sub

    Private Sub txtto_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtto.DoubleClick
        On Error Resume Next
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtto, strsql, "MAIL LIST", G_Con, txtPcode, mhead, mwidth, malign, 2)

        strsql = Nothing
    End Sub

    Private Sub txtcc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcc.TextChanged
        On Error Resume Next
        ' Same rule as the To box: an emptied CC list clears its code box.
        If txtcc.Text.Trim = "" Then
            txtPcodeCC.Text = ""
        End If
    End Sub

    Private Sub txtcc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcc.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtbcc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbcc.TextChanged
        On Error Resume Next
        ' Same rule for BCC and its code box.
        If txtbcc.Text.Trim = "" Then
            txtPcodeBCC.Text = ""
        End If
    End Sub

    Private Sub txtbcc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbcc.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub chefooter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chefooter.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Unlike the To box, CC also forwards every key to Keyb after its own Escape and F2 handling.
    ''' </summary>
    Private Sub txtcc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Escape) Then
            txtcemsetting.Focus()
        End If

        If e.KeyCode = Keys.F2 Then
            Dim strsql As String
            Dim mhead As String = String.Empty
            Dim mwidth As String = String.Empty
            Dim malign As String = String.Empty
            mhead = "EMAIL ID,NAME,CITY,GROUP"
            mwidth = "4000,3000,1500,1500"
            malign = "1,1,1,1"
            strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
            JK_MultiSelectionwindowForMCol(txtcc, strsql, "MAIL LIST", G_Con, txtPcodeCC, mhead, mwidth, malign, 2)
            strsql = Nothing
        End If
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Same as the CC handler, but it writes into the BCC box and txtPcodeBCC.
    ''' </summary>
    Private Sub txtbcc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbcc.KeyDown
        On Error Resume Next

        If (e.KeyCode = Keys.Escape) Then
            txtcemsetting.Focus()
        End If

        If e.KeyCode = Keys.F2 Then
            Dim strsql As String
            Dim mhead As String = String.Empty
            Dim mwidth As String = String.Empty
            Dim malign As String = String.Empty
            mhead = "EMAIL ID,NAME,CITY,GROUP"
            mwidth = "4000,3000,1500,1500"
            malign = "1,1,1,1"
            strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
            JK_MultiSelectionwindowForMCol(txtbcc, strsql, "MAIL LIST", G_Con, txtPcodeBCC, mhead, mwidth, malign, 2)
            strsql = Nothing
        End If
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Escape moves to Send, and the key is then passed to Keyb like the other recipient boxes
    ''' except To.
    ''' </summary>
    Private Sub txtcemsetting_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcemsetting.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Escape) Then
            btnsend.Focus()
        End If
        Keyb(e)

    End Sub

    ''' <summary>
    ''' Here Keyb runs before the Escape check, the reverse of the recipient boxes, so any effect
    ''' Keyb has on Escape happens first.
    ''' </summary>
    Private Sub chefooter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chefooter.KeyDown
        On Error Resume Next
        Keyb(e)
        If (e.KeyCode = Keys.Escape) Then
            btnsend.Focus()
        End If
    End Sub

    Private Sub btnsend_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnsend.KeyDown
        On Error Resume Next
        Keyb(e)
        If (e.KeyCode = Keys.Escape) Then
            txtto.Focus()
        End If
    End Sub

    Private Sub txtcc_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcc.DoubleClick
        On Error Resume Next
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtcc, strsql, "MAIL LIST", G_Con, txtPcodeCC, mhead, mwidth, malign, 2)
        strsql = Nothing
    End Sub

    Private Sub txtbcc_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbcc.DoubleClick
        On Error Resume Next
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtbcc, strsql, "MAIL LIST", G_Con, txtPcodeBCC, mhead, mwidth, malign, 2)
        strsql = Nothing
    End Sub

    ''' <summary>
    ''' Wired to btnclose despite its name. It undoes Label11_Click: it hides and disables the
    ''' contact panel, re-enables PanBody and returns focus to To.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        On Error Resume Next
        PnlContactList.Enabled = False
        PnlContactList.Visible = False
        PanBody.Enabled = True
        txtto.Focus()
    End Sub

    ''' <summary>
    ''' Places the contact panel at a fixed point (15, 41) with size 502×429 over the form and
    ''' disables PanBody. The body stays locked until btnclose runs, so these two handlers must stay
    ''' paired.
    ''' </summary>
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        On Error Resume Next
        PnlContactList.Enabled = True
        PnlContactList.Location = New System.Drawing.Point(15, 41)
        PnlContactList.Size = New System.Drawing.Size(502, 429)
        PnlContactList.Visible = True
        PanBody.Enabled = False
        PnlContactList.BringToFront()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        On Error GoTo ERR1
        ' Only two checks apply: non-empty, and containing "@" anywhere. For example, "a@" passes.
        If txtcpmailid.Text.Trim = "" Then
            MsgBox("Please Enter Email Id !", MsgBoxStyle.Information, "PMS")
            txtcpmailid.Focus()
            Exit Sub
        End If
        If InStr(txtcpmailid.Text.Trim, "@") = 0 Then
            MsgBox("Sorry! Invalid Email Id", MsgBoxStyle.Information, "PMS")
            txtcpmailid.Focus()
            Exit Sub
        End If
        If MsgBox("Accept !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Parameters are positional "?" markers, so they must be appended in placeholder
            ' order: mail, pname, mobile, city, then sno for an update. Each text size is the
            ' trimmed length plus 1, so an empty name still gets size 1.
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = G_Con
            cmd.Parameters.Append(cmd.CreateParameter("mail", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txtcpmailid.Text.Trim) + 1, txtcpmailid.Text.Trim))
            cmd.Parameters.Append(cmd.CreateParameter("pname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txtcpname.Text.Trim()) + 1, txtcpname.Text.Trim()))
            cmd.Parameters.Append(cmd.CreateParameter("mobile", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txtcpmobile.Text.Trim) + 1, txtcpmobile.Text.Trim))
            cmd.Parameters.Append(cmd.CreateParameter("city", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(txtcpcity.Text.Trim) + 1, txtcpcity.Text.Trim))
            ' A filled txtsno means the row came from the picker and is updated in place. If CInt
            ' fails on non-numeric text, control jumps to ERR1 and nothing is executed. An empty
            ' txtsno inserts a new row without supplying sno.
            If txtsno.Text.Trim <> "" Then
                cmd.Parameters.Append(cmd.CreateParameter("sno", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, CInt(txtsno.Text)))
                cmd.CommandText = "update contactlist set mail=?, pname=?, mobile=?, city=? where sno=?"
            Else
                cmd.CommandText = "insert into contactlist(mail,pname,mobile,city)values(?, ?, ?, ?)"
            End If
            cmd.Execute()
            ' Clearing the email first fires txtcpmailid_TextChanged, which empties txtsno while
            ' its Tag is 0. That in turn runs txtsno_TextChanged, which clears the fields and
            ' queries sno 0, so the form returns to insert mode.
            txtcpmailid.Text = ""
            txtcpmobile.Text = ""
            txtcpname.Text = ""
            txtcpcity.Text = ""
            txtsno.Text = ""
            txtcpmailid.Focus()

        End If
        Exit Sub
' Shows the error text and keeps the entered values, so the user can correct them and save again.
ERR1:
        MsgBox(Err.Description, MsgBoxStyle.Information, "PMS")
    End Sub

    Private Sub txtcpmailid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcpmailid.TextChanged
        On Error Resume Next
        ' Val of an empty Tag is 0, so an emptied email normally also empties txtsno, turning the
        ' next save into an insert. The F2 handler sets Tag to "1" to suspend this while a picked
        ' row loads.
        If txtcpmailid.Text = "" And Val(txtsno.Tag) = 0 Then
            txtsno.Text = ""
        End If
    End Sub

    Private Sub txtcpmailid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcpmailid.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtcpmailid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcpmailid.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.F2) Then
            Dim mhead, mwidth, malign, strsql
            mhead = "SNO,EMAIL ID,CONTACT PERSON,MOBILE NO,CITY"
            mwidth = "750,3000,3000,1500,1800"
            malign = "1,1,1,1,1"
            ' The list order, ascending or descending by SNO, follows the comboascdsc flag on
            ' Mytable328's current row.
            If Mytable328.Fields("comboascdsc").Value = True Then
                strsql = "SELECT SNO, [MAIL], PNAME, [MOBILE], CITY FROM  CONTACTLIST ORDER BY [SNO] ASC"
            Else
                strsql = "SELECT SNO, [MAIL], PNAME, [MOBILE], CITY FROM  CONTACTLIST ORDER BY [SNO] DESC"
            End If
            ' While Tag is "1", txtsno_TextChanged can blank the email box without
            ' txtcpmailid_TextChanged wiping txtsno in the middle of the load. Tag is reset to "0"
            ' right after the picker returns.
            txtsno.Tag = "1"
            'CALL SELECTION WINDOW AND FILL THE OTHER DETAILS ALSO.....

            Call Sk_ModSelection.Sk_MultiColSelectionWindow(txtsno, strsql, G_Con, txtcpmailid, mhead, mwidth, malign, 1, 0, Nothing, "CONTACT PERSON SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            txtsno.Tag = "0"
        End If
        ' Escape goes to Close when no email is entered and to Save otherwise. The name, mobile
        ' and city boxes repeat this rule.
        If (e.KeyCode = Keys.Escape) Then
            If txtcpmailid.Text.Trim = "" Then
                btnclose.Focus()
            Else
                btnsave.Focus()
            End If
        End If
        ' Insert clears txtsno, which blanks the fields through txtsno_TextChanged and makes the
        ' next save an insert.
        If (e.KeyCode = Keys.Insert) Then
            txtsno.Text = ""
        End If
    End Sub

    Private Sub txtcpname_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcpname.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Escape) Then
            If txtcpmailid.Text.Trim = "" Then
                btnclose.Focus()
            Else
                btnsave.Focus()
            End If
        End If
        Keyb(e)
    End Sub

    Private Sub txtcpname_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcpname.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtcpmobile_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcpmobile.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Escape) Then
            If txtcpmailid.Text.Trim = "" Then
                btnclose.Focus()
            Else
                btnsave.Focus()
            End If
        End If
        Keyb(e)
    End Sub

    Private Sub txtcpmobile_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcpmobile.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtcpcity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcpcity.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Escape) Then
            If txtcpmailid.Text.Trim = "" Then
                btnclose.Focus()
            Else
                btnsave.Focus()
            End If
        End If
        Keyb(e)
    End Sub

    Private Sub txtcpcity_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcpcity.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Reloads the panel from contactlist whenever the serial number changes. Val turns empty or
    ''' non-numeric text into 0, so sno=0 is queried in that case.
    ''' </summary>
    Private Sub txtsno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtsno.TextChanged
        On Error Resume Next
        Dim RS As Recordset
        Dim n As Integer

        RS = New Recordset
        ' Clearing the boxes first means a serial with no matching row leaves the panel empty
        ' rather than showing the previous contact.
        txtcpname.Text = ""
        txtcpmailid.Text = ""
        txtcpmobile.Text = ""
        txtcpcity.Text = ""

        n = 0


        ' A static cursor is opened so that RecordCount gives a real row count for the test below.
        RS.Open("select * from contactlist where sno=" & Val(txtsno.Text) & "", G_Con, CursorTypeEnum.adOpenStatic)

        n = RS.RecordCount

        If Val(RS.RecordCount) > 0 Then
            ' Assigning a Null column to Text raises an error that Resume Next skips, leaving that
            ' box empty while the other columns still load.
            txtcpname.Text = RS.Fields("pname").Value
            txtcpmailid.Text = RS.Fields("mail").Value
            txtcpcity.Text = RS.Fields("city").Value
            txtcpmobile.Text = RS.Fields("mobile").Value
        End If
        RS.Close()
        RS = Nothing

    End Sub

    Private Sub txtcpmailid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcpmailid.Enter
        On Error Resume Next
        ' Selecting all text on entry lets typing replace the whole value. The call is late-bound
        ' on sender, which works for any of the four text boxes.
        sender.SelectAll()
    End Sub

    Private Sub txtcpname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcpname.Enter
        On Error Resume Next
        sender.SelectAll()
    End Sub

    Private Sub txtcpmobile_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcpmobile.Enter
        On Error Resume Next
        sender.SelectAll()
    End Sub

    Private Sub txtcpcity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcpcity.Enter
        On Error Resume Next
        sender.SelectAll()
    End Sub

    Private Sub btnsave_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnsave.KeyDown
        On Error Resume Next
        ' Escape on Save sends focus back to the email box, closing the loop started by the field
        ' Escape handlers.
        If (e.KeyCode = Keys.Escape) Then
            txtcpmailid.Focus()
        End If
    End Sub

    Private Sub btnclose_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnclose.KeyDown
        On Error Resume Next
        ' Close behaves like Save for Escape, returning to the email box.
        If (e.KeyCode = Keys.Escape) Then
            txtcpmailid.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same picker as F2 and double-click on To. Focus then returns to the To box so typing can
    ''' continue.
    ''' </summary>
    Private Sub btnto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnto.Click
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtto, strsql, "MAIL LIST", G_Con, txtPcode, mhead, mwidth, malign, 2)
        txtto.Focus()
        strsql = Nothing
    End Sub

    ''' <summary>
    ''' CC counterpart of btnto_Click, filling txtcc and txtPcodeCC.
    ''' </summary>
    Private Sub btncc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncc.Click
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtcc, strsql, "MAIL LIST", G_Con, txtPcodeCC, mhead, mwidth, malign, 2)
        txtcc.Focus()
        strsql = Nothing
    End Sub

    ''' <summary>
    ''' BCC counterpart, filling txtbcc and txtPcodeBCC before refocusing that box.
    ''' </summary>
    Private Sub btnbcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbcc.Click
        Dim strsql As String
        Dim mhead As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim malign As String = String.Empty
        mhead = "EMAIL ID,NAME,CITY,GROUP"
        mwidth = "4000,3000,1500,1500"
        malign = "1,1,1,1"
        strsql = "select p.email, p.pname, p.city, g.groupname from party p left join groupaccount g on p.accounttype = g.groupaccno where iif(p.email is null,'',p.email)<>'' order by p.email union select c.mail as email,c.pname,c.city,'' as groupname from contactlist c order by email"
        JK_MultiSelectionwindowForMCol(txtbcc, strsql, "MAIL LIST", G_Con, txtPcodeBCC, mhead, mwidth, malign, 2)
        strsql = Nothing
        txtbcc.Focus()
    End Sub

    ''' <summary>
    ''' Keyb runs first, then Escape jumps to Send, matching the footer checkbox.
    ''' </summary>
    Private Sub txtfooter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfooter.KeyDown
        On Error Resume Next
        Keyb(e)
        If (e.KeyCode = Keys.Escape) Then
            btnsend.Focus()
        End If

    End Sub

    Private Sub txtcemail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcemail.KeyDown
        On Error Resume Next
        ' Escape from the body jumps straight to Send; no other key is forwarded to Keyb here.
        If (e.KeyCode = Keys.Escape) Then
            btnsend.Focus()
        End If
    End Sub

    Private Sub txtsubject_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtsubject.KeyDown
        On Error Resume Next
        ' Subject follows the body's rule: Escape goes to Send.
        If (e.KeyCode = Keys.Escape) Then
            btnsend.Focus()
        End If
    End Sub

End Class
