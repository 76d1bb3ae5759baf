' Fills a PACK labour grid on one form from the product list grid of a purchase form, merging rows
' saved in PurchaseLabourDetail with default rates and labour names. When the purchase form's
' Command2 caption is "&Accept", every row is built straight from ListGrid. Otherwise the saved
' PACK rows for the document number in Text5 are loaded, and ListGrid rows fill whatever nothing
' was saved for. A missing rate comes from the PACKLOADCHARGE parameter row and is multiplied by
' the quantity. A missing labour name is looked up among party records of account type 30 whose
' name contains the product name; both forms are late bound, so the named grids and controls must
' exist on the objects passed in.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Module333
    Public Sub dmAddProductListInDocInfoPACK(ByRef purFrm As Object, ByRef frm As Object)

        ' Any failing statement below is skipped silently, so a bad query or an out-of-range grid
        ' cell leaves cells unchanged instead of stopping the fill.
        On Error Resume Next
        Dim strSQL As String = String.Empty

        ' Nothing happens unless labour detail is switched on in pms; the target grid is then left
        ' exactly as it was.
        If (pms.useLabourDetail = False) Then
            Exit Sub
        End If

        Dim i, j As Integer
        Dim flag1 As Boolean = False

        Dim rs, rs1 As New ADODB.Recordset
        Dim cnt As Integer = 0
        Dim l_UnloadingRate As Double
        Dim prodname As String = String.Empty

        ' Row 0 is the fixed header, so ListGrid row k lands in grid row k+1 in every branch, and
        ' the grid has one more row than ListGrid.
        frm.MSHFlexGrid1.rows = purFrm.ListGrid.Rows + 1
        frm.MSHFlexGrid1.FixedRows = 1

        i = 1

        ' This branch rebuilds every row from ListGrid and reads nothing from
        ' PurchaseLabourDetail.
        If purFrm.Command2.Text = "&Accept" Then
            For j = 0 To purFrm.ListGrid.Rows - 1
                frm.MSHFlexGrid1.TextMatrix(i, 0) = "PACK"
                frm.MSHFlexGrid1.TextMatrix(i, 1) = LTrim(RTrim(purFrm.Text5.Text))
                ' Columns 2, 3 and 4 hold the values the saved branch reads from pname, batchno
                ' and qty; column 4 is the quantity the charge is multiplied by.
                frm.MSHFlexGrid1.TextMatrix(i, 2) = purFrm.ListGrid.TextMatrix(j, 0)
                frm.MSHFlexGrid1.TextMatrix(i, 3) = purFrm.ListGrid.TextMatrix(j, 1)
                frm.MSHFlexGrid1.TextMatrix(i, 4) = purFrm.ListGrid.TextMatrix(j, 4)

                'prod name
                prodname = purFrm.ListGrid.TextMatrix(j, 18)
                ' The rate is read from FiledValue2 of the first PACKLOADCHARGE row, once per grid
                ' row. With a rate of 2.5 and a quantity of 40, column 5 gets 2.5 and column 6
                ' gets 100; a zero, negative or non-numeric rate leaves both blank.
                Dim paramDataRows() As DataRow = GetParameter2DataTable("FieldName1='PACKLOADCHARGE'", False, 0, False)
                If paramDataRows.Length > 0 Then
                    l_UnloadingRate = Val(paramDataRows(0).Item("FiledValue2").ToString)
                    If l_UnloadingRate > 0.0# Then
                        frm.MSHFlexGrid1.TextMatrix(i, 5) = Val(l_UnloadingRate)
                        frm.MSHFlexGrid1.TextMatrix(i, 6) = Val(frm.MSHFlexGrid1.TextMatrix(i, 5)) * Val(frm.MSHFlexGrid1.TextMatrix(i, 4))
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 5) = ""
                        frm.MSHFlexGrid1.TextMatrix(i, 6) = ""
                    End If
                Else
                    frm.MSHFlexGrid1.TextMatrix(i, 5) = ""
                    frm.MSHFlexGrid1.TextMatrix(i, 6) = ""
                End If

                rs1 = New ADODB.Recordset
                ' Apostrophes in the product name from ListGrid column 18 are doubled so the name
                ' stays inside the SQL literal. The first match in name order supplies the code
                ' for column 11 and the name for column 7.
                strSQL = "Select party.pname,party.pcode from party where accounttype=30 and instr(party.pname,'" & Replace(prodname, "'", "''") & "') > 0 order by party.pname"
                rs1.Open(strSQL, pms.G_Con, CursorTypeEnum.adOpenStatic)

                cnt = rs1.RecordCount

                If cnt > 0 Then
                    ' A blank product name leaves columns 7 and 11 unset even when the query
                    ' returns rows.
                    If Trim(prodname) <> "" Then
                        frm.MSHFlexGrid1.TextMatrix(i, 11) = rs1.Fields("pcode").Value
                        frm.MSHFlexGrid1.TextMatrix(i, 7) = rs1.Fields("pname").Value
                    End If
                Else
                    frm.MSHFlexGrid1.TextMatrix(i, 7) = ""
                End If
                'prod name
                rs1.Close()

                frm.MSHFlexGrid1.TextMatrix(i, 8) = "" 'loading type text
                frm.MSHFlexGrid1.TextMatrix(i, 9) = ""
                ' Column 10 takes ListGrid column 20, the same slot the saved branch fills from
                ' pno1.
                frm.MSHFlexGrid1.TextMatrix(i, 10) = purFrm.ListGrid.TextMatrix(j, 20)

                i = i + 1
            Next
        Else

            ' The left outer join keeps a saved row even when its pno1 matches no product, which
            ' then shows a blank name in column 2.
            strSQL = "Select product.pname, PurchaseLabourDetail.* From PurchaseLabourDetail left outer Join product On PurchaseLabourDetail.pno1 = product.pno1 Where sno ='" & Replace(LTrim(RTrim(purFrm.Text5.Text)), "'", "''") & "' and type='PACK' order by prodpos"
            ' A static cursor is used so RecordCount below gives the real number of saved rows.
            rs.Open(strSQL, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            If rs.RecordCount > 0 Then

                ' After this loop prodname holds column 18 of the last ListGrid row, and that
                ' single value feeds every labour lookup below. When the flag is off, prodname
                ' stays empty, so any party match is ignored.
                If pmsIxvalinEnt = True Then

                    For j = 0 To purFrm.ListGrid.Rows - 1
                        prodname = purFrm.ListGrid.TextMatrix(j, 18)
                    Next

                End If

                frm.MSHFlexGrid1.rows = purFrm.ListGrid.Rows + 1

                ' With 5 ListGrid rows and 3 saved rows, 4 > 3 sets the flag and grid rows 4 and 5
                ' are filled from ListGrid after the loop. With 4 ListGrid rows and 3 saved rows
                ' it stays False.
                If (purFrm.ListGrid.Rows - 1) > rs.RecordCount Then
                    flag1 = True
                End If

                frm.MSHFlexGrid1.FixedRows = 1
                i = 1
                rs.MoveFirst()

                While (Not rs.EOF)

                    frm.MSHFlexGrid1.TextMatrix(i, 0) = "PACK"

                    frm.MSHFlexGrid1.TextMatrix(i, 1) = rs.Fields("sno").Value.ToString.Trim

                    If Not IsDBNull(rs.Fields("pname").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 2) = rs.Fields("pname").Value
                    Else

                        frm.MSHFlexGrid1.TextMatrix(i, 2) = ""
                    End If

                    If Not IsDBNull(rs.Fields("batchno").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 3) = rs.Fields("batchno").Value
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 3) = ""
                    End If

                    If Not IsDBNull(rs.Fields("qty").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 4) = rs.Fields("qty").Value
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 4) = 0
                    End If

                    ' A null or zero stored rate is replaced by the parameter rate, formatted to
                    ' two decimals, and the amount is recomputed: 2.5 and a quantity of 40 give
                    ' "2.50" and 100. Without a positive parameter rate, the stored rate and
                    ' unloadingToPay are shown as saved.
                    If IsDBNull(rs.Fields("unloadingRate").Value) Or Val(rs.Fields("unloadingRate").Value) = 0 Then
                        Dim paramDataRows() As DataRow = GetParameter2DataTable("FieldName1='PACKLOADCHARGE'", False, 0, False)
                        If paramDataRows.Length > 0 Then
                            l_UnloadingRate = Val(paramDataRows(0).Item("FiledValue2").ToString)
                            If l_UnloadingRate > 0.0# Then
                                frm.MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(l_UnloadingRate), "########0.00")
                                frm.MSHFlexGrid1.TextMatrix(i, 6) = Val(frm.MSHFlexGrid1.TextMatrix(i, 5)) * Val(frm.MSHFlexGrid1.TextMatrix(i, 4))
                            Else
                                frm.MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(rs.Fields("unloadingRate").Value.ToString), "########0.00")
                                frm.MSHFlexGrid1.TextMatrix(i, 6) = Format(Val(rs.Fields("unloadingToPay").Value.ToString), "########0.00")
                            End If
                        Else
                            frm.MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(rs.Fields("unloadingRate").Value.ToString), "########0.00")
                            frm.MSHFlexGrid1.TextMatrix(i, 6) = Format(Val(rs.Fields("unloadingToPay").Value.ToString), "########0.00")
                        End If
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(rs.Fields("unloadingRate").Value.ToString), "########0.00")
                        frm.MSHFlexGrid1.TextMatrix(i, 6) = Format(Val(rs.Fields("unloadingToPay").Value.ToString), "########0.00")
                    End If

                    ' Only rows saved without a labour name go to the party lookup; rows that have
                    ' one keep their stored labourName and PCODE.
                    If IsDBNull(rs.Fields("labourName").Value) Then
                        strSQL = "Select party.pname,party.pcode from party where accounttype=30 and instr(party.pname,'" & Replace(prodname, "'", "''") & "') > 0 order by party.pname"
                        rs1.Open(strSQL, pms.G_Con, CursorTypeEnum.adOpenStatic)
                        cnt = rs1.RecordCount

                        If cnt > 0 Then
                            If Trim(prodname) <> "" Then

                                If Not IsDBNull(rs1.Fields("pcode").Value) Then
                                    frm.MSHFlexGrid1.TextMatrix(i, 11) = rs1.Fields("pcode").Value
                                Else
                                    frm.MSHFlexGrid1.TextMatrix(i, 11) = ""
                                End If

                                If Not IsDBNull(rs1.Fields("pname").Value) Then
                                    frm.MSHFlexGrid1.TextMatrix(i, 7) = rs1.Fields("pname").Value
                                Else
                                    frm.MSHFlexGrid1.TextMatrix(i, 7) = ""
                                End If
                            End If
                        Else
                            ' labourName is null on this path, so column 7 becomes blank while
                            ' PCODE still comes from the saved row.
                            If Not IsDBNull(rs.Fields("labourName").Value) Then
                                frm.MSHFlexGrid1.TextMatrix(i, 7) = rs.Fields("labourName").Value
                            Else
                                frm.MSHFlexGrid1.TextMatrix(i, 7) = ""
                            End If

                            If Not IsDBNull(rs.Fields("PCODE").Value) Then
                                frm.MSHFlexGrid1.TextMatrix(i, 11) = rs.Fields("PCODE").Value
                            Else
                                frm.MSHFlexGrid1.TextMatrix(i, 11) = ""
                            End If
                        End If
                        ' rs1 is closed after each lookup because ADO will not open a recordset
                        ' that is already open, and the next saved row reuses it.
                        If rs1 IsNot Nothing Then
                            rs1.Close()
                        End If
                    Else

                        If Not IsDBNull(rs.Fields("labourName").Value) Then
                            frm.MSHFlexGrid1.TextMatrix(i, 7) = rs.Fields("labourName").Value
                        Else
                            frm.MSHFlexGrid1.TextMatrix(i, 7) = ""
                        End If

                        If Not IsDBNull(rs.Fields("PCODE").Value) Then
                            frm.MSHFlexGrid1.TextMatrix(i, 11) = rs.Fields("PCODE").Value
                        Else
                            frm.MSHFlexGrid1.TextMatrix(i, 11) = ""
                        End If
                    End If

                    If Not IsDBNull(rs.Fields("loadingType").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 8) = rs.Fields("loadingType").Value
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 8) = ""
                    End If

                    ' Each saved row puts prodPos or 0 in column 9, which is how the pass after
                    ' the loop tells saved rows from rows still to be filled.
                    If Not IsDBNull(rs.Fields("prodPos").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 9) = rs.Fields("prodPos").Value
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 9) = 0
                    End If

                    If Not IsDBNull(rs.Fields("pno1").Value) Then
                        frm.MSHFlexGrid1.TextMatrix(i, 10) = rs.Fields("pno1").Value
                    Else
                        frm.MSHFlexGrid1.TextMatrix(i, 10) = 0
                    End If

                    i = i + 1
                    rs.MoveNext()

                End While

                ' Grid row j pairs with ListGrid row j-1. Only rows whose column 9 is still blank
                ' receive ListGrid values, with the rate, amount, labour and position columns left
                ' empty.
                If flag1 = True Then
                    j = 1
                    For i = 0 To purFrm.ListGrid.Rows - 1
                        If LTrim(RTrim(frm.MSHFlexGrid1.TextMatrix(j, 9))) = "" Then
                            frm.MSHFlexGrid1.TextMatrix(j, 0) = "PACK"
                            frm.MSHFlexGrid1.TextMatrix(j, 1) = purFrm.Text5.Text.ToString.Trim
                            frm.MSHFlexGrid1.TextMatrix(j, 2) = purFrm.ListGrid.TextMatrix(i, 0)
                            frm.MSHFlexGrid1.TextMatrix(j, 3) = purFrm.ListGrid.TextMatrix(i, 1)
                            frm.MSHFlexGrid1.TextMatrix(j, 4) = purFrm.ListGrid.TextMatrix(i, 4)
                            frm.MSHFlexGrid1.TextMatrix(j, 5) = ""
                            frm.MSHFlexGrid1.TextMatrix(j, 6) = ""
                            frm.MSHFlexGrid1.TextMatrix(j, 7) = ""
                            frm.MSHFlexGrid1.TextMatrix(j, 8) = ""
                            frm.MSHFlexGrid1.TextMatrix(j, 9) = ""
                            frm.MSHFlexGrid1.TextMatrix(j, 10) = purFrm.ListGrid.TextMatrix(i, 20)
                        End If
                        j = j + 1
                    Next
                End If
            Else
                ' With no saved PACK rows, every grid row comes from ListGrid with columns 5 to 9
                ' blank. Unlike the Accept branch, no parameter rate or labour lookup is applied
                ' here.
                j = 1
                For i = 0 To purFrm.ListGrid.Rows - 1
                    frm.MSHFlexGrid1.TextMatrix(j, 0) = "PACK"
                    frm.MSHFlexGrid1.TextMatrix(j, 1) = purFrm.Text5.Text.ToString.Trim
                    frm.MSHFlexGrid1.TextMatrix(j, 2) = purFrm.ListGrid.TextMatrix(i, 0)
                    frm.MSHFlexGrid1.TextMatrix(j, 3) = purFrm.ListGrid.TextMatrix(i, 1)
                    frm.MSHFlexGrid1.TextMatrix(j, 4) = purFrm.ListGrid.TextMatrix(i, 4)
                    frm.MSHFlexGrid1.TextMatrix(j, 5) = ""
                    frm.MSHFlexGrid1.TextMatrix(j, 6) = ""
                    frm.MSHFlexGrid1.TextMatrix(j, 7) = ""
                    frm.MSHFlexGrid1.TextMatrix(j, 8) = ""
                    frm.MSHFlexGrid1.TextMatrix(j, 9) = ""
                    frm.MSHFlexGrid1.TextMatrix(j, 10) = purFrm.ListGrid.TextMatrix(i, 20)

                    j = j + 1

                Next
            End If

            ' rs is opened only in this branch, so it is closed here before the method returns.
            If rs IsNot Nothing Then
                rs.Close()
            End If


        End If
    End Sub
End Module
