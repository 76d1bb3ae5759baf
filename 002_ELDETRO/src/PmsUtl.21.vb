' Quantity totals for list boxes and flex grids, company data-file location, key filtering for
' amount fields, single-value lookups, menu visibility and menu paths, document counts and
' rebuilding the invmaxno table. The two total routines add quantity, free and replacement columns
' row by row, build one label text whose detail depends on P_QtyType, and return a grand total.
' CheckForCompany sets the shared WArea, RunFromNode and MasterFile values. The counting and
' invmaxno routines query the shared pms.G_Con database. Every routine runs under On Error Resume
' Next, so a failing step is skipped and execution carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Partial Module PmsUtl
	
	''' <summary>
	''' Reads the quantity, free and replacement list boxes at the same index, so all three are
	''' expected to hold the same number of items. The label shows one figure per category and the
	''' function returns the combined total of all rows.
	''' </summary>
	Function TotalQtyCalList(ByRef P_QtyType As Object, Optional ByRef TotalQtyLabel As Object = Nothing, Optional ByRef QtyListBox As Object = Nothing, Optional ByRef FreeListBox As Object = Nothing, Optional ByRef RplListBox As Object = Nothing, Optional ByRef ProdListBox As Object = Nothing) As Object
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		
		On Error Resume Next
		Dim ttqty As Double
		Dim ftqty As Double
		Dim rtqty As Double
		Dim tqty As Double
		Dim cumtqty As Double
		Dim wsttrans As String
		Dim ws As String
		Dim I As Integer
		Dim ntqty As Double
		Dim qty As Double
		Dim sz As Integer
		Dim ttqc As Integer
		Dim ftqc As Integer
		Dim rtqc As Integer
		Dim tqc As Integer
		ttqty = 0
		ftqty = 0
		rtqty = 0
		tqty = 0
		cumtqty = 0
		ttqc = 0
		ftqc = 0
		rtqc = 0
		tqc = 0
		' The upper bound is the last item index, so an empty QtyListBox gives -1 and the loop
		' body never runs, leaving every total at 0.
		sz = Val(QtyListBox.Items.Count - 1)
		
		For I = 0 To sz
			qty = 0
			ttqty = ttqty + Val(QtyListBox.List(I))
			ftqty = ftqty + Val(FreeListBox.List(I))
			rtqty = rtqty + Val(RplListBox.List(I))
			ntqty = Val(QtyListBox.List(I)) + Val(FreeListBox.List(I)) + Val(RplListBox.List(I))
			' tqty is recomputed from the running category sums on each pass rather than added to,
			' so after the last row it holds the grand total of all three lists.
			tqty = ttqty + ftqty + rtqty
			
			cumtqty = cumtqty + tqty
		Next 
		'RETURN TOTAL QTY FOR CREDIT NOTES 14-05-98
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 0 Then
			' P_QtyType sets the label's detail: above 0 shows Q, above 1 adds F and T_Qty, and
			' above 2 adds R. For example, with 10, 2 and 1 and P_QtyType 2 the text is "Q :10 F
			' :2 T_Qty:13", so T_Qty still counts the hidden R figure.
			If Int(ttqty) <> ttqty Then
				ws = "Q :" & Format(LTrim(Str(ttqty)), "####0.0##")
			Else
				' Whole numbers skip the decimal format. Str adds a leading space for positive
				' values, and LTrim removes it so the label reads "Q :12".
				ws = "Q :" & LTrim(Str(ttqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 1 Then
			If Int(ftqty) <> ftqty Then
				ws = ws & " F :" & Format(LTrim(Str(ftqty)), "####0.0##")
			Else
				ws = ws & " F :" & LTrim(Str(ftqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 2 Then
			If Int(rtqty) <> rtqty Then
				ws = ws & " R :" & Format(LTrim(Str(rtqty)), "#####0.0##")
			Else
				ws = ws & " R :" & LTrim(Str(rtqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 1 Then
			If Int(tqty) <> tqty Then
				ws = ws & " T_Qty:" & Format(LTrim(Str(tqty)), "####0.0##")
			Else
				ws = ws & " T_Qty:" & LTrim(Str(tqty))
			End If
		End If
		' wsttrans is always empty at this point, so the branch below always writes ws alone to
		' the label.
		wsttrans = ""
		
		If wsttrans <> "" Then
			'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyLabel. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TotalQtyLabel.Text = ws & Chr(13) & wsttrans
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyLabel. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TotalQtyLabel.Text = ws
		End If
		'''ADDED 14-05-98 FOR USE IN CREDIT NOTE FROM INVOICE
		'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyCalList. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		TotalQtyCalList = tqty
	End Function
	
	''' <summary>
	''' Grid version of the totals routine. Columns 4, 5 and 6 hold quantity, free and replacement,
	''' and column 23 holds the product number used for the case lookup. When showCase is positive,
	''' it also adds a case count line to the label.
	''' </summary>
	Function TotalQtyCalList_Grid(ByRef P_QtyType As Object, Optional ByRef TotalQtyLabel As Object = Nothing, Optional ByRef Tgt_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing, Optional ByRef showCase As Object = Nothing) As Object
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		
		On Error Resume Next
		Dim ttqty As Double
		Dim ftqty As Double
		Dim rtqty As Double
		Dim tqty As Double
		Dim cumtqty As Double
		Dim wsttrans As String
		Dim ws As String
		Dim I As Integer
		Dim ntqty As Double
		Dim qty As Double
		Dim sz As Integer
		Dim ttqc As Integer
		Dim ftqc As Integer
		Dim rtqc As Integer
		Dim tqc As Integer
		Dim pno As Integer
		Dim rsPack As Recordset
		Dim cWhere As String
		Dim ncase As Double
		Dim qCases As Double
		Dim fCases As Double
		Dim tCases As Double
		Dim wTcases As String
		Dim rCases As String
		Dim noofcase As Short
		Dim csStr As String
		cWhere = String.Empty
		wTcases = String.Empty
		tCases = 0
		fCases = 0
		qCases = 0
		ntqty = 0
		tqty = 0
		cumtqty = 0
		ttqc = 0
		ftqc = 0
		rtqc = 0
		tqc = 0
		ttqty = 0
		ftqty = 0
		rtqty = 0
		' Every row from index 0 to Rows-1 is read, so a row whose columns hold no number adds 0
		' through Val.
		sz = Val(Tgt_ListGrid.Rows - 1)
		
		For I = 0 To sz
			qty = 0
			' The case conversion runs only when showCase is positive. It opens one product query
			' per row against the shared db database.
			If showCase > 0 Then
				pno = Val(Tgt_ListGrid.TextMatrix(I, 23))
				cWhere = "select noofcase from product where pno1 =" & Val(pno)
				
				rsPack = db.OpenRecordset(cWhere, RecordsetTypeEnum.dbOpenDynaset)
				' The record count is used only as a flag that the product exists. The next
				' assignment replaces it with the product's noofcase value, and a null value
				' becomes 0.
				noofcase = rsPack.RecordCount
				If noofcase > 0 Then
					'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
					noofcase = IIf(IsDBNull(rsPack.Fields("noofcase").Value), 0, rsPack.Fields("noofcase").Value)
					'    CONVERT THE QTIES INTO CASE AND TOTAL QTY OF CASE
					Dim QtyArray() As String
					' The row's combined quantity goes to asConvertQtyToCases with the pack size.
					' The result is either a plain case count or a "cases-remainder" string.
					csStr = asConvertQtyToCases(0, Val(Tgt_ListGrid.TextMatrix(I, 4)) + Val(Tgt_ListGrid.TextMatrix(I, 5)) + Val(Tgt_ListGrid.TextMatrix(I, 6)), noofcase)
					' A result such as "3-4" splits into 3 cases and 4 loose units. A result
					' without a dash counts as cases with no remainder.
					If csStr.Contains("-") Then
						QtyArray = Split(csStr, "-")
						qCases = QtyArray(0)
						fCases = QtyArray(1)
					Else
						qCases = csStr
						fCases = 0
					End If
					' In this routine tqty holds the loose-unit remainder, not the quantity total.
					' It is only added to when the case conversion runs.
					tCases = tCases + qCases
					tqty = tqty + fCases
				End If
			End If
			ttqty = ttqty + Val(Tgt_ListGrid.TextMatrix(I, 4))
			ftqty = ftqty + Val(Tgt_ListGrid.TextMatrix(I, 5))
			rtqty = rtqty + Val(Tgt_ListGrid.TextMatrix(I, 6))
			' ntqty is rebuilt from the running sums on each row, so after the loop it is the
			' grand total that the function returns.
			ntqty = ttqty + ftqty + rtqty
			
			cumtqty = cumtqty + (ttqty + ftqty + rtqty)
		Next 
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 0 Then
			If Int(ttqty) <> ttqty Then
				ws = "Q :" & Format(Val(ttqty), "####0.0##")
			Else
				' Str(Val(...)) is not trimmed here, so whole values keep Str's leading space, as
				' in "Q : 12".
				ws = "Q :" & Str(Val(ttqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 1 Then
			If Int(ftqty) <> ftqty Then
				ws = ws & " F :" & Format(Val(ftqty), "####0.0##")
			Else
				ws = ws & " F :" & Str(Val(ftqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 2 Then
			If Int(rtqty) <> rtqty Then
				ws = ws & " R :" & Format(Val(rtqty), "#####0.0##")
			Else
				ws = ws & " R :" & Str(Val(rtqty))
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object P_QtyType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If P_QtyType > 1 Then
			' T_Qty uses ntqty, the sum of Q, F and R, and is shown whenever P_QtyType is above 1.
			If Int(ntqty) <> ntqty Then
				ws = ws & " T_Qty:" & Format(Val(ntqty), "####0.0##")
			Else
				ws = ws & " T_Qty:" & Str(Val(ntqty))
			End If
		End If
		' The case line is always appended on a new line, even when showCase is off. For example,
		' 5 cases with 4 loose units gives " T_Case : 5-4", and without a remainder only " T_Case
		' : 5" is shown.
		If tqty > 0 Then
			ws = ws & vbCr & " T_Case : " & Str(tCases).Trim & "-" & Str(tqty).Trim
		Else
			ws = ws & vbCr & " T_Case : " & Str(tCases).Trim
		End If
		wsttrans = ""
		
		If wsttrans <> "" Then
			'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyLabel. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TotalQtyLabel.Text = ws & Chr(13) & wsttrans
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyLabel. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TotalQtyLabel.Text = ws
		End If
		'''ADDED 14-05-98 FOR USE IN CREDIT NOTE FROM INVOICE
		'UPGRADE_WARNING: Couldn't resolve default property of object TotalQtyCalList_Grid. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		TotalQtyCalList_Grid = ntqty
	End Function
	
	
	Function CheckForCompany() As Object
		'=========================================================================
		'     PURPOSE : SELECT THE COMPANY --------
		
		'     PMSWIN
		'     ------
		'     Master.mdb  (Master File )
		'     --------------------------------------------------------
		'     Master.mdb                    Local Files Contains
		'     ----------                    ----------------------
		'     +-- PMS 1998   --- GCp1  (1998 ) --- Sp20001
		'     ||               --- GCp2  (1999)  --- Sp20002
		'     ||
		'     +-- PMS 1999   --- GCp1  (1999)  --- Sp19991
		'     ||               --- GCp2 (2000) -- Sp19992
		'
		'     ||
		'     +-- PMS 2000
		'==========================================================================
		On Error Resume Next
		
		' The application directory is the default data folder. It is used unless local.accdb
		' points somewhere else.
		WArea = My.Application.Info.DirectoryPath
		
		'Moving the physical location of Master files from Documents to the ProgramFile.
		Dim WorkDB As Database
		Dim WorkTable As Recordset
		' When local.accdb exists beside the program, the first LocalInfo row's FilePath, if not
		' empty, replaces WArea and sets RunFromNode to True. In that case pms.accdb is opened
		' from that path.
		If Dir(My.Application.Info.DirectoryPath & "\Local.accdb") = "" Then
		Else
			WorkDB = DAODBEngine_definst.Workspaces(0).OpenDatabase(My.Application.Info.DirectoryPath & "\local.accdb", False, False)
			
			WorkTable = WorkDB.OpenRecordset("LocalInfo", RecordsetTypeEnum.dbOpenTable)
			If WorkTable.RecordCount > 0 Then
				WorkTable.MoveFirst()
				If WorkTable.Fields("FilePath").Value <> "" Then
					WArea = WorkTable.Fields("filepath").Value
					RunFromNode = True
				End If
			End If
		End If
		
		' MasterFile is shared state, and the path built below joins WArea, MasterFile and the
		' .accdb extension.
		MasterFile = "pms"
		
		Dim PmswinDB As Database
		Dim PmswinTable As Recordset
		Dim PmswinCnt As Integer
		
		' Opens the master database with the password held in D_pwd. If the open fails, the error
		' is skipped and the following recordset calls also fail without stopping the routine.
		PmswinDB = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\" & MasterFile & ".accdb", False, False, ";pwd=" & D_pwd)
		PmswinTable = PmswinDB.OpenRecordset("master", RecordsetTypeEnum.dbOpenTable)
		
		PmswinCnt = 0
		PmswinCnt = PmswinTable.RecordCount
		
		If PmswinCnt = 0 Then
		End If
		' No value is assigned to the function result, so callers receive Nothing.
		WorkDB = Nothing
		WorkTable = Nothing
		PmswinDB = Nothing
		PmswinTable = Nothing
	End Function
	
	
	''' <summary>
	''' Meant for a key-press handler: a second decimal point is rejected by changing the ByRef key
	''' code to 0. For example, with "12.5" already typed, pressing "." returns 0, while any other
	''' key code is returned unchanged.
	''' </summary>
	Function ValidateAmount(ByRef orgvalue As String, ByRef keyvalue As Object) As Short
		
		On Error Resume Next
		
		'UPGRADE_WARNING: Couldn't resolve default property of object keyvalue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Chr(keyvalue) = "." Then
			'UPGRADE_WARNING: Couldn't resolve default property of object keyvalue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If InStr(orgvalue, Chr(keyvalue)) > 0 Then
				'UPGRADE_WARNING: Couldn't resolve default property of object keyvalue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				keyvalue = 0
			End If
			
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object keyvalue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ValidateAmount = CShort(keyvalue)
		
	End Function
	''' <summary>
	''' Returns the P_Intfield value of the first row in P_Tblname where P_Strfield equals
	''' P_Intvalue. If no row matches, no value is assigned and the result is Nothing.
	''' </summary>
	Function ReturnPCodeFromProduct(ByRef P_Strfield As String, ByRef P_Intfield As String, ByRef P_Intvalue As String, ByRef P_Tblname As String, ByRef P_Cnn As ADODB.Connection) As Object
		On Error Resume Next
		Dim [cStr] As String
		Dim cnt As Integer
		Dim rs As New ADODB.Recordset
		
		[cStr] = String.Empty
		' Single quotes in the value are doubled so the value stays inside the SQL string literal.
		' The field and table names are inserted exactly as given.
		[cStr] = "Select " & P_Intfield & " from " & P_Tblname & " Where  " & P_Strfield & "  = '" & Replace(P_Intvalue, "'", "''") & "' "
		
		' Cursor type 3 is ADO's static cursor, which supplies the RecordCount checked next.
		rs.Open([cStr], P_Cnn, 3)
		cnt = rs.RecordCount
		
		If cnt > 0 Then
			ReturnPCodeFromProduct = rs.Fields(0).Value
		End If
		If rs Is Nothing = False Then
			rs.Close()
		End If
		[cStr] = vbNullString
		rs = Nothing
	End Function
	''' <summary>
	''' Sets Visible to Ch on each ToolStripMenuItem found directly in the form's Controls
	''' collection. The result is 1 or 0 matching Ch once a match is seen, and stays unset when
	''' nothing matches.
	''' </summary>
	Function jk_HideandShowMenue(ByVal mdi As System.Windows.Forms.Form, ByVal Ch As Boolean)
        On Error Resume Next
        Dim MenuItem As System.Windows.Forms.ToolStripMenuItem
        Dim objControls1 As Object
        'UPGRADE_WARNING: Couldn't resolve default property of object mdi.Controls. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        For Each objControls1 In mdi.Controls
            If TypeOf objControls1 Is System.Windows.Forms.ToolStripMenuItem Then
                MenuItem = objControls1
                MenuItem.Visible = Ch
                If Ch Then
                    jk_HideandShowMenue = 1
                Else
                    jk_HideandShowMenue = 0
                End If
            End If
        Next

        MenuItem = Nothing
        objControls1 = Nothing
    End Function
    ''' <summary>
    ''' Builds the text path of a Windows menu, such as "File &gt;&gt; Open", by reading the item at
    ''' position Ind and following its submenu recursively. TXT and Ind are ByRef, so the caller's
    ''' variables are changed.
    ''' </summary>
    Public Sub as_GetMenuInfo(ByRef hMenu As Object, ByRef TXT As String, ByRef Ind As Integer, Optional ByRef MenuSeparator As String = " >> ")
        On Error Resume Next

        Dim incInd As Integer
        incInd = Ind

        Dim MenuCount As Short
        Dim J As Short
        Dim SUBMenu As Integer
        Dim strLength As Integer
        Dim MenuText As String

        MenuCount = GetMenuItemCount(hMenu)

        ' The loop runs exactly once, for the single position Ind.
        For J = Ind To Ind
            SUBMenu = GetSubMenu(hMenu, J)

            ' A 256-character buffer is filled by GetMenuString, which reads by position because
            ' of MF_BYPOSITION. The returned length trims off the unused padding.
            MenuText = Space(256)
            strLength = GetMenuString(hMenu, J, MenuText, Len(MenuText), MF_BYPOSITION)
            MenuText = Microsoft.VisualBasic.Left(MenuText, strLength)

            ' Empty text ends the recursion. This happens when the previous item had no submenu,
            ' or when the position has no item.
            If MenuText = "" Then Exit Sub

            If TXT = "" Then
                TXT = MenuText
            Else
                TXT = TXT & MenuSeparator & MenuText
            End If

            ' After the first level, each deeper call reads position 0 of its submenu. For
            ' example, Ind 2 on "Edit", whose first subitem is "Copy", gives "Edit >> Copy".
            If incInd > 0 Then Ind = 0

            ' The separator is not passed on, so deeper levels use the default " >> ".
            as_GetMenuInfo(SUBMenu, TXT, Ind)
        Next J
        MenuText = vbNullString
    End Sub

#Region "function show invooices "
    ''' <summary>
    ''' Counts documents dated on or after FromDate, either for one document type or across all of
    ''' them. It uses its own connection, opened with the connection string of pms.G_Con.
    ''' </summary>
    Function asGetInvoiceCount(ByRef FromDate As Date, Optional ByRef InvoiceType As enmInvTypeForCount260213 = enmInvTypeForCount260213.enmAll) As Integer
        On Error Resume Next
        Dim strsql As String
        Dim rs260213 As ADODB.Recordset
        Dim con260213 As New ADODB.Connection
        Dim retTotInv As Integer
        Dim totInv As Integer

        strsql = String.Empty
        rs260213 = New ADODB.Recordset
        con260213.ConnectionString = pms.G_Con.ConnectionString
        con260213.Open()
        totInv = 0
        If InvoiceType = enmInvTypeForCount260213.enmAll Then
            ' The all-types query adds up the counts from eight tables through a derived table.
            ' Dates are written as Access #MM/dd/yyyy# literals, so 5 March is written with the
            ' month first, as #03/05/…#.
            strsql = "Select sum(tot) as totInv from (Select count(invno) " & _
            "as tot from sale where invdate>=#" & Format(FromDate, "MM/dd/yyyy") & _
            "# union Select count(invno) as tot from transferout where invdate>=#" & _
            Format(FromDate, "MM/dd/yyyy") & "# union Select count(invno) as tot from pack where invdate>=#" & _
            Format(FromDate, "MM/dd/yyyy") & "# union Select count(sno) as tot from purchase where sdate>=#" & _
            Format(FromDate, "MM/dd/yyyy") & "# union Select count(sno) as tot from transferin where sdate>=#" & _
             Format(FromDate, "MM/dd/yyyy") & "# union Select count(mno) as tot from [money] where mdate>=#" & _
             Format(FromDate, "MM/dd/yyyy") & "# union Select count(mno) as tot from journal where mdate>=#" & _
             Format(FromDate, "MM/dd/yyyy") & "# union Select count(mno) as tot from voucher where mdate>=#" & _
             Format(FromDate, "MM/dd/yyyy") & "#)"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmSale Then
            strsql = "Select count(invno) as totInv from sale where invdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmTout Then
            strsql = "Select count(invno) as totInv from transferout where invdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmPack Then
            strsql = "Select count(invno) as totInv from pack where invdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmPur Then
            strsql = "Select count(sno) as totInv from purchase where sdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmTin Then
            strsql = "Select count(sno) as totInv from transferin where sdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmMoney Then
            strsql = "Select count(mno) as totInv from [money] where mdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmJournal Then
            strsql = "Select count(mno) as totInv from journal where mdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        ElseIf InvoiceType = enmInvTypeForCount260213.enmVoucher Then
            strsql = "Select count(mno) as totInv from voucher where mdate>=#" & Format(FromDate, "MM/dd/yyyy") & "#"
        End If
        ' Cursor type 3 is static, so RecordCount is available. If the query fails or returns no
        ' row, totInv stays 0 and 0 is returned.
        rs260213.Open(strsql, con260213, 3)
        If rs260213.RecordCount > 0 Then
            If Not IsDBNull(rs260213.Fields("totInv").Value) Then
                totInv = rs260213.Fields("totInv").Value
            Else
                totInv = ""
            End If
        End If
        If rs260213 Is Nothing = False Then
            rs260213.Close()
        End If
        con260213.Close()
        asGetInvoiceCount = totInv
        strsql = vbNullString
        rs260213 = Nothing
        con260213 = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the invmaxno rows for one invoice type. Each series gets its highest csno and its
    ''' latest invdate, and the two maximums are taken independently.
    ''' </summary>
    Sub asPrepairInvMaxNoTable(Optional ByRef asInvType As String = "SALE")
        On Error Resume Next

        Dim strsql As String
        Dim tblName As String

        strsql = String.Empty
        tblName = String.Empty
        tblName = "sale"
        ' Only "TOUT" reads transferout. "SALE" and any other value read the sale table, while the
        ' given type text is still stored as itype.
        If asInvType = "SALE" Then
            tblName = "sale"
        ElseIf asInvType = "TOUT" Then
            tblName = "transferout"
        End If

        ' The old rows for this type are deleted first, so after the insert below each series
        ' appears once for this type.
        strsql = "Delete * from invmaxno where itype='" + Replace(asInvType, "'", "''") + "'"
        pms.G_Con.Execute(strsql)
        strsql = "insert into invmaxno select '" + Replace(asInvType, "'", "''") + "' AS itype, seriesname as SeriesN,max(csno) as sno, max(invdate) as maxinvdate " & _
                    " from " + tblName + " " & _
                    " group by seriesname"
        pms.G_Con.Execute(strsql)

        strsql = vbNullString
        tblName = vbNullString
    End Sub
#End Region
End Module
