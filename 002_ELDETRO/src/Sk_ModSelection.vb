Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Pick lists opened from entry boxes. The chosen value is written into the entry box (P_Nbox)
''' and the focus moves on to P_Sbox; Escape leaves the box as it was.
''' </summary>
Module Sk_ModSelection

    ''' <summary>
    ''' Multi-column pick list over an SQL query. The list opens under P_Nbox, searches column
    ''' P_FocusCol for the box's current text and returns column P_ReturnCol. P_Header is the
    ''' title; P_SendTab 1 moves on with the form's tab order instead of to P_Sbox; P_Fbox is the
    ''' box Tab goes to; P_KeyDStr lists keys (e.g. "^d,{f9}") that pick and are then sent to the
    ''' entry box; P_LastRow 1 starts on the last row when the box is empty; P_Font is
    ''' "name;size;bold;italic;underline;…". Returns the value picked ("" when none).
    ''' </summary>
    Public Function Sk_MultiColSelectionWindow(ByVal P_Nbox As Object, ByVal P_Sql As Object, ByVal P_Con As Object, ByVal P_Sbox As Object, Optional ByVal P_Colheading As Object = "", Optional ByVal P_ColWidth As Object = "", Optional ByVal P_ColAlignment As Object = "", Optional ByVal P_FocusCol As Object = 0, Optional ByVal P_ReturnCol As Object = 0, Optional ByVal P_MasterForm As Object = Nothing, Optional ByVal P_Header As Object = "", Optional ByVal P_Sort As Object = 0, Optional ByVal P_Alt As Object = 0, Optional ByVal P_MSQL As Object = "", Optional ByVal P_SendTab As Object = 0, Optional ByVal P_Fbox As Object = Nothing, Optional ByVal P_KeyDStr As Object = "", Optional ByVal P_SeriesNoCol As Object = "", Optional ByVal P_SeriesColSort As Object = 0, Optional ByVal P_CRSQL As Object = "", Optional ByVal P_CRCOL As Object = 0, Optional ByVal P_LastRow As Object = 0, Optional ByVal P_Reserved As Object = False, Optional ByVal P_Font As Object = "", Optional ByVal P_Reserved2 As Object = "") As Object
        Dim frm As SK_FrmMulticolSelection = SK_FrmMulticolSelection
        PrepareSelectionForm(frm, P_Nbox, P_Header, P_KeyDStr, P_Fbox)
        If TypeOf P_MasterForm Is Form Then P_SelWndMForm = P_MasterForm
        If TypeOf P_Nbox Is TextBox Then P_MulticolParentBox = P_Nbox
        frm.MSHFlexGrid1.Tag = SelText(P_Sql)
        frm.Label11.Tag = SelText(P_MSQL)
        frm.Label8.Tag = P_Alt
        LoadSelectionGrid(frm.MSHFlexGrid1, OpenSelectionRows(SelText(P_Sql), P_Con), True, SelText(P_Colheading), SelText(P_ColWidth), SelText(P_ColAlignment), 1200)
        ApplySelectionFont(frm.MSHFlexGrid1, SelText(P_Font))
        Return RunSelectionForm(frm, P_Nbox, P_Sbox, P_Fbox, CInt(Val(SelText(P_FocusCol))), CInt(Val(SelText(P_ReturnCol))), Val(SelText(P_SendTab)) = 1, Val(SelText(P_LastRow)) = 1, False)
    End Function

    ''' <summary>
    ''' Product pick list of the entry screens (P_Form is the screen's SK_FrmProdSelectionUnv):
    ''' products with packing, group and company, optionally of one group (P_GroupCode, a group
    ''' name). The name goes into P_Nbox and the product number into P_Cbox, then the focus moves
    ''' to P_Sbox. P_PrdCount gets the number of products listed. Returns the name picked.
    ''' </summary>
    Public Function Sk_ProdSelectionWindowUnv_Optional(ByVal P_Form As Object, ByVal P_Nbox As Object, ByVal P_Cbox As Object, ByVal P_Con As Object, ByVal P_Sbox As Object, Optional ByVal P_Mode As Object = 0, Optional ByVal P_ProdSel As Object = Nothing, Optional ByVal P_Qbox As Object = Nothing, Optional ByRef P_PrdCount As Object = 0, Optional ByVal P_Reserved As Object = Nothing, Optional ByVal P_KeyDStr As Object = "", Optional ByVal P_Reserved2 As Object = 0, Optional ByVal P_GroupCode As Object = "", Optional ByVal P_Reserved3 As Object = "", Optional ByVal P_InvType As Object = "") As Object
        Dim frm As SK_FrmMulticolSelection = TryCast(P_Form, SK_FrmProdSelectionUnv)
        If frm Is Nothing OrElse frm.IsDisposed Then frm = New SK_FrmProdSelectionUnv
        PrepareSelectionForm(frm, P_Nbox, "PRODUCT SELECTION", P_KeyDStr, Nothing)
        Dim sql As String = "Select Product.Pname, Product.Pno1, Ltrim(Rtrim(Str(Product.Pack1)))+' X '+Ltrim(Rtrim(Str(Product.Pack2))) As Packing, Product.Groupname, Party.Pname As Company From Product Left Join Party On Product.Company = Party.Pcode"
        Dim rows As List(Of String())
        If SelText(P_GroupCode).Trim() <> "" AndAlso TypeOf P_Con Is ADODB.Connection Then
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = P_Con
            cmd.CommandText = sql & " Where Product.Groupname = ? Order By Product.Pname"
            cmd.Parameters.Append(cmd.CreateParameter("grp", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, SelText(P_GroupCode).Trim()))
            rows = ReadSelectionRows(cmd.Execute())
        Else
            rows = OpenSelectionRows(sql & " Order By Product.Pname", P_Con)
        End If
        P_PrdCount = Math.Max(0, rows.Count - 1)
        frm.MSHFlexGrid1.Tag = sql
        LoadSelectionGrid(frm.MSHFlexGrid1, rows, True, "PRODUCT NAME,P.NO,PACKING,GROUP,COMPANY", "3500,800,1000,1800,2500", "1,7,1,1,1", 1200)
        Return RunSelectionForm(frm, P_Nbox, P_Sbox, Nothing, 0, 0, False, False, False,
            Sub(f)
                If P_Cbox IsNot Nothing AndAlso f.MSHFlexGrid1.Row >= 1 Then P_Cbox.Text = f.MSHFlexGrid1.TextMatrix(f.MSHFlexGrid1.Row, 1)
            End Sub)
    End Function

    ''' <summary>One-column pick list over an SQL query (the first field); P_Title heads the list.</summary>
    Public Function Sk_Selectionwindow(ByVal P_Nbox As Object, ByVal P_Sql As Object, ByVal P_Title As Object, ByVal P_Con As Object, ByVal P_Sbox As Object, Optional ByVal P_SendTab As Object = 0) As Object
        Dim frm As SK_FrmMulticolSelection = SK_FrmMulticolSelection
        PrepareSelectionForm(frm, P_Nbox, P_Title, "", Nothing)
        frm.MSHFlexGrid1.Tag = SelText(P_Sql)
        LoadSelectionGrid(frm.MSHFlexGrid1, OpenSelectionRows(SelText(P_Sql), P_Con), True, SelText(P_Title), "7700", "1", 0)
        Return RunSelectionForm(frm, P_Nbox, P_Sbox, Nothing, 0, 0, Val(SelText(P_SendTab)) = 1, False, False)
    End Function

    ''' <summary>One-column pick list over a comma list of items (" " offers a blank choice).</summary>
    Public Function Sk_SelectionwindowTx(ByVal P_Nbox As Object, ByVal P_List As Object, ByVal P_Title As Object, ByVal P_Sbox As Object) As Object
        Dim frm As SK_FrmMulticolSelection = SK_FrmMulticolSelection
        PrepareSelectionForm(frm, P_Nbox, P_Title, "", Nothing)
        Dim rows As New List(Of String())
        For Each item As String In SelText(P_List).Split(","c)
            rows.Add(New String() {item})
        Next
        LoadSelectionGrid(frm.MSHFlexGrid1, rows, False, SelText(P_Title), "7700", "1", 0)
        Return RunSelectionForm(frm, P_Nbox, P_Sbox, Nothing, 0, 0, False, False, True)
    End Function

    ''' <summary>
    ''' Tick list over the first field of an SQL query; the ticked names go into P_Nbox as a
    ''' comma list ("" when the list is cancelled or nothing is ticked).
    ''' </summary>
    Public Function Sk_MultiSelectionwindow(ByVal P_Nbox As Object, ByVal P_Sql As Object, ByVal P_Title As Object, ByVal P_Con As Object, ByVal P_Sbox As Object, Optional ByVal P_Reserved As Object = Nothing) As Object
        Dim picked As String = Sk_MultiSelectionwindowForOthers(P_Nbox, P_Sql, P_Title, P_Con, P_Reserved)
        If picked <> "" Then P_Nbox.Text = picked
        If P_Sbox IsNot Nothing Then P_Sbox.Focus()
        Return picked
    End Function

    ''' <summary>As Sk_MultiSelectionwindow, but only returns the comma list of ticked names.</summary>
    Public Function Sk_MultiSelectionwindowForOthers(ByVal P_Nbox As Object, ByVal P_Sql As Object, ByVal P_Title As Object, ByVal P_Con As Object, Optional ByVal P_Reserved As Object = Nothing) As String
        Dim title As String = SelText(P_Title)
        Sk_ModCusparty.Sk_LoadCusparty(SelText(P_Sql), 0, title, "4000", "1", 1, P_Con, 0, "", "", Title:=If(title = "", "Select", title))
        Dim picked As New List(Of String)
        If SK_FrmCusparty.cbCheckReject.Checked Then
            For r As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(r, Sk_ModCusparty.CusTickCol) = "1" Then picked.Add(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(r, Sk_ModCusparty.CusFirstDataCol))
            Next
        End If
        SK_FrmCusparty.Close()
        Return String.Join(",", picked.ToArray())
    End Function

    ''' <summary>
    ''' Checks every name of the comma list in P_Tbox against P_Tbl (name field P_Strfield, code
    ''' field P_Intfield). The codes found go into P_Nbox as a comma list and P_Tbox keeps the
    ''' names as stored. True when the list is not empty and every name was found.
    ''' </summary>
    Public Function SK_MultiStrvalidate(ByVal P_Tbox As Object, ByVal P_Nbox As Object, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As Object, Optional ByVal P_OField As String = "") As Boolean
        Dim names As New List(Of String)
        Dim allFound As Boolean
        Dim codes As String = LookupCodes(SelText(P_Tbox.Text), P_Intfield, P_Strfield, P_Tbl, ConS, names, allFound)
        P_Nbox.Text = codes
        If names.Count > 0 Then P_Tbox.Text = String.Join(",", names.ToArray())
        Return allFound
    End Function

    ''' <summary>The codes (comma list) of the names in P_Names; names not found are left out.</summary>
    Public Function SK_MultiStrvalidateForOthers(ByVal P_Names As Object, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As Object) As String
        Dim allFound As Boolean
        Return LookupCodes(SelText(P_Names), P_Intfield, P_Strfield, P_Tbl, ConS, New List(Of String), allFound)
    End Function

    Private Function LookupCodes(ByVal nameList As String, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As Object, ByVal names As List(Of String), ByRef allFound As Boolean) As String
        Dim codes As New List(Of String)
        allFound = False
        Dim items As New List(Of String)
        For Each item As String In nameList.Split(","c)
            If item.Trim() <> "" Then items.Add(item.Trim())
        Next
        If items.Count = 0 Then Return ""
        allFound = True
        For Each item As String In items
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = ConS
            cmd.CommandText = "Select " & SelText(P_Strfield) & ", " & SelText(P_Intfield) & " From " & SelText(P_Tbl) & " Where " & SelText(P_Strfield) & " = ?"
            cmd.Parameters.Append(cmd.CreateParameter("name", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, item))
            Dim rs As ADODB.Recordset = cmd.Execute()
            If rs.EOF Then
                allFound = False
            Else
                names.Add(SelText(rs.Fields(0).Value))
                codes.Add(SelText(rs.Fields(1).Value))
            End If
            rs.Close()
        Next
        Return String.Join(",", codes.ToArray())
    End Function

    Friend Function SelText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) OrElse TypeOf value Is System.Reflection.Missing Then Return ""
        Return CStr(value)
    End Function

    Private Sub PrepareSelectionForm(ByVal frm As SK_FrmMulticolSelection, ByVal P_Nbox As Object, ByVal P_Header As Object, ByVal P_KeyDStr As Object, ByVal P_Fbox As Object)
        frm.Text1.Text = ""
        frm.Text2.Text = ""
        frm.Label1.Text = If(P_Nbox Is Nothing, "", SelText(P_Nbox.Text).Trim())
        frm.Label10.Text = SelText(P_Header)
        frm.Label6.Tag = SelText(P_KeyDStr)
        frm.Label12.Text = ""
        frm.Check1.Checked = True
        frm.Check3.Checked = P_Fbox IsNot Nothing
        If TypeOf P_Nbox Is Control Then
            Dim box As Control = P_Nbox
            Dim at As Point = box.PointToScreen(New Point(0, box.Height))
            Dim area As Rectangle = Screen.FromControl(box).WorkingArea
            If at.X + frm.Width > area.Right Then at.X = Math.Max(area.Left, area.Right - frm.Width - 10)
            If at.Y + frm.Height > area.Bottom Then at.Y = Math.Max(area.Top, at.Y - box.Height - frm.Height)
            frm.Location = at
        Else
            frm.StartPosition = FormStartPosition.CenterScreen
        End If
    End Sub

    ''' <summary>The rows of an SQL query read through an ADODB connection or a DAO database.</summary>
    Friend Function OpenSelectionRows(ByVal sql As String, ByVal con As Object) As List(Of String())
        Dim rows As New List(Of String())
        If sql.Trim() = "" Then Return rows
        Dim rs As Object
        If TypeOf con Is ADODB.Connection Then
            rs = New ADODB.Recordset
            rs.Open(sql, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Else
            rs = con.OpenRecordset(sql)
        End If
        Return ReadSelectionRows(rs)
    End Function

    ''' <summary>Field names, then the rows, of an open ADODB or DAO recordset (closed afterwards).</summary>
    Friend Function ReadSelectionRows(ByVal rs As Object) As List(Of String())
        Dim rows As New List(Of String())
        Dim n As Integer = rs.Fields.Count
        Dim heads(n - 1) As String
        For f As Integer = 0 To n - 1
            heads(f) = SelText(rs.Fields(f).Name)
        Next
        rows.Add(heads)
        Do While Not rs.EOF
            Dim values(n - 1) As String
            For f As Integer = 0 To n - 1
                values(f) = SelText(rs.Fields(f).Value)
            Next
            rows.Add(values)
            rs.MoveNext()
        Loop
        rs.Close()
        Return rows
    End Function

    ''' <summary>
    ''' Fills the pick grid: one header row (captions, else field names) and the data rows.
    ''' Columns without a listed width get defaultWidth twips (0 hides them).
    ''' </summary>
    Friend Sub LoadSelectionGrid(ByVal grid As AxMSHFlexGrid, ByVal rows As List(Of String()), ByVal hasFieldRow As Boolean, ByVal captions As String, ByVal widths As String, ByVal aligns As String, ByVal defaultWidth As Integer)
        Dim heads() As String = If(captions.Trim() = "", New String() {}, captions.Split(","c))
        Dim widthList() As String = If(widths.Trim() = "", New String() {}, widths.Split(","c))
        Dim alignList() As String = If(aligns.Trim() = "", New String() {}, aligns.Split(","c))
        Dim cols As Integer = 1
        For Each r As String() In rows
            cols = Math.Max(cols, r.Length)
        Next
        grid.Redraw = False
        grid.Clear()
        grid.FixedCols = 0
        grid.Cols = cols
        grid.Rows = 1
        grid.FixedRows = 0
        ' OpenSelectionRows puts the field names first; a comma list has no header row.
        hasFieldRow = hasFieldRow AndAlso rows.Count > 0
        Dim dataStart As Integer = If(hasFieldRow, 1, 0)
        grid.Rows = Math.Max(1, rows.Count - dataStart) + 1
        grid.FixedRows = 1
        For c As Integer = 0 To cols - 1
            Dim head As String = If(c <= UBound(heads), heads(c).Trim(), If(hasFieldRow AndAlso c < rows(0).Length, rows(0)(c), ""))
            grid.TextMatrix(0, c) = head
            If c <= UBound(widthList) AndAlso widthList(c).Trim() <> "" Then
                grid.ColWidth(c) = CInt(Val(widthList(c)))
            Else
                grid.ColWidth(c) = defaultWidth
            End If
            If c <= UBound(alignList) AndAlso Val(alignList(c)) > 0 Then grid.ColAlignment(c) = CShort(Val(alignList(c)))
        Next
        If rows.Count - dataStart <= 0 Then
            grid.Rows = 1
        Else
            For r As Integer = dataStart To rows.Count - 1
                For c As Integer = 0 To rows(r).Length - 1
                    grid.TextMatrix(r - dataStart + 1, c) = rows(r)(c)
                Next
            Next
        End If
        grid.Redraw = True
    End Sub

    Private Sub ApplySelectionFont(ByVal grid As AxMSHFlexGrid, ByVal spec As String)
        If spec.Trim() = "" Then Exit Sub
        Try
            Dim parts() As String = spec.Split(";"c)
            Dim size As Single = If(parts.Length > 1 AndAlso Val(parts(1)) > 0, CSng(Val(parts(1))), 10.0F)
            Dim style As FontStyle = FontStyle.Regular
            If parts.Length > 2 AndAlso Val(parts(2)) <> 0 Then style = style Or FontStyle.Bold
            If parts.Length > 3 AndAlso Val(parts(3)) <> 0 Then style = style Or FontStyle.Italic
            If parts.Length > 4 AndAlso Val(parts(4)) <> 0 Then style = style Or FontStyle.Underline
            grid.Font = New Font(parts(0), size, style)
        Catch
        End Try
    End Sub

    ''' <summary>Shows the pick list and hands the pick to the entry box; returns the value picked.</summary>
    Private Function RunSelectionForm(ByVal frm As SK_FrmMulticolSelection, ByVal P_Nbox As Object, ByVal P_Sbox As Object, ByVal P_Fbox As Object, ByVal focusCol As Integer, ByVal returnCol As Integer, ByVal sendTab As Boolean, ByVal startLast As Boolean, ByVal allowBlank As Boolean, Optional ByVal onPicked As Action(Of SK_FrmMulticolSelection) = Nothing) As Object
        Dim grid As AxMSHFlexGrid = frm.MSHFlexGrid1
        frm.Label9.Text = CStr(returnCol)
        frm.Label8.Text = CStr(grid.Rows - 1)
        If grid.Rows > 1 Then
            grid.Row = 1
            grid.Col = Math.Min(Math.Max(focusCol, 0), grid.Cols - 1)
            grid.LeftCol = 0
            If frm.Label1.Text <> "" Then
                PmsUtl.SK_Resetgridtext(grid, frm.Label1.Text, 1, 1)
            ElseIf startLast Then
                grid.Row = grid.Rows - 1
                grid.TopRow = grid.Rows - 1
            End If
        End If
        frm.ShowDialog()
        Dim picked As String = frm.Text1.Text
        Dim mode As Integer = CInt(Val(frm.Text2.Text))
        Dim keys As String = frm.Label12.Text
        Dim done As Boolean = frm.DialogResult = DialogResult.OK AndAlso (picked.Trim() <> "" OrElse allowBlank)
        If done AndAlso onPicked IsNot Nothing Then onPicked(frm)
        frm.Close()
        If Not done Then Return ""
        If allowBlank Then picked = picked.Trim()
        If P_Nbox IsNot Nothing Then P_Nbox.Text = picked
        Select Case mode
            Case 10
                If P_Fbox IsNot Nothing Then
                    P_Fbox.TabStop = True
                    P_Fbox.Focus()
                End If
            Case 20
                If P_Nbox IsNot Nothing Then P_Nbox.Focus()
                If keys <> "" Then SendKeys.Send(keys)
            Case Else
                If sendTab AndAlso TypeOf P_Nbox Is Control Then
                    Dim box As Control = P_Nbox
                    If box.FindForm() IsNot Nothing Then box.FindForm().SelectNextControl(box, True, True, True, True)
                ElseIf P_Sbox IsNot Nothing Then
                    P_Sbox.Focus()
                End If
        End Select
        Return picked
    End Function

    ''' <summary>
    ''' Checks a batch picked on a bill dated P_BillDate against the first purchase or transfer-in
    ''' of that batch. When the batch came in after the bill date the user is asked whether to
    ''' pick another batch: 2 (pick again) or 1 (keep it). 0 when there is nothing to check.
    ''' </summary>
    Public Function asCheckBatchIfSoldBeforePurchaseDate(ByVal P_ProductName As Object, ByVal P_BatchNo As Object, ByVal P_Pno1 As Object, ByVal P_BillDate As Object) As Integer
        Dim batch As String = SelText(P_BatchNo).Trim()
        If batch = "" OrElse Not IsDate(P_BillDate) OrElse pms.G_Con Is Nothing Then Return 0
        Dim firstIn As Object = Nothing
        For Each tables As String() In New String()() {New String() {"purchase", "purchasedetail"}, New String() {"transferin", "transferindetail"}}
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = pms.G_Con
            cmd.CommandText = "Select Min(h.sdate) From " & tables(0) & " As h Inner Join " & tables(1) & " As d On h.sno = d.sno Where d.pno1 = ? And d.batchno = ?"
            cmd.Parameters.Append(cmd.CreateParameter("pno1", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, CInt(Val(SelText(P_Pno1)))))
            cmd.Parameters.Append(cmd.CreateParameter("batch", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, batch))
            Dim rs As ADODB.Recordset = cmd.Execute()
            If Not rs.EOF AndAlso IsDate(rs.Fields(0).Value) Then
                If firstIn Is Nothing OrElse CDate(rs.Fields(0).Value) < CDate(firstIn) Then firstIn = CDate(rs.Fields(0).Value)
            End If
            rs.Close()
        Next
        If firstIn Is Nothing OrElse CDate(P_BillDate).Date >= CDate(firstIn).Date Then Return 0
        Dim answer As MsgBoxResult = MsgBox("Batch " & batch & " of " & SelText(P_ProductName) & " was first received on " & Format(CDate(firstIn), "dd/MM/yyyy") & ", after the bill date " & Format(CDate(P_BillDate), "dd/MM/yyyy") & "." & vbCrLf & "Select another batch ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
        Return If(answer = MsgBoxResult.Yes, 2, 1)
    End Function

    ''' <summary>
    ''' Re-arms the product list of an entry screen: once the focus has left the product box,
    ''' P_Flag (the screen's "list already shown" check box) is cleared so that the list opens
    ''' again the next time the box is entered empty.
    ''' </summary>
    Public Sub Sk_RevalidateProdSelection(ByVal P_Form As Object, ByVal P_Nbox As Object, ByVal P_Flag As Object)
        Dim frm As Form = TryCast(P_Form, Form)
        If frm Is Nothing OrElse P_Flag Is Nothing Then Exit Sub
        If frm.ActiveControl IsNot P_Nbox Then P_Flag.Checked = False
    End Sub

    ''' <summary>
    ''' Product pick list of the invoice screens. The products come from the invoice type's
    ''' product-list settings (pms.objSaleRsd.asBrowsProduct: columns, order, company, series
    ''' and party filters); without such settings all products are listed. The name goes into
    ''' P_Nbox, the product number into P_Nbox.AccessibleDescription and P_Cbox, and the batch
    ''' box P_Bbox is cleared. P_PrdCount gets the number of products listed. Returns 0 when a
    ''' product was picked (the callers then open the batch list) and -1 when the list was closed
    ''' without one.
    ''' </summary>
    Public Function asBrowsProduct(ByVal P_InvType As Object, ByVal P_Form As Object, ByVal P_Nbox As Object, ByVal P_Cbox As Object, Optional ByVal P_Bbox1 As Object = Nothing, Optional ByVal P_Bbox As Object = Nothing, Optional ByRef P_PrdCount As Object = 0, Optional ByVal P_Mode As Object = 1, Optional ByVal P_ShowForm As Object = True, Optional ByVal P_BillSeries As Object = "", Optional ByVal P_CallFrom As Object = "", Optional ByVal P_Composition As Object = "", Optional ByVal P_PartyCode As Object = 0, Optional ByVal P_GridForm As Object = Nothing, Optional ByVal P_Filter As Object = "") As Integer
        Dim rows As List(Of String()) = Nothing, heads As String = ""
        Try
            Dim invType As String = SelText(P_InvType), series As String = SelText(P_BillSeries)
            Dim callFrom As String = SelText(P_CallFrom), composition As String = SelText(P_Composition)
            Dim partyCode As Integer = CInt(Val(SelText(P_PartyCode)))
            Dim rs As ADODB.Recordset = pms.objSaleRsd.asBrowsProduct(invType, 0, 0, False, series, callFrom, composition, partyCode)
            ' The headings the product-list settings give (KbSetColWidthAndColAlign "Product").
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rows = ReadSelectionRows(rs) : heads = KbModCommonForAll.ColHeaderText
        Catch
            rows = Nothing
        End Try
        If rows Is Nothing OrElse rows.Count = 0 Then
            heads = ""
            rows = OpenSelectionRows("Select Product.Pname, Product.Pno1, Ltrim(Rtrim(Str(Product.Pack1)))+' X '+Ltrim(Rtrim(Str(Product.Pack2))) As Packing, Product.Groupname, Party.Pname As Company From Product Left Join Party On Product.Company = Party.Pcode Order By Product.Pname", pms.G_Con)
        End If
        Dim nameCol As Integer = Array.FindIndex(rows(0), Function(h) String.Equals(h, "pname", StringComparison.OrdinalIgnoreCase))
        Dim codeCol As Integer = Array.FindIndex(rows(0), Function(h) String.Equals(h, "pno1", StringComparison.OrdinalIgnoreCase))
        If nameCol < 0 Then nameCol = If(rows(0).Length > 1, 1, 0)
        If codeCol < 0 Then codeCol = 0
        P_PrdCount = Math.Max(0, rows.Count - 1)
        ' P_ShowForm False (the screens' Load) only counts the products; the list opens on the product box.
        If Not CBool(P_ShowForm) Then Return 0

        Dim frm As SK_FrmMulticolSelection = TryCast(P_Form, SK_FrmProdSelectionUnv)
        If frm Is Nothing OrElse frm.IsDisposed Then frm = New SK_FrmProdSelectionUnv
        PrepareSelectionForm(frm, P_Nbox, SelText(P_InvType) & " PRODUCT SELECTION", "", Nothing)
        LoadSelectionGrid(frm.MSHFlexGrid1, rows, True, heads, "", "", 1200)
        frm.MSHFlexGrid1.ColWidth(nameCol) = 3500
        Dim picked As Object = RunSelectionForm(frm, Nothing, Nothing, Nothing, nameCol, nameCol, False, False, False,
            Sub(f)
                Dim r As Integer = f.MSHFlexGrid1.Row
                If P_Nbox IsNot Nothing Then
                    P_Nbox.Text = f.MSHFlexGrid1.TextMatrix(r, nameCol)
                    P_Nbox.AccessibleDescription = f.MSHFlexGrid1.TextMatrix(r, codeCol)
                End If
                If P_Cbox IsNot Nothing Then P_Cbox.Text = f.MSHFlexGrid1.TextMatrix(r, codeCol)
                If P_Bbox IsNot Nothing Then P_Bbox.Text = ""
            End Sub)
        Return If(SelText(picked) = "", -1, 0)
    End Function
End Module
