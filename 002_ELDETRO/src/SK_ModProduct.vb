' Maintains the product master shown on Sk_FrmProduct. It loads every product, joined to its
' company (party) and unit, into a 16-column grid, and saves a new or existing product from the
' entry text boxes after validating them. It writes in-place grid edits back to Product, and
' deletes a product only when no transaction or stock table holds its number. Grid column 13
' carries the product number (Pno1) and is the key used by the duplicate check, delete and modify
' paths, while columns 14 and 15 carry the company code and unit number at width 1 so those paths
' can save them. Each save or delete ends with Sk_RefreshProdSelRsd, passing 1 after an insert, 2
' after a delete and 3 after an update. Every routine runs under On Error Resume Next, so a
' failing statement is skipped and execution goes on with the next one.
Option Strict Off
Option Explicit On
Imports PmsUtl
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module SK_ModProduct
    ''' <summary>
    ''' Resets the grid, proposes the next serial number in Text1, binds the product query to the
    ''' grid, then sets captions, widths and alignments and shows the data row count in Label13.
    ''' Call it before Sk_AcceptProductNo, Sk_DuplicateProductNo or the delete and modify routines,
    ''' since they all read the column layout set up here.
    ''' </summary>
    Public Sub SK_PrepareProductMasterForm()
        ' Because errors are skipped, the caption and width setup further down still runs even
        ' when the query cannot be opened.
        On Error Resume Next

        Dim Rst_ProductMaster As ADODB.Recordset
        Dim Counter As Integer
        Dim D_Row As System.Int32
        Dim vsql As String = ""
        Dim I As Integer
        With Sk_FrmProduct
            ' SK_NewMultiIntSNo supplies the next Pno1 for Product, so the form opens ready for a
            ' new entry.
            .Text1.Text = SK_NewMultiIntSNo("Pno1", "Product", G_Con)
            .MSHFlexGrid1.Clear()
            ' Two rows with one fixed row gives a header plus one blank data row. The 16 columns
            ' match the 16 fields of the SELECT below.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 16
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            Rst_ProductMaster = New ADODB.Recordset

            ' The field order here fixes every grid column index used in this module: 0 name, 1
            ' and 2 packs, 3 company name, 4 mfg, 5 rack, 6 min, 7 max, 8 purchase tax, 9 sale
            ' tax, 10 group, 11 unit name, 12 pno, 13 pno1, 14 party code, 15 unit number. The
            ' LEFT JOINs keep products that have no matching company or unit, leaving those cells
            ' blank.
            vsql = "SELECT product.pname, product.pack1, product.pack2,party.pname, product.mfg,product.Rack,product.Minimum,product.Maximum, product.PURCHASETAX, product.SALETAX,product.groupname, unit.Unitname,product.pno,product.pno1,party.pcode,Unit.Unitno FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Unit On Unit.unitno = Product.Unit Order By Product.Pname"
            Rst_ProductMaster.Open(vsql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            If Not Rst_ProductMaster.EOF Then
                ' Captions are written after this binding, so they are not replaced by the data
                ' load.
                .MSHFlexGrid1.Recordset = Rst_ProductMaster
                ' With products present, the entry boxes and Command1 drop out of the tab order.
                ' Text12 to Text16 and Text18 are left as they are.
                .Text1.TabStop = False
                .Text2.TabStop = False
                .Text3.TabStop = False
                .Text4.TabStop = False
                .Text5.TabStop = False
                .Text6.TabStop = False
                .Text7.TabStop = False
                .Text8.TabStop = False
                .Text9.TabStop = False
                .Text10.TabStop = False
                .Text11.TabStop = False
                .Text17.TabStop = False
                .Command1.TabStop = False
                .Text19.TabStop = False
                .Text20.TabStop = False
            Else
                ' With no products, the blank data row is removed so only the header remains (Rows
                ' becomes 1). The loop then paints each header cell in the fixed-row colours.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For I = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = I
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If
            If Not Rst_ProductMaster Is Nothing Then Rst_ProductMaster.Close()

            ' Columns 1 and 2 share the caption "Packing". With free merging and MergeRow(0) set
            ' at the end, these two equal adjacent header cells can merge into one heading over
            ' both pack values.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Product Name"
            .MSHFlexGrid1.ColWidth(0) = 3000
            .MSHFlexGrid1.ColAlignment(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 1) = "Packing"
            .MSHFlexGrid1.ColWidth(1) = 400
            .MSHFlexGrid1.ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 2) = "Packing"
            .MSHFlexGrid1.ColWidth(2) = 500
            .MSHFlexGrid1.ColAlignment(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 3) = "Company"
            .MSHFlexGrid1.ColWidth(3) = 3000
            .MSHFlexGrid1.ColAlignment(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 4) = "MFG"
            .MSHFlexGrid1.ColWidth(4) = 2400
            .MSHFlexGrid1.ColAlignment(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 5) = "Rack"
            .MSHFlexGrid1.ColWidth(5) = 800
            .MSHFlexGrid1.ColAlignment(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 6) = "Min"
            .MSHFlexGrid1.ColWidth(6) = 700
            .MSHFlexGrid1.ColAlignment(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 7) = "Max"
            .MSHFlexGrid1.ColWidth(7) = 700
            .MSHFlexGrid1.ColAlignment(7) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(7) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 8) = "P.Tax"
            .MSHFlexGrid1.ColWidth(8) = 1500
            .MSHFlexGrid1.ColAlignment(8) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(8) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 9) = "S.Tax"
            .MSHFlexGrid1.ColWidth(9) = 1500
            .MSHFlexGrid1.ColAlignment(9) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(9) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 10) = "Group Name"
            .MSHFlexGrid1.ColWidth(10) = 2000
            .MSHFlexGrid1.ColAlignment(10) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(10) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 11) = "Unit"
            .MSHFlexGrid1.ColWidth(11) = 3000
            .MSHFlexGrid1.ColAlignment(11) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(11) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 12) = "Prod Code"
            .MSHFlexGrid1.ColWidth(12) = 1500
            .MSHFlexGrid1.ColAlignment(12) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(12) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 13) = "Prod No"
            .MSHFlexGrid1.ColWidth(13) = 1500
            .MSHFlexGrid1.ColAlignment(13) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(13) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            ' A width of 1 keeps the party code and unit number out of sight but still in the
            ' grid, where SK_ModifyProductNo reads them back.
            .MSHFlexGrid1.TextMatrix(0, 14) = "PCode"
            .MSHFlexGrid1.ColWidth(14) = 1

            .MSHFlexGrid1.TextMatrix(0, 15) = "Unitno"
            .MSHFlexGrid1.ColWidth(15) = 1

            ' Merging is enabled only for row 0, so equal adjacent values in data rows stay in
            ' separate cells.
            .MSHFlexGrid1.MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree
            .MSHFlexGrid1.MergeRow(0) = True
            If D_Row > 0 Then
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 0
            End If
            ' The count excludes the header row. For example, 25 rows give "TOTAL :24", and an
            ' empty table (Rows = 1) gives "TOTAL :0".
            Counter = .MSHFlexGrid1.Rows - 1
            .Label13.Text = "TOTAL :" & Val(Counter)
        End With
        Counter = 0
        D_Row = 0
        vsql = Nothing
        I = Nothing
        Rst_ProductMaster = Nothing
    End Sub

    ''' <summary>
    ''' Validates the entry form, then inserts or updates the Product row whose Pno1 equals Text1.
    ''' It reports through its ByRef parameters whether this was an add or an edit, appends the
    ''' saved values as a new grid row, clears the product-specific boxes and proposes the next
    ''' serial number.
    ''' </summary>
    Public Sub Sk_AcceptProductNo(Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing, Optional ByRef userLogEntryMode As Integer = UserLogEnumaration.EntryMode.Add, Optional ByRef userLogRtype As String = "Product EBulk Entry")
        On Error Resume Next

        Dim Rst_Product As ADODB.Recordset
        Dim Counter As Integer
        Dim TotalNoOfRecord As Integer
        Dim Sql As String = ""
        Dim RstRecCnt As Integer
        With Sk_FrmProduct

            ' Checks run in this order: group, company, serial, pack1, pack2, purchase tax, sale
            ' tax, code uniqueness, name, name uniqueness, unit, product number uniqueness,
            ' min/max. Each failure focuses the offending box and jumps to EventExitSub, so
            ' nothing is written and the typed values stay in place.
            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter Group Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                GoTo EventExitSub
            End If

            If .Text4.Text.Trim = "" Then
                MsgBox("Please Enter Company Name ???", MsgBoxStyle.Information)
                .Text4.Focus()
                GoTo EventExitSub
            End If

            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                GoTo EventExitSub
            End If

            ' The zero test compares text, so it rejects "0" only; forms such as "00" pass this
            ' check. The same holds for the pack checks below.
            If .Text1.Text.Trim = "0" Then
                MsgBox("Serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                GoTo EventExitSub
            End If

            If .Text7.Text.Trim = "" Then
                MsgBox("Please Enter Pack1 ???", MsgBoxStyle.Information)
                .Text7.Focus()
                GoTo EventExitSub
            End If

            If .Text7.Text.Trim = "0" Then
                MsgBox("Pack1 Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text7.Focus()
                GoTo EventExitSub
            End If

            If .Text8.Text.Trim = "" Then
                MsgBox("Please Enter Pack2 ???", MsgBoxStyle.Information)
                .Text8.Focus()
                GoTo EventExitSub
            End If

            If .Text8.Text.Trim = "0" Then
                MsgBox("Pack2 Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text8.Focus()
                GoTo EventExitSub
            End If

            If .Text10.Text.Trim = "" Then
                MsgBox("Please Enter Purchase Tax !!!", MsgBoxStyle.Information)
                .Text10.Focus()
                GoTo EventExitSub
            End If

            If .Text11.Text.Trim = "" Then
                MsgBox("Please Enter Sale Tax !!!", MsgBoxStyle.Information)
                .Text11.Focus()
                GoTo EventExitSub
            End If


            ' Sk_DuplicateProdCode ignores a match on the product's own serial number, so
            ' re-saving a product with its current code passes.
            If Sk_DuplicateProdCode(.Text2.Text, .Text1.Text) Then
                MsgBox("Duplicate Product Code Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                GoTo EventExitSub
            End If

            If .Text5.Text.Trim = "" Then
                MsgBox("Please Enter Product Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                GoTo EventExitSub
            End If

            ' The name is checked against Product through SK_DplRecord, with the key column pno1
            ' and the current serial number passed alongside the name.
            If SK_DplRecord("pno1", "pname", "Product", .Text1.Text, .Text5.Text, G_Con) Then

                MsgBox("Duplicate Product Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                GoTo EventExitSub
            End If

            If .Text6.Text.Trim = "" Then
                MsgBox("Please Enter Unit Name ???", MsgBoxStyle.Information)
                .Text6.Focus()
                GoTo EventExitSub
            End If

            ' Sk_DuplicateProductNo scans grid column 13 for Text1's number. The update branch
            ' further down is therefore reached only for a number that exists in Product but is
            ' not listed in the grid.
            If Sk_DuplicateProductNo() Then
                MsgBox("Duplicate Product No Not Allowed ???", MsgBoxStyle.Information)
                .Text1.Focus()
                GoTo EventExitSub
            End If

            ' Both sides go through Val, so blank min and max (0 and 0) pass. Min "50" with max
            ' "20" is rejected, and so is min "5" with a blank max, because 5 > 0.
            If Val(.Text19.Text) > Val(.Text20.Text) Then
                MsgBox("Min Value Grater then Max Value Is Not Allowed !!!", MsgBoxStyle.OkOnly)
                .Text19.Focus()
                GoTo EventExitSub
            End If

            Rst_Product = New ADODB.Recordset
            ' The row is looked up by the numeric value of Pno1, with single quotes in the typed
            ' text doubled. Zero rows means insert; otherwise the existing row is edited.
            Sql = "Select * from Product Where Val(Pno1) = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
            Rst_Product.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            RstRecCnt = Rst_Product.RecordCount
            ' These ByRef outputs tell the caller what happened: Add or Edit mode, the matching
            ' report text, and a one-entry log list flagged "N" for new or "M" for modified.
            userLogEntryMode = IIf(RstRecCnt = 0, UserLogEnumaration.EntryMode.Add, UserLogEnumaration.EntryMode.Edit)
            userLogRtype = IIf(RstRecCnt = 0, "Product Entry/Edit Bulk Entry", "Product Entry/Edit Bulk Edit")
            userLogProduct = New List(Of UserLogModel)
            userLogProduct.Add(New UserLogModel(.Text1.Text.Trim, "", 0.0, 0.0, IIf(RstRecCnt = 0, "N", "M"), 0))
            If RstRecCnt = 0 Then
                ' AddNew must come before the field assignments so they fill the new row. Pno1 is
                ' set only on a new row, so an existing row keeps its key.
                Rst_Product.AddNew()
            End If
            If RstRecCnt = 0 Then
                Rst_Product.Fields("Pno1").Value = .Text1.Text.Trim
            End If

            ' Text fields are written only when non-empty, so on an edit a blank box leaves the
            ' stored value unchanged. Pack1, Pack2, Minimum and Maximum are always written through
            ' Val, so a blank there stores 0.
            If .Text2.Text.Trim <> "" Then
                Rst_Product.Fields("Pno").Value = .Text2.Text.Trim
            End If

            If .Text5.Text.Trim <> "" Then
                Rst_Product.Fields("Pname").Value = .Text5.Text.Trim
            End If

            If .Text6.Text.Trim <> "" Then
                ' Only the presence check looks at the typed unit name in Text6; the value stored
                ' is Val of Text16. A name without a code in Text16 therefore stores 0. Company at
                ' Text4/Text14 follows the same rule.
                Rst_Product.Fields("Unit").Value = Val(.Text16.Text)
            End If

            If .Text3.Text.Trim <> "" Then
                Rst_Product.Fields("Groupname").Value = .Text3.Text.Trim
            End If

            If .Text4.Text.Trim <> "" Then
                Rst_Product.Fields("Company").Value = Val(.Text14.Text)
            End If

            Rst_Product.Fields("Pack1").Value = Val(.Text7.Text)

            Rst_Product.Fields("Pack2").Value = Val(.Text8.Text)

            If .Text9.Text.Trim <> "" Then
                Rst_Product.Fields("Mfg").Value = .Text9.Text.Trim
            End If

            If .Text10.Text.Trim <> "" Then
                Rst_Product.Fields("PURCHASETAX").Value = .Text10.Text.Trim
            End If

            If .Text11.Text.Trim <> "" Then
                Rst_Product.Fields("SALETAX").Value = .Text11.Text.Trim
            End If

            If .Text17.Text.Trim <> "" Then
                Rst_Product.Fields("Rack").Value = .Text17.Text.Trim
            End If

            Rst_Product.Fields("Minimum").Value = Val(.Text19.Text)
            Rst_Product.Fields("maximum").Value = Val(.Text20.Text)

            ' A new row is committed with Update and an existing one with UpdateBatch.
            If RstRecCnt = 0 Then
                Rst_Product.Update()
            Else
                Rst_Product.UpdateBatch()
            End If
            If RstRecCnt = 0 Then
                Rst_Product.Update()
            Else
                Rst_Product.UpdateBatch()
            End If

            If Not Rst_Product Is Nothing Then Rst_Product.Close()

            ' Mode 1 is passed after an insert and mode 3 after an update of an existing row.
            If RstRecCnt = 0 Then
                Sk_RefreshProdSelRsd(Val(.Text1.Text), 1)
            Else
                Sk_RefreshProdSelRsd(Val(.Text1.Text), 3)
            End If
            ' The new grid row goes at the index equal to the old row count. For example, with a
            ' header and 10 products (11 rows), it lands at index 11, Rows becomes 12 and the
            ' label shows "TOTAL :11".
            TotalNoOfRecord = .MSHFlexGrid1.Rows

            'CLEARING AND SETTING FOCUS ON THE NEW SERIAL NUMBER
            .MSHFlexGrid1.Rows = TotalNoOfRecord + 1
            ' Cells are filled in the same column order as the load query, so SK_ModifyProductNo
            ' and Sk_DuplicateProductNo read this row exactly like a loaded one.
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 0) = .Text5.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 1) = Val(.Text7.Text)
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 2) = Val(.Text8.Text)
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 3) = .Text4.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 4) = .Text9.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 5) = .Text17.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 6) = .Text19.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 7) = .Text20.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 8) = .Text10.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 9) = .Text11.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 10) = .Text3.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 11) = .Text6.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 12) = .Text2.Text.Trim
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 13) = .Text1.Text.Trim
            ' The company and unit codes go into the narrow columns 14 and 15 so a later in-grid
            ' edit can save them.
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 14) = Val(.Text14.Text)
            .MSHFlexGrid1.TextMatrix(TotalNoOfRecord, 15) = Val(.Text16.Text)
            ' Re-asserts the header row after growth, which matters when the grid held only the
            ' header before this row was added.
            If (.MSHFlexGrid1.Rows > 1) Then
                .MSHFlexGrid1.FixedRows = 1
            End If

            Counter = .MSHFlexGrid1.Rows - 1
            .Label13.Text = "TOTAL :" & Val(Counter)
            ' Only product-specific boxes are cleared. Group (Text3), company (Text4/Text14), rack
            ' (Text17) and min/max (Text19/Text20) keep their values for the next entry.
            .Text2.Text = ""
            .Text5.Text = "" '.ProductName
            .Text6.Text = "" '.Unitname
            .Text16.Text = ""
            .Text7.Text = "" '.Packing1
            .Text8.Text = "" '.Packing2
            .Text10.Text = ""
            .Text11.Text = ""
            .Text9.Text = ""

            ' A fresh serial number is fetched after the save, so it comes after the row just
            ' written. Focus returns to the product code box.
            .Text1.Text = SK_NewMultiIntSNo("Pno1", "Product", G_Con)
            .Text2.Focus()
        End With
' Reached both after a successful save and from every failed validation above.
EventExitSub:
        Counter = Nothing
        TotalNoOfRecord = Nothing
        RstRecCnt = Nothing
        Rst_Product = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when any data row's column 13 equals Val(Text1), and False otherwise, including
    ''' when the grid has only its header.
    ''' </summary>
    Public Function Sk_DuplicateProductNo() As Boolean
        On Error Resume Next

        Dim I As Integer
        Dim D_No As Integer

        With Sk_FrmProduct
            Sk_DuplicateProductNo = False
            ' The loop starts at 1 so the header caption "Prod No" is never compared.
            For I = 1 To .MSHFlexGrid1.Rows - 1
                D_No = .MSHFlexGrid1.TextMatrix(I, 13)
                If Val(D_No) = Val(.Text1.Text) Then
                    Sk_DuplicateProductNo = True
                    Exit For
                End If
            Next
        End With
        I = Nothing
        D_No = Nothing
    End Function


    ''' <summary>
    ''' Deletes the product shown at grid row P_Row if no transaction or stock table references it.
    ''' It then removes that grid row, updates the total and moves the selection; otherwise it shows
    ''' a message and reselects the row. No return value is assigned.
    ''' </summary>
    Public Function Sk_DeleteProductNo(ByRef P_Row As Object) As Object
        On Error Resume Next

        Dim Rst_Product As ADODB.Recordset
        Dim Counter As Integer
        Dim Sql As String = ""
        Dim RstRecCnt As Integer
        Dim P_Pno As Integer
        With Sk_FrmProduct

            ' The key comes from grid column 13, so it must hold the row's Pno1.
            P_Pno = Val(.MSHFlexGrid1.TextMatrix(P_Row, 13))

            ' Sk_ProductNoDelPermission returns True when references exist, so False here is the
            ' case in which deletion goes ahead.
            If Sk_ProductNoDelPermission(P_Pno) = False Then
                Rst_Product = New ADODB.Recordset
                Sql = "Select * from Product Where Val(Pno1) = '" & P_Pno.ToString.Trim & "'"
                Rst_Product.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RstRecCnt = Rst_Product.RecordCount
                If RstRecCnt > 0 Then
                    Rst_Product.Delete()
                End If

                If Not Rst_Product Is Nothing Then Rst_Product.Close()
                ' Mode 2 is passed after a delete, even when no Product row matched.
                Sk_RefreshProdSelRsd(Val(P_Pno), 2)

                ' Moving the row to the last position and then cutting Rows by one drops it. For
                ' example, with Rows 6 and P_Row 2, row 2 moves to index 5 and Rows becomes 5.
                .MSHFlexGrid1.RowPosition(P_Row) = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                ' The current cell is painted with the colour &HFF00, except when the current row
                ' is the header.
                If .MSHFlexGrid1.Row > 0 Then
                    .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                Counter = .MSHFlexGrid1.Rows - 1
                .Label13.Text = "TOTAL :" & Val(Counter)
                ' The same index is reselected if a later data row remains, otherwise the one
                ' above. With Rows now 5 (data rows 1 to 4), P_Row 2 selects row 2, while P_Row 4
                ' selects row 3.
                If P_Row < .MSHFlexGrid1.Rows - 1 Then
                    .MSHFlexGrid1.Row = P_Row
                Else
                    .MSHFlexGrid1.Row = P_Row - 1
                End If
                .MSHFlexGrid1.Focus()
            Else
                MsgBox("Please First Delete All Transaction Details Related With This Product ???", MsgBoxStyle.Information)
                .MSHFlexGrid1.Row = P_Row
                .MSHFlexGrid1.Focus()
            End If
        End With
        Counter = Nothing
        RstRecCnt = Nothing
        P_Pno = Nothing
        Rst_Product = Nothing

    End Function

    ''' <summary>
    ''' Returns True when P_Pno appears in any of 24 tables: opening stock, the sales, purchase,
    ''' transfer, return and adjustment detail tables, StockTransfer and Stock. Returns False when
    ''' none of them has it.
    ''' </summary>
    Public Function Sk_ProductNoDelPermission(ByRef P_Pno As Object) As Boolean
        On Error Resume Next
        Dim Rst_GeneralVar As New ADODB.Recordset
        Dim Sql As String
        Dim Sql1 As String
        Dim Sql2 As String
        Dim Sql3 As String
        Dim Sql4 As String
        Dim Sql5 As String
        Dim Sql6 As String
        Dim Sql7 As String
        Dim Sql8 As String
        Dim Sql9 As String
        Dim Sql10 As String
        Dim Sql11 As String
        Dim Sql12 As String
        Dim Sql13 As String
        Dim Sql14 As String
        Dim Sql15 As String
        Dim Sql16 As String
        Dim Sql17 As String
        Dim Sql18 As String
        Dim Sql19 As String
        Dim Sql20 As String
        Dim Sql21 As String
        Dim Sql22 As String
        Dim Sql23 As String
        Dim StrSql As String

        Dim RstRecCount As Integer

        ' Each SELECT aliases its column as Pno1, so all branches of the UNION have the same
        ' single column. Rows match on the numeric value of Pno1.
        Sql = "SELECT prodstockopening.pno1 As pno1 From prodstockopening Where " &
                                     "Val(prodstockopening.Pno1) = '" & P_Pno & "'"
        Sql1 = "SELECT Saledetail.Pno1 As Pno1 From Saledetail Where Val(Saledetail.Pno1) = '" & P_Pno & "'"
        Sql2 = "SELECT Packdetail.Pno1 As Pno1 From Packdetail Where Val(Packdetail.Pno1) = '" & P_Pno & "'"
        Sql3 = "SELECT Sampledetail.Pno1 As Pno1 FROM Sampledetail Where Val(Sampledetail.Pno1) = '" & P_Pno & "'"
        Sql4 = "SELECT Transferoutdetail.Pno1 As Pno1 FROM Transferoutdetail Where Val(Transferoutdetail.Pno1) = '" & P_Pno & "'"
        Sql5 = "SELECT Shortagedetail.Pno1 As Pno1 FROM Shortagedetail Where Val(Shortagedetail.Pno1) = '" & P_Pno & "'"
        Sql6 = "SELECT Breakagedetail.Pno1 As Pno1 FROM Breakagedetail Where Val(Breakagedetail.Pno1) = '" & P_Pno & "'"
        Sql7 = "SELECT Holddetail.Pno1 As Pno1 FROM Holddetail Where Val(Holddetail.Pno1) = '" & P_Pno & "'"
        Sql8 = "SELECT Releasedetail.Pno1 As Pno1 FROM Releasedetail Where Val(Releasedetail.Pno1) = '" & P_Pno & "'"
        Sql9 = "SELECT Replaceoutdetail.Pno1 As Pno1 FROM Replaceoutdetail Where Val(Replaceoutdetail.Pno1) = '" & P_Pno & "'"
        Sql10 = "SELECT Debitdetail.Pno1 As Pno1 FROM Debitdetail Where Val(Debitdetail.Pno1) = '" & P_Pno & "'"
        Sql11 = "SELECT Surplusdetail.Pno1 As Pno1 FROM Surplusdetail Where Val(Surplusdetail.Pno1) = '" & P_Pno & "'"
        Sql12 = "SELECT Purchasedetail.Pno1 As Pno1 FROM Purchasedetail Where Val(Purchasedetail.Pno1) = '" & P_Pno & "'"
        Sql13 = "SELECT Challandetail.Pno1 As Pno1 FROM Challandetail Where Val(Challandetail.Pno1) = '" & P_Pno & "'"
        Sql14 = "SELECT Creditdetail.Pno1 As Pno1 FROM creditdetail Where Val(Creditdetail.Pno1) = '" & P_Pno & "'"
        Sql15 = "SELECT Transferindetail.Pno1 As Pno1 FROM Transferindetail Where Val(Transferindetail.Pno1) = '" & P_Pno & "'"
        Sql16 = "SELECT Replaceindetail.Pno1 As Pno1 FROM Replaceindetail Where Val(Replaceindetail.Pno1) = '" & P_Pno & "'"
        Sql17 = "SELECT Salesreturndetail.Pno1 As Pno1 FROM Salesreturndetail Where Val(Salesreturndetail.Pno1) = '" & P_Pno & "'"
        Sql18 = "SELECT Packreturndetail.Pno1 As Pno1 FROM Packreturndetail Where Val(Packreturndetail.Pno1) = '" & P_Pno & "'"
        Sql19 = "SELECT toutreturndetail.Pno1 As Pno1 FROM toutreturndetail Where Val(toutreturndetail.Pno1) = '" & P_Pno & "'"
        Sql20 = "SELECT PurReturnDetail.Pno1 As Pno1 FROM PurReturnDetail Where Val(PurReturnDetail.Pno1) = '" & P_Pno & "'"
        Sql21 = "SELECT TinReturnDetail.Pno1 As Pno1 FROM TinReturnDetail Where Val(TinReturnDetail.Pno1) = '" & P_Pno & "'"
        Sql22 = "SELECT StockTransfer.Pno1 As Pno1 FROM StockTransfer Where Val(StockTransfer.Pno1) = '" & P_Pno & "'"
        Sql23 = "SELECT Stock.Pno1 As Pno1 FROM Stock Where Val(Stock.Pno1) = '" & P_Pno & "'"

        ' UNION collapses duplicate values, so the result holds only a few rows, but any row at
        ' all means the product is in use.
        StrSql = Sql & " UNION " & Sql1 _
                             & " UNION " & Sql2 _
                             & " UNION " & Sql3 _
                             & " UNION " & Sql4 _
                             & " UNION " & Sql5 _
                             & " UNION " & Sql6 _
                             & " UNION " & Sql7 _
                             & " UNION " & Sql8 _
                             & " UNION " & Sql9 _
                             & " UNION " & Sql10 _
                             & " UNION " & Sql11 _
                             & " UNION " & Sql12 _
                             & " UNION " & Sql13 _
                             & " UNION " & Sql14 _
                             & " UNION " & Sql15 _
                             & " UNION " & Sql16 _
                             & " UNION " & Sql17 _
                             & " UNION " & Sql18 _
                             & " UNION " & Sql19 _
                             & " UNION " & Sql20 _
                             & " UNION " & Sql21 _
                             & " UNION " & Sql22 _
                             & " UNION " & Sql23 & " Order By Pno1"

        ' A static cursor is opened so that RecordCount returns the real row count.
        Rst_GeneralVar.Open(StrSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        RstRecCount = Rst_GeneralVar.RecordCount

        If RstRecCount > 0 Then
            Sk_ProductNoDelPermission = True
        Else
            Sk_ProductNoDelPermission = False
        End If

        If Not Rst_GeneralVar Is Nothing Then Rst_GeneralVar.Close()

        RstRecCount = Nothing
        Sql = Nothing
        Sql1 = Nothing
        Sql2 = Nothing
        Sql3 = Nothing
        Sql4 = Nothing
        Sql5 = Nothing
        Sql6 = Nothing
        Sql7 = Nothing
        Sql8 = Nothing
        Sql9 = Nothing
        Sql10 = Nothing
        Sql11 = Nothing
        Sql12 = Nothing
        Sql13 = Nothing
        Sql14 = Nothing
        Sql15 = Nothing
        Sql16 = Nothing
        Sql17 = Nothing
        Sql18 = Nothing
        Sql19 = Nothing
        Sql20 = Nothing
        Sql21 = Nothing
        Sql22 = Nothing
        Sql23 = Nothing
        StrSql = Nothing
    End Function


    ''' <summary>
    ''' Applies the same in-use test as Sk_ProductNoDelPermission, but over 22 tables. It leaves out
    ''' prodstockopening and Stock, so only transaction detail tables and StockTransfer count.
    ''' Returns True when any of them holds P_Pno.
    ''' </summary>
    Public Function Sk_ProductPackChangePermit(ByRef P_Pno As Object) As Boolean
        On Error Resume Next
        Dim Rst_GeneralVar As New ADODB.Recordset
        Dim Sql As String
        Dim Sql1 As String
        Dim Sql2 As String
        Dim Sql3 As String
        Dim Sql4 As String
        Dim Sql5 As String
        Dim Sql6 As String
        Dim Sql7 As String
        Dim Sql8 As String
        Dim Sql9 As String
        Dim Sql10 As String
        Dim Sql11 As String
        Dim Sql12 As String
        Dim Sql13 As String
        Dim Sql14 As String
        Dim Sql15 As String
        Dim Sql16 As String
        Dim Sql17 As String
        Dim Sql18 As String
        Dim Sql19 As String
        Dim Sql20 As String
        Dim Sql21 As String
        Dim StrSql As String

        Dim RstRecCount As Integer

        Sql = "SELECT Saledetail.Pno1 As Pno1 From Saledetail Where Val(Saledetail.Pno1) = '" & P_Pno & "'"
        Sql1 = "SELECT Packdetail.Pno1 As Pno1 From Packdetail Where Val(Packdetail.Pno1) = '" & P_Pno & "'"
        Sql2 = "SELECT Sampledetail.Pno1 As Pno1 FROM Sampledetail Where Val(Sampledetail.Pno1) = '" & P_Pno & "'"
        Sql3 = "SELECT Transferoutdetail.Pno1 As Pno1 FROM Transferoutdetail Where Val(Transferoutdetail.Pno1) = '" & P_Pno & "'"
        Sql4 = "SELECT Shortagedetail.Pno1 As Pno1 FROM Shortagedetail Where Val(Shortagedetail.Pno1) = '" & P_Pno & "'"
        Sql5 = "SELECT Breakagedetail.Pno1 As Pno1 FROM Breakagedetail Where Val(Breakagedetail.Pno1) = '" & P_Pno & "'"
        Sql6 = "SELECT Holddetail.Pno1 As Pno1 FROM Holddetail Where Val(Holddetail.Pno1) = '" & P_Pno & "'"
        Sql7 = "SELECT Releasedetail.Pno1 As Pno1 FROM Releasedetail Where Val(Releasedetail.Pno1) = '" & P_Pno & "'"
        Sql8 = "SELECT Replaceoutdetail.Pno1 As Pno1 FROM Replaceoutdetail Where Val(Replaceoutdetail.Pno1) = '" & P_Pno & "'"
        Sql9 = "SELECT Debitdetail.Pno1 As Pno1 FROM Debitdetail Where Val(Debitdetail.Pno1) = '" & P_Pno & "'"
        Sql10 = "SELECT Surplusdetail.Pno1 As Pno1 FROM Surplusdetail Where Val(Surplusdetail.Pno1) = '" & P_Pno & "'"
        Sql11 = "SELECT Purchasedetail.Pno1 As Pno1 FROM Purchasedetail Where Val(Purchasedetail.Pno1) = '" & P_Pno & "'"
        Sql12 = "SELECT Challandetail.Pno1 As Pno1 FROM Challandetail Where Val(Challandetail.Pno1) = '" & P_Pno & "'"
        Sql13 = "SELECT Creditdetail.Pno1 As Pno1 FROM creditdetail Where Val(Creditdetail.Pno1) = '" & P_Pno & "'"
        Sql14 = "SELECT Transferindetail.Pno1 As Pno1 FROM Transferindetail Where Val(Transferindetail.Pno1) = '" & P_Pno & "'"
        Sql15 = "SELECT Replaceindetail.Pno1 As Pno1 FROM Replaceindetail Where Val(Replaceindetail.Pno1) = '" & P_Pno & "'"
        Sql16 = "SELECT Salesreturndetail.Pno1 As Pno1 FROM Salesreturndetail Where Val(Salesreturndetail.Pno1) = '" & P_Pno & "'"
        Sql17 = "SELECT Packreturndetail.Pno1 As Pno1 FROM Packreturndetail Where Val(Packreturndetail.Pno1) = '" & P_Pno & "'"
        Sql18 = "SELECT toutreturndetail.Pno1 As Pno1 FROM toutreturndetail Where Val(toutreturndetail.Pno1) = '" & P_Pno & "'"
        Sql19 = "SELECT PurReturnDetail.Pno1 As Pno1 FROM PurReturnDetail Where Val(PurReturnDetail.Pno1) = '" & P_Pno & "'"
        Sql20 = "SELECT TinReturnDetail.Pno1 As Pno1 FROM TinReturnDetail Where Val(TinReturnDetail.Pno1) = '" & P_Pno & "'"
        Sql21 = "SELECT StockTransfer.Pno1 As Pno1 FROM StockTransfer Where Val(StockTransfer.Pno1) = '" & P_Pno & "'"

        StrSql = Sql & " UNION " & Sql1 _
                                   & " UNION " & Sql2 _
                                   & " UNION " & Sql3 _
                                   & " UNION " & Sql4 _
                                   & " UNION " & Sql5 _
                                   & " UNION " & Sql6 _
                                   & " UNION " & Sql7 _
                                   & " UNION " & Sql8 _
                                   & " UNION " & Sql9 _
                                   & " UNION " & Sql10 _
                                   & " UNION " & Sql11 _
                                   & " UNION " & Sql12 _
                                   & " UNION " & Sql13 _
                                   & " UNION " & Sql14 _
                                   & " UNION " & Sql15 _
                                   & " UNION " & Sql16 _
                                   & " UNION " & Sql17 _
                                   & " UNION " & Sql18 _
                                   & " UNION " & Sql19 _
                                   & " UNION " & Sql20 _
                                   & " UNION " & Sql21 & " Order By Pno1"


        Rst_GeneralVar.Open(StrSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        RstRecCount = Rst_GeneralVar.RecordCount

        If RstRecCount > 0 Then
            Sk_ProductPackChangePermit = True
        Else
            Sk_ProductPackChangePermit = False
        End If

        If Not Rst_GeneralVar Is Nothing Then Rst_GeneralVar.Close()

        RstRecCount = Nothing
        Sql = Nothing
        Sql1 = Nothing
        Sql2 = Nothing
        Sql3 = Nothing
        Sql4 = Nothing
        Sql5 = Nothing
        Sql6 = Nothing
        Sql7 = Nothing
        Sql8 = Nothing
        Sql9 = Nothing
        Sql10 = Nothing
        Sql11 = Nothing
        Sql12 = Nothing
        Sql13 = Nothing
        Sql14 = Nothing
        Sql15 = Nothing
        Sql16 = Nothing
        Sql17 = Nothing
        Sql18 = Nothing
        Sql19 = Nothing
        Sql20 = Nothing
        Sql21 = Nothing
        StrSql = Nothing
    End Function

    ''' <summary>
    ''' Places an in-place editor over the current grid cell: the P_Nbox text box inside the
    ''' P_Container panel. It loads the cell text, sets a length limit and colours by column, then
    ''' shows and focuses the editor. Nothing happens when the grid has only its header or when
    ''' column 13, the product number key, is current.
    ''' </summary>
    Public Function SK_SetcursorForProdEdit(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.Panel, Optional isSmall As Boolean = False) As Object
        On Error Resume Next
        Dim P_Col As Integer
        Dim P_Row As Integer
        Dim x_Col As Integer
        Dim X_Row As Integer

        If P_Tgt.Rows > 1 And P_Tgt.Col <> 13 Then
            ' A MaxLength of 0 lifts the limit. Columns not given a limit below (3, 11, 12, 14,
            ' 15) keep it.
            P_Nbox.MaxLength = 0
            P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            P_Container.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            ' The grid's current cell is captured before the editor state is changed.
            x_Col = P_Tgt.Col
            X_Row = P_Tgt.Row
            If P_Container.Visible = True Then
                P_Tgt.TextMatrix(P_Row, P_Col) = P_Nbox.Text
            End If
            P_Row = X_Row
            P_Col = x_Col
            P_Tgt.Row = P_Row
            P_Tgt.Col = P_Col
            ' Company, tax, group and unit columns (3 and 8 to 11) give the text box a yellow
            ' background; other columns keep the colour set at the top. The panel turns yellow in
            ' every case.
            If P_Col = 3 Or P_Col = 8 Or P_Col = 9 Or P_Col = 10 Or P_Col = 11 Then
                P_Nbox.BackColor = System.Drawing.Color.Yellow
            End If
            P_Container.BackColor = System.Drawing.Color.Yellow

            If P_Col = 0 Then
                P_Nbox.MaxLength = 60
            End If
            If P_Col = 1 Then
                P_Nbox.MaxLength = 4
            End If
            If P_Col = 2 Then
                P_Nbox.MaxLength = 4
            End If
            If P_Col = 4 Then
                P_Nbox.MaxLength = 30
            End If

            If P_Col = 5 Then
                P_Nbox.MaxLength = 20
            End If

            ' Loads the existing cell value so editing starts from the stored text.
            P_Nbox.Text = P_Tgt.TextMatrix(P_Row, P_Col)
            If Not isSmall Then
                ' Cell positions are in twips. The +40 and +530 twip offsets are added before
                ' conversion to pixels, and the panel takes the cell's width and height. Both
                ' branches compute the same bounds.
                P_Container.SetBounds(VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40), VB6.TwipsToPixelsY(P_Tgt.CellTop + 530), VB6.TwipsToPixelsX(P_Tgt.CellWidth), VB6.TwipsToPixelsY(P_Tgt.CellHeight))
            Else
                P_Container.SetBounds(VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40), VB6.TwipsToPixelsY(P_Tgt.CellTop + 530), VB6.TwipsToPixelsX(P_Tgt.CellWidth), VB6.TwipsToPixelsY(P_Tgt.CellHeight))
            End If

            ' These limits come last, so they are the ones in force when the editor shows. For
            ' example, the pack columns 1 and 2 end at 5 characters, min/max (6, 7) at 8, and
            ' taxes and group (8 to 10) at 20.
            If P_Col = 0 Then
                P_Nbox.MaxLength = 60
            End If
            If P_Col = 1 Then
                P_Nbox.MaxLength = 5
            End If
            If P_Col = 2 Then
                P_Nbox.MaxLength = 5
            End If
            If P_Col = 4 Then
                P_Nbox.MaxLength = 30
            End If
            If P_Col = 5 Then
                P_Nbox.MaxLength = 20
            End If
            If P_Col = 6 Then
                P_Nbox.MaxLength = 8
            End If
            If P_Col = 7 Then
                P_Nbox.MaxLength = 8
            End If
            If P_Col = 8 Then
                P_Nbox.MaxLength = 20
            End If
            If P_Col = 9 Then
                P_Nbox.MaxLength = 20
            End If
            If P_Col = 10 Then
                P_Nbox.MaxLength = 20
            End If

            ' Making both controls visible and moving focus here is what starts the edit from the
            ' user's side.
            P_Container.Visible = True
            P_Nbox.Visible = True
            P_Nbox.Focus()
        End If
        P_Col = Nothing
        P_Row = Nothing
        x_Col = Nothing
        X_Row = Nothing
    End Function

    ''' <summary>
    ''' Writes the grid's current row back to the Product row whose Pno1 equals that row's column
    ''' 13. Empty text cells store DBNull; numeric cells go through Val, so blanks store 0. Company
    ''' and unit are taken from the narrow code columns 14 and 15, not from the names in columns 3
    ''' and 11.
    ''' </summary>
    Public Sub SK_ModifyProductNo()
        On Error Resume Next
        Dim L_ProdNo As Integer
        Dim L_MODE As Integer
        Dim L_Row As Integer
        Dim L_PRO_Rst As ADODB.Recordset
        Dim L_Sql As String = ""
        With Sk_FrmProduct
            L_Row = .MSHFlexGrid1.Row
            ' The product number is read from column 13 of the selected row; this column cannot be
            ' edited through SK_SetcursorForProdEdit.
            L_ProdNo = .MSHFlexGrid1.TextMatrix(L_Row, 13)


            L_PRO_Rst = New ADODB.Recordset
            L_Sql = "Select * From Product Where Val(Pno1) = '" & L_ProdNo & "'"
            L_PRO_Rst.Open(L_Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            L_MODE = L_PRO_Rst.RecordCount

            ' When no Product row matches, nothing is written, but the refresh below still runs
            ' with mode 3.
            If L_MODE > 0 Then
                If .MSHFlexGrid1.TextMatrix(L_Row, 12).Trim <> "" Then
                    L_PRO_Rst.Fields("Pno").Value = .MSHFlexGrid1.TextMatrix(L_Row, 12).Trim
                Else
                    L_PRO_Rst.Fields("Pno").Value = System.DBNull.Value
                End If
                If .MSHFlexGrid1.TextMatrix(L_Row, 0).Trim <> "" Then
                    L_PRO_Rst.Fields("Pname").Value = .MSHFlexGrid1.TextMatrix(L_Row, 0).Trim
                Else
                    L_PRO_Rst.Fields("Pname").Value = System.DBNull.Value
                End If
                ' Unit and Company are always written, so a row whose code cells are blank stores
                ' 0 for both.
                L_PRO_Rst.Fields("Unit").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 15))
                If .MSHFlexGrid1.TextMatrix(L_Row, 10).Trim <> "" Then
                    L_PRO_Rst.Fields("Groupname").Value = .MSHFlexGrid1.TextMatrix(L_Row, 10).Trim
                Else
                    L_PRO_Rst.Fields("Groupname").Value = System.DBNull.Value
                End If
                L_PRO_Rst.Fields("Company").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 14))
                If .MSHFlexGrid1.TextMatrix(L_Row, 4).Trim <> "" Then
                    L_PRO_Rst.Fields("Mfg").Value = .MSHFlexGrid1.TextMatrix(L_Row, 4).Trim
                Else
                    L_PRO_Rst.Fields("Mfg").Value = System.DBNull.Value
                End If
                L_PRO_Rst.Fields("Pack1").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 1))
                L_PRO_Rst.Fields("Pack2").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 2))
                If .MSHFlexGrid1.TextMatrix(L_Row, 5).Trim <> "" Then
                    L_PRO_Rst.Fields("Rack").Value = .MSHFlexGrid1.TextMatrix(L_Row, 5).Trim
                Else
                    L_PRO_Rst.Fields("Rack").Value = System.DBNull.Value
                End If
                L_PRO_Rst.Fields("Minimum").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 6))
                L_PRO_Rst.Fields("Maximum").Value = Val(.MSHFlexGrid1.TextMatrix(L_Row, 7))

                If .MSHFlexGrid1.TextMatrix(L_Row, 8).Trim <> "" Then
                    L_PRO_Rst.Fields("PURCHASETAX").Value = .MSHFlexGrid1.TextMatrix(L_Row, 8).Trim
                Else
                    L_PRO_Rst.Fields("PURCHASETAX").Value = System.DBNull.Value
                End If
                If .MSHFlexGrid1.TextMatrix(L_Row, 9).Trim <> "" Then
                    L_PRO_Rst.Fields("SALETAX").Value = .MSHFlexGrid1.TextMatrix(L_Row, 9).Trim
                Else
                    L_PRO_Rst.Fields("SALETAX").Value = System.DBNull.Value
                End If
                ' UpdateBatch commits the edited row under the pessimistic lock requested at open.
                L_PRO_Rst.UpdateBatch()
                L_PRO_Rst.UpdateBatch()
            End If
            If Not L_PRO_Rst Is Nothing Then L_PRO_Rst.Close()
            Sk_RefreshProdSelRsd(Val(L_ProdNo), 3)
        End With
        L_ProdNo = Nothing
        L_MODE = Nothing
        L_Row = Nothing
        L_PRO_Rst = Nothing
        L_Sql = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when a product other than P_No already uses the code P_Code, comparing trimmed
    ''' values. Only the first matching row's Pno1 is compared with P_No.
    ''' </summary>
    Public Function Sk_DuplicateProdCode(ByRef P_Code As Object, ByRef P_No As Object) As Boolean
        On Error Resume Next
        Dim L_Rst_DUPCODE As New ADODB.Recordset
        Dim Rsc_DUPCode As Integer
        Dim L_Temp_Pno As Integer
        Dim L_SQL As String = ""

        Sk_DuplicateProdCode = False

        ' Both sides are trimmed, so " A1 " in the box matches "A1" stored. Single quotes in the
        ' code are doubled.
        L_SQL = "Select * From Product Where ltrim(Rtrim(Pno)) = '" & P_Code.ToString.Trim.Replace("'", "''") & "'"
        L_Rst_DUPCODE.Open(L_SQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Rsc_DUPCode = L_Rst_DUPCODE.RecordCount

        If Rsc_DUPCode > 0 Then
            ' For example, if code "A1" is stored on product 7, saving product 9 with "A1" gives 7
            ' <> 9 and returns True, while re-saving product 7 returns False.
            L_Temp_Pno = L_Rst_DUPCODE.Fields("Pno1").Value

            If Val(L_Temp_Pno) <> Val(P_No) Then
                Sk_DuplicateProdCode = True
                ' The recordset is closed here because Exit Function skips the close further down.
                If Not L_Rst_DUPCODE Is Nothing Then L_Rst_DUPCODE.Close()
                Exit Function
            End If
        End If

        If Not L_Rst_DUPCODE Is Nothing Then L_Rst_DUPCODE.Close()

        Rsc_DUPCode = Nothing
        L_Temp_Pno = Nothing
        L_Rst_DUPCODE = Nothing

    End Function

    ''' <summary>
    ''' When the form is opened from an order screen (chkCallFromOrder checked), narrows the product
    ''' grid to name, packs, company, min and max. It hides the three entry frames and shrinks the
    ''' form around what is left.
    ''' </summary>
    Sub productMasterCallFromOrderForm(ByRef frm As Sk_FrmProduct)
        If frm.chkCallFromOrder.Checked = True Then
            ' Columns 1, 2, 3, 6 and 7 keep their width and every other column from 1 to 15 is set
            ' to width 1. Column 0, the product name, is outside the loop and keeps its width.
            For I As Integer = 1 To 15
                If I = 6 Or I = 7 Or I = 1 Or I = 2 Or I = 3 Then
                Else
                    frm.MSHFlexGrid1.ColWidth(I) = 1
                End If
            Next


            ' The frames are hidden first, but their Height values are still read below to compute
            ' the shrink.
            frm.Frame1.Visible = False
            frm.Frame2.Visible = False
            frm.Frame3.Visible = False

            ' Frame16, the form and GroupBox1 are set to nearly equal widths, and Frame16 moves to
            ' the top to take the place of the hidden frames.
            frm.Frame16.Width = 650
            frm.Width = 660
            frm.GroupBox1.Width = 645
            frm.Frame16.Top = 10

            ' The form loses the combined height of the three frames and gains 25. For example, a
            ' height of 600 with frames of 100, 80 and 60 becomes 600 + 25 - 240 = 385.
            frm.Height = frm.Height + 25 - (frm.Frame1.Height + frm.Frame2.Height + frm.Frame3.Height)
        End If
    End Sub

End Module
