' Handles the selection side of the order form: which companies and product levels (ProdLevel4
' rows) are chosen, and how those choices become a filter on product numbers. Control runs through
' SK_ShowOrderLevelSelection, which reads the chosen company codes, checks that levelled products
' exist, and lets the user pick a level name. It then looks up that level's code and appends it to
' ListOrderLevel. SK_BuildOrderLevelProductCriteria later reads those level codes back and turns
' them into an IN condition on Product.Pno1. Every method shares the G_Con connection and the
' form's controls, and each runs under On Error Resume Next, so a failing call does not stop the
' method.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_ModOrder
    ''' <summary>
    ''' Moves the selected entry back into both text boxes and deletes it from the list. Both boxes
    ''' receive the item text, because item data is not read here. With no selection, each indexed
    ''' call raises an error that On Error Resume Next skips.
    ''' </summary>
    Public Function SK_RemoveOrderCompListItem(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox)
        On Error Resume Next
        Dim IqZ As Integer

        IqZ = P_list.SelectedIndex
        P_Nbox.Text = P_list.Items(IqZ)
        P_Sbox.Text = P_list.Items(IqZ).ToString
        P_list.Items.RemoveAt(IqZ)
        P_Nbox.Focus()
        IqZ = 0
    End Function

    ''' <summary>
    ''' Joins the positive item-data codes of List1 with commas, then adds Text11's code if Text10
    ''' has text and the code is not already listed. For example, item data 4, 0 and 9 with Text11 =
    ''' 12 gives "4,9,12". An empty result means nothing was chosen, and callers read that as all
    ''' companies.
    ''' </summary>
    Public Function SK_GetOrderSelectedCompanyCodes(P_Frm As SK_FrmOrder) As String
        On Error Resume Next
        SK_GetOrderSelectedCompanyCodes = ""
        Dim LngI As Integer

        With P_Frm
            If .List1.Items.Count > 0 Then
                For LngI = 0 To .List1.Items.Count - 1
                    ' Zero or non-numeric item data is skipped, so such entries never reach the
                    ' SQL IN lists.
                    If Val(VB6.GetItemData(.List1, LngI)) > 0 Then
                        If SK_GetOrderSelectedCompanyCodes.Trim = "" Then
                            SK_GetOrderSelectedCompanyCodes = Val(VB6.GetItemData(.List1, LngI))
                        Else
                            SK_GetOrderSelectedCompanyCodes = SK_GetOrderSelectedCompanyCodes & "," & Val(VB6.GetItemData(.List1, LngI))
                        End If
                    End If
                Next
            End If

            If .Text10.Text.Trim <> "" And Val(.Text11.Text) > 0 Then
                ' Wrapping both sides in commas makes the test match whole codes only: ",12," is
                ' not found in ",4,9,112,". Trim removes the leading space that Str gives positive
                ' numbers.
                If InStr("," & SK_GetOrderSelectedCompanyCodes & ",", "," & Trim(Str(Val(.Text11.Text))) & ",") = 0 Then
                    If SK_GetOrderSelectedCompanyCodes.Trim = "" Then
                        SK_GetOrderSelectedCompanyCodes = Val(.Text11.Text)
                    Else
                        SK_GetOrderSelectedCompanyCodes = SK_GetOrderSelectedCompanyCodes & "," & Val(.Text11.Text)
                    End If
                End If
            End If
        End With
        LngI = 0
    End Function

    ''' <summary>
    ''' Reads level codes the same way as the List1 part above. The codes are the item data stored
    ''' by SK_FillOrderLevelList, and there is no text-box addition.
    ''' </summary>
    Public Function SK_GetOrderSelectedLevelCodes(P_Frm As SK_FrmOrder) As String
        On Error Resume Next
        SK_GetOrderSelectedLevelCodes = ""
        Dim LngI As Integer

        With P_Frm
            If .ListOrderLevel.Items.Count > 0 Then
                For LngI = 0 To .ListOrderLevel.Items.Count - 1
                    If Val(VB6.GetItemData(.ListOrderLevel, LngI)) > 0 Then
                        If SK_GetOrderSelectedLevelCodes.Trim = "" Then
                            SK_GetOrderSelectedLevelCodes = Val(VB6.GetItemData(.ListOrderLevel, LngI))
                        Else
                            SK_GetOrderSelectedLevelCodes = SK_GetOrderSelectedLevelCodes & "," & Val(VB6.GetItemData(.ListOrderLevel, LngI))
                        End If
                    End If
                Next
            End If
        End With
        LngI = 0
    End Function

    ''' <summary>
    ''' Empties the level name and code boxes and the level list. It is called when the chosen
    ''' companies have no levelled products.
    ''' </summary>
    Public Function SK_ClearOrderLevelSelection(P_Frm As SK_FrmOrder)
        On Error Resume Next

        P_Frm.TextOrderLevel.Text = ""
        P_Frm.TextOrderLevelNo.Text = ""
        P_Frm.ListOrderLevel.Items.Clear()
    End Function

    ''' <summary>
    ''' Counts products with a positive Level4no, limited to the given companies when the string is
    ''' not blank. The string goes straight into IN (...), so it must be a comma list of numbers
    ''' such as SK_GetOrderSelectedCompanyCodes produces.
    ''' </summary>
    Public Function SK_OrderAnyLevelAvailable(P_CompanyCodes As String) As Boolean
        On Error Resume Next
        Dim PrnRs As ADODB.Recordset
        Dim PrnSql As String = String.Empty

        SK_OrderAnyLevelAvailable = False
        If P_CompanyCodes.Trim = "" Then
            PrnSql = "Select Count(product.pno1) As Cnt From product Where Val(product.Level4no)>0"
        Else
            PrnSql = "Select Count(product.pno1) As Cnt From product Where Val(product.company) In (" & P_CompanyCodes & ") And Val(product.Level4no)>0"
        End If
        PrnRs = New ADODB.Recordset
        PrnRs.Open(PrnSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If PrnRs.EOF = False Then
            If Val(PrnRs.Fields("Cnt").Value) > 0 Then
                SK_OrderAnyLevelAvailable = True
            End If
        End If
        ' State 1 is the open state, so Close is only called on a recordset that actually opened.
        If PrnRs.State = 1 Then PrnRs.Close()
        PrnRs = Nothing
        PrnSql = vbNullString
    End Function

    ''' <summary>
    ''' Returns the Sno of the ProdLevel4 row whose Sname matches exactly, as a number string such
    ''' as "7". It returns "" for a blank name or no match. Doubling single quotes keeps a name
    ''' containing an apostrophe inside the SQL literal.
    ''' </summary>
    Public Function SK_GetOrderLevelNo(P_LevelName As String) As String
        On Error Resume Next
        Dim PrnRs As ADODB.Recordset
        SK_GetOrderLevelNo = ""

        If P_LevelName.Trim = "" Then Exit Function

        PrnRs = New ADODB.Recordset
        PrnRs.Open("Select Sno From ProdLevel4 Where Sname='" & Replace(P_LevelName, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If PrnRs.EOF = False Then
            SK_GetOrderLevelNo = Val(PrnRs.Fields("Sno").Value)
        End If
        If PrnRs.State = 1 Then PrnRs.Close()
        PrnRs = Nothing
    End Function

    ''' <summary>
    ''' Appends a name and code pair: the name becomes the visible text and the code becomes item
    ''' data. A blank name or a zero code shows P_MSG, and a code already present shows the
    ''' duplicate message. For example, with codes 3 and 5 listed, adding 5 is refused and the boxes
    ''' keep their text, while adding 8 lands at index 2 and both boxes are cleared.
    ''' </summary>
    Public Function SK_FillOrderLevelList(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox, ByRef P_MSG As String)
        On Error Resume Next
        Dim IqI As Integer

        If P_Nbox.Text.Trim = "" Or Val(P_Sbox.Text) = 0 Then
            MsgBox(P_MSG, MsgBoxStyle.Information)
            P_Nbox.Focus()
        Else
            For IqI = 0 To P_list.Items.Count - 1
                If Val(VB6.GetItemData(P_list, IqI)) = Val(P_Sbox.Text) Then
                    MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
                    P_Nbox.Focus()
                    Exit Function
                End If
            Next

            ' Inserting at Count appends. The index is kept so that SetItemData targets the same
            ' new row.
            IqI = P_list.Items.Count
            P_list.Items.Insert(IqI, P_Nbox.Text)
            VB6.SetItemData(P_list, IqI, Val(P_Sbox.Text))
            P_Nbox.Text = ""
            P_Sbox.Text = ""
            P_Nbox.Focus()
        End If
        IqI = 0
    End Function

    ''' <summary>
    ''' Reverses SK_FillOrderLevelList: the name and stored code return to the boxes for editing and
    ''' re-adding. It exits quietly when nothing is selected.
    ''' </summary>
    Public Function SK_RemoveOrderLevelListItem(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox)
        On Error Resume Next
        Dim IqZ As Integer

        IqZ = P_list.SelectedIndex
        If IqZ < 0 Then Exit Function
        P_Nbox.Text = P_list.Items(IqZ)
        P_Sbox.Text = Val(VB6.GetItemData(P_list, IqZ))
        P_list.Items.RemoveAt(IqZ)
        P_Nbox.Focus()
        IqZ = 0
    End Function

    ''' <summary>
    ''' Chains company codes, an availability check, a pick from the distinct level names for those
    ''' companies, a code lookup and an append to the list. Passing P_ShowMessage = False clears the
    ''' level selection without the message box when no levels exist.
    ''' </summary>
    Public Function SK_ShowOrderLevelSelection(P_Frm As SK_FrmOrder, Optional P_ShowMessage As Boolean = True)
        On Error Resume Next
        Dim PrnPCodes As String = String.Empty
        Dim PrnSql As String = String.Empty

        PrnPCodes = SK_GetOrderSelectedCompanyCodes(P_Frm)

        If SK_OrderAnyLevelAvailable(PrnPCodes) = False Then
            SK_ClearOrderLevelSelection(P_Frm)
            If P_ShowMessage = True Then
                MsgBox("Level Selection Not Available ???", MsgBoxStyle.Information)
            End If
        Else
            If PrnPCodes.Trim = "" Then
                PrnSql = "Select Distinct ProdLevel4.Sname As B From product INNER JOIN ProdLevel4 On Val(product.Level4no)=Val(ProdLevel4.Sno) Where Val(product.Level4no)>0 Order By ProdLevel4.Sname"
            Else
                PrnSql = "Select Distinct ProdLevel4.Sname As B From product INNER JOIN ProdLevel4 On Val(product.Level4no)=Val(ProdLevel4.Sno) Where Val(product.company) In (" & PrnPCodes & ") And Val(product.Level4no)>0 Order By ProdLevel4.Sname"
            End If
            ' The chosen name comes back through TextOrderLevel, so a box still blank afterwards
            ' means nothing was picked and no lookup is done.
            Sk_Selectionwindow(P_Frm.TextOrderLevel, PrnSql, "LEVEL SELECTION", G_Con, P_Frm.TextOrderLevel, 0)
            If P_Frm.TextOrderLevel.Text.Trim <> "" Then
                P_Frm.TextOrderLevelNo.Text = SK_GetOrderLevelNo(P_Frm.TextOrderLevel.Text)
                ' The level boxes act as name and code, so a lookup that yields no code makes
                ' SK_FillOrderLevelList show "Please Select Level ???" instead of adding a row.
                SK_FillOrderLevelList(P_Frm.ListOrderLevel, P_Frm.TextOrderLevel, P_Frm.TextOrderLevelNo, "Please Select Level ???")
            End If
            PrnPCodes = vbNullString
            PrnSql = vbNullString
        End If
    End Function

    ''' <summary>
    ''' Single-company form of SK_OrderAnyLevelAvailable. A code of 0 returns False without
    ''' querying.
    ''' </summary>
    Public Function SK_OrderCompanyHasLevel(P_CompanyCode As Integer) As Boolean
        On Error Resume Next
        Dim PrnRs As ADODB.Recordset

        SK_OrderCompanyHasLevel = False
        If Val(P_CompanyCode) = 0 Then
            Exit Function
        End If
        PrnRs = New ADODB.Recordset
        PrnRs.Open("Select Count(product.pno1) As Cnt From product Where Val(product.company)=" & Val(P_CompanyCode) & " And Val(product.Level4no)>0", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If PrnRs.EOF = False Then
            If Val(PrnRs.Fields("Cnt").Value) > 0 Then
                SK_OrderCompanyHasLevel = True
            End If
        End If
        If PrnRs.State = 1 Then PrnRs.Close()
        PrnRs = Nothing
    End Function

    ''' <summary>
    ''' Appends P_Value to the comma list unless it is zero, non-numeric or already present as a
    ''' whole entry. For example, ("4,9","9") returns "4,9", ("4,9","12") returns "4,9,12" and
    ''' ("","4") returns "4".
    ''' </summary>
    Private Function SK_AddOrderCsvValue(P_List As String, P_Value As String) As String
        On Error Resume Next

        SK_AddOrderCsvValue = P_List
        If Val(P_Value) = 0 Then
            Exit Function
        End If
        If InStr("," & P_List & ",", "," & Trim(P_Value) & ",") = 0 Then
            If P_List.Trim = "" Then
                SK_AddOrderCsvValue = Trim(P_Value)
            Else
                SK_AddOrderCsvValue = P_List & "," & Trim(P_Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds "Val(Product.Pno1) In (...)" from the chosen levels, or "" when no level is chosen so
    ''' the caller can drop the condition. With no companies, it takes every product in those
    ''' levels. With companies, a company that has levelled products is limited to the chosen
    ''' levels, and a company without any contributes all its products. For example, levels "2" with
    ''' companies "4,9", where only company 4 uses levels, gives company 4's level-2 products plus
    ''' all of company 9's products.
    ''' </summary>
    Public Function SK_BuildOrderLevelProductCriteria(P_Frm As SK_FrmOrder, P_TCOMP As String) As String
        On Error Resume Next
        'Level Code....
        Dim LngI As Integer
        Dim LngX() As String
        Dim LngR As ADODB.Recordset
        Dim PrnLevel As String = String.Empty
        Dim PrnProduct As String = String.Empty
        Dim PrnSql As String = String.Empty

        SK_BuildOrderLevelProductCriteria = ""
        PrnLevel = SK_GetOrderSelectedLevelCodes(P_Frm)
        If PrnLevel.Trim = "" Then Exit Function
        If P_TCOMP.Trim = "" Then
            PrnSql = "Select product.pno1 From product Where Val(product.Level4no) In (" & PrnLevel & ")"
            LngR = New ADODB.Recordset
            LngR.Open(PrnSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' The static cursor gives a real RecordCount, so an empty result skips the loop.
            If LngR.RecordCount > 0 Then
                While LngR.EOF = False
                    ' Going through SK_AddOrderCsvValue drops repeated and zero product numbers.
                    PrnProduct = SK_AddOrderCsvValue(PrnProduct, LngR.Fields("pno1").Value)
                    LngR.MoveNext()
                End While
            End If
            If LngR.State = 1 Then LngR.Close()
            LngR = Nothing
        Else
            ' Blank or zero entries in P_TCOMP are skipped by the Val test below.
            LngX = Split(P_TCOMP, ",")
            For LngI = 0 To UBound(LngX)
                If Val(LngX(LngI)) > 0 Then
                    If SK_OrderCompanyHasLevel(Val(LngX(LngI))) = True Then
                        PrnSql = "Select product.pno1 From product Where Val(product.company)=" & Val(LngX(LngI)) & " And Val(product.Level4no) In (" & PrnLevel & ")"
                    Else
                        PrnSql = "Select product.pno1 From product Where Val(product.company)=" & Val(LngX(LngI))
                    End If
                    LngR = New ADODB.Recordset
                    LngR.Open(PrnSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If LngR.RecordCount > 0 Then
                        While LngR.EOF = False
                            PrnProduct = SK_AddOrderCsvValue(PrnProduct, LngR.Fields("pno1").Value)
                            LngR.MoveNext()
                        End While
                    End If
                    If LngR.State = 1 Then LngR.Close()
                    LngR = Nothing
                End If
            Next
        End If
        ' With no matches the condition becomes In (0). It still parses and excludes every product
        ' with a nonzero number.
        If PrnProduct.Trim = "" Then PrnProduct = "0"
        SK_BuildOrderLevelProductCriteria = "Val(Product.Pno1) In (" & PrnProduct & ")"
        PrnLevel = vbNullString
        PrnProduct = vbNullString
        PrnSql = vbNullString
        LngI = 0
        LngR = Nothing
    End Function
    ''' <summary>
    ''' Returns True at the first data row (from row 1) where any of columns 29 to 32 holds a value
    ''' above 0. With Option Strict Off, the cell text is converted for the numeric comparison.
    ''' These are the same flag columns that SK_RefreshMshSelection resets.
    ''' </summary>
    Public Function Sk_AnyOrderSupplierSel(SK_FrmOrder As SK_FrmOrder) As Boolean
        On Error Resume Next
        Dim I As Integer
        With SK_FrmOrder
            Sk_AnyOrderSupplierSel = False
            For I = 1 To .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.TextMatrix(I, 29) > 0 Then
                    Sk_AnyOrderSupplierSel = True
                    Exit Function
                End If
                If .MSHFlexGrid1.TextMatrix(I, 30) > 0 Then
                    Sk_AnyOrderSupplierSel = True
                    Exit Function
                End If
                If .MSHFlexGrid1.TextMatrix(I, 31) > 0 Then
                    Sk_AnyOrderSupplierSel = True
                    Exit Function
                End If
                If .MSHFlexGrid1.TextMatrix(I, 32) > 0 Then
                    Sk_AnyOrderSupplierSel = True
                    Exit Function
                End If
            Next
        End With
        I = 0
    End Function
    ''' <summary>
    ''' For each data row it checks four pairs: text column 8, 10, 12 or 14 with flag column 29, 30,
    ''' 31 or 32. Where the text is blank but the flag is 1, it puts P_Frm.Image1's picture in the
    ''' cell just left of the text column and paints that cell with the fixed-row colour. It then
    ''' sets the flag to 0. P_Frm is late-bound, so it must expose Image1.
    ''' </summary>
    Public Function SK_RefreshMshSelection(ByRef P_Frm As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error Resume Next
        Dim IqI As Integer

        For IqI = 1 To P_Tgt.Rows - 1
            If P_Tgt.TextMatrix(IqI, 8).Trim = "" And Val(P_Tgt.TextMatrix(IqI, 29)) = 1 Then
                ' Col and Row are set first because CellPicture and CellBackColor act on the
                ' current cell.
                P_Tgt.Col = 7
                P_Tgt.Row = IqI
                P_Tgt.CellPicture = P_Frm.Image1.Picture
                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                P_Tgt.TextMatrix(IqI, 29) = 0
            End If
            If P_Tgt.TextMatrix(IqI, 10).Trim = "" And Val(P_Tgt.TextMatrix(IqI, 30)) = 1 Then
                P_Tgt.Col = 9
                P_Tgt.Row = IqI
                P_Tgt.CellPicture = P_Frm.Image1.Picture
                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                P_Tgt.TextMatrix(IqI, 30) = 0
            End If
            If P_Tgt.TextMatrix(IqI, 12).Trim = "" And Val(P_Tgt.TextMatrix(IqI, 31)) = 1 Then
                P_Tgt.Col = 11
                P_Tgt.Row = IqI
                P_Tgt.CellPicture = P_Frm.Image1.Picture
                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                P_Tgt.TextMatrix(IqI, 31) = 0
            End If
            If P_Tgt.TextMatrix(IqI, 14).Trim = "" And Val(P_Tgt.TextMatrix(IqI, 32)) = 1 Then
                P_Tgt.Col = 13
                P_Tgt.Row = IqI
                P_Tgt.CellPicture = P_Frm.Image1.Picture
                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                P_Tgt.TextMatrix(IqI, 32) = 0
            End If
        Next
        IqI = 0
    End Function
    ''' <summary>
    ''' Sums column colpos over the data rows, rounding each cell to two decimals through Format and
    ''' then Val. For example, cells "10.456" and "3" give 13.46. Any OperationType other than
    ''' "Modify" or "Accept" returns 0.
    ''' </summary>
    Public Function dm_CalculateGross_Amount(ByVal OperationType As String, ByVal colpos As Short, ByVal SK_FrmOrder As SK_FrmOrder) As Double
        On Error Resume Next
        Dim cnt_Renamed, I As Integer
        Dim TOT_GROSS_Renamed As Double
        Dim temp_cntr As String = String.Empty
        Dim r As Integer
        Dim templine As String = String.Empty
        Dim cur_rec As Integer

        If OperationType = "Modify" Then
            For r = 1 To SK_FrmOrder.MSHFlexGrid1.Rows - 1
                TOT_GROSS_Renamed = TOT_GROSS_Renamed + Val(Format(Val(SK_FrmOrder.MSHFlexGrid1.TextMatrix(r, colpos)), "#######0.00"))
            Next r
            dm_CalculateGross_Amount = TOT_GROSS_Renamed
        End If

        If OperationType = "Accept" Then
            With SK_FrmOrder
                ' Builds the row list "1,2,...,n" and splits it back below, so Accept sums the
                ' same rows as Modify.
                For cur_rec = 1 To .MSHFlexGrid1.Rows - 1

                    I = cur_rec
                    If I = 0 Then
                        If Val(templine) = 0 Then
                            templine = I
                        End If
                    Else
                        If Val(templine) = 0 Then
                            templine = I
                        Else
                            templine = templine & "," & I
                        End If
                    End If

                Next cur_rec

                Dim words() As String
                words = Split(templine, ",")
                For cnt_Renamed = LBound(words) To UBound(words)
                    r = words(cnt_Renamed)
                    TOT_GROSS_Renamed = TOT_GROSS_Renamed + Val(Format(Val(SK_FrmOrder.MSHFlexGrid1.TextMatrix(r, colpos)), "#######0.00"))
                Next
            End With
            dm_CalculateGross_Amount = TOT_GROSS_Renamed
        End If

        TOT_GROSS_Renamed = 0 : cnt_Renamed = 0
        temp_cntr = vbNullString : cur_rec = 0 : r = 0
    End Function
    ''' <summary>
    ''' Returns the pcode of the first party row whose prefby equals the argument, or "0" when none
    ''' matches. Quotes are doubled as in SK_GetOrderLevelNo.
    ''' </summary>
    Public Function dmget_partyCode(ByVal prefby As String) As String
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim retValue As String = String.Empty

        SqlStr = "select pcode from party where prefby='" & Replace(prefby, "'", "''") & "'"
        rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            retValue = rs.Fields("pcode").Value
        Else
            retValue = "0"
        End If
        dmget_partyCode = retValue

        SqlStr = Nothing
        rs = Nothing
        retValue = Nothing
    End Function

    ''' <summary>
    ''' Same pattern as dmget_partyCode: maps a product's pno to its pno1, with "0" meaning not
    ''' found.
    ''' </summary>
    Public Function dmget_pno(ByVal pno As String) As String
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim retValue As String = String.Empty

        SqlStr = "select pno1 from product where pno='" & Replace(pno, "'", "''") & "'"
        rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            retValue = rs.Fields("pno1").Value
        Else
            retValue = "0"
        End If
        dmget_pno = retValue

        SqlStr = Nothing
        rs = Nothing
        retValue = Nothing
    End Function

    ''' <summary>
    ''' Takes the latest companyorder date for this supplier and product and returns True when there
    ''' is no such order. Otherwise it returns True only if a purchase of the product from that
    ''' supplier is dated on or after that order date. For example, an order on the 5th followed by
    ''' a purchase on the 7th gives True, and no purchase since the order gives False. pcode is
    ''' ByRef but is never changed.
    ''' </summary>
    Public Function dm_checkBouncedProductBySupplier(ByVal Pno1 As Integer, ByRef pcode As Integer) As Boolean
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim rsOrd As New ADODB.Recordset
        Dim LastOrderDate As Date
        SqlStr = "select top 1 C.pcode,CD.pno1,C.date from companyorder as C" _
                    & " left outer join companyorderdetail as CD on " _
                    & " C.sno=CD.sno where C.pcode=" & Val(CStr(pcode)) & " and" _
                    & " CD.pno1= " & Val(CStr(Pno1)) & " order by date desc"

        rs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)


        If rs.RecordCount > 0 Then
            LastOrderDate = rs.Fields("date").Value
            ' The order date is written as MM/dd/yyyy between # signs, the month-first date
            ' literal form this SQL expects.
            SqlStr = "select  top 1 pd.pno1,p.pcode from  purchase as P" _
                    & " left outer join purchasedetail as PD  on P.sno=PD.sno" _
                    & " where P.pcode= " & Val(CStr(pcode)) & "  and" _
                    & " PD.pno1=" & Val(CStr(Pno1)) & " and sdate >= #" & Format(LastOrderDate, "MM/dd/yyyy") & "#" _
                    & " order by sdate desc"

            rsOrd.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If rsOrd.RecordCount > 0 Then
                dm_checkBouncedProductBySupplier = True
            Else

                dm_checkBouncedProductBySupplier = False

            End If
        Else
            dm_checkBouncedProductBySupplier = True
        End If
        SqlStr = Nothing
        rs = Nothing
        rsOrd = Nothing
        LastOrderDate = Nothing
    End Function

End Module
