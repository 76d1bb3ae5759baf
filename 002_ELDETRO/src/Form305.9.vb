' Handles the product text box of a sample entry form. Double-click, Enter, the Down arrow and the
' first entry into the box each open a shared product selection window, which fills Text80. The
' number after Text80's last space is then looked up in Mytable8 through the product1 index,
' Module1400.SampleGridAdd is called with the form, and focus moves to Grid1. Control-key
' shortcuts on the same box list past sale lines for the product, import sample detail, or jump to
' the list grid, and Escape moves focus to the next command button. Every handler runs under On
' Error Resume Next, so a failing statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2.ModFunctions
Imports pmsCommonNet4v2.ModMessBox
Imports DateFormatDll.Module1

Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Receives focus after each product pick and is also passed to the selection window.
    ''' </summary>
    Public WithEvents Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    Public Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        Dim pno2 As Integer
        Dim pno2Loc As Integer
        Dim lngPNO1 As Integer
        Dim strProd8 As String

        ' The prodselection setting from Mytable328 configures the selection window; the chosen
        ' product ends up in Text80, which the following lines parse.
        Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, TextPrd,
                                      Text80, pms.G_Con, Grid1, 0,
                                       pms.Mytable328.Fields("prodselection").Value,
                                       Text13, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "SAMPLE")

        lngPNO1 = pms.ProductShowPno1PNameFind(TextPrd)

        strProd8 = String.Empty

        strProd8 = Text80.Text
        ' The number is the text after the last space: for "Widget 15 123" LastIndexOf gives 9, so
        ' Substring(10) is "123" and pno2 is 123; with no space LastIndexOf is -1, so the whole
        ' text is parsed.
        pno2Loc = strProd8.LastIndexOf(" ") + 1
        pno2 = CInt(strProd8.Substring(pno2Loc))
        With pms.Mytable8
            .Index = "product1"
            ' The product1 index must be set before Seek, and NoMatch guards the field reads that
            ' follow.
            .Seek("=", Val(pno2))
            If Not .NoMatch Then
                If .Fields("scheme1").Value > 0 And pms.Mytable8.Fields("scheme2").Value > 0 Then


                End If
            End If
        End With

        Module1400.SampleGridAdd(Me)

        ' Grid1 only takes focus while the form is shown.
        If Me.Visible Then Grid1.Focus()

        pno2 = 0
        pno2Loc = 0
        lngPNO1 = 0
    End Sub


    Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error Resume Next

        ' Check3 acts as a once-only flag, so the selection window opens automatically on the
        ' first entry into the box and not on later ones.
        If Check3.CheckState = System.Windows.Forms.CheckState.Unchecked Then

            TextPrd_DoubleClick(TextPrd, New System.EventArgs())
            Check3.CheckState = Windows.Forms.CheckState.Checked

        End If

        ' Puts the caret back at the start of both combo boxes each time the product box is
        ' entered.
        Combo7.SelectionStart = 0
        Combo2.SelectionStart = 0

    End Sub

    Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
        On Error Resume Next
        Dim pno2 As Integer
        Dim pno2Loc As Integer
        Dim lngPNO1 As Integer
        Dim rowId As Integer
        Dim MTable254 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim prValue As Integer
        Dim prbString As String = String.Empty
        Dim negativeBillingValue As Integer
        Dim strQuery As String = String.Empty
        ' Ctrl+D lists earlier sale lines for the product whose number is in Text80.
        If eventArgs.Control And eventArgs.KeyCode = Keys.D Then
            prbString = Text80.Text
            ' Val reads only leading digits, so text that does not start with a number counts as
            ' no product and stops here.
            If Val(prbString) = 0 Then
                AS_mdlCustomMsgBox.AS_ShowCustomeMsgBox_150711("First Select The Product.", "OK", AS_mdlCustomMsgBox.enmMsgBoxImage.MsgDefault, AS_mdlCustomMsgBox.enmMsgBoxType.MsgOnTop, "", 1, "")
                TextPrd.Focus()
                Exit Sub
            End If
            prValue = CInt(prbString)
            ' The subquery keeps only saledetail rows whose invoice also exists in sale, ordered
            ' by invoice number.
            strQuery = "select saledetail.* from saledetail where (invno in (select sale.invno from sale) and pno1=" & prValue.ToString.Trim & ") order by invno"
            MTable254 = pms.Db.OpenRecordset(strQuery, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            rowId = 1
            ' With no matching lines the handler exits before the grid is shown.
            If MTable254.RecordCount > 0 Then
                MTable254.MoveFirst()
            Else

                Exit Sub
            End If
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.Cols = 5
            ' Row 0 holds the headers and records are written from row 1, with a row added before
            ' each one; for 3 records Rows ends at 5, with rows 1 to 3 filled.
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Focus()
            MSHFlexGrid1.set_TextMatrix(0, 0, "Inv No.")
            MSHFlexGrid1.set_TextMatrix(0, 1, "Inv Date")
            MSHFlexGrid1.set_TextMatrix(0, 2, "Rate")
            MSHFlexGrid1.set_TextMatrix(0, 3, "Disc.%")
            MSHFlexGrid1.set_TextMatrix(0, 4, "Party Name")
            MSHFlexGrid1.set_ColWidth(4, 3000)

            Do While Not MTable254.EOF
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = rowId
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Text = MTable254.Fields("invno").Value
                ' Seek uses whatever index Mytable305 currently has; the invoice date and the
                ' party code come from the record it lands on.
                pms.Mytable305.Seek("=", MTable254.Fields("invno").Value)
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.Text = Format(pms.Mytable305.Fields("invdate").Value, "dd/MM/yyyy")
                MSHFlexGrid1.Col = 2
                MSHFlexGrid1.Text = Format(MTable254.Fields("rate").Value, "########0.00")
                MSHFlexGrid1.Col = 3
                MSHFlexGrid1.Text = Format(MTable254.Fields("discountper").Value, "########0.00")
                ' The party name is reached in two steps, from the invoice's pcode into Mytable3,
                ' and a null name is shown as empty text.
                pms.Mytable3.Seek("=", pms.Mytable305.Fields("pcode").Value)
                MSHFlexGrid1.Col = 4
                If IsDBNull(pms.Mytable3.Fields("pname").Value) Then
                    MSHFlexGrid1.Text = ""
                Else
                    MSHFlexGrid1.Text = pms.Mytable3.Fields("pname").Value
                End If
                rowId = rowId + 1
                MTable254.MoveNext()
            Loop
            MSHFlexGrid1.BringToFront()
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.E Then
            ' Any nonzero negativebilling setting becomes 1, so the import receives only 0 or 1.
            If pms.Mytable328.Fields("negativebilling").Value = 0 Then
                negativeBillingValue = 0
            Else
                negativeBillingValue = 1
            End If
            PmsUtl.Sk_ImpSampleDetail(Today, MSHFlexList, Text20, Text12, Text4, Text40, Nothing, negativeBillingValue, 0)
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.F Then
            If pms.Mytable328.Fields("negativebilling").Value = 0 Then
                negativeBillingValue = 0
            Else
                negativeBillingValue = 1
            End If
            ' Unlike Ctrl+E, this import takes its date from Text6 and values from Combo2 and
            ' Combo7; if CDate cannot read Text6, the whole call is skipped.
            PmsUtl.Sk_ImpSampleDetail_NOV2009((CDate(Text6.Text)), (Cutting(Combo2)), DateFormatDllClass1_definst.Cutting(Combo7), MSHFlexList, Text20, Text12, Text4, Text40, Nothing, negativeBillingValue, 0)
        End If
        ' This is a separate If, so Ctrl+A or F9 is checked even after another shortcut has been
        ' handled; txtListSta is set to "1" as focus moves to the list.
        If (eventArgs.Control And eventArgs.KeyCode = Keys.A) Or eventArgs.KeyCode = Keys.F9 Then
            MSHFlexList.Focus()
            txtListSta.Text = "1"

        End If

        Dim Text As String = String.Empty
        ' The Down arrow repeats the double-click sequence: selection window, Mytable8 lookup,
        ' grid add and focus move.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then

            Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, TextPrd,
                                      Text80, pms.G_Con, Grid1, 0,
                                       CStr(pms.Mytable328.Fields("prodselection").Value),
                                       Text13, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "SAMPLE")


            lngPNO1 = pms.ProductShowPno1PNameFind(TextPrd)

            Text = Text80.Text
            pno2Loc = Text.LastIndexOf(" ") + 1
            pno2 = CInt(Text.Substring(pno2Loc))
            With pms.Mytable8
                .Index = "product1"
                .Seek("=", Val(pno2))
                If Not .NoMatch Then
                    If .Fields("scheme1").Value > 0 And pms.Mytable8.Fields("scheme2").Value > 0 Then

                    End If
                End If
            End With

            Module1400.SampleGridAdd(Me)

            If Me.Visible Then Grid1.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' The caption of Command2 selects the target: in Accept mode focus goes to Command2
            ' once MSHFlexList has at least 3 rows, otherwise to Command3; in Modify mode it goes
            ' to Command4.
            If Command2.Text = "&Accept" Then
                If MSHFlexList.Rows >= 3 Then
                    Command2.Focus()
                Else
                    Command3.Focus()
                End If
            ElseIf Command2.Text = "&Modify" Then
                Command4.Focus()
            End If
        End If

        pno2 = 0
        pno2Loc = 0
        lngPNO1 = 0
        rowId = 0
        MTable254 = Nothing
        prValue = 0
        prbString = Nothing
        negativeBillingValue = 0
        strQuery = Nothing
    End Sub

    Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
        On Error Resume Next

        Dim pno2 As Integer
        Dim pno2Loc As Integer
        Dim lngPNO1 As Integer
        Dim text As String = String.Empty
        ' Character code 13 is Enter, which runs the same selection sequence as the Down arrow.
        If Asc(eventArgs.KeyChar) = 13 Then

            Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, TextPrd,
                                      Text80, pms.G_Con, Grid1, 0,
                                       pms.Mytable328.Fields("prodselection").Value,
                                       Text13, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "SAMPLE")

            lngPNO1 = pms.ProductShowPno1PNameFind(TextPrd)

            text = Text80.Text
            pno2Loc = text.LastIndexOf(" ") + 1
            pno2 = CInt(text.Substring(pno2Loc))
            With pms.Mytable8
                .Index = "product1"
                .Seek("=", Val(pno2))
                If Not .NoMatch Then
                    If .Fields("scheme1").Value > 0 And pms.Mytable8.Fields("scheme2").Value > 0 Then

                    End If
                End If
            End With

            Module1400.SampleGridAdd(Me)

            If Me.Visible Then Grid1.Focus()
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        pno2 = 0
        pno2Loc = 0
        lngPNO1 = 0
        text = Nothing
    End Sub
End Class
