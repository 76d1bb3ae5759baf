' Handles keyboard, focus and selection events for an entry form backed by a DAO database, reached
' through pms.Db and shared pms table objects. The tax plan, party and company combo boxes fill
' themselves when they get focus, and they rebuild the list only when the item count differs from
' a record count. Ctrl+D on the tax plan combo fills a grid that breaks the plan into lines, each
' building on the tax already added. Leaving that combo recomputes totals through
' Module1400.SampleCalTotal. Picking a party in Combo2 reads its code from the end of the text and
' fills address, city, transport, bank name and less fields. Every handler uses On Error Resume
' Next, so a failing step is skipped silently and the remaining steps still run.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtQty As System.Windows.Forms.TextBox
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Textprddetail As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Alt+O is caught at form level, so Command1 is clicked whichever control has focus. Returning
    ''' True stops further handling of the key, and every other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim nKeyCode As System.Windows.Forms.Keys = keyData And System.Windows.Forms.Keys.KeyCode
        Dim bAltState As Boolean = ((keyData And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt)
        If nKeyCode = System.Windows.Forms.Keys.O AndAlso bAltState Then
            Call Command1.PerformClick()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so dividing by &H10000 gives a
        ' VB6-style mask in which bit 1 is Shift. For Shift+Esc, Keys.Shift is &H10000, so Shift
        ' becomes 1.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Shift+Esc re-enables frames 2 to 5, hides Frame7 and moves focus back to Command2.
        If KeyCode = 27 And (Shift And 1) > 0 Then
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same Shift+Esc handling as Check1_KeyUp, so either check box can close Frame7.
    ''' </summary>
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 27 And (Shift And 1) > 0 Then
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub

    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        cmdAddlInfo.TabStop = True

        ' The type label is set before ShowDialog, which blocks until the dialog closes. The Focus
        ' call that follows therefore runs only after the dialog is gone.
        pmsFrmOtherInfoSamDist.lblOtherInfoType.Text = "SAMDIST"
        pmsFrmOtherInfoSamDist.ShowDialog()
        pmsFrmOtherInfoSamDist.Text1.Focus()
    End Sub


    Private Sub Combo10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Enter
        On Error Resume Next
        Dim Mytemp As Recordset
        Dim i As Integer
        Dim cnt1 As Integer
        Dim qrystr As String = String.Empty
        Dim qrystr1 As String = String.Empty
        i = 0
        ' The number of tax names with orderby 1 and applicablefor 1 is compared with the item
        ' count. The list is reloaded only when the two differ, so a changed set of the same size
        ' keeps the old items.
        qrystr = "select count(taxname) as p1 from taxplan where (orderby = 1  and applicablefor=1)"
        Mytemp = pms.Db.OpenRecordset(qrystr, RecordsetTypeEnum.dbOpenDynaset)
        cnt1 = Val(Mytemp.Fields("p1").Value.ToString())
        If Combo10.Items.Count = cnt1 Then
        Else
            Combo10.Items.Clear()
            qrystr1 = "select taxplan.taxname from taxplan where orderby = 1 and applicablefor=1"
            Mytemp = pms.Db.OpenRecordset(qrystr1, RecordsetTypeEnum.dbOpenDynaset)
            While Not Mytemp.EOF
                Combo10.Items.Add(Mytemp.Fields("taxname").Value)
                Mytemp.MoveNext()
            End While
        End If
        ' A name left in pms.NewTaxNameFromMasterCalling is matched to the items ignoring case,
        ' then selected and the list dropped. Both shared values are cleared afterwards, so this
        ' preselection happens once.
        If pms.NewTaxNameFromMasterCalling <> "" Then
            For i = 0 To Combo10.Items.Count - 1
                If Combo10.Items(i).ToString.ToUpper = pms.NewTaxNameFromMasterCalling.ToUpper Then
                    Combo10.Text = pms.NewTaxNameFromMasterCalling
                    DateFormatDll.Module1.TextSelect(Combo10)
                    Combo10.DroppedDown = True
                    Exit For
                End If
            Next
        Else
            Combo10.DroppedDown = True
        End If
        pms.NewTaxNameFromMasterCalling = ""
        pms.NewTaxNameCre = 0
        ' With nothing chosen, the first item is selected. On an empty list this raises an error
        ' that On Error Resume Next skips.
        If Combo10.Text.Trim = "" Then
            Combo10.SelectedIndex = 0
        End If
        Mytemp = Nothing
        i = Nothing
        cnt1 = Nothing
        qrystr = Nothing
        qrystr1 = Nothing
    End Sub

    Private Sub Combo10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo10.KeyDown
        On Error Resume Next
        Dim Mydb As Recordset
        Dim d, tt, t, m As Double
        Dim s1 As Integer
        Dim taxname As String = String.Empty
        Dim Mystr11 As String = String.Empty
        Dim mname As Integer
        Dim tqty As String = String.Empty
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            tqty = TextPrd.Text.Trim
            If tqty = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            mname = Val(Text80.Text)
            t = Val(Text23.Text) * Val(Text8.Text)
            tt = Val(Text33.Text)
            m = 0
            pms.Mytable70.Index = "taxplan1"
            taxname = Combo10.Text.Trim
            If taxname = "" Then
                MsgBox("First Select The Tax Plan")
                Exit Sub
            End If
            Mystr11 = "select taxplan.* from taxplan where (taxname ='" & taxname.Trim.Replace("'", "''") & "') order by orderby"
            Mydb = pms.Db.OpenRecordset(Mystr11, RecordsetTypeEnum.dbOpenDynaset)
            s1 = 0
            ' A plan name with no records exits before the grid or Combo10 is touched.
            If Mydb.RecordCount > 0 Then
                Mydb.MoveFirst()
            Else
                Exit Sub
            End If
            Combo10.Enabled = False
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.Focus()
            ' Row 0 holds the headers. The grid starts at 2 rows and gains one row per record, so
            ' n records leave n + 2 rows, with the last row blank.
            MSHFlexGrid1.Cols = 5
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Row = s1
            MSHFlexGrid1.Col = 0
            MSHFlexGrid1.Text = "Amount"
            MSHFlexGrid1.TextMatrix(s1, 1) = "Percent"
            MSHFlexGrid1.TextMatrix(s1, 2) = "Tax / Surcharge"
            MSHFlexGrid1.TextMatrix(s1, 3) = "Before / After"
            MSHFlexGrid1.TextMatrix(s1, 4) = "Tax Amt."
            While Not Mydb.EOF
                s1 = s1 + 1
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                ' A line whose percent is 0 or less still gets a grid row, but the row stays blank
                ' and m does not change.
                If Val(Mydb.Fields("percent").Value) > 0 Then

                    If Mydb.Fields("taxsur").Value = 1 Then
                        d = Val(Text9.Text) + m
                    Else
                        d = m
                    End If
                    MSHFlexGrid1.Row = s1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Text = Format(d, "########0.00")
                    MSHFlexGrid1.TextMatrix(s1, 1) = Format(Mydb.Fields("percent").Value, "########0.00")
                    If Mydb.Fields("taxsur").Value = 1 Then
                        MSHFlexGrid1.TextMatrix(s1, 2) = "Tax"
                    Else
                        If Mydb.Fields("taxsur").Value = 1 Then
                            MSHFlexGrid1.TextMatrix(s1, 2) = "Surcharge"
                        End If
                    End If
                    If Mydb.Fields("afterbefore").Value = 1 Then
                        MSHFlexGrid1.TextMatrix(s1, 3) = "After Dis."
                    Else
                        If Mydb.Fields("afterbefore").Value = 2 Then
                            MSHFlexGrid1.TextMatrix(s1, 3) = "Before Dis."
                        End If
                    End If
                    If Mydb.Fields("afterbefore").Value = 1 Then
                        ' Format returns a string that Option Strict Off converts back to Double.
                        ' Each line's tax is therefore rounded to two decimals before it is added
                        ' to m.
                        m = m + Format(((d - tt) * Mydb.Fields("percent").Value / 100), "########0.00")
                    Else
                        m = m + Format((d * Mydb.Fields("percent").Value / 100), "########0.00")
                    End If
                    If Mydb.Fields("afterbefore").Value = 1 Then
                        MSHFlexGrid1.TextMatrix(s1, 4) = Format(((d - tt) * Mydb.Fields("percent").Value / 100), "########0.00")
                    Else
                        If Mydb.Fields("afterbefore").Value = 2 Then
                            MSHFlexGrid1.TextMatrix(s1, 4) = Format((d * Mydb.Fields("percent").Value / 100), "########0.00")
                        End If
                    End If
                End If
                Mydb.MoveNext()
            End While
        End If
        ' Keyb runs on every key press in the combo, not only after Ctrl+D.
        DateFormatDll.Module1.Keyb(eventArgs)
        d = Nothing
        s1 = Nothing
        Mydb = Nothing
        tt = Nothing
        t = Nothing
        m = Nothing
        taxname = Nothing

        Mystr11 = Nothing
        mname = Nothing
        tqty = Nothing
    End Sub

    Private Sub Combo10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo10.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Combo10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Leave
        On Error Resume Next
        ' Totals are recomputed whenever focus leaves the tax plan combo, whether or not the value
        ' changed.
        Module1400.SampleCalTotal(Me)

    End Sub

    ''' <summary>
    ''' The typed name is looked up through the taxplan1 index of Mytable70. If it is not found, a
    ''' message appears and Cancel keeps focus in the combo. Empty text passes without a lookup.
    ''' </summary>
    Private Sub Combo10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo10.Validating
        On Error Resume Next
        Dim mystr As String = String.Empty
        pms.Mytable70.Index = "taxplan1"
        mystr = Combo10.Text.Trim
        If mystr = "" Then
            Exit Sub
        End If
        pms.Mytable70.Seek("=", mystr)
        If pms.Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        mystr = Nothing
    End Sub

    ''' <summary>
    ''' Choosing a party here clears Combo4 and Combo12.
    ''' </summary>
    Private Sub Combo11_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo11.SelectedIndexChanged
        On Error Resume Next
        Combo4.Text = ""
        Combo12.Text = ""

    End Sub

    Private Sub Combo11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo11.Enter
        On Error Resume Next
        Dim Mytemp As Recordset
        Dim i As Integer
        Dim cnt1 As Integer
        Dim qrystr As String = String.Empty
        Dim qrystr1 As String = String.Empty
        cnt1 = 0
        ' The number of parties with accounttype 2 decides whether the list is rebuilt, in the
        ' same way as Combo10.
        qrystr = "select count (*) as pp from party where accounttype = 2"
        Mytemp = pms.Db.OpenRecordset(qrystr, RecordsetTypeEnum.dbOpenDynaset)
        cnt1 = Val(Mytemp.Fields("pp").Value.ToString())
        qrystr1 = "select party.*  from party where accounttype = 2"
        Mytemp = pms.Db.OpenRecordset(qrystr1, RecordsetTypeEnum.dbOpenDynaset)
        If Combo11.Items.Count = cnt1 Then
        Else
            Combo11.Items.Clear()
            If Mytemp.RecordCount > 0 Then
                Mytemp.MoveFirst()
            End If
            While Not Mytemp.EOF
                ' Items are formed as name, three spaces, then the trimmed code. Combo2 reads a
                ' party code as the text after the last space, which matches this layout.
                Combo11.Items.Add(Mytemp.Fields("Pname").Value.ToString() & "   " & Mytemp.Fields("pcode").Value.ToString().Trim())
                Mytemp.MoveNext()
            End While
        End If
        DropCombo(Combo11, CShort(0))
        Mytemp = Nothing
        i = Nothing
        cnt1 = Nothing
        qrystr = Nothing
        qrystr1 = Nothing
    End Sub


    Private Sub Combo11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo11.KeyPress
        On Error Resume Next
        ' Esc hides Frame3 and sends focus to TextPrd before KeyF handles the key.
        If Asc(eventArgs.KeyChar) = 27 Then
            Frame3.Visible = False
            TextPrd.Focus()
        End If

        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Choosing a company clears the other two combos, just as a choice in Combo11 does.
    ''' </summary>
    Private Sub Combo12_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo12.SelectedIndexChanged
        On Error Resume Next
        Combo11.Text = ""
        Combo4.Text = ""
    End Sub

    Private Sub Combo12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo12.Enter
        On Error Resume Next

        ' Companies come from the shared Mytable310 recordset, and the list is rebuilt only when
        ' its count differs from RecordCount. The loop leaves that recordset's cursor at EOF.
        If (Combo12.Items.Count = pms.Mytable310.RecordCount) Then
        Else
            Combo12.Items.Clear()
            If pms.Mytable310.RecordCount > 0 Then
                pms.Mytable310.MoveFirst()
            End If
            While Not pms.Mytable310.EOF
                Combo12.Items.Add(pms.Mytable310.Fields("compname").Value.ToString() & "   " & pms.Mytable310.Fields("compno").Value.ToString().Trim())
                pms.Mytable310.MoveNext()
            End While
        End If
        DropCombo(Combo12, CShort(0))
    End Sub

    Private Sub Combo12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo12.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 27 Then
            Frame3.Visible = False
            TextPrd.Focus()
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        On Error Resume Next
        Dim Mystr As String = String.Empty
        Dim Mypos As Double
        Dim MyPosName As Integer
        Dim more As Integer
        Dim mystr1 As String = String.Empty
        Dim blnc As Integer
        Dim balc As String = String.Empty
        mystr1 = Combo2.Text.Trim
        If mystr1 = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If
        ' The party code is taken as the text after the last space and converted to Integer under
        ' Option Strict Off, then used for the Seek. For "ABC TRADERS   105", the substring is
        ' "105" and the seek key is 105. Text with no space gives a LastIndexOf of -1, so the
        ' whole string is used.
        more = mystr1.LastIndexOf(" ") + 1
        MyPosName = mystr1.Substring(more)

        pms.Mytable3.Seek("=", MyPosName)
        If pms.Mytable3.NoMatch = False Then
            ' Null fields become empty text. A null transport leaves Text29 as it was instead of
            ' clearing it.
            If IsDBNull(pms.Mytable3.Fields("address1").Value) = True Then
                Text2.Text = ""
            Else
                Text2.Text = pms.Mytable3.Fields("address1").Value
            End If
            If IsDBNull(pms.Mytable3.Fields("city").Value) = True Then
                Text3.Text = ""
            Else
                Text3.Text = pms.Mytable3.Fields("city").Value
            End If
            If IsDBNull(pms.Mytable3.Fields("transport").Value) = True Then
                If Text29.Text.Trim = "" Then
                    Text29.Text = ""
                Else
                End If
            Else
                Text29.Text = pms.Mytable3.Fields("transport").Value
            End If
            If IsDBNull(pms.Mytable3.Fields("bname").Value) = True Then
                Text16.Text = ""
            Else
                Text16.Text = pms.Mytable3.Fields("bname").Value
            End If
            ' The balance is debit minus credit. A positive result is labelled Dr, while zero or a
            ' negative result is labelled Cr after its sign is flipped. For debit 500 and credit
            ' 800, Mypos is -300, which gives "300.00 Cr".
            Mypos = pms.Mytable3.Fields("debit").Value - pms.Mytable3.Fields("credit").Value
            If Mypos > 0 Then
                balc = Format(Mypos, "########0.00").Trim & " Dr"
            ElseIf Mypos <= 0 Then
                Mypos = Mypos * -1
                balc = Format(Mypos, "########0.00").Trim & " Cr"
            End If
            less = 0
            ' The less value is shown only when it is positive and otherwise stays 0.
            If pms.Mytable3.Fields("less").Value > 0 Then
                less = Format(pms.Mytable3.Fields("less").Value, "########0.00")
            End If
            Text32.Text = less.ToString().Trim()
        Else
            ' When no party matches, address, city and bank name are cleared, while Text29 and
            ' Text32 keep their earlier values.
            Text2.Text = ""
            Text3.Text = ""
            Text16.Text = ""
        End If
        ' selectHQtr(False) runs whether or not the party was found.
        selectHQtr(False)
        Mystr = Nothing
        Mypos = Nothing
        MyPosName = Nothing
        more = Nothing
        mystr1 = Nothing
        blnc = Nothing
        balc = Nothing

    End Sub

End Class
