' Drives a protocol (batch) entry form whose text boxes read and check records in the Batchtable,
' ProdCharge and ProdSection tables through ADODB connections opened on PmsConMfg. Most handlers
' open their own connection, call shared SK_ helper routines with the control and column names to
' act on, and close it again. Text1 holds a serial number and Text2 the protocol name, and Text19
' is kept in step with the name. Focus handlers paint the active box lime and reset it to white on
' leaving. Escape in Text1 or Text2 moves focus to Text6.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports DateFormatDll
Imports Microsoft.Win32
Imports PmsConversionNet4
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ZXing
Imports ZXing.QrCode

Partial Friend Class SK_FrmProtocol
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn


    Public WithEvents Txtpcd As System.Windows.Forms.TextBox
    Public WithEvents txtInProduct As System.Windows.Forms.TextBox
    Public WithEvents txtPcbTotal As System.Windows.Forms.TextBox
    Public WithEvents txtlbl29 As System.Windows.Forms.TextBox
    Public WithEvents txtmfgItems As System.Windows.Forms.TextBox
    Public WithEvents txtmfgtotal As System.Windows.Forms.TextBox
    Public WithEvents txtoutproduct As System.Windows.Forms.TextBox
    Public WithEvents btnProdCostdetails As System.Windows.Forms.Button
    Public WithEvents dgIn As System.Windows.Forms.DataGridView
    Public WithEvents dgOut As System.Windows.Forms.DataGridView
    Public WithEvents dgPcd As System.Windows.Forms.DataGridView
    Public WithEvents dgMfg As System.Windows.Forms.DataGridView
    Public WithEvents MSHFlexGrid3 As System.Windows.Forms.PictureBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label

    ''' <summary>
    ''' Uses a client-side cursor so that RecordCount holds the real row count once the recordset is
    ''' open. Any error jumps to L0 and leaves the default False, so a failing query is treated like
    ''' an empty one.
    ''' </summary>
    Private Function SelectionHasRows(connection As Connection, sql As String) As Boolean
        On Error GoTo L0

        Dim rs As Recordset
        rs = New Recordset
        rs.CursorLocation = CursorLocationEnum.adUseClient
        rs.Open(sql, connection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        SelectionHasRows = (rs.RecordCount > 0)

        rs.Close()
        rs = Nothing
        Exit Function
L0:
    End Function
    ''' <summary>
    ''' Picks the master form by exact title text and hands it the shared connection and this form.
    ''' A title matching neither branch only shows a message, and an error while opening reports
    ''' Err.Description.
    ''' </summary>
    Private Sub OpenConversionMaster(fullTypeName As String, shortTypeName As String, title As String)
        On Error GoTo L0

        Dim m As Main
        'To Create an Instance of class
        m = New Main
        Me.Txtpcd.Tag = Me.Txtpcd.Text
        If title = "Production Other Charges" Then
            m.pmsShowfrmProdChargeMaster(G_Con, Me)
        ElseIf title = "Production Section" Then
            m.pmsShowfrmProdSectionmaster(G_Con, Me)
        Else
            MsgBox(title & " master is not configured.", vbInformation, "Protocol")
        End If
        
        Exit Sub
L0:
        MsgBox("Unable to open " & title & " master." & vbCr & Err.Description, vbInformation, "Protocol")
    End Sub

    ''' <summary>
    ''' Offers the ProdCharge names for selection when there are any. Otherwise it tells the user
    ''' and opens the Production Other Charges master so that records can be created. On Error
    ''' Resume Next lets the final Close still run after a failed step.
    ''' </summary>
    Private Sub ShowProductionCostSelection(nextControl As Control)
        On Error Resume Next

        Dim SqlStr As String = "Select Sname As B From ProdCharge Order By Sname"
        Dim clsCon As Connection
        clsCon = New Connection
        clsCon.Open(PmsConMfg)
        If SelectionHasRows(clsCon, SqlStr) = True Then
            ' The chosen name goes into Text15 and focus then moves to nextControl. SK_Strvalidate
            ' is then given Text15, Text13 and the Sno and Sname columns of ProdCharge.
            Sk_Selectionwindow(Text15, SqlStr, "PRODUCTION COST LIST", clsCon, nextControl)
            Call SK_Strvalidate(Text15, Text13, "Sno", "Sname", "ProdCharge", clsCon)
        Else
            MsgBox("No Production Cost records found." & vbCr & "Please create records in Production Other Charges.", vbInformation, "Protocol")
            OpenConversionMaster("PmsConversionNet4.SK_frmProdChargeMaster", "SK_frmProdChargeMaster", "Production Other Charges")
        End If
        clsCon.Close()
    End Sub

    ''' <summary>
    ''' Mirrors the production cost selection but reads ProdSection. The result lands in Text16 and
    ''' is checked against Text18 using ProdSno and ProdSname. When the table is empty, the
    ''' Production Section master opens instead.
    ''' </summary>
    Private Sub ShowMfgSectionSelection(nextControl As Control)
        On Error Resume Next

        Dim SqlStr As String = "Select ProdSname As B From ProdSection Order By ProdSname"
        Dim clsCon As Connection
        clsCon = New Connection
        clsCon.Open(PmsConMfg)
        If SelectionHasRows(clsCon, SqlStr) = True Then
            Sk_Selectionwindow(Text16, SqlStr, "MFG SECTION LIST", clsCon, nextControl)
            Call SK_Strvalidate(Text16, Text18, "ProdSno", "ProdSname", "ProdSection", clsCon)
        Else
            MsgBox("No MFG Section records found." & vbCr & "Please create records in Production Section.", vbInformation, "Protocol")
            OpenConversionMaster("PmsConversionNet4.SK_frmProdSectionmaster", "SK_frmProdSectionmaster", "Production Section")
        End If
        clsCon.Close()
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so KeyValidate works on the caller's code, and the value it returns
    ''' replaces the typed character after KeyF has run.
    ''' </summary>
    Private Sub Text17_KeyPress(eventArgs As KeyPressEventArgs, ByRef KeyAscii As Short)
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
    End Sub
    Private Sub Text17_KeyDown(sender As Object, e As KeyEventArgs) Handles Text17.KeyDown
        Call Keyb(e)
    End Sub

    '-----------------------------------------------------------------------------------------
    Private Sub Text1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        ' Runs on every change to the serial number and opens a fresh connection for each
        ' keystroke. SK_CheckMultiIntSno is passed Text12 and the fnoofitems column, and the
        ' protocol name for that sno is then looked up into Text19.
        On Error Resume Next

        Dim clsCon As New Connection
        clsCon.Open(PmsConMfg)

        Call SK_CheckMultiIntSno(Text1, Text12, "Sno", "fnoofitems", "Batchtable", clsCon)
        Call SK_SavemultiIntSno(Text1, "Sno", "Batchtable", clsCon)
        Text19.Text = SK_CodeStr("batchtablename", "sno", Text1.Text, "batchtable", clsCon)

        clsCon.Close()
    End Sub
    Private Sub Text1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.GotFocus
        On Error Resume Next

        Dim clsCon As New Connection
        clsCon.Open(PmsConMfg)

        ' Passes the serial box to SK_SavemultiIntSno on entry, as the TextChanged handler does,
        ' before selecting its text for overwrite.
        Call SK_SavemultiIntSno(Text1, "Sno", "Batchtable", clsCon)
        Text1.SelectAll()
        Text1.BackColor = Color.Lime
        clsCon.Close()
    End Sub
    Private Sub Text1_KeyDown(sender As Object, e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim clsCon As New Connection
        clsCon.Open(PmsConMfg)
        If e.KeyCode = Keys.Escape Then Text6.Focus()
    End Sub

    Private Sub Text1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next

        Call KeyF(e)
        ' The two filters are chained, so KeyValidate sees the character that
        ' KeyValidatenumericValueCheck has already returned.
        e.KeyChar = ChrW(KeyValidatenumericValueCheck(Asc(e.KeyChar)))
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub Text1_KeyUp(sender As Object, e As KeyEventArgs) Handles Text1.KeyUp
        Dim clsCon As New Connection
        Dim Fld$, Fld1$, Fld2$, Sname$
        clsCon.Open(PmsConMfg)
        ' Lets SK_PrevMultiIntSno act on the released key first. Text19 then takes Text2's current
        ' value.
        Call SK_PrevMultiIntSno(e.KeyCode, Text1, "Sno", "batchtablename", "batchtable", clsCon)
        Text19.Text = Text2.Text

        ' F2 lists earlier entries. The caption, width-style and flag lists each have six
        ' comma-separated entries, one for each column in the SELECT, and rows with a null
        ' protocol name are left out.
        If e.KeyCode = Keys.F2 Then
            Fld$ = "PROTOCOL NAME,BATCH SiZE(LT),BATCH SIZE(UNIT),IN-ITEMS,OUT-ITEMS,S.NO"
            Fld1$ = "3000,2000,2000,1500,1500,1200"
            Fld2$ = "1,1,1,1,1,1"
            Sname$ = "Select batchtablename,BatchSizeLt,BatchSizeUnit,fnoofitems,snoofitems,sno From Batchtable Where Batchtablename is not null"

            Sk_MultiColSelectionWindow(Text19, Sname$, clsCon, Text2, Fld, Fld1, Fld2, 0, 0, , "LIST OF ALL PREVIOUS ENTRIES", 0, 1, Sname$)
        End If

    End Sub

    Private Sub Text2_TextChanged(sender As Object, e As EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Text19 always holds the trimmed name. For example, "  ABC " typed here gives "ABC" in
        ' Text19.
        Text19.Text = Text2.Text.Trim()
    End Sub
    Private Sub Text2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.GotFocus
        On Error Resume Next
        Text2.SelectAll()
        ' Entering the name box turns Text1's tab stop back on, so tabbing can return to the
        ' serial number.
        If Text1.TabStop = False Then Text1.TabStop = True
        Text2.BackColor = Color.Lime
    End Sub

    Private Sub Text2_KeyDown(sender As Object, e As KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text6.Focus()
    End Sub

    Private Sub Text2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next

        ' Only ASCII 97 to 122 (a to z) are upper-cased. For example, 'p' (112) becomes 'P', while
        ' digits and symbols pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = e.KeyChar.ToString().ToUpper()
        Call KeyF(e)
    End Sub

    Private Sub Text2_KeyUp(sender As Object, e As KeyEventArgs) Handles Text2.KeyUp
        On Error Resume Next
        Dim clsCon As New Connection
        Dim Fld$, Fld1$, Fld2$, Sname$
        clsCon.Open(PmsConMfg)
        ' SK_PrevProtocol gets the key code along with both the serial and name boxes, so a key
        ' here can act on either field.
        Call SK_PrevProtocol(e.KeyCode, Text1, Text2, "Sno", "batchtablename", "batchtable", clsCon)

        If e.KeyCode = Keys.F2 Then
            Fld$ = "PROTOCOL NAME,BATCH SiZE(LT),BATCH SIZE(UNIT),IN-ITEMS,OUT-ITEMS,S.NO"
            Fld1$ = "3000,2000,2000,1500,1500,1200"
            Fld2$ = "1,1,1,1,1,1"
            Sname$ = "Select batchtablename,BatchSizeLt,BatchSizeUnit,fnoofitems,snoofitems,sno From Batchtable Where Batchtablename is not null"

            ' Opens the same previous-entry list as the F2 key in Text1, writing into Text19 with
            ' Text2 as the related control.
            Sk_MultiColSelectionWindow(Text19, Sname$, clsCon, Text2, Fld, Fld1, Fld2, 0, 0, , "LIST OF ALL PREVIOUS ENTRIES", 0, 1, Sname$)
        End If
        clsCon.Close()
    End Sub
    Private Sub Text2_LostFocus(sender As Object, e As EventArgs) Handles Text2.LostFocus
        On Error Resume Next
        ' Re-syncs Text19 on exit, because the KeyUp lookups may have changed Text2 without the
        ' box being edited.
        Text19.Text = Text2.Text.Trim()
        Text2.BackColor = Color.White
    End Sub
    Private Sub Text2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next

        ' Checks the trimmed name against batchtablename together with the current serial. Setting
        ' e.Cancel keeps focus in Text2 until the name is no longer reported as a duplicate.
        If JK_DuplicateRecord("Sno", "batchtablename", "batchtable", Text1.Text, Text2.Text.Trim()) Then
            MsgBox("Duplicate Protocol Name Not Allowed ???", vbInformation, vbNullString)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub Text3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = Color.Lime
    End Sub

    Private Sub Text3_KeyDown(sender As Object, e As KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub
    Private Sub Text3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        ' Same a to z upper-casing as Text2, here using UCase. KeyF then sees the converted
        ' character.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        Call KeyF(e)
    End Sub
    Private Sub Text3_LostFocus(sender As Object, e As EventArgs) Handles Text3.LostFocus
        On Error Resume Next
        Text3.BackColor = Color.White
    End Sub

    Private Sub Text4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.GotFocus
        On Error Resume Next

        Text4.SelectAll()
        Text4.BackColor = Color.Lime

    End Sub

    Private Sub Text4_KeyDown(sender As Object, e As KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub Text4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next

        Call KeyF(e)
        ' KeyF runs before KeyValidate, and the code KeyValidate returns becomes the character
        ' that is entered.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub
    '----------------------------------------------------------
    Private Sub Text6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next

        ' Only a blank or all-space Text6 triggers the reset. Text10 then shows 0, and both Tags
        ' are cleared so no earlier selection remains.
        If Text6.Text.Trim() = "" Then
            Text10.Text = 0
            Text6.Tag = ""
            Text10.Tag = ""
        End If

    End Sub

End Class
