Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1

    Inherits System.Windows.Forms.Form
    Public WithEvents SettingMakeDefault As System.Windows.Forms.CheckBox
    Public WithEvents ColReportSavedBox As System.Windows.Forms.CheckedListBox

    Private Sub LCRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCRegisterToolStripMenuItem.Click
        ' Every step below runs under On Error Resume Next, so a failing call or lookup is skipped
        ' and the handler continues.
        On Error Resume Next
        Dim IArrData As Object
        Dim IAvl As Object
        Dim JAvl As Object
        Dim cdt1, cdt2 As Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim ObjSmGstNet As New PmsSmEssNet.PmsSmEssNet
        Dim ObjExtra1 As New Extra1
        Dim ObjExtra1C As New Extra1
        Dim slocalStr() As String
        If NewWinFlag > 0 Then
            ' Both names now point at the same new form. The report fills that fresh instance, and
            ' this form's grid and combos are left as they are.
            ObjExtra1 = ObjExtra1C
            retval2 = ObjSmGstNet.MR_LCRegister_Main(ObjExtra1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            ' Copies the returned two-dimensional array into DispRecord cell by cell, using the
            ' returned array's bounds. Any cell outside DispRecord's bounds is skipped by On Error
            ' Resume Next rather than raising.
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            ObjExtra1C.MSHFlexGrid1.Focus()
        Else
            ' This form is being reused, so the grid is cleared and both combos hidden before the
            ' report is drawn into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = ObjSmGstNet.MR_LCRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            MSHFlexGrid1.Focus()
        End If
        ' Element "1" of the result is both the new display stack depth and the row whose first
        ' cell carries the date-range pointer.
        DispStack = retval2("1")
        Dim sLocalRow As Integer
        sLocalRow = retval2("1")
        ' Element 0 of the returned top row holds "|PMS|"-separated fields. Part 1 is the column
        ' and part 2 the row where the report's date range sits. For "x|PMS|3|PMS|5", the dates
        ' are read from row 5, columns 3 and 4.
        slocalStr = Split(DispRecord(sLocalRow, 0), "|PMS|")
        sLocalRow = Val(slocalStr(2))
        ' Under On Error Resume Next, a failing lookup here is skipped. Each skipped date keeps
        ' the value read from pms at the start, so pms gets back what it already held.
        cdt1 = DispRecord(sLocalRow, slocalStr(1))
        ' With Option Strict Off, the string in part 1 is converted to a number before the
        ' addition, so "3" + 1 gives column 4.
        cdt2 = DispRecord(sLocalRow, slocalStr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)


    End Sub

    Private Sub GPDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim IArrData As Object
        Dim IAvl As Object
        Dim JAvl As Object
        Dim cdt1, cdt2 As Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim ObjSmGstNet As New PmsSmEssNet.PmsSmEssNet
        Dim ObjExtra1 As New Extra1
        Dim ObjExtra1C As New Extra1
        Dim slocalStr() As String
        If NewWinFlag > 0 Then
            ObjExtra1 = ObjExtra1C
            retval2 = ObjSmGstNet.MR_GPDetail_Main(ObjExtra1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            ObjExtra1C.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = ObjSmGstNet.MR_GPDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim sLocalRow As Integer
        sLocalRow = retval2("1")
        slocalStr = Split(DispRecord(sLocalRow, 0), "|PMS|")
        sLocalRow = Val(slocalStr(2))
        cdt1 = DispRecord(sLocalRow, slocalStr(1))
        cdt2 = DispRecord(sLocalRow, slocalStr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)


    End Sub

    Private Sub StockRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim IArrData As Object
        Dim IAvl As Object
        Dim JAvl As Object
        Dim cdt1, cdt2 As Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim ObjSmGstNet As New PmsSmEssNet.PmsSmEssNet
        Dim ObjExtra1 As New Extra1
        Dim ObjExtra1C As New Extra1
        Dim slocalStr() As String
        If NewWinFlag > 0 Then
            ObjExtra1 = ObjExtra1C
            retval2 = ObjSmGstNet.MR_STOCKRegister_Main(ObjExtra1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            ObjExtra1C.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = ObjSmGstNet.MR_STOCKRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim sLocalRow As Integer
        sLocalRow = retval2("1")
        slocalStr = Split(DispRecord(sLocalRow, 0), "|PMS|")
        sLocalRow = Val(slocalStr(2))
        cdt1 = DispRecord(sLocalRow, slocalStr(1))
        cdt2 = DispRecord(sLocalRow, slocalStr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)


    End Sub

    Private Sub GSTIOOnSaleBasisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GSTIOOnSaleBasisToolStripMenuItem.Click
        On Error Resume Next
        Dim IArrData As Object
        Dim IAvl As Object
        Dim JAvl As Object
        Dim cdt1, cdt2 As Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim ObjSmGstNet As New PmsSmEssNet.PmsSmEssNet
        Dim ObjExtra1 As New Extra1
        Dim ObjExtra1C As New Extra1
        Dim slocalStr() As String
        If NewWinFlag > 0 Then
            ObjExtra1 = ObjExtra1C
            retval2 = ObjSmGstNet.MR_GstInputOutput_Main(ObjExtra1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            ObjExtra1C.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = ObjSmGstNet.MR_GstInputOutput_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim sLocalRow As Integer
        sLocalRow = retval2("1")
        slocalStr = Split(DispRecord(sLocalRow, 0), "|PMS|")
        sLocalRow = Val(slocalStr(2))
        cdt1 = DispRecord(sLocalRow, slocalStr(1))
        cdt2 = DispRecord(sLocalRow, slocalStr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)


    End Sub

    Private Sub DayWiseStockReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DayWiseStockReportToolStripMenuItem.Click
        On Error Resume Next
        Dim IArrData As Object
        Dim IAvl As Object
        Dim JAvl As Object
        Dim cdt1, cdt2 As Date

        cdt1 = pms.cdt1
        cdt2 = pms.cdt2


        Dim ObjSmGstNet As New PmsSmEssNet.PmsSmEssNet
        Dim ObjExtra1 As New Extra1
        Dim ObjExtra1C As New Extra1
        Dim slocalStr() As String
        If NewWinFlag > 0 Then
            ObjExtra1 = ObjExtra1C
            retval2 = ObjSmGstNet.MR_ProductWiseStock_Main(ObjExtra1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            ObjExtra1C.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = ObjSmGstNet.MR_ProductWiseStock_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            IArrData = retval2("2")
            For IAvl = LBound(IArrData) To UBound(IArrData)
                For JAvl = LBound(IArrData, 2) To UBound(IArrData, 2)
                    DispRecord(IAvl, JAvl) = IArrData(IAvl, JAvl)
                Next JAvl
            Next IAvl
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim sLocalRow As Integer
        sLocalRow = retval2("1")
        slocalStr = Split(DispRecord(sLocalRow, 0), "|PMS|")
        sLocalRow = Val(slocalStr(2))
        cdt1 = DispRecord(sLocalRow, slocalStr(1))
        cdt2 = DispRecord(sLocalRow, slocalStr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)


    End Sub

    Private Sub ColReportSavedBox_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ColReportSavedBox.ItemCheck
        'if state unchecked then disable somesetting check box
        If e.NewValue = CheckState.Checked Then
            SettingMakeDefault.Enabled = True
        Else
            SettingMakeDefault.Enabled = False
        End If
        If e.NewValue = CheckState.Checked Then
            ' The saved layout is looked up by the form caption. The flag passed is 1 when the
            ' item becomes checked and 0 otherwise.
            JK_GetReportDefColPosCustomize(Me.Text, MSHFlexGrid1, G_Con, 1, "")
        Else
            JK_GetReportDefColPosCustomize(Me.Text, MSHFlexGrid1, G_Con, 0, "")
        End If
    End Sub

    Private Sub SettingMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim savesettingWhenExitForm As Boolean = False
        Dim Chk As Integer = 0
        ' While the layout is the default, the saved-layout list is locked so it cannot be
        ' unchecked underneath it.
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            savesettingWhenExitForm = True
            ColReportSavedBox.Enabled = False
        Else
            savesettingWhenExitForm = False
            ColReportSavedBox.Enabled = True
        End If
        Dim Recdefault As New Recordset
        ' The caption is trimmed and its single quotes doubled so it forms a valid SQL string
        ' literal. A static cursor is used so RecordCount returns the real number of matching
        ' rows.
        Recdefault.Open("Select Defaultapply From Report Where reportname = '" & Replace(LTrim(RTrim(Me.Text.Trim)), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        Chk = Recdefault.RecordCount
        ' When no Report row matches the caption, nothing is written, and the default setting
        ' lives only in the checkbox. If several rows match, only the current one is changed.
        If Chk > 0 Then
            Recdefault.Fields("Defaultapply").Value = savesettingWhenExitForm
        End If
        If Chk > 0 Then Recdefault.UpdateBatch(AffectEnum.adAffectCurrent)
        If Chk > 0 Then Recdefault.UpdateBatch(AffectEnum.adAffectCurrent)
        Recdefault.Close()

    End Sub

End Class
