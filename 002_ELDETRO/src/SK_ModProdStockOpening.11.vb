' Reads product display settings and manages a product image for a stock entry form. The routines
' pick an image file, copy it into a ProductPhotograph folder under WArea named after the product
' number, store that name on the Product row and load it back for display. Forms are passed as
' late-bound Object, so controls such as TxtPno1, Text53, Image1 and Command5 are resolved by name
' at run time. Text53 carries the image path between steps: browsing fills it with the full path,
' the copy step replaces it with the bare file name, and the update step saves that value to
' ImgProductPath, so copy must run before update. Every routine uses On Error Resume Next, so a
' failing statement is skipped and execution goes on.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Drawing.Printing
Imports System.Web
Imports System.Web.HttpUtility
Imports Microsoft
Imports ADODB

Partial Module SK_ModProdStockOpening


    ''' <summary>
    ''' Returns the "prodcasesname" parameter as text, or an empty string when it is DBNull. If the
    ''' lookup or conversion raises an error, the String.Empty initial value is returned. The lookup
    ''' is called twice, once for the null test and once for the value.
    ''' </summary>
    Public Function NoOfCasesName() As String
        On Error Resume Next

        Dim kbNoOfCase As String = String.Empty
        If (IsDBNull((GetParameterDataTable("prodcasesname", False, 0)))) Then
            kbNoOfCase = ""
        Else
            kbNoOfCase = CStr(GetParameterDataTable("prodcasesname", False, 0))
        End If
        Return kbNoOfCase
    End Function
    ''' <summary>
    ''' Same pattern as NoOfCasesName, reading the "produnitsizename" parameter.
    ''' </summary>
    Public Function UnitSizeName() As String
        On Error Resume Next

        Dim kbUnitSizeName As String = String.Empty
        If (IsDBNull((GetParameterDataTable("produnitsizename", False, 0)))) Then
            kbUnitSizeName = ""
        Else
            kbUnitSizeName = CStr(GetParameterDataTable("produnitsizename", False, 0))
        End If
        Return kbUnitSizeName
    End Function
    ''' <summary>
    ''' Same pattern, reading the "proddpackname" parameter; the local variable name is shared with
    ''' UnitSizeName.
    ''' </summary>
    Public Function UnitPackName() As String
        On Error Resume Next

        Dim kbUnitSizeName As String = String.Empty
        If (IsDBNull((GetParameterDataTable("proddpackname", False, 0)))) Then
            kbUnitSizeName = ""
        Else
            kbUnitSizeName = CStr(GetParameterDataTable("proddpackname", False, 0))
        End If
        Return kbUnitSizeName
    End Function
    ''' <summary>
    ''' Tells the two stock schemas apart. It returns "PMSR" when the stock table has a
    ''' QUANTITYSTRIP column and "PMSW" otherwise.
    ''' </summary>
    Public Function asProjectType() As String

        On Error Resume Next

        Dim LsSQL As String = String.Empty
        ' Only the column list is inspected, so one row is enough, and an empty table still
        ' exposes its fields.
        LsSQL = "Select top 1 * from stock "
        Dim LsField As Object
        Dim LrRec As New ADODB.Recordset
        ' 3 is adOpenStatic, and -1 leaves the lock type unspecified; the recordset is only read.
        LrRec.Open(LsSQL, G_Con, 3, -1)
        Dim bQuantityStrip As Boolean = False
        For Each LsField In LrRec.Fields
            ' Column names are compared in upper case, so "QuantityStrip" also matches.
            If LsField.Name.ToString.ToUpper = "QUANTITYSTRIP" Then
                bQuantityStrip = True
                Exit For
            End If
        Next

        If Not LrRec Is Nothing Then LrRec.Close()

        If bQuantityStrip Then
            asProjectType = "PMSR"

        Else
            asProjectType = "PMSW"

        End If
        LsField = Nothing
        LsSQL = Nothing
        LrRec = Nothing
    End Function

    ''' <summary>
    ''' Shows an open-file dialog starting in WArea. For a chosen picture, it stores the full path
    ''' in target.Tag and frmPS.Text53 and shows the image both as target's background and in
    ''' frmPS.Image1. It then sets the Command5 caption to REMOVE when Image1 holds an image, or
    ''' BROWSER when it does not.
    ''' </summary>
    Public Sub rKidWiseImageBrowsep(ByRef target As Object, ByRef frmPS As Object, Optional ByRef target1 As PictureBox = Nothing)

        On Error Resume Next
        Dim Query As String = String.Empty
        Dim StrButtonText As String = String.Empty
        Dim StrOrignalPath As String = String.Empty
        Dim VarDialog As New OpenFileDialog()
        With VarDialog
            .InitialDirectory = WArea
            .Filter = "Pictures (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg)|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tiff;*.tif;*.webp;*.jfif;*.svg"

            ' The dialog result is not checked; a cancelled dialog leaves FileName empty, so the
            ' block below is skipped.
            .ShowDialog()
            If .FileName <> "" Then
                target.Tag = .FileName 'Image Open
                StrOrignalPath = target.Tag
                target.BackgroundImage = Bitmap.FromFile(.FileName)
                frmPS.Image1.Image = Bitmap.FromFile(.FileName)
                frmPS.Text53.Text = ""
                frmPS.Text53.Text = StrOrignalPath
                StrButtonText = "BROWSER"

                Query = "REMOVE"
                If IsNothing(frmPS.Image1.Image) Then
                    frmPS.Command5.Text = StrButtonText
                Else
                    frmPS.Command5.Text = Query
                End If
            End If

        End With
        VarDialog.Dispose()
        If Val(target.BackgroundImage) = 0 Then Exit Sub
        Query = Nothing
        StrButtonText = Nothing
        StrOrignalPath = Nothing

    End Sub
    ''' <summary>
    ''' Has two branches, chosen by Text53. When Text53 holds a path, the file is copied into
    ''' WArea\ProductPhotograph under a name built from the product number. When Text53 is empty but
    ''' TxtRemoveFileName has text, the file named in the product's ImgProductPath is deleted
    ''' instead.
    ''' </summary>
    Public Sub rKCreatFldForProductImageInStockEntry(ByRef rKfrm As Object)

        On Error Resume Next

        Dim sSQL As String = String.Empty
        Dim KeyPressed As Integer
        Dim StSourceFile As String = String.Empty
        Dim StImageFile As String = String.Empty
        Dim kingDestinationPath As String = String.Empty
        Dim kiinputPno As Integer
        Dim File As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        Dim FSO As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        Dim Array1() As String
        Dim StrExtention As String = String.Empty
        Dim Array2() As String
        Dim StrOrignalFileName As String = String.Empty
        Dim strArrayDynPath() As String
        Dim strDynamicPath As String = String.Empty
        Dim RsCheckProductImage As ADODB.Recordset = Nothing
        Dim fsoImageDelete As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        Dim StrImagePath As String = String.Empty
        With rKfrm
            kiinputPno = Val(.TxtPno1.Text)
            If .Text53.Text.ToString.Trim.Length > 0 Then


                kingDestinationPath = WArea
                StImageFile = WArea & "\ProductPhotograph"
                If Not File.FolderExists(StImageFile) Then
                    File.CreateFolder(WArea & "\ProductPhotograph")
                End If
                File = Nothing

                Array1 = Split(.Text53.Text, ".")
                ' The extension is the text after the last dot; for "C:\pics\shoe.front.JPG" this
                ' gives "JPG".
                StrExtention = Array1(UBound(Array1))


                ' Format pads the product number to six digits: product 42 with "JPG" gives
                ' "imgprd000042.JPG". Larger numbers keep all their digits.
                kingDestinationPath = WArea & "\ProductPhotograph\imgprd" & Format(kiinputPno, "000000") & "." & StrExtention

                Array2 = Split(.Text53.Text, "\")
                StrOrignalFileName = Array2(UBound(Array2))
                StSourceFile = ""
                StSourceFile = WArea & "\" & StrOrignalFileName


                ' True overwrites an existing image for the same product, so re-saving replaces
                ' rather than accumulates files.
                FSO.CopyFile(.Text53.Text, kingDestinationPath, True)
                FSO = Nothing

                strArrayDynPath = Split(kingDestinationPath, "\")
                strDynamicPath = strArrayDynPath(UBound(strArrayDynPath))
                ' Text53 now holds only the file name, e.g. "imgprd000042.JPG", which is what
                ' rKUpdateImageFromStockEntry writes to the database.
                .Text53.Text = strDynamicPath

            Else
                If .TxtRemoveFileName.Text.ToString.Trim.Length > 0 Then
                    RsCheckProductImage = New ADODB.Recordset

                    KeyPressed = kiinputPno
                    If RsCheckProductImage.State = ADODB.ObjectStateEnum.adStateOpen Then RsCheckProductImage.Close()

                    ' The key comes from Val of TxtPno1 stored in an Integer, so only a number is
                    ' placed in the SQL text.
                    sSQL = "Select ImgProductPath from Product Where pno1=" & KeyPressed & ""
                    RsCheckProductImage.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If Not RsCheckProductImage.EOF Then
                        If Not IsDBNull(RsCheckProductImage.Fields("ImgProductPath").Value) Then
                            ' The delete path is built from the application directory, while the
                            ' copy uses WArea; the two refer to the same folder only when WArea is
                            ' the application directory.
                            StrImagePath = My.Application.Info.DirectoryPath & "\ProductPhotograph\" & RsCheckProductImage.Fields("ImgProductPath").Value
                            If fsoImageDelete.FileExists(StrImagePath) Then
                                fsoImageDelete.DeleteFile(StrImagePath, False)
                            End If
                        End If
                    End If
                    fsoImageDelete = Nothing
                End If
            End If
        End With


        sSQL = Nothing
        KeyPressed = Nothing
        StSourceFile = Nothing
        StImageFile = Nothing
        kingDestinationPath = Nothing
        kiinputPno = Nothing
        Array1 = Nothing
        StrExtention = Nothing
        Array2 = Nothing
        StrOrignalFileName = Nothing
        strArrayDynPath = Nothing
        strDynamicPath = Nothing

        ' In the copy branch the recordset is never created, so the Nothing test keeps Close from
        ' being called on it.
        If Not RsCheckProductImage Is Nothing Then RsCheckProductImage.Close()
        RsCheckProductImage = Nothing
        StrImagePath = Nothing

    End Sub
    ''' <summary>
    ''' Writes the trimmed Text53 value into ImgProductPath of the first Product row whose pno1
    ''' matches TxtPno1. When no row matches, nothing is written.
    ''' </summary>
    Public Sub rKUpdateImageFromStockEntry(ByRef rKfrm As Object)
        On Error Resume Next
        Dim sSQL As String = String.Empty
        Dim KiCount As Integer
        Dim kiinputPno As Integer
        Dim kiKeyPress As Integer
        Dim RsCheckProductImage As ADODB.Recordset
        With rKfrm
            kiinputPno = Val(.TxtPno1.Text)


            RsCheckProductImage = New ADODB.Recordset

            kiKeyPress = kiinputPno
            If RsCheckProductImage.State = ADODB.ObjectStateEnum.adStateOpen Then RsCheckProductImage.Close()

            sSQL = "Select ImgProductPath from Product Where pno1=" & kiKeyPress & ""
            ' A static cursor gives a usable RecordCount, and the pessimistic lock lets the field
            ' be assigned and saved through this recordset.
            RsCheckProductImage.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            KiCount = RsCheckProductImage.RecordCount
            If KiCount > 0 Then
                RsCheckProductImage.Fields("ImgProductPath").Value = .Text53.Text.ToString.Trim
                ' adAffectCurrent saves only the current row, which is the first matching product.
                RsCheckProductImage.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                RsCheckProductImage.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
        End With


        sSQL = Nothing
        KiCount = Nothing
        kiinputPno = Nothing
        kiKeyPress = Nothing

        If Not RsCheckProductImage Is Nothing Then RsCheckProductImage.Close()


        RsCheckProductImage = Nothing
    End Sub

    ''' <summary>
    ''' Loads the Product row for TxtPno1. When ImgProductPath is non-empty and ChkProductImage is
    ''' checked, it shows the stored image in Image1 and makes FrmShowPicture visible. An empty path
    ''' clears Picture1 and Image1 and resets Label29. Finally it sets the Command5 caption to match
    ''' whether Image1 holds an image.
    ''' </summary>
    Public Sub rKReadProductImageFromStockEntry(ByRef rKFrm As Object)

        On Error Resume Next

        Dim sSQL As String = String.Empty
        Dim keyPressed As String = String.Empty
        Dim OpenDataPath As String = String.Empty
        Dim kipNo As Integer
        Dim kipNo1 As Long
        Dim RsCheckProductImage As New ADODB.Recordset
        With rKFrm

            kipNo1 = Val(.TxtPno1.Text)
            ' kipNo1 is Long; a product number beyond Integer range makes this assignment fail,
            ' and the error is skipped.
            kipNo = kipNo1

            If RsCheckProductImage.State = ADODB.ObjectStateEnum.adStateOpen Then
                If Not RsCheckProductImage Is Nothing Then RsCheckProductImage.Close()
            End If

            sSQL = "Select * from Product Where pno1=" & kipNo & ""
            RsCheckProductImage.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
            If Not RsCheckProductImage.EOF Then
                ' The value is converted to a string before the null test, so the empty-string
                ' test below is what separates products without an image.
                If Not IsDBNull(RsCheckProductImage.Fields("ImgProductPath").Value.ToString) Then
                    If RsCheckProductImage.Fields("ImgProductPath").Value.ToString <> "" Then
                        ' CheckState 1 means the box is checked; unchecked leaves the current
                        ' display unchanged.
                        If .ChkProductImage.CheckState = 1 Then
                            .Text53.Text = RsCheckProductImage.Fields("ImgProductPath").Value
                            Dim strArPath() As String = Split(RsCheckProductImage.Fields("ImgProductPath").Value, "\")
                            Dim strPath As String = strArPath(UBound(strArPath))
                            OpenDataPath = ""
                            OpenDataPath = WArea & "\ProductPhotograph\" & strPath
                            Dim ImgExt() As String = Split(OpenDataPath, ".")
                            Dim strExtention As String = ImgExt(UBound(ImgExt))
                            ' Only the extension comes from the stored value. The name is rebuilt
                            ' from the product number: product 42 with a stored "imgprd000042.JPG"
                            ' opens WArea\ProductPhotograph\imgPrd000042.JPG. That matches the
                            ' copied file because Windows file names ignore case.
                            OpenDataPath = WArea & "\ProductPhotograph\imgPrd" & Format(kipNo, "000000") & "." & strExtention
                            .Image1.Image = Nothing
                            Dim fs As FileStream = System.IO.
                                   File.Open(OpenDataPath, FileMode.Open)
                            .Image1.Image = System.Drawing.Bitmap.FromStream(fs)
                            fs.Flush()
                            fs.Close()
                            .FrmShowPicture.Visible = True
                        End If
                    Else
                        .Label29.Text = "Image"
                        .Picture1.BackgroundImage = Nothing
                        .Image1.image = Nothing
                    End If
                End If
            End If

            keyPressed = "BROWSER"
            Dim StrButtonText As String = "REMOVE"
            ' Command5 toggles between browsing for an image and removing the shown one.
            If IsNothing(.image1.image) Then
                .Command5.Text = keyPressed
            Else
                .Command5.Text = StrButtonText
            End If
        End With

    End Sub


End Module
