' Handles the keyboard, mouse and focus events of a protocol form whose entry rows each pair a
' name box with a numeric companion box: Text6/Text10 and Text8/Text11 for products, Text15/Text13
' for production charges and Text16/Text18 for manufacturing sections. Text7, Text9, Text14 and
' Text17 are the value boxes handed to the matching selection windows. Pressing Enter in a name
' box checks it with SK_Strvalidate and opens a selection window when the box is blank or
' rejected, otherwise passing the key on to KeyF. Both product rows share Label15, which is
' rewritten from SK_ProductSummary whenever a product code changes or its name box takes focus.
' Text14 and Text21 disable each other while either holds a positive value, and the Command
' buttons pass the whole form to module routines that fill the detail grids.
#Region "Imports directives"
Imports ADODB
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json.Linq
Imports DateFormatDll
#End Region
Partial Friend Class SK_FrmProtocol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to these controls; Text3 and
    ''' Command1 are Friend rather than Public, so only code in this assembly can reach them.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button

#Region "Text6 Events"
    ''' <summary>
    ''' Double-clicking the first product name box ends in Sk_ProdSelectionWindow with Text6,
    ''' Text10, Text7 and the shared G_Con; the ADODB work before it uses its own PmsConMfg
    ''' connection, and On Error Resume Next lets the window still open if that connection or a
    ''' query fails.
    ''' </summary>
    Private Sub Text6_DoubleClick(sender As Object, e As EventArgs) Handles Text6.DoubleClick
        On Error Resume Next
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        'call generalfunction module for selecting product
        Dim i1 As Integer
        Dim pk As New ADODB.Recordset
        pk = New ADODB.Recordset
        ' A static cursor is used because ADO reports a real RecordCount for it; a forward-only
        ' cursor reports -1, and every > 0 test below would then be false.
        pk.Open("select Groupname from ProdGroupType ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, -1)
        Dim i As String
        Dim rs2 As New ADODB.Recordset
        ' i1 only records whether ProdGroupType has any rows at all: 1 when it does, 0 when it is
        ' empty.
        If pk.RecordCount > 0 Then
            i1 = 1
            rs2 = New ADODB.Recordset
            rs2.Open("select Groupname from ProdGroupType where Type in ('R','P')", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, -1)
            If rs2.RecordCount > 0 Then
                i = ""
                ' Joins each Groupname of Type R or P into one quoted, comma-separated string; the
                ' first row is recognised by i still being empty, so rows GrpA and GrpB give
                ' 'GrpA' , 'GrpB'.
                Do While Not rs2.EOF
                    If i = "" Then
                        i = "'" & rs2.Fields(0).Value & "'"
                    Else
                        i = i & " , '" & rs2.Fields(0).Value & "'"
                    End If
                    rs2.MoveNext()
                Loop
            End If
            ' rs2 is closed before pk and the connection, so no recordset is left open on mcon.
            rs2.Close()
        Else
            i1 = 0
        End If
        pk.Close()
        mcon.Close()
        Sk_ProdSelectionWindow(Text6, Text10, G_Con, Text7, 1, 1)
    End Sub

    ''' <summary>
    ''' Each time the first product box gains focus, Label15 is refreshed from Text10, so the shared
    ''' label follows the row the user is in; a code of 0 or non-numeric text (Val gives 0) blanks
    ''' it.
    ''' </summary>
    Private Sub Text6_GotFocus(sender As Object, e As EventArgs) Handles Text6.GotFocus
        On Error Resume Next

        Text6.SelectAll()
        If Val(Text10.Text) > 0 Then
            Label15.Text = SK_ProductSummary(Text10.Text, 0)
        Else
            Label15.Text = ""
        End If
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(sender As Object, e As KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next

        ' And binds tighter than Or, so this reads F9 Or (A And Ctrl): F9 alone or Ctrl+A moves to
        ' dgIn when it has rows, while a plain A keystroke does not.
        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.A And e.Control = True Then
            If dgIn.Rows.Count > 0 Then
                dgIn.Focus()
                dgIn.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If
        ' Keyb runs for every key, including F9 and Ctrl+A after the grid jump.
        Call Keyb(e)
        ' Key code 27 is Escape, which sends focus to Command2.
        If e.KeyCode = 27 Then
            Command2.Focus()
        End If
    End Sub

    Private Sub Text6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next

        ' A PmsConMfg connection is opened on every keystroke, though only the Enter path uses it.
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        ' Lower-case a to z (codes 97 to 122) are replaced by their capitals before the box
        ' receives them, so typed product names come out upper-case; other characters pass
        ' unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)

        If Asc(e.KeyChar) = 13 Then
            Dim blanktext As Boolean = LTrim(RTrim(Text6.Text)) = ""
            Dim i As String
            Dim i1 As Integer
            Dim pk, rs2 As ADODB.Recordset
            ' SK_Strvalidate gets the name box, its code box, the Pno1, pname, Product and PNo
            ' names and the shared G_Con, not the local mcon.
            Dim nameandcodevalid As Boolean = SK_Strvalidate(Text6, Text10, "Pno1", "pname", "Product", G_Con, "PNo")
            ' A blank box, or one SK_Strvalidate rejects, opens the product selection window; a
            ' name that passes lets KeyF handle the Enter key instead.
            If blanktext Or Not nameandcodevalid Then
                pk = New ADODB.Recordset
                pk.Open("select Groupname from ProdGroupType ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, -1)
                If pk.RecordCount > 0 Then
                    i1 = 1
                    rs2 = New ADODB.Recordset
                    rs2.Open("select Groupname from ProdGroupType where Type in ('R','P')", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, -1)
                    If rs2.RecordCount > 0 Then
                        i = ""
                        Do While Not rs2.EOF
                            If i = "" Then
                                i = "'" & rs2.Fields(0).Value & "'"
                            Else
                                i = i & " , '" & rs2.Fields(0).Value & "'"
                            End If
                            rs2.MoveNext()
                        Loop
                    End If
                    rs2.Close()
                    mcon.Close()
                Else
                    i1 = 0
                End If
                pk.Close()
                mcon.Close()
                Sk_ProdSelectionWindow(Text6, Text10, G_Con, Text7, 1, 1)
            Else
                KeyF(e)
            End If
        End If
        mcon.Close()
    End Sub

    ''' <summary>
    ''' Runs the same SK_Strvalidate check as the Enter path when Text6 is left for a control that
    ''' causes validation; Command3 is exempt because the Load handler turns its CausesValidation
    ''' off.
    ''' </summary>
    Private Sub Text6_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        Dim Cancel As Boolean
        If SK_Strvalidate(Text6, Text10, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
            Cancel = True
        End If
        mcon.Close()
    End Sub

#End Region
#Region "Text7 Events"
    Private Sub Text7_GotFocus(sender As Object, e As EventArgs) Handles Text7.GotFocus
        ' Selecting everything on entry lets a new value overwrite the old one; the Lime
        ' background is reset to white in Text7_LostFocus.
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text7_KeyDown(sender As Object, e As KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next

        Call Keyb(e)
    End Sub

    Private Sub Text7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text7.KeyPress
        ' KeyF sees the raw key first; then KeyValidate maps the character code, and its result
        ' replaces the typed character, so Text7 receives whatever KeyValidate returns.
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    Private Sub Text7_LostFocus(sender As Object, e As EventArgs) Handles Text7.LostFocus
        ' Val reads only the leading numeric text and gives 0 when there is none, and the pattern
        ' keeps one whole digit, one decimal and up to four decimals: 12 becomes 12.0, 12.34567
        ' becomes 12.3457, 12abc becomes 12.0 and blank becomes 0.0.
        Text7.Text = Format(Val(Text7.Text), "########0.0###")
        Text7.BackColor = Color.White
    End Sub
#End Region
#Region "Command4 Events"
    ''' <summary>
    ''' Unlike the other handlers this one is Public, so code outside the form can call it; it hands
    ''' the whole form to Sk_FillFindetailgrid.
    ''' </summary>
    Public Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        On Error Resume Next
        Sk_FillFindetailgrid(Me)
    End Sub
#End Region
#Region "Text10 Events"
    ''' <summary>
    ''' Keeps Label15 in step with the first product code as it changes; a code of 0 or non-numeric
    ''' text blanks the label.
    ''' </summary>
    Private Sub Text10_TextChanged(sender As Object, e As EventArgs) Handles Text10.TextChanged
        On Error Resume Next
        If Val(Text10.Text) > 0 Then
            Label15.Text = SK_ProductSummary(Text10.Text, 0)
        Else
            Label15.Text = ""
        End If
    End Sub
#End Region
#Region "Text8 Events"
    Private Sub Text8_TextChanged(sender As Object, e As EventArgs) Handles Text8.TextChanged
        ' On a single-line If every colon-separated statement is conditional, so this only runs
        ' when the name is blank after trimming; setting Text11 to 0 fires Text11_TextChanged,
        ' which then blanks Label15 because Val is 0.
        If LTrim(RTrim(Text8.Text)) = "" Then Text8.Tag = "" : Text11.Text = 0 : Text11.Tag = ""
    End Sub

    ''' <summary>
    ''' Follows the same flow as Text6_DoubleClick for the second product row, but the group list is
    ''' built from Type F and the selection window fills Text8, Text11 and Text9.
    ''' </summary>
    Private Sub Text8_DoubleClick(sender As Object, e As EventArgs) Handles Text8.DoubleClick
        On Error Resume Next
        Dim i1 As Integer
        Dim pk As New ADODB.Recordset
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        pk = New ADODB.Recordset
        pk.Open("select Groupname from ProdGroupType ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockBatchOptimistic, -1)
        Dim i As String
        Dim rs2 As New ADODB.Recordset
        If pk.RecordCount > 0 Then
            i1 = 1
            rs2 = New ADODB.Recordset
            rs2.Open("select Groupname from ProdGroupType where Type in ('F')", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockBatchOptimistic, -1)
            If rs2.RecordCount > 0 Then
                i = ""
                Do While Not rs2.EOF
                    If i = "" Then
                        i = "'" & rs2.Fields(0).Value & "'"
                    Else
                        i = i & " , '" & rs2.Fields(0).Value & "'"
                    End If
                    rs2.MoveNext()
                Loop
            End If
            rs2.Close()
            mcon.Close()
        Else
            i1 = 0
        End If
        pk.Close()
        mcon.Close()
        'call generalfunction module for selecting product
        Sk_ProdSelectionWindow(Text8, Text11, G_Con, Text9, 1, 1)
    End Sub

    ''' <summary>
    ''' Shows the second row's product in Label15 from Text11; unlike Text6, the text is not
    ''' selected on entry.
    ''' </summary>
    Private Sub Text8_GotFocus(sender As Object, e As EventArgs) Handles Text8.GotFocus
        On Error Resume Next
        If Val(Text11.Text) > 0 Then
            Label15.Text = SK_ProductSummary(Text11.Text, 0)
        Else
            Label15.Text = ""
        End If
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(sender As Object, e As KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next

        ' Same precedence as in Text6_KeyDown: F9 or Ctrl+A moves to dgOut when it has rows.
        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.A And e.Control = True Then
            If dgOut.Rows.Count > 0 Then
                dgOut.Focus()
                dgOut.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If
        Call Keyb(e)
        If e.KeyCode = 27 Then
            Command2.Focus()
        End If
    End Sub

    Private Sub Text8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next

        ' Unlike Text6_KeyPress, no connection is opened until Enter arrives on a blank or
        ' rejected name, so other keystrokes touch no database.
        Dim pk As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        If Asc(e.KeyChar) = 13 Then
            Dim blanktext As Boolean = LTrim(RTrim(Text8.Text)) = ""
            Dim i As String
            Dim i1 As Integer
            ' Checked against Product with Text11 through G_Con, exactly as the first product row
            ' does.
            Dim nameandcodevalid As Boolean = SK_Strvalidate(Text8, Text11, "Pno1", "pname", "Product", G_Con, "PNo")
            If blanktext Or Not nameandcodevalid Then
                Dim mcon As New ADODB.Connection
                mcon.Open(PmsConMfg)
                pk = New ADODB.Recordset
                pk.Open("select Groupname from ProdGroupType ", mcon, CursorTypeEnum.adOpenStatic)
                If pk.RecordCount > 0 Then
                    i1 = 1
                    rs2 = New ADODB.Recordset
                    rs2.Open("select Groupname from ProdGroupType where Type in ('F')", mcon, CursorTypeEnum.adOpenStatic)
                    If rs2.RecordCount > 0 Then
                        i = ""
                        Do While Not rs2.EOF
                            If i = "" Then
                                i = "'" & rs2.Fields(0).Value & "'"
                            Else
                                i = i & " , '" & rs2.Fields(0).Value & "'"
                            End If
                            rs2.MoveNext()
                        Loop
                    End If
                    rs2.Close()
                    mcon.Close()
                Else
                    i1 = 0
                End If
                pk.Close()
                mcon.Close()
                'call generalfunction module for selecting product
                Sk_ProdSelectionWindow(Text8, Text11, G_Con, Text9, 1, 1)
            Else
                KeyF(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The check runs through the shared G_Con, so no connection of its own is opened here.
    ''' </summary>
    Private Sub Text8_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        If SK_Strvalidate(Text8, Text11, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
            Cancel = True
        End If
    End Sub
#End Region
#Region "Text11 Events"
    Private Sub Text11_TextChanged(sender As Object, e As EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        ' Both product code boxes write Label15, so whichever code changed last decides what the
        ' label shows.
        If Val(Text11.Text) > 0 Then
            Label15.Text = SK_ProductSummary(Text11.Text, 0)
        Else
            Label15.Text = ""
        End If
    End Sub
#End Region
#Region "Text9 Events"
    Private Sub Text9_GotFocus(sender As Object, e As EventArgs) Handles Text9.GotFocus
        On Error Resume Next
        ' Text is selected through TextSelect with the form's active control rather than through
        ' SelectAll, as the other boxes do.
        TextSelect(Me.ActiveControl)
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(sender As Object, e As KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub Text9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    Private Sub Text9_LostFocus(sender As Object, e As EventArgs) Handles Text9.LostFocus
        On Error Resume Next
        ' Same formatting as Text7: Val then the 0.0### pattern, so 7.5 stays 7.5 and blank
        ' becomes 0.0.
        Text9.Text = Format(Val(Text9.Text), "########0.0###")
        Text9.BackColor = Color.White
    End Sub
#End Region
#Region "Command5 Events"
    Private Sub Command5_Click(sender As Object, e As EventArgs) Handles Command5.Click
        On Error Resume Next
        Sk_FillSindetailgrid(Me)
    End Sub

#End Region
#Region "Text15 Events"
    Private Sub Text15_DoubleClick(sender As Object, e As System.EventArgs) Handles Text15.DoubleClick
        On Error Resume Next
        ' Double-clicking the charge name opens the production cost selection with Text14, the
        ' amount box.
        ShowProductionCostSelection(Text14)
    End Sub

    Private Sub Text15_GotFocus(sender As Object, e As EventArgs) Handles Text15.GotFocus
        On Error Resume Next
        Text15.SelectAll()
        ' Frame7 is hidden whenever the charge or section name box gains focus.
        Frame7.Visible = False
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text15_KeyDown(sender As Object, e As KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.A And e.Control = True Then
            If dgPcd.Rows.Count > 0 Then
                dgPcd.Focus()
                dgPcd.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If
        Call Keyb(e)
        If e.KeyCode = 27 Then
            Command2.Focus()
        End If
    End Sub

    Private Sub Text15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        Dim i As String = String.Empty
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = e.KeyChar.ToString().ToUpper()
        If Asc(e.KeyChar) = 13 Then
            Dim blanktext As Boolean = Text15.Text.Trim() = ""
            ' Here the check is against Prodcharge with Sno and Sname through the local mcon, so
            ' the connection must already be open at this point; on the selection path it is
            ' closed before the window opens.
            Dim nameandcodevalid As Boolean = SK_Strvalidate(Text15, Text13, "Sno", "Sname", "Prodcharge", mcon, "")
            If blanktext Or Not nameandcodevalid Then
                mcon.Close()
                ShowProductionCostSelection(Text14)
            Else
                KeyF(e)
            End If
        End If
        mcon.Close()
    End Sub

    Private Sub Text15_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
        On Error Resume Next
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        Dim Cancel As Boolean
        ' Uses the same Prodcharge check and local connection as the Enter path in
        ' Text15_KeyPress.
        If SK_Strvalidate(Text15, Text13, "Sno", "Sname", "Prodcharge", mcon, "") = False Then
            Cancel = True
        End If
        mcon.Close()
    End Sub

#End Region
#Region "Text14 Events"
    Private Sub Text14_TextChanged(sender As Object, e As EventArgs) Handles Text14.TextChanged
        On Error Resume Next
        ' Text14 and Text21 exclude each other: a positive amount here disables Text21, and any
        ' value whose Val is 0 enables it again; 150 disables Text21, while 0.00 and blank do not.
        If Val(Text14.Text) > 0 Then
            Me.Text21.Enabled = False
        Else
            Me.Text21.Enabled = True
        End If
    End Sub

    Private Sub Text14_GotFocus(sender As Object, e As EventArgs) Handles Text14.GotFocus
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text14_KeyDown(sender As Object, e As KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub Text14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    Private Sub Text14_LostFocus(sender As Object, e As EventArgs) Handles Text14.LostFocus
        On Error Resume Next
        ' The amount always shows two decimals after leaving the box: 5 becomes 5.00 and blank
        ' becomes 0.00, which keeps Text21 enabled because Val is 0.
        Text14.Text = Format(Val(Text14.Text), "########0.00")
        Text14.BackColor = Color.White
    End Sub
#End Region
#Region "Text21 Events"
    Private Sub Text21_TextChanged(sender As Object, e As EventArgs) Handles Text21.TextChanged
        On Error Resume Next
        ' Mirror of Text14_TextChanged: a positive Text21 disables Text14, and zero or blank
        ' enables it again.
        If Val(Text21.Text) > 0 Then
            Me.Text14.Enabled = False
        Else
            Me.Text14.Enabled = True
        End If
    End Sub

    Private Sub Text21_GotFocus(sender As Object, e As EventArgs) Handles Text21.GotFocus
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text21_KeyDown(sender As Object, e As KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub Text21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(AscW(e.KeyChar)))
    End Sub

    Private Sub Text21_LostFocus(sender As Object, e As EventArgs) Handles Text21.LostFocus
        On Error Resume Next
        ' Same two-decimal format as Text14, so the two exclusive amounts look alike.
        Text21.Text = Format(Val(Text21.Text), "########0.00")
        Text21.BackColor = Color.White
    End Sub

#End Region
#Region "Command7 Events"
    Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
        On Error Resume Next
        ' Passes the whole form to Sk_FillProdCostdetailgrid, as the other fill buttons do with
        ' their own routines.
        Sk_FillProdCostdetailgrid(Me)
    End Sub

#End Region
#Region "Text16 Events"
    Private Sub Text16_DoubleClick(sender As Object, e As System.EventArgs) Handles Text16.DoubleClick
        On Error Resume Next
        ' Double-clicking the section name opens the manufacturing section selection with Text17.
        ShowMfgSectionSelection(Text17)
    End Sub

    Private Sub Text16_GotFocus(sender As Object, e As EventArgs) Handles Text16.GotFocus
        On Error Resume Next
        Text16.SelectAll()
        Frame7.Visible = False
        Text16.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text16_KeyDown(sender As Object, e As KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next

        ' Same F9 or Ctrl+A rule, here moving to dgMfg when it has rows.
        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.A And e.Control = True Then
            If dgMfg.Rows.Count > 0 Then
                dgMfg.Focus()
                dgMfg.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            End If
        End If
        Call Keyb(e)
        If e.KeyCode = 27 Then
            Command2.Focus()
        End If
    End Sub

    Private Sub Text16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next

        Dim strSQL As String = String.Empty
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = e.KeyChar.ToString().ToUpper()
        If Asc(e.KeyChar) = 13 Then
            Dim blanktext As Boolean = Text16.Text.Trim() = ""
            ' The section name is checked against ProdSection with ProdSno and ProdSname through
            ' the local mcon, which is closed before the selection window opens.
            Dim nameandcodevalid As Boolean = SK_Strvalidate(Text16, Text18, "ProdSno", "ProdSname", "ProdSection", mcon, "")
            If blanktext Or Not nameandcodevalid Then
                mcon.Close()
                ShowMfgSectionSelection(Text17)
            Else
                KeyF(e)
            End If
        End If
        mcon.Close()
    End Sub

    Private Sub Text16_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        On Error Resume Next
        Dim mcon As New ADODB.Connection
        mcon.Open(PmsConMfg)
        Dim Cancel As Boolean
        ' Repeats the ProdSection check from the Enter path when Text16 is left.
        If SK_Strvalidate(Text16, Text18, "ProdSno", "ProdSname", "ProdSection", mcon, "") = False Then
            Cancel = True
        End If
        mcon.Close()
    End Sub

#End Region
#Region "Command8 Events"
    Private Sub Command8_Click(sender As Object, e As EventArgs) Handles Command8.Click
        On Error Resume Next
        ' Passes the whole form to Sk_FillOthersCostdetailgrid.
        Sk_FillOthersCostdetailgrid(Me)
    End Sub

#End Region

    Private Sub SK_FrmProtocol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Label15 starts blank before Sk_PreparePrtocolForm works on the form.
        Label15.Text = ""
        Sk_PreparePrtocolForm(Me)
        ' With CausesValidation off, clicking Command3 does not raise the Validating handlers of
        ' the box being left, so it responds even while a name box holds a rejected value.
        Me.Command3.CausesValidation = False
        ' Text1 is dropped from the Tab order but can still be clicked.
        Me.Text1.TabStop = False
        ' Resizing and NormalizeProtocolOkLabels run last, after the form has been prepared.
        Call asResizeForm(Me, False, 0, 0)
        NormalizeProtocolOkLabels()
    End Sub
End Class
