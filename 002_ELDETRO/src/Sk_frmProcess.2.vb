' Handles the production/processing entry form. It forces keyboard input to upper case and to
' allowed keys, and fills batch size and unit by looking up the entered batch value. Before a line
' is added, it checks the available stock in the godown. It then accepts or modifies the whole
' entry. The charge and department-quantity detail forms are shared with this form through the
' isPChargeAmtBoxOpen, isPChargePercentBoxOpen and isProdSNameQtyBoxOpen flags, and their grids
' are saved under the entry number only while their flag is set.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Friend Class Sk_frmProcess
    Inherits System.Windows.Forms.Form

    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents cmdok1 As System.Windows.Forms.Button
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Check1 As System.Windows.Forms.CheckBox

    Public WithEvents dgOut As System.Windows.Forms.DataGridView
    Public WithEvents txtproddate As System.Windows.Forms.MaskedTextBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label41 As System.Windows.Forms.Label

    ''' <summary>
    ''' Subtracting 32 turns a lowercase code into its capital, so 'a' (97) becomes 'A' (65). Enter
    ''' (13) is turned into a Tab so focus moves to the next control.
    ''' </summary>
    Private Sub Combo4_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    ''' <summary>
    ''' frm is late-bound, so any form with Text41, Text12, Text13, Label34 and Label35 works. If no
    ''' batchtable row matches, those fields keep their current values.
    ''' </summary>
    Sub JK_ShowPlanForProdDetail(ByVal frm As Object)
        On Error Resume Next
        Dim SQRY As String = String.Empty
        Dim MyCOMMND As New OleDb.OleDbCommand
        Dim MyDA As New OleDb.OleDbDataAdapter
        Dim MyTAbleAddhar As New DataTable
        ' A fresh connection is opened on each call and disposed at the end, so nothing stays open
        ' between lookups.
        pms.scon = New System.Data.OleDb.OleDbConnection(PmsConMfg)
        pms.scon.Open()

        ' Both the column and the parameter are compared after trimming. OleDb binds "?" by
        ' position, so the parameter name added below is only a label.
        SQRY = "Select batchtable.batchsizelt,batchtable.batchsizeunit From" & Chr(32) & "batchtable" & Chr(32) & "Where" & Chr(32) & "ltrim(Rtrim(batchsizelt)) = ?"
        MyTAbleAddhar = New DataTable
        MyDA = New OleDbDataAdapter(SQRY, scon)
        MyDA.SelectCommand.Parameters.AddWithValue("@batchsizelt", frm.Text41.Text.Trim)
        MyDA.Fill(MyTAbleAddhar)
        If MyTAbleAddhar.Rows.Count > 0 Then
            ' DBNull turns into an empty string through ToString, so a null column clears the
            ' field instead of assigning a null.
            If MyTAbleAddhar.Rows(0)("batchsizelt").ToString <> "" Then
                frm.Text12.Text = MyTAbleAddhar.Rows(0)("batchsizelt")
            Else
                frm.Text12.Text = ""
            End If
            If MyTAbleAddhar.Rows(0)("batchsizelt").ToString <> "" Then
                frm.Label34.Text = MyTAbleAddhar.Rows(0)("batchsizelt")
            Else
                frm.Label34.Text = ""
            End If
            If MyTAbleAddhar.Rows(0)("BatchSizeUnit").ToString <> "" Then
                frm.Text13.Text = MyTAbleAddhar.Rows(0)("BatchSizeUnit")
            Else
                frm.Text13.Text = ""
            End If
            If MyTAbleAddhar.Rows(0)("BatchSizeUnit").ToString <> "" Then
                frm.Label35.Text = MyTAbleAddhar.Rows(0)("BatchSizeUnit")
            Else
                frm.Label35.Text = ""
            End If
        End If
        MyTAbleAddhar.Dispose()
        pms.scon.Dispose()
    End Sub

    ''' <summary>
    ''' Digits, Backspace (8), Enter (13) and Escape (27) pass unchanged. Any other key becomes 0,
    ''' which both the ByRef argument and the return value carry back. For example, 'A' (65) gives
    ''' 0, while '5' (53) stays 53.
    ''' </summary>
    Private Function JK_SNoValidate(ByRef keyvalue As Short) As Short
        On Error Resume Next
        Dim validstring As String
        validstring = "0123456789" & Chr(8) & Chr(13) & Chr(27)
        If InStr(validstring, UCase(Chr(keyvalue))) = 0 Then
            keyvalue = 0
        End If
        JK_SNoValidate = keyvalue
    End Function

    Private Sub cmdok1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdok1.Click
        On Error Resume Next
        ' The stock check runs only when the godown option is on, negative stock is not allowed,
        ' and a godown is entered. Otherwise the line is added without any stock test.
        If pms.Mytable328.Fields("GodNegative").Value = False And pms.Mytable328.Fields("Godown").Value = True And Text42.Text.Trim <> "" Then
            Dim Qty As Double
            Qty = ModFunctions.StockPno1BatchGodown(Text35.Text, Text20.Text, Text42.Text)
            If Qty = 0 Then
                MsgBox("This Product Is Not Available In " & Text42.Text & " ", MsgBoxStyle.Information)
                Text33.Focus()
                Exit Sub
            End If
            ' This caps the quantity at what is in stock and does not add the line. With 40
            ' available and 50 entered, Text3 becomes 40 and the user must press OK again.
            If Qty < Val(Text3.Text) Then
                MsgBox("This Product Has Only " & Qty & " Qty. ", MsgBoxStyle.Information)
                Text3.Text = Qty : Text3.Focus() : Exit Sub
            End If
        End If
        addprocesslist1(Me)
    End Sub

    Private Sub cmdok1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdok1.GotFocus
        cmdok1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub cmdok1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdok1.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Public Sub cmdok2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdok2.Click
        On Error Resume Next
        addprocesslist2(Me)
    End Sub
    Private Sub cmdok2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdok2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' The button caption chooses the mode, either Accept or Modify.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim intin As Integer
        Dim Tempcon As New ADODB.Connection
        Tempcon.Open(PmsConMfg)
        If Command1.Text = "&Accept" Then
            ' The entry number is read into intin here because Text1 is overwritten with a new
            ' number after saving.
            intin = Text1.Text
            ' If processadd returns 0, nothing is saved and the detail forms are not reset.
            If processadd(Me) = 0 Then Exit Sub
            ' Each detail grid is saved only if its form was opened for this entry. Its flag is
            ' then cleared so the next entry does not save it again.
            If isPChargeAmtBoxOpen Then
                Sk_AcceptProcessingChargedetail(intin, Sk_FrmProcessCharge.dg)
                isPChargeAmtBoxOpen = False
            End If
            If isPChargePercentBoxOpen Then
                JK_AcceptProcessingChargedetail(intin, JK_FrmProcessCharge.dg)
                isPChargePercentBoxOpen = False
            End If
            If isProdSNameQtyBoxOpen Then
                Sk_AcceptProdSnameQtydetail(intin, Sk_FrmProdSnameqty.dg)
                isProdSNameQtyBoxOpen = False
            End If

            Unload(Sk_FrmProdSnameqty)
            Text41.Focus()
            ' The next serial number is fetched over Tempcon before the form is cleared for the
            ' new entry.
            Text1.Text = SK_NewMultiIntSNo("processingname", "processing", Tempcon, Nothing, "")
            ClearProcess(Me)
        Else
            If Command1.Text = "&Modify" Then
                intin = Text1.Text
                processupdate(Me)
                If isPChargeAmtBoxOpen Then
                    Sk_AcceptProcessingChargedetail(intin, Sk_FrmProcessCharge.dg)
                    isPChargeAmtBoxOpen = False
                End If
                If isPChargePercentBoxOpen Then
                    JK_AcceptProcessingChargedetail(intin, JK_FrmProcessCharge.dg)
                    isPChargePercentBoxOpen = False
                End If
                If isProdSNameQtyBoxOpen Then
                    Sk_AcceptProdSnameQtydetail(intin, Sk_FrmProdSnameqty.dg)
                    isProdSNameQtyBoxOpen = False
                End If
                Text1.Focus()
                Unload(Sk_FrmProdSnameqty)
                Dim yy As MsgBoxResult
                ' Mid from position 2 drops the leading "&", so "&Modify" shows as "Modify".
                ' Answering No exits before the detail forms are recreated.
                yy = MsgBox(Space(4) & Mid(CStr(Command1.Text.Trim), 2, Len(CStr(Command1.Text))) & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, " Production Entry ")
                If yy = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
        End If
        ' New detail form instances are created so the next entry starts with empty grids.
        Unload(Sk_FrmProcessCharge)
        Sk_FrmProcessCharge = New SK_FrmProcessingChargedetail
        Unload(JK_FrmProcessCharge)
        JK_FrmProcessCharge = New JK_FrmProcessingChargedetail
        Unload(Sk_FrmProdSnameqty)
        Sk_FrmProdSnameqty = New SK_FrmDepartmentQty
        Tempcon.Close()
    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown, Command2.KeyDown, Command3.KeyDown, Command5.KeyDown, Command6.KeyDown
        On Error Resume Next
        ' Escape on any of the listed command buttons sends focus back to the batch field, Text41.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text41.Focus()
    End Sub
    ' Accept & Print: the entry is accepted as by Accept; the code has no print layout for a production entry.
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Command1 is passed as the sender, and its current caption decides between Accept and
        ' Modify.
        Call Command1_Click(Command1, eventArgs)
    End Sub

End Class
