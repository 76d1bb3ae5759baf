' Stands in for the Shell object model (Shell32: Shell, Folder, FolderItems, FolderItem). NameSpace
' opens a folder or, as Windows Explorer does, a .zip file as a folder; CopyHere copies a file or
' extracts a zip entry into the folder. The work is done with System.IO and System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Namespace Shell32

    Public Class Shell
        ''' <summary>The folder or zip file at the path, or Nothing when there is none.</summary>
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            Dim p As String = CStr(vDir)
            If Directory.Exists(p) Then Return New Folder(Path.GetFullPath(p), False)
            If File.Exists(p) AndAlso Path.GetExtension(p).Equals(".zip", StringComparison.OrdinalIgnoreCase) Then Return New Folder(Path.GetFullPath(p), True)
            Return Nothing
        End Function
    End Class

    ''' <summary>The class that CreateObject("Shell.Application") makes.</summary>
    <System.Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class ShellClass
        Inherits Shell
    End Class

    Public Class Folder
        Private ReadOnly folderPath As String
        Private ReadOnly isZip As Boolean

        Friend Sub New(ByVal folderPath As String, ByVal isZip As Boolean)
            Me.folderPath = folderPath
            Me.isZip = isZip
        End Sub

        Public Function Items() As FolderItems
            Dim list As New List(Of FolderItem)
            If isZip Then
                Using zip As ZipArchive = ZipFile.OpenRead(folderPath)
                    For Each entry As ZipArchiveEntry In zip.Entries
                        If entry.Name = "" Then Continue For ' a folder entry
                        list.Add(New FolderItem(folderPath & "\" & entry.FullName.Replace("/", "\"), entry.LastWriteTime.DateTime, folderPath, entry.FullName))
                    Next
                End Using
            Else
                For Each f As String In Directory.GetFileSystemEntries(folderPath)
                    list.Add(New FolderItem(f, File.GetLastWriteTime(f), Nothing, Nothing))
                Next
            End If
            Return New FolderItems(list)
        End Function

        ''' <summary>Copies a file, or extracts a zip entry, into this folder under its own name. An
        ''' existing file of that name is replaced; the option flags only steer Explorer's dialogs.</summary>
        Public Sub CopyHere(ByVal vItem As Object, Optional ByVal vOptions As Object = 0)
            If isZip Then Throw New NotSupportedException("Copying into a zip folder is not supported")
            Dim item As FolderItem = If(TypeOf vItem Is FolderItem, DirectCast(vItem, FolderItem), New FolderItem(CStr(vItem), Date.MinValue, Nothing, Nothing))
            Dim target As String = Path.Combine(folderPath, item.Name)
            If item.ZipFile IsNot Nothing Then
                Using zip As ZipArchive = ZipFile.OpenRead(item.ZipFile)
                    zip.GetEntry(item.ZipEntry).ExtractToFile(target, True)
                End Using
            Else
                File.Copy(item.Path, target, True)
            End If
        End Sub
    End Class

    Public Class FolderItems
        Implements IEnumerable

        Private ReadOnly list As List(Of FolderItem)

        Friend Sub New(ByVal list As List(Of FolderItem))
            Me.list = list
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class FolderItem
        Private ReadOnly itemPath As String
        Private ReadOnly modified As Date
        Friend ReadOnly ZipFile As String
        Friend ReadOnly ZipEntry As String

        Friend Sub New(ByVal itemPath As String, ByVal modified As Date, ByVal zipFile As String, ByVal zipEntry As String)
            Me.itemPath = itemPath
            Me.modified = modified
            Me.ZipFile = zipFile
            Me.ZipEntry = zipEntry
        End Sub

        ''' <summary>The full path; a zip entry's path is the zip file's path followed by the entry's.</summary>
        Public ReadOnly Property Path As String
            Get
                Return itemPath
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return itemPath.Substring(itemPath.LastIndexOfAny({"\"c, "/"c}) + 1)
            End Get
        End Property

        Public ReadOnly Property ModifyDate As Date
            Get
                Return modified
            End Get
        End Property

        ''' <summary>The Windows Explorer type name, which the program compares with.</summary>
        Public ReadOnly Property Type As String
            Get
                If ZipFile Is Nothing AndAlso Directory.Exists(itemPath) Then Return "File folder"
                Dim ext As String = IO.Path.GetExtension(Name).TrimStart("."c).ToLowerInvariant()
                Select Case ext
                    Case "zip" : Return "Compressed (zipped) Folder"
                    Case "mdb", "accdb" : Return "Microsoft Access Database"
                    Case "" : Return "File"
                    Case Else : Return ext.ToUpperInvariant() & " File"
                End Select
            End Get
        End Property
    End Class

End Namespace
