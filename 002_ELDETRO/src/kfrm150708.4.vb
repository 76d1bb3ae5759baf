' Event handlers for the doctor, medicine, dosage, numeric and Text2 entry boxes of this form.
' Each box turns lime on Enter and gets its idle color back on Leave, and Enter usually moves
' focus on with a sent Tab. When the doctor, medicine or dosage box is empty, Enter, Down arrow, a
' double-click or any keystroke (depending on the box) opens Sk_MultiColSelectionWindow with a
' query. The chosen row is written into the box and a companion box (Text17, Text19, Text21), and
' SK_Strvalidate then checks the pair. kmdl150708 routines and focus moves then carry the entry
' on, so the handlers share state only through the controls.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

Imports System.Math
Imports pmsCommonNet4
Partial Friend Class kfrm150708
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the doctor box. Enter is turned into a Tab so focus advances, and an empty box opens
    ''' the doctor picker before the key is processed further.
    ''' </summary>
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        Dim Ch As Short
        Ch = VB.Asc(eventArgs.KeyChar)
        If Ch = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        ' This test sits outside the Enter check, so any keystroke on an empty box opens the
        ' picker, not just Enter.
        If Text16.Text = "" Then
            Dim Cols As String
            Dim ColWidth As String
            Dim ColsAlign As String
            ' The captions, widths and alignment codes are parallel comma lists of ten entries
            ' each, one per column of the SELECT below. Adding a column means extending all four
            ' in the same order.
            Cols = "S.NO.,DOCTOR NAME,REG.NO.,QUALIFICATION,ADDRESS1,ADDRESS2,CITY,PHONE NO.,FEES,VALIDATION"
            ColWidth = "675,2500,2000,2000,3000,3000,1500,1500,800,1500"
            ColsAlign = "7,1,1,1,1,1,1,1,7,7"
            Dim Str As String
            Str = "SELECT sno,pname,regno,qualification,address1,address2,city,phone1,consultfees,validdays FROM doctor  order by sno asc"
            Dim str1 As String

            ' A second query, limited to rows with addinformation=true, is passed alongside the
            ' full list. Both keep the same ten columns so they share the captions above.
            str1 = "SELECT sno,pname,regno,qualification,address1,address2,city,phone1,consultfees,validdays FROM doctor where addinformation=true order by sno asc"
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text16, Str, pms.G_Con, Text17, Cols, ColWidth, ColsAlign, 1, 1, Nothing, "LIST OF DOCTORS", 1, 1, str1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' Rechecks the sno/pname pair written by the picker against the doctor table before
            ' the doctor's details are read.
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text16, Text17, "sno", "pname", "doctor", pms.G_Con, "")
            ' Reads the selected doctor's details after validation, so it relies on Text16/Text17
            ' already holding the chosen row.
            kmdl150708.K_Read_DoctorsDetails_By_SNo()
            ' A positive number in Text22 checks and focuses Check4. Blank or zero skips ahead to
            ' txtConsultAfter. Val gives 0 for blank or non-numeric text, so "" takes the Else
            ' path.
            If Val(Text22.Text) > 0 Then
                Check4.CheckState = System.Windows.Forms.CheckState.Checked
                Check4.Focus()
            Else
                txtConsultAfter.Focus()
            End If
        End If
    End Sub

    Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        Text16.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Runs the same sno/pname lookup on the doctor table when the box is validated.
    ''' </summary>
    Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Tm_Flag As Boolean
        Tm_Flag = Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text16, Text17, "sno", "pname", "doctor", pms.G_Con, "")
        If Not Tm_Flag Then Cancel = True
    End Sub

    ''' <summary>
    ''' The trimmed test makes a box holding only spaces count as empty, so FLX3 is hidden for "   "
    ''' and shown for any real text.
    ''' </summary>
    Private Sub Text18_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.TextChanged
        If LTrim(RTrim(Text18.Text)) = "" Then
            FLX3.Visible = False
        Else
            FLX3.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the medicine picker only when the box is empty, the same sequence the Enter key and
    ''' Down arrow handlers below use.
    ''' </summary>
    Sub Text18_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.DoubleClick
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim Cols As String
        Dim ColWidth As String
        Dim ColsAlign As String
        Dim objPmsObj As New pmsCommonNet4.pmsPartyProductInformation

        If Text18.Text = "" Then
            Cols = "P.NO,PRODUCT NAME,P.CODE,CUR QTY,PACKING,COMPANY,GROUP"
            ColWidth = "1000,3000,1500,1500,1000,3000,2000"
            ColsAlign = "1,1,1,7,7,1,1"
            ' Lists every product once per pno1/pname/code/packing/company/group row. The LEFT
            ' JOINs keep products that have no party or no stock rows. Stock quantities are
            ' summed, and the format's second section shows a negative total in braces, so a sum
            ' of -5 displays as {5}. Packing is built from pack1 and pack2, giving 10 and 2 as "10
            ' X 2".
            Str = "SELECT product.Pno1, product.pname , product.Pno AS PNO, Format(Sum(Stock.Quantity),'########0;{########0}') AS [CURR QTY], Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, party.pname AS COMPANY, product.groupname AS [GROUP] FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN stock ON product.Pno1 = stock.pno1 GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname order by product.pname asc"
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text18, Str, pms.G_Con, Text19, Cols, ColWidth, ColsAlign, 1, 0, Nothing, "LIST OF MEDICINES", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text18, Text19, "pno1", "pname", "product", pms.G_Con, "")
            ' Runs after the pair is validated, so the duplicate check sees the medicine just
            ' chosen.
            kmdl150708.K_CheckDpl_Medicine_Recom_InGrid()
            ' Similar-by-composition products are loaded into FLX3 only when a positive product
            ' number came back. Val("") is 0, so a cancelled pick skips the call.
            If Val(Text19.Text) > 0 Then objPmsObj.asSimilarProductsByComposition(Text19.Text, pms.G_Con.ConnectionString, FLX3)
            If Check3.CheckState <> System.Windows.Forms.CheckState.Checked Then
                Text20.Focus()
            Else
                Text20.Focus()
            End If
        End If
    End Sub

    Private Sub Text18_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text18.MouseMove
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.Lime
        DateFormatDll.Module1.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Key routing for the medicine box. Each test is independent, so one key event can hit more
    ''' than one branch.
    ''' </summary>
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        Dim Str As String = String.Empty

        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape (27) sends focus back to MaskEdBox2.
        If eventArgs.KeyCode = 27 Then MaskEdBox2.Focus()
        ' Enter (13) with a filled box and Check3 unchecked (1 is Checked) moves straight to the
        ' dosage box. An empty box on Enter is handled by the KeyPress handler instead.
        If eventArgs.KeyCode = 13 And Check3.CheckState <> 1 And Text18.Text <> "" Then Text20.Focus()
        ' And binds tighter than Or, so this reads as F9 (120) or Ctrl+A (65). Either one sets
        ' chkF9 and moves focus to dg.
        If eventArgs.KeyCode = 120 Or eventArgs.Control And eventArgs.KeyCode = 65 Then
            chkF9.CheckState = System.Windows.Forms.CheckState.Checked
            dg.Focus()
        End If
        ' Page Down (34) adds the current medicine entry through kmdl150708.
        If eventArgs.KeyCode = 34 Then kmdl150708.K_Medicine_Recom_GridAdd()
        Dim Cols As String
        Dim ColWidth As String
        Dim ColsAlign As String
        Dim objPmsObj As New pmsCommonNet4.pmsPartyProductInformation
        ' Down arrow (40) on an empty box opens the same medicine picker as a double-click.
        If eventArgs.KeyCode = 40 Then
            If Text18.Text = "" Then
                Cols = "P.NO,PRODUCT NAME,P.CODE,CUR QTY,PACKING,COMPANY,GROUP"
                ColWidth = "1000,3000,1500,1500,1000,3000,2000"
                ColsAlign = "1,1,1,7,7,1,1"
                Str = "SELECT product.Pno1, product.pname , product.Pno AS PNO, Format(Sum(Stock.Quantity),'########0;{########0}') AS [CURR QTY], Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, party.pname AS COMPANY, product.groupname AS [GROUP] FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN stock ON product.Pno1 = stock.pno1 GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname order by product.pname asc"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text18, Str, pms.G_Con, Text19, Cols, ColWidth, ColsAlign, 1, 0, Nothing, "LIST OF MEDICINES", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text18, Text19, "pno1", "pname", "product", pms.G_Con, "")
                kmdl150708.K_CheckDpl_Medicine_Recom_InGrid()
                If Val(Text19.Text) > 0 Then objPmsObj.asSimilarProductsByComposition(Text19.Text, pms.G_Con.ConnectionString, FLX3)
                If Check3.CheckState <> 1 Then
                    Text20.Focus()
                Else
                    Text20.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty medicine box opens the picker. A non-empty box on Enter is moved on by the
    ''' KeyDown handler.
    ''' </summary>
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        Dim Ch As Short
        Dim Str As String = String.Empty
        Dim Cols As String
        Dim ColWidth As String
        Dim ColsAlign As String
        Dim objPmsObj As New pmsCommonNet4.pmsPartyProductInformation
        Ch = VB.Asc(eventArgs.KeyChar)
        If Ch = 13 Then
            If Text18.Text = "" Then
                Cols = "P.NO,PRODUCT NAME,P.CODE,CUR QTY,PACKING,COMPANY,GROUP"
                ColWidth = "1000,3000,1500,1500,1000,3000,2000"
                ColsAlign = "1,1,1,7,7,1,1"
                Str = "SELECT product.Pno1, product.pname , product.Pno AS PNO, Format(Sum(Stock.Quantity),'########0;{########0}') AS [CURR QTY], Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, party.pname AS COMPANY, product.groupname AS [GROUP] FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN stock ON product.Pno1 = stock.pno1 GROUP BY product.Pno1, product.pname, product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname order by product.pname asc"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text18, Str, pms.G_Con, Text19, Cols, ColWidth, ColsAlign, 1, 0, Nothing, "LIST OF MEDICINES", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text18, Text19, "pno1", "pname", "product", pms.G_Con, "")
                kmdl150708.K_CheckDpl_Medicine_Recom_InGrid()
                If Val(Text19.Text) > 0 Then objPmsObj.asSimilarProductsByComposition(Text19.Text, pms.G_Con.ConnectionString, FLX3)
                If Check3.CheckState <> 1 Then
                    Text20.Focus()
                Else
                    Text20.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Leave the entry is checked against Product with SK_StrvalidateProd, which also receives
    ''' "PNo". The composition for the resulting product number is then loaded.
    ''' </summary>
    Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
        Dim Tm_Flag As Boolean
        On Error Resume Next
        Text18.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        ' A blank name zeroes the code box first, so the check below works with product number "0"
        ' and not a stale code. Option Strict Off turns the 0 into the text "0".
        If LTrim(RTrim(Text18.Text)) = "" Then Text19.Text = 0
        Tm_Flag = Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(Text18, Text19, "Pno1", "pname", "Product", pms.G_Con, "PNo")
        ' When the check fails, the text is cleared and the double-click handler is called.
        ' Because the box is now empty, that call reopens the medicine picker.
        If Not Tm_Flag Then
            MsgBox("Invalid Entry")
            Text18.Text = ""
            Text18_DoubleClick(Text18, New System.EventArgs())
        End If
        ' Val turns a blank or non-numeric code into 0, so CInt never sees text it cannot convert.
        kmdl150708.dm_GetProductComposition(CInt(Val(Text19.Text)))
        ' Copies whatever name is in the box after the check into the composition heading.
        lblCompHeading.Text = Text18.Text
    End Sub

    ''' <summary>
    ''' Opens the dosage picker on an empty box, writing the name to Text20 and the dosage number to
    ''' Text21, then moves on to Text11.
    ''' </summary>
    Private Sub Text20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim Cols As String
        Dim ColWidth As String
        Dim ColsAlign As String
        If Text20.Text = "" Then
            Cols = "DOSAGE NAME,DOSAGE NO."
            ColWidth = "2500,1285"
            ColsAlign = "1,7"
            ' Dosages are listed in dosageno order; the name is the first column, matching the
            ' captions above.
            Str = "SELECT dosagename,dosageno FROM dosage order by dosageno asc"
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text20, Str, pms.G_Con, Text21, Cols, ColWidth, ColsAlign, 0, 0, Nothing, "LIST OF DOSAGE", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text20, Text21, "dosageno", "dosagename", "dosage", pms.G_Con, "")
            Text11.Focus()
        End If
    End Sub

    Private Sub Text20_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text20.MouseMove
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.Lime
        DateFormatDll.Module1.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Key routing for the dosage box.
    ''' </summary>
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Dim Str As String = String.Empty
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Enter with a filled box and Check3 unchecked sends a Tab to advance.
        If eventArgs.KeyCode = 13 And Text20.Text <> "" And Check3.CheckState <> 1 Then SendKeys.Send("{tab}")
        If eventArgs.KeyCode = 120 Or eventArgs.Shift = 2 And eventArgs.KeyCode = 65 Then
        End If
        ' Page Down adds the entry through kmdl150708 and then clears txtMIndex, so that box is
        ' blank for the next entry.
        If eventArgs.KeyCode = Keys.Next Then
            kmdl150708.K_Medicine_Recom_GridAdd()
            txtMIndex.Text = ""
        End If
        ' Down arrow on an empty box opens the dosage picker and then focuses Text11.
        If eventArgs.KeyCode = 40 Then
            Dim Cols As String
            Dim ColWidth As String
            Dim ColsAlign As String
            If Text20.Text = "" Then
                Cols = "DOSAGE NAME,DOSAGE NO."
                ColWidth = "2500,1285"
                ColsAlign = "1,7"
                Str = "SELECT dosagename,dosageno FROM dosage order by dosageno asc"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text20, Str, pms.G_Con, Text21, Cols, ColWidth, ColsAlign, 0, 0, Nothing, "LIST OF DOSAGE", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text20, Text21, "dosageno", "dosagename", "dosage", pms.G_Con, "")
                Text11.Focus()
            End If
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        Dim Ch As Short
        Dim Str As String = String.Empty
        Ch = VB.Asc(eventArgs.KeyChar)
        ' Every key except Escape opens the picker when the box is empty, and a Tab follows the
        ' pick. Escape is excluded so it can leave an empty box without the list appearing.
        If Ch <> 27 Then
            If Text20.Text = "" Then
                Dim Cols As String
                Dim ColWidth As String
                Dim ColsAlign As String
                Cols = "DOSAGE NAME,DOSAGE NO."
                ColWidth = "2500,1285"
                ColsAlign = "1,7"
                Str = "SELECT dosagename,dosageno FROM dosage order by dosageno asc"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text20, Str, pms.G_Con, Text21, Cols, ColWidth, ColsAlign, 0, 0, Nothing, "LIST OF DOSAGE", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text20, Text21, "dosageno", "dosagename", "dosage", pms.G_Con, "")
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blank text passes, and any other text must match a dosagename exactly after trimming. A miss
    ''' shows a message and cancels, keeping focus in the box.
    ''' </summary>
    Public Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' The idle color is set here, before the blank-text exit, so it is restored on every path.
        Text20.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Dim DtTm As New DataTable
        If LTrim(RTrim(Text20.Text)) = "" Then
            Exit Sub
        End If
        Dim Str As String = String.Empty
        ' Single quotes are doubled so the name stays inside the SQL literal: A'B becomes 'A''B'.
        Str = "SELECT dosagename FROM dosage where dosagename ='" & Replace(LTrim(RTrim(Text20.Text)), "'", "''") & "'"
        ' This lookup goes through pms.ADOStrcnn and pmsFillDataTable, whereas the pickers use
        ' pms.G_Con.
        DtTm = KbModCommonForAll.pmsFillDataTable(Str, pms.ADOStrcnn)
        ' Zero rows means the typed name is not in the dosage table.
        If DtTm.Rows.Count = 0 Then
            MsgBox("Invalid Entry.")
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
    End Sub

    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        Dim Ch As Short
        Ch = VB.Asc(eventArgs.KeyChar)
        If Ch = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
    End Sub

    Private Sub Text22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text22_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text22.MouseMove
    End Sub

    ''' <summary>
    ''' Text22 accepts a blank or a non-negative number. "" and "12" pass, while "abc" and "-5"
    ''' cancel and keep focus in the box.
    ''' </summary>
    Private Sub Text22_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text22.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Non-numeric text is rejected only when something other than spaces remains, so "  "
        ' passes like an empty box.
        If Not IsNumeric(Text22.Text) Then
            If Len(LTrim(RTrim(Text22.Text))) > 0 Then Cancel = True
        Else
            ' A numeric value below zero is rejected; zero itself is allowed.
            If Val(Text22.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        Dim Ch As Short
        Ch = VB.Asc(eventArgs.KeyChar)
        If Ch = 13 Then SendKeys.Send("{tab}")
    End Sub

    Private Sub Text23_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text23.MouseMove
    End Sub

    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
    End Sub

    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Me.ActiveControl)
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseMove
    End Sub

    ''' <summary>
    ''' Text2 passes the key event to Keyb first and then offers master and narration lookups.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' F2 (113) appears with and without modifiers, so any F2 qualifies. Insert (45) and Ctrl+D
        ' also call GetNMaster for Text2.
        If eventArgs.KeyCode = 113 Or eventArgs.KeyCode = 113 And eventArgs.Control Or eventArgs.KeyCode = 113 And eventArgs.Alt Or eventArgs.KeyCode = 45 Or eventArgs.KeyCode = 68 And eventArgs.Control Then Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text2)
        ' Shift+F2 also satisfies the F2 test above, so GetNMaster runs first and then the
        ' patient/address narration lookup. The lookup gets the length of the selected text.
        If eventArgs.KeyCode = 113 And eventArgs.Shift Then
            Sk_ModGlobalForDAO.SK_GetNarration_PMS("patient", "address", Text2, Len(Text2.SelectedText), 0)
        End If
    End Sub

    ''' <summary>
    ''' Each typed character goes through two conversions, ChangeToUCase and then
    ''' KeyValidateSpecialChar. Whatever the second returns is the character the box receives.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KFullBackup.ChangeToUCase(VB.Asc(eventArgs.KeyChar)))
        ' Enter is tested after the first conversion, so the Tab is sent based on that result,
        ' before the special-character check runs.
        If VB.Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(VB.Asc(eventArgs.KeyChar)))
    End Sub
End Class
