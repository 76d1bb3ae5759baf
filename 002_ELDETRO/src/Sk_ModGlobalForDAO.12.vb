' Lets a user pick stored narration text from a modal lookup form and put it into the focused text
' control. GetNMaster maps F2 variants, Insert and Ctrl+D to handlers. Each NMasterCall function
' records the form and control names in the shared Frmname and Ctlname fields, fills the lookup
' grid, shows the form modally, then merges the picked grid cell with the control's current text.
' Because the form is the default instance, the selection made in the dialog can still be read
' after it closes. Every routine uses On Error Resume Next, so a failing statement is skipped and
' later steps still run.
Imports GstDAL
Imports pmsGstHelper
Imports GstDOM
Partial Module Sk_ModGlobalForDAO


    ''' <summary>
    ''' Set by the NMasterCall functions before their grid-filling routine runs;
    ''' SK_NM_Nmaster_LongGrid reads both back, so the assignment must come first.
    ''' </summary>
    Public Ctlname As Object
    Public Frmname As Object
    ''' <summary>
    ''' Routes F2 key combinations, Insert and Ctrl+D from a control's key handler. Branch order
    ''' matters: Shift+Ctrl+F2 is tested before Ctrl+F2, which would also match it, and Shift+F2
    ''' alone falls through every branch. Stx receives the selected text length, so having a
    ''' selection makes a pick replace the text instead of being appended to it.
    ''' </summary>
    Public Sub GetNMaster(ByRef KCode As System.Windows.Forms.Keys, ByRef Sft As System.Windows.Forms.KeyEventArgs, ByRef TForm As Object, ByRef Tcontrol As Object)
        On Error GoTo err
        'Shift+ctrl+F2
        If KCode = System.Windows.Forms.Keys.F2 And Sft.Control And Sft.Shift Then
            ' The Ctrl and Alt F2 variants pass the form name with its last two characters cut
            ' off, e.g. a form named "ItemFm" becomes "Item"; plain F2, Insert and Ctrl+D pass the
            ' full name.
            Tcontrol.Text = NMasterCall_Long(Mid(TForm.Name, 1, TForm.Name.Length - 2), Tcontrol.Name, Tcontrol.Text, Tcontrol.SelectedText.ToString.Length)
            Tcontrol.SelectAll()
            Tcontrol.Focus()
            'Ctrl+ F2
        ElseIf KCode = System.Windows.Forms.Keys.F2 And Sft.Control Then
            Tcontrol.Text = NMasterCallForm_PMS(Mid(TForm.Name, 1, TForm.Name.Length - 2), Tcontrol.Name, Tcontrol.Text, Tcontrol.SelectedText.ToString.Length)
            Tcontrol.SelectAll()
            Tcontrol.Focus()
            'alt+f2
        ElseIf KCode = System.Windows.Forms.Keys.F2 And Sft.Alt Then
            Tcontrol.Text = NMasterCallAll_PMS(Mid(TForm.Name, 1, TForm.Name.Length - 2), Tcontrol.Name, Tcontrol.Text, Tcontrol.SelectedText.ToString.Length)
            Tcontrol.SelectAll()
            Tcontrol.Focus()
            'F2
        ElseIf KCode = System.Windows.Forms.Keys.F2 And Not Sft.Shift Then
            Tcontrol.Text = NMasterCall_PMS(TForm.Name, Tcontrol.Name, Tcontrol.Text, Tcontrol.SelectedText.ToString.Length)
            Tcontrol.SelectAll()
            Tcontrol.Focus()
            'Ins
        ElseIf KCode = System.Windows.Forms.Keys.Insert And Not Sft.Shift Then
            ' Insert stores the control's text as a new entry only when it is not blank after
            ' trimming.
            If Not Tcontrol.Text.TRIM = "" Then
                Call SK_Savenmasterdetail(TForm.Name, Tcontrol.Name, Tcontrol.Text)
                Tcontrol.Focus()
            End If
        ElseIf KCode = System.Windows.Forms.Keys.D And Sft.Control Then
            Tcontrol.Text = NMasterCallAll_Master(TForm.Name, Tcontrol.Name, Tcontrol.Text, Tcontrol.SelectedText.ToString.Length)
            Tcontrol.SelectAll()
            Tcontrol.Focus()
        End If
        Exit Sub
err:
        Resume Next
    End Sub
    ''' <summary>
    ''' Builds its own one-column list of the distinct non-blank values of P_TextField in
    ''' P_Tablename, shows it modally, and both returns the merged result and writes it back into
    ''' Tcontrol. A P_Ndata above zero caps how many values are loaded; zero loads all.
    ''' </summary>
    Public Function SK_GetNarration_PMS(ByVal P_Tablename As String, ByVal P_TextField As String, ByRef Tcontrol As Object, ByVal Stx As Object, Optional ByVal P_Ndata As Integer = 0) As Object
        On Error GoTo err
        Dim cno As String = String.Empty
        Dim nr As Integer
        Dim K As Integer
        Dim cntr As Integer
        Dim totalrec As Integer
        Dim qstring As String = String.Empty
        Dim Rs As ADODB.Recordset
        Dim Cn As ADODB.Connection
        '-----------------------------------------------------------------------------------------
        'Get all narration from database tablewise && fieldwise
        '-----------------------------------------------------------------------------------------
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        ' Opens a separate connection from pms.ADOStrcnn, not the shared pms.G_Con used by the
        ' grid routines.
        Cn = New ADODB.Connection
        Cn.Open(pms.ADOStrcnn)
        Rs = New ADODB.Recordset
        With PMS_FrmNarraion
            .MSHFlexGrid1.Rows = 1
            .MSHFlexGrid1.Cols = 1
            .MSHFlexGrid1.ColWidth(0) = 9100
            .MSHFlexGrid1.TextMatrix(0, 0) = "N. Detail"
        End With
        qstring = "Select Distinct " & P_TextField & " As Nrt  from " & P_Tablename & " where (" & P_TextField & " Is Not null) And  Len(LTrim(RTrim(" & P_TextField & "))) > 0"
        Rs.Open(qstring, Cn, ADODB.CursorTypeEnum.adOpenDynamic)
        totalrec = Rs.RecordCount
        While Not Rs.EOF()
            ' Each record grows the grid by one row and writes into the new last row, so values
            ' keep the order the query returns them in.
            nr = PMS_FrmNarraion.MSHFlexGrid1.Rows
            PMS_FrmNarraion.MSHFlexGrid1.Rows = nr + 1
            PMS_FrmNarraion.MSHFlexGrid1.TextMatrix(nr, 0) = Rs.Fields("Nrt").Value
            cntr = Val(cntr) + 1
            If P_Ndata > 0 Then
                ' With P_Ndata = 3 the loop leaves right after the third value is written, before
                ' MoveNext.
                If Val(cntr) = Val(P_Ndata) Then Exit While
            End If
            Rs.MoveNext()
        End While
        ' With no values the grid has only the header row, so a blank row is added; FixedRows = 1
        ' needs at least one row beneath the fixed one.
        If Not PMS_FrmNarraion.MSHFlexGrid1.Rows > 1 Then
            PMS_FrmNarraion.MSHFlexGrid1.Rows = PMS_FrmNarraion.MSHFlexGrid1.Rows + 1
            PMS_FrmNarraion.MSHFlexGrid1.FixedRows = 1
        Else
            PMS_FrmNarraion.MSHFlexGrid1.FixedRows = 1
        End If
        ' Starts the cursor on the first data row and marks it green.
        PMS_FrmNarraion.MSHFlexGrid1.Row = 1 : PMS_FrmNarraion.MSHFlexGrid1.Col = 0
        PMS_FrmNarraion.MSHFlexGrid1.CellBackColor = Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
        PMS_FrmNarraion.ShowDialog()
        ' After the dialog closes, the default form instance still holds the grid, so the row the
        ' user left selected is read here.
        nr = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.Row
        ' only for whichever tables data dict is allowed
        If My.Forms.Sk_FrmNmaster.TextBox1.Text = 0 Then
        Else
            ' cno stays empty when TextBox1 holds 0, so nothing new is added to the text.
            cno = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(nr, 0)
        End If
        ' Row 0 is the header, so nr = 0 keeps the control's existing text. Otherwise a nonblank
        ' pick replaces the text when Stx is above zero and is appended after a space when it is
        ' not, e.g. "Paid" plus "cash" gives "Paid cash".
        If nr > 0 Then
            If Val(Stx) > 0 And cno.Trim.Length > 0 Then
                SK_GetNarration_PMS = cno
            Else
                If Tcontrol.Text = "" Then
                    SK_GetNarration_PMS = cno
                Else
                    SK_GetNarration_PMS = Tcontrol.Text + " " + cno
                End If
            End If
        Else
            SK_GetNarration_PMS = Tcontrol.Text
        End If
        ' Trimming removes the trailing space left when an empty cno is appended, e.g. "Paid "
        ' becomes "Paid".
        Tcontrol.Text = SK_GetNarration_PMS.ToString.trim
        Tcontrol.SelectAll()
        Tcontrol.Focus()
        PMS_FrmNarraion = Nothing
        cno = Nothing
        nr = 0
        K = 0
        cntr = 0
        totalrec = 0
        Cn = Nothing
        Rs = Nothing
        qstring = Nothing
        Exit Function
err:
        Resume Next
    End Function
    ''' <summary>
    ''' Ctrl+F2 lookup: fills the grid through SK_NM_NmasterGridform, hands the current text to
    ''' PmsUtl.SK_Resetgridtext, shows the form and returns the merged text without writing it to
    ''' the control; GetNMaster does that. There is no nr &gt; 0 test here, so the replace-or-append
    ''' rule runs whatever row is current.
    ''' </summary>
    Public Function NMasterCallForm_PMS(ByRef frm As Object, ByVal Ctl As Object, ByVal Ttx As Object, ByVal Stx As Object) As Object
        On Error GoTo err
        Dim cno As String = String.Empty
        Dim nr As Integer
        Dim ftn As String = String.Empty
        ' Frmname and Ctlname are set before the grid routine runs, since grid routines read them.
        Frmname = frm
        Ctlname = Ctl
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        ftn = Ttx
        SK_NM_NmasterGridform()
        PmsUtl.SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, ftn, 0, 0)
        PMS_FrmNarraion.ShowDialog()
        PMS_FrmNarraion = Nothing
        nr = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.Row
        ' only for whichever tables data dict is allowed
        If My.Forms.Sk_FrmNmaster.TextBox1.Text = 0 Then
        Else
            cno = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(nr, 0)
        End If
        If Val(Stx) > 0 And cno.Trim.Length > 0 Then
            NMasterCallForm_PMS = cno
        Else
            If Ttx = "" Then
                NMasterCallForm_PMS = cno
            Else
                NMasterCallForm_PMS = Ttx & " " & cno
            End If
        End If
        cno = Nothing
        nr = 0
        ftn = Nothing
        Exit Function
err:
        Resume Next

    End Function

    ''' <summary>
    ''' Alt+F2 lookup with the same flow as NMasterCallForm_PMS, but the grid is filled by
    ''' SK_NM_NmasterGridAll.
    ''' </summary>
    Public Function NMasterCallAll_PMS(ByRef frm As Object, ByVal Ctl As Object, ByVal Ttx As Object, ByVal Stx As Object) As Object
        On Error GoTo err
        Dim cno As String = String.Empty
        Dim nr As Integer
        Dim ftn As String = String.Empty
        Frmname = frm
        Ctlname = Ctl
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        ftn = Ttx
        SK_NM_NmasterGridAll()
        PmsUtl.SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, ftn, 0, 0)
        PMS_FrmNarraion.ShowDialog()
        PMS_FrmNarraion = Nothing
        nr = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.Row
        ' only for whichever tables data dict is allowed
        If My.Forms.Sk_FrmNmaster.TextBox1.Text = 0 Then
        Else
            cno = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(nr, 0)
        End If
        If Val(Stx) > 0 And cno.Trim.Length > 0 Then
            NMasterCallAll_PMS = cno
        Else
            If Ttx = "" Then
                NMasterCallAll_PMS = cno
            Else
                NMasterCallAll_PMS = Ttx & " " & cno
            End If
        End If
        cno = Nothing
        nr = 0
        ftn = Nothing
        Exit Function
err:
        Resume Next
    End Function
    ''' <summary>
    ''' Plain F2 lookup filled by SK_NM_NmasterGrid. Returns Ttx unchanged when the selected row is
    ''' 0; otherwise it applies the same replace-or-append rule as SK_GetNarration_PMS.
    ''' </summary>
    Public Function NMasterCall_PMS(ByRef frm As Object, ByVal Ctl As Object, ByVal Ttx As Object, ByVal Stx As Object) As Object
        On Error GoTo err
        Dim cno As String = String.Empty
        Dim nr As Integer
        Dim ftn As String = String.Empty
        Frmname = frm
        Ctlname = Ctl
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        ftn = Ttx
        SK_NM_NmasterGrid()
        PmsUtl.SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, ftn, 0, 0)
        PMS_FrmNarraion.ShowDialog()
        ' Clearing the local reference leaves the default instance in place, so the grid can still
        ' be read through My.Forms below.
        PMS_FrmNarraion = Nothing
        nr = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.Row
        ' only for whichever tables data dict is allowed
        If My.Forms.Sk_FrmNmaster.TextBox1.Text = 0 Then
        Else
            cno = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(nr, 0)
        End If
        If nr > 0 Then
            If Val(Stx) > 0 And cno.Trim.Length > 0 Then
                NMasterCall_PMS = cno
            Else
                If Ttx = "" Then
                    NMasterCall_PMS = cno
                Else
                    NMasterCall_PMS = Ttx & " " & cno
                End If
            End If
        Else
            NMasterCall_PMS = Ttx
        End If
        nr = 0
        ftn = Nothing
        cno = Nothing
        Exit Function
err:
        Resume Next
    End Function

    ''' <summary>
    ''' Shift+Ctrl+F2 lookup over the long entries, filled by SK_NM_Nmaster_LongGrid; its result
    ''' rules match NMasterCall_PMS.
    ''' </summary>
    Public Function NMasterCall_Long(ByRef frm As Object, ByVal Ctl As Object, ByVal Ttx As Object, ByVal Stx As Object) As Object
        On Error GoTo err
        Dim cno As String = String.Empty
        Dim nr As Integer
        Dim ftn As String = String.Empty
        Frmname = frm
        Ctlname = Ctl
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        ftn = Ttx
        SK_NM_Nmaster_LongGrid()
        PmsUtl.SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, ftn, 0, 0)
        PMS_FrmNarraion.ShowDialog()
        PMS_FrmNarraion = Nothing
        nr = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.Row
        ' only for whichever tables data dict is allowed
        If My.Forms.Sk_FrmNmaster.TextBox1.Text = 0 Then
        Else
            cno = My.Forms.Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(nr, 0)
        End If
        If nr > 0 Then
            If Val(Stx) > 0 And cno.Trim.Length > 0 Then
                NMasterCall_Long = cno
            Else
                If Ttx = "" Then
                    NMasterCall_Long = cno
                Else
                    NMasterCall_Long = Ttx & " " & cno
                End If
            End If
        Else
            NMasterCall_Long = Ttx
        End If
        nr = 0
        ftn = Nothing
        cno = Nothing
        Exit Function
err:
        Resume Next
    End Function

    ''' <summary>
    ''' Loads every NdetailLong value from NMasterLong into the lookup grid through the shared
    ''' pms.G_Con connection, then titles, sizes and sorts it.
    ''' </summary>
    Public Sub SK_NM_Nmaster_LongGrid()
        On Error GoTo err
        Dim qstring As String = String.Empty
        Dim fname As String = Frmname
        Dim ctrlname As String = Ctlname
        Dim PMS_FrmNarraion As Sk_FrmNmaster = Sk_FrmNmaster
        Dim SkFrmNmaster As Sk_FrmNmaster = Sk_FrmNmaster
        SkFrmNmaster.Label1.Text = ""
        SK_NM_Resizenmastergrid("User's Dictionary Detail For Box")
        ' Sorting is switched off while the grid is reset and bound; an ascending sort is applied
        ' only after the header is written.
        SkFrmNmaster.MSHFlexGrid1.Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortNone
        ' Two rows with one of them fixed leave a blank data row under the header if the query
        ' returns nothing, since the recordset is bound only when it has records.
        SkFrmNmaster.MSHFlexGrid1.Rows = 2
        SkFrmNmaster.MSHFlexGrid1.Cols = 1
        SkFrmNmaster.MSHFlexGrid1.FixedRows = 1
        Dim Rs1 As New ADODB.Recordset
        qstring = "Select NdetailLong From NMasterLong order by Ndetail"
        Rs1.Open(qstring, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        If Not (Rs1.EOF) Then
            SkFrmNmaster.MSHFlexGrid1.Recordset = Rs1
        End If
        If Not Rs1 Is Nothing Then
            ' The recordset is closed once its rows are bound to the grid.
            Rs1.Close()
        End If
        SkFrmNmaster.MSHFlexGrid1.ColWidth(0) = 8300
        SkFrmNmaster.MSHFlexGrid1.TextMatrix(0, 0) = "N. Detail Long"
        SkFrmNmaster.MSHFlexGrid1.FixedRows = 1
        SkFrmNmaster.MSHFlexGrid1.FixedCols = 0
        SkFrmNmaster.MSHFlexGrid1.Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
        SkFrmNmaster.MSHFlexGrid1.Focus()
        ' Marks the current cell green, matching SK_GetNarration_PMS.
        SkFrmNmaster.MSHFlexGrid1.CellBackColor = Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
        SkFrmNmaster = Nothing
        PMS_FrmNarraion = Nothing
        fname = Nothing
        ctrlname = Nothing
        qstring = Nothing
        Exit Sub
err:
        Resume Next
    End Sub

End Module
