' Maintains a recipe (conversion) master on a form passed in late-bound: a three-column grid of
' input lines, one output product with quantity and unit, and a header record, all keyed by the
' serial number in TxtSNo. JK_GetRecipeMaster clears the form, resets the grid through
' JK_ResizeRecipeInDetailgrid, loads the saved lines and sets BtnAccept to "&Modify" or "&Accept".
' JK_AcceptRecipeMaster reads that caption back after saving. JK_FillRecipeInDetailgrid and
' JK_RemoveRecipeInDetailgridItem add and pull back grid rows, and JK_AcceptRecipeMaster writes
' batchtabledetail1, batchtabledetail2 and batchtable in that order. Every routine runs under On
' Error Resume Next, so a failing step is skipped and the next one still runs.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Text

Module JK_ModRecipeMaster
    ''' <summary>
    ''' Rebuilds the grid as a header row only, with columns pno1, InProduct and InQty. Rows starts
    ''' at 2 so that a non-fixed row exists when FixedRows is set to 1.
    ''' </summary>
    Public Sub JK_ResizeRecipeInDetailgrid(JK_FrmRecipeMaster)
        On Error Resume Next
        Dim K As Integer

        With JK_FrmRecipeMaster
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.set_Cols(3)

            .MSHFlexGrid1.set_TextMatrix(0, 0, "pno1")
            .MSHFlexGrid1.set_ColWidth(0, 1000)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "InProduct")
            .MSHFlexGrid1.set_ColWidth(1, 3000)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "InQty")
            .MSHFlexGrid1.set_ColWidth(2, 1000)
            ' Alignment 7 right-aligns the quantity column, while 1 left-aligns the other columns
            ' and all headers.
            .MSHFlexGrid1.set_ColAlignment(2, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.FixedCols = 0
            .MSHFlexGrid1.FixedRows = 1

            ' Drops the placeholder row, leaving Rows = 1. JK_AcceptRecipeMaster reads that count
            ' as "no input lines".
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' The Cell* properties act on the current cell, so Row and Col are moved to each
            ' header cell before it is coloured with the fixed colours.
            For K = 0 To (.MSHFlexGrid1.get_Cols - 1)
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = K
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                .MSHFlexGrid1.CellAlignment = 1
            Next
        End With
        K = 0
    End Sub
    ''' <summary>
    ''' Validates the entry boxes and appends one input line at index Rows. For example, with only
    ''' the header present, Rows = 1, so K = 1, Rows becomes 2 and the data goes into row 1.
    ''' </summary>
    Public Sub JK_FillRecipeInDetailgrid(JK_FrmRecipeMaster)
        On Error Resume Next
        Dim K As Integer

        With JK_FrmRecipeMaster
            If .TxtSNo.ToString.Trim = "" Then
                MsgBox("Please Enter SNo. ???", MsgBoxStyle.Information)
                .TxtSNo.Focus()
                Exit Sub
            ElseIf Val(.TxtSNo.Text) = "0" Then
                MsgBox("SNo. Cannot Be Zero ???", MsgBoxStyle.Information)
                .TxtSNo.Focus()
                Exit Sub
            ElseIf .TxtInProd.Text.trim = "" Then
                MsgBox("Please Enter InProductName ???", MsgBoxStyle.Information)
                .TxtInProd.Focus()
                Exit Sub
            ' The format gives three to five decimals, so "2.5" becomes "2.500". Text such as
            ' "abc" or a tiny value like 0.000001 formats to "0.000", equals 0 and is rejected.
            ElseIf .TxtInQty.Text = "" Or Format(Val(.TxtInQty.Text), "########0.000##") = 0 Then
                MsgBox("Please Enter InQty ???", MsgBoxStyle.Information)
                .TxtInQty.Focus()
                Exit Sub
            End If

            K = .MSHFlexGrid1.Rows

            .MSHFlexGrid1.Rows = K + 1
            ' TxtInPNo1 is not validated, so a blank product number is stored later as Val("") =
            ' 0.
            .MSHFlexGrid1.set_TextMatrix(K, 0, .TxtInPNo1.Text)
            .MSHFlexGrid1.set_TextMatrix(K, 1, .TxtInProd.Text)
            .MSHFlexGrid1.set_TextMatrix(K, 2, Format(Val(.TxtInQty.Text), "########0.000##"))


            ' Clears only the line-entry boxes; the serial number and output fields stay for the
            ' next line.
            .TxtInProd.Text = ""
            .TxtInQty.Text = ""
            .TxtInPNo1.Text = ""

            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1

            .TxtInProd.Focus()
        End With
        K = 0
    End Sub
    ''' <summary>
    ''' Saves in this order: validate, replace the input lines, upsert the output line, upsert the
    ''' header, write the user log, then prepare the serial box for the next entry.
    ''' </summary>
    Public Sub JK_AcceptRecipeMaster(JK_FrmRecipeMaster)
        On Error Resume Next
        Dim K As Integer
        Dim Rs As ADODB.Recordset
        Dim sql As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim sql5 As String = String.Empty
        Dim Alt As Integer

        With JK_FrmRecipeMaster
            If .TxtSNo.ToString.Trim = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .TxtSNo.Focus()
                Exit Sub
            ElseIf Val(.TxtSNo.Text) = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .TxtSNo.Focus()
                Exit Sub
            ElseIf .TxtOutProd.Text.trim = "" Then
                MsgBox("Please Enter OutProduct Name ???", MsgBoxStyle.Information)
                .TxtOutProd.Focus()
                Exit Sub
            ElseIf JK_DuplicateRecord("Sno", "batchtablename", "batchtable", .TxtSNo.Text, Trim(.TxtOutProd.Text)) = True Then
                MsgBox("Duplicate Product Not Allowed ???", MsgBoxStyle.Information)
                .TxtOutProd.Focus()
                Exit Sub
            ElseIf .TxtOutQty.Text.trim = "" Or Format(Val(.TxtOutQty.Text), "########0.000##") = 0 Then
                MsgBox("Please Enter OutQty  ???", MsgBoxStyle.Information)
                .TxtOutQty.Focus()
                Exit Sub
            ElseIf .TxtUnit.ToString.Trim = "" Then
                MsgBox("Please Select Unit ???", MsgBoxStyle.Information)
                .TxtUnit.Focus()
                Exit Sub
            ElseIf .MSHFlexGrid1.Rows = 1 Then
                MsgBox("Please Enter RecipeIn Detail ???", MsgBoxStyle.Information)
                .TxtInProd.Focus()
                Exit Sub
            End If

            Rs = New ADODB.Recordset
            ' Deletes every stored input line for this Sno before re-inserting from the grid.
            ' Lines removed or edited in the grid therefore replace the old list instead of adding
            ' to it.
            sql = "Delete * From batchtabledetail1 Where Sno = (" & Val(.TxtSNo.Text) & ")"
            Rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Starts at 1 to skip the header. Each grid row gets its own recordset, which is
            ' opened, given one new record, updated and closed.
            For K = 1 To .MSHFlexGrid1.Rows - 1
                Rs = New ADODB.Recordset
                sql5 = "Select * From batchtabledetail1 Where Sno = (" & Val(.TxtSNo.Text) & ")"
                Rs.Open(sql5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Rs.AddNew()
                Rs.Fields("Sno").Value = Val(.TxtSNo.Text)
                Rs.Fields("pno").Value = Val(.MSHFlexGrid1.get_TextMatrix(K, 0))
                Rs.Fields("batchtablename").Value = .MSHFlexGrid1.get_TextMatrix(K, 1)
                ' The quantity is written as the formatted text, matching what the grid shows.
                Rs.Fields("quantity").Value = Format(Val(.MSHFlexGrid1.get_TextMatrix(K, 2)), "########0.000##")

                Rs.Update()

                If Not Rs Is Nothing Then
                    If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
                        Rs.Close()
                    End If
                End If
            Next
            K = 0

            Rs = New ADODB.Recordset
            ' The output line is an upsert: the static cursor returns an exact RecordCount, and 0
            ' means no row exists yet for this Sno.
            sql1 = "Select * From batchtabledetail2 Where Sno = (" & Val(.TxtSNo.Text) & ")"
            Rs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            K = Rs.RecordCount
            ' Alt is 1 for a new recipe and 2 for an edit. It selects the log text and is passed
            ' as the log action code.
            Alt = IIf(K = 0, 1, 2)

            ' Only a new row gets AddNew and an Sno; otherwise the first existing row is edited in
            ' place.
            If K = 0 Then
                Rs.AddNew()
            End If
            If K = 0 Then
                Rs.Fields("Sno").Value = Val(.TxtSNo.Text)
            End If
            Rs.Fields("pno").Value = Val(.TxtOutPNo1.Text)
            Rs.Fields("batchtablename").Value = .TxtOutProd.Text.ToString.Trim
            Rs.Fields("quantity").Value = Format(Val(.TxtOutQty.Text), "########0.000##")
            Rs.Fields("Unit").Value = .TxtUnit.Text

            ' New rows are committed with Update, and existing rows with UpdateBatch limited to
            ' the current record.
            If K = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If K = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            K = 0

            Rs = New ADODB.Recordset
            ' The header row in batchtable is upserted the same way as the output line.
            sql2 = "Select * From batchtable Where Sno = (" & Val(.TxtSNo.Text) & ")"
            Rs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            K = Rs.RecordCount
            If K = 0 Then
                Rs.AddNew()
            End If
            If K = 0 Then
                Rs.Fields("Sno").Value = .TxtSNo.Text
            End If

            Rs.Fields("batchtablename").Value = .TxtOutProd.Text
            Rs.Fields("ProductNo").Value = .TxtOutPNo1.Text
            ' Counts input lines without the header; for example, a header plus three lines stores
            ' 3. snoofitems is 1 for the single output line.
            Rs.Fields("fnoofitems").Value = .MSHFlexGrid1.Rows - 1
            Rs.Fields("snoofitems").Value = 1
            Rs.Fields("convchargeperunit").Value = Val(.txtconversioncharge.Text)

            If K = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If K = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If Not Rs Is Nothing Then
                Rs.Close()
            End If

            Call WriteUserlog(IIf(Alt = 1, "Conversion Master Entry", "Conversion Master Edit"), .TxtSNo.Text.ToString.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, Alt, 0)

            ' The caption comes from JK_GetRecipeMaster. After saving a new recipe, TxtSNo
            ' receives the value SK_NewMultiIntSNo returns for Sno in batchtable; after a modify,
            ' the same serial keeps focus.
            If .BtnAccept.Text = "&Accept" Then
                .TxtSNo.Text = SK_NewMultiIntSNo("Sno", "batchtable", G_Con, Nothing, "")
                .TxtOutProd.Focus()
            Else
                .TxtSNo.Focus()
            End If
        End With

        K = 0


    End Sub
    ''' <summary>
    ''' Clears the form, resets the grid, then loads the input lines and the header with its output
    ''' line for the serial in TxtSNo.
    ''' </summary>
    Public Sub JK_GetRecipeMaster(JK_FrmRecipeMaster)
        On Error Resume Next
        Dim K As Integer
        Dim N As Integer
        Dim Rs As ADODB.Recordset
        Dim sql As String = String.Empty
        Dim SQL2 As String = String.Empty

        With JK_FrmRecipeMaster
            .TxtOutProd.Text = ""
            .TxtOutQty.Text = ""
            .TxtUnit.Text = ""

            .TxtInProd.Text = ""
            .TxtInQty.Text = ""
            .txtconversioncharge.Text = ""

            JK_ResizeRecipeInDetailgrid(JK_FrmRecipeMaster)

            Rs = New ADODB.Recordset
            ' The inner join shows only input lines whose pno matches a product.pno1; column 0
            ' shows the stored pno and column 1 the product name.
            sql = "SELECT Product.pname,batchtabledetail1.pno,batchtabledetail1.quantity " &
                  "FROM (product INNER JOIN batchtabledetail1 ON batchtabledetail1.pno = Product.pno1) " &
                  "Where batchtabledetail1.Sno = (" & Val(.TxtSNo.Text) & ")"
            Rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            K = Rs.RecordCount
            If K > 0 Then
                Do Until Rs.EOF
                    N = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = N + 1
                    If Not IsDBNull(Rs.Fields("pname").Value) Then .MSHFlexGrid1.set_TextMatrix(N, 1, Rs.Fields("pname").Value) Else .MSHFlexGrid1.set_TextMatrix(N, 1, "")
                    If Not IsDBNull(Rs.Fields("pno").Value) Then .MSHFlexGrid1.set_TextMatrix(N, 0, Rs.Fields("pno").Value) Else .MSHFlexGrid1.set_TextMatrix(N, 0, "")
                    ' Quantities are reformatted with the same pattern JK_FillRecipeInDetailgrid
                    ' uses, so loaded and typed rows look alike.
                    .MSHFlexGrid1.set_TextMatrix(N, 2, Format(Val(Rs.Fields("quantity").Value), "########0.000##"))
                    Rs.MoveNext()
                Loop
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If


            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1

            Rs = New ADODB.Recordset
            ' The output fields load only when both the batchtable header and the
            ' batchtabledetail2 row exist for the serial. Otherwise K = 0 and the caption becomes
            ' "&Accept".
            SQL2 = "SELECT batchtable.*, batchtabledetail2.quantity ,batchtabledetail2.Unit FROM (batchtabledetail2 " &
                   "INNER JOIN batchtable ON batchtabledetail2.Sno = batchtable.Sno)  " &
                   "Where batchtabledetail2.Sno = (" & Val(.TxtSNo.Text) & ")"
            Rs.Open(SQL2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            K = Rs.RecordCount

            If K > 0 Then
                If Not IsDBNull(Rs.Fields("batchtablename").Value) Then .TxtOutProd.Text = Rs.Fields("batchtablename").Value Else .TxtOutProd.Text = ""
                If Not IsDBNull(Rs.Fields("ProductNo").Value) Then .TxtOutPNo1.Text = Rs.Fields("ProductNo").Value Else .TxtOutPNo1.Text = ""
                ' The conversion charge is shown with two decimals; for example, 12.5 shows as
                ' "12.50".
                If Not IsDBNull(Rs.Fields("convchargeperunit").Value) Then .txtconversioncharge.Text = Format(Val(Rs.Fields("convchargeperunit").Value.ToString), "########0.00") Else .txtconversioncharge.Text = ""
                If Not IsDBNull(Rs.Fields("Unit").Value) Then .Labkg.Text = Rs.Fields("Unit").Value Else .Labkg.Text = ""
                If Not IsDBNull(Rs.Fields("quantity").Value) Then .TxtOutQty.Text = Rs.Fields("quantity").Value Else .TxtOutQty.Text = ""
                If Not IsDBNull(Rs.Fields("Unit").Value) Then .TxtUnit.Text = Rs.Fields("Unit").Value Else .TxtUnit.Text = ""
                ' JK_AcceptRecipeMaster reads this caption to decide whether to move on to a new
                ' serial.
                .BtnAccept.Text = "&Modify"
            Else
                .BtnAccept.Text = "&Accept"
            End If

            If Not Rs Is Nothing Then
                Rs.Close()
            End If

        End With
    End Sub
    ''' <summary>
    ''' Moves the selected line back into the entry boxes for editing and removes it from the grid.
    ''' K &gt; 0 keeps the header row from being taken.
    ''' </summary>
    Public Sub JK_RemoveRecipeInDetailgridItem(JK_FrmRecipeMaster)
        On Error Resume Next
        Dim K As Integer

        With JK_FrmRecipeMaster
            K = .MSHFlexGrid1.Row
            If K > 0 Then
                .TxtInProd.Text = .MSHFlexGrid1.get_TextMatrix(K, 1)
                .TxtInQty.Text = .MSHFlexGrid1.get_TextMatrix(K, 2)
                .TxtInPNo1.Text = .MSHFlexGrid1.get_TextMatrix(K, 0)

                ' Moving the row to the last position and then shrinking Rows removes it. For
                ' example, with Rows = 4 and row 1 selected, row 1 moves to index 3, Rows becomes
                ' 3, and the old rows 2 and 3 become 1 and 2.
                .MSHFlexGrid1.set_RowPosition(K, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .TxtInProd.Focus()
            End If
        End With
        K = 0

    End Sub
    ''' <summary>
    ''' After a Yes confirmation, deletes the header, output line and input lines for the serial,
    ''' then logs with action code 3.
    ''' </summary>
    Public Sub JK_DeleteRecipeMaster(JK_FrmRecipeMaster)
        On Error Resume Next

        Dim JK_Answer As MsgBoxResult
        Dim Rs As ADODB.Recordset
        Dim SK_Curdocno As String = String.Empty
        Dim sql As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim sql1 As String = String.Empty

        With JK_FrmRecipeMaster

            JK_Answer = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If JK_Answer = MsgBoxResult.Yes Then
                Rs = New ADODB.Recordset
                sql = "Delete * From batchtable Where Sno = (" & Val(.TxtSNo.Text) & ")"
                Rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                Rs = New ADODB.Recordset
                sql2 = "Delete * From batchtabledetail2 Where Sno = (" & Val(.TxtSNo.Text) & ")"
                Rs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                Rs = New ADODB.Recordset
                sql1 = "Delete * From batchtabledetail1 Where Sno = (" & Val(.TxtSNo.Text) & ")"
                Rs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                If Not Rs Is Nothing Then
                    Rs.Close()
                End If

                Call WriteUserlog("Conversion Master Delete", .TxtSNo.Text.ToString.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)

                ' Setting the text to empty and back to the same serial changes it twice, so any
                ' text-change handler on TxtSNo runs again for that serial.
                SK_Curdocno = .TxtSNo.Text
                .TxtSNo.Text = ""
                .TxtSNo.Text = SK_Curdocno
                .TxtSNo.Focus()
            End If
        End With

        JK_Answer = Nothing
        SK_Curdocno = Nothing
        sql = Nothing
        sql2 = Nothing
        sql1 = Nothing
        Rs = Nothing

    End Sub


    ''' <summary>
    ''' Sets up the shared popup SK_FrmMulticolSelection through its labels, tags and check boxes,
    ''' fills its grid from SQL and shows it modally. The popup's result is then copied back into
    ''' the calling boxes.
    ''' </summary>
    Function Jk_AdittionalItemSelectionWindow(ByVal P_Nbox As Control, ByVal P_Sql As String, ByVal P_Con As ADODB.Connection, ByVal P_Sbox As Control, Optional ByVal P_Colheading As String = "", Optional ByVal P_ColWidth As String = "", Optional ByVal P_ColAlignment As String = "", Optional ByVal P_FocusCol As Long = 0, Optional ByVal P_ReturnCol As Long = 0, Optional ByVal P_MasterForm As Form = Nothing, Optional ByVal P_Header As String = "", Optional ByVal P_Sort As Long = 0, Optional ByVal P_Alt As Long = 0, Optional ByVal P_MSQL As String = "", Optional ByVal P_SendTab As Long = 0, Optional ByVal P_Fbox As Control = Nothing, Optional ByVal P_KeyDStr As String = "", Optional ByVal P_SeriesNoCol As String = "", Optional ByVal P_SeriesColSort As Long = 0, Optional ByVal P_CRSQL As String = "", Optional ByVal P_CRCOL As Long = 0, Optional ByVal P_Rbox As Control = Nothing, Optional ByVal P_RetCol As Long = 0) As Long
        On Error Resume Next

        Dim SK_PcKey As String = String.Empty
        Dim SK_FullSql As String = String.Empty
        Dim SK_ChildSql As String = String.Empty
        Dim SK_Varstr() As String
        Dim SK_ChildSqlData As String = String.Empty
        Dim SK_ChildArr() As String
        Dim SK_ColCnt As Integer
        Dim SK_Ctr As Integer
        Dim Sk_HArr() As String
        Dim Sk_WArr() As String
        Dim Sk_AArr() As String
        Dim Sk_RowIndex As Integer
        Dim Sk_CNo As String = String.Empty
        Dim Sk_Rst As ADODB.Recordset
        Dim Sk_AdjPoint As System.Drawing.Point
        Dim Sk_Point As System.Drawing.Point
        Dim SK_ActName As String = String.Empty
        With SK_FrmMulticolSelection
            ' Clears the return box first so a stale value does not survive when nothing is
            ' chosen.
            P_Rbox.Text = ""
            If P_SeriesNoCol <> "" Then
                .Label13.Text = P_SeriesNoCol
            Else
                .Label13.Text = ""
            End If
            .Label13.Tag = P_SeriesColSort

            SK_ActName = ""

            ' Sk_Point is (0,0), so this gives the screen position of the parent's top-left
            ' corner, stored in Label14 and Label15 for the popup.
            Sk_AdjPoint = P_Nbox.Parent.PointToScreen(Sk_Point)
            .Label14.Text = Sk_AdjPoint.Y
            .Label15.Text = Sk_AdjPoint.X

            ' Check3 records whether a follow-on box P_Fbox was supplied with a name.
            SK_ActName = P_Fbox.Name
            If SK_ActName.Trim <> "" Then
                .Check3.Checked = True
            Else
                .Check3.Checked = False
            End If

            If P_CRSQL.Trim <> "" Then
                .Label16.Text = P_CRSQL
                .Label16.Tag = P_CRCOL
            End If

            .Check1.Checked = True
            ' P_SelWndMForm and P_MulticolParentBox are shared variables that tell the popup its
            ' master form and calling box.
            P_SelWndMForm = P_MasterForm
            .Label10.Text = P_Header
            P_MulticolParentBox = P_Nbox
            SK_FrmMulticolSelection.Text1.Text = ""
            SK_FrmMulticolSelection.Text2.Text = ""
            SK_FrmMulticolSelection.Label1.Text = P_Nbox.Text
            SK_FrmMulticolSelection.MSHFlexGrid1.Tag = P_Sql
            .Label11.Tag = P_MSQL
            .Label11.Text = ""

            Sk_AdjPoint = P_Nbox.PointToScreen(Sk_Point)
            SK_FrmMulticolSelection.Top = Sk_AdjPoint.Y
            SK_FrmMulticolSelection.Left = Sk_AdjPoint.X

            ' Shifts the popup left when it would pass the right edge of the primary working area.
            ' For example, with Left = 1500, Width = 600 and an area width of 1920, it overflows
            ' by 180, so Left becomes 1310 and the right edge sits at 1910.
            If SK_FrmMulticolSelection.Left + SK_FrmMulticolSelection.Width > Screen.PrimaryScreen.WorkingArea.Width Then
                SK_FrmMulticolSelection.Left = SK_FrmMulticolSelection.Left - (SK_FrmMulticolSelection.Left + SK_FrmMulticolSelection.Width - Screen.PrimaryScreen.WorkingArea.Width) - 10
            End If
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 7
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            SK_PcKey = ""
            SK_FullSql = ""
            SK_ChildSql = ""


            If P_Nbox.Tag.trim <> "" Then
                SK_Varstr = Split(P_Nbox.Tag, "[::]")
            End If
            SK_PcKey = SK_Varstr(0)
            SK_FullSql = SK_Varstr(1)
            SK_ChildSql = SK_Varstr(2)

            ' A stored full query takes precedence over P_Sql.
            If SK_FullSql.Trim() <> "" Then
                P_Sql = SK_FullSql
            End If

            .Label11.Text = SK_FullSql

            Sk_Rst = New ADODB.Recordset
            Sk_Rst.Open(P_Sql, P_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

            If Not Sk_Rst.EOF Then
                .MSHFlexGrid1.Recordset = Sk_Rst
            End If

            ' Applies the stored filter to the recordset. GetString then yields tab-separated
            ' fields and CR-ended rows. With three matching records, the split gives four
            ' elements, UBound is 3 and Rows becomes 4, a header plus three rows, which the Clip
            ' assignment fills from row 1.
            If SK_ChildSql.Trim <> "" Then
                .Label11.Text = .Label11.Text & "[::]" & SK_ChildSql
                Sk_Rst.Filter = SK_ChildSql
                Sk_Rst.Filter = SK_ChildSql
                SK_ChildSqlData = Sk_Rst.GetString(, , vbTab, vbCr, "")
                SK_ChildArr = Split(SK_ChildSqlData, vbCr)
                SK_ColCnt = UBound(SK_ChildArr)

                If SK_ColCnt > 0 Then .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = SK_ColCnt + 1

                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = .MSHFlexGrid1.Cols - 1

                .MSHFlexGrid1.Clip = SK_ChildSqlData
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColor
            End If

            If Sk_Rst IsNot Nothing Then
                Sk_Rst.Close()
            End If

            ' Gives every column a default width of 1200 and left-aligned headers before the
            ' optional lists override them.
            SK_ColCnt = .MSHFlexGrid1.Cols
            For SK_Ctr = 0 To SK_ColCnt - 1
                .MSHFlexGrid1.set_ColWidth(SK_Ctr, 1200)
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = SK_Ctr
                .MSHFlexGrid1.CellAlignment = 1
            Next

            ' The comma lists map by position, so entry i sets column i. For example, "Code,Name"
            ' with "800,3000" labels and sizes the first two columns.
            If P_Colheading.Trim <> "" Then
                Sk_HArr = Split(P_Colheading, ",")
            End If
            If P_ColWidth.Trim <> "" Then
                Sk_WArr = Split(P_ColWidth, ",")
            End If
            If P_ColAlignment.Trim <> "" Then
                Sk_AArr = Split(P_ColAlignment, ",")
            End If

            For SK_Ctr = LBound(Sk_HArr) To UBound(Sk_HArr)
                .MSHFlexGrid1.set_TextMatrix(0, SK_Ctr, Sk_HArr(SK_Ctr))
            Next

            For SK_Ctr = LBound(Sk_WArr) To UBound(Sk_WArr)
                .MSHFlexGrid1.set_ColWidth(SK_Ctr, Sk_WArr(SK_Ctr))
            Next

            For SK_Ctr = LBound(Sk_AArr) To UBound(Sk_AArr)
                .MSHFlexGrid1.set_ColAlignment(SK_Ctr, Val(Sk_AArr(SK_Ctr)))
            Next
            .MSHFlexGrid1.Col = P_FocusCol
            .Label9.Text = P_ReturnCol
            .MSHFlexGrid1.LeftCol = 0
            .Label8.Tag = P_Alt
            .MSHFlexGrid1.Row = 1
            ' When P_Sort is 0, the grid is reset using the stored key, or the calling box's text
            ' when no key is stored.
            If SK_PcKey.Trim = "" Then
                If P_Sort = 0 Then
                    PmsUtl.SK_Resetgridtext(SK_FrmMulticolSelection.MSHFlexGrid1, SK_FrmMulticolSelection.Label1.Text, 0, 0)
                End If
            Else
                If P_Sort = 0 Then
                    PmsUtl.SK_Resetgridtext(SK_FrmMulticolSelection.MSHFlexGrid1, SK_PcKey, 0, 0)
                End If
            End If
            ' Label8 receives the number of data rows, excluding the header.
            .Label8.Text = .MSHFlexGrid1.Rows - 1
            .Label6.Tag = P_KeyDStr
            .MSHFlexGrid1.Focus()
            ' Execution waits here until the popup closes. The popup leaves the chosen text in
            ' Text1 and an action code in Text2.
            .ShowDialog()

            ' Action code 0 copies the choice and moves focus to P_Sbox or sends Tab. Code 10
            ' enables and focuses P_Fbox. Code 20 refocuses the calling box and replays the keys
            ' held in Label12. Each case applies only when some text was chosen.
            If Val(.Text2.Text) = 0 And .Text1.Text.Trim.Length > 0 Then
                P_Nbox.Text = .Text1.Text
                If P_SendTab = 0 Then
                    P_Sbox.Focus()
                Else
                    SendKeys.Send("{TAB}")
                End If
            ElseIf Val(.Text2.Text) = "10" And .Text1.Text.Trim.Length > 0 Then
                P_Fbox.TabStop = True
                P_Nbox.Text = .Text1.Text
                P_Fbox.Focus()
            ElseIf Val(.Text2.Text) = "20" And .Text1.Text.Trim.Length > 0 Then
                P_Nbox.Text = .Text1.Text
                P_Nbox.Focus()
                SendKeys.Send(.Label12.Text)
            End If
            Sk_RowIndex = .MSHFlexGrid1.Row
            Sk_CNo = .MSHFlexGrid1.get_TextMatrix(Sk_RowIndex, P_FocusCol)
            ' Stores the focus-column value of the selected row together with the query text, so
            ' the next call starts from the same item.
            P_Nbox.Tag = Sk_CNo & "[::]" & .Label11.Text

            ' The extra return column is copied only for action code 0, when P_Rbox is given and
            ' P_RetCol is above 0.
            If Val(.Text2.Text) = 0 And .Text1.Text.Trim.Length > 0 Then
                If Not IsNothing(P_Rbox) And P_RetCol > 0 Then
                    Sk_RowIndex = .MSHFlexGrid1.Row
                    P_Rbox.Text = .MSHFlexGrid1.get_TextMatrix(Sk_RowIndex, P_RetCol)
                End If
            End If

            .Close()
        End With
        SK_PcKey = Nothing
        SK_FullSql = Nothing
        SK_ChildSql = Nothing

        SK_Varstr = Nothing
        SK_ChildSqlData = Nothing
        SK_ChildArr = Nothing
        SK_ColCnt = 0
        SK_Ctr = 0
        Sk_HArr = Nothing
        Sk_WArr = Nothing
        Sk_AArr = Nothing
        Sk_RowIndex = 0
        Sk_CNo = Nothing
        Sk_Rst = Nothing

    End Function
    ''' <summary>
    ''' Opens a separate connection using G_Con's connection string and looks up P_Intfield for rows
    ''' where P_RName equals P_Rvalue. It returns True only when the first match's id differs from
    ''' P_Intvalue. For example, with "Cake" saved under Sno 5, checking Sno 5 gives False and
    ''' checking Sno 7 gives True.
    ''' </summary>
    Public Function JK_DuplicateRecord(ByRef P_Intfield As String, ByRef P_RName As [String], ByRef P_Tbl As [String], ByRef P_Intvalue As [String], ByRef P_Rvalue As [String]) As Boolean
        On Error Resume Next

        Dim P_Rs1A As ADODB.Recordset
        Dim P_Rs1B As ADODB.Connection
        Dim P_Rcount As Integer
        Dim P_Check As Integer
        Dim P_Ssql As String
        P_Rs1A = New ADODB.Recordset
        P_Rs1B = New ADODB.Connection
        P_Ssql = String.Empty
        ' Starts as False, so if the connection or query fails under Resume Next, the result stays
        ' False.
        JK_DuplicateRecord = False
        P_Rs1B.ConnectionString = G_Con.ConnectionString
        P_Rs1B.Open("", "", "", ADODB.ExecuteOptionEnum.adOptionUnspecified)
        ' Single quotes are doubled inside the literal, so "Baker's" is matched as 'Baker''s'.
        P_Ssql = "Select " & P_Intfield & " from " & P_Tbl & " Where " & P_RName & " = " & "'" & Replace(P_Rvalue, "'", "''") & "'"
        P_Rs1A.Open(P_Ssql, P_Rs1B, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        P_Rcount = P_Rs1A.RecordCount
        If P_Rcount > 0 Then
            P_Check = P_Rs1A.Fields(0).Value
            If Val(P_Check) <> Val(P_Intvalue) Then
                JK_DuplicateRecord = True
            End If
        End If
        If Not P_Rs1A Is Nothing Then
            P_Rs1A.Close()
        End If
        P_Rs1B.Close()
        P_Rcount = 0
        P_Check = 0
        P_Rs1A = Nothing
        P_Rs1B = Nothing
        P_Ssql = Nothing
    End Function

End Module
