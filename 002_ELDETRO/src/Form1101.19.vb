' Event handlers for the text boxes on Form1101. When a box gets focus its text is selected. Arrow
' and Enter keys are passed to DateFormatDLL.Module1.Keyb and KeyF. Validating cancels bad numbers
' and rewrites good ones in a fixed format, and several Leave handlers recalculate totals through
' TransferOutCalTotal or ToutReturnCalAdd. Text6 checks an entered date against later rows of the
' transferout table. Text71 reads a record number from the end of Combo8's text and uses it to
' fill tax, MRP, rate and pack fields from Mytable8. Almost every handler starts with On Error
' Resume Next, so a failing statement is skipped rather than raised.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.ComponentModel
Imports Microsoft.Office.Interop '(object file)
Imports Microsoft.Office.Interop.Access


Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declared WithEvents so the Handles clauses below can bind this box's Enter, KeyDown and
	''' KeyPress events.
	''' </summary>
	Public WithEvents Text68 As System.Windows.Forms.TextBox
	Public WithEvents Text56 As System.Windows.Forms.TextBox
	
	''' <summary>
	''' The background is reset first, so the box turns white even when the helper check below ends
	''' the handler early. TransferOutCalTotal runs only when pmsStopRepeatedExecutionDoubleType
	''' returns False.
	''' </summary>
	Private Sub Text56_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.Leave

        On Error Resume Next

        Text56.BackColor = System.Drawing.Color.White

        If pmsStopRepeatedExecutionDoubleType(Text56, False, True) Then Exit Sub

        TransferOutCalTotal(Me)
    End Sub
    ''' <summary>
    ''' A blank box passes. Non-blank text that is not numeric cancels, which keeps focus here. A
    ''' numeric value is rewritten with two decimals, for example "12.5" becomes "12.50". Negative
    ''' values are not rejected in this box.
    ''' </summary>
    Public Sub Text56_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text56.Validating
        On Error Resume Next
        If Not IsNumeric(Text56.Text) Then
            If Text56.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            Text56.Text = Format(Val(Text56.Text), "########0.00")
        End If
    End Sub
    ''' <summary>
    ''' Text57 is lit lime while it has focus, and its Leave handler turns it white again.
    ''' </summary>
    Private Sub Text57_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text57.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text57)
        Text57.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' When Enter is pressed and Text57 holds a positive value, the values of Text57 and Text8 are
    ''' swapped and focus moves to Text1. If the value is zero, negative or not a number, focus
    ''' moves to Text32 instead. For example, with Text57 "5" and Text8 "2", Text8 gets the
    ''' DecimalUpto24 form of 5 and Text57 gets the DecimalUpto24Num form of 2.
    ''' </summary>
    Private Sub Text57_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text57.KeyPress

        On Error Resume Next

        Dim LocVar As String = String.Empty

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If Val(Text57.Text) > 0 Then

                ' Text8's old value has to be saved here, before the next line overwrites it;
                ' without this the swap would copy the new value back. LocVar is a String, and the
                ' conversion from Val's Double is implicit because Option Strict is Off.
                LocVar = Val(Text8.Text)
                Text8.Text = DecimalUpto24(Text57)
                Text57.Text = DecimalUpto24Num(LocVar)
                Text1.Focus()
            Else
                Text32.Focus()
            End If
        End If

        ' This assigns the key its own character code again, so an ordinary key press goes through
        ' as typed. The same line closes each KeyPress handler in this file.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        LocVar = Nothing
    End Sub
    Private Sub Text57_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text57.Leave

        On Error Resume Next

        Text57.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so declaring it does not attach it to Text57's Validating event. A
    ''' blank box passes. Non-numeric or negative text cancels, and any other value is rewritten
    ''' through DecimalUpto24.
    ''' </summary>
    Private Sub Text57_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        On Error Resume Next
        If Not IsNumeric(Text57.Text) Then
            If Text57.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text57.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text57.Text = DecimalUpto24(Text57)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text58 and the boxes Text61 to Text68 share one pattern. Enter selects the text, the Up
    ''' arrow goes to Keyb, and the Enter key goes to KeyF.
    ''' </summary>
    Private Sub Text58_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text58.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text58)
    End Sub
    ''' <summary>
    ''' Only the Up arrow is forwarded, and every other key is left to the control's default
    ''' handling.
    ''' </summary>
    Private Sub Text58_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text58.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text58_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text58.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Rejects non-blank text that is not numeric, and rejects negative numbers. Unlike Text56,
    ''' accepted text is left unformatted.
    ''' </summary>
    Private Sub Text58_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text58.Validating
        On Error Resume Next
        If Not IsNumeric(Text58.Text) Then
            If Text58.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text58.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' "/  /" is the masked box with no digits typed, so no tooltip is built for it. If the text is
    ''' only a partial date, CDate fails and On Error Resume Next skips the whole SetToolTip
    ''' statement.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged

        On Error Resume Next

        If Text6.Text.Trim <> "/  /" Then
            ToolTip1.SetToolTip(Text6, Format(CDate(Text6.Text), "dd/MM/yyyy"))
        End If
    End Sub
    ''' <summary>
    ''' Every key, not only the Up arrow, is passed to Keyb. This handler has no On Error statement,
    ''' so an exception from Keyb is not suppressed here.
    ''' </summary>
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        Call DateFormatDLL.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave

        On Error Resume Next

        Text6.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Validates the date in Text6. It first checks the date's form, then, only in accept mode,
    ''' checks whether any transferout invoice is dated after the entered date.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next

        Dim LocW_String As String = String.Empty
        Dim LocW_Series As String = String.Empty

        Dim LocW_DateOut As Integer
        Dim LocVar As Boolean
        Dim MyRdoLocVar As Integer

        Dim Mytable As Dao.Recordset

        ' The masked text is converted first, so IsDate below tests the converted value.
        Text6.Text = CStr(PmsUtl.Sk_MaskDateConversion(Text6.Text))

        If Not IsDate(Text6.Text) Then
            ' An invalid date is allowed only when IsMaskDateBlank reports an empty mask.
            ' Otherwise the event is cancelled and focus is forced back.
            LocVar = DateFormatDLL.Module1.IsMaskDateBlank(Text6)

            If LocVar = False Then
                eventArgs.Cancel = True
                Text6.Focus()
            End If
        Else
            ' A DateCheck result of 1 cancels the event. The text is rewritten through DateFormat
            ' whether or not it was cancelled.
            LocW_DateOut = DateCheck(Text6)
            If LocW_DateOut = 1 Then
                eventArgs.Cancel = True
            End If
            Text6.Text = DateFormat(Text6)
        End If

        ' The back-date check runs only while Command2 reads "&Accept" and the AllowBkDateInvoice
        ' parameter is not 4. For example, a stored "4" gives Val 4 and skips the check.
        If Command2.Text = "&Accept" Then
            If (Val(KbModCommonForAll.GetParameterDataTable("AllowBkDateInvoice", False, 0)) <> 4) Then
                ' When Combo17 is visible, the search is limited to the series in cmbSeriesName.
                ' Any single quote in the series name is doubled so the SQL string stays well
                ' formed.
                If Combo17.Visible = True Then
                    LocW_Series = ""
                    LocW_Series = cmbSeriesName.Text.Trim
                    ' The date is written month first between # marks, the order Jet SQL date
                    ' literals use whatever the screen format is.
                    LocW_String = "select invno from transferout where invdate>#" & Format(CDate(Text6.Text), "MM/dd/yyyy") & "# and  seriesname='" & LocW_Series.Replace("'", "''") & "'"
                Else
                    LocW_String = "select invno from transferout where invdate>#" & Format(CDate(Text6.Text), "MM/dd/yyyy") & "#"
                End If
                ' Any row dated after the entered date blocks the entry. Only the first row's
                ' invno is checked for being non-null and non-empty.
                Mytable = Db.OpenRecordset(LocW_String, Dao.RecordsetTypeEnum.dbOpenDynaset)
                MyRdoLocVar = Mytable.RecordCount
                ' For a freshly opened DAO dynaset, RecordCount is 0 when there are no rows and at
                ' least 1 when there are, so this test is enough to detect a later invoice.
                If MyRdoLocVar > 0 Then
                    If Not IsDBNull(Mytable.Fields("invno").Value) Then
                        If Mytable.Fields("invno").Value.ToString.Length > 0 Then
                            MsgBox("Sorry! Invoice can not be created on this date!")
                            Text6.Focus()
                            If Not Mytable Is Nothing Then Mytable.Close()
                            eventArgs.Cancel = True
                        End If
                    End If


                End If
                If Not Mytable Is Nothing Then Mytable.Close()
            End If
        End If

        LocW_String = Nothing
        LocW_Series = Nothing
        LocW_DateOut = 0
        LocVar = False
        MyRdoLocVar = 0
        Mytable = Nothing
    End Sub
    Private Sub Text61_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text61.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text61)
    End Sub
    Private Sub Text61_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text61.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text61_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text61.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text62_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text62.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text62)
    End Sub
    Private Sub Text62_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text62.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text62_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text62.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text62_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text62.Validating
        On Error Resume Next
        If Not IsNumeric(Text62.Text) Then
            If Text62.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text62.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text62.Text = Format(Val(Text62.Text), "########0.00")
            End If
        End If
    End Sub
    Private Sub Text63_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text63.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text63)
    End Sub
    Private Sub Text63_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text63.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text63_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text63.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text64_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text64.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text64)
    End Sub
    Private Sub Text64_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text64.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text64_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text64.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text65_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text65.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text65)
    End Sub
    Private Sub Text65_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text65.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text65_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text65.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text66_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text66)
    End Sub
    Private Sub Text66_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text66.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text66_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text66.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text68_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text68.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text68)
    End Sub
    Private Sub Text68_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text68.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text68_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text68.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Each change to Text70 is copied into TextPrd's AccessibleDescription, so the two always hold
    ''' the same text.
    ''' </summary>
    Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged

        On Error Resume Next

        TextPrd.AccessibleDescription = Text70.Text
    End Sub
    Private Sub Text71_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text71.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text71)
    End Sub
    Private Sub Text71_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text71.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    ''' <summary>
    ''' Typing does nothing while Combo8 is empty. Lower-case letters a to z (97 to 122) are made
    ''' upper case by subtracting 32, so 'a' (97) becomes 'A' (65).
    ''' </summary>
    Private Sub Text71_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text71.KeyPress

        On Error Resume Next

        Dim LocW_DisAmount As Double

        If Combo8.Text = "" Then Exit Sub
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        ' Double quote (34), apostrophe (39), comma (44) and backtick (96) are replaced with
        ' Chr(0), which discards the key.
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            eventArgs.KeyChar = Chr(0)
        End If
        ' On Enter, if Text71 has text, KeyF moves on. If it is empty, the entry is added to the
        ' grid by ToutReturnGridAdd and Grid2 is brought forward with focus. In both cases the
        ' discount is recalculated by DiscountMasterToutReturn and written to Text72 with two
        ' decimals.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Combo8.Text = "" Then
                Combo8.Focus()
            Else
                If Text71.Text.Trim.Length > 0 Then
                    DateFormatDLL.Module1.KeyF(eventArgs)
                Else
                    Call ToutReturnGridAdd(Me)
                    Grid2.BringToFront()
                    Grid2.Focus()
                End If
                LocW_DisAmount = DiscountMasterToutReturn(Me)
                Text72.Text = Format(Val(LocW_DisAmount), "########0.00")
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        LocW_DisAmount = 0

    End Sub

    ''' <summary>
    ''' Reads a record number from Combo8's text and looks up the matching product in Mytable8 to
    ''' fill the related boxes.
    ''' </summary>
    Private Sub Text71_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text71.Leave
        On Error Resume Next
        Dim ArrayString As String = String.Empty
        Dim LastSpaceLocation As Integer
        Dim RecordNo As Integer

        ' The index has to be set before Seek, because Seek searches on the current index.
        Mytable8.Index = "Product1"

        ArrayString = Combo8.Text
        If ArrayString = "" Then Exit Sub
        ' The record number is the text after the last space. For "ABC TABLET 125", LastIndexOf
        ' gives 10, plus 1 is 11, and Substring(11) is "125". With no space, -1 + 1 = 0 takes the
        ' whole text. If the text is not numeric, the conversion fails and RecordNo stays 0.
        LastSpaceLocation = ArrayString.LastIndexOf(" ") + 1
        RecordNo = ArrayString.Substring(LastSpaceLocation)

        Mytable8.Seek("=", RecordNo)

        ' On a match, saletax goes to Combo14 (blank when null), and mrp goes to Text62 with two
        ' decimals. Salerate goes to Text76 through DecimalUpto24Num, or 0 when null. Pack1 and
        ' pack2 are joined as "10 X 15".
        If Mytable8.NoMatch = False Then

            If Not IsDBNull(Mytable8.Fields("saletax").Value) Then
                Combo14.Text = Mytable8.Fields("saletax").Value
            Else
                Combo14.Text = ""
            End If
            Text62.Text = Format(Mytable8.Fields("mrp").Value, "##########0.00")
            If Not IsDBNull(Mytable8.Fields("salerate").Value) Then
                Text76.Text = DecimalUpto24Num(Val(Mytable8.Fields("salerate").Value))
            Else
                Text76.Text = 0
            End If
            Text60.Text = Mytable8.Fields("pack1").Value.ToString.Trim & " X " & Mytable8.Fields("pack2").Value.ToString.Trim
        End If
        ' Grid2 is sent back whether or not the seek found a record.
        Grid2.SendToBack()

        RecordNo = 0
        LastSpaceLocation = 0
        ArrayString = Nothing
    End Sub

    Private Sub Text72_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text72.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text72)
    End Sub
    Private Sub Text72_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text72.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text72_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text72.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' ToutReturnCalAdd runs before Text72 is reformatted, so the calculation sees the value as it
    ''' was typed.
    ''' </summary>
    Private Sub Text72_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text72.Leave

        On Error Resume Next

        Call ToutReturnCalAdd(Me, "")
        Text72.Text = Format(Val(Text72.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Accepts values from -100 to 100 inclusive and rewrites them with two decimals. For example,
    ''' 150 is rejected and -20 becomes "-20.00". Blank text passes.
    ''' </summary>
    Private Sub Text72_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text72.Validating
        On Error Resume Next
        If Not IsNumeric(Text72.Text) Then
            If Text72.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text72.Text) > 100 Then
                eventArgs.Cancel = True
            ElseIf Val(Text72.Text) < -100 Then
                eventArgs.Cancel = True
            Else
                Text72.Text = Format(Val(Text72.Text), "########0.00")
            End If
        End If
    End Sub
    Private Sub Text74_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text74.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text74)
    End Sub
    Private Sub Text74_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text74.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text74_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text74.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Leaving Text74 triggers the same recalculation as Text72. Its Validating handler rejects
    ''' negatives but does not reformat.
    ''' </summary>
    Private Sub Text74_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text74.Leave

        On Error Resume Next

        Call ToutReturnCalAdd(Me, "")
    End Sub
    Private Sub Text74_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text74.Validating
        On Error Resume Next
        If Not IsNumeric(Text74.Text) Then
            If Text74.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text74.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Text75_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text75.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text75)
    End Sub
    Private Sub Text75_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text75.KeyDown

        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Call DateFormatDLL.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text75_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text75.KeyPress

        On Error Resume Next

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call DateFormatDLL.Module1.KeyF(eventArgs)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Non-negative numbers are rewritten with two decimals, so "7" becomes "7.00". Negative values
    ''' and non-blank non-numeric text cancel.
    ''' </summary>
    Private Sub Text75_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text75.Validating
        On Error Resume Next
        If Not IsNumeric(Text75.Text) Then
            If Text75.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text75.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text75.Text = Format(Val(Text75.Text), "########0.00")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text76 is also filled from the product's salerate by Text71_Leave. On entry its text is
    ''' selected so that typing replaces it.
    ''' </summary>
    Private Sub Text76_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text76.Enter

        On Error Resume Next

        DateFormatDLL.Module1.TextSelect(Text76)
    End Sub
End Class
