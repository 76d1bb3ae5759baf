' Drives a quality-control entry form whose input controls are laid out at run time from QCmaster,
' QCmasterdetail and QCMastergriddata rows. It saves, loads, deletes, browses and previews entries
' kept in QCEntry, QCEntryDetail and QCEntryGriddetail. Sk_PrepareQCEntryForm picks a default
' type, and Sk_GetQCTypedetail builds the controls and records how many of each kind it made in
' hidden form text boxes. Every later routine loops from 1 to that count minus one, so the layout
' must be built before entries are loaded, cleared or saved. Detail rows find their control again
' through Type plus Indno, where Indno is the control's index in its array. All routines run under
' On Error Resume Next, so a failing statement is skipped and the next one runs.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Sk_ModPartyQCEntry
    ''' <summary>
    ''' Sets up a freshly opened entry form. It stamps today's date, takes defaults from the first
    ''' QCmaster row and asks SK_NewMultiSeriesNo for the next serial number. The parameter has no
    ''' declared type, so every member access on it is late bound. A misspelt control name therefore
    ''' only fails at run time, where On Error Resume Next silently skips the statement.
    ''' </summary>
    Public Sub Sk_PrepareQCEntryForm(ByVal Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_Gridno As Integer, Sk_QCType As Integer
        Dim Sk_Strsql As String = String.Empty
        Dim Sk_Sr As ADODB.Recordset
        With Sk_FrmPartyQCEntry
            ' Day, month and four-digit year are written in that order because the same text later
            ' goes, without reformatting, to SK_NewMultiSeriesNo and into the Sdate column when
            ' the entry is saved.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            Sk_Sr = New ADODB.Recordset
            ' There is no Where or Order By, so the defaults come from whichever QCmaster row the
            ' provider returns first. A static cursor is used so RecordCount gives a real count
            ' that can be tested below.
            Sk_Strsql = "Select * From QCmaster"
            Sk_Sr.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_QCType = Sk_Sr.RecordCount
            ' With an empty QCmaster nothing in this block runs. Text21, Text3, Text4 and Text7
            ' then keep whatever they held, and the serial number below is built from that old
            ' Text3 prefix.
            If Sk_QCType > 0 Then
                Sk_Sr.MoveFirst()
                ' A null column becomes empty text or 0 instead of being assigned directly. The
                ' same guard is repeated for almost every optional column read in this module.
                If Not IsDBNull(Sk_Sr.Fields("Formname").Value) Then
                    .Text21.Text = Sk_Sr.Fields("Formname").Value
                Else
                    .Text21.Text = ""
                End If
                If Not IsDBNull(Sk_Sr.Fields("Prefix").Value) Then
                    .Text3.Text = Sk_Sr.Fields("Prefix").Value
                Else
                    .Text3.Text = ""
                End If
                If Not IsDBNull(Sk_Sr.Fields("Startno").Value) Then
                    Sk_Gridno = Sk_Sr.Fields("Startno").Value
                Else
                    Sk_Gridno = 0
                End If
                ' Text4 shows the prefix joined to the start number with no separator. Prefix QC
                ' with Startno 1 gives QC1, and a missing Startno gives QC0.
                .Text4.Text = .Text3.Text & Sk_Gridno
                If Not IsDBNull(Sk_Sr.Fields("Sno").Value) Then
                    ' Text7 keeps the QCmaster Sno. Sk_GetQCTypedetail uses it to select the
                    ' layout rows, and Sk_AcceptQCentrySno stores Val of it as the entry's QCtype.
                    .Text7.Text = Sk_Sr.Fields("Sno").Value
                Else
                    .Text7.Text = ""
                End If
                If Not Sk_Sr Is Nothing Then
                    Sk_Sr.Close()
                End If
            End If

            ' SK_NewMultiSeriesNo receives the prefix, the Sno column and QCEntry table to search,
            ' the entry date with its Sdate column, and 0. Its result becomes the proposed serial
            ' number in Text1, even when QCmaster had no rows.
            .Text1.Text = SK_NewMultiSeriesNo(.Text3.Text, "Sno", "QCEntry", G_Con, .MaskEdBox1.Text, "Sdate", 0)
        End With

        Sk_Gridno = 0
        Sk_QCType = 0
        Sk_Sr = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds the entry area for the QC type whose key is in Text7. Earlier dynamic controls are
    ''' released first, and the type header supplies the prefix and the report file. Each
    ''' QCmasterdetail row then places one control on Picture7 and records its design data in
    ''' parallel list boxes. The seven hidden counters Text18, Text9, Text10, Text11, Text12, Text14
    ''' and Text15 end one past the number of controls made of each kind. That value is the upper
    ''' bound every other loop in this module works to.
    ''' </summary>
    Sub Sk_GetQCTypedetail(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_Gridno As Integer, Sk_TextIndex As Integer, Sk_LblIndex As Integer
        Dim Sk_CmbIndex As Integer, Sk_CmdIndex As Integer, Sk_MskIndex As Integer
        Dim Sk_MshIndex As Integer, Sk_index As Integer, Sk_Incr As Integer
        Dim Sk_TypeOf As String = String.Empty
        Dim Sk_Sr, Sk_Sr1 As ADODB.Recordset, Sk_Rowcount As Integer
        Dim Sk_Strsql, Sk_Strsql1, Sk_Strsql2 As String
        Dim Sk_Gridrow, Sk_Gridcol As Integer
        Sk_Strsql = String.Empty
        Sk_Strsql1 = String.Empty
        Sk_Strsql2 = String.Empty
        With Sk_FrmPartyQCEntry
            ' Must run before the counters are reset below. Sk_ClearAllCustomCtrl reads the old
            ' counter values to know how many controls and list entries belong to the previous
            ' type.
            Sk_ClearAllCustomCtrl(Sk_FrmPartyQCEntry)
            Sk_Sr = New ADODB.Recordset
            ' Val(Sno) reduces the stored key to its leading number before it is compared with the
            ' quoted Text7 text. Single quotes in Text7 are doubled so the value stays inside the
            ' SQL string literal.
            Sk_Strsql = "Select * From QCmaster Where Val(Sno) = '" & Replace(.Text7.Text, "'", "''") & "'"
            Sk_Sr.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Rowcount = Sk_Sr.RecordCount
            ' Only the prefix, the report file and the start number are taken from the type header
            ' here. The form name in Text21 and the key in Text7 stay as they were.
            If Sk_Rowcount > 0 Then
                If Not IsDBNull(Sk_Sr.Fields("Prefix").Value) Then
                    If CStr(Sk_Sr.Fields("Prefix").Value) <> "" Then
                        .Text3.Text = Sk_Sr.Fields("Prefix").Value
                    Else
                        .Text3.Text = ""
                    End If
                Else
                    .Text3.Text = ""
                End If
                If Not IsDBNull(Sk_Sr.Fields("Reportfilename").Value) Then
                    If Sk_Sr.Fields("Reportfilename").Value.ToString <> "" Then
                        ' Text8 holds the report file that Sk_AcceptQCentrySno passes to
                        ' SK_QCEntrySnoPrintPreview. An empty value means no preview is produced,
                        ' even when the user answers Yes to the prompt.
                        .Text8.Text = Sk_Sr.Fields("Reportfilename").Value
                    Else
                        .Text8.Text = ""
                    End If
                Else
                    .Text8.Text = ""
                End If
                If Not IsDBNull(Sk_Sr.Fields("Startno").Value) Then
                    Sk_Gridno = Sk_Sr.Fields("Startno").Value
                Else
                    Sk_Gridno = 0
                End If
                ' Text4 is rebuilt exactly as in Sk_PrepareQCEntryForm: the prefix followed by the
                ' start number, for example QC plus 5 giving QC5.
                .Text4.Text = .Text3.Text & Sk_Gridno
                If Not Sk_Sr Is Nothing Then
                    Sk_Sr.Close()
                End If
            End If

            ' Every counter restarts at 1, meaning no dynamic control of that kind exists yet.
            ' Index 0 of each control array is never laid out here, so the first control created
            ' of each kind gets index 1.
            .Text18.Text = 1
            .Text9.Text = 1
            .Text10.Text = 1
            .Text11.Text = 1
            .Text12.Text = 1
            .Text14.Text = 1
            .Text15.Text = 1

            ' The counters are read back into locals and written back after the loop, so the text
            ' boxes act as form-level storage. Sk_LblIndex counts Text5 boxes (Text9),
            ' Sk_TextIndex counts Text24 boxes (Text18), Sk_CmdIndex counts Label5 labels
            ' (Text10), Sk_CmbIndex counts Combo2 boxes (Text11), Sk_MskIndex counts Command5
            ' buttons (Text12), Sk_MshIndex counts MaskEdBox2 boxes (Text14) and Sk_index counts
            ' grid rows (Text15).
            Sk_TextIndex = .Text18.Text
            Sk_LblIndex = .Text9.Text
            Sk_CmdIndex = .Text10.Text
            Sk_CmbIndex = .Text11.Text
            Sk_MskIndex = .Text12.Text
            Sk_MshIndex = .Text14.Text
            Sk_index = .Text15.Text

            Sk_Sr1 = New ADODB.Recordset
            ' Sk_Sr is only opened inside the MSH case, once per grid row. It is closed again
            ' after the seed cells are copied, so it can be reopened for the next MSH row.
            Sk_Sr = New ADODB.Recordset
            ' Rows arrive in Tabindex order. Controls of each kind therefore get indices in tab
            ' order, and each parallel list box gains entries in that same order, keeping list
            ' position index minus one aligned with the control's index.
            Sk_Strsql2 = "Select * From QCmasterdetail Where Val(Sno) = '" & Replace(.Text7.Text, "'", "''") & "' Order By Tabindex"
            Sk_Sr1.Open(Sk_Strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Sk_Rowcount = Sk_Sr1.RecordCount
            If Sk_Rowcount > 0 Then
                Do While Not Sk_Sr1.EOF
                    ' Type chooses which control array receives the row. A Type other than TXT,
                    ' MTXT, LBL, CMD, MSK, CMB or MSH matches no case, so the row is skipped
                    ' without touching any counter or list.
                    Sk_TypeOf = Sk_Sr1.Fields("Type").Value
                    Select Case Sk_TypeOf
                        ' TXT rows go to the Text5 array. Each box is shown, moved onto Picture7,
                        ' given a tab stop, then filled, placed and sized from the row.
                        Case "TXT"
                            .Text5(Sk_LblIndex).Show()
                            ' Setting Parent moves the control into Picture7. The Left and Top
                            ' values read below are therefore measured from Picture7's corner, not
                            ' the form's.
                            .Text5(Sk_LblIndex).Parent = .Picture7
                            .Text5(Sk_LblIndex).Visible = True
                            .Text5(Sk_LblIndex).TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If CStr(Sk_Sr1.Fields("Designtext").Value) <> "" Then
                                    .Text5(Sk_LblIndex).Text = Sk_Sr1.Fields("Designtext").Value
                                Else
                                    .Text5(Sk_LblIndex).Text = ""
                                End If
                            Else
                                .Text5(Sk_LblIndex).Text = ""
                            End If
                            ' Geometry columns are applied straight to the control, and null or
                            ' empty values give 0. A zero width or height leaves the control
                            ' present but with no visible area.
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .Text5(Sk_LblIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .Text5(Sk_LblIndex).Left = 0
                                End If
                            Else
                                .Text5(Sk_LblIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .Text5(Sk_LblIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .Text5(Sk_LblIndex).Top = 0
                                End If
                            Else
                                .Text5(Sk_LblIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .Text5(Sk_LblIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .Text5(Sk_LblIndex).Height = 0
                                End If
                            Else
                                .Text5(Sk_LblIndex).Height = 0
                            End If

                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .Text5(Sk_LblIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .Text5(Sk_LblIndex).Width = 0
                                End If
                            Else
                                .Text5(Sk_LblIndex).Width = 0
                            End If

                            ' TabIndex is assigned only when the row has one. Otherwise the
                            ' control keeps the tab index it already had.
                            If Not IsDBNull(Sk_Sr1.Fields("TabIndex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").ToString <> "" Then
                                    .Text5(Sk_LblIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If
                            ' Alignment is read only for TXT rows. The stored value goes straight
                            ' into TextAlign, and a missing value gives 0.
                            If Not IsDBNull(Sk_Sr1.Fields("Alignment").Value) Then
                                If Sk_Sr1.Fields("Alignment").Value.ToString <> "" Then
                                    .Text5(Sk_LblIndex).TextAlign = Sk_Sr1.Fields("Alignment").Value
                                Else
                                    .Text5(Sk_LblIndex).TextAlign = 0
                                End If
                            Else
                                .Text5(Sk_LblIndex).TextAlign = 0
                            End If

                            ' An empty string is appended rather than skipping the row. This keeps
                            ' List4 item n-1 paired with Text5(n), and Sk_AcceptQCentrySno reads
                            ' the heading back by that position.
                            If Not IsDBNull(Sk_Sr1.Fields("Viewtext").Value) Then
                                If Sk_Sr1.Fields("Viewtext").Value.ToString <> "" Then
                                    .List4.Items.Add(Sk_Sr1.Fields("Viewtext").Value)
                                Else
                                    .List4.Items.Add("")
                                End If
                            Else
                                .List4.Items.Add("")
                            End If
                            Sk_LblIndex += 1

                        ' MTXT rows fill the Text24 array the same way the TXT case fills Text5,
                        ' with their Viewtext kept in List8 at the matching position.
                        Case "MTXT"
                            .Text24(Sk_TextIndex).Show()
                            .Text24(Sk_TextIndex).Parent = .Picture7
                            .Text24(Sk_TextIndex).Visible = True
                            .Text24(Sk_TextIndex).TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If Sk_Sr1.Fields("Designtext").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).Text = Sk_Sr1.Fields("Designtext").Value
                                Else
                                    .Text24(Sk_TextIndex).Text = ""
                                End If
                            Else
                                .Text24(Sk_TextIndex).Text = ""
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .Text24(Sk_TextIndex).Left = 0
                                End If
                            Else
                                .Text24(Sk_TextIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else

                                End If
                            Else
                                .Text24(Sk_TextIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .Text24(Sk_TextIndex).Height = 0
                                End If
                            Else
                                .Text24(Sk_TextIndex).Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .Text24(Sk_TextIndex).Width = 0
                                End If
                            Else
                                .Text24(Sk_TextIndex).Width = 0
                            End If

                            If Not IsDBNull(Sk_Sr1.Fields("TabIndex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .Text24(Sk_TextIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Viewtext").Value) Then
                                If Sk_Sr1.Fields("Viewtext").Value.ToString <> "" Then
                                    .List8.Items.Add(Sk_Sr1.Fields("Viewtext").Value)
                                Else
                                    .List8.Items.Add("")
                                End If
                            Else
                                .List8.Items.Add("")
                            End If
                            Sk_TextIndex += 1

                        ' LBL rows become Label5 captions. Labels get no tab stop and add nothing
                        ' to any list box, and Sk_AcceptQCentrySno saves no values for them.
                        Case "LBL"
                            .Label5(Sk_CmdIndex).Show()
                            .Label5(Sk_CmdIndex).Parent = .Picture7
                            .Label5(Sk_CmdIndex).Visible = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If Sk_Sr1.Fields("Designtext").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).Text = Sk_Sr1.Fields("Designtext").Value
                                Else
                                    .Label5(Sk_CmdIndex).Text = ""
                                End If
                            Else
                                .Label5(Sk_CmdIndex).Text = ""
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .Label5(Sk_CmdIndex).Left = 0
                                End If
                            Else
                                .Label5(Sk_CmdIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .Label5(Sk_CmdIndex).Top = 0
                                End If
                            Else
                                .Label5(Sk_CmdIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .Label5(Sk_CmdIndex).Height = 0
                                End If
                            Else
                                .Label5(Sk_CmdIndex).Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("TabIndex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .Label5(Sk_CmdIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .Label5(Sk_CmdIndex).Width = 0
                                End If
                            Else
                                .Label5(Sk_CmdIndex).Width = 0
                            End If

                            Sk_CmdIndex += 1
                        ' CMD rows become Command5 buttons. Unlike the other kinds, an empty or
                        ' null Designtext leaves the existing caption rather than clearing it, and
                        ' no list entry is recorded.
                        Case "CMD"
                            .Command5(Sk_MskIndex).Show()
                            .Command5(Sk_MskIndex).Parent = .Picture7
                            .Command5(Sk_MskIndex).Visible = True
                            .Command5(Sk_MskIndex).TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If Sk_Sr1.Fields("Designtext").Value.ToString <> "" Then
                                    .Command5(Sk_MskIndex).Text = Sk_Sr1.Fields("Designtext").Value
                                End If
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .Command5(Sk_MskIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .Command5(Sk_MskIndex).Left = 0
                                End If
                            Else
                                .Command5(Sk_MskIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .Command5(Sk_MskIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .Command5(Sk_MskIndex).Top = 0
                                End If
                            Else
                                .Command5(Sk_MskIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .Command5(Sk_MskIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .Command5(Sk_MskIndex).Height = 0
                                End If
                            Else
                                .Command5(Sk_MskIndex).Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If CStr(Sk_Sr1.Fields("Width").Value) <> "" Then
                                    .Command5(Sk_MskIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .Command5(Sk_MskIndex).Width = 0
                                End If
                            Else
                                .Command5(Sk_MskIndex).Width = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("TabIndex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .Command5(Sk_MskIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If
                            Sk_MskIndex += 1
                        ' MSK rows put Designtext into the Mask property rather than Text, so for
                        ' this kind the design data is the input pattern. Viewtext goes to List6.
                        Case "MSK"
                            .MaskEdBox2(Sk_MshIndex).Show()
                            .MaskEdBox2(Sk_MshIndex).Parent = .Picture7
                            .MaskEdBox2(Sk_MshIndex).Visible = True
                            .MaskEdBox2(Sk_MshIndex).TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If Sk_Sr1.Fields("Designtext").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).Mask = Sk_Sr1.Fields("Designtext").Value
                                Else
                                    .MaskEdBox2(Sk_MshIndex).Mask = ""
                                End If
                            Else
                                .MaskEdBox2(Sk_MshIndex).Mask = ""
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .MaskEdBox2(Sk_MshIndex).Left = 0
                                End If
                            Else
                                .MaskEdBox2(Sk_MshIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .MaskEdBox2(Sk_MshIndex).Top = 0
                                End If
                            Else
                                .MaskEdBox2(Sk_MshIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If CStr(Sk_Sr1.Fields("Height").Value) <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .MaskEdBox2(Sk_MshIndex).Height = 0
                                End If
                            Else
                                .MaskEdBox2(Sk_MshIndex).Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .MaskEdBox2(Sk_MshIndex).Width = 0
                                End If
                            Else
                                .MaskEdBox2(Sk_MshIndex).Width = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Viewtext").Value) Then
                                If Sk_Sr1.Fields("Viewtext").Value.ToString <> "" Then
                                    .List6.Items.Add(Sk_Sr1.Fields("Viewtext").Value)
                                Else
                                    .List6.Items.Add("")
                                End If
                            Else
                                .List6.Items.Add("")
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("TabIndex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_MshIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If
                            Sk_MshIndex += 1
                        ' CMB rows fill Combo2 and append to four parallel lists: List1 gets
                        ' CmbTable, List2 CmbViewFld, List3 CmbLinkFld and List5 the heading.
                        ' Sk_GetCmbFieldList later reads the first three back for one combo by its
                        ' index.
                        Case "CMB"
                            .Combo2(Sk_CmbIndex).Show()
                            .Combo2(Sk_CmbIndex).Parent = .Picture7
                            .Combo2(Sk_CmbIndex).Visible = True
                            .Combo2(Sk_CmbIndex).TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Designtext").Value) Then
                                If Sk_Sr1.Fields("Designtext").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).Text = Sk_Sr1.Fields("Designtext").Value
                                Else
                                    .Combo2(Sk_CmbIndex).Text = ""
                                End If
                            Else
                                .Combo2(Sk_CmbIndex).Text = ""
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If Sk_Sr1.Fields("Left").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .Combo2(Sk_CmbIndex).Left = 0
                                End If
                            Else
                                .Combo2(Sk_CmbIndex).Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .Combo2(Sk_CmbIndex).Top = 0
                                End If
                            Else
                                .Combo2(Sk_CmbIndex).Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .Combo2(Sk_CmbIndex).Height = 0
                                End If
                            Else
                                .Combo2(Sk_CmbIndex).Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .Combo2(Sk_CmbIndex).Width = 0
                                End If
                            Else
                                .Combo2(Sk_CmbIndex).Width = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("CmbTable").Value) Then
                                If Sk_Sr1.Fields("CmbTable").Value.ToString <> "" Then
                                    .List1.Items.Add(Sk_Sr1.Fields("CmbTable").Value)
                                Else
                                    .List1.Items.Add("")
                                End If
                            Else
                                .List1.Items.Add("")
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("CmbViewFld").Value) Then
                                If Sk_Sr1.Fields("CmbViewFld").Value.ToString <> "" Then
                                    .List2.Items.Add(Sk_Sr1.Fields("CmbViewFld").Value)
                                Else
                                    .List2.Items.Add("")
                                End If
                            Else
                                .List2.Items.Add("")
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("CmbLinkFld").Value) Then
                                If Sk_Sr1.Fields("CmbLinkFld").Value.ToString <> "" Then
                                    .List3.Items.Add(Sk_Sr1.Fields("CmbLinkFld").Value)
                                Else
                                    .List3.Items.Add("")
                                End If
                            Else
                                .List3.Items.Add("")
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Viewtext").Value) Then
                                If CStr(Sk_Sr1.Fields("Viewtext").Value) <> "" Then
                                    .List5.Items.Add(Sk_Sr1.Fields("Viewtext").Value)
                                Else
                                    .List5.Items.Add("")
                                End If
                            Else
                                .List5.Items.Add("")
                            End If

                            If Not IsDBNull(Sk_Sr1.Fields("Tabindex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .Combo2(Sk_CmbIndex).TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                    .Combo2(Sk_CmbIndex).TabIndex = 0
                                End If
                            End If
                            Sk_CmbIndex += 1
                        ' Every MSH row configures the single MSHFlexGrid1 control rather than an
                        ' array element. A second MSH row resizes and refills the same grid, while
                        ' Sk_index still counts both rows.
                        Case "MSH"

                            .MSHFlexGrid1.Show()
                            .MSHFlexGrid1.Parent = .Picture7
                            .MSHFlexGrid1.Visible = True
                            .MSHFlexGrid1.TabStop = True
                            If Not IsDBNull(Sk_Sr1.Fields("Left").Value) Then
                                If CStr(Sk_Sr1.Fields("Left").Value) <> "" Then
                                    .MSHFlexGrid1.Left = Sk_Sr1.Fields("Left").Value
                                Else
                                    .MSHFlexGrid1.Left = 0
                                End If
                            Else
                                .MSHFlexGrid1.Left = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Top").Value) Then
                                If Sk_Sr1.Fields("Top").Value.ToString <> "" Then
                                    .MSHFlexGrid1.Top = Sk_Sr1.Fields("Top").Value
                                Else
                                    .MSHFlexGrid1.Top = 0
                                End If
                            Else
                                .MSHFlexGrid1.Top = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Height").Value) Then
                                If Sk_Sr1.Fields("Height").Value.ToString <> "" Then
                                    .MSHFlexGrid1.Height = Sk_Sr1.Fields("Height").Value
                                Else
                                    .MSHFlexGrid1.Height = 0
                                End If
                            Else
                                .MSHFlexGrid1.Height = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Width").Value) Then
                                If Sk_Sr1.Fields("Width").Value.ToString <> "" Then
                                    .MSHFlexGrid1.Width = Sk_Sr1.Fields("Width").Value
                                Else
                                    .MSHFlexGrid1.Width = 0
                                End If
                            Else
                                .MSHFlexGrid1.Width = 0
                            End If
                            ' Cols and Rows are set first, so the fixed column and row counts that
                            ' follow are applied to a grid that already has its final size.
                            If Not IsDBNull(Sk_Sr1.Fields("Cols").Value) Then
                                If Sk_Sr1.Fields("Cols").Value.ToString <> "" Then
                                    .MSHFlexGrid1.Cols = Sk_Sr1.Fields("Cols").Value
                                Else
                                    .MSHFlexGrid1.Cols = 0
                                End If
                            Else
                                .MSHFlexGrid1.Cols = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Rows").Value) Then
                                If Sk_Sr1.Fields("Rows").Value.ToString <> "" Then
                                    .MSHFlexGrid1.Rows = Sk_Sr1.Fields("Rows").Value
                                Else
                                    .MSHFlexGrid1.Rows = 0
                                End If
                            Else
                                .MSHFlexGrid1.Rows = 0
                            End If

                            If Not IsDBNull(Sk_Sr1.Fields("Fixedcols").Value) Then
                                If Sk_Sr1.Fields("Fixedcols").Value.ToString <> "" Then
                                    .MSHFlexGrid1.FixedCols = Sk_Sr1.Fields("Fixedcols").Value
                                Else
                                    .MSHFlexGrid1.FixedCols = 0
                                End If
                            Else
                                .MSHFlexGrid1.FixedCols = 0
                            End If

                            If Not IsDBNull(Sk_Sr1.Fields("Fixedrows").Value) Then
                                If Sk_Sr1.Fields("Fixedrows").Value.ToString <> "" Then
                                    .MSHFlexGrid1.FixedRows = Sk_Sr1.Fields("Fixedrows").Value
                                Else
                                    .MSHFlexGrid1.FixedRows = 0
                                End If
                            Else
                                .MSHFlexGrid1.FixedRows = 0
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Viewtext").Value) Then
                                If Sk_Sr1.Fields("Viewtext").Value.ToString <> "" Then
                                    .List7.Items.Add(Sk_Sr1.Fields("Viewtext").Value)
                                Else
                                    .List7.Items.Add("")
                                End If
                            Else
                                .List7.Items.Add("")
                            End If
                            If Not IsDBNull(Sk_Sr1.Fields("Tabindex").Value) Then
                                If Sk_Sr1.Fields("TabIndex").Value.ToString <> "" Then
                                    .MSHFlexGrid1.TabIndex = Sk_Sr1.Fields("Tabindex").Value
                                End If
                            End If

                            ' Gridno links this MSH row to its seed cells in QCMastergriddata. A
                            ' null Gridno becomes 0 and so selects seed rows whose Val(Gridno) is
                            ' 0.
                            If Not IsDBNull(Sk_Sr1.Fields("Gridno").Value) Then
                                Sk_Incr = Sk_Sr1.Fields("Gridno").Value
                            Else
                                Sk_Incr = 0
                            End If
                            ' Both keys pass through Val on the database side, so the stored Sno
                            ' and Gridno are matched by numeric value against quoted text.
                            Sk_Strsql1 = "Select * From QCMastergriddata Where Val(Sno) = '" & Replace(.Text7.Text, "'", "''") & "' And Val(Gridno) = '" & Sk_Incr & "'"
                            Sk_Sr.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            ' Each QCMastergriddata row seeds one cell. Grow and Gcol address the
                            ' cell, Gtext becomes its text, and Gwidth sets the width of that
                            ' whole column. When several seed rows share a column, the last one
                            ' read decides the width.
                            Do While Not Sk_Sr.EOF
                                If Not IsDBNull(Sk_Sr.Fields("Grow").Value) Then
                                    Sk_Gridrow = Sk_Sr.Fields("Grow").Value
                                Else
                                    Sk_Gridrow = 0
                                End If
                                If Not IsDBNull(Sk_Sr.Fields("Gcol").Value) Then
                                    Sk_Gridcol = Sk_Sr.Fields("Gcol").Value
                                Else
                                    Sk_Gridcol = 0
                                End If
                                If Not IsDBNull(Sk_Sr.Fields("Gtext").Value) Then
                                    If Sk_Sr.Fields("Gtext").Value.ToString <> "" Then
                                        ' A missing Grow or Gcol defaults to 0, which addresses
                                        ' the top-left heading cell.
                                        .MSHFlexGrid1.set_TextMatrix(Sk_Gridrow, Sk_Gridcol, Sk_Sr.Fields("Gtext").Value)
                                    Else
                                        .MSHFlexGrid1.set_TextMatrix(Sk_Gridrow, Sk_Gridcol, "")
                                    End If
                                Else
                                    .MSHFlexGrid1.set_TextMatrix(Sk_Gridrow, Sk_Gridcol, "")
                                End If

                                If Not IsDBNull(Sk_Sr.Fields("Gwidth").Value) Then
                                    ' A width that Val reads as zero or less, or a null width,
                                    ' sets the column width to 0, so the column takes no space.
                                    ' For example, Gwidth 1500 gives that column width 1500, while
                                    ' Gwidth abc gives 0.
                                    If Val(Sk_Sr.Fields("GWidth").Value) > 0 Then
                                        .MSHFlexGrid1.set_ColWidth(Sk_Gridcol, Sk_Sr.Fields("Gwidth").Value)
                                    Else
                                        .MSHFlexGrid1.set_ColWidth(Sk_Gridcol, 0)
                                    End If
                                Else
                                    .MSHFlexGrid1.set_ColWidth(Sk_Gridcol, 0)
                                End If
                                Sk_Sr.MoveNext()
                            Loop

                            If Not Sk_Sr Is Nothing Then
                                Sk_Sr.Close()
                            End If
                            .MSHFlexGrid1.Visible = True
                            ' Sk_index rises once per MSH row, so Text15 ends as the number of MSH
                            ' rows plus one even though they share one grid. Sk_EmptyCustomCtrl
                            ' and Sk_AcceptQCentrySno repeat their grid work that many times.
                            Sk_index += 1
                    End Select
                    Sk_Sr1.MoveNext()
                Loop
                ' The counters are written back only when QCmasterdetail had rows. With no rows
                ' every counter text box keeps the 1 set above, so all later loops run zero times.
                .Text18.Text = Sk_TextIndex
                .Text9.Text = Sk_LblIndex
                .Text10.Text = Sk_CmdIndex
                .Text11.Text = Sk_CmbIndex
                .Text12.Text = Sk_MskIndex
                .Text14.Text = Sk_MshIndex
                .Text15.Text = Sk_index
            End If
            ' Sk_Sr1 is closed whether or not any layout rows were found.
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If
            ' Sk_EmptyCustomCtrl now blanks the text of the Text5, Text24, Combo2 and MaskEdBox2
            ' controls, keeping masks, and clears the non-fixed grid cells. Designtext assigned to
            ' those boxes above, and seed text in non-fixed cells, is not left as their content.
            ' Labels, buttons and grid heading cells keep theirs.
            Call Sk_EmptyCustomCtrl(Sk_FrmPartyQCEntry)

        End With
        Sk_Gridno = 0
        Sk_TextIndex = 0
        Sk_LblIndex = 0
        Sk_CmbIndex = 0
        Sk_CmdIndex = 0
        Sk_MskIndex = 0
        Sk_MshIndex = 0
        Sk_index = 0
        Sk_TypeOf = Nothing
        Sk_Sr = Nothing
        Sk_Sr1 = Nothing
        Sk_Rowcount = 0
        Sk_Strsql = Nothing
        Sk_Strsql1 = Nothing
        Sk_Strsql2 = Nothing
        Sk_Gridrow = 0
        Sk_Gridcol = 0
    End Sub
    ''' <summary>
    ''' Returns P_No unchanged when no row of table P_Tbable has P_NoFld equal to it. Otherwise it
    ''' builds the next number in the same series. The series prefix is the first P_Size characters
    ''' of P_No, and the number is read from character P_Size+1 onward. For example, with P_No QC12
    ''' and P_Size 2 the prefix is QC and suffixes start at position 3.
    ''' </summary>
    Public Function Sk_NewQCEntrySno(ByRef P_No As Object, ByRef P_NoFld As Object, ByRef P_Tbable As Object, Optional ByRef P_Size As Integer = 0) As Object
        On Error Resume Next
        Dim Sk_Starno As Integer, Sk_Incr As Integer
        Dim Sk_Criteria As String = String.Empty
        Dim Sk_Srno As String = String.Empty
        Dim Sk_Pno As Integer
        Dim Sk_Strsql As String = String.Empty
        Dim Sk_Strsql1 As String = String.Empty
        Dim Sk_Sr1 As New ADODB.Recordset
        ' Table and field names are pasted into the SQL exactly as given, so callers must pass
        ' real identifiers. Only the compared value has its quotes doubled.
        Sk_Strsql = "Select * From " & P_Tbable & " Where " & P_NoFld & " = '" & Replace(CStr(P_No), "'", "''") & "'"
        Sk_Sr1.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Sk_Pno = Sk_Sr1.RecordCount
        If Sk_Pno > 0 Then
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If
            ' With the default P_Size of 0 the prefix is empty and the Like pattern is just %, so
            ' every row is considered. Mid then starts at character 1, and stored keys 5 and 8
            ' yield 9.
            Sk_Srno = Left(P_No, P_Size)
            Sk_Criteria = Sk_Srno & "%"
            Sk_Incr = P_Size + 1
            ' The maximum is taken over Val of everything after the prefix, for all rows whose key
            ' starts with the prefix. With QC3, QC12 and QC9 stored, the maximum is 12 and the
            ' result becomes QC13.
            Sk_Strsql1 = "Select Max(Val(Mid(" & P_NoFld & "," & Sk_Incr & "))) from " & P_Tbable & " Where " & P_NoFld & " Like '" & Replace(Sk_Criteria, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If Sk_Sr1.Fields(0).Value <> "" Then
                Sk_Starno = Sk_Sr1.Fields(0).Value
            End If
            ' If no usable maximum came back, Sk_Starno is still 0 and the series restarts at 1,
            ' giving for example QC1.
            If Val(Sk_Starno) = 0 Then
                Sk_Starno = 1
            Else
                Sk_Starno = Sk_Starno + 1
            End If
            ' The prefix and the incremented number are joined without padding, so QC9 is followed
            ' by QC10 and the keys do not sort as text in numeric order.
            Sk_NewQCEntrySno = Sk_Srno & Sk_Starno
        Else
            Sk_NewQCEntrySno = P_No
        End If
        If Not Sk_Sr1 Is Nothing Then
            Sk_Sr1.Close()
        End If
        Sk_Starno = Nothing
        Sk_Incr = Nothing
        Sk_Criteria = Nothing
        Sk_Srno = Nothing
        Sk_Pno = Nothing
        Sk_Sr1 = Nothing
        Sk_Strsql1 = Nothing
        Sk_Strsql = Nothing
    End Function
    ''' <summary>
    ''' Accepts P_Refno only when it starts with the Text3 prefix, compared without regard to case,
    ''' and continues with at least one character, all of them digits. With prefix QC, qc105 passes,
    ''' QC fails for having no number and QC1A fails on the A. It reads the default
    ''' Sk_FrmPartyQCEntry instance, not a form passed in.
    ''' </summary>
    Public Function SK_QCEntrySnoValidate(ByRef P_Refno As Object) As Boolean
        On Error Resume Next
        Dim sk_dummypan As String = String.Empty
        Dim Sk_i, Sk_Tlen, Sk_Llen As Integer
        Dim Sk_Len As Integer
        Dim Sk_Query As String = String.Empty
        Dim Sk_Retpart As String = String.Empty
        Dim Sk_Rno As Integer
        Dim Sk_Tmpstr As String = String.Empty

        Dim Sk_FrmQCEntry As Sk_FrmPartyQCEntry = Sk_FrmPartyQCEntry
        ' The result starts True and is only turned False just before an early exit. Reaching the
        ' end therefore means every check passed.
        SK_QCEntrySnoValidate = True

        Sk_Len = Sk_FrmQCEntry.Text3.Text.Trim.Length
        Sk_Tmpstr = Left(P_Refno, Sk_Len)

        ' Both sides are upper-cased before comparing, so the prefix match ignores case.
        If Sk_Tmpstr.ToString.ToUpper <> Sk_FrmQCEntry.Text3.Text.ToUpper Then
            SK_QCEntrySnoValidate = False
            Exit Function
        End If


        ' The tail length is the trimmed length of P_Refno minus the trimmed prefix length. For
        ' QC105 with prefix QC, the last 3 characters, 105, are checked.
        Sk_Tlen = P_Refno.ToString.Trim.Length
        Sk_Llen = Sk_Tlen - Sk_Len
        Sk_Retpart = Right(P_Refno, Sk_Llen)
        Sk_Rno = Sk_Retpart.Trim.Length
        If Sk_Rno = 0 Then
            SK_QCEntrySnoValidate = False
            Exit Function
        Else
            ' Each tail character is looked up in the digit string. InStr returns 0 for anything
            ' else, including a space, sign or point, and the first such character ends the
            ' function with False.
            Sk_Query = "0123456789"
            For Sk_i = 1 To Sk_Rno
                sk_dummypan = Mid(Sk_Retpart, Sk_i, 1)
                If InStr(Sk_Query, sk_dummypan) = 0 Then
                    SK_QCEntrySnoValidate = False
                    Exit Function
                End If
            Next
        End If

        Sk_FrmQCEntry = Nothing
        sk_dummypan = Nothing
        Sk_i = Nothing
        Sk_Tlen = Nothing
        Sk_Llen = Nothing
        Sk_Len = Nothing
        Sk_Query = Nothing
        Sk_Retpart = Nothing
        Sk_Rno = Nothing
        Sk_Tmpstr = Nothing
    End Function
    ''' <summary>
    ''' Handles navigation keys for the serial-number box. PageUp steps to the previous QCentry
    ''' number in the Text3 series, PageDown to the next, and Insert drops an untyped current row
    ''' and proposes a new number. The series query has no Order By, so previous and next follow the
    ''' order in which the provider returns the series rows.
    ''' </summary>
    Public Function SK_PrevQCEntrySNo(ByRef KeyCode)
        On Error Resume Next
        Dim Sk_Slno As Integer
        Dim Sk_Rcount As Integer
        Dim Sk_Strsql As String = String.Empty
        Dim Sk_Strsql1 As String = String.Empty
        Dim Sk_Strsql2 As String = String.Empty
        Dim Sk_Strsql5 As String = String.Empty
        Dim Sk_Rcount1 As Integer
        Dim Sk_Critearia As String = String.Empty
        Dim Sk_Sr1 As ADODB.Recordset
        With Sk_FrmPartyQCEntry
            Sk_Sr1 = New ADODB.Recordset
            ' The Like pattern keeps browsing inside the current prefix. Prefix QC gives QC%,
            ' which also matches any key that merely starts with QC.
            Sk_Critearia = .Text3.Text & "%"
            Select Case KeyCode
                Case Windows.Forms.Keys.PageUp
                    Cursor.Current = Cursors.WaitCursor
                    ' This first query only finds out whether the number in Text1 is already
                    ' stored. Sk_Rcount1 then decides between stepping from that row and jumping
                    ' to an end of the series.
                    Sk_Strsql1 = "Select * From QCentry Where Ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
                    Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Sk_Rcount1 = Sk_Sr1.RecordCount
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                    Sk_Strsql = "Select * From QCentry Where Sno Like '" & Replace(Sk_Critearia, "'", "''") & "'"
                    Sk_Sr1.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Sk_Rcount = Sk_Sr1.RecordCount
                    If Sk_Rcount > 0 Then
                        If Sk_Rcount1 > 0 Then
                            ' Scans forward to the row whose Sno equals the trimmed Text1, then
                            ' steps one row back and shows that row's number.
                            Do While Not Sk_Sr1.EOF
                                Sk_Slno = Sk_Sr1.Fields("Sno").Value
                                If Sk_Slno.ToString.Trim = .Text1.Text.Trim Then
                                    If Sk_Sr1.BOF Then
                                        .Text1.Text = Sk_Sr1.Fields("Sno").Value
                                        Exit Do
                                    Else
                                        Sk_Sr1.MovePrevious()
                                        .Text1.Text = Sk_Sr1.Fields("Sno").Value
                                        Exit Do
                                    End If
                                End If

                                Sk_Sr1.MoveNext()
                            Loop
                        Else
                            ' When Text1 holds a number that is not stored yet, PageUp jumps to
                            ' the last row of the series. From a new entry, the user therefore
                            ' reaches the last stored one.
                            Sk_Sr1.MoveLast()
                            .Text1.Text = Sk_Sr1.Fields("Sno").Value

                        End If
                    End If
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                    Cursor.Current = Cursors.Default
                Case Windows.Forms.Keys.PageDown
                    Cursor.Current = Cursors.WaitCursor

                    ' This is the same existence lookup as for PageUp, with the box text trimmed
                    ' on both sides before quoting.
                    Sk_Strsql2 = "Select * From QCentry Where Ltrim(rtrim(Sno)) = '" & Replace(LTrim(RTrim(.Text1.Text)), "'", "''") & "'"
                    Sk_Sr1.Open(Sk_Strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Sk_Rcount1 = Sk_Sr1.RecordCount
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                    Sk_Strsql5 = "Select * From QCentry Where Sno Like '" & Replace(Sk_Critearia, "'", "''") & "'"
                    Sk_Sr1.Open(Sk_Strsql5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Sk_Rcount = Sk_Sr1.RecordCount
                    If Sk_Rcount > 0 Then
                        If Sk_Rcount1 > 0 Then
                            Do While Not Sk_Sr1.EOF
                                Sk_Slno = Sk_Sr1.Fields("Sno").Value
                                If Sk_Slno.ToString.Trim = .Text1.Text.Trim Then
                                    If Sk_Sr1.EOF Then
                                        .Text1.Text = Sk_Sr1.Fields("Sno").Value
                                        Exit Do
                                    Else
                                        ' Steps one row past the matching number and shows the
                                        ' number found there.
                                        Sk_Sr1.MoveNext()
                                        .Text1.Text = Sk_Sr1.Fields("Sno").Value
                                        Exit Do
                                    End If
                                End If

                                Sk_Sr1.MoveNext()
                            Loop
                        Else
                            ' For a number that is not stored, PageDown starts at the first row of
                            ' the series instead.
                            Sk_Sr1.MoveFirst()
                            .Text1.Text = Sk_Sr1.Fields("Sno").Value

                        End If
                    End If
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                    Cursor.Current = Cursors.Default
                ' Insert first lets SK_CheckQCEntSno delete the current row if it has no QC type.
                ' It then replaces Text1 with a freshly generated number, the same way
                ' Sk_PrepareQCEntryForm does.
                Case Windows.Forms.Keys.Insert
                    Cursor.Current = Cursors.WaitCursor
                    Call SK_CheckQCEntSno(.Text1)
                    .Text1.Text = SK_NewMultiSeriesNo(.Text3.Text, "Sno", "QCEntry", G_Con, .MaskEdBox1.Text, "Sdate", 0)
                    Cursor.Current = Cursors.Default
            End Select

        End With

        Sk_Slno = 0
        Sk_Rcount = 0
        Sk_Rcount1 = 0
        Sk_Critearia = Nothing
        Sk_Sr1 = Nothing
        Sk_Strsql = Nothing
        Sk_Strsql1 = Nothing
        Sk_Strsql2 = Nothing
        Sk_Strsql5 = Nothing
    End Function

    ''' <summary>
    ''' Reserves a serial number by adding a QCentry row that holds only Sno, when no row with
    ''' exactly that Sno exists. A blank or all-space box writes nothing, and an existing row is
    ''' left untouched.
    ''' </summary>
    Public Function SK_SaveQCEntrySno(ByRef P_Nbox As Windows.Forms.TextBox)
        On Error Resume Next
        Dim Sk_Rcount As Integer
        Dim Sk_Strsql As String = String.Empty
        Dim Sk_Sr As ADODB.Recordset
        If P_Nbox.Text.Trim <> "" Then
            Sk_Sr = New ADODB.Recordset
            ' Sno is matched and stored exactly as typed, surrounding spaces included. The
            ' pessimistic lock lets AddNew and Update write through this recordset.
            Sk_Strsql = "Select * From QCentry Where Sno = '" & Replace(P_Nbox.Text, "'", "''") & "'"
            Sk_Sr.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Sk_Rcount = Sk_Sr.RecordCount
            If Sk_Rcount = 0 Then
                Sk_Sr.AddNew()
                Sk_Sr.Fields("Sno").Value = P_Nbox.Text
                Sk_Sr.Update()
            End If

            If Not Sk_Sr Is Nothing Then
                Sk_Sr.Close()
            End If

        End If
        Sk_Rcount = Nothing
        Sk_Strsql = Nothing
        Sk_Sr = Nothing
    End Function

    ''' <summary>
    ''' Deletes the QCentry row for the number in the box when that row has no QC type: null, empty
    ''' or zero. A row reserved by SK_SaveQCEntrySno, with only Sno filled in by this code, is in
    ''' that state. Rows with a type, and numbers with no row, are left alone. Only the header row
    ''' is removed; QCEntryDetail and QCEntryGriddetail rows are not touched.
    ''' </summary>
    Public Function SK_CheckQCEntSno(ByRef P_Nbox As Windows.Forms.TextBox)
        On Error Resume Next
        Dim Sk_Strsql1 As String = String.Empty
        Dim Sk_Rcount1 As Integer
        Dim Sk_Type As Integer
        Dim Sk_code As String = String.Empty
        Sk_code = P_Nbox.Text
        Dim Sk_Sr1 As New ADODB.Recordset
        Sk_Strsql1 = "Select * From QCentry Where Sno = '" & Replace(Sk_code, "'", "''") & "'"
        Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Sk_Rcount1 = Sk_Sr1.RecordCount
        If Sk_Rcount1 > 0 Then
            If Not IsDBNull(Sk_Sr1.Fields("QCType").Value) Then
                If Sk_Sr1.Fields("QCType").Value.ToString <> "" Then
                    Sk_Type = Sk_Sr1.Fields("QCType").Value
                Else
                    Sk_Type = 0
                End If
            Else
                Sk_Type = 0
            End If
            ' Null, empty and zero types were all mapped to 0 above, so this one test covers all
            ' three cases.
            If Val(Sk_Type) = 0 Then
                Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
        End If
        If Not Sk_Sr1 Is Nothing Then
            Sk_Sr1.Close()
        End If
        Sk_Type = Nothing
        Sk_Rcount1 = Nothing
        Sk_code = Nothing
        Sk_Strsql1 = Nothing
        Sk_Sr1 = Nothing
    End Function

    ''' <summary>
    ''' Saves the entry on screen. It checks that type, serial number and party code are filled,
    ''' replaces all detail and grid rows for the serial number, then adds or updates the QCEntry
    ''' header. P_Type 0, the default, is the normal save path, where a new entry moves on to a
    ''' fresh number afterwards. Any other value only offers the print preview after saving.
    ''' </summary>
    Public Function Sk_AcceptQCentrySno(Optional ByRef P_Type As Integer = 0)
        On Error Resume Next
        Dim Sk_Pointer As MsgBoxResult
        Dim Sk_Index As Integer, Sk_Index1 As Integer, Sk_Index2 As Integer, Sk_Rcount As Integer
        Dim Sk_GridRow As Integer, Sk_GridCol As Integer
        Dim Sk_Strsql, Sk_Strsql2 As String
        Dim Sk_Strsql3, Sk_Strsql4 As String
        Dim Sk_Strsql1, Sk_Strsql5 As String
        Dim Sk_Sr1 As ADODB.Recordset
        Sk_Strsql = String.Empty
        Sk_Strsql2 = String.Empty
        Sk_Strsql3 = String.Empty
        Sk_Strsql4 = String.Empty
        Sk_Strsql1 = String.Empty
        Sk_Strsql5 = String.Empty
        With Sk_FrmPartyQCEntry
            ' The checks run in order and stop at the first blank field, putting focus there.
            ' Nothing is written unless Text21, Text1 and Text2 are all non-empty.
            If .Text21.Text = "" Then
                MsgBox("Please Enter Q.C. Type ???", MsgBoxStyle.Information)
                .Text21.Focus()
            ElseIf .Text1.Text = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf .Text2.Text = "" Then
                MsgBox("Please Enter Reg. No. ???", MsgBoxStyle.Information)
                .Text2.Focus()
            Else
                Sk_Sr1 = New ADODB.Recordset
                ' Old rows are removed first so the inserts below fully replace what was stored.
                ' Grid detail goes before detail, the same order Sk_DeleteQCentrySno uses.
                Sk_Strsql3 = "Select * From QCEntryGriddetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
                Sk_Sr1.Open(Sk_Strsql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Sk_Rcount = Sk_Sr1.RecordCount
                If Sk_Rcount > 0 Then
                    ' Deletes the current row and moves on until EOF, so every row matched by the
                    ' trimmed serial number is removed.
                    Do While Not Sk_Sr1.EOF
                        Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
                        Sk_Sr1.MoveNext()
                    Loop
                End If
                If Not Sk_Sr1 Is Nothing Then
                    Sk_Sr1.Close()
                End If
                Sk_Strsql4 = "Select * From QCEntryDetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
                Sk_Sr1.Open(Sk_Strsql4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Sk_Rcount = Sk_Sr1.RecordCount
                If Sk_Rcount > 0 Then
                    Do While Not Sk_Sr1.EOF
                        Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
                        Sk_Sr1.MoveNext()
                    Loop
                End If
                If Not Sk_Sr1 Is Nothing Then
                    Sk_Sr1.Close()
                End If

                ' Text9 is one past the number of Text5 boxes. With three TXT controls Text9 holds
                ' 4, so this loop writes Indno 1 to 3. Each insert opens the whole table only to
                ' append one row, and closes it before the next pass reopens it.
                For Sk_Index = 1 To Val(.Text9.Text) - 1
                    Sk_Strsql5 = "Select * From QCEntryDetail"
                    Sk_Sr1.Open(Sk_Strsql5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sk_Sr1.AddNew()
                    Sk_Sr1.Fields("Sno").Value = .Text1.Text
                    Sk_Sr1.Fields("Type").Value = "TXT"
                    Sk_Sr1.Fields("Indno").Value = Sk_Index
                    ' The heading is looked up in List4 at position Sk_Index-1, the entry appended
                    ' for the same Text5 box. A blank list entry leaves Indheading unset, and an
                    ' empty box leaves IndValue unset.
                    If Not .List4.Items(Sk_Index - 1).ToString.Trim = "" Then
                        Sk_Sr1.Fields("Indheading").Value = VB6.GetItemData(.List4, Sk_Index - 1)
                    End If
                    If .Text5(Sk_Index).Text <> "" Then
                        Sk_Sr1.Fields("IndValue").Value = .Text5(Sk_Index).Text
                    End If
                    Sk_Sr1.Update()
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                Next

                ' MTXT headings and values are trimmed before storing, while the TXT values above
                ' are stored as typed.
                For Sk_Index = 1 To Val(.Text18.Text) - 1
                    Sk_Strsql = "Select * From QCEntryDetail"
                    Sk_Sr1.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sk_Sr1.AddNew()
                    Sk_Sr1.Fields("Sno").Value = .Text1.Text
                    Sk_Sr1.Fields("Type").Value = "MTXT"
                    Sk_Sr1.Fields("Indno").Value = Sk_Index
                    If Not .List8.Items(Sk_Index - 1).ToString.Trim = "" Then
                        Sk_Sr1.Fields("Indheading").Value = VB6.GetItemData(.List8, Sk_Index - 1).ToString.Trim
                    End If
                    If Not .Text24(Sk_Index).Text.Trim = "" Then
                        Sk_Sr1.Fields("IndValue").Value = .Text24(Sk_Index).Text.Trim
                    End If
                    Sk_Sr1.Update()
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If

                Next


                ' Combo rows store the combo's visible text, with the heading taken as text from
                ' List5.
                For Sk_Index = 1 To Val(.Text11.Text) - 1
                    Sk_Strsql1 = "Select * From QCEntryDetail"
                    Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sk_Sr1.AddNew()
                    Sk_Sr1.Fields("Sno").Value = .Text1.Text
                    Sk_Sr1.Fields("Type").Value = "CMB"
                    Sk_Sr1.Fields("Indno").Value = Sk_Index
                    If Not .List5.Items(Sk_Index - 1).ToString.Trim = "" Then
                        Sk_Sr1.Fields("Indheading").Value = .List5.Items(Sk_Index - 1).ToString.Trim
                    End If
                    If .Combo2(Sk_Index).Text <> "" Then
                        Sk_Sr1.Fields("IndValue").Value = .Combo2(Sk_Index).Text
                    End If
                    Sk_Sr1.Update()
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If

                Next

                ' Masked values are stored only when IsDate accepts the box text, so a half-filled
                ' or non-date entry leaves IndValue empty. The saved Indno is the MaskEdBox2 index
                ' that Sk_GetQCentrySno uses to refill the box.
                For Sk_Index = 1 To Val(.Text14.Text) - 1
                    Sk_Strsql2 = "Select * From QCEntryDetail"
                    Sk_Sr1.Open(Sk_Strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sk_Sr1.AddNew()
                    Sk_Sr1.Fields("Sno").Value = .Text1.Text
                    Sk_Sr1.Fields("Type").Value = "MSK"
                    Sk_Sr1.Fields("Indno").Value = Sk_Index
                    If Not .List6.Items(Sk_Index - 1).ToString.Trim = "" Then
                        Sk_Sr1.Fields("Indheading").Value = .List6.Items(Sk_Index - 1).ToString.Trim
                    End If
                    If IsDate(.MaskEdBox2(Sk_Index).Text) Then
                        Sk_Sr1.Fields("IndValue").Value = .MaskEdBox2(Sk_Index).Text
                    End If
                    Sk_Sr1.Update()
                    If Not Sk_Sr1 Is Nothing Then
                        Sk_Sr1.Close()
                    End If
                Next

                ' For each counted grid, every non-fixed cell becomes one QCEntryGriddetail row,
                ' whether blank or not. A grid of 4 rows and 3 columns with one fixed row and one
                ' fixed column gives rows 1 to 3 times columns 1 to 2, which is six rows per pass.
                ' Each pass reads MSHFlexGrid1, so two MSH rows store the same cells twice, under
                ' Indno 1 and Indno 2.
                For Sk_Index = 1 To Val(.Text15.Text) - 1
                    Sk_GridRow = .MSHFlexGrid1.FixedRows
                    Sk_GridCol = .MSHFlexGrid1.FixedCols
                    For Sk_Index1 = Sk_GridRow To .MSHFlexGrid1.Rows - 1
                        For Sk_Index2 = Sk_GridCol To .MSHFlexGrid1.Cols - 1
                            Sk_Strsql1 = "Select * From QCEntryGriddetail"
                            Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            Sk_Sr1.AddNew()
                            Sk_Sr1.Fields("Sno").Value = .Text1.Text
                            ' Each cell row carries the grid heading from List7 and the grid's
                            ' Indno. Indrow and Indcol record the cell position that
                            ' Sk_GetQCentrySno writes back to.
                            If Not .List7.Items(Sk_Index - 1).ToString.Trim = "" Then
                                Sk_Sr1.Fields("Indheading").Value = .List7.Items(Sk_Index - 1).ToString.Trim
                            End If
                            Sk_Sr1.Fields("Indno").Value = Sk_Index
                            Sk_Sr1.Fields("Indrow").Value = Sk_Index1
                            Sk_Sr1.Fields("Indcol").Value = Sk_Index2
                            ' Row and column headings are copied from column 0 and row 0, whatever
                            ' the fixed counts are, so each stored cell can be read without the
                            ' grid layout.
                            Sk_Sr1.Fields("Indrowhead").Value = .MSHFlexGrid1.get_TextMatrix(Sk_Index1, 0)
                            Sk_Sr1.Fields("Indcolhead").Value = .MSHFlexGrid1.get_TextMatrix(0, Sk_Index2)
                            If .MSHFlexGrid1.get_TextMatrix(Sk_Index1, Sk_Index2) <> "" Then
                                Sk_Sr1.Fields("IndcellValue").Value = .MSHFlexGrid1.get_TextMatrix(Sk_Index1, Sk_Index2)
                            End If
                            Sk_Sr1.Update()
                            If Not Sk_Sr1 Is Nothing Then
                                Sk_Sr1.Close()
                            End If
                        Next
                    Next
                Next

                ' The header is looked up by trimmed Sno. With no match, a new row is added and
                ' given Sno; an existing row keeps its Sno and only has its other fields
                ' overwritten.
                Sk_Strsql2 = "Select * From QCEntry Where ltrim(rtrim(Sno)) = '" & Replace(LTrim(RTrim(.Text1.Text)), "'", "''") & "'"
                Sk_Sr1.Open(Sk_Strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Sk_Rcount = Sk_Sr1.RecordCount
                If Sk_Rcount = 0 Then
                    Sk_Sr1.AddNew()
                End If
                If Sk_Rcount = 0 Then
                    Sk_Sr1.Fields("Sno").Value = .Text1.Text
                End If
                ' An untouched date box reduces to just the two slashes once spaces are removed.
                ' That case is treated as no date, and Sdate is left as it was.
                If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                Else
                    Sk_Sr1.Fields("Sdate").Value = .MaskEdBox1.Text
                End If
                If .Text19.Text.Trim <> "" Then
                    Sk_Sr1.Fields("Pcode").Value = .Text2.Text.Trim
                End If
                ' QCtype stores Val of Text7, the numeric QCmaster key, which is the value
                ' SK_CheckQCEntSno later tests for zero.
                Sk_Sr1.Fields("Qctype").Value = Val(.Text7.Text)
                If Sk_Rcount = 0 Then
                    Sk_Sr1.Update()
                Else
                    Sk_Sr1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If Sk_Rcount = 0 Then
                    Sk_Sr1.Update()
                Else
                    Sk_Sr1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If Not Sk_Sr1 Is Nothing Then
                    Sk_Sr1.Close()
                End If

                ' Command2 reads &Accept when Sk_GetQCentrySno found no stored header, so only a
                ' first save offers the preview and then moves to a newly generated number with
                ' focus on Text19. Saving a stored entry, shown as &Modify, just returns focus to
                ' Text1.
                If P_Type = 0 Then
                    If .Command2.Text = "&Accept" Then
                        Sk_Pointer = MsgBox("Print Preview  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If Sk_Pointer = MsgBoxResult.Yes Then
                            If Not .Text8.Text.Trim = "" Then
                                Call SK_QCEntrySnoPrintPreview(.Text8.Text, .Text1.Text)
                            End If
                        End If
                        ' The next number is generated only after the preview prompt, so the
                        ' preview always uses the number that was just saved.
                        .Text1.Text = SK_NewMultiSeriesNo(.Text3.Text, "Sno", "QCEntry", G_Con, .MaskEdBox1.Text, "Sdate", 0)
                        .Text19.Focus()
                    Else
                        .Text1.Focus()
                    End If
                Else
                    ' For other P_Type values the preview is offered every time, and Text1 and
                    ' focus are left as they are.
                    Sk_Pointer = MsgBox("Print Preview  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If Sk_Pointer = MsgBoxResult.Yes Then
                        If Not .Text8.Text.Trim = "" Then
                            Call SK_QCEntrySnoPrintPreview(.Text8.Text, .Text1.Text)
                        End If

                    End If
                End If

            End If

        End With
        Sk_Pointer = Nothing
        Sk_Index = Nothing
        Sk_Index1 = Nothing
        Sk_Index2 = Nothing
        Sk_Rcount = Nothing
        Sk_GridRow = Nothing
        Sk_GridCol = Nothing
        Sk_Strsql = Nothing
        Sk_Strsql2 = Nothing
        Sk_Strsql3 = Nothing
        Sk_Strsql4 = Nothing
        Sk_Strsql1 = Nothing
        Sk_Strsql5 = Nothing

    End Function

    ''' <summary>
    ''' Removes everything stored under the trimmed Text1 number. QCEntryGriddetail rows go first,
    ''' then QCEntryDetail rows, then the QCEntry header, so child rows go before their header.
    ''' </summary>
    Public Sub Sk_DeleteQCentrySno(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_Strsld As String = String.Empty
        Dim Sk_Rcount As Integer
        Dim Sk_Strsql1, Sk_Strsql3, Sk_Strsql2 As String
        Sk_Strsql1 = String.Empty
        Sk_Strsql3 = String.Empty
        Sk_Strsql2 = String.Empty

        With Sk_FrmPartyQCEntry
            Dim Sk_Sr1 As New ADODB.Recordset
            Sk_Strsql3 = "Select * From QCEntryGriddetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                Do While Not Sk_Sr1.EOF
                    Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Sk_Sr1.MoveNext()
                Loop
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If

            ' Detail rows for TXT, MTXT, CMB and MSK all live in QCEntryDetail and are deleted
            ' together.
            Sk_Strsql2 = "Select * From QCEntryDetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                Do While Not Sk_Sr1.EOF
                    Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Sk_Sr1.MoveNext()
                Loop
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If

            Sk_Strsql1 = "Select * From QCEntry Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                ' Deletes the row the cursor sits on after opening, which is the first header
                ' matched.
                Sk_Sr1.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If
            ' Text1 is blanked and then set back to the same number. This changes its Text twice
            ' and so raises its text-changed notifications, letting any handler on the form react
            ' to the number whose rows are now gone.
            Sk_Strsld = .Text1.Text
            .Text1.Text = ""
            .Text1.Text = Sk_Strsld
            .Text1.Focus()
        End With
        Sk_Strsld = Nothing
        Sk_Rcount = Nothing
        Sk_Strsql1 = Nothing
        Sk_Strsql3 = Nothing
        Sk_Strsql2 = Nothing

    End Sub
    ''' <summary>
    ''' Loads the entry whose number is in Text1 into the controls built by Sk_GetQCTypedetail. It
    ''' sets Command2 to &amp;Modify when a header exists and to &amp;Accept when it does not. The
    ''' layout for the entry's type must already exist, because values are written into control
    ''' indices taken from Indno.
    ''' </summary>
    Public Sub Sk_GetQCentrySno(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_Type As String = String.Empty
        Dim Sk_Index As Integer, Sk_GridCol As Integer, Sk_Gridrow As Integer
        Dim Sk_Rcount As Integer
        Dim Sk_Strsq, Sk_Strsq1, Sk_Strsql As String
        Dim Sk_Sr1 As ADODB.Recordset

        Sk_Strsq = String.Empty
        Sk_Strsq1 = String.Empty
        Sk_Strsql = String.Empty

        With Sk_FrmPartyQCEntry

            ' Party fields, scroll positions and Check1 are reset and the inputs blanked first. A
            ' number with no stored rows then shows an empty form rather than the previous entry's
            ' values.
            .Text2.Text = ""
            .Text19.Text = ""
            .Text2.Text = ""
            .HScroll1.Value = 0
            .VScroll1.Value = 100
            .Check1.Checked = False
            .Command2.Text = "&Accept"
            Call Sk_EmptyCustomCtrl(Sk_FrmPartyQCEntry)

            Sk_Sr1 = New ADODB.Recordset
            ' Grid cells are restored first, then detail values, then the header. Each of the
            ' three reads is keyed by the trimmed Text1 and is independent of the others.
            Sk_Strsq = "Select * From QCEntryGriddetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsq, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                Do While Not Sk_Sr1.EOF
                    ' Sk_GridCol receives Indrow and Sk_Gridrow receives IndCol, and they are
                    ' passed in that order, so each value returns to the row and column it was
                    ' saved from. Indno is read, but every cell lands in MSHFlexGrid1.
                    Sk_Index = Sk_Sr1.Fields("Indno").Value
                    Sk_GridCol = Sk_Sr1.Fields("Indrow").Value
                    Sk_Gridrow = Sk_Sr1.Fields("IndCol").Value
                    If Not IsDBNull(Sk_Sr1.Fields("IndcellValue").Value) Then
                        If CStr(Sk_Sr1.Fields("IndcellValue").Value) <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(Sk_GridCol, Sk_Gridrow, Sk_Sr1.Fields("IndcellValue").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(Sk_GridCol, Sk_Gridrow, "")
                        End If
                    Else
                        .MSHFlexGrid1.set_TextMatrix(Sk_GridCol, Sk_Gridrow, "")
                    End If
                    Sk_Sr1.MoveNext()
                Loop
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If

            Sk_Strsq1 = "Select * From QCEntryDetail Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsq1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                Do While Not Sk_Sr1.EOF
                    If IsDBNull(Sk_Sr1.Fields("Type").Value) Then
                        Sk_Type = ""
                    Else
                        Sk_Type = Sk_Sr1.Fields("Type").Value
                    End If
                    ' Indno is the control index recorded on save, so Type TXT with Indno 2
                    ' refills Text5(2). Types without a case here are ignored.
                    Sk_Index = Sk_Sr1.Fields("Indno").Value

                    Select Case Sk_Type

                        Case "TXT"
                            If Not IsDBNull(Sk_Sr1.Fields("IndValue").Value) Then
                                If Sk_Sr1.Fields("IndValue").Value.ToString <> "" Then
                                    .Text5(Sk_Index).Text = Sk_Sr1.Fields("IndValue").Value
                                Else
                                    .Text5(Sk_Index).Text = ""
                                End If
                            Else
                                .Text5(Sk_Index).Text = ""
                            End If
                        Case "MTXT"
                            If Not IsDBNull(Sk_Sr1.Fields("IndValue").Value) Then
                                If Sk_Sr1.Fields("IndValue").Value.ToString <> "" Then
                                    .Text24(Sk_Index).Text = Sk_Sr1.Fields("IndValue").Value
                                Else
                                    .Text24(Sk_Index).Text = ""
                                End If
                            Else
                                .Text24(Sk_Index).Text = ""
                            End If
                        Case "CMB"
                            If Not IsDBNull(Sk_Sr1.Fields("IndValue").Value) Then
                                If Sk_Sr1.Fields("IndValue").Value.ToString <> "" Then
                                    .Combo2(Sk_Index).Text = Sk_Sr1.Fields("IndValue").Value
                                Else
                                    .Combo2(Sk_Index).Text = ""
                                End If
                            Else
                                .Combo2(Sk_Index).Text = ""
                            End If
                        Case "MSK"
                            If Not IsDBNull(Sk_Sr1.Fields("IndValue").Value) Then
                                If Sk_Sr1.Fields("IndValue").Value.ToString <> "" Then
                                    .MaskEdBox2(Sk_Index).Text = Sk_Sr1.Fields("IndValue").Value
                                Else
                                    .MaskEdBox2(Sk_Index).Text = ""
                                End If
                            Else
                                .MaskEdBox2(Sk_Index).Text = ""
                            End If
                    End Select

                    Sk_Sr1.MoveNext()
                Loop

            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If

            Sk_Strsql = "Select * From QCEntry Where ltrim(rtrim(Sno)) = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            Sk_Sr1.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Rcount = Sk_Sr1.RecordCount
            If Sk_Rcount > 0 Then
                If Not IsDBNull(Sk_Sr1.Fields("Sdate").Value) Then
                    If Sk_Sr1.Fields("Sdate").Value.ToString <> "" Then
                        ' The stored date is converted with CDate and reformatted as day, month
                        ' and four-digit year to match the form's date box.
                        .MaskEdBox1.Text = Format(CDate(Sk_Sr1.Fields("Sdate").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else
                    .MaskEdBox1.Text = ""
                End If
                If Not IsDBNull(Sk_Sr1.Fields("Pcode").Value) Then
                    ' Only a party code whose Val is positive is shown. A code of 0, a blank code
                    ' or a non-numeric code leaves Text2 empty, and the name lookup below is then
                    ' skipped.
                    If Val(Sk_Sr1.Fields("Pcode").Value.ToString) > 0 Then
                        .Text2.Text = Sk_Sr1.Fields("Pcode").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    .Text2.Text = ""
                End If
                If Val(.Text2.Text) > 0 Then
                    ' SK_CodeStr is given the Pname and Pcode columns, the numeric code and the
                    ' Party table. Its result fills the party name box Text19.
                    .Text19.Text = SK_CodeStr("Pname", "Pcode", Val(.Text2.Text), "Party", G_Con)
                End If

                ' &Modify marks a stored entry. Sk_AcceptQCentrySno compares the caption with
                ' &Accept and so treats a later save as an update.
                .Command2.Text = "&Modify"
            Else
                .Command2.Text = "&Accept"
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If

        End With
        Sk_Type = Nothing
        Sk_Index = Nothing
        Sk_GridCol = Nothing
        Sk_Gridrow = Nothing
        Sk_Rcount = Nothing
        Sk_Strsq = Nothing
        Sk_Strsq1 = Nothing
        Sk_Strsql = Nothing
        Sk_Sr1 = Nothing
    End Sub
    ''' <summary>
    ''' Blanks the values of the dynamic controls but keeps the controls themselves, their layout
    ''' and their masks. Each loop runs from 1 to its counter minus one, so the index 0 controls are
    ''' never touched.
    ''' </summary>
    Sub Sk_EmptyCustomCtrl(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_index As Integer, Sk_GridRow As Integer, Sk_GridCol As Integer
        Dim Sk_PropertyValue As Object
        Dim Sk_Index1 As Integer, Sk_Index2 As Integer
        With Sk_FrmPartyQCEntry
            ' Text9 bounds the Text5 boxes, Text18 the Text24 boxes, Text11 Combo2 and Text14
            ' MaskEdBox2. Label5 and Command5 are not cleared and keep their captions.
            For Sk_index = 1 To Val(.Text9.Text) - 1
                .Text5(Sk_index).Text = ""
            Next
            For Sk_index = 1 To Val(.Text18.Text) - 1
                .Text24(Sk_index).Text = ""
            Next

            For Sk_index = 1 To Val(.Text11.Text) - 1
                .Combo2(Sk_index).Text = ""
            Next

            For Sk_index = 1 To Val(.Text14.Text) - 1
                ' The mask is lifted, the text cleared and the mask restored. The empty text is
                ' therefore assigned while no mask is in force, and the box ends with its original
                ' pattern.
                Sk_PropertyValue = .MaskEdBox2(Sk_index).Mask
                .MaskEdBox2(Sk_index).Mask = ""
                .MaskEdBox2(Sk_index).Text = ""
                .MaskEdBox2(Sk_index).Mask = Sk_PropertyValue
            Next

            ' Only cells from the fixed row and column counts onward are cleared, so heading cells
            ' survive. The outer loop repeats this once per counted grid row.
            For Sk_index = 1 To Val(.Text15.Text) - 1
                Sk_GridRow = .MSHFlexGrid1.FixedRows
                Sk_GridCol = .MSHFlexGrid1.FixedCols
                For Sk_Index1 = Sk_GridRow To .MSHFlexGrid1.Rows - 1
                    For Sk_Index2 = Sk_GridCol To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.set_TextMatrix(Sk_Index1, Sk_Index2, "")
                    Next
                Next

            Next
        End With
        Sk_index = Nothing
        Sk_GridRow = Nothing
        Sk_GridCol = Nothing
        Sk_PropertyValue = Nothing
        Sk_Index1 = Nothing
        Sk_Index2 = Nothing
    End Sub
    ''' <summary>
    ''' Passes every dynamic control from index 1 up to its counter minus one to Unload, then
    ''' empties all eight parallel list boxes. Sk_GetQCTypedetail can then build a new type's layout
    ''' starting from index 1 and list position 0. The counters are read as they are, so this must
    ''' run before they are reset.
    ''' </summary>
    Sub Sk_ClearAllCustomCtrl(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        Dim Sk_index As Integer
        With Sk_FrmPartyQCEntry

            For Sk_index = 1 To Val(.Text9.Text) - 1
                Call Unload(.Text5(Sk_index))
            Next
            For Sk_index = 1 To Val(.Text18.Text) - 1
                Call Unload(.Text24(Sk_index))
            Next

            ' Label5 and Command5 are bounded by Text10 and Text12, the counters that
            ' Sk_GetQCTypedetail fills from Sk_CmdIndex and Sk_MskIndex.
            For Sk_index = 1 To Val(.Text10.Text) - 1
                Call Unload(.Label5(Sk_index))
            Next

            For Sk_index = 1 To Val(.Text11.Text) - 1
                Call Unload(.Combo2(Sk_index))
            Next

            For Sk_index = 1 To Val(.Text12.Text) - 1
                Call Unload(.Command5(Sk_index))
            Next

            For Sk_index = 1 To Val(.Text14.Text) - 1
                Call Unload(.MaskEdBox2(Sk_index))
            Next

            For Sk_index = 1 To Val(.Text15.Text) - 1
                Call Unload(.MSHFlexGrid1)
            Next

            ' Sk_GetQCTypedetail only appends to these lists. Without emptying them, a new type's
            ' entries would follow the old type's, and position index-1 would point at the wrong
            ' control's data.
            .List1.Items.Clear()
            .List2.Items.Clear()
            .List3.Items.Clear()
            .List4.Items.Clear()
            .List5.Items.Clear()
            .List6.Items.Clear()
            .List7.Items.Clear()
            .List8.Items.Clear()
        End With
        Sk_index = Nothing
    End Sub
    ''' <summary>
    ''' Fills the ByRef P_StrFld, P_IntFld and P_Tbl with the view field, link field and table
    ''' recorded for combo P_Ind. It reads list position P_Ind-1 of List2, List3 and List1. Returns
    ''' False when any of the three is blank, so a caller can tell that combo has no complete lookup
    ''' definition.
    ''' </summary>
    Public Function Sk_GetCmbFieldList(ByRef P_Ind, ByRef P_StrFld, ByRef P_IntFld, ByRef P_Tbl) As Boolean
        On Error Resume Next
        With Sk_FrmPartyQCEntry
            Sk_GetCmbFieldList = True

            P_StrFld = .List2.Items(P_Ind - 1)
            P_IntFld = .List3.Items(P_Ind - 1)
            P_Tbl = .List1.Items(P_Ind - 1)
            If P_StrFld.ToString.Trim = "" Then
                Sk_GetCmbFieldList = False
            End If
            If P_IntFld.ToString.Trim = "" Then
                Sk_GetCmbFieldList = False
            End If
            If P_Tbl.ToString.Trim = "" Then
                Sk_GetCmbFieldList = False
            End If
        End With

    End Function
    ''' <summary>
    ''' Places the editing panel P_Container and its textbox P_Nbox over the grid's current cell and
    ''' loads that cell's text into the box. A grid with one row or fewer is left alone. Grid cell
    ''' measurements are in twips while the panel is sized in pixels, so each value passes through
    ''' the VB6 twips-and-pixels helpers.
    ''' </summary>
    Public Function SK_SetcursorQCentryGrid(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As Panel)
        On Error Resume Next
        Dim x, y As Integer
        Dim Sk_Indexrow, Sk_Indexcol As Integer
        If P_Tgt.Rows > 1 Then
            Sk_Indexcol = P_Tgt.Col
            Sk_Indexrow = P_Tgt.Row
            If P_Container.Visible = True Then
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
            End If

            ' The grid's current Row and Col become the cell being edited.
            y = Sk_Indexrow
            x = Sk_Indexcol
            P_Tgt.Row = y
            P_Tgt.Col = x
            P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
            ' At 96 DPI a pixel is 15 twips, so a cell 1200 twips wide gives an 80-pixel panel.
            ' Height is converted the same way from CellHeight.
            P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
            P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
            P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
            P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
            ' The textbox is inset 40 twips from the panel's left and 20 from its top, and made 80
            ' twips narrower and 40 shorter, leaving equal gaps on each side. For an 80-pixel
            ' panel, which is 1200 twips, the box is 1120 twips wide, about 75 pixels after
            ' rounding.
            P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
            ' The panel is made visible and the box focused only after both have their final
            ' bounds.
            P_Container.Visible = True
            P_Nbox.Visible = True
            P_Nbox.Focus()
        End If
        Sk_Indexrow = Nothing
        Sk_Indexcol = 0
        x = Nothing
        y = Nothing
    End Function
    ''' <summary>
    ''' Handles keys pressed in the grid's editing box. Before most moves, the box text is written
    ''' into cell (y, x). The key then chooses the target cell, and the panel and box are
    ''' repositioned with the same arithmetic as SK_SetcursorQCentryGrid. The box is finally
    ''' reloaded from the new cell and focused.
    ''' </summary>
    Public Function SK_MovetoQCentryGrid(ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As Panel)
        On Error Resume Next
        Dim Sk_ColCount As Integer
        Dim x, y As Integer
        Dim CancelDisplay As Boolean
        Select Case KeyCode
            ' Up and Left stop at index 1, so row 0 and column 0, which hold headings, are never
            ' entered. Down and Right stop at Rows-1 and Cols-1.
            Case Windows.Forms.Keys.Up
                If y > 1 Then
                    CancelDisplay = False
                    P_Container.Focus()
                    P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                    y = y - 1
                    P_Tgt.Row = y
                    P_Tgt.Col = x
                    P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                    P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                    P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                    P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                    P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                    P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                    P_Nbox.Focus()

                End If
            Case Windows.Forms.Keys.Down
                ' For Down, Sk_ColCount holds the row count, so the last reachable row is Rows-1.
                Sk_ColCount = P_Tgt.Rows
                If y < Sk_ColCount - 1 Then
                    CancelDisplay = False
                    P_Container.Focus()
                    P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                    y = y + 1
                    P_Tgt.Row = y
                    P_Tgt.Col = x
                    P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                    P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                    P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                    P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                    P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                    P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                    P_Nbox.Focus()
                End If
            Case Windows.Forms.Keys.Left

                Sk_ColCount = P_Tgt.Rows
                If x > 1 Then

                    CancelDisplay = False
                    P_Container.Focus()
                    P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                    x = x - 1
                    P_Tgt.Row = y
                    P_Tgt.Col = x
                    P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                    P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                    P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                    P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                    P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                    P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                    P_Nbox.Focus()

                End If
            Case Windows.Forms.Keys.Right
                Sk_ColCount = P_Tgt.Cols
                If x < Sk_ColCount - 1 Then
                    CancelDisplay = False
                    P_Container.Focus()
                    P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                    x = x + 1
                    P_Tgt.Row = y
                    P_Tgt.Col = x
                    P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                    P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                    P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                    P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                    P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                    P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                    P_Nbox.Focus()

                End If
            ' PageUp jumps to row 1 and PageDown to the last row, keeping the column. Home and End
            ' do the same for column 1 and column Cols-1, keeping the row. None of these four
            ' cases checks bounds first.
            Case Windows.Forms.Keys.PageUp
                CancelDisplay = False
                P_Container.Focus()
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                y = 1
                P_Tgt.Row = y
                P_Tgt.Col = x
                P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                P_Nbox.Focus()
            Case Windows.Forms.Keys.PageDown
                CancelDisplay = False
                P_Container.Focus()
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                y = P_Tgt.Rows - 1
                P_Tgt.Row = y
                P_Tgt.Col = x
                P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                P_Nbox.Focus()
            Case Windows.Forms.Keys.End
                CancelDisplay = False
                P_Container.Focus()
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                x = P_Tgt.Cols - 1
                P_Tgt.Row = y
                P_Tgt.Col = x
                P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                P_Nbox.Focus()
            Case Windows.Forms.Keys.Home
                CancelDisplay = False
                P_Container.Focus()
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                x = 1
                P_Tgt.Row = y
                P_Tgt.Col = x
                P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                P_Nbox.Focus()
            ' Return commits the cell and walks down the column. On the last row it moves to row 1
            ' of the next column, so entry runs column by column. With 4 rows and 3 columns,
            ' Return at row 3, column 1 goes to row 1, column 2. At row 3, column 2 the cell is
            ' committed and the box stays where it is.
            Case Windows.Forms.Keys.Return
                P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                Sk_ColCount = P_Tgt.Rows
                If y < Sk_ColCount - 1 Then
                    CancelDisplay = False
                    P_Container.Focus()
                    P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                    y = y + 1
                    P_Tgt.Row = y
                    P_Tgt.Col = x
                    P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                    P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                    P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                    P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                    P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                    P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                    P_Nbox.Focus()
                Else
                    Sk_ColCount = P_Tgt.Cols
                    If x < Sk_ColCount - 1 Then
                        CancelDisplay = False
                        P_Container.Focus()
                        P_Tgt.set_TextMatrix(y, x, P_Nbox.Text)
                        x = x + 1
                        y = 1
                        P_Tgt.Row = y
                        P_Tgt.Col = x
                        P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                        P_Container.Width = CInt(VB6.TwipsToPixelsX(P_Tgt.CellWidth))
                        P_Container.Top = CInt(VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.Top - 20))
                        P_Container.Left = CInt(VB6.TwipsToPixelsX(P_Tgt.CellLeft + P_Tgt.Left - 20))
                        P_Container.Height = CInt(VB6.TwipsToPixelsY(P_Tgt.CellHeight))
                        P_Nbox.SetBounds(CInt(VB6.TwipsToPixelsX(40)), CInt(VB6.TwipsToPixelsY(20)), CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80)), CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40)))
                        P_Nbox.Focus()
                    End If
                End If
            ' Escape reloads the box from the cell, discarding what was typed since the last
            ' commit, and leaves the panel where it is.
            Case Windows.Forms.Keys.Escape
                P_Container.Focus()
                P_Nbox.Text = P_Tgt.get_TextMatrix(y, x)
                P_Nbox.Focus()
        End Select
        Sk_ColCount = Nothing
        x = Nothing
        y = Nothing
        CancelDisplay = Nothing
    End Function
    ''' <summary>
    ''' Opens the report file P_RptName with the CRAXDDRT engine and points its tables, and the
    ''' tables of its Griddetail subreport, at ADO recordsets. These cover entry P_Refno and several
    ''' whole master tables, and the report is then shown in the viewer reached through Sk_FrmPath.
    ''' Tables are bound by position, so the report's main table order must stay QCentry,
    ''' QCentrydetail, Party, Groupaccount, district, QCentrygriddetail, Company. The subreport uses
    ''' the first six of these in the same order.
    ''' </summary>
    Public Function SK_QCEntrySnoPrintPreview(ByRef P_RptName, ByRef P_Refno)
        On Error Resume Next
        Dim Sk_Path, Sk_Temppath As String
        Dim Sk_PSizeIndex As Object, Sk_FrmPath As Object
        Dim Sk_Strsql4 As String, Sk_Strsto As String
        Dim Strsql2 As String = String.Empty
        Dim Sk_RName As String
        Dim Sk_FileSys As Object
        Dim Sk_Sr4 As ADODB.Recordset, SK_Sr3 As ADODB.Recordset
        Dim Sk_Sr5, SK_Sr51, Sk_Sr6 As ADODB.Recordset
        Dim Sk_Database As CRAXDDRT.ConnectionProperties
        Dim Sk_repTable1, Sk_repTable2, Sk_repTable3 As CRAXDDRT.DatabaseTable
        Dim Sk_repTable4, Sk_repTable5, Sk_repTable6 As CRAXDDRT.DatabaseTable
        Dim Sk_repTable7 As CRAXDDRT.DatabaseTable
        Dim Sk_SubRptTab1, Sk_SubRptTab2, Sk_SubRptTab3 As CRAXDDRT.DatabaseTable
        Dim Sk_SubRptTab4, Sk_SubRptTab5, Sk_SubRptTab6 As CRAXDDRT.DatabaseTable
        Dim Cryapp As New CRAXDDRT.Application
        Dim Sk_Rpt1 As CRAXDDRT.Report
        Dim Sk_SubRpt As CRAXDDRT.Report

        Dim Sk_Sr As ADODB.Recordset
        Dim Sk_Sr1 As ADODB.Recordset
        Dim Sk_Strsql6 As String = String.Empty
        Dim Sk_Strgodown1 As String = String.Empty
        Dim Sk_Strsql9 As String = String.Empty
        Dim Strsql4 As String = String.Empty
        Dim Strsql5 As String = String.Empty
        Dim Strsql1 As String = String.Empty
        Dim Strsql7, Strsql8 As String

        With Sk_FrmPath
            Sk_Sr4 = New ADODB.Recordset
            SK_Sr3 = New ADODB.Recordset
            Sk_Sr5 = New ADODB.Recordset
            SK_Sr51 = New ADODB.Recordset
            Sk_Sr = New ADODB.Recordset
            Sk_Sr1 = New ADODB.Recordset
            Sk_Sr6 = New ADODB.Recordset

            .Text = "Print Preview"
            Sk_Rpt1 = Nothing
            Sk_SubRpt = Nothing
            Sk_RName = P_RptName
            Sk_Rpt1 = Cryapp.OpenReport(Sk_RName, 1)
            ' The subreport is looked up by the name Griddetail, so the report file must contain a
            ' subreport with that name for the subreport tables to be bound.
            Sk_SubRpt = Sk_Rpt1.OpenSubreport("Griddetail")
            Sk_repTable1 = Sk_Rpt1.Database.Tables(1)
            Sk_repTable2 = Sk_Rpt1.Database.Tables(2)
            Sk_repTable3 = Sk_Rpt1.Database.Tables(3)
            Sk_repTable4 = Sk_Rpt1.Database.Tables(4)
            Sk_repTable5 = Sk_Rpt1.Database.Tables(5)
            Sk_repTable6 = Sk_Rpt1.Database.Tables(6)
            Sk_repTable7 = Sk_Rpt1.Database.Tables(7)

            Sk_SubRptTab1 = Sk_SubRpt.Database.Tables(1)
            Sk_SubRptTab2 = Sk_SubRpt.Database.Tables(2)
            Sk_SubRptTab3 = Sk_SubRpt.Database.Tables(3)
            Sk_SubRptTab4 = Sk_SubRpt.Database.Tables(4)
            Sk_SubRptTab5 = Sk_SubRpt.Database.Tables(5)
            Sk_SubRptTab6 = Sk_SubRpt.Database.Tables(6)

            ' The first table's connection properties are wiped and replaced with the
            ' application's ADOStrcnn connection string, and the ADO database driver is named as
            ' its DLL, before any recordset is bound.
            Sk_Database = Sk_repTable1.ConnectionProperties
            Sk_repTable1.DllName = "crdb_ado.dll"
            Sk_Database.DeleteAll()
            Sk_Database.Add("Connectionstring", ADOStrcnn)

            ' The entry header and its detail rows are the only recordsets filtered by P_Refno.
            ' They match Sno exactly, without the trimming used elsewhere in this module.
            Sk_Strsql4 = "Select * From QCentry Where Sno = '" & Replace(CStr(P_Refno), "'", "''") & "'"
            Sk_Sr4.Open(Sk_Strsql4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Strsql1 = "Select * From QCentrydetail Where Sno = '" & Replace(CStr(P_Refno), "'", "''") & "'"
            SK_Sr3.Open(Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            Strsql5 = "Sno As Sno"

            Do While Not SK_Sr3.EOF

                Strsql4 = ""
                Strsql2 = ""
                Strsql8 = ""

                If Not IsDBNull(SK_Sr3.Fields("Indvalue").Value) Then
                    If SK_Sr3.Fields("Indvalue").Value.ToString <> "" Then
                        Strsql7 = SK_Sr3.Fields("Indvalue").Value
                    Else
                        Strsql7 = " "
                    End If
                Else
                    Strsql7 = " "
                End If

                Strsql2 = "'" & Strsql7 & "'"
                Strsql8 = SK_Sr3.Fields("Indheading").Value
                Strsql4 = Strsql2 & " " & "As '" & Strsql8 & "'"
                Strsql5 = Strsql5 & "," & Strsql4
                SK_Sr3.MoveNext()
            Loop
            If Not SK_Sr3 Is Nothing Then
                SK_Sr3.Close()
            End If

            ' Party, Groupaccount, district, QCentrygriddetail and Company are opened without a
            ' Where clause, so the report receives every row of each.
            Sk_Strsql6 = "Select * From Party"
            Sk_Sr5.Open(Sk_Strsql6, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Strgodown1 = "Select * From Groupaccount"
            SK_Sr51.Open(Sk_Strgodown1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Dim Strsql As String = String.Empty
            Strsql = "Select * From district"
            Sk_Sr.Open(Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Strsto = "Select * From QCentrygriddetail"
            Sk_Sr1.Open(Sk_Strsto, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Strsql9 = "Select * From Company"
            Sk_Sr6.Open(Sk_Strsql9, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ' Each table gets its recordset and a Location read from property 7 of G_Con.
            ' Subreport tables 1 to 6 receive the same recordsets in the same order as main tables
            ' 1 to 6.
            Sk_repTable1.SetDataSource(Sk_Sr4)
            Sk_repTable1.Location = G_Con.Properties(7).Value

            Sk_repTable2.SetDataSource(SK_Sr3)
            Sk_repTable2.Location = G_Con.Properties(7).Value

            Sk_repTable3.SetDataSource(Sk_Sr5)
            Sk_repTable3.Location = G_Con.Properties(7).Value

            Sk_repTable4.SetDataSource(SK_Sr51)
            Sk_repTable4.Location = G_Con.Properties(7).Value

            Sk_repTable5.SetDataSource(Sk_Sr)
            Sk_repTable5.Location = G_Con.Properties(7).Value

            Sk_repTable6.SetDataSource(Sk_Sr1)
            Sk_repTable6.Location = G_Con.Properties(7).Value

            Sk_repTable7.SetDataSource(Sk_Sr6)
            Sk_repTable7.Location = G_Con.Properties(7).Value

            Sk_SubRptTab1.SetDataSource(Sk_Sr4)
            Sk_SubRptTab1.Location = G_Con.Properties(7).Value

            Sk_SubRptTab2.SetDataSource(SK_Sr3)
            Sk_SubRptTab2.Location = G_Con.Properties(7).Value

            Sk_SubRptTab3.SetDataSource(Sk_Sr5)
            Sk_SubRptTab3.Location = G_Con.Properties(7).Value

            Sk_SubRptTab4.SetDataSource(SK_Sr51)
            Sk_SubRptTab4.Location = G_Con.Properties(7).Value

            Sk_SubRptTab5.SetDataSource(Sk_Sr)
            Sk_SubRptTab5.Location = G_Con.Properties(7).Value

            Sk_SubRptTab6.SetDataSource(Sk_Sr1)
            Sk_SubRptTab6.Location = G_Con.Properties(7).Value

            ' Data saved in the report file is discarded so the viewer shows the freshly bound
            ' recordsets. The right margin is copied from the left so the two are equal.
            Sk_Rpt1.DiscardSavedData()
            Sk_Rpt1.PaperSize = Sk_PSizeIndex
            Sk_Rpt1.RightMargin = Sk_Rpt1.LeftMargin
            ' The group tree is switched off, and the designer control is given the same report
            ' object that the viewer displays.
            .Sk_CViewer.EnableGroupTree = False
            .CRDesignerCtrl1.ReportObject = Sk_Rpt1
            .CRDesignerCtrl1.EnableHelp = False

            .Sk_CViewer.ReportSource = Sk_Rpt1
            .Sk_CViewer.ViewReport()
            .Sk_CViewer.Zoom(1)
            .Show(1)
            If Not Sk_Sr4 Is Nothing Then
                Sk_Sr4.Close()
            End If
            If Not SK_Sr3 Is Nothing Then
                SK_Sr3.Close()
            End If
            If Not Sk_Sr5 Is Nothing Then
                Sk_Sr5.Close()
            End If
            If Not SK_Sr51 Is Nothing Then
                SK_Sr51.Close()
            End If
            If Not Sk_Sr Is Nothing Then
                Sk_Sr.Close()
            End If
            If Not Sk_Sr1 Is Nothing Then
                Sk_Sr1.Close()
            End If
            If Not Sk_Sr6 Is Nothing Then
                Sk_Sr6.Close()
            End If
            ' When Sk_FileExists reports Sk_TempReport.rpt, the copy in the WArea folder is copied
            ' over the report file that was opened, then deleted. The next preview therefore opens
            ' the copied-over file.
            If Sk_FileExists("Sk_TempReport.rpt") = True Then
                Sk_FileSys = CreateObject("Scripting.FilesystemObject")
                Sk_Temppath = WArea & "\Sk_TempReport.rpt"
                Sk_Path = P_RptName
                Sk_FileSys.CopyFile(Sk_Temppath, Sk_Path)
                Sk_FileSys.DeleteFile(Sk_Temppath)
            End If
        End With
        Sk_Path = Nothing
        Sk_Temppath = Nothing
        Sk_PSizeIndex = Nothing
        Strsql7 = Nothing
        Strsql8 = Nothing
        Strsql2 = Nothing
        Strsql4 = Nothing
        Strsql5 = Nothing
        Sk_RName = Nothing
        Sk_Sr4 = Nothing
        Sk_Database = Nothing
        Sk_FileSys = Nothing
        Sk_Strsql6 = Nothing
        Sk_Strsql4 = Nothing
        Strsql1 = Nothing
        Sk_Strgodown1 = Nothing
        Sk_Strsto = Nothing
        Sk_Strsql9 = Nothing
        Sk_SubRptTab6 = Nothing
        Sk_SubRptTab5 = Nothing
        Sk_SubRptTab4 = Nothing
        Sk_SubRptTab3 = Nothing
        Sk_SubRptTab2 = Nothing
        Sk_SubRptTab1 = Nothing
        Sk_repTable7 = Nothing
        Sk_repTable6 = Nothing
        Sk_repTable5 = Nothing
        Sk_repTable4 = Nothing
        Sk_repTable3 = Nothing
        Sk_repTable2 = Nothing
        Sk_repTable1 = Nothing
        Sk_SubRpt = Nothing
        Sk_Rpt1 = Nothing
        Sk_Sr6 = Nothing
        Sk_Sr1 = Nothing
        Sk_Sr = Nothing
        SK_Sr51 = Nothing
        Sk_Sr5 = Nothing
        SK_Sr3 = Nothing
    End Function

    ''' <summary>
    ''' Shows the address and phone details of the party whose numeric code is in Text2 on the
    ''' form's labels. All eight labels are blanked first, so an unknown code leaves them empty.
    ''' Address1, Address2, City, State, Phone1 and Phone2 go to Label6, Label9, Label11, Label15,
    ''' Label13 and Label17. Label19 and Label21 are only blanked.
    ''' </summary>
    Public Sub SK_GetPartyForQCReport()
        On Error Resume Next
        Dim Sk_Rcount As Integer
        Dim Sk_Strsql As String = String.Empty
        Dim Sk_Sr As ADODB.Recordset
        With Sk_FrmPartyQCEntry
            .Label6.Text = ""
            .Label9.Text = ""
            .Label11.Text = ""
            .Label13.Text = ""
            .Label15.Text = ""
            .Label17.Text = ""
            .Label19.Text = ""
            .Label21.Text = ""
            Sk_Sr = New ADODB.Recordset
            ' Val(Pcode) turns the stored code into a number before comparing it with the trimmed
            ' Text2 text in quotes.
            Sk_Strsql = "Select * From Party where VAl(Pcode) = '" & Replace(.Text2.Text.Trim, "'", "''") & "'"
            Sk_Sr.Open(Sk_Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Sk_Rcount = Sk_Sr.RecordCount
            If Sk_Rcount > 0 Then

                If Not IsDBNull(Sk_Sr.Fields("Address1").Value) Then
                    If Sk_Sr.Fields("Address1").Value.ToString <> "" Then
                        .Label6.Text = Sk_Sr.Fields("Address1").Value
                    Else
                        .Label6.Text = ""
                    End If
                Else
                    .Label6.Text = ""
                End If


                If Not IsDBNull(Sk_Sr.Fields("Address2").Value) Then
                    If Sk_Sr.Fields("Address2").Value.ToString <> "" Then
                        .Label9.Text = Sk_Sr.Fields("Address2").Value
                    Else
                        .Label9.Text = ""
                    End If
                Else
                    .Label9.Text = ""
                End If


                If Not IsDBNull(Sk_Sr.Fields("City").Value) Then
                    If Sk_Sr.Fields("City").Value.ToString <> "" Then
                        .Label11.Text = Sk_Sr.Fields("City").Value
                    Else
                        .Label11.Text = ""
                    End If
                Else
                    .Label11.Text = ""
                End If


                If Not IsDBNull(Sk_Sr.Fields("State").Value) Then
                    If Sk_Sr.Fields("State").Value.ToString <> "" Then
                        .Label15.Text = Sk_Sr.Fields("State").Value
                    Else
                        .Label15.Text = ""
                    End If
                Else
                    .Label15.Text = ""
                End If

                If Not IsDBNull(Sk_Sr.Fields("Phone1").Value) Then
                    If Sk_Sr.Fields("Phone1").Value.ToString <> "" Then
                        .Label13.Text = Sk_Sr.Fields("Phone1").Value
                    Else
                        .Label13.Text = ""
                    End If
                Else
                    .Label13.Text = ""
                End If

                If Not IsDBNull(Sk_Sr.Fields("Phone2").Value) Then
                    If Sk_Sr.Fields("Phone2").Value.ToString <> "" Then
                        .Label17.Text = Sk_Sr.Fields("Phone2").Value
                    Else
                        .Label17.Text = ""
                    End If
                Else
                    .Label17.Text = ""
                End If

                If IsDBNull(Sk_Sr.Fields("Phone3").Value) Then
                    If CStr(Sk_Sr.Fields("Phone3").Value) <> "" Then
                        .Label17.Text = Sk_Sr.Fields("Phone3").Value
                    Else
                        .Label17.Text = ""
                    End If
                Else
                    .Label17.Text = ""
                End If


            End If
            If Not Sk_Sr Is Nothing Then
                Sk_Sr.Close()
            End If
        End With
        Sk_Rcount = Nothing
        Sk_Strsql = Nothing
        Sk_Sr = Nothing
    End Sub
    ''' <summary>
    ''' Scrolls VScroll1 so a control low on the form comes into view. The control's top plus height
    ''' is converted to twips, and anything beyond 3720 twips becomes the scroll value. A box at top
    ''' 3500 twips and 400 twips high ends at 3900, giving a scroll value of 180. A box ending at or
    ''' above 3720 resets the scroll to 0.
    ''' </summary>
    Public Function SK_FocusVisible(ByRef P_Ctrl As System.Windows.Forms.TextBox)
        On Error Resume Next
        Dim Sk_Top As Object, Sk_Height As Object, Sk_Totalheight As Double
        With Sk_FrmPartyQCEntry
            Sk_Top = VB6.PixelsToTwipsY(P_Ctrl.Top)
            Sk_Height = VB6.PixelsToTwipsY(P_Ctrl.Height)
            Sk_Totalheight = Val(Sk_Top) + Val(Sk_Height)
            If Val(Sk_Totalheight) > 3720 Then

                Sk_Totalheight = Val(Sk_Totalheight) - 3720
                ' Truncation drops any fraction left by the pixel-to-twip conversion, so the
                ' scroll bar gets a whole number.
                Sk_Totalheight = Fix(Val(Sk_Totalheight))
                .VScroll1.Value = Val(Sk_Totalheight)

            Else
                .VScroll1.Value = 0
            End If
        End With
        Sk_Top = Nothing
        Sk_Height = Nothing
        Sk_Totalheight = Nothing

    End Function
    ''' <summary>
    ''' Resets MSHFlexGrid2 to a five-column list with one heading row and one empty data row,
    ''' headed Ref No, Date, Type, Product and Batch No. Shrinking to zero rows and columns before
    ''' regrowing discards earlier rows and cell text. The column widths are in twips and add up to
    ''' 9200.
    ''' </summary>
    Public Sub Sk_ResizeQCEntryProdRefnoGrid(ByVal Sk_FrmPartyQCEntry As Sk_FrmPartyQCEntry)
        On Error Resume Next
        With Sk_FrmPartyQCEntry
            .MSHFlexGrid2.Rows = 0
            .MSHFlexGrid2.Cols = 0
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 5
            ' Each column gets its heading in row 0, a width, and the same alignment code for both
            ' its data cells and its fixed cells.
            .MSHFlexGrid2.set_TextMatrix(0, 0, "Ref No")
            .MSHFlexGrid2.set_ColWidth(0, 1500)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 1, "Date")
            .MSHFlexGrid2.set_ColWidth(1, 1200)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 2, "Type")
            .MSHFlexGrid2.set_ColWidth(2, 2000)
            .MSHFlexGrid2.set_ColAlignment(2, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 3, "Product")
            .MSHFlexGrid2.set_ColWidth(3, 3000)
            .MSHFlexGrid2.set_ColAlignment(3, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 4, "Batch No")
            .MSHFlexGrid2.set_ColWidth(4, 1500)
            .MSHFlexGrid2.set_ColAlignment(4, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(4, 1)

            ' One fixed row holds the headings, and FixedCols 0 leaves the Ref No column
            ' selectable like the others.
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0

        End With

    End Sub
End Module
