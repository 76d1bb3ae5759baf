' Empties a fixed set of scratch tables, runs type-ahead search and one-time sorting on a
' hierarchical flex grid, and subtracts a quantity from packing detail lines, clearing the pack
' header's invoice link once no quantity remains. The grid function stores its sort state in each
' column's ColData, so repeated calls sort a column once and afterwards only search it. The
' packing routine works on one product and batch line per call, and a follow-up count decides
' whether the header is released. Each routine runs under On Error Resume Next, so failures pass
' silently.
Imports ADODB.DataTypeEnum
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports pmsCommonNet4v2
Imports pmsNet4.pms10
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports SK_Mod_aff.sk_Mod_Utill
Imports System.Web.Script.Serialization

Partial Module PmsUtl
    ''' <summary>
    ''' Deletes all rows from each listed table that exists on pms.G_Con, leaving the table
    ''' definitions in place.
    ''' </summary>
    Public Sub asDeleteDataFromTempTable()
        On Error Resume Next
        Dim tblname As String = String.Empty
        Dim TblList As String = String.Empty
        Dim Tbl() As String
        Dim tblName1 As String = String.Empty

        ' Entries are trimmed before use; a hyphenated name such as tempFormRG23D-Backup works
        ' only because every name is wrapped in square brackets in the DELETE.
        TblList = "temp,temp00VatDetail,temp01Sale,temp02Tout,temp03Purchase,temp04Tin,temp05Debit,temp06Credit,temp1,temp3,temp333,tempFormCreditAvailed,tempFormDutyBalance,tempFormExciseComputation,tempFormIV,tempFormPLA,tempFormRemovalRegister,tempFormRG23APart1,tempFormRG23APart2,tempFormRG23D,tempFormRG23D-Backup,tempgroup,tempmoney,tempPartyWiseVatCalculation,TempPtr,tempSixMonthBackCredit,tempSixMonthBackDebit,tempTaxVatCalculation,tempTaxVatCalculationInvoiceWise"

        Tbl = Split(TblList, ",")
        Dim i As Int16

        For i = LBound(Tbl) To UBound(Tbl)
            tblName1 = Trim(Tbl(i))
            ' The existence check keeps a missing table from failing; any other failed delete is
            ' skipped and the loop continues.
            If Sk_Mod_Req_Globalfunction.as_CheckTableExisting(tblName1) = True Then
                tblname = "delete * from [" & tblName1 & "]"
                pms.G_Con.Execute(tblname)
            End If
        Next
        tblname = Nothing

        TblList = Nothing
        tblName1 = Nothing
        Tbl = Nothing
    End Sub

    ''' <summary>
    ''' P_Lbl holds the typed text, P_Col the column, and P_Lbl2 an optional column number that gets
    ''' separate handling; P_Lbl.Tag decides where the search starts.
    ''' </summary>
    Public Function SK_ResetgridtextMultiColWnd_ListGrid_WithHeader(ByRef Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Lbl As System.Windows.Forms.Label, ByRef P_Col As Object, ByRef P_Lbl2 As System.Windows.Forms.Label) As Object
        On Error Resume Next
        Dim P_ColNo As Object

        Dim P As String, P1 As String
        Dim strMatch As String = String.Empty
        Dim strFromGrid As String = String.Empty

        Dim j As Integer

        Dim intcolumn As Integer

        Dim introw As Integer

        Dim intStartRow As Integer


        Dim strStr As String = String.Empty
        Dim strStr1 As String = String.Empty

        Dim intSCol As Integer

        Dim intERow As Integer

        Dim strStr2 As String = String.Empty


        Dim intx As Integer

        strStr2 = P_Lbl.Text
        If strStr2 <> "" Then

            intERow = Tgt.Rows

            intSCol = Tgt.Col

            ' A ColData of 0 means this routine has not yet sorted the column; after sorting it is
            ' set to 10 and every other column is reset to 0, so the sort runs once per column
            ' change.
            If Val(CStr(Tgt.get_ColData(P_Col))) = 0 Then
                Tgt.Sort = 0
                Tgt.Refresh()

                Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)

                If LTrim(RTrim(P_Lbl2.Text)) <> "" Then
                    If P_Col = Val(P_Lbl2.Text) Then
                        Tgt.Cols = Tgt.Cols + 1

                        For introw = 1 To Tgt.Rows - 1

                            ' Appending 1 and reversing twice through Val keeps the trailing
                            ' digits plus that 1: AB12 becomes AB121, reversed 121BA, Val 121,
                            ' reversed back 121.
                            strStr1 = Tgt.get_TextMatrix(introw, P_Col) & "1"
                            strStr = Val(StrReverse(strStr1))
                            Tgt.set_TextMatrix(introw, Tgt.Cols - 1, Val(StrReverse(strStr)))
                        Next
                        Tgt.Col = Tgt.Cols - 1
                        Tgt.Cols = Tgt.Cols - 1
                        Tgt.Col = P_Col

                    Else

                        ' Sort 1 is generic ascending and 5 is case-insensitive string ascending,
                        ' chosen by whether the current cell is numeric.
                        If IsNumeric(LTrim(RTrim(Tgt.Text))) Then
                            Tgt.Sort = 1
                            Tgt.Refresh()
                        Else
                            Tgt.Sort = 5
                            Tgt.Refresh()
                        End If

                    End If
                Else
                    If IsNumeric(LTrim(RTrim(Tgt.Text))) Then
                        Tgt.Sort = 1
                        Tgt.Refresh()
                    Else
                        Tgt.Sort = 5
                        Tgt.Refresh()
                    End If
                End If

                For intx = 0 To Tgt.Cols - 1
                    If intx <> P_Col Then
                        Tgt.set_ColData(intx, 0)
                    End If
                Next
                Tgt.set_ColData(P_Col, 10)
            Else
                Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            End If

            intERow = Tgt.Rows

            intSCol = Tgt.Col

            ' An empty Tag restarts at row 1; otherwise the search continues from the current row,
            ' which can match again.
            If P_Lbl.Tag = "" Then
                intStartRow = 1
            Else
                intStartRow = Tgt.Row
            End If

            For j = intStartRow To intERow - 1

                ' Only the first Len(trimmed text) characters of each cell are compared,
                ' case-insensitively, so ab matches ABC; the first hit is scrolled to the top,
                ' selected and highlighted.
                intcolumn = Len(Trim(strStr2))
                strFromGrid = Tgt.get_TextMatrix(j, intSCol)

                strMatch = strStr2
                P = Left(strFromGrid, intcolumn)
                If UCase(strMatch) = UCase(P) Then
                    Tgt.TopRow = j
                    Tgt.Row = j
                    Tgt.Col = intSCol
                    Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
                    Exit For
                End If


            Next
        Else
            ' With no text, the highlight is cleared, the column is sorted once if needed, and the
            ' first data row is selected.
            Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            If Val(CStr(Tgt.get_ColData(P_Col))) = 0 Then
                Tgt.Sort = 0
                Tgt.Refresh()
                Tgt.Refresh()
                Tgt.set_ColData(P_Col, 10)
            End If
            Tgt.TopRow = 1
            Tgt.Row = 1


            Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End If
        Return P_ColNo
    End Function


    ''' <summary>
    ''' 1. Packing Number are used to Sales and Tout Bill
    ''' 2. Tout Bill Only One Entry in Packing Number ( that is purchase No )
    ''' 3. Sales it is Multiple Entry through Packing Numbers.
    ''' </summary>
    Public Sub asManipulatePacking(ByRef PackNo As Integer, ByRef Qty As Double, ByRef invno As String, ByRef InvType As String, ByRef asProductCode As Integer, ByRef asBatchNO As String)
        On Error Resume Next
        Dim strsql As String = String.Empty
        Dim Blnconvert As Boolean = False
        Dim rst As Access.Dao.Recordset
        ' Only a positive pack number reduces the packdetail line matched by pack, invoice type,
        ' product and batch; string values have single quotes doubled.
        If PackNo > 0 Then
            strsql = "Update packdetail set ConvQty=ConvQty-" & Qty & ", Conv_Inv='',ConV_InvType='' WHERE invno='" & PackNo & "' and Conv_InvType='" & Replace(InvType, "'", "''") & "' and pno1=" & asProductCode & " and batchno='" & Replace(asBatchNO, "'", "''") & "'"
            pms.Db.Execute(strsql)
        End If

        ' A COUNT query returns one row, so the RecordCount test passes and the decision rests on
        ' tot; this count runs even when PackNo is not positive.
        strsql = "select count(*) as tot from packdetail where convqty>0 and Conv_InvType='" & Replace(InvType, "'", "''") & "' and invno='" & PackNo & "'"
        rst = pms.Db.OpenRecordset(strsql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rst.RecordCount > 0 Then
            If rst.Fields("tot").Value = 0 Then
                ' With no quantity left, SALE clears convert and con_inv, and any other type
                ' clears Convert_Tout and Con_InvTout, but only where the stored invoice equals
                ' invno.
                If InvType = "SALE" Then
                    strsql = "Update pack set convert=false, con_inv='' WHERE invno='" & PackNo & "' and con_inv='" & Replace(invno, "'", "''") & "'"
                Else
                    strsql = "Update pack set Convert_Tout=false, Con_InvTout='' WHERE invno='" & PackNo & "' and Con_InvTout='" & Replace(invno, "'", "''") & "'"
                End If
                pms.Db.Execute(strsql)
            End If
        End If

    End Sub

End Module
