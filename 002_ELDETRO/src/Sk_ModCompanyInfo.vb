' Keeps the list of organisations (branches) in the Master table of the working Access database,
' and keeps the separate company database files that are cloned from it in step. SK_ShowAllCompany
' fills the organisation grid. Sk_PrepareComanyMasterForm and Sk_GetOrganisationInfo load the edit
' form: the other companies go into a checklist and the chosen company's details go into the text
' boxes. Sk_AcceptOrganisationInfo validates the form and writes the Master row, then builds a new
' company file through Sk_CreateCompany or rewrites the existing one through Sk_UpdateCompany. The
' two forms act as shared state: Sk_FrmOrglist.Text1 holds the master database path, and
' Sk_FrmOrganisationInfo.Text1 and Text22 hold the current company number and data file. Bank QR
' images are copied into a ProductPhotograph folder under WArea and read back into picture boxes,
' and most database work retries after a two-second pause when Access reports a lock.
Imports System.Data.OleDb
Imports DateFormatDll
Imports PmsGstValidationDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#Disable Warning BC42353 ' Function 'VerPass' appears to be void, but returns a value which cannot be ignored. Make sure to use the value returned by this function. Ignore / Block
Module Sk_ModCompanyInfo

    ''' <summary>
    ''' Pairs a column caption with a pixel width so SK_ShowAllCompany can build its grid columns
    ''' from one ordered array.
    ''' </summary>
    Public Class GridHeader
        Public Property Name As String
        Public Property Width As Integer
        Public Sub New(ByVal name As String, ByVal width As Integer)
            Me.Name = name
            Me.Width = width
        End Sub
    End Class
    ''' <summary>
    ''' Builds the ACE OLE DB 12.0 connection string for the given .accdb path and appends the
    ''' module-level password D_pwd. Every database this module opens goes through here, so a change
    ''' to D_pwd (see VerPass) affects every later connection.
    ''' </summary>
    Public Function Sk_GetConStr(ByRef P_FIle As String) As String
        Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & P_FIle & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
    End Function
    ''' <summary>
    ''' Loads Master rows as string arrays, rebuilds the 22 grid columns and selects the row for
    ''' company P_Cno. In hidden mode only rows with appstyle &gt;= 0 are shown. When P_Cno is 0 it
    ''' is replaced by the default company's number, and because it is ByRef the caller sees that
    ''' number. Example: companies 1, 2 and 5 with company 2 as default give P_Cno = 2 and select
    ''' row index 1; if no row matches, the last row is selected instead.
    ''' </summary>
    Public Sub SK_ShowAllCompany(Optional ByRef P_Cno As Integer = 0, Optional ByVal HidenMode As Boolean = False)
        ' Any error jumps to L0, which closes the open reader, command and connection. The grid is
        ' left as far as it got.
        On Error GoTo L0
        objErr.pmsDeleteExceptionTrackerFilejk("SK_ShowAllCompany_Merged")
        Dim Str As String = ""
        Dim M_WorkingFileName As String = ""
        Dim Con As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim RD As OleDbDataReader
        Dim rownum As Integer = -1
        With Sk_FrmOrglist
            ' The master database is WArea\MasterFile.accdb. Its path is stored in Text1, where
            ' the create, modify, delete and QR-reading routines read it back, so they depend on
            ' this routine having set it.
            .Text1.Text = WArea & "\" & MasterFile & ".accdb"
            .lblWorkingDirectory.Text = " Current Working Directory : " & WArea
            M_WorkingFileName = .Text1.Text
            Str = Sk_GetConStr(M_WorkingFileName)
            Con = New OleDbConnection(Str)
            Con.Open()
            ' The default company is looked up only when the caller supplied no company number.
            If P_Cno = 0 Then
                Cmd = New OleDbCommand("SELECT Companyno FROM Master WHERE Defaultcompany = True", Con)
                RD = Cmd.ExecuteReader
                If RD.Read Then
                    ' A null Companyno leaves P_Cno at 0. No row then matches, and the fallback
                    ' selects the last row.
                    If IsDBNull(RD("Companyno")) = False Then
                        P_Cno = Val(RD("Companyno").ToString)
                    End If
                End If
                RD.Close()
                Cmd.Dispose()
            End If
            ' The column order must match the headers array below. Companyno is the last field,
            ' and the selection check relies on that. Mid(datafile,2) drops the first character of
            ' Datafile, which is the leading backslash that Sk_CreateCompany returns and
            ' Sk_AcceptOrganisationInfo stores.
            Cmd = New OleDbCommand("Select name,mid(datafile,2),address1,address2,city,state,pincode,phone1,phone2,phone3,faxno,telegram,email,website,dlno,regno,bstno,cstno,nature,shortname,appstyle,companyno From Master " & IIf(HidenMode = True, "Where appstyle >= (0)", "") & "  order By companyno", Con)
            RD = Cmd.ExecuteReader()
            Dim rowCount As Integer = 0
            Dim data As New List(Of String())
            Dim rowno As Integer = 0
            While RD.Read()
                ' One string per field; database nulls become empty strings so every cell holds
                ' text.
                Dim row(RD.FieldCount - 1) As String
                ' Read Data into String Array
                For i As Integer = 0 To RD.FieldCount - 1
                    row(i) = If(IsDBNull(RD(i)), "", RD(i).ToString())
                    ' The last field is companyno. When it equals P_Cno, the index of the current
                    ' row is kept so the grid can select that row after loading.
                    If row(RD.FieldCount - 1) = P_Cno Then
                        rownum = rowno
                    End If
                Next
                data.Add(row)
                rowno += 1
            End While

            ' Close Reader After reading all values 
            RD.Close()
            ' Everything is now held in the list, so the reader and connection are released before
            ' the grid is touched.
            Cmd.Dispose()
            Con.Close()
            With .DataGridView1
                ' Set Grid Properties
                .Columns.Clear()
                ' Columns and rows are cleared first, so that calling this again after an add or
                ' delete does not stack duplicate columns.
                .Rows.Clear()
                ' With no blank new-row line, Rows.Count equals the number of companies, which the
                ' row-index checks below rely on.
                .AllowUserToAddRows = False
                .ColumnHeadersVisible = True

                ' Widths are in pixels. APP STYLE and NO get width 1, so their values stay in each
                ' row while the columns are almost invisible.
                Dim headers() As GridHeader = New GridHeader() {
                    New GridHeader("BRANCH NAME", 350),
                    New GridHeader("DATA FILE", 200),
                    New GridHeader("ADDRESS1", 300),
                    New GridHeader("ADDRESS2", 300),
                    New GridHeader("CITY", 200),
                    New GridHeader("STATE", 200),
                    New GridHeader("PINCODE", 100),
                    New GridHeader("PHONE1", 150),
                    New GridHeader("PHONE2", 150),
                    New GridHeader("PHONE3", 150),
                    New GridHeader("FAX NO", 150),
                    New GridHeader("TELEGRAM", 200),
                    New GridHeader("E-MAIL", 200),
                    New GridHeader("WEBSITE", 200),
                    New GridHeader("DL NO", 200),
                    New GridHeader("REG NO", 200),
                    New GridHeader("LST NO", 200),
                    New GridHeader("CST NO", 200),
                    New GridHeader("NATURE", 200),
                    New GridHeader("SHORT NAME", 200),
                    New GridHeader("APP STYLE", 1),
                    New GridHeader("NO", 1)
                    }

                ' Add Columns 
                For Each header As GridHeader In headers
                    ' Math.Max raises the width 1 to 5, the grid's default minimum column width.
                    ' Setting a width below that minimum makes DataGridView throw.
                    Dim column As New DataGridViewTextBoxColumn With {
                        .HeaderText = header.Name,
                        .Width = Math.Max(header.Width, 5),
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    }
                    column.DefaultCellStyle = New DataGridViewCellStyle With {
                        .Alignment = DataGridViewContentAlignment.MiddleLeft
                    }
                    .Columns.Add(column)
                Next

                ' Add Row data to the grid
                For Each row As String() In data
                    ' Each string in the array goes into the cell at the same position, so array
                    ' order equals column order.
                    .Rows.Add(row)
                Next

                ' Select the current company row, otherwise the last row
                If .Rows.Count > 0 Then
                    .ClearSelection()
                    ' The remembered index is used only if it is inside the grid.
                    ' FirstDisplayedScrollingRowIndex scrolls that row into view.
                    If rownum >= 0 AndAlso rownum < .Rows.Count Then
                        .Rows(rownum).Selected = True
                        .CurrentCell = .Rows(rownum).Cells(0)
                        .FirstDisplayedScrollingRowIndex = rownum
                    Else
                        ' Fallback when the company was not found: the last row becomes current.
                        Dim LastRowNo As Object = .Rows.Count - 1
                        .Rows(LastRowNo).Selected = True
                        .CurrentCell = .Rows(LastRowNo).Cells(0)
                        .FirstDisplayedScrollingRowIndex = LastRowNo
                    End If
                End If
            End With
        End With
        Exit Sub
L0:
        ' Resume Next inside the handler lets every cleanup step run even if an earlier one fails.
        ' A State of 0 means the connection is already closed.
        On Error Resume Next
        If RD IsNot Nothing AndAlso Not RD.IsClosed Then RD.Close()
        If Cmd IsNot Nothing Then Cmd.Dispose()
        If Con IsNot Nothing Then
            If Con.State <> 0 Then Con.Close()
            Con.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Fills List1 with "Name ( Datafile )" for every company except P_CompanyNo, and fills
    ''' ListData1 with the matching Companyno at the same index. Later routines use these parallel
    ''' lists to turn a checked item into a company number. Text1 gets P_CompanyNo when editing, or
    ''' a fresh number from SK_NewMultiIntSNo when adding. First-run setup data is applied only for
    ''' a new company, then the form is shown modally. The function sets no return value.
    ''' </summary>
    Public Function Sk_PrepareComanyMasterForm(Optional ByRef P_CompanyNo As Integer = 0, Optional ByVal firstRunSetup As FirstRunSetupData = Nothing)
        ' Errors are skipped statement by statement, so a failed query leaves the lists and Text1
        ' as they were.
        On Error Resume Next
        Dim I As Integer, K As Integer
        Dim Str As String = String.Empty
        Dim SQLStr As String = String.Empty
        Dim WorkingFileName As String = String.Empty
        Dim DT As DataTable
        Dim Cnn As New ADODB.Connection
        With Sk_FrmOrganisationInfo
            WorkingFileName = Sk_FrmOrglist.Text1.Text
            Str = Sk_GetConStr(WorkingFileName)
            If P_CompanyNo > 0 Then
                ' The company being edited is left out, so it cannot be checked as linked to
                ' itself.
                SQLStr = "SELECT * FROM Master WHERE Val(Companyno) <> '" & P_CompanyNo & "'"
            Else
                SQLStr = "SELECT * FROM Master"
            End If
            ' pmsFillDataTable takes the connection string, not an open connection.
            DT = pmsFillDataTable(SQLStr, Str)
            K = DT.Rows.Count

            ' With no rows returned, the two lists are not cleared and keep their earlier items.
            If K > 0 Then
                I = 0
                .List1.Items.Clear()
                .ListData1.Items.Clear()

                For Each dr As DataRow In DT.Rows

                    'Add Deatils To List1 and ListData1
                    .List1.Items.Add($"{dr("Name").ToString()} ( {dr("Datafile").ToString()} )")
                    ' ListData1 must stay index-aligned with List1. Sk_CreateCompany,
                    ' Sk_UpdateCompany and Sk_GetOrganisationInfo all read ListData1.Items(Z) for
                    ' List1 item Z.
                    .ListData1.Items.Add(dr("Companyno").ToString())
                    I = I + 1

                Next

            End If
            .Text1.Text = ""
            If P_CompanyNo > 0 Then
                .Text1.Text = P_CompanyNo
            Else
                ' The ADODB connection is opened only in the new-company branch, because
                ' SK_NewMultiIntSNo is the only call that needs it.
                Cnn.Open(Str)
                .Text1.Text = SK_NewMultiIntSNo("companyno", "Master", Cnn, Nothing, "")
            End If
            Cnn.Close()

            ' The first-run data is applied only when adding a company, never when an existing one
            ' is edited.
            If firstRunSetup IsNot Nothing AndAlso P_CompanyNo = 0 Then
                .ApplyFirstRunSetup(firstRunSetup)
            End If

            ' ShowDialog blocks until Sk_AcceptOrganisationInfo or the user closes the form, so
            ' the resets below run only after editing ends.
            .ShowDialog()
        End With
        I = 0
        K = 0
        Str = Nothing
        WorkingFileName = Nothing
        SQLStr = Nothing
    End Function

    ''' <summary>
    ''' When txtUploadQrCodepath holds a picked file, copies it to
    ''' WArea\ProductPhotograph\ImgBank1UPIQRCode.&lt;ext&gt;, creating the folder if needed. The
    ''' text box is then reduced to that bare file name, which Sk_CreateCompany and Sk_UpdateCompany
    ''' store in Bakn1QrCodeImage. Example: picking D:\pics\qr.png saves ImgBank1UPIQRCode.png and
    ''' leaves "ImgBank1UPIQRCode.png" in the box. When the box is empty but txtRemoveQrCode has
    ''' text, the stored image named in Master is deleted instead.
    ''' </summary>
    Public Sub UploadFirstBankInfoQrCodeSave(ByRef Sk_FrmOrganisationInfo As Object, Optional ByRef PrdImageName As String = "")
        ' Errors are skipped, so a failed copy still leaves the text box rewritten to the target
        ' file name.
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim ProCompCode As String = String.Empty
        Dim ImageDirectoryPath As String = String.Empty
        Dim ProcusrCode As String = String.Empty
        Dim CompanyNo As Integer
        Dim fsoObj As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        Dim fsoDelete As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        With Sk_FrmOrganisationInfo
            ' CompanyNo is taken from Text1 whether the form is adding or modifying.
            If .Command4.Text = "&Accept" Then
                CompanyNo = Val(.Text1.Text)
            Else
                CompanyNo = Val(.Text1.Text)
            End If
            If .txtUploadQrCodepath.Text.Trim.Length > 0 Then

                ' Save Product Photograph 
                ProcusrCode = WArea
                ImageDirectoryPath = WArea & "\" & "ProductPhotograph"
                If Not fsoObj.FolderExists(ImageDirectoryPath) Then
                    fsoObj.CreateFolder(WArea & "\" & "ProductPhotograph")
                End If
                fsoObj = Nothing

                ' The extension is the text after the last dot. A path with no dot yields one
                ' element, so the whole path becomes the extension.
                Dim Strarr() As String = Split(.txtUploadQrCodepath.Text, ".")
                Dim Strextention As String = Strarr(UBound(Strarr))
                Dim imageName As String = WArea & "\" & "ProductPhotograph" & "\" & "ImgBank1UPIQRCode" & "." & Strextention
                Dim arr() As String = Split(.txtUploadQrCodepath.Text, "\")
                Dim targetImage As String = .txtUploadQrCodepath.Text
                Dim fsoObjQrCode As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
                Dim fsoCopy As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
                ' If the target already exists, the box may already hold the saved name from an
                ' earlier save. For example, "ImgBank1UPIQRCode.png" prefixed with the folder
                ' equals imageName, and no copy is made, which avoids copying a file onto itself.
                If fsoObjQrCode.FileExists(imageName) Then
                    targetImage = WArea & "\" & "ProductPhotograph" & "\" & targetImage
                    If targetImage = imageName Then
                        'No Need Copy The File
                    Else
                        targetImage = .txtUploadQrCodepath.Text
                        ' Overwrite is True, so a new image with the same extension replaces the
                        ' old one. An older image with a different extension stays in the folder.
                        fsoCopy.CopyFile(targetImage, imageName, True)
                    End If
                Else
                    fsoCopy.CopyFile(targetImage, imageName, True)
                End If
                fsoObjQrCode = Nothing
                fsoCopy = Nothing
                Dim RecentProductPhoto() As String = Split(imageName, "\")
                Dim SaveFileName As String = RecentProductPhoto(UBound(RecentProductPhoto))
                ' Only the file name is kept. The folder is rebuilt from WArea when the image is
                ' read back.
                .txtUploadQrCodepath.Text = SaveFileName
            Else

                ' Delete Existing QR Code Image
                If .txtRemoveQrCode.Text.Trim.Length > 0 Then
                    Dim RsQrcode As New DataTable
                    ProCompCode = CompanyNo
                    ' Master is read through ADOStrcnn rather than the path in
                    ' Sk_FrmOrglist.Text1, and is matched on the numeric value of companyno.
                    Str = "Select Bakn1QrCodeImage From Master Where Val(companyno) = '" & ProCompCode & "'"
                    RsQrcode = pmsFillDataTable(Str, ADOStrcnn)
                    If RsQrcode.Rows.Count > 0 Then
                        If Not IsDBNull(RsQrcode.Rows(0)("Bakn1QrCodeImage").ToString()) Then
                            ' The file to delete is looked for under the application's own
                            ' directory in ProductPhotograph, using the stored name.
                            Dim Qrcodepath As String = $"{My.Application.Info.DirectoryPath}\ProductPhotograph\" & RsQrcode.Rows(0)("Bakn1QrCodeImage").ToString()
                            If fsoDelete.FileExists(Qrcodepath) Then
                                fsoDelete.DeleteFile(Qrcodepath, False)
                            End If
                        End If
                    End If
                    fsoDelete = Nothing
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same flow as UploadFirstBankInfoQrCodeSave for the second bank account. It uses
    ''' TxtScndQrCodePath, TxtRemoveScndQrCode, Bakn2QrCodeImage and the target name
    ''' ImgBank2UPIQRCode, so the two banks' images never overwrite each other.
    ''' </summary>
    Public Sub UploadSecondBankInfoQrCodeSave(ByRef Sk_FrmOrganisationInfo As Object, Optional ByRef PrdImageName As String = "")
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim ProCompCode As String = String.Empty
        Dim ImageDirectoryPath As String = String.Empty
        Dim ProcusrCode As String = String.Empty
        Dim CompanyNo As Integer
        Dim fsoObj As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        Dim fsoDelete As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
        With Sk_FrmOrganisationInfo
            If .Command4.Text = "&Accept" Then
                CompanyNo = Val(.Text1.Text)
            Else
                CompanyNo = Val(.Text1.Text)
            End If
            ' Save Product Photograph 
            If .TxtScndQrCodePath.Text.Trim.Length > 0 Then

                ProcusrCode = WArea
                ImageDirectoryPath = WArea & "\" & "ProductPhotograph"
                If Not fsoObj.FolderExists(ImageDirectoryPath) Then
                    fsoObj.CreateFolder(WArea & "\" & "ProductPhotograph")
                End If
                fsoObj = Nothing

                Dim Strarr() As String = Split(.TxtScndQrCodePath.Text, ".")
                Dim Strextention As String = Strarr(UBound(Strarr))
                ' The fixed target name makes each save for bank 2 replace the previous bank 2
                ' image with the same extension.
                Dim imageName As String = WArea & "\" & "ProductPhotograph" & "\" & "ImgBank2UPIQRCode" & "." & Strextention
                Dim arr() As String = Split(.TxtScndQrCodePath.Text, "\")
                Dim targetImage As String = .TxtScndQrCodePath.Text
                Dim fsoObjQrCode As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
                Dim fsoCopy As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
                If fsoObjQrCode.FileExists(imageName) Then
                    targetImage = WArea & "\" & "ProductPhotograph" & "\" & targetImage
                    If targetImage = imageName Then
                        'No Need Copy The File
                    Else
                        targetImage = .TxtScndQrCodePath.Text
                        fsoCopy.CopyFile(targetImage, imageName, True)
                    End If
                Else
                    fsoCopy.CopyFile(targetImage, imageName, True)
                End If
                fsoObjQrCode = Nothing
                fsoCopy = Nothing
                Dim RecentProductPhoto() As String = Split(imageName, "\")
                Dim SaveFileName As String = RecentProductPhoto(UBound(RecentProductPhoto))
                .TxtScndQrCodePath.Text = SaveFileName
            Else

                ' Delete Existing QR Code Image
                If .TxtRemoveScndQrCode.Text.Trim.Length > 0 Then
                    Dim RsQrcode As New DataTable
                    ProCompCode = CompanyNo
                    ' The bank 2 column is Bakn2QrCodeImage, spelled as it stands in the table.
                    Str = "Select Bakn2QrCodeImage From Master Where Val(companyno) = '" & ProCompCode & "'"
                    RsQrcode = pmsFillDataTable(Str, ADOStrcnn)
                    If RsQrcode.Rows.Count > 0 Then
                        If Not IsDBNull(RsQrcode.Rows(0)("Bakn2QrCodeImage").ToString()) Then
                            Dim ScndQrcodepath As String = $"{My.Application.Info.DirectoryPath}\ProductPhotograph\" & RsQrcode.Rows(0)("Bakn2QrCodeImage").ToString()
                            If fsoDelete.FileExists(ScndQrcodepath) Then
                                fsoDelete.DeleteFile(ScndQrcodepath, False)
                            End If
                        End If
                    End If
                    fsoDelete = Nothing
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the organisation form. It checks maintenance permission, saves pending QR images,
    ''' validates the required fields and asks for confirmation. In Accept mode the company number
    ''' is the highest Master number plus one, raised until no MasterFile&lt;number&gt;.accdb exists
    ''' in WArea; in Modify mode it comes from Text1. The Master row is then found or added and
    ''' filled from the form. A new company file is created through Sk_CreateCompany, with a
    ''' rollback if its administrator login fails; an existing file is rewritten through
    ''' Sk_UpdateCompany.
    ''' </summary>
    Public Sub Sk_AcceptOrganisationInfo(ByVal frm As Object)
        ' The permission check runs before the error handler is set, so a refusal exits with
        ' nothing touched.
        If JK_CanRunServerDatabaseMaintenance("Create or Modify Organisation Database", True) = False Then Exit Sub
        On Error GoTo L0
        Dim M_Msg As String = String.Empty
        Dim M_RecordCount1 As Integer, M_Companyno As Integer
        Dim M_UpdationString As String = String.Empty
        Dim M_checkingStr As String = String.Empty
        Dim M_Datafile As String = String.Empty
        Dim M_SelectString As String = String.Empty
        Dim M_WorkingFileName As String = String.Empty
        Dim J As Integer, K As Integer
        Dim M_SaveFile As String = String.Empty
        Dim M_MsgStr As String = ""
        Dim msgBtn As MsgBoxStyle
        Dim Msgtyp As String = ""
        Dim result As MsgBoxResult
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim Cnn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        ' The QR images are copied before validation, so they are saved even when validation or
        ' confirmation later stops the save. They must run before Sk_CreateCompany and
        ' Sk_UpdateCompany, because those read the text boxes that these calls rewrite to bare
        ' file names.
        UploadFirstBankInfoQrCodeSave(My.Forms.Sk_FrmOrganisationInfo)
        UploadSecondBankInfoQrCodeSave(My.Forms.Sk_FrmOrganisationInfo)
        With Sk_FrmOrganisationInfo
            If .Text20.Text.Trim = "" Then
                MsgBox("Please Enter Organisation Info ???", MsgBoxStyle.Information)
                .Text20.Focus()
                Exit Sub
            End If
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Branch Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If .Text7.Text.Trim = "" Then
                MsgBox("Please Select State Name ???", MsgBoxStyle.Information)
                .Text7.Focus()
                Exit Sub
            End If


            ' Both financial-year dates are required, and a mask with no digits counts as blank.
            If IsMaskDateBlank(.MaskEdBox1) Then
                MsgBox("Please Enter From Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If

            If IsMaskDateBlank(.MaskEdBox2) Then
                MsgBox("Please Enter To Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If


            ' Text25 must be 1, 2 or 3. An empty box gives Val = 0 and is rejected.
            If Val(.Text25.Text) < 1 Or Val(.Text25.Text) > 3 Then
                MsgBox("Prod Inf. Should be 1,2 or 3 ???", MsgBoxStyle.Information)
                .Text25.Focus()
                Exit Sub
            End If


            msgBtn = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
            Msgtyp = .Command4.Text.Trim
            ' Mid from position 2 drops the "&" access-key marker, so "&Accept" is shown as
            ' "Accept !!!" after four spaces, with "Are You Sure ?" on the next line.
            M_MsgStr = Space(4) & Mid(Msgtyp, 2, Msgtyp.Length) & " !!! " & Chr(13) & "Are You Sure ?"
            result = MsgBox(M_MsgStr, msgBtn)
            If result <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            fso = New IWshRuntimeLibrary.FileSystemObject
            Cnn = New ADODB.Connection
            Rs = New ADODB.Recordset
            Rs1 = New ADODB.Recordset
            M_WorkingFileName = Sk_FrmOrglist.Text1.Text
            M_UpdationString = Sk_GetConStr(M_WorkingFileName)
            Cnn.Open(M_UpdationString)
            ' Sk_GetOrganisationInfo sets the caption to "&Accept" and switches it to "&Modify"
            ' only when the company's file already holds a Company row, so the caption decides
            ' whether a new number is generated.
            If .Command4.Text = "&Accept" Then
                ' Val makes the maximum numeric even if Companyno is stored as text. An empty
                ' table gives null, handled below as 0.
                M_SelectString = "Select Max(Val(Companyno)) As Cn From Master"
                Rs.Open(M_SelectString, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(Rs.Fields("Cn").Value) = False Then
                    If (Rs.Fields("Cn").Value).ToString <> "" Then
                        K = Rs.Fields("Cn").Value
                    Else
                        K = 0
                    End If
                Else
                    K = 0
                End If
                If Rs IsNot Nothing Then Rs.Close()
                K = K + 1
                J = 0
                ' Skips numbers whose data file already exists. Example: a highest companyno of 4
                ' gives K = 5; if MasterFile5.accdb exists, K becomes 6 and is checked again. The
                ' first free number wins, so it can differ from the number shown in Text1.
                Do Until J = 5
                    M_Datafile = MasterFile & K
                    M_SaveFile = WArea & "\" & M_Datafile & ".accdb"
                    If fso.FileExists(M_SaveFile) = False Then
                        J = 5
                        Exit Do
                    Else
                        K = K + 1
                    End If
                Loop
                M_Companyno = K
            Else

                M_Companyno = CInt(.Text1.Text)
            End If
            ' Every Master row first loses the default flag, so after this save only this company
            ' can hold it. An update statement opened as a recordset returns no rows.
            If .Check3.Checked = True Then
                M_SelectString = "Update Master Set DefaultCompany = false"
                Rs.Open(M_SelectString, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If
            ' The same Rs object is reused, now as an editable recordset on this company's row.
            M_checkingStr = "Select * From Master Where Val(companyno) = '" & M_Companyno & "'"
            Rs.Open(M_checkingStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            M_RecordCount1 = Rs.RecordCount
            ' No row means a new company. Companyno is written only for a new row, so an existing
            ' row keeps its number.
            If M_RecordCount1 = 0 Then
                Rs.AddNew()
            End If
            If M_RecordCount1 = 0 Then Rs.Fields!Companyno.Value = M_Companyno.ToString.Trim
            ' For most fields a blank box leaves the stored value alone. The orgnature through
            ' adharno group writes DBNull instead, so clearing those boxes clears the columns.
            If .Text20.Text.Trim <> "" Then Rs.Fields!name.Value = .Text20.Text.Trim
            If .Text19.Text.Trim <> "" Then Rs.Fields!appstyle.Value = Val(.Text19.Text)
            If .Text3.Text.Trim <> "" Then Rs.Fields!shortname.Value = .Text3.Text.Trim
            If .Text4.Text.Trim <> "" Then Rs.Fields!address1.Value = .Text4.Text.Trim
            If .Text5.Text.Trim <> "" Then Rs.Fields!address2.Value = .Text5.Text.Trim
            If .Text6.Text.Trim <> "" Then Rs.Fields!city.Value = .Text6.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!state.Value = .Text7.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!statecode.Value = .TxtScode.Text.Trim
            If .Text26.Text.Trim <> "" Then
                Rs.Fields!orgnature.Value = .Text26.Text.Trim
            Else
                Rs.Fields!orgnature.Value = DBNull.Value

            End If
            ' gstintype is written as 1 on every save.
            Rs.Fields!gstintype.Value = 1
            If .Text28.Text.Trim <> "" Then
                Rs.Fields!digitalsignature.Value = .Text28.Text
            Else
                Rs.Fields!digitalsignature.Value = DBNull.Value
            End If
            If .txtaperson.Text.Trim <> "" Then
                Rs.Fields!authorisedPerson.Value = .txtaperson.Text.Trim
            Else
                Rs.Fields!authorisedPerson.Value = DBNull.Value
            End If
            If .txtpen.Text.Trim <> "" Then
                Rs.Fields!businessPenNo.Value = .txtpen.Text.Trim
            Else
                Rs.Fields!businessPenNo.Value = DBNull.Value
            End If
            If .txtpancard.Text.Trim <> "" Then
                Rs.Fields!pancardno.Value = .txtpancard.Text.Trim
            Else
                Rs.Fields!pancardno.Value = DBNull.Value
            End If
            If .txtAdharno.Text.Trim <> "" Then
                Rs.Fields!adharno.Value = .txtAdharno.Text.Trim
            Else
                Rs.Fields!adharno.Value = DBNull.Value
            End If

            If .Text8.Text.Trim <> "" Then Rs.Fields!pincode.Value = .Text8.Text.Trim
            If .Text9.Text.Trim <> "" Then Rs.Fields!phone1.Value = .Text9.Text.Trim
            If .Text10.Text.Trim <> "" Then Rs.Fields!phone2.Value = .Text10.Text.Trim
            If .Text11.Text.Trim <> "" Then Rs.Fields!phone3.Value = .Text11.Text.Trim
            If .Text12.Text.Trim <> "" Then Rs.Fields!faxno.Value = .Text12.Text.Trim
            If .Text13.Text.Trim <> "" Then Rs.Fields!email.Value = .Text13.Text.Trim
            If .Text14.Text.Trim <> "" Then Rs.Fields!website.Value = .Text14.Text.Trim
            If .Text15.Text.Trim <> "" Then Rs.Fields!dlno.Value = .Text15.Text.Trim
            If .Text16.Text.Trim <> "" Then Rs.Fields!Regno.Value = .Text16.Text.Trim


            ' partytype is written only if the Master table has that column, found by scanning
            ' field names, so the save also works against Master tables without it. A blank Text17
            ' gives 2; otherwise the Combo9 index is stored.
            For Each obj1 As ADODB.Field In Rs.Fields
                If obj1.Name = "partytype" Then
                    If .Text17.Text = "" Then
                        Rs.Fields!partytype.Value = 2
                    Else
                        Rs.Fields!partytype.Value = .Combo9.SelectedIndex
                    End If
                End If
            Next


            If .Text17.Text.Trim <> "" Then Rs.Fields!bstno.Value = .Text17.Text.Trim
            If .Text18.Text.Trim <> "" Then Rs.Fields!cstno.Value = .Text18.Text.Trim
            If .Check3.Checked = True Then
                Rs.Fields!DefaultCompany.Value = True
            Else
                Rs.Fields!DefaultCompany.Value = False
            End If

            If .Txtsector.Text.Trim <> "" Then Rs.Fields!sectorname.Value = .Txtsector.Text.Trim
            If .Txtsectorid.Text.Trim <> "" Then Rs.Fields!sectorid.Value = Val(.Txtsectorid.Text)
            If .Text18.Text.Trim <> "" Then Rs.Fields!cstno.Value = .Text18.Text.Trim
            If .Text18.Text.Trim <> "" Then Rs.Fields!cstno.Value = .Text18.Text.Trim

            ' Val turns a non-numeric turnover into 0, and a blank box also stores 0.
            If .txtAggTrPreYear.Text.Trim <> "" Then
                Rs.Fields!agtrpreyear.Value = Val(.txtAggTrPreYear.Text.Trim)
            Else
                Rs.Fields!agtrpreyear.Value = 0
            End If
            If .txtAggTrTJun.Text.Trim <> "" Then
                Rs.Fields!agtrtjun.Value = Val(.txtAggTrTJun.Text.Trim)
            Else
                Rs.Fields!agtrtjun.Value = 0
            End If

            ' For a new row, Sk_CreateCompany copies the template and returns "\" plus the file
            ' name. That value goes into Datafile and is appended straight to WArea. Example:
            ' WArea C:\Work and return "\Comp6" give C:\Work\Comp6.accdb for the administrator
            ' setup.
            If M_RecordCount1 = 0 Then
                M_Msg = Sk_CreateCompany(M_Companyno, Cnn)
                Dim setupError As String = String.Empty
                Dim companyDbPath As String = String.Empty
                Dim adminCreated As Boolean = False
                ' An empty return from Sk_CreateCompany means no company file was produced, so no
                ' administrator is attempted and the rollback below runs.
                If M_Msg.Trim <> "" Then
                    Rs.Fields!Datafile.Value = M_Msg.Trim
                    companyDbPath = WArea & M_Msg.Trim & ".accdb"
                    adminCreated = .TryCreateInitialAdministrator(companyDbPath, setupError)
                Else
                    setupError = "The company database could not be created from the selected template."
                End If
                ' Without an administrator login the new company is abandoned. The pending Master
                ' row is cancelled, the connection is closed and the copied file is deleted, then
                ' the routine exits with the form still open for correction.
                If Not adminCreated Then
                    RollBackFailedInitialCompany(Rs, Cnn, companyDbPath)
                    MessageBox.Show("The company was not added because its administrator login could not be created." & Environment.NewLine & Environment.NewLine & setupError & Environment.NewLine & Environment.NewLine & "Please correct the login details and try again.", "Company setup not completed", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Exit Sub
                End If
            Else
                ' Text22 holds the Datafile value that Sk_GetOrganisationInfo loaded, so the
                ' existing company file is rewritten in place.
                Sk_UpdateCompany(.Text22.Text.Trim, Cnn)
            End If

            If .Text21.Text.Trim <> "" Then Rs.Fields!nature.Value = .Text21.Text.Trim
            If .Text23.Text.Trim <> "" Then Rs.Fields!TeleGram.Value = .Text23.Text.Trim
            ' The first bank's fields are written every time, so blank boxes clear them.
            Rs.Fields!bname.Value = .txtBankName.Text.Trim
            Rs.Fields!baccountNo.Value = .TxtAcNo.Text.Trim
            Rs.Fields!bbranchName.Value = .TxtBranchName.Text.Trim
            Rs.Fields!bbranchcode.Value = .txtBranchCode.Text.Trim
            Rs.Fields!IFSCCODE.Value = .txtIFSCCode.Text.Trim
            ' New rows are committed with Update, existing ones with UpdateBatch on the current
            ' record.
            If M_RecordCount1 = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If M_RecordCount1 = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Rs IsNot Nothing Then Rs.Close()

            Cnn.Close()

            ' Closing the form lets ShowDialog in Sk_PrepareComanyMasterForm return.
            Sk_FrmOrganisationInfo.Close()

        End With
        M_Msg = Nothing
        M_RecordCount1 = 0
        M_Companyno = 0
        M_SaveFile = Nothing
        M_Datafile = Nothing
        M_SelectString = Nothing
        M_checkingStr = Nothing
        J = 0
        K = 0
        M_UpdationString = Nothing
        M_WorkingFileName = Nothing
        M_MsgStr = Nothing
        Msgtyp = Nothing
        msgBtn = Nothing
        result = Nothing
        Rs = Nothing
        Rs1 = Nothing
        Exit Sub
L0:
        ' For Access lock errors, Resume re-runs the failing statement after two seconds and keeps
        ' doing so while the lock persists. Any other error is skipped with Resume Next.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Sub
    ''' <summary>
    ''' Undoes a half-created company. Each step has its own Try, so a failure in one does not stop
    ''' the rest. The pending AddNew is cancelled before the recordset is closed, and the copied
    ''' company file is deleted last.
    ''' </summary>
    Private Sub RollBackFailedInitialCompany(ByVal recordset As ADODB.Recordset, ByVal connection As ADODB.Connection, ByVal companyDatabasePath As String)
        Try
            ' CancelUpdate discards the Master row added with AddNew, so Master never receives it.
            If recordset IsNot Nothing Then recordset.CancelUpdate()
        Catch ex As Exception
        End Try
        Try
            If recordset IsNot Nothing AndAlso recordset.State <> 0 Then recordset.Close()
        Catch ex As Exception
        End Try
        Try
            If connection IsNot Nothing AndAlso connection.State <> 0 Then connection.Close()
        Catch ex As Exception
        End Try
        Try
            ' Nothing is deleted when no path was computed, which is the case when
            ' Sk_CreateCompany returned empty.
            If Not String.IsNullOrWhiteSpace(companyDatabasePath) AndAlso IO.File.Exists(companyDatabasePath) Then IO.File.Delete(companyDatabasePath)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens a file picker and shows the chosen image in Image3. The full path goes into
    ''' txtUploadQrCodepath for UploadFirstBankInfoQrCodeSave to copy later, and the button caption
    ''' becomes REMOVE when an image loaded. Cancelling leaves FileName empty and changes nothing.
    ''' </summary>
    Public Sub FirstBankInformationQrUpload(ByRef Frm As Object, ByRef target As Object, Optional ByRef target1 As PictureBox = Nothing)
        On Error Resume Next
        Dim Pic As System.Windows.Forms.OpenFileDialog
        Pic = New System.Windows.Forms.OpenFileDialog()
        With Pic
            .Filter = "Pictures(*.bmp;*.jpg;*.jpeg;*.gif;*.png)|*.bmp;*.jpg;*.jpeg;*.gif;*.png| All Files(*.*)|*.*"
            .ShowDialog()
            If .FileName <> "" Then
                ' The image is read from the stream returned by OpenFile rather than from the
                ' path.
                Frm.Image3.Image = Image.FromStream(.OpenFile)
                Frm.txtUploadQrCodepath.Text = ""
                Frm.txtUploadQrCodepath.Text = .FileName
                If IsNothing(Frm.Image3.Image) Then
                    Frm.BtnFirstUpload.Text = "UPLOAD"

                Else
                    Frm.BtnFirstUpload.Text = "REMOVE"

                End If
            End If

        End With
        Pic.Dispose()
        With Frm
            If IsNothing(.Image3.Image) Then
            Else

            End If

        End With
    End Sub
    ''' <summary>
    ''' Same as FirstBankInformationQrUpload for the second bank, using PicScndQrCodeBank,
    ''' TxtScndQrCodePath and BtnScndBankInfo.
    ''' </summary>
    Public Sub SecondBankInformationQrUpload(ByRef Frm As Object, ByRef target As Object, Optional ByRef target1 As PictureBox = Nothing)
        On Error Resume Next
        Dim Pic As System.Windows.Forms.OpenFileDialog
        Pic = New System.Windows.Forms.OpenFileDialog()
        With Pic
            .Filter = "Pictures(*.bmp;*.jpg;*.jpeg;*.gif;*.png)|*.bmp;*.jpg;*.jpeg;*.gif;*.png| All Files(*.*)|*.*"
            .ShowDialog()
            If .FileName <> "" Then
                Frm.PicScndQrCodeBank.Image = Image.FromStream(.OpenFile)
                Frm.TxtScndQrCodePath.Text = ""
                Frm.TxtScndQrCodePath.Text = .FileName
                If IsNothing(Frm.PicScndQrCodeBank.Image) Then
                    Frm.BtnScndBankInfo.Text = "UPLOAD"

                Else
                    Frm.BtnScndBankInfo.Text = "REMOVE"

                End If
            End If

        End With
        Pic.Dispose()
        With Frm
            If IsNothing(.PicScndQrCodeBank.Image) Then
            Else

            End If

        End With
    End Sub
    ''' <summary>
    ''' Creates a company database at WArea\MasterFile&lt;P_DFNO&gt;.accdb by copying a template.
    ''' The copy's Company and Companylist tables are emptied, one Companylist row is added per
    ''' checked company (read from the master through P_Cnn), and one Company row is filled from the
    ''' form. It returns "\" plus the file name without extension, which the caller stores as
    ''' Datafile.
    ''' </summary>
    Public Function Sk_CreateCompany(ByRef P_DFNO As Object, ByRef P_Cnn As ADODB.Connection)
        On Error GoTo L0
        Dim M_RecordCount As Integer, M_Companyno As Integer, Z As Integer, CountRecord As Integer
        Dim SG_Str As String = String.Empty
        Dim M_UpdationString As String = String.Empty
        Dim M_updateListStr As String = String.Empty
        Dim M_CheckStr As String = String.Empty
        Dim SD_Selstr As String = String.Empty
        Dim SD_InsertStr As String = String.Empty
        Dim P_SourceFile As String = String.Empty
        Dim M_DBCompanyFileName As String = String.Empty
        Dim M_CompanyFileName As String = String.Empty
        Dim Cnn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim Rs1 As New ADODB.Recordset
        Dim Enc As New PmsGuidSourceNet4.Encrypt
        With Sk_FrmOrganisationInfo
            Cnn = New ADODB.Connection
            Rs = New ADODB.Recordset
            fso = New IWshRuntimeLibrary.FileSystemObject
            Rs1 = New ADODB.Recordset
            ' Sector templates live in a PMSSMPL folder beside the executable, named by sector id.
            Dim WSK As String = Application.StartupPath & "/PMSSMPL"
            Dim SektoId As String = String.Empty
            SektoId = .Txtsectorid.Text
            M_DBCompanyFileName = MasterFile & P_DFNO
            M_CompanyFileName = WArea & "\" & M_DBCompanyFileName & ".accdb"
            ' Example: sector id 3 with PMSSMPL\3.accdb present copies that file. A missing file,
            ' or a sector id of 0 or blank, copies the master database itself.
            If Val(SektoId) > 0 Then
                If System.IO.File.Exists(WSK & "\" & SektoId & ".accdb") = True Then
                    P_SourceFile = WSK & "\" & SektoId & ".accdb"
                Else
                    P_SourceFile = WArea & "\" & MasterFile & ".accdb"
                End If
            Else
                P_SourceFile = WArea & "\" & MasterFile & ".accdb"
            End If
            ' Overwrite is True, so a leftover file with the same name is replaced.
            fso.CopyFile(P_SourceFile, M_CompanyFileName, True)
            M_UpdationString = Sk_GetConStr(M_CompanyFileName)
            Cnn.Open(M_UpdationString)
            ' The copy arrives with the template's own rows. The Company table is emptied by a
            ' delete query run through Recordset.Open, and Companylist is emptied row by row
            ' below.
            SD_Selstr = "Delete * From Company"
            Rs.Open(SD_Selstr, Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            M_CheckStr = "Select * From Companylist"
            Rs.Open(M_CheckStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            CountRecord = Rs.RecordCount
            If CountRecord > 0 Then
                Do Until Rs.EOF
                    Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Rs.MoveNext()
                Loop
            End If
            If Rs IsNot Nothing Then Rs.Close()
            Z = 0
            ' Walks the checklist. ListData1 at the same index gives the company number, and that
            ' value replaces the one from GetItemData.
            Do Until Z > .List1.Items.Count - 1
                If .List1.GetItemCheckState(Z) = CheckState.Checked Then
                    M_Companyno = VB6.GetItemData(.List1, Z)
                    M_Companyno = .ListData1.Items(Z)
                    SG_Str = "Select * From Master Where Val(Companyno) = '" & M_Companyno & "'"
                    ' P_Cnn is the caller's open connection to the master database, so linked
                    ' company details come from Master.
                    Rs1.Open(SG_Str, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    M_RecordCount = Rs1.RecordCount
                    If M_RecordCount > 0 Then
                        SD_InsertStr = "Select * From Companylist"
                        Rs.Open(SD_InsertStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        Rs.AddNew()
                        Rs.Fields!Companyno.Value = Rs1.Fields!Companyno.Value
                        Rs.Fields!name.Value = Rs1.Fields!name.Value
                        Rs.Fields!datafile.Value = Rs1.Fields!datafile.Value
                        Rs.Fields!Appstyle.Value = Rs1.Fields!Appstyle.Value
                        Rs.Update()
                        If Rs IsNot Nothing Then Rs.Close()
                    End If
                    If Rs1 IsNot Nothing Then Rs1.Close()
                End If
                Z = Z + 1
            Loop
            M_updateListStr = "Select * From Company"
            Rs.Open(M_updateListStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' The Company table gets exactly one row. Sk_GetOrganisationInfo reads only Rows(0) of
            ' it.
            Rs.AddNew()
            If .Text2.Text.Trim <> "" Then Rs.Fields!name.Value = .Text2.Text.Trim

            If .Text3.Text.Trim <> "" Then Rs.Fields!shortname.Value = .Text3.Text.Trim
            If .Text4.Text.Trim <> "" Then Rs.Fields!address1.Value = .Text4.Text.Trim
            If .Text5.Text.Trim <> "" Then Rs.Fields!address2.Value = .Text5.Text.Trim
            If .Text6.Text.Trim <> "" Then Rs.Fields!city.Value = .Text6.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!state.Value = .Text7.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!statecode.Value = .TxtScode.Text
            If .Text26.Text.Trim <> "" Then
                Rs.Fields!orgnature.Value = .Text26.Text.Trim
            Else
                Rs.Fields!orgnature.Value = DBNull.Value
            End If
            Rs.Fields!gstintype.Value = 1
            If .Text28.Text.Trim <> "" Then
                Rs.Fields!digitalsignature.Value = .Text28.Text
            Else
                Rs.Fields!digitalsignature.Value = DBNull.Value
            End If
            If .txtaperson.Text.Trim <> "" Then
                Rs.Fields!authorisedPerson.Value = .txtaperson.Text.Trim
            Else
                Rs.Fields!authorisedPerson.Value = DBNull.Value
            End If
            If .txtpen.Text.Trim <> "" Then
                Rs.Fields!businessPenNo.Value = .txtpen.Text.Trim
            Else
                Rs.Fields!businessPenNo.Value = DBNull.Value
            End If
            If .txtpancard.Text.Trim <> "" Then
                Rs.Fields!pancardno.Value = .txtpancard.Text.Trim
            Else
                Rs.Fields!pancardno.Value = DBNull.Value
            End If
            If .txtAdharno.Text.Trim <> "" Then
                Rs.Fields!adharno.Value = .txtAdharno.Text.Trim
            Else
                Rs.Fields!adharno.Value = DBNull.Value
            End If
            If .Text8.Text.Trim <> "" Then Rs.Fields!pincode.Value = .Text8.Text.Trim
            If .Text9.Text.Trim <> "" Then Rs.Fields!phone1.Value = .Text9.Text.Trim
            If .Text10.Text.Trim <> "" Then Rs.Fields!phone2.Value = .Text10.Text.Trim
            If .Text11.Text.Trim <> "" Then Rs.Fields!phone3.Value = .Text11.Text.Trim
            If .Text12.Text.Trim <> "" Then Rs.Fields!faxno.Value = .Text12.Text.Trim
            If .Text13.Text.Trim <> "" Then Rs.Fields!email.Value = .Text13.Text.Trim
            If .Text14.Text.Trim <> "" Then Rs.Fields!website.Value = .Text14.Text.Trim
            If .Text15.Text.Trim <> "" Then Rs.Fields!dlno.Value = .Text15.Text.Trim
            If .Text16.Text.Trim <> "" Then Rs.Fields!Regno.Value = .Text16.Text.Trim
            If .Text17.Text = "" Then
                Rs.Fields!partytype.Value = 2
            Else
                Rs.Fields!partytype.Value = .Combo9.SelectedIndex
            End If
            If .Text17.Text.Trim <> "" Then Rs.Fields!bstno.Value = .Text17.Text.Trim
            If .Text18.Text.Trim <> "" Then Rs.Fields!cstno.Value = .Text18.Text.Trim
            If .Txtsector.Text.Trim <> "" Then Rs.Fields!sectorname.Value = .Txtsector.Text.Trim
            If .Txtsectorid.Text.Trim <> "" Then Rs.Fields!sectorid.Value = Val(.Txtsectorid.Text.Trim)
            If .Text19.Text.Trim <> "" Then Rs.Fields!appstyle.Value = Val(.Text19.Text)
            If .Text20.Text.Trim <> "" Then Rs.Fields!companyinfo.Value = .Text20.Text.Trim
            If .Text21.Text.Trim <> "" Then Rs.Fields!nature.Value = .Text21.Text.Trim
            ' An empty date mask reduces to "//" once spaces are removed. Example: "  /  /    "
            ' becomes "//", so no date is written.
            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then Rs.Fields!yearfrom.Value = .MaskEdBox1.Text
            If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then Rs.Fields!yearto.Value = .MaskEdBox2.Text
            If .Text25.Text.Trim <> "" Then Rs.Fields!prodid.Value = Val(.Text25.Text)
            If .Text23.Text.Trim <> "" Then Rs.Fields!TeleGram.Value = .Text23.Text.Trim
            If .txtAggTrPreYear.Text.Trim <> "" Then
                Rs.Fields!agtrpreyear.Value = .txtAggTrPreYear.Text.Trim
            Else
                Rs.Fields!agtrpreyear.Value = 0
            End If
            If .txtAggTrTJun.Text.Trim <> "" Then
                Rs.Fields!agtrtjun.Value = .txtAggTrTJun.Text.Trim
            Else
                Rs.Fields!agtrtjun.Value = 0
            End If
            Rs.Fields!bname.Value = .txtBankName.Text.Trim
            Rs.Fields!baccountNo.Value = .TxtAcNo.Text.Trim
            Rs.Fields!bbranchName.Value = .TxtBranchName.Text.Trim
            Rs.Fields!bbranchcode.Value = .txtBranchCode.Text.Trim
            Rs.Fields!IFSCCODE.Value = .txtIFSCCode.Text.Trim
            Rs.Fields!Bank1AccountHolderName.Value = .txtAccountName.Text.Trim
            Rs.Fields!Bank1UPIID.Value = .txtUpiId.Text.Trim
            Rs.Fields!Bakn1QrCodeImage.Value = .txtUploadQrCodepath.Text.Trim

            ' Refreshes the bank 1 picture from the stored name. This call also unchecks every
            ' List1 item, and here it runs after the Companylist rows have already been written.
            ReadFirstBankQrCode(My.Forms.Sk_FrmOrganisationInfo)
            'Second Bank 
            Rs.Fields!Bank2BankName.Value = .ScndTxtBankname.Text.Trim
            Rs.Fields!Bank2AccountNo.Value = .ScndtxtAccountNo.Text.Trim
            Rs.Fields!Bank2BranchName.Value = .ScndtxtBranchName.Text.Trim
            Rs.Fields!Bank2BranchCode.Value = .ScndTxtBranchCode.Text.Trim
            Rs.Fields!Bank2IFSCCode.Value = .ScndtxtIfscCode.Text.Trim
            Rs.Fields!Bank2UPIID.Value = .ScndtxtUpiId.Text.Trim
            Rs.Fields!Bank2AccountHolderName.Value = .ScndAccountName.Text.Trim
            Rs.Fields!Bakn2QrCodeImage.Value = .TxtScndQrCodePath.Text.Trim
            ReadSecondBankQrCode(My.Forms.Sk_FrmOrganisationInfo)
            Dim ch As String = ""
            ' The current time is formatted, encrypted with Enc.encryption and kept in RDLOG.
            ch = Format(Now, "ddMMyyyy hhMMss00")
            ch = Enc.encryption(ch)
            Rs.Fields!RDLOG.Value = ch
            Rs.Update()
            If Rs IsNot Nothing Then Rs.Close()
            Cnn.Close()
            ' The leading backslash is why callers append this value directly to WArea, and why
            ' SK_ShowAllCompany shows it with Mid(datafile,2).
            Sk_CreateCompany = "\" & M_DBCompanyFileName
        End With
        M_RecordCount = Nothing
        M_Companyno = Nothing
        Z = Nothing
        CountRecord = Nothing
        SG_Str = Nothing
        M_UpdationString = Nothing
        M_updateListStr = Nothing
        M_CheckStr = Nothing
        SD_Selstr = Nothing
        SD_InsertStr = Nothing
        P_SourceFile = Nothing
        M_DBCompanyFileName = Nothing
        M_CompanyFileName = Nothing
        Rs = Nothing
        fso = Nothing
        Rs1 = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Function

    ''' <summary>
    ''' Rewrites an existing company file at WArea\P_DF.accdb. Company and Companylist are emptied,
    ''' Companylist is rebuilt from the checked companies except the company itself, and a fresh
    ''' Company row is written from the form. P_DF is the Datafile value from Text22.
    ''' </summary>
    Public Function Sk_UpdateCompany(ByRef P_DF As Object, ByRef P_Cnn As ADODB.Connection)
        On Error GoTo L0
        Dim RecordCount As Integer, M_Companyno As Integer, Z As Integer, N As Integer
        Dim SG_Str As String = String.Empty
        Dim M_UpdationString As String = String.Empty
        Dim M_updateListStr As String = String.Empty
        Dim M_CheckStr As String = String.Empty
        Dim M_InSelstr As String = String.Empty
        Dim M_InsertStr As String = String.Empty
        Dim M_CompFilename As String = String.Empty
        Dim Cnn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        With Sk_FrmOrganisationInfo
            M_CompFilename = WArea & "\" & P_DF & ".accdb"
            M_UpdationString = Sk_GetConStr(M_CompFilename)
            Cnn.Open(M_UpdationString)
            M_InSelstr = "Delete * From Company"
            Rs.Open(M_InSelstr, Cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            M_CheckStr = "Select * From Companylist"
            Rs.Open(M_CheckStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            N = Rs.RecordCount
            If N > 0 Then
                Do Until Rs.EOF
                    Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Rs.MoveNext()
                Loop
            End If
            If Rs IsNot Nothing Then Rs.Close()
            Z = 0
            ' The loop walks List1 by index, and ListData1 at the same index gives each company's
            ' number.
            Do Until Z > .List1.Items.Count - 1
                If .List1.GetItemChecked(Z) = True Then
                    M_Companyno = .ListData1.Items(Z)
                    ' The company's own number is skipped. Z is increased before Continue Do
                    ' because that jump bypasses the increment at the end of the loop.
                    If Val(M_Companyno) = Val(.Text1.Text) Then
                        Z = Z + 1
                        Continue Do
                    Else
                        SG_Str = "Select * From Master Where Val(Companyno) = '" & M_Companyno & "'"
                        Rs1.Open(SG_Str, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        RecordCount = Rs1.RecordCount
                        If RecordCount > 0 Then
                            M_InsertStr = "Select * From Companylist"
                            Rs.Open(M_InsertStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            Rs.AddNew()
                            Rs.Fields!Companyno.Value = Rs1.Fields!Companyno.Value
                            Rs.Fields!name.Value = Rs1.Fields!name.Value
                            Rs.Fields!datafile.Value = Rs1.Fields!datafile.Value
                            Rs.Fields!Appstyle.Value = Rs1.Fields!Appstyle.Value
                            Rs.Update()
                            If Rs IsNot Nothing Then Rs.Close()
                        End If
                        If Rs1 IsNot Nothing Then Rs1.Close()
                    End If
                End If
                Z = Z + 1
            Loop
            M_updateListStr = "Select * From Company"
            Rs.Open(M_updateListStr, Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' As in Sk_CreateCompany, the Company table ends with the single row added here.
            Rs.AddNew()
            If .Text2.Text.Trim <> "" Then Rs.Fields!name.Value = .Text2.Text.Trim
            If .Text3.Text.Trim <> "" Then Rs.Fields!shortname.Value = .Text3.Text.Trim
            If .Text4.Text.Trim <> "" Then Rs.Fields!address1.Value = .Text4.Text.Trim
            If .Text5.Text.Trim <> "" Then Rs.Fields!address2.Value = .Text5.Text.Trim
            If .Text6.Text.Trim <> "" Then Rs.Fields!city.Value = .Text6.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!state.Value = .Text7.Text.Trim
            If .Text7.Text.Trim <> "" Then Rs.Fields!statecode.Value = .TxtScode.Text.Trim
            If .Text26.Text.Trim <> "" Then
                Rs.Fields!orgnature.Value = .Text26.Text.Trim
            Else
                Rs.Fields!orgnature.Value = DBNull.Value
            End If
            Rs.Fields!gstintype.Value = 1

            If .Text28.Text.Trim <> "" Then
                Rs.Fields!digitalsignature.Value = .Text28.Text
            Else
                Rs.Fields!digitalsignature.Value = DBNull.Value
            End If
            If .txtaperson.Text.Trim <> "" Then
                Rs.Fields!authorisedPerson.Value = .txtaperson.Text.Trim
            Else
                Rs.Fields!authorisedPerson.Value = DBNull.Value
            End If
            If .txtpen.Text.Trim <> "" Then
                Rs.Fields!businessPenNo.Value = .txtpen.Text.Trim
            Else
                Rs.Fields!businessPenNo.Value = DBNull.Value
            End If
            If .txtpancard.Text.Trim <> "" Then
                Rs.Fields!pancardno.Value = .txtpancard.Text.Trim
            Else
                Rs.Fields!pancardno.Value = DBNull.Value
            End If
            If .txtAdharno.Text.Trim <> "" Then
                Rs.Fields!adharno.Value = .txtAdharno.Text.Trim
            Else
                Rs.Fields!adharno.Value = DBNull.Value
            End If


            If .Text8.Text.Trim <> "" Then Rs.Fields!pincode.Value = .Text8.Text.Trim
            If .Text9.Text.Trim <> "" Then Rs.Fields!phone1.Value = .Text9.Text.Trim
            If .Text10.Text.Trim <> "" Then Rs.Fields!phone2.Value = .Text10.Text.Trim
            If .Text11.Text.Trim <> "" Then Rs.Fields!phone3.Value = .Text11.Text.Trim
            If .Text12.Text.Trim <> "" Then Rs.Fields!faxno.Value = .Text12.Text.Trim
            If .Text13.Text.Trim <> "" Then Rs.Fields!email.Value = .Text13.Text.Trim
            If .Text14.Text.Trim <> "" Then Rs.Fields!website.Value = .Text14.Text.Trim
            If .Text15.Text.Trim <> "" Then Rs.Fields!dlno.Value = .Text15.Text.Trim
            If .Text16.Text.Trim <> "" Then Rs.Fields!Regno.Value = .Text16.Text.Trim
            ' A blank Text17 gives partytype 2; otherwise the Combo9 index is stored.
            If .Text17.Text.Trim = "" Then
                Rs.Fields!partytype.Value = 2
            Else
                Rs.Fields!partytype.Value = .Combo9.SelectedIndex
            End If
            If .Text17.Text.Trim <> "" Then Rs.Fields!bstno.Value = .Text17.Text.Trim
            If .Text18.Text.Trim <> "" Then Rs.Fields!cstno.Value = .Text18.Text.Trim
            If .Txtsector.Text.Trim <> "" Then Rs.Fields!sectorname.Value = .Txtsector.Text.Trim
            If .Txtsectorid.Text.Trim <> "" Then Rs.Fields!sectorid.Value = .Txtsectorid.Text.Trim
            If .Text19.Text.Trim <> "" Then Rs.Fields!appstyle.Value = Val(.Text19.Text)
            If .Text20.Text.Trim <> "" Then Rs.Fields!companyinfo.Value = .Text20.Text.Trim
            If .Text21.Text.Trim <> "" Then Rs.Fields!nature.Value = .Text21.Text.Trim
            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then Rs.Fields!yearfrom.Value = .MaskEdBox1.Text
            If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then Rs.Fields!yearto.Value = .MaskEdBox2.Text
            If .Text25.Text.Trim <> "" Then Rs.Fields!prodid.Value = Val(.Text25.Text)
            If .Text23.Text.Trim <> "" Then Rs.Fields!TeleGram.Value = .Text23.Text.Trim
            If .txtAggTrPreYear.Text.Trim <> "" Then
                Rs.Fields!agtrpreyear.Value = .txtAggTrPreYear.Text.Trim
            Else
                Rs.Fields!agtrpreyear.Value = 0
            End If
            If .txtAggTrTJun.Text.Trim <> "" Then
                Rs.Fields!agtrtjun.Value = .txtAggTrTJun.Text.Trim
            Else
                Rs.Fields!agtrtjun.Value = 0
            End If
            Rs.Fields!bname.Value = .txtBankName.Text.Trim
            Rs.Fields!baccountNo.Value = .TxtAcNo.Text.Trim
            Rs.Fields!bbranchName.Value = .TxtBranchName.Text.Trim
            Rs.Fields!bbranchcode.Value = .txtBranchCode.Text.Trim
            Rs.Fields!IFSCCODE.Value = .txtIFSCCode.Text.Trim
            Rs.Fields!Bank1AccountHolderName.Value = .txtAccountName.Text.Trim
            Rs.Fields!Bank1UPIID.Value = .txtUpiId.Text.Trim
            Rs.Fields!Bakn1QrCodeImage.Value = .txtUploadQrCodepath.Text.Trim
            ReadFirstBankQrCode(My.Forms.Sk_FrmOrganisationInfo)

            'Second Bank
            Rs.Fields!Bank2BankName.Value = .ScndTxtBankname.Text.Trim
            Rs.Fields!Bank2AccountNo.Value = .ScndtxtAccountNo.Text.Trim
            Rs.Fields!Bank2BranchName.Value = .ScndtxtBranchName.Text.Trim
            Rs.Fields!Bank2BranchCode.Value = .ScndTxtBranchCode.Text.Trim
            Rs.Fields!Bank2IFSCCode.Value = .ScndtxtIfscCode.Text.Trim
            Rs.Fields!Bank2UPIID.Value = .ScndtxtUpiId.Text.Trim

            Rs.Fields!Bank2AccountHolderName.Value = .ScndAccountName.Text.Trim
            Rs.Fields!Bakn2QrCodeImage.Value = .TxtScndQrCodePath.Text.Trim
            ReadSecondBankQrCode(My.Forms.Sk_FrmOrganisationInfo)
            Rs.Update()
            If Rs IsNot Nothing Then Rs.Close()
            Cnn.Close()
        End With
        RecordCount = Nothing
        M_Companyno = Nothing
        Z = Nothing
        N = Nothing
        SG_Str = Nothing
        M_UpdationString = Nothing
        M_updateListStr = Nothing
        M_CheckStr = Nothing
        M_InSelstr = Nothing
        M_InsertStr = Nothing
        M_CompFilename = Nothing
        Rs = Nothing
        Rs1 = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Function

    ''' <summary>
    ''' After a permission check and confirmation, finds the Master row for Text1, deletes that
    ''' company's .accdb file and then the row, and refills List1 and ListData1 from the remaining
    ''' rows. Text1 is then blanked and restored, so any change handler on it runs again with the
    ''' same number.
    ''' </summary>
    Public Sub Sk_DeleteOrganisationInfo()
        If JK_CanRunServerDatabaseMaintenance("Delete Organisation Database", True) = False Then Exit Sub
        On Error Resume Next
        Dim RecordCount As Integer, CountRecord As Integer
        Dim SD_DeleteStr As String = String.Empty
        Dim SG_CheckStr As String = String.Empty
        Dim M_fileName As String = String.Empty
        Dim MG_MasterFile As String = String.Empty
        Dim M_DFile As String = String.Empty
        Dim result As MsgBoxResult
        Dim M_FntName As String = String.Empty
        Dim M_Con As ADODB.Connection
        Dim M_Rs As ADODB.Recordset
        Dim M_Qstr As String = String.Empty
        Dim fso As IWshRuntimeLibrary.FileSystemObject
        With Sk_FrmOrganisationInfo
            result = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If result = MsgBoxResult.Yes Then
                M_Con = New ADODB.Connection
                M_Rs = New ADODB.Recordset
                fso = New IWshRuntimeLibrary.FileSystemObject
                M_Qstr = Sk_FrmOrglist.Text1.Text
                M_fileName = Sk_GetConStr(M_Qstr)
                M_Con.Open(M_fileName)
                ' Single quotes in Text1 are doubled so they cannot end the SQL string.
                SG_CheckStr = "Select * From Master Where Val(companyno) = '" & .Text1.Text.Replace("'", "''") & "'"
                M_Rs.Open(SG_CheckStr, M_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecordCount = M_Rs.RecordCount
                If RecordCount > 0 Then
                    M_DFile = M_Rs.Fields!Datafile.Value
                    MG_MasterFile = WArea & "\" & M_DFile & ".accdb"
                    ' The file is deleted only if it exists. The Master row is deleted either way.
                    If fso.FileExists(MG_MasterFile) = True Then fso.DeleteFile(MG_MasterFile, False)
                    M_Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                End If
                If M_Rs IsNot Nothing Then M_Rs.Close()
                .List1.Items.Clear()
                SD_DeleteStr = "Select * From Master"
                ' This second read is only for refilling the lists, so no lock type is requested.
                M_Rs.Open(SD_DeleteStr, M_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                RecordCount = M_Rs.RecordCount
                If RecordCount > 0 Then
                    .List1.Items.Clear()
                    .ListData1.Items.Clear()
                    CountRecord = 0
                    Do Until M_Rs.EOF
                        .List1.Items.Add(M_Rs.Fields!Name.Value & " ( " & M_Rs.Fields!Datafile.Value & " )")
                        VB6.SetItemData(.List1, CountRecord, M_Rs.Fields!Companyno.Value)
                        .ListData1.Items.Add(M_Rs.Fields!Companyno.Value)
                        M_Rs.MoveNext()
                    Loop
                End If
                If M_Rs IsNot Nothing Then M_Rs.Close()
                M_Con.Close()
                M_FntName = .Text1.Text
                .Text1.Text = ""
                .Text1.Text = M_FntName
                .Text2.Focus()
            End If
        End With
        M_FntName = Nothing
        CountRecord = Nothing
        MG_MasterFile = Nothing
        M_DFile = Nothing
        SD_DeleteStr = Nothing
        SG_CheckStr = Nothing
        RecordCount = Nothing
        M_fileName = Nothing
        M_Qstr = Nothing
        result = Nothing
        M_Rs = Nothing
    End Sub
    ''' <summary>
    ''' Resets the form to a blank new-company state: caption Accept, Text25 and Text19 set to 1,
    ''' Combo9 to 0, every list item unchecked. It then looks up Text1 in Master. If found,
    ''' Datafile, name, appstyle and the default flag are loaded, and that company's own file is
    ''' opened. A Company row there overwrites the fields with full details and switches the caption
    ''' to Modify, and its Companylist rows re-check the matching List1 items.
    ''' </summary>
    Public Sub Sk_GetOrganisationInfo()
        On Error GoTo L0
        Dim M_CheckingStr As String = String.Empty
        Dim M_CheckingStr1 As String = String.Empty
        Dim RecordCount As Integer
        Dim M_DBCompany As String = String.Empty
        Dim M_WorkingFile As String = String.Empty
        Dim M_fileName As String = String.Empty
        Dim M_CompanyNo As Integer
        Dim Z As Integer
        Dim value As Object
        With Sk_FrmOrganisationInfo
            ' These defaults stay in place when the company is not found, which leaves the form
            ' ready for Accept mode.
            .Text25.Text = "1"
            .Check3.Checked = False
            .Check1.Checked = False
            .Command4.Text = "&Accept"
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text11.Text = ""
            .Text12.Text = ""
            .Text13.Text = ""
            .Text14.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text17.Text = ""
            .Text18.Text = ""
            .Txtsector.Text = ""
            .Txtsectorid.Text = ""
            .Text19.Text = 1
            .Text20.Text = ""
            .Text21.Text = ""
            .Text22.Text = ""
            .txtBankName.Text = ""
            .TxtAcNo.Text = ""
            .TxtBranchName.Text = ""
            .txtBranchCode.Text = ""
            .txtIFSCCode.Text = ""
            .txtAggTrPreYear.Text = ""
            .Combo9.SelectedIndex = 0
            .txtaperson.Text = ""
            .txtpen.Text = ""
            .txtpancard.Text = ""
            .txtAdharno.Text = ""
            .Text26.Text = ""
            .txtAggTrTJun.Text = ""
            .txtAccountName.Text = ""
            .txtUpiId.Text = ""
            .ScndTxtBankname.Text = ""
            .ScndtxtAccountNo.Text = ""
            .ScndtxtBranchName.Text = ""
            .ScndTxtBranchCode.Text = ""
            .ScndtxtIfscCode.Text = ""
            .ScndtxtUpiId.Text = ""
            .ScndAccountName.Text = ""
            .txtUploadQrCodepath.Text = ""
            .TxtScndQrCodePath.Text = ""
            Z = 0
            ' Checks from the previously shown company are cleared before the new company's links
            ' are applied.
            Do Until Z > .List1.Items.Count - 1
                .List1.SetSelected(Z, False)
                .List1.SetItemChecked(Z, False)
                Z = Z + 1
            Loop
            M_WorkingFile = Sk_FrmOrglist.Text1.Text
            M_fileName = Sk_GetConStr(M_WorkingFile)
            ' Single quotes are doubled, and the match is on the numeric value of companyno.
            M_CheckingStr1 = "SELECT * FROM Master WHERE Val(companyno) = '" & .Text1.Text.Replace("'", "''") & "'"
            Dim Dtability As DataTable = pmsFillDataTable(M_CheckingStr1, M_fileName)
            RecordCount = Dtability.Rows.Count
            If RecordCount > 0 Then
                Dim datarow As DataRow = Dtability.Rows(0)
                ' Text22 receives the stored Datafile, which Sk_UpdateCompany and the QR readers
                ' later use to find the company file.
                .Text22.Text = If(Not IsDBNull(datarow("Datafile")), datarow("Datafile").ToString(), "")
                .Text2.Text = If(Not IsDBNull(datarow("Name")), datarow("Name").ToString(), "")
                .Text19.Text = If(Not IsDBNull(datarow("Appstyle")), datarow("Appstyle").ToString(), "")
                .Check3.Checked = If(Not IsDBNull(datarow("DefaultCompany")), Convert.ToBoolean(datarow("DefaultCompany")), False)
                ' The backslash is stripped before the path is built. Example: "\Comp6" becomes
                ' WArea\Comp6.accdb.
                M_DBCompany = WArea & "\" & .Text22.Text.Replace("\", "") & ".accdb"
                M_fileName = Sk_GetConStr(M_DBCompany)
                Dim Dtability1 As DataTable = pmsFillDataTable("SELECT * FROM Company", M_fileName)
                RecordCount = Dtability1.Rows.Count
                If RecordCount > 0 Then
                    Dim Row As DataRow = Dtability1.Rows(0)
                    .Text2.Text = If(Not IsDBNull(Row("name")), Row("name").ToString(), "")
                    .Text3.Text = If(Not IsDBNull(Row("shortname")), Row("shortname").ToString(), "")
                    .Text4.Text = If(Not IsDBNull(Row("address1")), Row("address1").ToString(), "")
                    .Text5.Text = If(Not IsDBNull(Row("address2")), Row("address2").ToString(), "")
                    .Text6.Text = If(Not IsDBNull(Row("city")), Row("city").ToString(), "")
                    .Text7.Text = If(Not IsDBNull(Row("state")), Row("state").ToString(), "")
                    .TxtScode.Text = If(Not IsDBNull(Row("statecode")), Row("statecode").ToString(), "")

                    .Text26.Text = If(Not IsDBNull(Row("orgnature")), Row("orgnature").ToString(), "")
                    .Text28.Text = If(Not IsDBNull(Row("digitalsignature")), Row("digitalsignature").ToString(), "")
                    .txtaperson.Text = If(Not IsDBNull(Row("authorisedPerson")), Row("authorisedPerson").ToString(), "")
                    .txtpen.Text = If(Not IsDBNull(Row("businessPenNo")), Row("businessPenNo").ToString(), "")
                    .txtpancard.Text = If(Not IsDBNull(Row("pancardno")), Row("pancardno").ToString(), "")
                    .txtAdharno.Text = If(Not IsDBNull(Row("adharno")), Row("adharno").ToString(), "")
                    .Text8.Text = If(Not IsDBNull(Row("pincode")), Row("pincode").ToString(), "")
                    .Text9.Text = If(Not IsDBNull(Row("phone1")), Row("phone1").ToString(), "")
                    .Text10.Text = If(Not IsDBNull(Row("phone2")), Row("phone2").ToString(), "")
                    .Text11.Text = If(Not IsDBNull(Row("phone3")), Row("phone3").ToString(), "")
                    .Text12.Text = If(Not IsDBNull(Row("faxno")), Row("faxno").ToString(), "")
                    .Text13.Text = If(Not IsDBNull(Row("email")), Row("email").ToString(), "")
                    .Text14.Text = If(Not IsDBNull(Row("website")), Row("website").ToString(), "")
                    .Text15.Text = If(Not IsDBNull(Row("dlno")), Row("dlno").ToString(), "")
                    .Text16.Text = If(Not IsDBNull(Row("Regno")), Row("Regno").ToString(), "")
                    .Text17.Text = If(Not IsDBNull(Row("bstno")), Row("bstno").ToString(), "")
                    .Combo9.SelectedIndex = If(Not IsDBNull(Row("partytype")), Row("partytype"), 0)
                    .Text18.Text = If(Not IsDBNull(Row("cstno")), Row("cstno").ToString(), "")
                    .Txtsector.Text = If(Not IsDBNull(Row("sectorname")), Row("sectorname").ToString(), "")
                    .Txtsectorid.Text = If(Not IsDBNull(Row("sectorid")), Row("sectorid").ToString(), "")

                    .Text19.Text = If(Not IsDBNull(Row("appstyle")), Row("appstyle").ToString(), "")
                    .Text20.Text = If(Not IsDBNull(Row("companyinfo")), Row("companyinfo").ToString(), "")
                    .Text21.Text = If(Not IsDBNull(Row("nature")), Row("nature").ToString(), "")
                    ' Dates are formatted as dd/MM/yyyy to fit the date mask.
                    .MaskEdBox1.Text = If(Not IsDBNull(Row("yearfrom")), Format(Row("yearfrom"), "dd/MM/yyyy"), "")
                    .MaskEdBox2.Text = If(Not IsDBNull(Row("yearto")), Format(Row("yearto"), "dd/MM/yyyy"), "")
                    .Text25.Text = If(Not IsDBNull(Row("prodid")), Row("prodid").ToString(), "")
                    .Text23.Text = If(Not IsDBNull(Row("Telegram")), Row("Telegram").ToString(), "")
                    .txtBankName.Text = If(Not IsDBNull(Row("bname")), Row("bname").ToString(), "")
                    .TxtAcNo.Text = If(Not IsDBNull(Row("baccountNo")), Row("baccountNo").ToString(), "")
                    .TxtBranchName.Text = If(Not IsDBNull(Row("bbranchName")), Row("bbranchName").ToString(), "")
                    .txtBranchCode.Text = If(Not IsDBNull(Row("bbranchcode")), Row("bbranchcode").ToString(), "")
                    .txtIFSCCode.Text = If(Not IsDBNull(Row("IFSCCODE")), Row("IFSCCODE").ToString(), "")
                    .txtAggTrPreYear.Text = If(Not IsDBNull(Row("agtrpreyear")), Row("agtrpreyear").ToString(), "")
                    .txtAggTrTJun.Text = If(Not IsDBNull(Row("agtrtjun")), Row("agtrtjun").ToString(), "")
                    .txtAccountName.Text = If(Not IsDBNull(Row("Bank1AccountHolderName")), Row("Bank1AccountHolderName").ToString(), "")
                    .txtUpiId.Text = If(Not IsDBNull(Row("Bank1UPIID")), Row("Bank1UPIID").ToString(), "")
                    .txtUploadQrCodepath.Text = If(Not IsDBNull(Row("Bakn1QrCodeImage")), Row("Bakn1QrCodeImage").ToString(), "")
                    ' ReadFirstBankQrCode unchecks every List1 item. The Companylist pass below
                    ' therefore has to run after these calls, or its checks would be erased.
                    If Not .txtUploadQrCodepath.Text = "" Then
                        ReadFirstBankQrCode(My.Forms.Sk_FrmOrganisationInfo)
                    End If
                    .ScndTxtBankname.Text = If(Not IsDBNull(Row("Bank2BankName")), Row("Bank2BankName").ToString(), "")
                    .ScndtxtAccountNo.Text = If(Not IsDBNull(Row("Bank2AccountNo")), Row("Bank2AccountNo").ToString(), "")
                    .ScndtxtBranchName.Text = If(Not IsDBNull(Row("Bank2BranchName")), Row("Bank2BranchName").ToString(), "")
                    .ScndTxtBranchCode.Text = If(Not IsDBNull(Row("Bank2BranchCode")), Row("Bank2BranchCode").ToString(), "")
                    .ScndtxtIfscCode.Text = If(Not IsDBNull(Row("Bank2IFSCCode")), Row("Bank2IFSCCode").ToString(), "")
                    .ScndtxtUpiId.Text = If(Not IsDBNull(Row("Bank2UPIID")), Row("Bank2UPIID").ToString(), "")
                    .ScndAccountName.Text = If(Not IsDBNull(Row("Bank2AccountHolderName")), Row("Bank2AccountHolderName").ToString(), "")
                    .TxtScndQrCodePath.Text = If(Not IsDBNull(Row("Bakn2QrCodeImage")), Row("Bakn2QrCodeImage").ToString(), "")
                    If Not .TxtScndQrCodePath.Text = "" Then
                        ReadSecondBankQrCode(My.Forms.Sk_FrmOrganisationInfo)
                    End If
                    ' Modify mode is set only when the company file has a Company row. Otherwise
                    ' Accept stays, and saving then takes the new-number path.
                    .Command4.Text = "&Modify"
                End If
                ' M_fileName still points at the company's own file here, so the links come from
                ' that company's Companylist.
                M_CheckingStr = "SELECT * FROM Companylist"
                Dim Dtability2 As DataTable = pmsFillDataTable(M_CheckingStr, M_fileName)
                For Each Rw As DataRow In Dtability2.Rows
                    M_CompanyNo = Rw("Companyno")
                    Z = 0
                    ' Finds the List1 index whose ListData1 number matches, checks it and stops.
                    ' Numbers with no matching item are ignored.
                    Do Until Z > .List1.Items.Count - 1
                        value = .ListData1.Items(Z)
                        If Val(M_CompanyNo) = Val(value) Then
                            .List1.SetSelected(Z, True)
                            .List1.SetItemChecked(Z, True)
                            Exit Do
                        Else
                            Z = Z + 1
                        End If
                    Loop
                Next
            End If
            ' Removes the selection highlight but keeps the checks.
            .List1.SelectedIndex = -1
            .Text20.Focus()
            ' A company with no sector gets GENERAL with id 1, which Sk_CreateCompany then reads
            ' as a template id.
            If .Txtsector.Text = "" Then
                .Txtsector.Text = "GENERAL"
                .Txtsectorid.Text = 1
            End If
        End With
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Sub
    ''' <summary>
    ''' Unchecks all List1 items and confirms Text1's company is in Master. It then opens
    ''' WArea\Text22.accdb, and if its Company row names a bank 1 image, loads
    ''' ProductPhotograph\ImgBank1UPIQRCode.&lt;ext&gt; into Image3. Only the extension of the
    ''' stored name is used: a stored "D:\x\qr.jpg" loads ImgBank1UPIQRCode.jpg. The button reads
    ''' REMOVE when Image3 holds an image.
    ''' </summary>
    Public Sub ReadFirstBankQrCode(ByRef Sk_FrmOrganisationInfo As Object)
        On Error Resume Next
        On Error Resume Next
        Dim Strarr() As String
        Dim ImageName As String = String.Empty
        Dim Strarr1() As String
        Dim Strextention As String = String.Empty
        Dim M_CompFileName As String = String.Empty
        Dim M_ComNoCheck As String = String.Empty
        Dim M_fileName As String = String.Empty
        Dim hhdgh As String = String.Empty
        With Sk_FrmOrganisationInfo
            Dim M_Cnn As New ADODB.Connection
            Dim M_Cnn2 As New ADODB.Connection
            Dim M_Rs As New ADODB.Recordset
            Dim M_Rs1 As New ADODB.Recordset
            Dim fso As IWshRuntimeLibrary.FileSystemObject
            fso = New IWshRuntimeLibrary.FileSystemObject
            For Z As Integer = 0 To .List1.Items.Count - 1
                .List1.SetSelected(Z, False)
                .List1.SetItemChecked(Z, False)
            Next

            M_CompFileName = Sk_FrmOrglist.Text1.Text
            M_ComNoCheck = Sk_GetConStr(M_CompFileName)
            M_Cnn.Open(M_ComNoCheck)
            Dim MasterCnnStr As String = "Select * From Master Where Val(companyno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            M_Rs.Open(MasterCnnStr, M_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If M_Rs.RecordCount > 0 Then
                ' Text22 must hold this company's Datafile, as loaded by Sk_GetOrganisationInfo.
                M_fileName = WArea & "\" & .Text22.Text & ".accdb"
                hhdgh = Sk_GetConStr(M_fileName)
                M_Cnn2.Open(hhdgh)
                M_Rs1.Open("Select * From Company", M_Cnn2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If M_Rs1.RecordCount > 0 Then
                    If M_Rs1.Fields("Bakn1QrCodeImage").Value.ToString <> "" Then
                        Strarr = Split(M_Rs1.Fields("Bakn1QrCodeImage").Value.ToString(), "\")
                        ImageName = Strarr(UBound(Strarr))
                        hhdgh = ""
                        hhdgh = WArea & "\" & "ProductPhotograph" & "\" & ImageName
                        Strarr1 = Split(hhdgh, ".")
                        Strextention = Strarr1(UBound(Strarr1))
                        hhdgh = WArea & "\" & "ProductPhotograph" & "\" & "ImgBank1UPIQRCode" & "." & Strextention
                        .Image3.Image = Image.FromFile(hhdgh)
                    End If
                    ' If the file is missing, FromFile fails, the error is skipped and Image3
                    ' keeps whatever it showed before. The caption follows that image.
                    If IsNothing(.Image3.Image) Then
                        .BtnFirstUpload.Text = "UPLOAD"

                    Else
                        .BtnFirstUpload.Text = "REMOVE"

                    End If

                End If
                M_Cnn2.Close()
            End If
            M_Cnn.Close()
        End With
    End Sub
    ''' <summary>
    ''' Same as ReadFirstBankQrCode for the second bank: it reads Bakn2QrCodeImage and loads
    ''' ImgBank2UPIQRCode.&lt;ext&gt; into PicScndQrCodeBank.
    ''' </summary>
    Public Sub ReadSecondBankQrCode(ByRef Sk_FrmOrganisationInfo As Object)
        On Error Resume Next
        Dim Strarr() As String
        Dim ImageName As String = String.Empty
        Dim Strarr1() As String
        Dim Strextention As String = String.Empty
        Dim M_CompFileName As String = String.Empty
        Dim M_ComNoCheck As String = String.Empty
        Dim M_fileName As String = String.Empty
        Dim hhdgh As String = String.Empty
        With Sk_FrmOrganisationInfo
            Dim M_Cnn As New ADODB.Connection
            Dim M_Cnn2 As New ADODB.Connection
            Dim M_Rs As New ADODB.Recordset
            Dim M_Rs1 As New ADODB.Recordset
            Dim fso As IWshRuntimeLibrary.FileSystemObject
            fso = New IWshRuntimeLibrary.FileSystemObject
            For Z As Integer = 0 To .List1.Items.Count - 1
                .List1.SetSelected(Z, False)
                .List1.SetItemChecked(Z, False)
            Next

            M_CompFileName = Sk_FrmOrglist.Text1.Text
            M_ComNoCheck = Sk_GetConStr(M_CompFileName)
            M_Cnn.Open(M_ComNoCheck)
            Dim MasterCnnStr As String = "Select * From Master Where Val(companyno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            M_Rs.Open(MasterCnnStr, M_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If M_Rs.RecordCount > 0 Then
                M_fileName = WArea & "\" & .Text22.Text & ".accdb"
                hhdgh = Sk_GetConStr(M_fileName)
                M_Cnn2.Open(hhdgh)
                M_Rs1.Open("Select * From Company", M_Cnn2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If M_Rs1.RecordCount > 0 Then
                    If M_Rs1.Fields("Bakn2QrCodeImage").Value.ToString <> "" Then
                        Strarr = Split(M_Rs1.Fields("Bakn2QrCodeImage").Value.ToString(), "\")
                        ImageName = Strarr(UBound(Strarr))
                        hhdgh = ""
                        hhdgh = WArea & "\" & "ProductPhotograph" & "\" & ImageName
                        Strarr1 = Split(hhdgh, ".")
                        Strextention = Strarr1(UBound(Strarr1))
                        hhdgh = WArea & "\" & "ProductPhotograph" & "\" & "ImgBank2UPIQRCode" & "." & Strextention
                        .PicScndQrCodeBank.Image = Image.FromFile(hhdgh)
                    End If
                    If IsNothing(.PicScndQrCodeBank.Image) Then
                        .BtnScndBankInfo.Text = "UPLOAD"
                    Else
                        .BtnScndBankInfo.Text = "REMOVE"
                    End If
                End If
                M_Cnn2.Close()
            End If
            M_Cnn.Close()
        End With
    End Sub

    ''' <summary>
    ''' Returns the last day of a one-year period as a dd/MM/yyyy string: twelve months are added
    ''' and one day is taken off. Example: 1 April gives 31 March of the next year. A 29 February
    ''' start is first clamped to 28 February by DateAdd, giving 27 February. Non-date input returns
    ''' Nothing.
    ''' </summary>
    Public Function Sk_NexFyearDate(ByRef P_Date) As Object
        On Error Resume Next
        Dim M_DateValue As Object
        If IsDate(P_Date) = True Then
            M_DateValue = DateAdd(DateInterval.Month, 12, P_Date)
            M_DateValue = DateAdd(DateInterval.Day, -1, M_DateValue)
            Sk_NexFyearDate = Format(CDate(M_DateValue), "dd/MM/yyyy")
        End If
    End Function

    ''' <summary>
    ''' Widens the first grid column to fit the longest branch name. Each name is placed in Label2
    ''' with the grid's font, and its PreferredWidth plus 20 pixels is measured. The column never
    ''' shrinks. Example: a current width of 350 and names measuring 300 and 420 give 440.
    ''' </summary>
    Public Sub SK_AutoResizeOrgList()
        On Error Resume Next
        Dim ColWidth As Integer
        Dim RowNo As Integer
        Dim CallerString As String
        Dim MaxColWidth As Integer
        Dim F As Font
        With Sk_FrmOrglist
            F = .DataGridView1.Font
            ' Label2 must use the grid's font, or the measured widths would not match the cells.
            .Label2.Font = F
            If .DataGridView1.Rows.Count = 0 Then
                Exit Sub
            End If
            MaxColWidth = .DataGridView1.Columns(0).Width
            For RowNo = 0 To .DataGridView1.Rows.Count - 1
                CallerString = Convert.ToString(.DataGridView1.Rows(RowNo).Cells(0).Value)
                .Label2.Text = CallerString
                ColWidth = .Label2.PreferredWidth + 20
                If ColWidth > MaxColWidth Then
                    .DataGridView1.Columns(0).Width = ColWidth
                    MaxColWidth = ColWidth
                End If
            Next RowNo
        End With
    End Sub
    ''' <summary>
    ''' Dect = 1 decrypts D_pwdNW in place, and Dect = 2 encrypts it in place. Any other value
    ''' toggles D_pwd, which Sk_GetConStr reads for every connection. If D_pwd equals the old
    ''' password for the file type (D_pwdODAccdb for ACCDB, D_pwdOD otherwise), it becomes D_pwdNW;
    ''' in every other case it becomes that old password. Two toggles starting from D_pwdNW
    ''' therefore return to D_pwdNW. The function sets no return value.
    ''' </summary>
    Public Function VerPass(Optional ByRef Dect As Object = 0, Optional currDbFileType As String = "ACCDB") As Object

        On Error Resume Next
        Dim Enc As New PmsGuidSourceNet4.Encrypt()
        Dim Str As String = String.Empty
        Dim passwordUsed As String = String.Empty
        If Dect = 1 Then
            passwordUsed = Enc.decryption(D_pwdNW)
            D_pwdNW = passwordUsed
        ElseIf Dect = 2 Then
            passwordUsed = Enc.encryption(D_pwdNW)
            D_pwdNW = passwordUsed
        Else
            If currDbFileType = "ACCDB" Then
                If D_pwd = D_pwdODAccdb Then
                    D_pwd = D_pwdNW
                Else
                    D_pwd = D_pwdODAccdb
                End If
            Else
                If D_pwd = D_pwdOD Then
                    D_pwd = D_pwdNW
                Else
                    D_pwd = D_pwdOD
                End If
            End If
            Str = Nothing
            passwordUsed = Nothing
        End If
    End Function
End Module
