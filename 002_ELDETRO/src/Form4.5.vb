' Event handlers for the product master form. Combo9 validation checks a party id against
' Mytable3. Command1 confirms and saves the product, logs it, and then either clears the form for
' the next entry or passes the new name and code back through globals and closes. Most other
' buttons open a tax, composition, godown or detail master tied to one field. Handlers share
' module-wide state: Menu4, ProductCre, globalPrdCtr, G_Con and Capt. Every button turns red on
' focus and lime when focus leaves.
Imports PmsUtl
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Form4
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Accepts text whose last space-separated token is the numeric party id. For example, "ABC
    ''' TRADERS 42" gives LastIndexOf(" ") = 11, so the substring starts at 12 and yields 42. Text
    ''' with no space gives position 0, so the whole text is converted. If conversion fails, Resume
    ''' Next skips the assignment and the seek runs with intPId still 0.
    ''' </summary>
    Private Sub Combo9_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo9.Validating
        On Error Resume Next
        Dim strPartyName As String = String.Empty
        Dim intPId, intposition As Integer

        ' Seek looks up by the current index, so "party1" must be selected before the lookup.
        Mytable3.Index = "party1"

        strPartyName = Combo9.Text.Trim

        ' An empty combo passes validation without touching the table.
        If strPartyName = "" Then
            Exit Sub
        End If

        intposition = strPartyName.LastIndexOf(" ") + 1
        intPId = CInt(strPartyName.Substring(intposition))


        Mytable3.Seek("=", intPId)

        If Mytable3.NoMatch = True Then
            MsgBox("Invalid Entry")
            ' Cancelling the Validating event keeps focus in Combo9 until a matching id is
            ' entered.
            eventArgs.Cancel = True
        End If
        strPartyName = Nothing
    End Sub
    ''' <summary>
    ''' Saves the product after a Yes/No confirmation. The order is: ProductCheck gate, prompt,
    ''' save, user log, optional multi-unit accept, activity record, then reset or hand-back.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Any runtime error jumps to Commad1Err, which resumes at the statement after the failure.
        ' A failing step therefore does not stop the later ones.
        On Error GoTo Commad1Err

        Dim Button, ff, st As String
        Dim response As MsgBoxResult
        Dim msgstyle As MsgBoxStyle
        Dim productExist As Integer
        Dim GenCode As String
        ' A ProductCheck result of 2 ends the click before the user is even asked to confirm.
        productExist = ProductCheck(Me)
        If productExist = 2 Then Exit Sub
        Dim mycode As Integer
        Dim myname As String
        ' The code and name are read now, before saving. The hand-back branch later uses these
        ' values rather than the controls.
        mycode = Val(Text7.Text)
        myname = Text2.Text
        Capt = My.Application.Info.Title & "(" & Me.Text & ")"

        msgstyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        ff = LTrim(RTrim(Command1.Text))

        ' Mid from position 2 drops the first caption character. For example, "&Accept" gives "
        ' Accept !!! " followed by a carriage return and "Are You Sure ?".
        Button = Space(4) & Mid(ff, 2, Len(ff)) & " !!! " & Chr(13) & "Are You Sure ?"
        response = MsgBox(Button, msgstyle, Capt)

        Dim objUserLogModel As New List(Of UserLogModel)
        ' The log screen code is 1 when the caption without its ampersand is "Accept" and 2
        ' otherwise. The module id text follows from that code.
        Dim iScreenCode As Integer = IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2)
        Dim iModuleID As String = IIf(iScreenCode = 1, "Product Entry", "Product Edit")
        Dim iTextCode As String = ""
        Dim rs As New ADODB.Recordset

        ' Only a Yes answer saves. Selecting the "product1" index and calling getNewProductRow at
        ' the end still run on No.
        If response = MsgBoxResult.Yes Then
            Dim rr As Integer

            ' st gets the numeric value of Text7 in both branches. Only when Menu4 is 501 is
            ' JK_AcceptAll also called, with the code, "product" and this window's handle as a
            ' string.
            If Menu4 = 501 Then
                st = Val(Text7.Text)
                pmsessgballProduct.JK_AcceptAll(Text7.Text, "product", Me.Handle.ToInt32.ToString())
            Else
                st = Val(Text7.Text)
            End If


            ' The same list is given to ProductAdd and then to WriteUserlog, together with the
            ' code in st and the screen code.
            ProductAdd(Me, objUserLogModel)

            WriteUserlog(iModuleID, st, "MASTERCREATION", "", "", "", "", "", objUserLogModel, iScreenCode, 0)
            dmEnableMultiunitParameter()
            ' Multi-unit data is accepted only when sectorId is 5 or useMultiUnit is 1. The third
            ' argument is 0 for the "&Accept" caption and 1 otherwise.
            If sectorId = 5 Or useMultiUnit = 1 Then
                Dim objclsMultiUnitUC As New pmsClsMultiUnit_UC
                If Command1.Text = "&Accept" Then
                    objclsMultiUnitUC.dmAcceptMultiUnit(dtMUnitPUR, Text7.Text, 0, 4101, 2, False)
                Else
                    objclsMultiUnitUC.dmAcceptMultiUnit(dtMUnitPUR, Text7.Text, 1, 4101, 2, False)
                End If
            End If
            ' The activity is recorded as "ADD" for the "&Accept" caption and as "MOD" for any
            ' other caption.
            SK_G_Mod_Globalfunction.pmsComputerProdActivity(Val(Text7.Text), IIf(Command1.Text = "&Accept", "ADD", "MOD"))


            ' With Frame8 visible the form stays open for another entry. ProductNo runs, the name,
            ' both grids and Check1 are cleared, and focus goes to the group name if Combo8 is
            ' blank, otherwise to the name field.
            If Frame8.Visible = True Then
                ProductNo(Me)
                Text2.Text = ""
                dgComposition.Rows.Clear()

                DataGridView1.Rows.Clear()
                Check1.CheckState = CheckState.Unchecked

                If Len(LTrim(RTrim(Combo8.Text))) = 0 Then
                    txtGroupName.Focus()
                Else
                    Text2.Focus()
                End If


            Else

                ' The three hand-back globals are reset first, so a caller sees blanks unless
                ' ProductCre is 1.
                NewProductNameFromMasterCalling = ""
                NewProductCodeFromMasterCalling = 0
                NewProductNameRplInOutFromMasterCalling = ""

                If ProductCre = 1 Then

                    NewProductNameFromMasterCalling = myname
                    NewProductCodeFromMasterCalling = mycode
                    ' The combined value is the name, three spaces and the code. For example,
                    ' "SOAP" with code 17 gives "SOAP   17".
                    NewProductNameRplInOutFromMasterCalling = myname & "   " & mycode
                    ProductCre = 0

' Re-queries the new code until a row is found, at most 11 times. rr starts at 0 and each empty
' result closes the recordset, adds 1 and jumps back, so the loop ends at rr = 11. A found row
' leaves the recordset open.
label:              If rr < 11 Then
                        GenCode = "select pno1 from product where pno1=" & mycode
                        rs.Open(GenCode, G_Con, 3, True)
                        If rs.RecordCount = 0 Then
                            rs.Close()
                            rr = rr + 1
                            GoTo label
                        End If
                    End If

                    ' asRefreshProduct is set to 1 on this path and to 0 on the other. Focus goes
                    ' back to the stored caller control before it is cleared and the form closes.
                    asRefreshProduct = 1

                    If Not globalPrdCtr Is Nothing Then
                        globalPrdCtr.Focus()
                    End If
                    globalPrdCtr = Nothing
                    Me.Close()
                Else
                    ' When ProductCre is not 1 the form stays open; with Menu4 501 it is reloaded
                    ' through ProductLoad and ISPRODALTER is set.
                    asRefreshProduct = 0
                    If Menu4 = 501 Then
                        ProductLoad(Me, 1)
                        ISPRODALTER = True
                    End If
                End If
            End If
            ' With Menu4 502 the saved code is written back to Text7, and its TextChanged handler
            ' is called directly so it runs as if the user had typed the code.
            If Menu4 = 502 Then
                Text7.Text = st
                Text7_TextChanged(Text7, New System.EventArgs())
                Text7.Focus()
                ISPRODALTER = True
            End If
            SSTab1.SelectedIndex = 0
            Text2.Focus()
        End If

        ' Runs whether or not the user confirmed, and also after errors because of Resume Next.
        Mytable8.Index = "product1"
        Call getNewProductRow()

        Exit Sub
' Resume Next returns to the statement after the one that failed.
Commad1Err:
        Resume Next

    End Sub
    ''' <summary>
    ''' Every button uses the same pair of handlers: red while focused, lime once focus leaves.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = Color.Red
    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        ' Key-down handling is left entirely to the shared Keyb routine.
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next
        ' Escape (27) moves focus away from the button: to Text2 when Menu4 is 501, otherwise to
        ' Text7.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Menu4 = 501 Then
                Text2.Focus()
            Else
                Text7.Focus()
            End If
        End If
        ' Reassigns the same character, so the key passes through unchanged.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Sets NewTaxNameCre to 1, then opens the tax master preset to "PURCHASE" and bound to Combo5.
    ''' The other tax buttons follow this pattern: 11 SALE/Combo7, 12 SALE/Combo16, 13
    ''' PURCHASE/Combo14, 14 SALE/Combo11, 20 PURCHASE/Combo19, 21 SALE/Combo20, 22
    ''' PURCHASE/Combo21.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        NewTaxNameCre = 1
        ' Declared as Object, so Combo4 is resolved late, at run time.
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "PURCHASE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo5, objForm, 1)
    End Sub
    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        Command10.BackColor = Color.Red
    End Sub
    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave

        On Error Resume Next
        Command10.BackColor = Color.Lime
    End Sub
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "SALE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo7, objForm, 1)
    End Sub
    Private Sub Command11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Enter
        On Error Resume Next
        Command11.BackColor = Color.Red
    End Sub
    Private Sub Command11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Leave
        On Error Resume Next
        Command11.BackColor = Color.Lime
    End Sub
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "SALE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo16, objForm, 1)
    End Sub
    Private Sub Command12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Enter
        On Error Resume Next
        Command12.BackColor = Color.Red
    End Sub
    Private Sub Command12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Leave
        On Error Resume Next
        Command12.BackColor = Color.Lime
    End Sub
    Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "PURCHASE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo14, objForm, 1)
    End Sub
    Private Sub Command13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Enter
        On Error Resume Next
        Command13.BackColor = Color.Red
    End Sub
    Private Sub Command13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Leave
        On Error Resume Next
        Command13.BackColor = Color.Lime
    End Sub
    Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "SALE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo11, objForm, 1)
    End Sub
    Private Sub Command14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Enter
        On Error Resume Next
        Command14.BackColor = Color.Red
    End Sub

    Private Sub Command14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Leave

        On Error Resume Next
        Command14.BackColor = Color.Lime
    End Sub
    Private Sub Command15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Click

        On Error Resume Next
        ' The Main instance is given the shared connection and Mytable328 before the composition
        ' master opens for txtComposition.
        Dim cls1 As New PmsConversionNet4.Main
        cls1.G_conJK = G_Con
        cls1.Mytable328JK = Mytable328
        Dim FormMasterJK As New PmsConversionNet4.pmscompositionmaster
        SK_G_Mod_Globalfunction.SK_MasterForm(txtComposition, FormMasterJK, 1)
    End Sub
    Private Sub Command15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Enter


        On Error Resume Next
        Command15.BackColor = Color.Red
    End Sub
    Private Sub Command15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Leave
        On Error Resume Next
        Command15.BackColor = Color.Lime
    End Sub
    Private Sub Command15_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command15.MouseMove

        On Error Resume Next

    End Sub
    Private Sub Command16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command16.Click

        On Error Resume Next
        Dim cls1 As New PmsConversionNet4.Main
        cls1.G_conJK = G_Con
        cls1.Mytable328JK = Mytable328
        ' Same setup as Command15, but it opens the godown master bound to txtGodown.
        Dim FormMasterJK As New PmsConversionNet4.pmsgodownmaster
        SK_G_Mod_Globalfunction.SK_MasterForm(txtGodown, FormMasterJK, 1)
    End Sub
    Private Sub Command16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command16.Enter
        On Error Resume Next
        Command16.BackColor = Color.Red
    End Sub
    Private Sub Command16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command16.Leave
        On Error Resume Next
        Command16.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' The caption decides the action. "BROWSE" runs the Picture1 double-click handler; "REMOVE"
    ''' clears the background image and both image boxes.
    ''' </summary>
    Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click

        On Error Resume Next
        Dim mOpenFile, mRemoveFile As String

        mOpenFile = "BROWSE"
        mRemoveFile = "REMOVE"

        If Command17.Text = mOpenFile Then
            Picture1_DoubleClick(eventSender, New System.EventArgs())
        ElseIf Command17.Text = mRemoveFile Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            Image1.Image = Nothing

            ' When Menu4 is 502 or 503 and a file name is on record, it is copied to
            ' TxtRemoveFileName. Because this happens only while that field is empty, the first
            ' removed name is kept across repeated removals.
            If Menu4 = 502 Or Menu4 = 503 Then
                If Not Text53.Text.Trim = "" Then
                    If TxtRemoveFileName.Text.Trim.Length = 0 Then
                        TxtRemoveFileName.Text = Text53.Text
                    End If
                End If
            End If

            ' Both images were just cleared, so Text53 is blanked and the caption goes back to
            ' "BROWSE".
            If Picture1.BackgroundImage Is Nothing Then
                Text53.Text = ""
            End If
            If IsNothing(Image3.Image) Then
                Text53.Text = ""
            End If

            If IsNothing(Image3.Image) Then
                Command17.Text = mOpenFile
            Else
                Command17.Text = mRemoveFile
            End If
        End If
        mRemoveFile = Nothing
        mOpenFile = Nothing
    End Sub
    Private Sub Command17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Enter
        On Error Resume Next
        Command17.BackColor = Color.Red
    End Sub
    Private Sub Command17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Leave
        On Error Resume Next
        Command17.BackColor = Color.Lime
    End Sub
    Private Sub Command17_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command17.MouseMove
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Opens a font dialog preset to "krishna", not bold, 9 point. The dialog result is not
    ''' checked, so the dialog's font is copied to Text31 one property at a time even on Cancel. The
    ''' font name is then stored in parameter2.
    ''' </summary>
    Private Sub Command18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Click

        On Error Resume Next
        Dim rs As New ADODB.Recordset
        Dim st As String = String.Empty


        st = ""
        Dim langRefno As Integer = 0

        Dim MyDialog As New FontDialog

        With MyDialog
            .ShowEffects = True
            .Font = FontChangeName(.Font, "krishna")
            .Font = FontChangeBold(.Font, False)
            .Font = FontChangeSize(.Font, 9)
            .ShowDialog()

            Text31.Font = FontChangeName(Text31.Font, .Font.Name)
            Text31.Font = FontChangeSize(Text31.Font, .Font.Size)
            Text31.Font = FontChangeBold(Text31.Font, .Font.Bold)
            Text31.Font = FontChangeItalic(Text31.Font, .Font.Italic)
            Text31.Font = FontChangeUnderline(Text31.Font, .Font.Underline)
            Text31.Font = FontChangeStrikeout(Text31.Font, .Font.Strikeout)
        End With

        If rs.State = 1 Then rs.Close()
        ' The column is selected under the alias asFontName so the update below can address it by
        ' that name.
        st = "select FieldValue1, FiledValue2 as asFontName from parameter2 where FieldName1='CurrentLanguage'"
        ' Cursor type 3 and lock type 2 are ADO's static cursor and pessimistic lock, which allow
        ' the in-place update.
        rs.Open(st, G_Con, 3, 2)
        langRefno = rs.RecordCount
        ' Only the current, first row is updated, and only when the CurrentLanguage row exists.
        ' With no row, nothing is written.
        If langRefno > 0 Then
            rs.Fields("asFontName").Value = MyDialog.Font.Name
            rs.Update()
        End If
        If Not rs Is Nothing Then rs.Close()


        MyDialog.Dispose() : rs = Nothing : st = Nothing
    End Sub
    ''' <summary>
    ''' Opens the product detail master through PmsConversionNet4.Main, passing the shared
    ''' connection and this form.
    ''' </summary>
    Private Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click

        On Error Resume Next
        Dim objForm As New PmsConversionNet4.Main
        objForm = New PmsConversionNet4.Main
        objForm.pmsShowpmsFrmProductDetailMaster(G_Con, Me)
    End Sub
    Private Sub Command19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Enter
        On Error Resume Next
        Command19.BackColor = Color.Red
    End Sub
    Private Sub Command19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Leave
        On Error Resume Next
        Command19.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' Asks for OK/Cancel before closing. For example, "&amp;Close" gives "    Close !!! " followed
    ''' by a carriage return and "Close This Window.".
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        On Error Resume Next
        Dim ff As Integer

        Dim Button, yu As String
        Dim msgstyle As Integer
        msgstyle = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
        Capt = My.Application.Info.Title & "(" & Me.Text & ")"
        Button = Command2.Text.Trim
        yu = Space(4) & Mid(Button, 2, Button.Length) & " !!! " & Chr(13) & "Close This Window."
        ff = MsgBox(yu, msgstyle, Capt)
        ' Runs before the answer is checked. When ProductCre is 1, focus returns to the caller
        ' control and the reference is cleared even if the user cancels.
        If ProductCre = 1 Then
            If Not globalPrdCtr Is Nothing Then
                globalPrdCtr.Focus()
                globalPrdCtr = Nothing
            End If
        End If


        ' Only OK closes the form, through dmCloseProductFormNow.
        If ff = MsgBoxResult.Ok Then

            dmCloseProductFormNow()
        End If
        ff = Nothing
        yu = Nothing
        Button = Nothing
        msgstyle = Nothing


    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = Color.Red
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Same Escape routing as Command1: Text2 when Menu4 is 501, otherwise Text7.
    ''' </summary>
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 27 Then
            If Menu4 = 501 Then
                Text2.Focus()
            Else
                Text7.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = Color.Lime
    End Sub
    Private Sub Command20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command20.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "PURCHASE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo19, objForm, 1)
    End Sub
    Private Sub Command20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command20.Enter
        On Error Resume Next
        Command20.BackColor = Color.Red
    End Sub
    Private Sub Command20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command20.Leave
        On Error Resume Next
        Command20.BackColor = Color.Lime
    End Sub
    Private Sub Command21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command21.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "SALE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo20, objForm, 1)
    End Sub
    Private Sub Command21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command21.Enter
        On Error Resume Next
        Command21.BackColor = Color.Red
    End Sub

    Private Sub Command21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command21.Leave

        On Error Resume Next
        Command21.BackColor = Color.Lime
    End Sub
    Private Sub Command22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command22.Click

        On Error Resume Next
        NewTaxNameCre = 1
        Dim objForm As Object = New Form19
        objForm.Combo4.Text = "PURCHASE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo21, objForm, 1)
    End Sub
    Private Sub Command22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command22.Enter
        On Error Resume Next
        Command22.BackColor = Color.Red
    End Sub
    Private Sub Command22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command22.Leave
        On Error Resume Next
        Command22.BackColor = Color.Lime
    End Sub
End Class
