' Loads and saves the settings tree as indented JSON in whatsapp_settings.json beside the
' assembly, using Newtonsoft.Json. Load does not throw on read or parse failures; it records the
' outcome in LastLoadState and LastLoadError and returns defaults instead. A missing file is
' created from defaults on first load. Save stamps LastUpdatedUtc and then overwrites the whole
' file.
Imports System.IO
Imports Newtonsoft.Json

Public Class WhatsAppSettingsStore
    ''' <summary>
    ''' FileMissing is only the initial value; Load reports LoadedFromFile even when it had to
    ''' create the file.
    ''' </summary>
    Public Enum LoadState
        LoadedFromFile
        FileMissing
        InvalidJson
        ReadError
    End Enum

    Private ReadOnly _filePath As String
    Private _lastLoadState As LoadState = LoadState.FileMissing
    Private _lastLoadError As String = ""

    Public Sub New()
        Dim dllDir As String = System.Reflection.Assembly.GetAssembly(GetType(WhatsAppSettingsStore)).Location
        Dim folder As String = Path.GetDirectoryName(dllDir)
        ' Falls back to the application folder when no directory can be taken from the assembly
        ' location.
        If String.IsNullOrWhiteSpace(folder) Then
            folder = Application.StartupPath
        End If
        _filePath = Path.Combine(folder, "whatsapp_settings.json")
    End Sub

    Public Function Load() As WhatsAppControlPanelSettings
        Try
            If File.Exists(_filePath) Then
                Dim json As String = File.ReadAllText(_filePath)
                ' Empty text or a bare null deserializes to Nothing, which is handled below as
                ' InvalidJson without an exception.
                Dim obj As Object = JsonConvert.DeserializeObject(Of WhatsAppControlPanelSettings)(json)
                If obj IsNot Nothing Then
                    _lastLoadState = LoadState.LoadedFromFile
                    _lastLoadError = ""
                    Return obj.EnsureDefaults()
                End If
                _lastLoadState = LoadState.InvalidJson
                _lastLoadError = "JSON is empty or invalid."
                ' Defaults are returned but not saved, so the bad file stays on disk unchanged.
                Return WhatsAppControlPanelSettings.CreateDefault()
            End If

            ' First run: writes defaults so the file exists; if this write throws, the general
            ' catch records ReadError.
            Dim data = WhatsAppControlPanelSettings.CreateDefault()
            Save(data)
            _lastLoadState = LoadState.LoadedFromFile
            _lastLoadError = ""
            Return data
        Catch ex As JsonException
            _lastLoadState = LoadState.InvalidJson
            _lastLoadError = ex.Message
        Catch ex As Exception
            _lastLoadState = LoadState.ReadError
            _lastLoadError = ex.Message
        End Try
        ' Reached only after one of the catch blocks.
        Return WhatsAppControlPanelSettings.CreateDefault()
    End Function

    Public Sub Save(data As WhatsAppControlPanelSettings)
        ' Changes the caller's object; the stamp is UTC in 24-hour form with no zone suffix. Write
        ' errors propagate to the caller.
        data.LastUpdatedUtc = DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss")
        Dim json = JsonConvert.SerializeObject(data, Formatting.Indented)
        File.WriteAllText(_filePath, json)
    End Sub

    Public ReadOnly Property JsonPath As String
        Get
            Return _filePath
        End Get
    End Property

    Public ReadOnly Property LastLoadState As LoadState
        Get
            Return _lastLoadState
        End Get
    End Property

    Public ReadOnly Property LastLoadError As String
        Get
            Return _lastLoadError
        End Get
    End Property
End Class
