' Implements the group, company and product lookup fields (Text13, Text14, Text15) of a commission
' form, each validated against a database table and, when invalid, filled from a selection list
' whose query narrows by whatever else is set. When Text20 is non-blank, every query limits
' products to the level number in Text21 through LevelProducts; otherwise the full tables are
' listed. Each field's code lands in its partner box (Text7, Text8, Text9), and the company and
' product lists filter on the group text and the company code chosen before them. The handlers
' share JK_SelectTxt to spot a changed pick and then clear the fields that depend on it.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Partial Friend Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Snapshot of a lookup field's trimmed text taken before its selection window opens; comparing
    ''' it afterwards tells whether the user picked a different value, so dependent fields are
    ''' cleared only on a real change.
    ''' </summary>
    Dim JK_SelectTxt As String
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Shift+A or plain F9 jumps into the grid, and Escape moves to a command button, but only if
    ''' the group box is blank or holds a valid group.
    ''' </summary>
    Private Sub Text13_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error GoTo PartyErr
        ' eventArgs.Shift is Boolean and Option Strict is Off, so True acts as -1: -1 And 2 = 2 >
        ' 0 gives True, while False gives 0 And 2 = 0, so ShiftFlag just mirrors the Shift key.
        Dim ShiftFlag As Object = (eventArgs.Shift And 2) > 0

        ' And binds tighter than Or, so this reads as (A with Shift) or (F9 without Shift).
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A And ShiftFlag Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift Then
            ' Rows > 1 means the grid holds at least one row below its header, so row 1 is a valid
            ' target to select and highlight.
            If MSHFlexGrid1.Rows > 1 Then

                If Text13.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", G_Con, "") Then

                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If
        DateFormatDll.Module1.Keyb(eventArgs)

        ' With grid rows present focus goes to Command2, otherwise to Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text13.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", G_Con, "") Then
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If

            End If
        End If
        ShiftFlag = Nothing
        Exit Sub
' Any error resumes at the next statement, so a failed lookup or focus call is skipped silently
' rather than stopping the key handling.
PartyErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Forces upper case while typing, and on Enter either accepts a valid group or opens the group
    ''' list so one can be chosen.
    ''' </summary>
    Private Sub Text13_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error GoTo ErrHnd
        Dim SSQLSTR As String = String.Empty
        ' Only ASCII a–z (97–122) are converted, e.g. 'a' (97) becomes 'A'; digits and other
        ' characters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            JK_SelectTxt = Text13.Text.Trim
            ' The list opens only when the typed text is not a known group; a valid entry goes to
            ' the else branch instead.
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", G_Con, "") Then
                If (Text20.Text = "") Then
                    SSQLSTR = "Select groupname  As B From [Group] Order By groupname"
                Else
                    ' Val makes the level number numeric before it is put into the SQL, e.g.
                    ' Text21 "3" gives "Levelno =3" and non-numeric text gives "Levelno =0".
                    SSQLSTR = "SELECT DISTINCT groupname AS B FROM LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1 WHERE LevelProducts.Levelno =" & CStr(Val(Text21.Text)) & " ORDER BY groupname"
                End If
                ' The fifth argument differs by mode: Text14 in level mode, Text2 otherwise.
                If Text20.Text.Trim <> "" Then
                    Sk_ModSelection.Sk_Selectionwindow(Text13, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text14, 0)
                Else
                    Sk_ModSelection.Sk_Selectionwindow(Text13, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text2, 0)
                End If
                ' Validated again after the window so Text7 holds the code of whatever group now
                ' sits in Text13.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", G_Con, "")
                ' Company and product were picked under the old group, so they are cleared when
                ' the group changes.
                If JK_SelectTxt <> Text13.Text.Trim Then
                    Text14.Text = "" : Text15.Text = ""
                End If
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        SSQLSTR = Nothing
        Exit Sub
ErrHnd:
        Resume Next
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        ' Restores the normal background that Enter replaced with lime.
        Text13.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Keeps focus in the group box while its text does not validate against [Group].
    ''' </summary>
    Private Sub Text13_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text13.Validating
        On Error GoTo ErrHnd
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text13, Text7, "Gno", "groupname", "[Group]", G_Con, "") Then Cancel = True
        eventArgs.Cancel = Cancel
        Exit Sub
ErrHnd:
        Resume Next
    End Sub
    ''' <summary>
    ''' Outside level mode a chosen company locks the group, product and Text19 boxes; clearing it,
    ''' or being in level mode, unlocks them.
    ''' </summary>
    Private Sub Text14_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
        On Error Resume Next
        If Text14.Text.Trim <> "" And Text20.Text.Trim = "" Then
            Text19.Enabled = False : Text15.Enabled = False
            Text13.Enabled = False
        Else
            ' Resets the company code so a stale Pcode is not kept; the SK_Strvalidate call after
            ' each selection window runs after this handler and can set it again.
            Text8.Text = "0"
            Text13.Enabled = True
            Text15.Enabled = True
            ' Text19 is re-enabled only while Text11 is empty.
            If Text11.Text = "" Then Text19.Enabled = True Else Text19.Enabled = False
        End If
        ' A blank company also blanks the product, since the product list can be filtered by
        ' company.
        If Text14.Text.Trim = "" Then Text15.Text = ""
    End Sub
    ''' <summary>
    ''' Builds the company list from the narrowest filter available: level plus group, level only,
    ''' or every party that has at least one product.
    ''' </summary>
    Private Sub Text14_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text14.DoubleClick
        On Error GoTo ErrHnd
        Dim SSQLSTR As String = String.Empty
        JK_SelectTxt = Text14.Text.Trim
        If Text20.Text.Trim <> "" And Text13.Text.Trim <> "" Then
            ' Quotes in the group name are doubled for the SQL literal, e.g. O'NEIL becomes
            ' 'O''NEIL'.
            SSQLSTR = "SELECT Distinct Party.pname As B From ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN Party  ON Product.Company =  Party.Pcode) WHERE LevelProducts.Levelno =" & CStr(Val(Text21.Text)) & " AND PRODUCT.groupname= '" & LTrim(RTrim(Text13.Text)).Replace("'", "''") & "' ORDER BY Party.pname"
        Else
            If LTrim(RTrim(Text20.Text)) <> "" Then
                SSQLSTR = "SELECT Distinct Party.pname As B From ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN Party  ON Product.Company =  Party.Pcode) WHERE LevelProducts.Levelno =" & CStr(Val(Text21.Text)) & "  ORDER BY Party.pname"
            Else
                SSQLSTR = "Select Distinct Party.pname As B From Party INNER JOIN Product On Party.Pcode = Product.Company Order By Party.Pname"
            End If
        End If

        If Text20.Text.Trim <> "" Then
            Sk_ModSelection.Sk_Selectionwindow(Text14, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text15, 0)
        Else
            Sk_ModSelection.Sk_Selectionwindow(Text14, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text2, 0)
        End If

        ' Writes the Pcode of the chosen company into Text8, which the product list then filters
        ' on.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "")

        ' A different company invalidates the product choice.
        If JK_SelectTxt <> Text14.Text.Trim Then Text15.Text = ""
        SSQLSTR = Nothing
        Exit Sub
ErrHnd:
        Resume Next
    End Sub


    ''' <summary>
    ''' Selects the whole text so typing replaces it, and marks the active box in lime.
    ''' </summary>
    Private Sub Text14_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Same grid-jump and Escape handling as the group box, gated on the company text being blank
    ''' or a valid party.
    ''' </summary>
    Private Sub Text14_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error GoTo PartyErr
        Dim ShiftFlag As Object = (eventArgs.Shift And 2) > 0

        If eventArgs.KeyCode = System.Windows.Forms.Keys.A And ShiftFlag Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift Then
            If MSHFlexGrid1.Rows > 1 Then

                If Text14.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "") Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If


        DateFormatDll.Module1.Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text14.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "") Then
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If
        ShiftFlag = Nothing
        Exit Sub
PartyErr:
        Resume Next
    End Sub
    ''' <summary>
    ''' Enter repeats the double-click lookup, but only when the typed company is not already valid;
    ''' a valid one goes to KeyF instead.
    ''' </summary>
    Private Sub Text14_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error GoTo ErrHnd
        Dim SSQLSTR As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            JK_SelectTxt = Text14.Text.Trim
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "") Then
                If Text20.Text.Trim <> "" And Text13.Text.Trim <> "" Then
                    ' Here the group text is trimmed before quoting, whereas the double-click path
                    ' trims it with LTrim/RTrim, which gives the same result.
                    SSQLSTR = "SELECT Distinct Party.pname As B From ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN Party  ON Product.Company =  Party.Pcode) WHERE LevelProducts.Levelno =" & CStr(Val(Text21.Text)) & " AND PRODUCT.groupname= '" & Text13.Text.Trim.Replace("'", "''") & "' ORDER BY Party.pname"
                Else
                    If Text20.Text.Trim <> "" Then
                        SSQLSTR = "SELECT Distinct Party.pname As B From ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN Party  ON Product.Company =  Party.Pcode) WHERE LevelProducts.Levelno =" & CStr(Val(Text21.Text)) & "  ORDER BY Party.pname"
                    Else
                        SSQLSTR = "Select Distinct Party.pname As B From Party INNER JOIN Product On Party.Pcode = Product.Company Order By Party.Pname"
                    End If
                End If

                If Text20.Text.Trim <> "" Then
                    Sk_ModSelection.Sk_Selectionwindow(Text14, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text15, 0)
                Else
                    Sk_ModSelection.Sk_Selectionwindow(Text14, SSQLSTR, "PRODUCT GROUP LIST", G_Con, Text2, 0)
                End If

                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "")

                If JK_SelectTxt <> Text14.Text.Trim Then Text15.Text = ""
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        SSQLSTR = Nothing
        Exit Sub
ErrHnd:
        Resume Next
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Keeps focus in the company box while its text is not a known party name.
    ''' </summary>
    Private Sub Text14_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error GoTo ErrHnd
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text14, Text8, "Pcode", "pname", "Party", G_Con, "") Then Cancel = True
        eventArgs.Cancel = Cancel
        Exit Sub
ErrHnd:
        Resume Next
    End Sub

    ''' <summary>
    ''' Outside level mode a chosen product locks the group, company and Text19 boxes; otherwise the
    ''' product code resets to "0" and those boxes are unlocked.
    ''' </summary>
    Private Sub Text15_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.TextChanged
        On Error Resume Next
        If Text15.Text.Trim <> "" And Text20.Text.Trim = "" Then
            Text19.Enabled = False : Text14.Enabled = False
            Text13.Enabled = False
        Else
            Text9.Text = "0"
            Text14.Enabled = True
            Text13.Enabled = True
            If Text11.Text = "" Then Text19.Enabled = True Else Text19.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Opens a multi-column product list filtered by level, group and company code in whichever
    ''' combination is set, then resolves the pick to its Pno1 in Text9.
    ''' </summary>
    Private Sub Text15_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.DoubleClick
        On Error GoTo ErrHnd
        Dim SSQLSTR As String = String.Empty
        Dim ColHed As String = String.Empty
        Dim ColWid As String = String.Empty
        Dim ColInv As String = String.Empty
        ' The six headings, widths and ColInv entries line up one-to-one with the six columns the
        ' SELECT returns.
        ColHed = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
        ColWid = "1000,3000,2000,1000,2000,3000"
        ColInv = "1,1,1,7,1,1"
        ' The branches run from most to least specific; group or company filters apply only in
        ' level mode, so without Text20 the whole product table is listed.
        If Text20.Text.Trim <> "" And Text13.Text.Trim <> "" And Text14.Text.Trim <> "" Then
            ' The company filter compares against Val(Text8), the numeric Pcode, so a blank or
            ' reset code gives Company = 0.
            SSQLSTR = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode WHERE ProdLevel4.Sno =" & CStr(Val(Text21.Text)) & " and Product.Groupname ='" & Text13.Text.Replace("'", "''") & "' and Product.Company = " & CStr(Val(Text8.Text)) & "  ORDER BY Product.Pname"
        ElseIf Text20.Text.Trim <> "" And Text13.Text.Trim <> "" Then
            SSQLSTR = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode WHERE ProdLevel4.Sno =" & CStr(Val(Text21.Text)) & " and Product.Groupname ='" & Text13.Text.Replace("'", "''") & "' ORDER BY Product.Pname"
        ElseIf Text20.Text.Trim <> "" And Text14.Text.Trim <> "" Then
            SSQLSTR = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode WHERE ProdLevel4.Sno =" & CStr(Val(Text21.Text)) & " and Product.Company = " & CStr(Val(Text8.Text)) & "  ORDER BY Product.Pname"
        Else
            If Text20.Text.Trim <> "" Then
                ' Packing is built as Str(Pack1) + ' X ' + Str(Pack2), e.g. 10 and 6 give a value
                ' like " 10 X  6", since Str keeps a leading sign space.
                SSQLSTR = "SELECT Product.Pno1 AS Pno1, Product.Pname AS Product, Product.Pno AS Pno, Str(Product.Pack1) + ' X ' + Str(Product.Pack2) AS Packing,Product.Groupname AS Groupname, Party.Pname AS Company FROM ((LevelProducts INNER JOIN Product ON LevelProducts.pno1 = product.pno1) INNER JOIN ProdLevel4 ON LevelProducts.Levelno=ProdLevel4.Sno) LEFT JOIN Party ON Product.Company = Party.Pcode WHERE ProdLevel4.Sno =" & CStr(Val(Text21.Text)) & "  ORDER BY Product.Pname"
            Else
                ' LEFT JOIN to Party keeps products whose company code matches no party; their
                ' Company column comes back null.
                SSQLSTR = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"
            End If
        End If
        ' Text2 is the fifth argument here whatever the mode, unlike the group and company lists.
        Sk_ModSelection.Sk_MultiColSelectionWindow(Text15, SSQLSTR, G_Con, Text2, ColHed, ColWid, ColInv, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Looks up the chosen product name and stores its Pno1 in Text9; the extra "Pno" argument
        ' is passed only for products.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text15, Text9, "Pno1", "Pname", "Product", G_Con, "Pno")
        SSQLSTR = Nothing
        ColHed = Nothing
        ColWid = Nothing
        ColInv = Nothing
        Exit Sub
ErrHnd:
        Resume Next
    End Sub
    ''' <summary>
    ''' Same select-all and lime highlight as the company box.
    ''' </summary>
    Private Sub Text15_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Grid jump and Escape handling for the product box, gated on the product text being blank or
    ''' a valid product.
    ''' </summary>
    Private Sub Text15_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error GoTo PartyErr
        Dim ShiftFlag As Object = (eventArgs.Shift And 2) > 0

        If eventArgs.KeyCode = System.Windows.Forms.Keys.A And ShiftFlag Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Not eventArgs.Shift Then
            If MSHFlexGrid1.Rows > 1 Then

                If Text15.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text15, Text9, "Pno1", "Pname", "Product", G_Con, "Pno") Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If

        DateFormatDll.Module1.Keyb(eventArgs)


        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text15.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text15, Text9, "Pno1", "Pname", "Product", G_Con, "Pno") Then
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            End If
        End If


        ShiftFlag = Nothing
        Exit Sub
PartyErr:
        Resume Next
    End Sub


End Class
