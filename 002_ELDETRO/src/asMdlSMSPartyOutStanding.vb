' Fills a flex grid with each party of account type 1 whose balance at the end date is above zero,
' one row per party. The date range cdt1/cdt2 starts from the yearfrom/yearto fields of
' Mytable1000. When asked, a date-range dialog is shown first, and the range is then clamped back
' inside those year bounds. Each party row read from the recordset is passed through ReturnBalance
' with cdt2. Rows that qualify get the code, name, formatted balance, contact and address fields,
' a status value of 0 and the caller's picture in column 0.
Imports ELDETRO.MenuStrings
Imports ELDETRO.PMSString
Imports ELDETRO.PMSStringSetting
Imports ELDETRO.Msg
Imports ELDETRO.GlobelMsg

Module asMdlSMSPartyOutstanding
    Public Sub asShowSMSPartyOutstanding(ByRef dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Image1 As PictureBox, ByRef asShowDate As Boolean)
        ' Any statement that raises an error is skipped and the next one runs, so a failing field
        ' read or query leaves the grid partly filled rather than raising to the caller.
        On Error Resume Next

        cdt1 = Mytable1000.Fields("yearfrom").Value
        cdt2 = Mytable1000.Fields("yearto").Value

        If asShowDate = True Then
            Get_Dialog(0, 0, 0, 0, "report.date-range", "")


            ' Whatever values the dialog leaves, these two checks keep cdt1 no earlier than
            ' yearfrom and cdt2 no later than yearto.
            If cdt1 < Mytable1000.Fields("yearfrom").Value Then
                cdt1 = Mytable1000.Fields("yearfrom").Value
            End If
            If cdt2 > Mytable1000.Fields("yearto").Value Then
                cdt2 = Mytable1000.Fields("yearto").Value
            End If

        End If

        ' Setting Rows to 0 first drops all earlier contents, so each call rebuilds the grid from
        ' scratch; Cols 20 gives columns 0 to 19.
        dg.Rows = 0
        dg.Cols = 20

        dg.Rows = 1

        dg.set_TextMatrix(0, 0, "")
        dg.set_ColWidth(0, 250)

        dg.set_TextMatrix(0, 1, "CODE")
        dg.set_ColWidth(1, 1000)
        ' Alignment 1 is left-centre and 7 is right-centre, so the amount column lines up on the
        ' right while text columns stay on the left.
        dg.set_ColAlignment(1, 1)

        dg.set_TextMatrix(0, 2, "PARTY NAME")
        dg.set_ColWidth(2, 2000)
        dg.set_ColAlignment(2, 1)

        dg.set_TextMatrix(0, 3, "AMOUNT")
        dg.set_ColWidth(3, 1200)
        dg.set_ColAlignment(3, 7)

        dg.set_TextMatrix(0, 4, "PHONE-1")
        dg.set_ColWidth(4, 1300)
        dg.set_ColAlignment(4, 1)

        dg.set_TextMatrix(0, 5, "PHONE-2")
        dg.set_ColWidth(5, 1300)
        dg.set_ColAlignment(5, 1)

        dg.set_TextMatrix(0, 6, "PHONE-3")
        dg.set_ColWidth(6, 1300)
        dg.set_ColAlignment(6, 1)

        dg.set_TextMatrix(0, 7, "ADDRESS-1")
        dg.set_ColWidth(7, 2500)
        dg.set_ColAlignment(7, 1)

        dg.set_TextMatrix(0, 8, "ADDRESS-2")
        dg.set_ColWidth(8, 2500)

        dg.set_TextMatrix(0, 9, "ADDRESS-3")
        dg.set_ColWidth(9, 2500)

        dg.set_TextMatrix(0, 10, "CITY")
        dg.set_ColWidth(10, 2000)

        dg.set_TextMatrix(0, 11, "STATE")
        dg.set_ColWidth(11, 2000)

        dg.set_TextMatrix(0, 12, "BSTNO")
        dg.set_ColWidth(12, 1200)

        dg.set_TextMatrix(0, 13, "CSTNO")
        dg.set_ColWidth(13, 1200)

        dg.set_TextMatrix(0, 14, "CONTACT PERSON")
        dg.set_ColWidth(14, 2000)

        dg.set_TextMatrix(0, 15, "FAX")
        dg.set_ColWidth(15, 1000)

        dg.set_TextMatrix(0, 16, "EMAIL")
        dg.set_ColWidth(16, 2000)

        dg.set_TextMatrix(0, 17, "DL NO")
        dg.set_ColWidth(17, 1000)

        dg.set_TextMatrix(0, 18, "PINCODE")
        dg.set_ColWidth(18, 1000)


        dg.set_TextMatrix(0, 19, "CHECKBOXSTATUS")
        ' A width of 1 twip keeps this column practically invisible while each row still stores
        ' its status value there.
        dg.set_ColWidth(19, 1)

        Dim Mypcode As String = String.Empty
        Dim MyPReportStr As String = String.Empty, MyPCodeStr As String = String.Empty, MyPPhone1Str As String = String.Empty,
            MyPPhone2Str As String = String.Empty, MyPPhone3Str As String = String.Empty, MyPAdd1Str As String = String.Empty,
            MyPAdd2Str As String = String.Empty, MyPAdd3Str As String = String.Empty, MyPCityStr As String = String.Empty,
            MyPStateStr As String = String.Empty, MyPBSTNoStr As String = String.Empty, MyPCSTNoStr As String = String.Empty,
            MyPContPersonStr As String = String.Empty, MyPFaxStr As String = String.Empty, MyPEmailStr As String = String.Empty,
            MyPdlnoStr As String = String.Empty, MyPPincodeStr As String = String.Empty


        ' Only account type 1 parties are read, and ordering by pname makes grid rows appear in
        ' name order.
        Mypcode = "select * from party where accounttype=1 " _
                & " order by pname"

        Dim Mydel As New ADODB.Recordset
        Mydel.Open(Mypcode, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim mee As String = String.Empty

        While Mydel.EOF = False

            Dim vbalance As Double
            ' The balance is taken as of cdt2; a zero or negative result drops the party from the
            ' grid.
            vbalance = ReturnBalance(Mydel.Fields("pcode").Value, cdt2, 1, 1, Nothing, Nothing)
            If vbalance > 0 Then

                ' Apostrophes are stripped from every text value, so "A'B Traders" shows as "AB
                ' Traders".
                MyPReportStr = Replace(Mydel.Fields("pname").Value, "'", "")
                MyPCodeStr = Mydel.Fields("pcode").Value

                ' DBNull becomes an empty string before the apostrophe strip, so a missing phone
                ' shows as a blank cell.
                MyPPhone1Str = Replace(IIf(IsDBNull(Mydel.Fields("phone1").Value), "", Mydel.Fields("phone1").Value), "'", "")

                MyPPhone2Str = Replace(IIf(IsDBNull(Mydel.Fields("phone2").Value), "", Mydel.Fields("phone2").Value), "'", "")

                MyPPhone3Str = Replace(IIf(IsDBNull(Mydel.Fields("phone3").Value), "", Mydel.Fields("phone3").Value), "'", "")

                MyPAdd1Str = Replace(IIf(IsDBNull(Mydel.Fields("address1").Value), "", Mydel.Fields("address1").Value), "'", "")

                MyPAdd2Str = Replace(IIf(IsDBNull(Mydel.Fields("address2").Value), "", Mydel.Fields("address2").Value), "'", "")

                MyPAdd3Str = Replace(IIf(IsDBNull(Mydel.Fields("address3").Value), "", Mydel.Fields("address3").Value), "'", "")

                MyPCityStr = Replace(IIf(IsDBNull(Mydel.Fields("city").Value), "", Mydel.Fields("city").Value), "'", "")

                MyPStateStr = Replace(IIf(IsDBNull(Mydel.Fields("state").Value), "", Mydel.Fields("state").Value), "'", "")

                MyPBSTNoStr = Replace(IIf(IsDBNull(Mydel.Fields("bstno").Value), "", Mydel.Fields("bstno").Value), "'", "")

                MyPCSTNoStr = Replace(IIf(IsDBNull(Mydel.Fields("cstno").Value), "", Mydel.Fields("cstno").Value), "'", "")

                MyPContPersonStr = Replace(IIf(IsDBNull(Mydel.Fields("contactperson").Value), "", Mydel.Fields("contactperson").Value), "'", "")

                MyPFaxStr = Replace(IIf(IsDBNull(Mydel.Fields("faxno").Value), "", Mydel.Fields("faxno").Value), "'", "")

                MyPEmailStr = Replace(IIf(IsDBNull(Mydel.Fields("email").Value), "", Mydel.Fields("email").Value), "'", "")

                MyPdlnoStr = Replace(IIf(IsDBNull(Mydel.Fields("dlno").Value), "", Mydel.Fields("dlno").Value), "'", "")

                MyPPincodeStr = Replace(IIf(IsDBNull(Mydel.Fields("pincode").Value), "", Mydel.Fields("pincode").Value), "'", "")


                ' The grid grows by one row per kept party, and the new row is always Rows - 1.
                dg.Rows = dg.Rows + 1

                ' The flex grid needs more rows than fixed rows, so the header is made fixed only
                ' once the first data row exists; with no qualifying party the grid holds just the
                ' unfixed header row.
                If dg.Rows = 2 Then
                    dg.FixedRows = 1
                End If

                dg.set_TextMatrix(dg.Rows - 1, 1, MyPCodeStr)
                dg.set_TextMatrix(dg.Rows - 1, 2, MyPReportStr)
                ' This format keeps two to four decimals, so 1234.5 shows as "1234.50" and
                ' 12.34567 as "12.3457".
                dg.set_TextMatrix(dg.Rows - 1, 3, Format(vbalance, "#######0.00##"))

                dg.set_TextMatrix(dg.Rows - 1, 4, MyPPhone1Str)
                dg.set_TextMatrix(dg.Rows - 1, 5, MyPPhone2Str)
                dg.set_TextMatrix(dg.Rows - 1, 6, MyPPhone3Str)

                dg.set_TextMatrix(dg.Rows - 1, 7, MyPAdd1Str)
                dg.set_TextMatrix(dg.Rows - 1, 8, MyPAdd2Str)
                dg.set_TextMatrix(dg.Rows - 1, 9, MyPAdd3Str)
                dg.set_TextMatrix(dg.Rows - 1, 10, MyPCityStr)
                dg.set_TextMatrix(dg.Rows - 1, 11, MyPStateStr)
                dg.set_TextMatrix(dg.Rows - 1, 12, MyPBSTNoStr)
                dg.set_TextMatrix(dg.Rows - 1, 13, MyPCSTNoStr)
                dg.set_TextMatrix(dg.Rows - 1, 14, MyPContPersonStr)
                dg.set_TextMatrix(dg.Rows - 1, 15, MyPFaxStr)
                dg.set_TextMatrix(dg.Rows - 1, 16, MyPEmailStr)
                dg.set_TextMatrix(dg.Rows - 1, 17, MyPdlnoStr)
                dg.set_TextMatrix(dg.Rows - 1, 18, MyPPincodeStr)


                ' Each new row starts with status 0 in the hidden column 19.
                dg.set_TextMatrix(dg.Rows - 1, 19, 0)

                ' CellPicture and CellPictureAlignment act on the current cell, so Col and Row are
                ' first moved to column 0 of the new row; alignment 4 centres the picture.
                dg.Col = 0
                dg.Row = dg.Rows - 1
                dg.CellPicture = Image1.Image
                dg.CellPictureAlignment = 4
            End If
            Mydel.MoveNext()

        End While

        ' The recordset is closed only after the loop has walked every returned party.
        Mydel.Close()


    End Sub


End Module
