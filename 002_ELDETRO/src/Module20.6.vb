' Helpers for the product screen (Form4) that check whether a product number is used anywhere,
' read numeric and text settings from the parameter table, and manage one photograph file per
' product. A picture chosen by browsing is shown in Image3 and its full path goes into Text53.
' RkCreatFolderForProductImage then copies it into WArea\ProductPhotograph under a name built from
' the product number and replaces Text53 with that bare name. rKReadProductImage rebuilds the same
' name to show the picture, and the delete routines remove the file named by
' Product.ImgProductPath. Every routine uses On Error Resume Next, so a failure leaves defaults
' (0, empty text, unchanged controls) rather than raising.
Imports PMSWNET.Common

Imports Common1.KbModCommonForAll
Imports Common1.KbModCommDt4Prog
Imports Common1.KbModCommonSqlStr

Imports pmsCommonValidation.KbModCommonestValidation

Partial Module Module20

    ' CHECK FOR CHANGE OF PNO IN VERY BEGING-----------------------------------------------------------------------

    Public Function FindProduct(ByVal pno As Long) As Integer
        On Error Resume Next
        Dim ss As String = String.Empty : Dim p1 As Integer
        Dim qaddr As String = String.Empty : Dim add1 As String = String.Empty
        Dim ss1 As String = String.Empty : Dim ss2 As String = String.Empty
        Dim ss3 As String = String.Empty : Dim ss4 As String = String.Empty
        Dim ss5 As String = String.Empty : Dim ss6 As String = String.Empty
        Dim ss7 As String = String.Empty : Dim ss8 As String = String.Empty
        Dim ss9 As String = String.Empty : Dim ss10 As String = String.Empty
        Dim ss11 As String = String.Empty : Dim ss12 As String = String.Empty
        Dim ss13 As String = String.Empty : Dim ss14 As String = String.Empty
        Dim ss15 As String = String.Empty : Dim ss16 As String = String.Empty
        Dim ss17 As String = String.Empty : Dim ss18 As String = String.Empty
        Dim ss19 As String = String.Empty : Dim ss20 As String = String.Empty
        Dim ss21 As String = String.Empty : Dim ss22 As String = String.Empty
        Dim ss23 As String = String.Empty : Dim ss24 As String = String.Empty
        Dim ss25 As String = String.Empty : Dim ss26 As String = String.Empty

        ' Round-trips the number through text and back to Long, so pno keeps the same value.
        pno = pno.ToString.Trim

        ' Every branch selects the searched number itself, and UNION drops duplicate rows, so each
        ' combined query returns at most one row. That row appears if the number occurs in any
        ' listed table.
        ss = "select pno1 from saledetail where pno1 = " & pno.ToString & "  "
        ss25 = " union select pno1 from transferoutdetail where pno1 = " & pno.ToString
        ss24 = " union  select pno1 from replaceoutdetail where pno1 = " & pno.ToString
        ss23 = " union  select pno1 from sampledetail where pno1 = " & pno.ToString
        ss22 = " union  select pno1 from debitdetail where pno1 = " & pno.ToString
        ss21 = " union  select pno1 from breakagedetail where pno1 = " & pno.ToString
        ss20 = " union  select pno1 from holddetail where pno1 = " & pno.ToString
        ss19 = " union  select pno1 from packdetail where pno1 = " & pno.ToString
        ss18 = " union  select pno1 from shortagedetail where pno1 = " & pno.ToString
        ss17 = " union  select pno1 from salesreturndetail where pno1 = " & pno.ToString
        ss16 = " union  select pno1 from purchasedetail where pno1 = " & pno.ToString
        ss15 = " union select pno1 from transferindetail where pno1 = " & pno.ToString
        ss13 = " union select pno1 from replaceindetail where pno1 = " & pno.ToString
        ss14 = " union select pno1 from creditdetail where pno1 = " & pno.ToString

        ss12 = " union select pno1 from surplusdetail where pno1 = " & pno.ToString
        ss11 = " select pno1 from releasedetail where pno1 = " & pno.ToString
        ss10 = " union select pno1 from challandetail where pno1 = " & pno.ToString
        ss9 = " union select pno1 from companyorderdetail where pno1 = " & pno.ToString
        ss8 = " union select pno1 from companyschemedetail where pno1 = " & pno.ToString
        ss7 = " union select pno1 from orderdetail where pno1 = " & pno.ToString
        ss6 = " union  select pno1 from toutreturndetail where pno1 = " & pno.ToString
        ss5 = " union select pno as pno1 from inventorydetail where pno = " & pno.ToString
        ss4 = " union  select pno as pno1 from readytodispatchdetail where pno = " & pno.ToString
        ss3 = " union  select pno as pno1 from transitdetail where pno = " & pno.ToString
        ss2 = " union  select pno as pno1 from targetdetail where pno = " & pno.ToString
        ' Discount rows and the three product columns of scheme are also searched, so a product
        ' used only as a discount code or a scheme product still counts as used.
        add1 = " union select prodcode as pno1  from discount where prodcode = " & pno.ToString
        qaddr = " union select pnoon as pno1  from scheme where pnoon = " & pno.ToString
        ss1 = " union select pnofrom as pno1  from scheme where pnofrom = " & pno.ToString
        ss26 = " union select pnofrom1 as pno1  from scheme where pnofrom1 = " & pno.ToString

        ' The tables are split across two UNION queries, and their row counts are added, so the
        ' result is 0, 1 or 2. For example, a product found only in orderdetail and discount gives
        ' 0 + 1 = 1. Any nonzero value means the number is referenced.
        p1 = 0
        ss = ss & ss25 & ss24 & ss23 & ss22 & ss21 & ss20 & ss19 & ss18 & ss17 & ss16 & ss15 & ss14 & ss12
        Dim tmprs As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset(ss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        p1 = tmprs.RecordCount
        ss = ss11 & ss10 & ss9 & ss8 & ss7 & ss6 & ss5 & ss4 & ss3 & ss2 & add1 & qaddr & ss1 & ss26
        tmprs = pms.Db.OpenRecordset(ss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Errors are skipped, so a query that fails to open adds nothing to the total that has
        ' built up so far.
        p1 = p1 + tmprs.RecordCount : FindProduct = p1
        ss = Nothing : ss1 = Nothing : qaddr = Nothing : add1 = Nothing : ss2 = Nothing : ss3 = Nothing
        ss4 = Nothing : ss5 = Nothing : ss6 = Nothing : ss7 = Nothing : ss8 = Nothing : ss9 = Nothing
        ss10 = Nothing : ss11 = Nothing : ss12 = Nothing : ss13 = Nothing : ss14 = Nothing : ss15 = Nothing
        ss16 = Nothing : ss17 = Nothing : ss18 = Nothing : ss19 = Nothing : ss20 = Nothing : ss21 = Nothing
        ss22 = Nothing : ss23 = Nothing : ss24 = Nothing : ss25 = Nothing : ss26 = Nothing : tmprs = Nothing
    End Function

    'STOCK RECORD ENTRY READ STOCK RECORD
    Public Function StockRecordRead(ByVal rKfrm As Form4) As Integer
        On Error Resume Next
        Dim tmprs As Microsoft.Office.Interop.Access.Dao.Recordset : Dim p1 As Integer
        Dim ss As String = String.Empty : Dim pnm As Integer
        ' Val reads only the leading numeric part of Text7, so "12abc" gives 12 and blank text
        ' gives 0.
        pnm = Val(rKfrm.Text7.Text) : ss = "select stock.* from stock where pno1 = " & pnm.ToString.Trim
        tmprs = pms.Db.OpenRecordset(ss, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If tmprs.RecordCount > 0 Then
            tmprs.MoveFirst()
        End If
        ' Walks every matching stock row to the end without reading any field.
        Do Until tmprs.EOF = True
            tmprs.MoveNext()
        Loop
        ' These frames are disabled and 1 is returned whatever the query found, including when it
        ' failed.
        rKfrm.Frame2.Enabled = False
        rKfrm.Frame4.Enabled = False
        rKfrm.Frame5.Enabled = False
        StockRecordRead = 1 : ss = Nothing : tmprs = Nothing
    End Function

    Public Function RkCheckduplicatePno() As Integer
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Looks up the parameter row named AllowedDuplicatePcode and returns its FieldValue1 as an
        ' Integer. Text such as "1" gives 1. A missing row, blank or non-numeric value leaves 0
        ' because the conversion error is skipped.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='AllowedDuplicatePcode'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        RkCheckduplicatePno = p1
    End Function

    Public Function RkCheckPnoNoMendatry() As Integer
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Same lookup pattern for ProductPnoStyle: the first matching row's FieldValue1 is
        ' converted to Integer, with 0 when absent or not numeric.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='ProductPnoStyle'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        RkCheckPnoNoMendatry = p1
    End Function

    Public Sub K_Id_Proof_Browsep(ByVal rKfrm As Form4, ByVal target As Object, Optional ByVal target1 As PictureBox = Nothing)
        On Error Resume Next
        Dim strRemove As String = String.Empty : Dim strBrowse As String = String.Empty
        Dim OpenFileDialog1 As New OpenFileDialog : Dim strFileSize As String = String.Empty
        With OpenFileDialog1
            ' The dialog opens in the working area and offers only picture extensions.
            .InitialDirectory = WArea
            .Filter = "Pictures (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg)|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg"
            .ShowDialog()
            If .FileName <> "" Then
                ' The chosen path is stored in target.Tag before the size check, so Tag holds it
                ' even when the file is rejected.
                target.Tag = .FileName : strFileSize = target.Tag
                Dim fn As String = strFileSize : Dim fileObj As New IO.FileInfo(fn) : Dim fileSize As Long = fileObj.Length
                ' 20971520 bytes is 20 × 1024 × 1024, so files above 20 MB are refused with a
                ' message, and nothing is shown or copied.
                If fileSize > 20971520 Then
                    MsgBox("Your Pictures File size " & Format((fileSize / 1024) / 1024, ".##") & "MB which is Max of 20MB. Please Upload Below of 2MB File.")
                    Exit Sub
                Else
                    ' Loads the picture from the dialog's own stream. Text53 receives the full
                    ' source path, which RkCreatFolderForProductImage later uses as the copy
                    ' source.
                    rKfrm.Image3.Image = Image.FromStream(.OpenFile())
                    rKfrm.Text53.Text = ""
                    rKfrm.Text53.Text = strFileSize
                    strBrowse = "BROWSE" : strRemove = "REMOVE"
                    ' The button caption follows the picture state: BROWSE when Image3 is empty,
                    ' REMOVE when it holds a picture.
                    If IsNothing(rKfrm.Image3.Image) = True Then
                        rKfrm.Command17.Text = strBrowse
                    Else
                        rKfrm.Command17.Text = strRemove
                    End If
                End If
            End If
        End With
        OpenFileDialog1.Dispose()
        If CDbl(target.Image) = 0 Then Exit Sub
        strRemove = Nothing : strBrowse = Nothing : strFileSize = Nothing
    End Sub

    Public Function rKcNoStopCursorTinToutTax() As Integer 'Stop CursoreShowFilm into Show Toutgrid in Sales Entry
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Reads the NoStopCurTinToutTaxProd setting as an Integer, returning 0 when the row is
        ' missing or its value is not numeric.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='NoStopCurTinToutTaxProd'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        rKcNoStopCursorTinToutTax = p1
    End Function

    Public Function rKcNoProductWtCap() As Integer
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Returns the ProductWtCaption setting's FieldValue1 as an Integer, defaulting to 0.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='ProductWtCaption'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        rKcNoProductWtCap = p1
    End Function

    Public Function rKcNoProductWtCapStr() As String
        On Error Resume Next
        Dim pstr As String = ""
        ' Reads the same ProductWtCaption row as rKcNoProductWtCap, but returns its asFontName
        ' column as text, or "" when no row matches.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='ProductWtCaption'", False, 0, False)
        If MyRow.Length > 0 Then pstr = MyRow(0)("asFontName").ToString
        rKcNoProductWtCapStr = pstr
    End Function

    Public Function rKProductWtTextFormat() As Integer
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Integer value of PRODUCTWTFORMAT, defaulting to 0.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='PRODUCTWTFORMAT'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        rKProductWtTextFormat = p1
    End Function

    Public Function rKProductCaseTextFormat() As Integer
        On Error Resume Next
        Dim p1 As Integer = 0
        ' Integer value of PRODUCTCSFORMAT, defaulting to 0.
        Dim MyRow As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='PRODUCTCSFORMAT'", False, 0, False)
        If MyRow.Length > 0 Then p1 = MyRow(0)("FieldValue1").ToString
        rKProductCaseTextFormat = p1
    End Function

    Private Function RkParseProductDecimal(ByVal value As String) As Decimal
        On Error Resume Next
        ' Nothing, blank and unparsable text all give 0. "12.50" gives 12.5, parsed with the
        ' current culture's number format.
        If value Is Nothing OrElse value.Trim = "" Then Return 0

        Dim parsedValue As Decimal

        If Decimal.TryParse(value.Trim, parsedValue) Then Return parsedValue
        Return 0
    End Function

    Private Function RkFormatProductNumber(ByVal value As Object,
                                       ByVal allowDecimal As Boolean) As String
        On Error Resume Next
        ' Database nulls become empty text rather than a number.
        If IsDBNull(value) Then Return ""

        If allowDecimal Then
            ' "0.###########" keeps up to eleven decimal places and drops trailing zeros, so
            ' 12.500 gives "12.5" and 7 gives "7". The "0" pattern gives no decimals, so 12.4
            ' gives "12".
            Return Format(CDec(value), "0.###########")
        Else
            Return Format(CDec(value), "0")
        End If
    End Function

    Public Sub RkCreatFolderForProductImage(ByVal rKfrm As Form4, Optional ByVal PrdImageName As String = "")
        On Error Resume Next

        Dim CmdAdd As String = String.Empty : Dim code As Long : Dim rsAdd As String = String.Empty
        Dim rsAdd1 As String = String.Empty : Dim rsAdd2 As ADODB.Recordset : Dim NewImgPath As String = String.Empty
        Dim pno As Long : Dim fs As New IWshRuntimeLibrary.FileSystemObject : Dim fs1 As New IWshRuntimeLibrary.FileSystemObject
        Dim fs2 As New IWshRuntimeLibrary.FileSystemObject : Dim ImgpathOnly() As String : Dim new_imgstrTmp As String = String.Empty
        Dim ssPicType1 As String = String.Empty : Dim ImgpathOnlyOnAddtxt() As String : Dim ImgNameOnly As String = String.Empty
        Dim tmpRs As ADODB.Recordset : Dim fss11 As New IWshRuntimeLibrary.FileSystemObject : Dim strDeleteImgPath As String = String.Empty

        With rKfrm
            If pms.Menu4 = 501 Then
                pno = Val(.Text7.Text)
            Else
                pno = Val(.Text7.Text)
            End If

            ' A non-empty Text53 means a picture should be stored. An empty Text53 falls through
            ' to the removal path below.
            If .Text53.Text.Trim.Length > 0 Then
                NewImgPath = WArea

                ' Creates the ProductPhotograph folder under the working area the first time it is
                ' needed.
                NewImgPath = WArea & "\ProductPhotograph"
                If fs.FolderExists(NewImgPath) = False Then
                    fs.CreateFolder(WArea & "\ProductPhotograph")
                End If : fs = Nothing

                ' The extension is whatever follows the last dot in the source path. With pno 42
                ' and Text53 "C:\pics\a.jpg", the destination is
                ' WArea\ProductPhotograph\imgprd000042.jpg.
                ImgpathOnly = Split(.Text53.Text, ".")
                ssPicType1 = ImgpathOnly(UBound(ImgpathOnly))
                new_imgstrTmp = WArea & "\ProductPhotograph\imgprd" & Microsoft.VisualBasic.Compatibility.VB6.Format(pno, "000000") & "." & ssPicType1
                ImgpathOnlyOnAddtxt = Split(.Text53.Text, "\")
                ImgNameOnly = .Text53.Text
                ' Both displayed bitmaps are disposed here. Callers must reload a picture
                ' afterwards, since Image1 can be the same object as Image3 (see
                ' rKReadProductImage).
                If .Image3.Image IsNot Nothing Then
                    .Image3.Image.Dispose()
                End If
                If .Image1.Image IsNot Nothing Then
                    .Image1.Image.Dispose()
                End If
                ' When the destination exists, Text53 is compared as a bare name inside the
                ' folder. If it already names the destination, which is the state left by a
                ' previous save, no copy is made. Otherwise the source overwrites the existing
                ' file.
                If fs2.FileExists(new_imgstrTmp) Then
                    ImgNameOnly = WArea & "\ProductPhotograph\" & ImgNameOnly
                    If ImgNameOnly = new_imgstrTmp Then
                    Else
                        ImgNameOnly = .Text53.Text
                        fs1.CopyFile(ImgNameOnly, new_imgstrTmp, True)
                    End If
                Else
                    fs1.CopyFile(ImgNameOnly, new_imgstrTmp, True)
                End If
                fs2 = Nothing : fs1 = Nothing

                ' Text53 ends holding only the stored file name, e.g. imgprd000042.jpg, not the
                ' full source path.
                ImgpathOnlyOnAddtxt = Split(new_imgstrTmp, "\")
                ImgNameOnly = ImgpathOnlyOnAddtxt(UBound(ImgpathOnlyOnAddtxt))
                .Text53.Text = ImgNameOnly
            Else
                ' Removal runs only when TxtRemoveFileName has text. The stored name is looked up
                ' by product number, and the file is deleted if it exists.
                If .TxtRemoveFileName.Text.Trim.Length > 0 Then
                    tmpRs = New ADODB.Recordset
                    code = pno
                    If tmpRs.State = 1 Then
                        tmpRs.Close()
                    End If
                    strDeleteImgPath = "Select ImgProductPath from Product Where pno1=" & code & "" & ""
                    tmpRs.Open(strDeleteImgPath, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If tmpRs.EOF = False Then
                        If IsDBNull(tmpRs.Fields("ImgProductPath").Value) = False Then
                            ' This path is built from the application's directory, not from WArea
                            ' as in the copy above.
                            strDeleteImgPath = My.Application.Info.DirectoryPath & "\ProductPhotograph\" & tmpRs.Fields("ImgProductPath").Value
                            If fss11.FileExists(strDeleteImgPath) = True Then
                                fss11.DeleteFile(strDeleteImgPath)
                            End If
                        End If
                    End If
                    fss11 = Nothing
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Deletes the photograph file named by the product's ImgProductPath without any condition on
    ''' form fields. A null ImgProductPath or a missing file leaves everything unchanged.
    ''' </summary>
    Public Sub RkDeleteProductPhotographProductImg(ByVal rKfrm As Form4)
        On Error Resume Next

        Dim CmdAdd As String = String.Empty : Dim code As Integer = 0 : Dim rs As New ADODB.Recordset
        Dim fs11 As New IWshRuntimeLibrary.FileSystemObject : Dim strDeleteImgPath As String = String.Empty
        Dim strpno As Integer = 0

        With rKfrm
            If pms.Menu4 = 501 Then
                strpno = Val(.Text7.Text)
            Else
                strpno = Val(.Text7.Text)
            End If

            code = strpno
            If rs.State = 1 Then
                rs.Close()
            End If

            strDeleteImgPath = "Select ImgProductPath from Product Where pno1=" & code & "" & ""
            rs.Open(strDeleteImgPath, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If rs.EOF = False Then
                If IsDBNull(rs.Fields("ImgProductPath").Value) = False Then
                    ' The file is resolved under the application's directory\ProductPhotograph.
                    strDeleteImgPath = My.Application.Info.DirectoryPath & "\ProductPhotograph\" & rs.Fields("ImgProductPath").Value
                    If fs11.FileExists(strDeleteImgPath) = True Then
                        fs11.DeleteFile(strDeleteImgPath)
                    End If
                End If
            End If
            fs11 = Nothing
        End With
        CmdAdd = Nothing : rs = Nothing : strDeleteImgPath = Nothing
    End Sub

    ' For Product Wise Display Photograph When Click To Edit TO Update
    Public Sub rKReadProductImage(ByVal rKfrm As Form4)
        On Error Resume Next
        Dim strRemove As String = String.Empty : Dim strBrowse As String = String.Empty : Dim CmdAdd As String = String.Empty
        Dim code As Integer : Dim code1 As Integer = 0 : Dim rsAdd1 As String = String.Empty : Dim rsAdd2 As New ADODB.Recordset
        Dim ImgpathOnlyOnAddtxt() As String : Dim ImgNameOnly As String = String.Empty : Dim ImgpathOnly() As String
        Dim ssPicType1 As String = String.Empty

        With rKfrm
            ' The product number comes from Text7 through Val, so non-numeric text looks up
            ' product 0.
            code1 = Val(.Text7.Text) : code = code1

            If rsAdd2.State = 1 Then
                rsAdd2.Close()
            End If
            rsAdd1 = "Select ImgProductPath from Product Where pno1=" & code & "" & ""
            rsAdd2.Open(rsAdd1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If rsAdd2.EOF = False Then
                If IsDBNull(rsAdd2.Fields("ImgProductPath").Value) = False Then
                    If rsAdd2.Fields("ImgProductPath").Value <> "" Then
                        ' Only the extension of the stored value is used. The path actually opened
                        ' is rebuilt from the product number, so stored "imgprd000042.jpg" with
                        ' code 42 opens WArea\ProductPhotograph\imgPrd000042.jpg.
                        ImgpathOnlyOnAddtxt = Split(rsAdd2.Fields("ImgProductPath").Value, "\")
                        ImgNameOnly = ImgpathOnlyOnAddtxt(UBound(ImgpathOnlyOnAddtxt))
                        rsAdd1 = ""
                        rsAdd1 = WArea & "\ProductPhotograph\" & ImgNameOnly
                        ImgpathOnly = Split(rsAdd1, ".")
                        ssPicType1 = ImgpathOnly(UBound(ImgpathOnly))
                        rsAdd1 = WArea & "\ProductPhotograph\imgPrd" & Format(code, "000000") & "." & ssPicType1
                        ' Image3 is cleared before loading. If the file cannot be opened, the
                        ' skipped error leaves Image3 empty and the caption below becomes BROWSE.
                        .Image3.Image = Nothing
                        Dim fileStream1 As IO.FileStream = IO.File.Open(rsAdd1, IO.FileMode.Open)
                        .Image3.Image = Image.FromStream(fileStream1)
                        fileStream1.Flush()
                        fileStream1.Close()

                        ' When product pictures are enabled, the preview frame moves to a fixed
                        ' position. Image1 is given the same Image object as Image3 rather than a
                        ' copy.
                        If .ChkProductImage.Checked = True Then
                            .FrmShowPicture.Left = 8460
                            .FrmShowPicture.Top = -90
                            .FrmShowPicture.Visible = True
                            .Image1.Image = .Image3.Image
                        End If
                    Else
                        ' An empty stored name hides the preview but leaves Image3 as it was. A
                        ' null name clears it as well, and no matching product row changes
                        ' nothing.
                        .FrmShowPicture.Visible = False
                    End If
                Else
                    .Image3.Image = Nothing
                    .FrmShowPicture.Visible = False
                End If
            End If
            strBrowse = "BROWSE" : strRemove = "REMOVE"
            ' The caption follows the final picture state, matching the rule used after browsing.
            If IsNothing(.Image3.Image) = True Then
                .Command17.Text = strBrowse
            Else
                .Command17.Text = strRemove
            End If
        End With
        strRemove = Nothing : strBrowse = Nothing : CmdAdd = Nothing : rsAdd1 = Nothing : code = 0 : code1 = 0
        rsAdd2 = Nothing : ImgpathOnlyOnAddtxt = Nothing : ImgNameOnly = Nothing : ImgpathOnly = Nothing : ssPicType1 = Nothing
    End Sub

End Module
