' Keeps bulk-contact settings in a JSON file beside the running assembly. The store fixes the path
' once, when it is constructed. Load reads and deserializes the file. If the file is missing,
' unreadable or deserializes to nothing, Load builds defaults and writes them through Save, which
' stamps the update time first.
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json

Public Class ContactPrepareResult
    Public Property Processed As List(Of PartyContactRow)
    Public Property Skipped As Integer
End Class
Public Class BulkContactsSettingsStore
    Private ReadOnly _filePath As String
    Public Sub New()
        ' Same folder as RaldeLor.exe
        Dim exePath As String = Reflection.Assembly.GetAssembly(GetType(BulkContactsSettingsStore)).Location
        Dim folder As String = Path.GetDirectoryName(exePath)
        ' Uses the startup folder when the assembly location yields no directory.
        If String.IsNullOrWhiteSpace(folder) Then folder = Application.StartupPath
        _filePath = Path.Combine(folder, "bulk_contacts_settings.json")
    End Sub
    Public Function Load() As BulkContactsSettings
        ' Read and parse failures are swallowed and handled like a missing file, so a corrupt file
        ' is replaced by defaults.
        Try
            If File.Exists(_filePath) Then
                Dim json As String = File.ReadAllText(_filePath)
                Dim data As Object = JsonConvert.DeserializeObject(Of BulkContactsSettings)(json)
                If data IsNot Nothing Then
                    Return data.EnsureDefaults()
                End If
            End If
        Catch
            ' ignore and recreate
        End Try
        ' Default: create file
        Dim d As BulkContactsSettings = BulkContactsSettings.CreateDefault()
        ' Runs outside the Try, so a write failure reaches the caller.
        Save(d)
        Return d
    End Function
    Public Sub Save(data As BulkContactsSettings)
        ' Sets the stamp on the caller's own object, in 24-hour UTC time.
        data.LastUpdatedUtc = DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss")
        Dim json As String = JsonConvert.SerializeObject(data, Formatting.Indented)
        ' Writes UTF-8 with a byte-order mark.
        File.WriteAllText(_filePath, json, New UTF8Encoding(encoderShouldEmitUTF8Identifier:=True))
    End Sub
    Public ReadOnly Property JsonPath As String
        Get
            Return _filePath
        End Get
    End Property
End Class
Public Class BulkContactsSettings
    'Export / migration metadata
    Public Property Version As Integer = 1
    Public Property LastUpdatedUtc As String = ""
    Public Shared Function CreateDefault() As BulkContactsSettings
        Return New BulkContactsSettings() With {.Version = 1}
    End Function
    Public Function EnsureDefaults() As BulkContactsSettings
        ' Returns the same instance with its loaded values unchanged.
        Return Me
    End Function
End Class
Public Class PartyContactRow
    Public Property Code As String
    Public Property Name As String
    Public Property Mobile1 As String
    Public Property Mobile2 As String
    Public Property Mobile3 As String
    Public Property Email As String
    Public Property City As String
End Class
