' Pads values to fixed column widths, turns two parameter-table switches into 0 or 1, and picks
' the expiry date to print for a sale detail row. Both switch readers filter parameter rows by
' name and value and then check the first row again. The expiry lookup reads the current records
' of the shared pms recordsets Mytable900 and Mytable901, so those must be positioned before it is
' called. Its stock query runs on pms.G_Con.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Web
Imports System.Security.Cryptography
Imports Newtonsoft
Imports pmsMarqueeNet4v2.pmsMarquee
Imports System.Data.SqlClient
Imports ADOX

Partial Module ModDos

    ''' <summary>
    ''' Returns IValue padded to a width chosen from ISize. A size of 5 or less gives 5, and exactly
    ''' 6, 7, 13, 14, 15 or 16 gives that width. Every other size, such as 8, 10, 12 or 20, falls to
    ''' 9. For example, ISize 7 with "R" turns "12.5" into three spaces followed by "12.5". IAlign
    ''' is matched ignoring case, and any value other than L, R or C matches no branch, so the
    ''' function returns Nothing.
    ''' </summary>
    Public Function ItemAlignSize(IValue, ISize, IAlign)
        Dim L1 As String = String.Empty
        Dim sz As Integer = 7
        Dim L10 As String = String.Empty
        Dim sz10 As Integer = 10
        Dim L9 As String = String.Empty
        Dim sz9 As Integer = 9
        Dim L8 As String = String.Empty
        Dim sz8 As Integer = 8
        Dim L6 As String = String.Empty
        Dim sz6 As Integer = 6
        Dim L5 As String = String.Empty
        Dim sz5 As Integer = 5
        Dim L11 As String = String.Empty
        Dim sz11 As Integer = 11
        Dim L13 As String = String.Empty
        Dim sz13 As Integer = 13
        Dim L14 As String = String.Empty
        Dim sz14 As Integer = 14
        Dim L15 As String = String.Empty
        Dim sz15 As Integer = 15
        Dim L16 As String = String.Empty
        Dim sz16 As Integer = 16
        Dim L7 As String = String.Empty
        Dim sz7 As Integer = 11
        If ISize <= 5 Then
            ' Only this branch trims IValue before the Select, so its centred case measures the
            ' trimmed length; the other branches measure the untrimmed value.
            L5 = LTrim(RTrim(IValue))
            Select Case UCase(IAlign)
                Case "L"
                    ' LSet pads on the right and RSet on the left to exactly sz5 characters; a
                    ' longer value keeps only its leftmost characters.
                    L5 = LSet(LTrim(RTrim(L5)), sz5)
                    ItemAlignSize = L5
                Case "R"
                    L5 = RSet(LTrim(RTrim(L5)), sz5)
                    ItemAlignSize = L5
                Case "C"
                    Dim temp As Integer
                    ' The centred case passes AlignCentre the value's own length, not the column
                    ' width.
                    temp = Len(L5)
                    L5 = AlignCentre(L5, temp)
                    ItemAlignSize = L5
            End Select
        ElseIf ISize = 6 Then
            L6 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L6 = LSet(LTrim(RTrim(L6)), sz6)
                    ItemAlignSize = L6
                Case "R"
                    L6 = RSet(LTrim(RTrim(L6)), sz6)
                    ItemAlignSize = L6
                Case "C"
                    Dim temp As Integer
                    temp = Len(L6)
                    L6 = AlignCentre(L6, temp)
                    ItemAlignSize = L6
            End Select

        ElseIf ISize = 7 Then
            L1 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L1 = LSet(LTrim(RTrim(L1)), sz)
                    ItemAlignSize = L1
                Case "R"
                    L1 = RSet(LTrim(RTrim(L1)), sz)
                    ItemAlignSize = L1
                Case "C"
                    Dim temp As Integer
                    temp = Len(L1)
                    L1 = AlignCentre(L1, temp)
                    ItemAlignSize = L1
            End Select
        ElseIf ISize = 13 Then
            L13 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L13 = LSet(LTrim(RTrim(L13)), sz13)
                    ItemAlignSize = L13
                Case "R"
                    L13 = RSet(LTrim(RTrim(L13)), sz13)
                    ItemAlignSize = L13
                Case "C"
                    Dim temp As Integer
                    temp = Len(L13)
                    L13 = AlignCentre(L13, temp)
                    ItemAlignSize = L13
            End Select
        ElseIf ISize = 14 Then
            L14 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L14 = LSet(LTrim(RTrim(L14)), sz14)
                    ItemAlignSize = L14
                Case "R"
                    L14 = RSet(LTrim(RTrim(L14)), sz14)
                    ItemAlignSize = L14
                Case "C"
                    Dim temp As Integer
                    temp = Len(L14)
                    L14 = AlignCentre(L14, temp)
                    ItemAlignSize = L14
            End Select
        ElseIf ISize = 15 Then
            L15 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L15 = LSet(LTrim(RTrim(L15)), sz15)
                    ItemAlignSize = L15
                Case "R"
                    L15 = RSet(LTrim(RTrim(L15)), sz15)
                    ItemAlignSize = L15
                Case "C"
                    Dim temp As Integer
                    temp = Len(L15)
                    L15 = AlignCentre(L15, temp)
                    ItemAlignSize = L15
            End Select
        ElseIf ISize = 16 Then
            L16 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L16 = LSet(LTrim(RTrim(L16)), sz16)
                    ItemAlignSize = L16
                Case "R"
                    L16 = RSet(LTrim(RTrim(L16)), sz16)
                    ItemAlignSize = L16
                Case "C"
                    Dim temp As Integer
                    temp = Len(L16)
                    L16 = AlignCentre(L16, temp)
                    ItemAlignSize = L16
            End Select
        Else
            ' Fallback width 9 covers every size not matched above, including 8, 10, 11, 12 and
            ' anything over 16.
            L9 = IValue
            Select Case UCase(IAlign)
                Case "L"
                    L9 = LSet(LTrim(RTrim(L9)), sz9)
                    ItemAlignSize = L9
                Case "R"
                    L9 = RSet(LTrim(RTrim(L9)), sz9)
                    ItemAlignSize = L9
                Case "C"
                    Dim temp As Integer
                    temp = Len(L9)
                    L9 = AlignCentre(L9, temp)
                    ItemAlignSize = L9
            End Select

        End If
    End Function

    ''' <summary>
    ''' Returns 1 when the parameter table holds a PRODUCTDOSSTYLE row whose FieldValue1 is 1,
    ''' otherwise 0. The result stays 0 when the lookup returns no rows. When rows come back, the
    ''' first one is checked again, by name ignoring case and by value.
    ''' </summary>
    Public Function RG_ProductBoldStyle()
        Dim CHECKDOSSTYLE() As DataRow
        RG_ProductBoldStyle = 0
        CHECKDOSSTYLE = GetParameter2DataTable("FieldName1='PRODUCTDOSSTYLE' AND FieldValue1=1", False, 0, False)
        If CHECKDOSSTYLE.Length > 0 Then
            ' FieldValue1 is read as text and compared with the number 1 through late-bound
            ' conversion, so a stored "1" passes.
            If UCase(CHECKDOSSTYLE(0).Item("FieldName1").ToString) = "PRODUCTDOSSTYLE" And CHECKDOSSTYLE(0).Item("FieldValue1").ToString = 1 Then
                RG_ProductBoldStyle = 1
            End If
        End If
    End Function
    ''' <summary>
    ''' Same check as RG_ProductBoldStyle, applied to the USESIMPLEDISCOUNT switch: 1 when found
    ''' with value 1, otherwise 0.
    ''' </summary>
    Public Function RG_SimpleDiscount()
        RG_SimpleDiscount = 0
        Dim CHECKUSESIMPLEDISCOUNTSTYLE = GetParameter2DataTable("FieldName1='USESIMPLEDISCOUNT' AND FieldValue1=1", False, 0, False)
        If CHECKUSESIMPLEDISCOUNTSTYLE.Length > 0 Then
            If UCase(CHECKUSESIMPLEDISCOUNTSTYLE(0).Item("FieldName1").ToString) = "USESIMPLEDISCOUNT" And CHECKUSESIMPLEDISCOUNTSTYLE(0).Item("FieldValue1").ToString = 1 Then
                RG_SimpleDiscount = 1
            End If

        End If
    End Function
    ''' <summary>
    ''' Chooses the expiry date for one sale detail row. If the current Mytable900 and Mytable901
    ''' records share a recordname and Mytable901's exptoprint is True, the stock table's expdate is
    ''' used. In every other case the row's own exptoprint is used when it is a date, with the stock
    ''' expdate as the fallback.
    ''' </summary>
    Public Function RG_ReturnExpDate(ByVal MyTempSaledetail As ADODB.Recordset)
        Dim MyReturnExp
        Dim MyExpPresent
        If pms.Mytable901.EOF = False Then MyExpPresent = pms.Mytable901.Fields("recordname").Value
        RG_ReturnExpDate = ""
        Dim Mytab As New ADODB.Recordset
        If pms.Mytable900.Fields("recordname").Value = MyExpPresent Then
            If pms.Mytable901.Fields("exptoprint").Value = True Then
                ' Stock is matched on pno1 and batchno. Str puts a leading space before positive
                ' numbers, which LTrim removes. The batch number is trimmed and its apostrophes
                ' doubled so it stays inside the quoted SQL literal; batch O'1, for example,
                ' becomes 'O''1'. The expdate is read from the record the query opens on.
                Mytab.Open("select stock.expdate as expdate from stock where pno1 = " & LTrim(Str(MyTempSaledetail.Fields("pno1").Value)) & " and batchno = '" & Replace(LTrim(RTrim(MyTempSaledetail.Fields("batchno").Value)), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                MyReturnExp = Mytab.Fields("expdate").Value
            Else
                ' This exptoprint is the sale row's field, not the Mytable901 flag; a value that
                ' is not a valid date sends the lookup to stock.
                If IsDate(MyTempSaledetail.Fields("exptoprint").Value) = False Then
                    Mytab.Open("select stock.expdate as expdate from stock where pno1 = " & LTrim(Str(MyTempSaledetail.Fields("pno1").Value)) & " and batchno = '" & Replace(LTrim(RTrim(MyTempSaledetail.Fields("batchno").Value)), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    MyReturnExp = Mytab.Fields("expdate").Value
                Else
                    MyReturnExp = MyTempSaledetail.Fields("exptoprint").Value
                End If
            End If
        Else
            ' When the recordnames differ, the same rule as the inner branch above applies: the
            ' row's date if valid, otherwise the stock expdate.
            If IsDate(MyTempSaledetail.Fields("exptoprint").Value) = False Then
                Mytab.Open("select stock.expdate as expdate from stock where pno1 = " & LTrim(Str(MyTempSaledetail.Fields("pno1").Value)) & " and batchno = '" & Replace(LTrim(RTrim(MyTempSaledetail.Fields("batchno").Value)), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                MyReturnExp = Mytab.Fields("expdate").Value
            Else
                MyReturnExp = MyTempSaledetail.Fields("exptoprint").Value
            End If

        End If

        ' Every path assigns MyReturnExp, so the empty string set at the start is always replaced;
        ' the value is returned without formatting.
        RG_ReturnExpDate = MyReturnExp
    End Function

End Module
