' Collects and checks the organisation details typed into this form: the business sector, the
' party type and GSTIN, and a bank QR image, plus some focus, highlight and keyboard handling. The
' sector box fills Txtsectorid through a chain of steps: KeyPress uppercases letters and offers a
' pick list on Enter, Validating checks the text against the sector list, and aschecksectorid
' looks up the matching id. GSTIN checking runs when Text17 is validated. checkGSTIN first asks
' the user to confirm doubtful combinations of party type and GSTIN. IsValidGstNo and
' GenerateCheckSum then test the check character. Nearly every handler starts with On Error Resume
' Next, so a runtime error skips to the next statement instead of stopping the form.
Option Strict Off
Option Explicit On
Imports DorlelioGstValidationDll
Imports DateFormatDll
Partial Friend Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Letters typed into the sector box are uppercased so the text can match the all-caps sector
    ''' names. Enter either opens the pick list or, when text is present, is handed to KeyF.
    ''' </summary>
    Private Sub Txtsector_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtsector.KeyPress
        On Error Resume Next
        'added on 16.01.2013
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
        End If
        'added end
        Dim List As String = String.Empty
        ' Code 13 is Enter. The pick list opens only when the box is blank or holds only spaces.
        If (Asc(e.KeyChar) = 13) Then
            If Txtsector.Text.Trim = "" Then
                ' This comma list appears again in the DoubleClick, asCheckValidSector and
                ' Validating code, and aschecksectorid holds the same names. A sector added or
                ' renamed here must be changed in all of them, with the same spelling.
                List = "GENERAL,PHARMA WHOLESALE STOCKIST,PHARMA DISTRIBUTION,PHARMA MANUFACTURE,PHARMA RETAIL,PHARMA SEMI WHOLESALE,FMCG,FMCG CNF,FMCG COUNTER,FMCG DISTRIBUTOR,FMCG WHOLESALE,BOOK STORE,CONSTRUCTION,CROCKERY,ELECTRONICS,GATE PASS,HARDWARE,ICE CREAM & MILK PARLER,LUBRICANTS,MILK BOOTH,MISCELLANEOUS & GIFT STORE,MOBILES,PAINTS,CLOTH,READY MADE GARMENTS,SHOE SHOW ROOM,SPARE PARTS,STATIONARY,SUPER STORE,TILES"
                Call Sk_SelectionwindowTx(Txtsector, List, "LIST Of SECTOR", List1)
            Else
                Call KeyF(e)
            End If
        End If
        e.KeyChar = Chr(Asc(e.KeyChar))
        List = Nothing
    End Sub

    ''' <summary>
    ''' A double click always opens the sector pick list, whatever the box already holds.
    ''' </summary>
    Private Sub Txtsector_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtsector.DoubleClick
        On Error Resume Next
        Dim List As String = String.Empty
        Dim lReturn As String = String.Empty
        List = "GENERAL,PHARMA WHOLESALE STOCKIST,PHARMA DISTRIBUTION,PHARMA MANUFACTURE,PHARMA RETAIL,PHARMA SEMI WHOLESALE,FMCG,FMCG CNF,FMCG COUNTER,FMCG DISTRIBUTOR,FMCG WHOLESALE,BOOK STORE,CONSTRUCTION,CROCKERY,ELECTRONICS,GATE PASS,HARDWARE,ICE CREAM & MILK PARLER,LUBRICANTS,MILK BOOTH,MISCELLANEOUS & GIFT STORE,MOBILES,PAINTS,CLOTH,READY MADE GARMENTS,SHOE SHOW ROOM,SPARE PARTS,STATIONARY,SUPER STORE,TILES"
        Call Sk_SelectionwindowTx(Txtsector, List, "LIST Of SECTOR", List1)
        List = Nothing
        lReturn = Nothing
    End Sub
    ''' <summary>
    ''' Maps a sector name to the number after "|DORLELIO|" in its entry, for example "FMCG" to "7".
    ''' An unlisted name falls through and returns Nothing.
    ''' </summary>
    Private Function aschecksectorid(ByVal str As String, Optional ByVal strid As String = "") As String
        On Error Resume Next
        Dim MStr As String = String.Empty
        Dim strIDS() As String
        Dim strCode() As String
        Dim vName As String = String.Empty
        ' Each comma-separated entry is a name, the separator "|DORLELIO|", then its id. A name
        ' containing a comma or that separator would split wrongly.
        vName = "GENERAL|DORLELIO|1,PHARMA WHOLESALE STOCKIST|DORLELIO|2,PHARMA DISTRIBUTION|DORLELIO|3,PHARMA MANUFACTURE|DORLELIO|4,PHARMA RETAIL|DORLELIO|5,PHARMA SEMI WHOLESALE|DORLELIO|6,FMCG|DORLELIO|7,FMCG CNF|DORLELIO|8,FMCG COUNTER|DORLELIO|9,FMCG DISTRIBUTOR|DORLELIO|10,FMCG WHOLESALE|DORLELIO|11,BOOK STORE|DORLELIO|12,CONSTRUCTION|DORLELIO|13,CROCKERY|DORLELIO|14,ELECTRONICS|DORLELIO|15,GATE PASS|DORLELIO|16,HARDWARE|DORLELIO|17,ICE CREAM & MILK PARLER|DORLELIO|18,LUBRICANTS|DORLELIO|19,MILK BOOTH|DORLELIO|20,MISCELLANEOUS & GIFT STORE|DORLELIO|21,MOBILES|DORLELIO|22,PAINTS|DORLELIO|23,CLOTH|DORLELIO|24,READY MADE GARMENTS|DORLELIO|25,SHOE SHOW ROOM|DORLELIO|26,SPARE PARTS|DORLELIO|27,STATIONARY|DORLELIO|28,SUPER STORE|DORLELIO|29,TILES|DORLELIO|30"

        ' The first split gives the entries and the second splits each entry into name and id. For
        ' example, "TILES|DORLELIO|30" becomes ("TILES", "30").
        strIDS = Split(vName, ",")
        For Jf = 0 To strIDS.Length - 1
            strCode = Split(strIDS(Jf), "|DORLELIO|")
            For kk = 0 To strCode.Length - 1
                ' The match is exact and case-sensitive, and the first matching entry returns at
                ' once. "tiles" or "TILES " finds nothing.
                If str = strCode(0) Then
                    Return strCode(1).ToString
                End If
            Next

        Next
        MStr = Nothing
        vName = Nothing
        strIDS = Nothing
        strCode = Nothing
    End Function

    ''' <summary>
    ''' Returns True only when vl equals one of the listed sector names exactly. The names are
    ''' copied into an ArrayList so that IndexOf can search them.
    ''' </summary>
    Private Function asCheckValidSector(ByVal vl As String) As Boolean
        On Error Resume Next
        Dim List As String = String.Empty
        Dim vSelectedIds() As String
        Dim arrSelected As New ArrayList
        Dim vpos As Integer

        List = "GENERAL,PHARMA WHOLESALE STOCKIST,PHARMA DISTRIBUTION,PHARMA MANUFACTURE,PHARMA RETAIL,PHARMA SEMI WHOLESALE,FMCG,FMCG CNF,FMCG COUNTER,FMCG DISTRIBUTOR,FMCG WHOLESALE,BOOK STORE,CONSTRUCTION,CROCKERY,ELECTRONICS,GATE PASS,HARDWARE,ICE CREAM & MILK PARLER,LUBRICANTS,MILK BOOTH,MISCELLANEOUS & GIFT STORE,MOBILES,PAINTS,CLOTH,READY MADE GARMENTS,SHOE SHOW ROOM,SPARE PARTS,STATIONARY,SUPER STORE,TILES"

        vSelectedIds = Split(List, ",")
        For Jf = 0 To vSelectedIds.Length - 1
            arrSelected.Add(vSelectedIds(Jf))
        Next
        ' ArrayList.IndexOf uses ordinary string equality, so case and surrounding spaces count,
        ' and a missing name gives -1.
        vpos = arrSelected.IndexOf(vl)
        If vpos >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A blank sector is allowed and leaves Txtsectorid alone. Unknown text reopens the pick list
    ''' without cancelling, so focus can still move away with the bad text. A known name writes its
    ''' id.
    ''' </summary>
    Private Sub Txtsector_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Txtsector.Validating
        On Error Resume Next
        Dim vval As Boolean = False
        Dim List As String = String.Empty
        ' Only a truly empty box returns here. A box of spaces goes on to the check and fails it.
        If Txtsector.Text = "" Then Exit Sub
        vval = asCheckValidSector(Txtsector.Text)
        ' An unlisted name, such as a partly typed "FMC", opens the pick list so the user can
        ' choose a valid entry.
        If vval = False Then
            List = "GENERAL,PHARMA WHOLESALE STOCKIST,PHARMA DISTRIBUTION,PHARMA MANUFACTURE,PHARMA RETAIL,PHARMA SEMI WHOLESALE,FMCG,FMCG CNF,FMCG COUNTER,FMCG DISTRIBUTOR,FMCG WHOLESALE,BOOK STORE,CONSTRUCTION,CROCKERY,ELECTRONICS,GATE PASS,HARDWARE,ICE CREAM & MILK PARLER,LUBRICANTS,MILK BOOTH,MISCELLANEOUS & GIFT STORE,MOBILES,PAINTS,CLOTH,READY MADE GARMENTS,SHOE SHOW ROOM,SPARE PARTS,STATIONARY,SUPER STORE,TILES"
            Call Sk_SelectionwindowTx(Txtsector, List, "LIST Of SECTOR", List1)
        Else
            Dim vIDs As String = String.Empty
            ' asCheckValidSector has just matched the name, so the lookup finds it. For example,
            ' "PHARMA RETAIL" gives "5".
            vIDs = aschecksectorid(Txtsector.Text)
            Txtsectorid.Text = vIDs
        End If
        vval = Nothing
        List = Nothing
    End Sub
    ''' <summary>
    ''' Clearing the sector text also clears its id, so a stale id never stays beside an empty
    ''' sector.
    ''' </summary>
    Private Sub Txtsector_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtsector.TextChanged
        On Error Resume Next
        If Txtsector.Text.Trim = "" Then
            Txtsectorid.Text = ""
        End If
    End Sub
    Private Sub Txtsector_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txtsector.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub
    ''' <summary>
    ''' A form's KeyDown sees keys typed in its child controls only when KeyPreview is set.
    ''' </summary>
    Private Sub Sk_FrmOrganisationInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        ' e.Alt is true whenever Alt is held, so Alt+R works even with Shift or Ctrl also pressed.
        ' Both shortcuts act as a click on Command3.
        If (e.Alt) And (e.KeyCode = System.Windows.Forms.Keys.R Or e.KeyCode = System.Windows.Forms.Keys.F3) Then Call Command3_Click(Command3, New System.EventArgs())
        If e.KeyCode = System.Windows.Forms.Keys.O And e.Modifiers = Keys.Alt Then
            SSTab1.SelectedIndex = 0
            Text20.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.I And e.Modifiers = Keys.Alt Then
            SSTab1.SelectedIndex = 1
            txtaperson.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The masked box turns lime and selects all its text on entry, so typing replaces the old
    ''' value. LostFocus sets it back to white.
    ''' </summary>
    Private Sub MaskEdBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
        MaskEdBox1.SelectAll()
    End Sub

    Private Sub MaskEdBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox1.LostFocus
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskEdBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaskEdBox2.LostFocus
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Each Leave handler from here to txtAggTrPreYear and txtAggTrTJun only sets its own box's
    ''' background back to white.
    ''' </summary>
    Private Sub Text20_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text13_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text16_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        Text16.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text17_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text17.Leave
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text18_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text18.Leave
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text19_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text21_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text28_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text28.Leave
        On Error Resume Next
        Text28.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtaperson_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtaperson.Leave
        On Error Resume Next
        txtaperson.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtpen_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpen.Leave
        On Error Resume Next
        txtpen.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtpancard_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpancard.Leave
        On Error Resume Next
        txtpancard.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtAdharno_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdharno.Leave
        On Error Resume Next
        txtAdharno.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtBankName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankName.Leave
        On Error Resume Next
        txtBankName.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtBranchName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBranchName.Leave
        On Error Resume Next
        TxtBranchName.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtBranchCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBranchCode.Leave
        On Error Resume Next
        txtBranchCode.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtAcNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAcNo.Leave
        On Error Resume Next
        TxtAcNo.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtIFSCCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIFSCCode.Leave
        On Error Resume Next
        txtIFSCCode.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtAggTrPreYear_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAggTrPreYear.Leave
        On Error Resume Next
        txtAggTrPreYear.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtAggTrTJun_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAggTrTJun.Leave
        On Error Resume Next
        txtAggTrTJun.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Focus cannot leave the party type box until it holds one of five accepted values. The check
    ''' trims the text and ignores case, so " uin" passes.
    ''' </summary>
    Private Sub Combo9_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Combo9.Validating
        On Error Resume Next
        Dim VS As String = String.Empty
        VS = Combo9.Text.Trim.ToUpper
        ' A blank party type cancels without a message, which keeps focus in the box.
        If VS = "" Then
            e.Cancel = True
            Exit Sub
        ElseIf VS = "REGULAR (REGISTERED)".ToUpper Then
        ElseIf VS = "COMPOSITION (REGISTERED)".ToUpper Then
        ElseIf VS = "UNREGISTERED".ToUpper Then
        ElseIf VS = "END USER".ToUpper Then
        ElseIf VS = "UIN".ToUpper Then 'added on 16/10/13 DORLELIO UIN
        Else
            ' Any other text, such as "REGULAR", shows this message and keeps focus in the box.
            MsgBox("Invalid Party Type")
            e.Cancel = True
        End If
        VS = Nothing
    End Sub
    ''' <summary>
    ''' Enter moves on from the party type by list position. Indexes 0, 1 and 4 go to the GSTIN box
    ''' Text17. Indexes 2 and 3, and a blank box, skip to Text18.
    ''' </summary>
    Private Sub Combo9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Combo9.KeyPress
        On Error Resume Next
        If (Asc(e.KeyChar) = 13) Then
            If Combo9.Text = "" Then
                Text18.Focus()
                Exit Sub
            End If
            ' Typed text that matches no item leaves SelectedIndex at -1, so no branch runs and
            ' focus stays put.
            If Combo9.SelectedIndex = 0 Then
                Text17.Focus()
            ElseIf Combo9.SelectedIndex = 1 Then
                Text17.Focus()
            ElseIf Combo9.SelectedIndex = 2 Then
                Text18.Focus()
            ElseIf Combo9.SelectedIndex = 3 Then
                Text18.Focus()
            ElseIf Combo9.SelectedIndex = 4 Then
                Text17.Focus()
            End If
        End If
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Entering the box opens its drop-down list at once so a value can be picked straight away.
    ''' </summary>
    Private Sub Combo9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo9.Enter
        On Error Resume Next
        Combo9.SelectAll()
        Combo9.AllowDrop = True
        Combo9.DroppedDown = True
    End Sub
    ''' <summary>
    ''' Forces a garbage collection while the form closes. Any error here is ignored.
    ''' </summary>
    Private Sub Sk_FrmOrganisationInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        GC.Collect()
    End Sub
    ''' <summary>
    ''' The two setup calls run before the first tab is selected, so anything they add to SSTab1
    ''' already exists when a tab and focus are chosen.
    ''' </summary>
    Private Sub Sk_FrmOrganisationInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next
        ConfigureInitialSetupForCurrentMode()
        ApplyPendingFirstRunSetup()
        ' The first tab is set on every showing, so the form always opens at Text20.
        SSTab1.SelectedIndex = 0
        If SSTab1.SelectedIndex = 0 Then
            Text20.Focus()
        ElseIf SSTab1.SelectedIndex = 1 Then
            txtaperson.Focus()
        ElseIf _initialSetupTab IsNot Nothing AndAlso SSTab1.SelectedTab Is _initialSetupTab AndAlso _adminUserName IsNot Nothing Then
            _adminUserName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the first useful box of whichever tab is now selected. The setup tab branch
    ''' runs only when both _initialSetupTab and _adminUserName have been created.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            Text20.Focus()
        ElseIf SSTab1.SelectedIndex = 1 Then
            txtaperson.Focus()
        ElseIf _initialSetupTab IsNot Nothing AndAlso SSTab1.SelectedTab Is _initialSetupTab AndAlso _adminUserName IsNot Nothing Then
            _adminUserName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The second name box gets a copy of the trimmed Text20 only while it is still blank, so a
    ''' value already typed there is never overwritten.
    ''' </summary>
    Private Sub Text20_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text20.LostFocus
        On Error Resume Next
        If Text2.Text.Trim = "" Then
            Text2.Text = Text20.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' checkGSTIN runs first, and a No answer to any of its questions cancels at once. After that,
    ''' a blank GSTIN passes through IsValidGstNo, and otherwise either IsValidGstNo or VerifyGSTNo
    ''' accepting the text is enough.
    ''' </summary>
    Private Sub Text17_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        On Error Resume Next
        Dim bValue As Boolean
        bValue = checkGSTIN()
        If bValue = False Then e.Cancel = True : Exit Sub
        bValue = IsValidGstNo(Text17.Text)
        If bValue = True Or PmsGstValidationDll.CommonMod.VerifyGSTNo(Text17.Text) = True Then
            e.Cancel = False
        Else
            MessageBox.Show("Invalid GST NO.")
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Reads the integer code from GSTNOChecking and asks the user to confirm the cases it
    ''' understands. Returns False only when the user answers No, and True in every other case,
    ''' including party types it does not name.
    ''' </summary>
    Public Function checkGSTIN() As Boolean
        On Error Resume Next
        Dim strMsg As String = String.Empty
        Dim lReturn As Integer
        Text17.BackColor = System.Drawing.Color.White
        ' The GSTIN, state code and PAN are passed trimmed except the PAN. This code shows
        ' messages only for the codes 1, 2, 3 and 7, and any other code gets no prompt.
        lReturn = GSTNOChecking(Text17.Text.Trim, TxtScode.Text.Trim, txtpancard.Text)
        ' The party type is compared here as typed after trimming, with no uppercasing, unlike
        ' Combo9_Validating. A lowercase "regular (registered)" therefore matches neither group.
        If Combo9.Text.Trim = "REGULAR (REGISTERED)" Or Combo9.Text.Trim = "COMPOSITION (REGISTERED)" Then
            '3   GSTIN(Regular And Composition)
            If lReturn = 1 Then
                strMsg = "You Have Selected REGULAR(REGISTERED) Or COMPOSITION(REGISTERED)." & vbCr & vbCr _
                          & "GSTIN Is Blank." & vbCr & vbCr & "Do You Want To Continue?"
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt rejects the
                ' GSTIN.
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf lReturn = 2 Then
                strMsg = "GSTIN Must Have 15 Character." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf lReturn = 3 Then
                strMsg = "State Code Is Mismatching. First 2 Character Of GSTIN Is State Code." & vbCr & vbCr _
                           & "Do You Want To Continue?"
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf lReturn = 7 Then
                strMsg = "Last(15th) Character Should Be 0-9 Or A-Z." & vbCr & vbCr _
                         & "Do You Want To Continue?"
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            End If

        ElseIf Combo9.Text.Trim = "UNREGISTERED" Or Combo9.Text.Trim = "END USER" Or Combo9.Text.Trim = "UIN" Then 'added on 16/10/13 DORLELIO UIN
            ' For the unregistered, end-user and UIN types, only a non-empty GSTIN raises a
            ' question. A blank one is accepted quietly.
            If Text17.Text.Trim.Length > 0 Then
                strMsg = "You Have Selected Party Type As " & Combo9.Text & "," & vbCr _
                           & "You Have Entered GSTIN No." & vbCr & vbCr _
                           & "Do You Want To Continue?"
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shared and free of form state, so it can be called without an instance. Blank input counts
    ''' as valid, and other input must pass VerifyGSTNo and then the check character test.
    ''' </summary>
    Public Shared Function IsValidGstNo(ByVal GSTIN As String) As Boolean
        Dim IsValid As Boolean = False
        GSTIN = GSTIN.Trim()
        ' After trimming, Nothing is not possible, because the Trim call before this line already
        ' needs a non-Nothing string.
        If String.IsNullOrEmpty(GSTIN) Then
            IsValid = True
        Else
            If PmsGstValidationDll.CommonMod.VerifyGSTNo(GSTIN) Then
                ' The last character must equal the check character worked out from all the
                ' characters before it. For a 15-character GSTIN, the first 14 characters give the
                ' expected 15th.
                IsValid = GSTIN(GSTIN.Length - 1).Equals(GenerateCheckSum(GSTIN.Substring(0, GSTIN.Length - 1)))
            Else
                IsValid = False
            End If
        End If

        Return IsValid
    End Function

    ''' <summary>
    ''' Works out one check character from the alphabet in CHECKSUM_CHARS. Each character's position
    ''' in that alphabet is weighted, folded and summed, and the total chooses the result from the
    ''' same alphabet.
    ''' </summary>
    Private Shared Function GenerateCheckSum(GSTIN As String) As Char
        Dim factor As Integer = 2
        Dim sum As Integer = 0
        Dim checkCodePoint As Integer = 0
        ' GenerateCheckSum throws on empty input because IsValidGstNo calls it only after the
        ' empty case has been dealt with.
        If String.IsNullOrEmpty(GSTIN) Then
            Throw New Exception("GSTIN supplied for checkdigit calculation is null")
        End If
        Dim cpChars As Char() = CHECKSUM_CHARS.ToCharArray()
        Dim inputChars As Char() = GSTIN.ToUpper().ToCharArray()
        ' The alphabet's length m is the modulus for every step below.
        Dim factorMod As Integer = cpChars.Length
        ' The loop walks from the rightmost character to the left. Input is uppercased first, so
        ' lowercase letters find their uppercase positions.
        For i As Integer = inputChars.Length - 1 To 0 Step -1
            Dim codePoint As Integer = -1
            For j As Integer = 0 To cpChars.Length - 1
                If cpChars(j) = inputChars(i) Then
                    codePoint = j
                    Exit For
                End If
            Next
            Dim digit As Integer = factor * codePoint
            ' Weights alternate 2, 1, 2 and so on. The rightmost input character gets 2.
            factor = If((factor = 2), 1, 2)
            ' Each product is written in base m and its two digits are added. If m were 10, a
            ' position of 7 weighted by 2 gives 14, which folds to 1 + 4 = 5. Positions are below
            ' m and weights are at most 2, so the quotient is 0 or 1.
            digit = (digit \ factorMod) + (digit Mod factorMod)
            sum += digit
        Next
        ' The check index is the amount that would bring the sum up to a multiple of m. With m =
        ' 10, a sum of 23 gives 7. A sum of 30 gives 10 Mod 10 = 0, and the outer Mod is what
        ' keeps the index inside the alphabet.
        checkCodePoint = (factorMod - (sum Mod factorMod)) Mod factorMod
        Return cpChars(checkCodePoint)
    End Function

    ''' <summary>
    ''' The button's caption acts as the upload state. "UPLOAD" hands the form and Picture1 to
    ''' FirstBankInformationQrUpload, while "REMOVE" clears both images and the stored path but
    ''' leaves the caption unchanged.
    ''' </summary>
    Private Sub Picture1_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        On Error Resume Next
        If Me.BtnFirstUpload.Text = "UPLOAD" Then
            Call FirstBankInformationQrUpload(Me, Picture1, Nothing)
        ElseIf Me.BtnFirstUpload.Text = "REMOVE" Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            If Val(Picture1.BackgroundImage) = 0 Then txtUploadQrCodepath.Text = ""
            If IsNothing(Image3.Image) Then txtUploadQrCodepath.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' In the UPLOAD state this does the same as double-clicking the picture. In the REMOVE state
    ''' it clears the images and the path, and then sets the caption to match.
    ''' </summary>
    Private Sub BtnFirstUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirstUpload.Click
        On Error Resume Next
        If Me.BtnFirstUpload.Text = "UPLOAD" Then
            Call Picture1_DoubleClick(Picture1, New System.EventArgs())

        ElseIf Me.BtnFirstUpload.Text = "REMOVE" Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            ' In modify mode, and only when both boxes already hold text, the current QR path is
            ' copied into txtRemoveQrCode before the path is cleared below.
            If Me.Command4.Text = "&Modify" Then
                If txtUploadQrCodepath.Text.Trim <> "" Then
                    If txtRemoveQrCode.Text.Trim.Length > 0 Then
                        txtRemoveQrCode.Text = txtUploadQrCodepath.Text
                    End If
                End If
            End If

            If Val(Picture1.BackgroundImage) = 0 Then txtUploadQrCodepath.Text = ""
            If Val(Image3.Image) = 0 Then txtUploadQrCodepath.Text = ""
            ' The caption follows whether Image3 still holds an image. Image3 was cleared above,
            ' so after a removal the button reads "UPLOAD" again.
            If IsNothing(Image3.Image) Then
                Me.BtnFirstUpload.Text = "UPLOAD"
            Else
                Me.BtnFirstUpload.Text = "REMOVE"

            End If
        End If

    End Sub

End Class
