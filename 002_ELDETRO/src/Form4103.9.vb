' Drives the product box of a replace-out entry form, covering focus, keys, validation and leave.
' A product chosen in the asBrowsProduct popup fills txtPrd, txtPno and Text13. Enter then seeks
' that code in Mytable8, shows unit and pack, and calls ReplaceOutGridAdd. Validating copies the
' code kept in txtPrd.AccessibleDescription into txtPno, and Leave fills the discount and tax
' fields. Ctrl+D lists earlier replace-out lines for the product in MSHFlexGrid1. The handlers
' share the ShowProd and DrpCm flags and the barcodeactive setting in Mytable328, and each one
' runs under On Error Resume Next, so a failing lookup is skipped silently.
Option Strict Off
Option Explicit On

Imports Ionic.Zip
Imports Newtonsoft.Json
Imports pmsGstValidationDll
Imports pmsCommonNet4v2
Imports DateFormatDll

Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus goes here on Escape when List1 holds no items; otherwise it goes to Command2.
    ''' </summary>
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label

    '====>START 07101308

    Private Sub txtPrd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrd.Enter
        On Error Resume Next
        Dim A As Integer
        Dim I As Integer
        Dim Str As String
        Dim xcontrol As System.Windows.Forms.Control
        Dim ii As Integer

        txtPrd.SelectAll()
        txtPrd.BackColor = System.Drawing.Color.Lime


        ' A product just created from the master form arrives through these pms fields. They are
        ' cleared after copying, so the handoff is used only once.
        If pms.NewProductNameFromMasterCalling <> "" Then
            txtPrd.Text = pms.NewProductNameFromMasterCalling
            txtPrd.AccessibleDescription = pms.NewProductCodeFromMasterCalling
            txtPno.Text = pms.NewProductCodeFromMasterCalling
            pms.NewProductNameFromMasterCalling = ""
            pms.NewProductCodeFromMasterCalling = 0
            I = 0 : A = 1
            Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPrd, txtPno, "pno1", "pname", "product", pms.G_Con, "")
        End If

        Str = String.Empty
        xcontrol = Text13
        ' The popup opens automatically only while ShowProd is False, and the flag is set at once
        ' so later entries do not reopen it.
        If ShowProd = False Then
            ShowProd = True
            ' Or does not short-circuit, so SK_Strvalidate runs even when Text44 is blank. The
            ' browse opens when Text44 is blank or the typed name fails validation.
            If Me.Text44.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPrd, txtPno, "pno1", "pname", "product", pms.G_Con, "") Then
                ' The automatic popup is limited to barcodeactive 0; in any barcode mode the user
                ' types or scans instead.
                If Val(pms.Mytable328.Fields("barcodeactive").Value) = 0 Then
                    ii = Sk_ModSelection.asBrowsProduct("REPLACE OUT", Nothing, txtPrd, txtPno, Text13, Nothing, P_PrdCount, 1, True, _
                                          "", "REPLACE OUT", "", 0, JK_ProdForm, "")
                End If
            End If
        End If
        A = 0 : I = 0

    End Sub


    Private Sub txtPrd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrd.DoubleClick
        On Error Resume Next

        Dim i As Integer

        ' Double-click reopens the browse without checking ShowProd or the barcode mode.
        If Me.Text44.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPrd, txtPno, "pno1", "pname", "product", pms.G_Con, "") Then
            i = Sk_ModSelection.asBrowsProduct("REPLACE OUT", Nothing, txtPrd, txtPno, Text13, Nothing, P_PrdCount, 1, True, _
                                  "", "REPLACE OUT", "", 0, JK_ProdForm, "")
        End If
    End Sub


    Private Sub txtPrd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrd.KeyPress

        On Error Resume Next
        Dim ii As Integer
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Return Then
            ' Barcode modes 5, -5, 6, 7 and -7 skip both the popup and KeyF. The other modes
            ' browse when Text44 is blank, otherwise they pass the key to KeyF.
            If ((pms.Mytable328.Fields("BARCODEACTIVE").Value = 5) _
             Or (pms.Mytable328.Fields("BARCODEACTIVE").Value = -5) _
             Or (pms.Mytable328.Fields("BARCODEACTIVE").Value = 6) _
             Or (pms.Mytable328.Fields("BARCODEACTIVE").Value = 7) _
             Or (pms.Mytable328.Fields("BARCODEACTIVE").Value = -7)) Then

            Else
                If Text44.Text = "" Then
                    ii = Sk_ModSelection.asBrowsProduct("REPLACE OUT", Nothing, txtPrd, txtPno, Text13, Nothing, P_PrdCount, 1, True, _
                                    "", "REPLACE OUT", "", 0, JK_ProdForm, "")
                Else
                    Call KeyF(e)
                End If
            End If

            ' Product lookup by numeric code. For example, pack1 10 and pack2 12 show as "10X12".
            pms.Mytable8.Index = "product1"
            pms.Mytable8.Seek("=", Val(txtPno.Text))
            If Not pms.Mytable8.NoMatch Then
                If (pms.Mytable8.Fields("scheme1").Value > 0) And (pms.Mytable8.Fields("scheme2").Value > 0) Then

                Else

                End If
                lblUnitNo.Text = pms.Mytable8.Fields("unit").Value
                lblpack.Text = pms.Mytable8.Fields("pack1").Value & "X" & pms.Mytable8.Fields("pack2").Value


            End If

            ' Runs on every Return, whether or not the seek above found the product.
            Call ReplaceOutGridAdd(Me)
        ElseIf Asc(e.KeyChar) = 27 Then
            ' DrpCm marks a dropdown that just consumed Escape; the flag is cleared and focus
            ' stays put.
            If DrpCm = True Then
                DrpCm = False
            Else

                If List1.Items.Count > 0 Then
                    Me.Command2.Focus()
                Else
                    Me.Command3.Focus()
                End If
            End If
        End If
    End Sub

    '04/02/2011 12:09
    Private Sub txtPrd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrd.Validating
        On Error Resume Next
        Dim pno As String = String.Empty
        Dim XPrd As String = String.Empty
        Dim XB As Integer
        Dim FromLostFocus As String = String.Empty

        FromLostFocus = pms.ProductShowPno1PNameFindTxt(txtPrd, False)
        XPrd = txtPrd.Text.Trim
        If XPrd = "" Then
            Exit Sub
        End If

        ' Val turns a blank or non-numeric description into "0", which then seeks product 0.
        pno = Val(txtPrd.AccessibleDescription).ToString

        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", pno)
        If pms.Mytable8.NoMatch Then

            ' With barcodes off, an unknown code shows a message and cancels, so focus cannot
            ' leave the box.
            If (pms.Mytable328.Fields("barcodeactive").Value = False) Then
                MsgBox("Invalid Entry")
                e.Cancel = True
            Else

                ' A null setting leaves XB at 0, which falls into the branch that copies the code.
                If IsDBNull(pms.Mytable328.Fields("BARCODEACTIVE").Value) = False Then
                    XB = pms.Mytable328.Fields("BARCODEACTIVE").Value
                Else
                    XB = Nothing
                End If


                ' In the listed barcode modes an unmatched code leaves txtPno untouched. In other
                ' barcode modes it is still copied.
                If ((XB = 5) Or (XB = -5) Or (XB = 6) Or (XB = 7) Or (XB = -7)) Then

                Else

                    txtPno.Text = pno


                End If

            End If
        Else
            txtPno.Text = pno
        End If
        e.Cancel = e.Cancel


        pno = Nothing : XPrd = Nothing : XB = Nothing : FromLostFocus = Nothing
    End Sub

    Private Sub txtPrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrd.KeyDown
        On Error Resume Next
        ' Ctrl+A or F9 jumps to List1 and selects its first entry. Setting SelectedIndex to 1
        ' fails silently on a list with fewer than two items.
        If (e.Control = True And (e.KeyCode = System.Windows.Forms.Keys.A)) Or (e.KeyCode = System.Windows.Forms.Keys.F9) Then
            Me.List1.Focus()
            Me.List1.SetSelected(0, True)
            Me.List1.SelectedIndex = 1
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.List1.Focus()

            If List1.Items.Count > 0 Then
                Me.Command2.Focus()
            Else
                Me.Command3.Focus()
            End If

        End If
    End Sub
    Private Sub txtPrd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrd.KeyUp
        On Error Resume Next
        Dim CntI As Integer
        Dim rsddet As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim xpno As Double
        Dim xcolCntI As Integer
        Dim Xprd As String = String.Empty
        Dim xsqlstr As String = String.Empty


        ' Ctrl+D shows the purchase history of the current product in MSHFlexGrid1.
        If (e.Control = True And (e.KeyCode = System.Windows.Forms.Keys.D)) Then
            Xprd = txtPrd.Text.Trim
            If Xprd = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            xpno = Val(txtPno.Text)
            ' Only detail rows whose invoice still has a ReplaceOut header are listed, in invoice
            ' order. The code comes from Val, so only a number is put into the SQL.
            xsqlstr = "select ReplaceOutdetail.* from ReplaceOutdetail" _
                       & " where (invno in (select ReplaceOut.invno from ReplaceOut) and pno1=" & xpno.ToString.Trim & ") order by invno"
            rsddet = pms.Db.OpenRecordset(xsqlstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            CntI = 1

            ' In DAO a dynaset's RecordCount may be partial before MoveLast, but it is above zero
            ' whenever rows exist, which is all this test needs.
            If rsddet.RecordCount > 0 Then

                rsddet.MoveFirst()
            Else
                Exit Sub
            End If
            Me.MSHFlexGrid1.Visible = True
            Me.MSHFlexGrid1.Cols = 5

            ' Two rows hold the header and one spare, and every record adds one more. With three
            ' records the grid ends at five rows, the last of them blank.
            Me.MSHFlexGrid1.Rows = 2
            Me.MSHFlexGrid1.Focus()

            Me.MSHFlexGrid1.BringToFront()
            Me.MSHFlexGrid1.Visible = True
            Me.MSHFlexGrid1.Row = 0 : Me.MSHFlexGrid1.Col = 0 : Me.MSHFlexGrid1.Text = "Inv No."
            Me.MSHFlexGrid1.Row = 0 : Me.MSHFlexGrid1.Col = 1 : Me.MSHFlexGrid1.Text = "Inv Date"
            Me.MSHFlexGrid1.Row = 0 : Me.MSHFlexGrid1.Col = 2 : Me.MSHFlexGrid1.Text = "Rate"
            Me.MSHFlexGrid1.Row = 0 : Me.MSHFlexGrid1.Col = 3 : Me.MSHFlexGrid1.Text = "Disc.%"
            Me.MSHFlexGrid1.Row = 0 : Me.MSHFlexGrid1.Col = 4 : Me.MSHFlexGrid1.Text = "Party Name"
            Do While rsddet.EOF = False

                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = CntI : MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Text = rsddet.Fields("invno").Value

                ' Both seeks use the tables' current indexes. Mytable4103 gives the date and party
                ' code, and Mytable3 turns that code into the party name.
                pms.Mytable4103.Seek("=", rsddet.Fields("invno").Value)

                MSHFlexGrid1.Col = 1
                If Not IsDBNull(pms.Mytable4103.Fields("invdate").Value) Then
                    ' A null date leaves the new row's cell empty.
                    MSHFlexGrid1.Text = Format(CDate(pms.Mytable4103.Fields("invdate").Value), "dd/MM/yyyy")
                End If
                MSHFlexGrid1.Col = 2
                MSHFlexGrid1.Text = Format(Val(rsddet.Fields("rate").Value.ToString), "########0.00")
                MSHFlexGrid1.Col = 3
                MSHFlexGrid1.Text = Format(Val(rsddet.Fields("discountper").Value.ToString), "########0.00")
                pms.Mytable3.Seek("=", pms.Mytable4103.Fields("pcode").Value)


                MSHFlexGrid1.Col = 4

                MSHFlexGrid1.Text = pms.Mytable3.Fields("pname").Value


                CntI = CntI + 1
                rsddet.MoveNext()
            Loop

        ElseIf (e.Control = True And (e.KeyCode = System.Windows.Forms.Keys.G)) Then
            ' Ctrl+G opens Frame3 and puts focus on Combo4.
            Frame3.Visible = True
            Me.Combo4.Focus()
        ElseIf (e.Control = True And (e.KeyCode = System.Windows.Forms.Keys.A)) Then
            Me.List1.Focus()
            Me.List1.SetSelected(0, True)
        End If

        CntI = Nothing : rsddet = Nothing : xpno = Nothing : xcolCntI = Nothing : Xprd = Nothing : xsqlstr = Nothing
    End Sub

    Private Sub txtPrd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrd.Leave
        On Error Resume Next
        Dim i As Integer
        Dim xP As Integer
        Dim Xprd As String = String.Empty

15:
        ' The Label14 colour and the two captions are reset on each leave, even when the product
        ' is blank.
        Me.Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        Me.Label44.Text = ""
        Me.Label46.Text = ""
        Dim ldiscper As Double
        ' The discount is computed before the blank check, so DiscountMasterReplaceOut runs on
        ' every leave.
        ldiscper = DiscountMasterReplaceOut(Me)
        Xprd = txtPrd.Text

        If Xprd = "" Then
            Exit Sub
        End If

        xP = Val(txtPno.Text)
        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", Val(xP))
        ' Only a found product fills these fields. For example, a discount of 7.5 shows as "7.50",
        ' and Combo10 takes the product's saletax value.
        If Not pms.Mytable8.NoMatch Then
            Text32.Text = Format(ldiscper, "#####0.00")
            Combo10.Text = pms.Mytable8.Fields("saletax").Value
        End If

        ' Pale yellow RGB(255,255,192) replaces the Lime set on Enter. An empty box exits earlier,
        ' so it stays Lime.
        txtPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        i = Nothing
        xP = Nothing
        Xprd = Nothing
        'Freeing the Memory
        ldiscper = Nothing
    End Sub
End Class
