' Reads a purchase plan row by name through the shared ADO connection G_Con and returns its
' net-rate or KOT value. It also expands an abbreviated column name typed in a text box to its
' full name, and moves entries between that text box and a list box. Each database function builds
' its query, opens a static recordset, reads only the first matching row and then closes it.
' Errors jump to a label that resumes at the statement after the one that failed, so the cleanup
' steps still run.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports ELDETRO.SK_G_Mod_Globalfunction
Partial Module Sk_ModPurchasePlan


    ''' <summary>
    ''' Returns calactualpurrate from the plan row converted to Integer. When no row matches,
    ''' nothing is assigned and the default 0 comes back.
    ''' </summary>
    Public Function Sk_PurNetAsPurPlan(ByRef P_Plan As Object) As Integer
        On Error GoTo Errs
        Dim cnt As Integer
        Dim Sql As String = String.Empty
        Dim Myrs As New Recordset
        ' Both the stored name and the argument are trimmed before comparing, and single quotes
        ' are doubled, so a plan named A'B is sent as 'A''B'.
        Sql = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & P_Plan.ToString.Trim.Replace("'", "''") & "'"
        ' A static cursor is used because ADO reports a real RecordCount for it, which the next
        ' step needs. A forward-only cursor would report -1.
        Myrs.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cnt = Myrs.RecordCount()
        If cnt > 0 Then
            If IsDBNull(Myrs.Fields("calactualpurrate").Value) Then
                Sk_PurNetAsPurPlan = ""
            Else
                If Not Myrs.Fields("calactualpurrate").Value = "" Then
                    Sk_PurNetAsPurPlan = Myrs.Fields("calactualpurrate").Value
                Else
                    Sk_PurNetAsPurPlan = ""
                End If
            End If
        End If
        If Not Myrs Is Nothing Then
            Myrs.Close()
        End If
        cnt = 0
        Myrs = Nothing
        Sql = Nothing
        Exit Function
' Resume Next continues at the statement after the one that failed, so a bad value or a failed
' Open never stops the function before cleanup.
Errs:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns 0 when no row matches, "" when KOT is null or empty, and otherwise the KOT value as
    ''' formatted text.
    ''' </summary>
    Public Function Sk_PurPlanKOT(ByRef P_Plan As Object) As Object
        On Error GoTo Errs
        Dim cnt As Integer

        Dim Sql As String = String.Empty
        Dim Myrs As New Recordset
        Sk_PurPlanKOT = 0
        Sql = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & P_Plan.ToString.Trim.Replace("'", "''") & "'"
        Myrs.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Sql = Nothing
        cnt = Myrs.RecordCount()
        If cnt > 0 Then
            If IsDBNull(Myrs.Fields("KOT").Value) Then
                Sk_PurPlanKOT = ""
            Else
                If Not Myrs.Fields("KOT").Value = "" Then
                    ' Val parses the leading number and the mask keeps at least two and at most
                    ' six decimals, so "12.5" becomes "12.50" and "3.1234567" becomes "3.123457".
                    Sk_PurPlanKOT = Format(Val(Myrs.Fields("KOT").Value.ToString), "########0.00####")
                Else
                    Sk_PurPlanKOT = ""
                End If
            End If
        End If
        Myrs.Close()
        If Not Myrs Is Nothing Then
            Myrs.Close()
        End If
        cnt = 0
        Myrs = Nothing
        Sql = Nothing
        Exit Function
Errs:
        Resume Next
    End Function
    ''' <summary>
    ''' Expands a trimmed, upper-cased prefix of a known column name to the full name in the box and
    ''' returns True. Unknown text returns False and leaves the box as typed.
    ''' </summary>
    Public Function Sk_PurItemValidate(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
        On Error GoTo Errs
        Dim Temp As String = String.Empty
        Sk_PurItemValidate = False
        If P_Nbox.Text.Trim <> "" Then
            Temp = P_Nbox.Text.Trim.ToUpper
            If Temp = "BATCH NO" Or Temp = "BATCH N" Or Temp = "BATCH" Or Temp = "BATC" Or Temp = "BAT" Or Temp = "BA" Or Temp = "B" Then P_Nbox.Text = "BATCH NO" : Sk_PurItemValidate = True
            If Temp = "MRP" Or Temp = "MR" Or Temp = "M" Then P_Nbox.Text = "MRP" : Sk_PurItemValidate = True
            If Temp = "PURCHASE RATE" Or Temp = "PURCHASE RAT" Or Temp = "PURCHASE RA" Or Temp = "PURCHASE R" Or Temp = "PURCHASE" Or Temp = "PURCHAS" Or Temp = "PURCHA" Or Temp = "PURCH" Or Temp = "PURC" Or Temp = "PUR" Or Temp = "PU" Or Temp = "P" Then P_Nbox.Text = "PURCHASE RATE" : Sk_PurItemValidate = True
            If Temp = "QUANTITY" Or Temp = "QUANTIT" Or Temp = "QUANTI" Or Temp = "QUANT" Or Temp = "QUAN" Or Temp = "QUA" Or Temp = "QU" Or Temp = "Q" Then P_Nbox.Text = "QUANTITY" : Sk_PurItemValidate = True
            ' Every If is tested in turn against the same Temp, so the last match wins. "F"
            ' becomes FREE, then FALSE SCHEME, and ends as FEXCISE. Likewise "E" ends as EXCISE,
            ' "T" as TRADERATE and "S" as SDIS.
            If Temp = "FREE" Or Temp = "FRE" Or Temp = "FR" Or Temp = "F" Then P_Nbox.Text = "FREE" : Sk_PurItemValidate = True
            If Temp = "DISCOUNTPER" Or Temp = "DISCOUNTPE" Or Temp = "DISCOUNTP" Or Temp = "DISCOUNT" Or Temp = "DISCOUN" Or Temp = "DISCOU" Or Temp = "DISCO" Or Temp = "DISC" Or Temp = "DIS" Or Temp = "DI" Or Temp = "D" Then P_Nbox.Text = "DISCOUNTPER" : Sk_PurItemValidate = True
            If Temp = "DISCOUNT2" Then P_Nbox.Text = "DISCOUNT2" : Sk_PurItemValidate = True
            If Temp = "EXP DATE" Or Temp = "EXP DAT" Or Temp = "EXP DA" Or Temp = "EXP D" Or Temp = "EXP" Or Temp = "EX" Or Temp = "E" Then P_Nbox.Text = "EXP DATE" : Sk_PurItemValidate = True
            If Temp = "TAXPLAN" Or Temp = "TAXPLA" Or Temp = "TAXPL" Or Temp = "TAXP" Or Temp = "TAX" Or Temp = "TA" Or Temp = "T" Then P_Nbox.Text = "TAXPLAN" : Sk_PurItemValidate = True
            If Temp = "CSTSUFF" Or Temp = "CSTSUF" Or Temp = "CSTSU" Or Temp = "CSTS" Or Temp = "CST" Or Temp = "CS" Or Temp = "C" Then P_Nbox.Text = "CSTSUFF" : Sk_PurItemValidate = True
            If Temp = "INSTRATE" Or Temp = "INSTRAT" Or Temp = "INSTRA" Or Temp = "INSTR" Or Temp = "INST" Or Temp = "INS" Or Temp = "IN" Or Temp = "I" Then P_Nbox.Text = "INSTRATE" : Sk_PurItemValidate = True
            If Temp = "RPL" Or Temp = "RP" Or Temp = "R" Then P_Nbox.Text = "RPL" : Sk_PurItemValidate = True
            If Temp = "FALSE SCHEME" Or Temp = "FALSE SCHEM" Or Temp = "FALSE SCHE" Or Temp = "FALSE SCH" Or Temp = "FALSE SC" Or Temp = "FALSE S" Or Temp = "FALSE" Or Temp = "FALS" Or Temp = "FAL" Or Temp = "FA" Or Temp = "F" Then P_Nbox.Text = "FALSE SCHEME" : Sk_PurItemValidate = True
            If Temp = "EXCISE" Or Temp = "EXCIS" Or Temp = "EXCI" Or Temp = "EXC" Or Temp = "EX" Or Temp = "E" Then P_Nbox.Text = "EXCISE" : Sk_PurItemValidate = True
            If Temp = "TRADERATE" Or Temp = "TRADERAT" Or Temp = "TRADERA" Or Temp = "TRADER" Or Temp = "TRADE" Or Temp = "TRAD" Or Temp = "TRA" Or Temp = "TR" Or Temp = "T" Then P_Nbox.Text = "TRADERATE" : Sk_PurItemValidate = True
            If Temp = "SALERATE" Or Temp = "SALERAT" Or Temp = "SALERA" Or Temp = "SALER" Or Temp = "SALE" Or Temp = "SAL" Or Temp = "SA" Or Temp = "S" Then P_Nbox.Text = "SALERATE" : Sk_PurItemValidate = True
            If Temp = "AMOUNT" Or Temp = "AMOUN" Or Temp = "AMOU" Or Temp = "AMO" Or Temp = "AM" Or Temp = "A" Then P_Nbox.Text = "AMOUNT" : Sk_PurItemValidate = True
            If Temp = "FEXCISE" Or Temp = "FEXCIS" Or Temp = "FEXCI" Or Temp = "FEXC" Or Temp = "FEX" Or Temp = "FE" Or Temp = "F" Then P_Nbox.Text = "FEXCISE" : Sk_PurItemValidate = True
            If Temp = "SDIS" Or Temp = "SDI" Or Temp = "SD" Or Temp = "S" Then P_Nbox.Text = "SDIS" : Sk_PurItemValidate = True
            If Temp = "KOT" Or Temp = "KO" Or Temp = "K" Then P_Nbox.Text = "KOT" : Sk_PurItemValidate = True
            If Temp = "KOTMASTER" Or Temp = "KOTMASTE" Or Temp = "KOTMAST" Or Temp = "KOTMAS" Or Temp = "KOTMA" Or Temp = "KOTM" Then P_Nbox.Text = "KOTMASTER" : Sk_PurItemValidate = True
            If Temp = "MFG DATE" Or Temp = "MFG DAT" Or Temp = "MFG DA" Or Temp = "MFG D" Or Temp = "MFG" Or Temp = "MF" Then P_Nbox.Text = "MFG DATE" : Sk_PurItemValidate = True
        Else
            ' A blank box counts as valid and its text is left untouched.
            Sk_PurItemValidate = True
        End If
        Temp = Nothing
        Exit Function
Errs:
        Resume Next
    End Function

    ''' <summary>
    ''' Adds the box text to the list. It shows P_MSG when the text is blank and refuses the entry
    ''' when SK_ExistsinList reports it is already there. After a successful add the box is cleared
    ''' and refocused for the next entry.
    ''' </summary>
    Public Function SK_FillPurItemPosList(ByRef P_list As System.Windows.Forms.ListBox, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_MSG As String) As Object
        On Error Resume Next
        If P_Nbox.Text.Trim = "" Then
            MsgBox(P_MSG, MsgBoxStyle.Information) : P_Nbox.Focus() : Exit Function
        End If
        If SK_ExistsinList(P_Nbox.Text, P_list) = True Then
            MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
            P_Nbox.Focus() : Exit Function
        End If
        P_list.Items.Add(P_Nbox.Text) : P_Nbox.Text = "" : P_Nbox.Focus()
    End Function

    ''' <summary>
    ''' Moves the selected list entry back into the text box so it can be edited and added again.
    ''' </summary>
    Public Function SK_RemovePurItemPosListItem(ByRef P_list As System.Windows.Forms.ListBox, ByRef P_Nbox As System.Windows.Forms.TextBox) As Object
        On Error Resume Next
        ' With nothing selected the index is -1. RemoveAt then throws, and On Error Resume Next
        ' passes over it, so the list stays unchanged.
        Dim PosId As Integer = P_list.SelectedIndex
        P_Nbox.Text = VB6.GetItemString(P_list, PosId)
        P_list.Items.RemoveAt(PosId) : P_Nbox.Focus()
        PosId = 0
    End Function

End Module
