' Builds and shows a multi-column, multi-select product picker for orders.
' dmGetProductBrowserFields reads a stored comma list of field tokens and turns it into a SQL
' select list plus matching heading, width and alignment strings. It always includes the
' product-number token and reports that token's position. Sk_MultiColMultiSelectionWindowPurOrder
' takes a query and layout strings in that same comma form and fills the grid of the
' SK_FrmMulticolMultiSelection form. It places the form beside the calling control, shows it
' modally and copies the chosen text and quantity back. Both routines run under On Error Resume
' Next, so a failing statement is passed over and the next one runs.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms
Imports ADODB
Imports System.Math
Imports Newtonsoft.Json
Imports dorlelio_Resources.My.Resources
Imports System.Net.Http
Imports System.Data
Imports ELDETRO.GlobalVariableNextGen
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Resources
Imports ELDETRO.Common

Partial Module Sk_ModOrder


    ''' <summary>
    ''' Produces four parallel comma lists from one token list, so the Nth item of the select list,
    ''' headings, widths and alignments all describe the same column.
    ''' </summary>
    Private Sub dmGetProductBrowserFields(ByVal asInvTag As String, ByRef asQueryText As String, ByRef P_H As String, ByRef P_W As String, ByRef P_A As String, ByRef P_codeIndex As Integer)
        ' If the lookup or any step fails, the ByRef outputs keep whatever was assigned before the
        ' failure.
        On Error Resume Next

        Dim lsFieldValueRow As DataRow()
        Dim lsFieldValue, lsFieldValueConvertor, lsFieldValueCopy As Object
        Dim lsFieldValueSplit As String
        Dim IsExists As Boolean = False

        ' The setting row is matched on fieldname1, and only the part of FieldValue3 before the
        ' first "|DORLELIO|" is used, as a comma list such as "asFld1,asFld4".
        lsFieldValueRow = KbModCommonForAll.GetParameter2DataTable("fieldname1 ='" & asInvTag & "'", False, 0, False)
        ' When no setting row exists, the full eight-column layout in the Else branch is used, and
        ' P_codeIndex is left as the caller passed it.
        If lsFieldValueRow.Length > 0 Then
            lsFieldValue = lsFieldValueRow(0)("FieldValue3")
            lsFieldValueConvertor = Split(lsFieldValue, "|DORLELIO|")
            lsFieldValueSplit = lsFieldValueConvertor(0)

            ' The check trims each token and ignores case, so " ASFLD0" also counts as present.
            For Each item In Split(lsFieldValueSplit, ",")
                If String.Equals(item.Trim(), "asFld0", StringComparison.OrdinalIgnoreCase) Then
                    IsExists = True
                    Exit For
                End If
            Next
            ' The product-number column is forced in. For example, "asFld1,asFld4" becomes
            ' "asFld0,asFld1,asFld4".
            If IsExists = False Then
                lsFieldValueSplit = "asFld0," & lsFieldValueSplit
            End If
            asQueryText = lsFieldValueSplit
            lsFieldValueCopy = lsFieldValueSplit

            ' Each output starts as a copy of the same token list and then gets its own
            ' replacements, which keeps the column positions aligned across all four.
            P_H = lsFieldValueSplit
            P_W = lsFieldValueSplit
            P_A = lsFieldValueSplit
            asQueryText = Replace(asQueryText, "asFld0", "product.Pno1")
            asQueryText = Replace(asQueryText, "asFld1", "product.pname")
            ' asFld2 yields an empty QTY column rather than a database field.
            asQueryText = Replace(asQueryText, "asFld2", "'' as QTY")
            asQueryText = Replace(asQueryText, "asFld3", "product.Pno AS PNO")
            ' In the Format pattern, the part after the semicolon applies to negative sums and
            ' shows them inside braces.
            asQueryText = Replace(asQueryText, "asFld4", "Format(Sum(Stock.Quantity),'########0;{########0}') AS [CURR QTY]")
            asQueryText = Replace(asQueryText, "asFld5", "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING")
            asQueryText = Replace(asQueryText, "asFld6", " party.pname AS COMPANY")
            asQueryText = Replace(asQueryText, "asFld7", "product.groupname AS [GROUP]")

            ' Continuing the example, the headings become "P.NO,PRODUCT NAME,CUR QTY", the widths
            ' "1000,3000,1500" and the alignments "1,1,7".
            P_H = Replace(P_H, "asFld0", "P.NO")
            P_H = Replace(P_H, "asFld1", "PRODUCT NAME")
            P_H = Replace(P_H, "asFld2", "QTY")
            P_H = Replace(P_H, "asFld3", "P.CODE")
            P_H = Replace(P_H, "asFld4", "CUR QTY")
            P_H = Replace(P_H, "asFld5", "PACKING")
            P_H = Replace(P_H, "asFld6", "COMPANY")
            P_H = Replace(P_H, "asFld7", "GROUP")

            P_W = Replace(P_W, "asFld0", "1000")
            P_W = Replace(P_W, "asFld1", "3000")
            P_W = Replace(P_W, "asFld2", "1000")
            P_W = Replace(P_W, "asFld3", "1500")
            P_W = Replace(P_W, "asFld4", "1500")
            P_W = Replace(P_W, "asFld5", "1000")
            P_W = Replace(P_W, "asFld6", "3000")
            P_W = Replace(P_W, "asFld7", "2000")

            P_A = Replace(P_A, "asFld0", "1")
            P_A = Replace(P_A, "asFld1", "1")
            P_A = Replace(P_A, "asFld2", "7")
            P_A = Replace(P_A, "asFld3", "1")
            P_A = Replace(P_A, "asFld4", "7")
            P_A = Replace(P_A, "asFld5", "7")
            P_A = Replace(P_A, "asFld6", "1")
            P_A = Replace(P_A, "asFld7", "1")

            Dim lsFieldValueSplit1() As String
            lsFieldValueSplit1 = Split(lsFieldValueSplit, ",")

            ' This is the zero-based position of asFld0 in the final list. It is 0 whenever asFld0
            ' had to be prepended; otherwise it is wherever the setting placed it.
            For P_i As Integer = 0 To lsFieldValueSplit1.Length - 1
                If String.Equals(lsFieldValueSplit1(P_i).Trim(), "asFld0", StringComparison.OrdinalIgnoreCase) Then
                    P_codeIndex = P_i
                    Exit For
                End If
            Next
        Else
            asQueryText = " product.Pno1, product.pname ,'' AS QTY, product.Pno AS PNO,Format(Sum(Stock.Quantity),'########0;{########0}') AS [CURR QTY], Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, party.pname AS COMPANY, product.groupname AS [GROUP] "
            P_H = "P.NO,PRODUCT NAME,QTY,P.CODE,CUR QTY,PACKING,COMPANY,GROUP"
            P_W = "1000,3000,1000,1500,1500,1000,3000,2000"
            P_A = "1,1,7,1,7,7,1,1"
        End If
    End Sub

    ''' <summary>
    ''' The grid layout strings apply from grid column 2 onward, because columns 0 and 1 are
    ''' reserved for the selection mark and a flag.
    ''' </summary>
    Public Function Sk_MultiColMultiSelectionWindowPurOrder(ByRef P_Nbox As Control, ByRef P_Sql As Object, ByRef P_Con As ADODB.Connection, ByRef P_Sbox As Control, Optional ByRef P_Colheading As String = "", Optional ByRef P_ColWidth As String = "", Optional ByRef P_ColAlignment As String = "", Optional ByRef P_FocusCol As Integer = 0, Optional ByRef P_ReturnCol As Integer = 0, Optional ByRef P_MSQL As String = "", Optional ByRef IsOrd As Boolean = False, Optional ByRef Frmname As String = "", Optional ByRef N_QTY As Windows.Forms.TextBox = Nothing) As Object

        On Error Resume Next
        Dim Colitem As Integer
        Dim Colhead() As String
        Dim Colwidth() As String
        Dim ColalignList() As String
        Dim lsTemp1 As Object
        Dim lsTemp2 As Object
        Dim Midx As Object
        Dim Midy As Object
        Dim MLeft As Object
        Dim MTop As Object
        Dim MRight As Object
        Dim MBottom As Object
        Dim lColhead() As String
        Dim ColWidtharr() As String
        Dim ColAlign() As String
        Dim Rs As ADODB.Recordset
        Dim I As Integer

        ' frmMultiSel refers to the same default form instance as SK_FrmMulticolMultiSelection, so
        ' both names set the same controls.
        Dim frmMultiSel As SK_FrmMulticolMultiSelection = SK_FrmMulticolMultiSelection

        ' chkOrd is only ever set here, never cleared, so it keeps any earlier checked state.
        If IsOrd = True Then
            frmMultiSel.chkOrd.Checked = True
        End If

        If Frmname = "DORLELIO_PurOrderForm" Then
            frmMultiSel.lblFrmName.Text = Frmname
        Else
            frmMultiSel.lblFrmName.Text = ""
        End If
        SK_FrmMulticolMultiSelection.Text1.Text = ""
        SK_FrmMulticolMultiSelection.Text2.Text = ""
        SK_FrmMulticolMultiSelection.Label1.Text = P_Nbox.Text
        ' The query, MSQL text, return column and row count are handed to the form by storing them
        ' in its grid Tag and labels.
        SK_FrmMulticolMultiSelection.MSHFlexGrid1.Tag = P_Sql
        Dim P_R As PmsUtl.RECT
        PmsUtl.GetWindowRect(P_Nbox.Handle.ToInt32, P_R)
        SK_FrmMulticolMultiSelection.Label10.Text = ""
        SK_FrmMulticolMultiSelection.Label10.Text = P_MSQL
        ' The control's screen rectangle in pixels is converted to twips. The form opens at the
        ' control's top-left unless that would run off the screen. For example, at 15 twips per
        ' pixel, a control at left 1000px gives 15000; with a 6000-twip form on a 1366px screen
        ' (20490 twips), 21000 overflows, so the form's right edge is aligned to the control's
        ' right edge instead.
        MTop = P_R.Top * VB6.TwipsPerPixelY()
        MLeft = P_R.Left * VB6.TwipsPerPixelX()
        MBottom = P_R.bottom * VB6.TwipsPerPixelX()
        MRight = P_R.Right * VB6.TwipsPerPixelX()
        Midx = SK_FrmMulticolMultiSelection.Width + MLeft
        Midy = SK_FrmMulticolMultiSelection.Height + MTop
        If Midx > VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
            MLeft = MRight - SK_FrmMulticolMultiSelection.Width
        End If
        ' The same test applies vertically: an overflowing form is moved so its bottom meets the
        ' control's bottom.
        If Midy > VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
            MTop = MBottom - SK_FrmMulticolMultiSelection.Height
        End If
        SK_FrmMulticolMultiSelection.Top = MTop
        SK_FrmMulticolMultiSelection.Left = MLeft
        ' These starting sizes are the shape used when the query returns no rows. Binding a
        ' non-empty recordset reshapes the grid.
        frmMultiSel.MSHFlexGrid1.Rows = 2
        frmMultiSel.MSHFlexGrid1.Cols = 10
        frmMultiSel.MSHFlexGrid1.FixedRows = 1
        frmMultiSel.MSHFlexGrid1.FixedCols = 2
        Rs = New ADODB.Recordset
        Rs.Open(P_Sql, P_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified, -1)
        If Not Rs.EOF Then
            ' The grid takes the rows at binding time, so the recordset can be closed straight
            ' after.
            frmMultiSel.MSHFlexGrid1.Recordset = Rs
        End If
        If Not Rs Is Nothing Then
            Rs.Close()
        End If
        ' With flexFillRepeat, the picture, back colour and text below apply to every cell in the
        ' selected range, rows 1 to the last row, first in column 0 and then in column 1.
        frmMultiSel.MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
        frmMultiSel.MSHFlexGrid1.Row = 1
        frmMultiSel.MSHFlexGrid1.Col = 0
        frmMultiSel.MSHFlexGrid1.RowSel = frmMultiSel.MSHFlexGrid1.Rows - 1
        frmMultiSel.MSHFlexGrid1.ColSel = 0
        frmMultiSel.MSHFlexGrid1.CellPicture = frmMultiSel.Image1.Image
        frmMultiSel.MSHFlexGrid1.CellPictureAlignment = 4
        frmMultiSel.MSHFlexGrid1.CellBackColor = frmMultiSel.MSHFlexGrid1.BackColorFixed
        frmMultiSel.MSHFlexGrid1.Row = 1
        frmMultiSel.MSHFlexGrid1.Col = 1
        frmMultiSel.MSHFlexGrid1.RowSel = frmMultiSel.MSHFlexGrid1.Rows - 1
        frmMultiSel.MSHFlexGrid1.ColSel = 1
        ' Every row's column-1 flag starts at 0.
        frmMultiSel.MSHFlexGrid1.Text = 0
        frmMultiSel.MSHFlexGrid1.Row = 1
        frmMultiSel.MSHFlexGrid1.Col = 2
        ' Single fill is restored so that later cell settings touch only one cell.
        frmMultiSel.MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
        frmMultiSel.MSHFlexGrid1.ColWidth(0) = 300
        frmMultiSel.MSHFlexGrid1.ColAlignmentFixed(0) = 4
        frmMultiSel.MSHFlexGrid1.ColAlignment(0) = 1
        ' A width of 1 twip keeps the flag column effectively hidden.
        frmMultiSel.MSHFlexGrid1.ColWidth(1) = 1
        For Colitem = 2 To frmMultiSel.MSHFlexGrid1.Cols - 1
            frmMultiSel.MSHFlexGrid1.ColWidth(Colitem) = 1200
            frmMultiSel.MSHFlexGrid1.ColAlignmentFixed(Colitem) = 1
        Next
        If Not P_Colheading.Trim() = "" Then
            lColhead = Split(P_Colheading, ",")
        End If
        If Not P_ColWidth.Trim() = "" Then
            ColWidtharr = Split(P_ColWidth, ",")
        End If
        If Not P_ColAlignment.Trim() = "" Then
            ColAlign = Split(P_ColAlignment, ",")
        End If
        ' Heading index 0 goes to grid column 2, index 1 to column 3, and so on.
        For Colitem = LBound(lColhead) To UBound(lColhead)
            frmMultiSel.MSHFlexGrid1.TextMatrix(0, Colitem + 2) = lColhead(Colitem)
        Next
        For Colitem = LBound(ColWidtharr) To UBound(ColWidtharr)
            frmMultiSel.MSHFlexGrid1.ColWidth(Colitem + 2) = ColWidtharr(Colitem)
        Next
        For Colitem = LBound(ColAlign) To UBound(ColAlign)
            frmMultiSel.MSHFlexGrid1.ColAlignment(Colitem + 2) = ColAlign(Colitem)
        Next
        frmMultiSel.MSHFlexGrid1.Col = P_FocusCol
        frmMultiSel.Label9.Text = P_ReturnCol
        PmsUtl.SK_Resetgridtext(SK_FrmMulticolMultiSelection.MSHFlexGrid1, SK_FrmMulticolMultiSelection.Label1.Text, 0, 0)
        frmMultiSel.Label8.Text = frmMultiSel.MSHFlexGrid1.Rows - 1
        ' ShowDialog blocks until the form closes; the form's Text1, txtQty and Text2 then hold
        ' its result.
        frmMultiSel.ShowDialog()
        P_Nbox.Text = frmMultiSel.Text1.Text
        ' When N_QTY is omitted it is Nothing, and the error from this line is passed over by On
        ' Error Resume Next.
        N_QTY.Text = frmMultiSel.txtQty.Text
        ' Val of an empty or non-numeric Text2 is 0, which also sends focus to P_Sbox.
        If Val(frmMultiSel.Text2.Text) = 0 Then
            P_Sbox.Focus()
        End If
        ' The form is closed only after its result fields have been read.
        SK_FrmMulticolMultiSelection.Close()
        frmMultiSel = Nothing
        lsTemp1 = Nothing
        lsTemp2 = Nothing
        I = 0
        Colitem = 0
        ColWidtharr = Nothing
        lColhead = Nothing
        ColAlign = Nothing
        Colhead = Nothing
        Colwidth = Nothing
        ColalignList = Nothing
        Midy = Nothing
        Midx = Nothing
        MRight = Nothing
        MBottom = Nothing
        MLeft = Nothing
        MTop = Nothing
        P_R = Nothing
        Rs = Nothing

    End Function

End Module
