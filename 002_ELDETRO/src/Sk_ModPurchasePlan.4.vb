' Three form helpers for a purchase-plan screen, which share the caller's form and the global
' connection G_Con. One loads every named purchase-plan row into a six-column grid, labels it and
' shows the frame that holds it. The other two check input for rate-type and rate-calculation
' fields. The rate-type check expands an accepted prefix to its full name, and the key filter lets
' through only a few keystrokes. No state is kept between calls, so they can run in any order.
Option Strict Off
Option Explicit On
Partial Module Sk_ModPurchasePlan
    ''' <summary>
    ''' Each runtime error skips the failing statement and carries on. If the query fails, the grid
    ''' is left cleared at two rows and six columns but still gets its captions, layout and focus.
    ''' </summary>
    Public Sub Sk_ShowPrevPurchasePlan(ByRef Mform As Object)
        On Error GoTo ErrorGoTo
        Dim I As Integer
        Dim StrQuery As String = String.Empty
        Dim RsPurPlan As ADODB.Recordset
        Mform.Label12.Text = ""
        Mform.MSHFlexGrid3.Clear()
        Mform.MSHFlexGrid3.Rows = 2
        Mform.MSHFlexGrid3.set_Cols(6)
        Mform.MSHFlexGrid3.FixedRows = 1
        Mform.MSHFlexGrid3.FixedCols = 0
        RsPurPlan = New ADODB.Recordset
        ' The selected column order fixes the grid columns: 0 name, 1 calsales, 2 caltrade, 3
        ' calactualpurrate, 4 calInst, 5 calMrp. The captions written below follow this order.
        StrQuery = "SELECT purchaseplan.name, purchaseplan.calsales, purchaseplan.caltrade, purchaseplan.calactualpurrate, purchaseplan.calInst,purchaseplan.calMrp FROM purchaseplan Where Purchaseplan.name is not null Order By Purchaseplan.name"
        RsPurPlan.Open(StrQuery, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        I = RsPurPlan.RecordCount
        ' The recordset is bound only when it holds rows. With no rows the cleared two-row grid
        ' stays as it is.
        If I > 0 Then Mform.MSHFlexGrid3.Recordset = RsPurPlan
        If RsPurPlan IsNot Nothing Then
            RsPurPlan.Close()
        End If
        ' Captions, widths and alignments are set after binding, so the captions written here are
        ' the ones that remain in row 0. Alignment 7 puts the numeric cells at right-center, and 1
        ' puts the name column and the header cells at left-center.
        Mform.MSHFlexGrid3.set_TextMatrix(0, 0, "Name")
        Mform.MSHFlexGrid3.set_ColWidth(3, 1000)
        Mform.MSHFlexGrid3.set_ColAlignment(3, 7)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(3, 1)
        Mform.MSHFlexGrid3.set_TextMatrix(0, 4, "INST CAL")
        Mform.MSHFlexGrid3.set_ColWidth(0, 3000)
        Mform.MSHFlexGrid3.set_ColAlignment(0, 1)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(0, 1)
        Mform.MSHFlexGrid3.set_TextMatrix(0, 1, "SALE CAL")
        Mform.MSHFlexGrid3.set_ColWidth(1, 1000)
        Mform.MSHFlexGrid3.set_ColAlignment(1, 7)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(1, 1)
        Mform.MSHFlexGrid3.set_TextMatrix(0, 2, "TRADE CAL")
        Mform.MSHFlexGrid3.set_ColWidth(2, 1000)
        Mform.MSHFlexGrid3.set_ColAlignment(2, 7)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(2, 1)
        Mform.MSHFlexGrid3.set_TextMatrix(0, 3, "PUR CAL")
        Mform.MSHFlexGrid3.set_ColWidth(4, 1000)
        Mform.MSHFlexGrid3.set_ColAlignment(4, 7)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(4, 1)
        Mform.MSHFlexGrid3.set_TextMatrix(0, 5, "MRP CAL")
        Mform.MSHFlexGrid3.set_ColWidth(5, 1000)
        Mform.MSHFlexGrid3.set_ColAlignment(5, 7)
        Mform.MSHFlexGrid3.set_ColAlignmentFixed(5, 1)
        With Mform.Frame10
            .Height = 300
            .Left = 204
            .Top = 0
            .Width = 215
            .Visible = True
        End With
        ' Column 0 is selected and tinted lime before the grid takes focus, which marks the name
        ' column as the starting cell.
        Mform.MSHFlexGrid3.Col = 0
        Mform.MSHFlexGrid3.CellBackColor = Drawing.Color.Lime
        Mform.MSHFlexGrid3.Focus()
        I = 0
        StrQuery = Nothing
        RsPurPlan = Nothing
        Exit Sub
ErrorGoTo:
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True for a blank box or for any listed prefix of a known rate type. A match also
    ''' replaces the box text with the full name. Unmatched text returns False and is left
    ''' unchanged. Comparison is case-sensitive, so "pur" is rejected.
    ''' </summary>
    Public Function Sk_RateTypeValidate(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
        On Error GoTo Err_Renamed
        ' This replaces the GoTo handler above it, so errors simply fall through to the next
        ' statement.
        On Error Resume Next
        Dim StrRateTypeStr As String = String.Empty
        Sk_RateTypeValidate = False
        If P_Nbox.Text.Trim <> "" Then
            StrRateTypeStr = P_Nbox.Text.Trim
            ' Every test below runs independently against the trimmed input, not against the box.
            ' When a prefix fits more than one name, the last test that matches decides the
            ' result. For example, "PURCHASE" ends as PURCHASENET, and "P", "PR" and "PRATE" all
            ' end as PRATE+KOT.
            If StrRateTypeStr = "P" Or StrRateTypeStr = "PU" Or StrRateTypeStr = "PUR" Or StrRateTypeStr = "PURC" Or StrRateTypeStr = "PURCH" Or StrRateTypeStr = "PURCHA" Or StrRateTypeStr = "PURCHAS" Or StrRateTypeStr = "PURCHASE" Or StrRateTypeStr = "PURCHASER" Or StrRateTypeStr = "PURCHASERA" Or StrRateTypeStr = "PURCHASERAT" Or StrRateTypeStr = "PURCHASERATE" Then
                P_Nbox.Text = "PURCHASERATE"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "P" Or StrRateTypeStr = "PU" Or StrRateTypeStr = "PUR" Or StrRateTypeStr = "PURC" Or StrRateTypeStr = "PURCH" Or StrRateTypeStr = "PURCHA" Or StrRateTypeStr = "PURCHAS" Or StrRateTypeStr = "PURCHASE" Or StrRateTypeStr = "PURCHASEN" Or StrRateTypeStr = "PURCHASENE" Or StrRateTypeStr = "PURCHASENET" Then
                P_Nbox.Text = "PURCHASENET"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "T" Or StrRateTypeStr = "TR" Or StrRateTypeStr = "TRA" Or StrRateTypeStr = "TRAD" Or StrRateTypeStr = "TRADE" Or StrRateTypeStr = "TRADER" Or StrRateTypeStr = "TRADERA" Or StrRateTypeStr = "TRADERAT" Or StrRateTypeStr = "TRADERATE" Then
                P_Nbox.Text = "TRADERATE"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "I" Or StrRateTypeStr = "IN" Or StrRateTypeStr = "INS" Or StrRateTypeStr = "INST" Or StrRateTypeStr = "INSTR" Or StrRateTypeStr = "INSTRA" Or StrRateTypeStr = "INSTRAT" Or StrRateTypeStr = "INSTRATE" Then
                P_Nbox.Text = "INSTRATE"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "S" Or StrRateTypeStr = "SA" Or StrRateTypeStr = "SAL" Or StrRateTypeStr = "SALE" Or StrRateTypeStr = "SALER" Or StrRateTypeStr = "SALERA" Or StrRateTypeStr = "SALERAT" Or StrRateTypeStr = "SALERATE" Then
                P_Nbox.Text = "SALERATE"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "P" Or StrRateTypeStr = "PR" Or StrRateTypeStr = "PRA" Or StrRateTypeStr = "PRAT" Or StrRateTypeStr = "PRATE" Or StrRateTypeStr = "PRATE-" Or StrRateTypeStr = "PRATE-D" Or StrRateTypeStr = "PRATE-DI" Or StrRateTypeStr = "PRATE-DIS" Or StrRateTypeStr = "PRATE-DIS-" Or StrRateTypeStr = "PRATE-DIS-S" Or StrRateTypeStr = "PRATE-DIS-SC" Or StrRateTypeStr = "PRATE-DIS-SCH" Or StrRateTypeStr = "PRATE-DIS-SCH-" Or StrRateTypeStr = "PRATE-DIS-SCH-E" Or StrRateTypeStr = "PRATE-DIS-SCH-EX" Or StrRateTypeStr = "PRATE-DIS-SCH-EXD" Or StrRateTypeStr = "PRATE-DIS-SCH-EXDI" Or StrRateTypeStr = "PRATE-DIS-SCH-EXDIS" Then
                P_Nbox.Text = "PRATE-DIS-SCH-EXDIS"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "P" Or StrRateTypeStr = "PR" Or StrRateTypeStr = "PRA" Or StrRateTypeStr = "PRAT" Or StrRateTypeStr = "PRATE" Or StrRateTypeStr = "PRATE+" Or StrRateTypeStr = "PRATE+K" Or StrRateTypeStr = "PRATE+KO" Or StrRateTypeStr = "PRATE+KOT" Then
                P_Nbox.Text = "PRATE+KOT"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "PRATE+KOT+" Or StrRateTypeStr = "PRATE+KOT+P" Or StrRateTypeStr = "PRATE+KOT+PM" Or StrRateTypeStr = "PRATE+KOT+PMA" Or StrRateTypeStr = "PRATE+KOT+PMAR" Then
                P_Nbox.Text = "PRATE+KOT+PMAR"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "PRATE+P" Or StrRateTypeStr = "PRATE+PM" Or StrRateTypeStr = "PRATE+PMA" Or StrRateTypeStr = "PRATE+PMAR" Then
                P_Nbox.Text = "PRATE+PMAR"
                Sk_RateTypeValidate = True
            End If
            If StrRateTypeStr = "M" Or StrRateTypeStr = "MR" Or StrRateTypeStr = "MRP" Then
                P_Nbox.Text = "MRP"
                Sk_RateTypeValidate = True
            End If
        Else
            ' An empty or all-space box counts as valid and keeps its text.
            Sk_RateTypeValidate = True
        End If
        StrRateTypeStr = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Acts as a keypress filter. It passes only '+', '-', Backspace (8) and Enter (13), and turns
    ''' every other key, digits included, into 0. The value is passed ByRef, so the caller's
    ''' variable is zeroed as well as returned.
    ''' </summary>
    Public Function KeyValidatePurPlanRatecal(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim StrValidatekey As String = String.Empty
        StrValidatekey = "+-" & Chr(8) & Chr(13)
        ' InStr returns 0 when the character is missing. For example, key 65 ("A") is not found,
        ' so it becomes 0.
        If InStr(StrValidatekey, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        KeyValidatePurPlanRatecal = Intkeyvalue
        StrValidatekey = Nothing
    End Function
End Module
