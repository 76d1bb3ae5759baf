' Stands in for the FileSystemObject part of the Windows Script Host object model
' (IWshRuntimeLibrary: FileSystemObject, File, Folder, Drive, TextStream and their enums). Every
' call does the real work through System.IO; a missing file or folder raises an error as the COM
' object did.
Imports System.IO
Imports System.Text

Namespace IWshRuntimeLibrary

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    Public Enum Tristate
        TristateUseDefault = -2
        TristateTrue = -1
        TristateFalse = 0
    End Enum

    Public Enum SpecialFolderConst
        WindowsFolder = 0
        SystemFolder = 1
        TemporaryFolder = 2
    End Enum

    Public Interface IFileSystem3
        Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
    End Interface

    Public Class FileSystemObject
        Implements IFileSystem3

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return System.IO.File.Exists(FileSpec)
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        ''' <summary>Copies one file, or every file a * or ? pattern matches; a destination that
        ''' ends in a separator or is a folder takes each file under its own name.</summary>
        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True) Implements IFileSystem3.CopyFile
            Dim sources As String() = Matches(Source)
            Dim intoFolder As Boolean = sources.Length > 1 OrElse EndsWithSeparator(Destination) OrElse Directory.Exists(Destination)
            For Each src As String In sources
                Dim target As String = If(intoFolder, Path.Combine(Destination, Path.GetFileName(src)), Destination)
                If Not OverWriteFiles AndAlso System.IO.File.Exists(target) Then Throw New IOException("File already exists: " & target)
                System.IO.File.Copy(src, target, True)
            Next
        End Sub

        ''' <summary>Deletes one file or every file a pattern matches; Force also deletes read-only files.</summary>
        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            For Each f As String In Matches(FileSpec)
                If Force Then System.IO.File.SetAttributes(f, System.IO.File.GetAttributes(f) And Not FileAttributes.ReadOnly)
                System.IO.File.Delete(f)
            Next
        End Sub

        Public Sub DeleteFolder(ByVal FolderSpec As String, Optional ByVal Force As Boolean = False)
            If Not Directory.Exists(FolderSpec) Then Throw New DirectoryNotFoundException("Path not found: " & FolderSpec)
            Directory.Delete(FolderSpec, True)
        End Sub

        Public Function CreateFolder(ByVal Path As String) As Folder
            If Directory.Exists(Path) OrElse System.IO.File.Exists(Path) Then Throw New IOException("File already exists: " & Path)
            Directory.CreateDirectory(Path)
            Return New Folder(Path)
        End Function

        Public Function GetFile(ByVal FilePath As String) As File
            If Not System.IO.File.Exists(FilePath) Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(FilePath)
        End Function

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not Directory.Exists(FolderPath) Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New Folder(FolderPath)
        End Function

        ''' <summary>"C:" for a drive-letter path, "\\server\share" for a UNC path, else "".</summary>
        Public Function GetDriveName(ByVal Path As String) As String
            If Path Is Nothing Then Return ""
            If Path.Length >= 2 AndAlso Path(1) = ":"c AndAlso Char.IsLetter(Path(0)) Then Return Path.Substring(0, 2)
            If Path.StartsWith("\\") Then
                Dim parts As String() = Path.Substring(2).Split("\"c)
                If parts.Length >= 2 Then Return "\\" & parts(0) & "\" & parts(1)
            End If
            Return ""
        End Function

        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            Return New Drive(DriveSpec)
        End Function

        Public Function GetExtensionName(ByVal Path As String) As String
            Return IO.Path.GetExtension(Path).TrimStart("."c)
        End Function

        Public Function GetSpecialFolder(ByVal SpecialFolder As SpecialFolderConst) As Folder
            Select Case SpecialFolder
                Case SpecialFolderConst.WindowsFolder
                    Return New Folder(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
                Case SpecialFolderConst.SystemFolder
                    Return New Folder(Environment.SystemDirectory)
                Case Else
                    Return New Folder(IO.Path.GetTempPath())
            End Select
        End Function

        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading, Optional ByVal Create As Boolean = False, Optional ByVal Format As Tristate = Tristate.TristateFalse) As TextStream
            If Not Create AndAlso Not System.IO.File.Exists(FileName) Then Throw New FileNotFoundException("File not found", FileName)
            Dim enc As Encoding = If(Format = Tristate.TristateTrue, Encoding.Unicode, Encoding.Default)
            If IOMode = IOMode.ForReading Then Return New TextStream(New StreamReader(FileName, enc))
            Return New TextStream(New StreamWriter(FileName, IOMode = IOMode.ForAppending, enc))
        End Function

        Private Shared Function EndsWithSeparator(ByVal p As String) As Boolean
            Return p.EndsWith("\") OrElse p.EndsWith("/")
        End Function

        ' The files a spec names: the file itself, or the matches of a * or ? pattern.
        Private Shared Function Matches(ByVal spec As String) As String()
            Dim name As String = Path.GetFileName(spec)
            If name.IndexOfAny({"*"c, "?"c}) < 0 Then
                If Not System.IO.File.Exists(spec) Then Throw New FileNotFoundException("File not found", spec)
                Return {spec}
            End If
            Dim dir As String = Path.GetDirectoryName(spec)
            Dim found As String() = Directory.GetFiles(If(dir = "", ".", dir), name)
            If found.Length = 0 Then Throw New FileNotFoundException("File not found", spec)
            Return found
        End Function

        ''' <summary>The Windows Explorer type name of a path, which the program compares with.</summary>
        Friend Shared Function TypeName(ByVal p As String) As String
            If Directory.Exists(p) Then Return "File folder"
            Dim ext As String = Path.GetExtension(p).TrimStart("."c).ToLowerInvariant()
            Select Case ext
                Case "zip" : Return "Compressed (zipped) Folder"
                Case "mdb", "accdb" : Return "Microsoft Access Database"
                Case "dll" : Return "Application extension"
                Case "ocx" : Return "ActiveX control"
                Case "exe" : Return "Application"
                Case "txt" : Return "Text Document"
                Case "" : Return "File"
                Case Else : Return ext.ToUpperInvariant() & " File"
            End Select
        End Function
    End Class

    ''' <summary>The class that CreateObject("Scripting.FileSystemObject") makes.</summary>
    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObjectClass
        Inherits FileSystemObject
    End Class

    Public Class File
        Private ReadOnly fullPath As String

        Friend Sub New(ByVal path As String)
            fullPath = IO.Path.GetFullPath(path)
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return fullPath
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(fullPath)
            End Get
        End Property

        Public ReadOnly Property Type As String
            Get
                Return FileSystemObject.TypeName(fullPath)
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return System.IO.File.GetLastWriteTime(fullPath)
            End Get
        End Property

        ''' <summary>The length of the file in bytes.</summary>
        Public ReadOnly Property Size As Long
            Get
                Return New FileInfo(fullPath).Length
            End Get
        End Property

        ''' <summary>The Windows attribute bits (read-only 1, hidden 2, system 4, archive 32); a plain file is 0.</summary>
        Public ReadOnly Property Attributes As Integer
            Get
                Return CInt(System.IO.File.GetAttributes(fullPath)) And (1 Or 2 Or 4 Or 16 Or 32 Or 1024 Or 2048)
            End Get
        End Property
    End Class

    Public Class Folder
        Private ReadOnly fullPath As String

        Friend Sub New(ByVal path As String)
            fullPath = IO.Path.GetFullPath(path)
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return fullPath
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(fullPath.TrimEnd(IO.Path.DirectorySeparatorChar))
            End Get
        End Property

        Public ReadOnly Property Type As String
            Get
                Return "File folder"
            End Get
        End Property

        ''' <summary>Path is the folder's default property, so a folder stands for its path as text.</summary>
        Public Shared Narrowing Operator CType(ByVal f As Folder) As String
            Return f?.Path
        End Operator

        Public ReadOnly Property DateCreated As Date
            Get
                Return Directory.GetCreationTime(fullPath)
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return Directory.GetLastWriteTime(fullPath)
            End Get
        End Property

        Public ReadOnly Property Files As Files
            Get
                Return New Files(Directory.GetFiles(fullPath))
            End Get
        End Property

        Public ReadOnly Property SubFolders As Folders
            Get
                Return New Folders(Directory.GetDirectories(fullPath))
            End Get
        End Property
    End Class

    Public Class Files
        Implements IEnumerable

        Private ReadOnly items As New List(Of File)

        Friend Sub New(ByVal paths As String())
            For Each p As String In paths
                items.Add(New File(p))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Folders
        Implements IEnumerable

        Private ReadOnly items As New List(Of Folder)

        Friend Sub New(ByVal paths As String())
            For Each p As String In paths
                items.Add(New Folder(p))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Drive
        Private ReadOnly info As DriveInfo

        Friend Sub New(ByVal spec As String)
            ' A drive letter alone ("C") or with a colon names the drive; any other path names the
            ' drive it is on.
            If spec.Length = 1 Then spec &= ":"
            If spec.Length = 2 AndAlso spec(1) = ":"c Then spec &= "\"
            info = New DriveInfo(Path.GetPathRoot(Path.GetFullPath(spec)))
        End Sub

        Public ReadOnly Property FreeSpace As Object
            Get
                Return CDbl(info.AvailableFreeSpace)
            End Get
        End Property
    End Class

    Public Class TextStream
        Private reader As StreamReader
        Private writer As StreamWriter
        Private lineNumber As Integer = 1

        Friend Sub New(ByVal reader As StreamReader)
            Me.reader = reader
        End Sub

        Friend Sub New(ByVal writer As StreamWriter)
            Me.writer = writer
        End Sub

        ''' <summary>The current line number, from 1.</summary>
        Public ReadOnly Property Line As Integer
            Get
                Return lineNumber
            End Get
        End Property

        Public Function ReadAll() As String
            Dim s As String = reader.ReadToEnd()
            lineNumber += s.Split(ChrW(10)).Length - 1
            Return s
        End Function

        Public Sub Write(ByVal Text As String)
            writer.Write(Text)
            lineNumber += (Text & "").Split(ChrW(10)).Length - 1
        End Sub

        Public Sub WriteLine(Optional ByVal Text As String = "")
            ' Lines end in CR LF as the COM object wrote them.
            writer.Write(Text & vbCrLf)
            lineNumber += 1
        End Sub

        Public Sub Close()
            If reader IsNot Nothing Then reader.Dispose()
            If writer IsNot Nothing Then writer.Dispose()
            reader = Nothing
            writer = Nothing
        End Sub
    End Class

End Namespace
