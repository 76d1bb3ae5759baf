' Handles the radio buttons and image editing on the product stock opening form. Three view radio
' buttons reload the grid through their own preparation routine when checked. Each view button and
' the allow-modification button stores its state as a 1 or 0 flag row in the internalpara table,
' by looking the name up and then inserting or updating it. Image editing runs in two steps that
' share the rKimageUpdate flag: a double-click on grid column 35 sets the flag and runs
' Command5_Click, and a later change to Text53 with the flag set runs CmdUpdateImage_Click and
' copies Text53 into that cell.
Imports System.Data.OleDb
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Text53_TextChanged calls this button's click handler directly, so image saving does not
    ''' depend on a user click.
    ''' </summary>
    Public WithEvents CmdUpdateImage As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckedChanged fires both when the button becomes checked and when it becomes unchecked. The
    ''' grid reloads only on check, but the flag is written both times: 1 when checked, 0 when
    ''' unchecked.
    ''' </summary>
    Private Sub RdbProductWithStock_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RdbProductWithStock.CheckedChanged
        ' The err_Renamed label only does Resume Next, so a failing statement is skipped and the
        ' handler carries on with the next one.
        On Error GoTo err_Renamed
        If RdbProductWithStock.Checked = True Then
            ' The progress bar is visible only while rK_PrepareAllStockOpening fills the grid.
            PBar1.Visible = True
            Call rK_PrepareAllStockOpening(Me, "")
            PBar1.Visible = False
            ' Changes the caption of the allow-modification button so it fits this view.
            RdbAllowModification.Text = "Allow Modification On Enter"
            ' Under the PMSR project type only the two filter hints are shown. Any other type also
            ' gets a line listing the tax columns the user may edit.
            If asProjectType() = "PMSR" Then
                LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & vbCr & "Press Alt+F2 On Grid Cell To Show All Products."
            Else
                LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & vbCr & "Press Alt+F2 On Grid Cell To Show All Products." & vbCr & "User Can Edit Only SaleTax,ToutTax,PurTax And TinTax."
            End If
        End If
        Dim rsofInternalPara As New DataTable
        Dim rowCountofInternalPara As Integer
        Dim rsSaveProdWithStock As String = String.Empty
        Dim rsSaveStockOpening As String = String.Empty
        ' This connection is used only for the insert or update. The lookup query goes through
        ' pmsFillDataTable with the connection string instead.
        Dim rConnection As New OleDbConnection(ADOStrcnn)
        Dim rCommand As New OleDbCommand
        rConnection.Open()
        If RdbProductWithStock.Checked = True Then
            ' Ucase on both sides makes the name match whatever case it was stored in. For
            ' example, the first check finds no row and inserts ('PRODUCTWITHSTOCK',1). A later
            ' uncheck finds that row and updates it to 0.
            rsSaveProdWithStock = "Select * From internalpara Where Ucase(fieldName1) ='PRODUCTWITHSTOCK'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(fieldName1,FieldValue1) Values('PRODUCTWITHSTOCK',1)"
            Else
                ' The update sets FieldValue1 on every row whose name matches, so duplicate rows
                ' all get the same value.
                rsSaveStockOpening = "Update internalpara set FieldValue1=1 where  Ucase(fieldName1)='PRODUCTWITHSTOCK'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        Else
            ' The unchecked branch uses the same lookup and writes 0, so unchecking is saved just
            ' like checking.
            rsSaveProdWithStock = "Select * From internalpara Where ucase(fieldName1) ='PRODUCTWITHSTOCK'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(FieldName1,FieldValue1) Values('PRODUCTWITHSTOCK',0)"
            Else
                rsSaveStockOpening = "Update internalpara set FieldValue1=0 where Ucase(fieldName1)='PRODUCTWITHSTOCK'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        End If
        ' Stops control from falling through into the error label on a normal exit.
        Exit Sub
err_Renamed:
        ' Carries on with the statement after the one that failed, so a failed load or save raises
        ' no message.
        Resume Next
    End Sub

    ''' <summary>
    ''' Uses the same pattern with the key OPSTOCKWITHNOSTOCKPRD and loads the grid through
    ''' rK_PrepareOnlyProductStockOpening. On Error Resume Next skips any failing statement without
    ''' a message.
    ''' </summary>
    Private Sub RdbOpStockWithNoStockPrd_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RdbOpStockWithNoStockPrd.CheckedChanged
        On Error Resume Next
        If RdbOpStockWithNoStockPrd.Checked = True Then
            PBar1.Visible = True
            Call rK_PrepareOnlyProductStockOpening(Me, "")
            PBar1.Visible = False
            ' The hint text adds the group-selection, new-batch and new-product keys to the filter
            ' hints.
            LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & vbCr & "Press Alt+F2 On Grid Cell To Show All Products." & vbCr & "Press Ctrl+F2 on Group Coloumn Cell To Open Group Selection Dailog." & vbCr & "Insert Key On Particulars Column To Add New Row To Create New Batch From Grid." & vbCr & "Press Alt+K Key On Particulars Column To Open The Product Master To Create New Product."
        End If
        Dim rsofInternalPara As New DataTable
        Dim rowCountofInternalPara As Integer
        Dim rsSaveProdWithStock As String = String.Empty
        Dim rsSaveStockOpening As String = String.Empty
        Dim rConnection As New OleDbConnection(ADOStrcnn)
        Dim rCommand As New OleDbCommand
        rConnection.Open()
        ' Writes 1 when checked and 0 when unchecked, inserting the row the first time it is
        ' missing.
        If RdbOpStockWithNoStockPrd.Checked = True Then
            rsSaveProdWithStock = "Select * From internalpara Where Ucase(fieldName1) ='OPSTOCKWITHNOSTOCKPRD'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(fieldName1,FieldValue1) Values('OPSTOCKWITHNOSTOCKPRD',1)"
            Else
                rsSaveStockOpening = "Update internalpara set FieldValue1=1 where  Ucase(fieldName1)='OPSTOCKWITHNOSTOCKPRD'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        Else
            rsSaveProdWithStock = "Select * From internalpara Where ucase(fieldName1) ='OPSTOCKWITHNOSTOCKPRD'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(FieldName1,FieldValue1) Values('OPSTOCKWITHNOSTOCKPRD',0)"
            Else
                rsSaveStockOpening = "Update internalpara set FieldValue1=0 where Ucase(fieldName1)='OPSTOCKWITHNOSTOCKPRD'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        End If
    End Sub
    ''' <summary>
    ''' Loads the grid through SK_PrepareProdStockOpeningForm without showing the progress bar, then
    ''' saves the ONLYOPENINGSTOCK flag the same way as the other view buttons.
    ''' </summary>
    Private Sub RdbOnlyOpeningStock_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RdbOnlyOpeningStock.CheckedChanged
        On Error Resume Next
        If RdbOnlyOpeningStock.Checked = True Then
            Call SK_PrepareProdStockOpeningForm(Me, "")
            LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & vbCr & "Press Alt+F2 On Grid Cell To Show All Products." & vbCr & "Press Ctrl+F2 on Group Coloumn Cell To Open Group Selection Dailog." & vbCr & "Insert Key On Particulars Column To Add New Row To Create New Batch From Grid." & vbCr & "Press Alt+K Key On Particulars Column To Open The Product Master To Create New Product."
        End If
        Dim rsofInternalPara As New DataTable
        Dim rowCountofInternalPara As Integer
        Dim rsSaveProdWithStock As String = String.Empty
        Dim rsSaveStockOpening As String = String.Empty
        Dim rConnection As New OleDbConnection(ADOStrcnn)
        Dim rCommand As New OleDbCommand
        rConnection.Open()
        ' The lookup decides between insert and update. Without it, a second check would add a
        ' duplicate ONLYOPENINGSTOCK row.
        If RdbOnlyOpeningStock.Checked = True Then
            rsSaveProdWithStock = "Select * From internalpara Where Ucase(fieldName1) ='ONLYOPENINGSTOCK'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(fieldName1,FieldValue1) Values('ONLYOPENINGSTOCK',1)"
            Else
                rsSaveStockOpening = "Update internalpara set FieldValue1=1 where  Ucase(fieldName1)='ONLYOPENINGSTOCK'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        Else
            rsSaveProdWithStock = "Select * From internalpara Where ucase(fieldName1) ='ONLYOPENINGSTOCK'"
            rsofInternalPara = pmsFillDataTable(rsSaveProdWithStock, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveStockOpening = "Insert Into internalpara(FieldName1,FieldValue1) Values('ONLYOPENINGSTOCK',0)"
            Else
                rsSaveStockOpening = "Update internalpara set FieldValue1=0 where Ucase(fieldName1)='ONLYOPENINGSTOCK'"
            End If
            rCommand = New OleDbCommand(rsSaveStockOpening, rConnection)
            rCommand.ExecuteNonQuery()
        End If
    End Sub
    ''' <summary>
    ''' Acts only when product modification and allow modification are both checked and the current
    ''' column is 35. Other double-clicks do nothing.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        Dim rsOfMsg As MsgBoxResult
        Dim myGridrow As Integer
        Dim rsOfPicname As String = String.Empty
        If RdbProductModification.Checked = True And RdbAllowModification.Checked = True Then
            If MSHFlexGrid1.Col = 35 Then
                myGridrow = MSHFlexGrid1.Row
                ' Trim makes a cell holding only spaces count as empty.
                rsOfPicname = Trim(MSHFlexGrid1.TextMatrix(myGridrow, 35))
                ' An empty cell goes straight to choosing an image. A cell that already has a name
                ' first asks for confirmation.
                If rsOfPicname = "" Then
                    ' The flag must be set before Command5_Click runs, so that a Text53 change
                    ' caused by that call is treated as an image update.
                    rKimageUpdate = True
                    Call Command5_Click(Command5, New System.EventArgs())
                Else
                    ' vbDefaultButton2 makes No the default, so pressing Enter keeps the existing
                    ' image.
                    rsOfMsg = MsgBox("Do You Want Change Product Image ???" & vbCr & "Are You Sure ?", vbYesNo + vbQuestion + vbDefaultButton2)
                    If rsOfMsg = vbYes Then
                        rKimageUpdate = True
                        Call Command5_Click(Command5, New System.EventArgs())
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Continues the image change started by the double-click. It acts only while the grid is still
    ''' on column 35 and rKimageUpdate is set, and this handler does not clear the flag.
    ''' </summary>
    Private Sub Text53_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.TextChanged
        Dim myGridrow As Integer
        On Error Resume Next
        If MSHFlexGrid1.Col = 35 Then
            If rKimageUpdate = True Then
                ' CmdUpdateImage_Click runs before the cell is written. Because errors are
                ' skipped, the cell is still updated if that call fails.
                Call CmdUpdateImage_Click(CmdUpdateImage, New System.EventArgs())
                myGridrow = MSHFlexGrid1.Row
                ' Writes the new image name into column 35 of the current row, so the grid matches
                ' Text53 without a reload.
                MSHFlexGrid1.TextMatrix(myGridrow, 35) = Text53.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the ALLOWMODIFICATION flag on every check and uncheck. Unlike the view buttons, it
    ''' does not reload the grid.
    ''' </summary>
    Private Sub RdbAllowModification_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RdbAllowModification.CheckedChanged
        On Error Resume Next
        Dim rsofInternalPara As New DataTable
        Dim rowCountofInternalPara As Integer
        Dim rsSelectAllowMod As String = String.Empty
        Dim rsSaveAllowMod As String = String.Empty
        Dim rConnection As New OleDbConnection(ADOStrcnn)
        Dim rCommand As New OleDbCommand
        rConnection.Open()
        ' Uses the same lookup-then-insert-or-update steps: 1 when checked, 0 when unchecked, and
        ' a new row only when none matches.
        If RdbAllowModification.Checked = True Then
            rsSelectAllowMod = "Select * From internalpara Where Ucase(fieldName1) ='ALLOWMODIFICATION'"
            rsofInternalPara = pmsFillDataTable(rsSelectAllowMod, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveAllowMod = "Insert Into internalpara(fieldName1,FieldValue1) Values('ALLOWMODIFICATION',1)"
            Else
                rsSaveAllowMod = "Update internalpara set FieldValue1=1 where  Ucase(fieldName1)='ALLOWMODIFICATION'"
            End If
            rCommand = New OleDbCommand(rsSaveAllowMod, rConnection)
            rCommand.ExecuteNonQuery()
        Else
            rsSelectAllowMod = "Select * From internalpara Where ucase(fieldName1) ='ALLOWMODIFICATION'"
            rsofInternalPara = pmsFillDataTable(rsSelectAllowMod, ADOStrcnn)
            rowCountofInternalPara = rsofInternalPara.Rows.Count
            If rowCountofInternalPara = 0 Then
                rsSaveAllowMod = "Insert Into internalpara(FieldName1,FieldValue1) Values('ALLOWMODIFICATION',0)"
            Else
                rsSaveAllowMod = "Update internalpara set FieldValue1=0 where Ucase(fieldName1)='ALLOWMODIFICATION'"
            End If
            rCommand = New OleDbCommand(rsSaveAllowMod, rConnection)
            rCommand.ExecuteNonQuery()
        End If
    End Sub
End Class
