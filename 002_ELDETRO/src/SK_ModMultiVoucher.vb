' Code behind a multi-voucher entry form. It shows the form, builds one button per voucher type
' from the Vchtype table, loads the chosen type's settings into hidden text boxes, lays out the
' entry grid from those settings and normalises the CR/DR entry box. SK_ShowMultiVoucherForm runs
' first: it calls SK_LoadVchNameButton, resolves the voucher name into a serial number in Text15,
' then calls SK_GetVchTypedetail. SK_GetVchTypedetail fills Text14, Text16, Text17, Text20,
' Text21, Text23 and Check7, which SK_GetVchTypeDesign and the series-number call later read.
' Every routine uses On Error Resume Next, so a failing statement is skipped and the rest of the
' routine still runs.
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports VB = Microsoft.VisualBasic
Partial Module SK_ModMultiVoucher
    ''' <summary>
    ''' Holds the number of voucher-type buttons built by the last SK_LoadVchNameButton run that
    ''' found at least one row; when the table is empty it keeps its earlier value.
    ''' </summary>
    Public P_MaxId As Integer
    ''' <summary>
    ''' Shared helper object whose JK_NewMultiSeriesNo_All call writes the next MJournal number into
    ''' the form.
    ''' </summary>
    Public pmsessgballMjournal As New pmsEssGbNetAll

    ''' <summary>
    ''' Prepares and shows the form, optionally opened already set to the voucher type named by
    ''' P_Vchname. With an empty name, only the buttons, the date and the caption are set.
    ''' </summary>
    Public Function SK_ShowMultiVoucherForm(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, Optional ByVal P_Vchname As String = "")
        On Error Resume Next
        With SK_FrmMultiVoucher
            ' Buttons are built before anything else, so Sk_GetVchnameButtonFocus below has
            ' buttons to pick from.
            SK_LoadVchNameButton(SK_FrmMultiVoucher)
            ' The date box is filled before the series-number call, because that call parses it
            ' with CDate.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            If P_Vchname.Trim <> "" Then
                .Text2.Text = P_Vchname.Trim
                ' Looks the name in Text2 up in Vchtype and puts the matching Sno into Text15;
                ' SK_GetVchTypedetail keys every query on Text15, so this order matters.
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(.Text2, .Text15, "Sno", "Vchname", "Vchtype", G_Con, "")
                Call SK_GetVchTypedetail(SK_FrmMultiVoucher)
                ' Text16 holds the prefix loaded by SK_GetVchTypedetail. The flag passed to the
                ' numbering call is True only when a prefix exists; both calls otherwise pass the
                ' same MJournal table, mno and mdate fields and the form handle.
                If .Text16.Text.Trim = "" Then
                    Call pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, .Text16.Text, CDate(.MaskEdBox1.Text), .Text19.Text, "MJournal", "mno", "mdate", False, 0, .Handle.ToInt32, 0)
                Else
                    Call pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, .Text16.Text, CDate(.MaskEdBox1.Text), .Text19.Text, "MJournal", "mno", "mdate", True, 0, .Handle.ToInt32, 0)
                End If
                ' With a type preset, the name, number and date boxes are taken out of the tab
                ' order, so keyboard focus skips them.
                .Text2.TabStop = False
                .Text1.TabStop = False
                .MaskEdBox1.TabStop = False
                Call Sk_GetVchnameButtonFocus(SK_FrmMultiVoucher, P_Vchname)
            End If
            ' The caption always shows the passed name in brackets, including " MULTI VOUCHER [
            ' ]" when no name is given.
            .Text = " MULTI VOUCHER [ " & P_Vchname & " ]"
            .Top = 0
            .Left = 0
            .Command1.BackColor = Color.Lime
            .Show()
        End With
    End Function

    ''' <summary>
    ''' Builds a grid of voucher-type buttons (Command6) inside Picture2, five per row, each with a
    ''' matching Text18 box holding the plain name. For every record it adds one item to List1 and
    ''' one to List2, so list index i always matches button index i.
    ''' </summary>
    Public Sub SK_LoadVchNameButton(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        With SK_FrmMultiVoucher
            Dim mdspace As Integer
            Dim mrowcnt As Integer
            Dim P_Billstatus As String = String.Empty
            Dim RSMAXMno As Integer
            Dim RSCount As Integer
            Dim RSMaxId As Integer
            Dim G_RS As ADODB.Recordset
            Dim COUNTSTR As String = String.Empty
            ' Vchtype is read in name order with a static cursor, which gives RecordCount a usable
            ' value before the loop.
            G_RS = New ADODB.Recordset
            COUNTSTR = "Select Vchname , Sno,Shortcut  From Vchtype Order By Vchname"
            G_RS.Open(COUNTSTR, G_Con, CursorTypeEnum.adOpenStatic)
            RSCount = G_RS.RecordCount
            ' Command6(0) is part of the design. It stays disabled when there are no voucher
            ' types, and then no further buttons are loaded.
            If RSCount = 0 Then
                .Command6(0).Enabled = False
            Else
                .Command6(0).Enabled = True
            End If
            .VScroll1.Visible = False
            If RSCount > 0 Then
                .Picture3.AutoScroll = True
                .Picture3.VerticalScroll.Visible = True
                .Picture3.HorizontalScroll.Visible = False
                .Picture3.HorizontalScroll.Enabled = False
                ' With more than five types a second row appears. Picture2 is then made 20
                ' narrower than Picture3, whose vertical scrolling has just been enabled.
                If RSCount > 5 Then
                    .Picture2.Width = .Picture3.Width - 20
                Else
                    .Picture2.Width = .Picture3.Width
                End If
            Else
                .Picture2.Width = .Picture3.Width
            End If
            If RSCount > 0 Then
                ' P_MaxId is the index of the button being built. RSMaxId is the next index that
                ' starts a new row (5, 10, 15 …). RSMAXMno gives tab order, starting just after
                ' Command9.
                P_MaxId = 0
                RSMaxId = 5
                RSMAXMno = .Command9.TabIndex + 1
                While Not G_RS.EOF
                    ' The first record reuses the design-time Command6(0) and Text18(0) instead of
                    ' loading new ones. The caption reads "name [shortcut]".
                    If P_MaxId = Val("0") Then
                        .Command6(0).Text = G_RS.Fields(0).Value & " [" & G_RS.Fields(2).Value & "]"
                        .Text18(0).Text = G_RS.Fields(0).Value
                        .Command6(0).TabIndex = RSMAXMno
                        ' Only for this first record is a null shortcut checked; P_Billstatus then
                        ' stays empty and blank placeholders are added to both lists.
                        If IsDBNull(G_RS.Fields(2).Value) <> True Then
                            P_Billstatus = G_RS.Fields(2).Value
                        End If
                        If P_Billstatus <> "" Then
                            .List1.Items.Add(SK_SKeyLCutting(P_Billstatus))
                        Else
                            .List1.Items.Add(" ")
                        End If
                        If P_Billstatus <> "" Then
                            .List2.Items.Add(Sk_SkeyRCutting(P_Billstatus))
                        Else
                            .List2.Items.Add(" ")
                        End If
                    Else
                        ' Index equal to RSMaxId begins a new row: the button goes directly below
                        ' the previous one (previous Top + Height). RSMaxId then moves forward by
                        ' 5.
                        If P_MaxId = RSMaxId Then
                            .Command6.Load(P_MaxId)
                            .Text18.Load(P_MaxId)
                            .Command6(P_MaxId).Parent = .Picture2
                            .Text18(P_MaxId).Parent = .Picture2
                            .Command6(P_MaxId).Text = G_RS.Fields(0).Value & " [" & G_RS.Fields(2).Value & "]"
                            .Text18(P_MaxId).Text = G_RS.Fields(0).Value
                            .Command6(P_MaxId).Top = .Command6(P_MaxId - 1).Top + .Command6(P_MaxId - 1).Height
                            .Text18(P_MaxId).Top = .Text18(P_MaxId).Top + .Text18(P_MaxId).Height
                            .Command6(P_MaxId).TabIndex = P_MaxId + 71
                            .Command6(P_MaxId).Visible = True
                            .Text18(P_MaxId).Visible = True
                            ' The TabIndex of P_MaxId + 71 set above is replaced here by RSMAXMno,
                            ' so buttons tab in record order after Command9.
                            .Command6(P_MaxId).TabIndex = RSMAXMno
                            P_Billstatus = G_RS.Fields(2).Value
                            If P_Billstatus <> "" Then
                                .List1.Items.Add(SK_SKeyLCutting(P_Billstatus))
                            Else
                                .List1.Items.Add(" ")
                            End If
                            If P_Billstatus <> "" Then
                                .List2.Items.Add(Sk_SkeyRCutting(P_Billstatus))
                            Else
                                .List2.Items.Add(" ")
                            End If
                            RSMaxId = RSMaxId + 5
                        Else
                            ' Any other index stays on the current row: Left is the previous
                            ' button's Left + Width and Top is copied from it.
                            .Command6.Load(P_MaxId)
                            .Text18.Load(P_MaxId)
                            .Command6(P_MaxId).Parent = .Picture2
                            .Text18(P_MaxId).Parent = .Picture2
                            .Command6(P_MaxId).Text = G_RS.Fields(0).Value & " [" & G_RS.Fields(2).Value & "]"
                            .Text18(P_MaxId).Text = G_RS.Fields(0).Value
                            .Command6(P_MaxId).Left = .Command6(P_MaxId - 1).Left + .Command6(P_MaxId - 1).Width
                            .Text18(P_MaxId).Top = .Text18(P_MaxId).Top + .Text18(P_MaxId).Height
                            .Command6(P_MaxId).Top = .Command6(P_MaxId - 1).Top
                            .Command6(P_MaxId).TabIndex = P_MaxId + 71
                            .Command6(P_MaxId).Visible = True
                            .Text18(P_MaxId).Visible = True
                            .Command6(P_MaxId).TabIndex = RSMAXMno
                            P_Billstatus = G_RS.Fields(2).Value
                            If P_Billstatus <> "" Then
                                .List1.Items.Add(SK_SKeyLCutting(P_Billstatus))
                            Else
                                .List1.Items.Add(" ")
                            End If
                            If P_Billstatus <> "" Then
                                .List2.Items.Add(Sk_SkeyRCutting(P_Billstatus))
                            Else
                                .List2.Items.Add(" ")
                            End If
                        End If
                    End If
                    ' Both counters advance once per record, so after the loop P_MaxId equals the
                    ' number of records.
                    P_MaxId = P_MaxId + 1
                    RSMAXMno = RSMAXMno + 1
                    G_RS.MoveNext()
                End While
                .VScroll1.Left = 860
                ' Picture2's height comes from the row count. Example: 12 types leave RSMaxId at
                ' 15, so mrowcnt = 15/5 − 1 = 2, mdspace = 50 and Picture2.Height = 23 + 50 = 73.
                ' The scroll bar maximum is 73 − Picture3.Height, and the scroll bar is enabled
                ' because 73 > 44.
                If P_MaxId > 5 Then
                    .VScroll1.Height = 42
                    ' With exactly 6 types, RSMaxId ends at 10, giving mrowcnt 1 and a height of
                    ' 48.
                    mrowcnt = CInt(((RSMaxId / 5) - 1))
                    mdspace = (mrowcnt * 25)
                    .Picture2.Height = 23 + mdspace
                    .VScroll1.Maximum = .Picture2.Height - .Picture3.Height
                    If .Picture2.Height > 44 Then
                        .VScroll1.Enabled = True
                    Else
                        .VScroll1.Enabled = False
                    End If
                Else
                    ' Five or fewer types fit one row. Picture2, Picture3 and the scroll bar are
                    ' fixed at 23 high, and Frame10 is resized to 11 more than Picture3.
                    .VScroll1.Height = 23
                    .Picture2.Height = 23
                    .Picture3.Height = 23
                    .Frame10.Height = .Picture3.Height + 11
                End If
            End If
            ' The recordset is closed here only when at least the object exists; it was opened
            ' near the start of the routine.
            If Not G_RS Is Nothing Then
                G_RS.Close()
            End If
        End With
    End Sub


    ''' <summary>
    ''' Normalises the CR/DR entry box and switches which amount box is editable. Returns True for
    ''' C, CR, D, DR or blank, and False for anything else, leaving the form unchanged.
    ''' </summary>
    Public Function Sk_CRDRValidate(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal P_Nbox As TextBox) As Boolean
        On Error Resume Next
        With SK_FrmMultiVoucher
            ' The text is trimmed before matching, so " d " is treated like "D".
            Select Case P_Nbox.Text.Trim
                ' A credit entry enables Text8 and locks Text9 at "0.00". The "CR" branch below
                ' keeps Text8's current Enabled state instead of setting it.
                Case "C"
                    P_Nbox.Text = "CR"
                    Call Sk_CrStatus(SK_FrmMultiVoucher)
                    .Text8.Enabled = True
                    .Text8.TabStop = True
                    .Text9.TabStop = False
                    .Text9.Text = "0.00"
                    .Text9.Enabled = False
                    Return True
                Case "CR"
                    P_Nbox.Text = "CR"
                    Call Sk_CrStatus(SK_FrmMultiVoucher)
                    .Text8.TabStop = True
                    .Text9.TabStop = False
                    .Text9.Text = "0.00"
                    .Text9.Enabled = False
                    Return True
                ' A debit entry is the mirror case: Text9 becomes editable and Text8 is locked at
                ' "0.00". "D" and "DR" behave the same.
                Case "D"
                    P_Nbox.Text = "DR"
                    Call Sk_DrStatus(SK_FrmMultiVoucher)
                    .Text9.Enabled = True
                    .Text9.TabStop = True
                    .Text8.TabStop = False
                    .Text8.Text = "0.00"
                    .Text8.Enabled = False
                    Return True
                Case "DR"
                    P_Nbox.Text = "DR"
                    Call Sk_DrStatus(SK_FrmMultiVoucher)
                    .Text9.Enabled = True
                    .Text9.TabStop = True
                    .Text8.TabStop = False
                    .Text8.Text = "0.00"
                    .Text8.Enabled = False
                    Return True
                ' A blank side re-enables both amount boxes and clears them, so the user can
                ' choose either.
                Case ""
                    .Text8.Enabled = True
                    .Text9.Enabled = True
                    .Text8.TabStop = True
                    .Text9.TabStop = True
                    .Text8.Text = ""
                    .Text9.Text = ""
                    Return True
                ' Example: "X" returns False with P_Nbox left as "X" and no amount box changed.
                Case Else
                    Return False
            End Select
        End With
    End Function

    ''' <summary>
    ''' Lays out the form and MSHFlexGrid1 according to the entry type in Text14, which
    ''' SK_GetVchTypedetail fills from Vchtype.Entype. Type 1 is a credit-only list, type 2
    ''' debit-only and type 3 a mixed CR/DR grid.
    ''' </summary>
    Public Sub SK_GetVchTypeDesign(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim I As Integer
        With SK_FrmMultiVoucher
            ' Val turns Text14 into a number. A blank or unknown type matches no case, but the
            ' tail block after the Select still runs.
            Select Case Val(.Text14.Text)
                Case Val("1")
                    ' When Check6 is clear, the grid is rebuilt from scratch: party-name column
                    ' 8400 wide, amount column 2400 wide and right-aligned. The third column is
                    ' set to width 1, so it is barely visible.
                    If .Check6.Checked = False Then
                        .Frame3.Visible = False
                        .Frame6.Visible = True
                        .Label17.Text = "CR  AMOUNT"
                        .Label34.Visible = False
                        .Label18.Text = 0
                        .Label19.Visible = False
                        .Label20.Visible = False
                        .Label21.Text = "Cr Total"
                        .Label22.Text = "0.00"
                        .MSHFlexGrid1.Clear()
                        .MSHFlexGrid1.Rows = 2
                        .MSHFlexGrid1.Cols = 3
                        .MSHFlexGrid1.FixedRows = 1
                        .MSHFlexGrid1.FixedCols = 0
                        .MSHFlexGrid1.TextMatrix(0, 0) = "A/C PARTY NAME"
                        .MSHFlexGrid1.ColWidth(0) = 8400
                        .MSHFlexGrid1.ColAlignment(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColAlignmentFixed(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.TextMatrix(0, 1) = "CR  AMOUNT"
                        .MSHFlexGrid1.ColWidth(1) = 2400
                        .MSHFlexGrid1.ColAlignment(1) = AlignmentSettings.flexAlignRightCenter
                        .MSHFlexGrid1.ColAlignmentFixed(1) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColWidth(2) = 1
                    Else
                        ' When Check6 is set, the existing grid rows are kept and only the amount
                        ' headings are relabelled.
                        .Label17.Text = "CR  AMOUNT"
                        .MSHFlexGrid1.TextMatrix(0, 1) = "CR  AMOUNT"
                    End If
                    ' Check7 mirrors the Askmop flag loaded from Vchtype and decides whether
                    ' Frame2 is shown.
                    If .Check7.Checked = True Then
                        .Frame2.Visible = True
                    Else
                        .Frame2.Visible = False
                    End If
                    ' Type 1 shows only Command5; type 2 below shows only Command7; type 3 shows
                    ' both.
                    .Command5.Visible = True
                    .Command5.Enabled = True
                    .Command7.Visible = False
                    .Command7.Enabled = False
                Case Val("2")
                    If .Check6.Checked = False Then
                        .Frame3.Visible = False
                        .Frame6.Visible = True
                        .Label17.Text = "DR  AMOUNT"
                        .Label34.Visible = False
                        .Label18.Text = 0
                        .Label19.Visible = False
                        .Label20.Visible = False
                        .Label21.Text = "Dr Total"
                        .Label22.Text = "0.00"
                        .MSHFlexGrid1.Clear()
                        .MSHFlexGrid1.Rows = 2
                        .MSHFlexGrid1.Cols = 3
                        .MSHFlexGrid1.FixedRows = 1
                        .MSHFlexGrid1.FixedCols = 0
                        .MSHFlexGrid1.TextMatrix(0, 0) = "A/C PARTY NAME"
                        .MSHFlexGrid1.ColWidth(0) = 8400
                        .MSHFlexGrid1.ColAlignment(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColAlignmentFixed(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.TextMatrix(0, 1) = "DR  AMOUNT"
                        .MSHFlexGrid1.ColWidth(1) = 2400
                        .MSHFlexGrid1.ColAlignment(1) = AlignmentSettings.flexAlignRightCenter
                        .MSHFlexGrid1.ColAlignmentFixed(1) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColWidth(2) = 1
                    Else
                        .Label17.Text = "DR  AMOUNT"
                        .MSHFlexGrid1.TextMatrix(0, 1) = "DR  AMOUNT"
                    End If
                    If .Check7.Checked = True Then
                        .Frame2.Visible = True
                    Else
                        .Frame2.Visible = False
                    End If
                    .Command5.Visible = False
                    .Command5.Enabled = False
                    .Command7.Visible = True
                    .Command7.Enabled = True
                ' Type 3 uses Frame3 instead of Frame6 and a five-column grid: CR/DR 900, party
                ' 5050, CR amount 2450, DR amount 2400 and a width-1 fifth column. With Check6
                ' set, this case leaves the grid and amount labels untouched.
                Case Val("3")
                    If .Check6.Checked = False Then
                        .Frame3.Visible = True
                        .Frame6.Visible = False
                        .Label34.Visible = True
                        .Label18.Text = 0
                        .Label19.Visible = True
                        .Label20.Visible = True
                        .Label21.Text = "Dr:"
                        .Label20.Text = "0.00"
                        .Label22.Text = "0.00"
                        .MSHFlexGrid1.Clear()
                        .MSHFlexGrid1.Rows = 2
                        .MSHFlexGrid1.Cols = 5
                        .MSHFlexGrid1.FixedRows = 1
                        .MSHFlexGrid1.FixedCols = 0
                        .MSHFlexGrid1.TextMatrix(0, 0) = "CR/DR"
                        .MSHFlexGrid1.ColWidth(0) = 900
                        .MSHFlexGrid1.ColAlignment(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColAlignmentFixed(0) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.TextMatrix(0, 1) = "A/C PARTY NAME"
                        .MSHFlexGrid1.ColWidth(1) = 5050
                        .MSHFlexGrid1.ColAlignment(1) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColAlignmentFixed(1) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.TextMatrix(0, 2) = "CR  AMOUNT"
                        .MSHFlexGrid1.ColWidth(2) = 2450
                        .MSHFlexGrid1.ColAlignment(2) = AlignmentSettings.flexAlignRightCenter
                        .MSHFlexGrid1.ColAlignmentFixed(2) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.TextMatrix(0, 3) = "DR  AMOUNT"
                        .MSHFlexGrid1.ColWidth(3) = 2400
                        .MSHFlexGrid1.ColAlignment(3) = AlignmentSettings.flexAlignRightCenter
                        .MSHFlexGrid1.ColAlignmentFixed(3) = AlignmentSettings.flexAlignLeftCenter
                        .MSHFlexGrid1.ColWidth(4) = 1
                    End If
                    If .Check7.Checked = True Then
                        .Frame2.Visible = True
                    Else
                        .Frame2.Visible = False
                    End If
                    .Command5.Visible = True
                    .Command5.Enabled = True
                    .Command7.Visible = True
                    .Command7.Enabled = True
            End Select
            ' After a rebuild, the grid drops from two rows to one, leaving only the header. Each
            ' header cell is then repainted in the fixed-row colours.
            If .Check6.Checked = False Then
                .MSHFlexGrid1.Rows -= 1
                For I = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = I
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next I
            End If
        End With
    End Sub


    ''' <summary>
    ''' Loads the settings of the voucher type whose serial number is in Text15. It counts that
    ''' type's rows in VchCrtypedetail and VchDrtypedetail, then copies the Vchtype row's fields
    ''' into the form.
    ''' </summary>
    Public Sub SK_GetVchTypedetail(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim I As Integer
        Dim DtStr As String = String.Empty
        Dim CrStr As String = String.Empty
        Dim VchType As String = String.Empty
        Dim Rs_Crdr As ADODB.Recordset
        With SK_FrmMultiVoucher
            Rs_Crdr = New ADODB.Recordset
            ' A quote in Text15 is doubled before it goes into the SQL text. The filter compares
            ' Val(Sno) in the query with the quoted value.
            CrStr = "Select * From VchCrtypedetail Where Val(Sno) = '" & Replace(.Text15.Text, "'", "''") & "'"
            Rs_Crdr.Open(CrStr, G_Con, CursorTypeEnum.adOpenStatic)
            ' Only the row count is used: the number of credit-detail rows goes into Text21, and
            ' the debit-detail count below goes into Text23.
            .Text21.Text = Rs_Crdr.RecordCount
            ' A State of 1 means the recordset is open. It is closed before the variable is given
            ' a new recordset.
            If Not Rs_Crdr Is Nothing Then
                If Rs_Crdr.State = 1 Then Rs_Crdr.Close()
            End If
            Rs_Crdr = New ADODB.Recordset
            DtStr = "Select * From VchDrtypedetail Where Val(Sno) = '" & Replace(.Text15.Text, "'", "''") & "'"
            Rs_Crdr.Open(DtStr, G_Con, CursorTypeEnum.adOpenStatic)
            .Text23.Text = Rs_Crdr.RecordCount
            If Not Rs_Crdr Is Nothing Then
                If Rs_Crdr.State = 1 Then Rs_Crdr.Close()
            End If
            Rs_Crdr = New ADODB.Recordset
            VchType = "Select * From Vchtype Where Val(Sno) = '" & Replace(.Text15.Text, "'", "''") & "'"
            Rs_Crdr.Open(VchType, G_Con, CursorTypeEnum.adOpenStatic)
            I = Rs_Crdr.RecordCount
            ' With no matching Vchtype row, Text14, Text16, Text17, Text20 and Check7 keep
            ' whatever they held before.
            If I > 0 Then
                ' Each text field maps a null or empty value to "", so later checks such as
                ' Text16.Text.Trim = "" treat both the same.
                If IsDBNull(Rs_Crdr.Fields("Prefix").Value) = True Then
                    .Text16.Text = ""
                Else
                    If Rs_Crdr.Fields("Prefix").Value.ToString <> "" Then
                        .Text16.Text = Rs_Crdr.Fields("Prefix").Value
                    Else
                        .Text16.Text = ""
                    End If
                End If

                If IsDBNull(Rs_Crdr.Fields("Startno").Value) = True Then
                    .Text17.Text = ""
                Else
                    If Rs_Crdr.Fields("Startno").Value.ToString <> "" Then
                        .Text17.Text = Rs_Crdr.Fields("Startno").Value
                    Else
                        .Text17.Text = ""
                    End If
                End If

                If IsDBNull(Rs_Crdr.Fields("Type").Value) = True Then
                    .Text20.Text = ""
                Else
                    If Rs_Crdr.Fields("Type").Value.ToString <> "" Then
                        .Text20.Text = Rs_Crdr.Fields("Type").Value
                    Else
                        .Text20.Text = ""
                    End If
                End If

                ' Askmop sets Check7, which SK_GetVchTypeDesign uses to show or hide Frame2.
                If CBool(Rs_Crdr.Fields("Askmop").Value) Then
                    .Check7.Checked = True
                Else
                    .Check7.Checked = False
                End If

                ' Entype goes into Text14, where SK_GetVchTypeDesign reads it to pick the grid
                ' layout (1, 2 or 3).
                If IsDBNull(Rs_Crdr.Fields("Entype").Value) = True Then
                    .Text14.Text = ""
                Else
                    If Rs_Crdr.Fields("Entype").Value.ToString <> "" Then
                        .Text14.Text = Rs_Crdr.Fields("Entype").Value
                    Else
                        .Text14.Text = ""
                    End If
                End If
            End If
            ' The Vchtype recordset is closed only if it is still open.
            If Not Rs_Crdr Is Nothing Then
                If Rs_Crdr.State = 1 Then Rs_Crdr.Close()
            End If
        End With
    End Sub
End Module
