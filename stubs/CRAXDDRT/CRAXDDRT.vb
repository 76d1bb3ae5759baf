' Stands in for the Crystal Reports RDC engine (CRAXDDRT), a host that is not rebuilt here.
' OpenReport does not read the layout file: tables, sections, report objects and subreports come
' into being when the program first addresses them and hold what it gives them. Export and print
' write the report title and the data given to its tables as plain text (see PlainReport).
Imports System.IO

Namespace CRAXDDRT

    Public Enum CRPaperOrientation
        crDefaultPaperOrientation = 0
        crPortrait = 1
        crLandscape = 2
    End Enum

    Public Enum CRExportDestinationType
        crEDTDiskFile = 1
    End Enum

    Public Enum CRExportFormatType
        crEFTRichText = 35
        crEFTPortableDocFormat = 31
    End Enum

    Public Class Application
        ''' <summary>A report for the layout file; the file is remembered, not read.</summary>
        Public Function OpenReport(ByVal pFileName As String, Optional ByVal OpenMethod As Object = Nothing) As Report
            Return New Report With {.FileName = pFileName}
        End Function
    End Class

    Public Class Report
        Private ReadOnly subreports As New Dictionary(Of String, Report)(StringComparer.OrdinalIgnoreCase)

        Friend FileName As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property Sections As New Sections
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public Property ReportTitle As String = ""
        Public Property PaperOrientation As CRPaperOrientation = CRPaperOrientation.crDefaultPaperOrientation
        Public Property PaperSize As Integer
        Public Property TopMargin As Integer
        Public Property BottomMargin As Integer
        Public Property LeftMargin As Integer
        Public Property RightMargin As Integer

        ''' <summary>The subreport of that name, made on first use.</summary>
        Public Function OpenSubreport(ByVal pSubreportName As String) As Report
            If Not subreports.ContainsKey(pSubreportName) Then subreports(pSubreportName) = New Report
            Return subreports(pSubreportName)
        End Function

        ''' <summary>Nothing is saved in a layout that is not read, so there is nothing to drop.</summary>
        Public Sub DiscardSavedData()
        End Sub

        ''' <summary>The size of the user-defined paper (PaperSize 256), in twips.</summary>
        Public Sub SetUserPaperSize(ByVal Height As Integer, ByVal Width As Integer)
            UserPaperHeight = Height
            UserPaperWidth = Width
        End Sub

        Friend UserPaperHeight, UserPaperWidth As Integer

        ''' <summary>The RDC shows the printer dialog here; the stand-in keeps the report's settings.</summary>
        Public Sub PrinterSetup(ByVal hWnd As Integer)
        End Sub

        ''' <summary>Prints on the default printer; no dialog is shown and all pages are printed.</summary>
        Public Sub PrintOutEx(Optional ByVal promptUser As Object = Nothing, Optional ByVal numberOfCopy As Object = Nothing, Optional ByVal collated As Object = Nothing, Optional ByVal startPageN As Object = Nothing, Optional ByVal stopPageN As Object = Nothing, Optional ByVal pageRange As Object = Nothing)
            PlainReport.Print(ToString(), PaperOrientation = CRPaperOrientation.crLandscape, CShort(If(numberOfCopy, 1)))
        End Sub

        ''' <summary>Writes the report to ExportOptions.DiskFileName: a PDF when the format or the
        ''' file name says so, otherwise text.</summary>
        Public Sub Export(Optional ByVal promptUser As Object = Nothing)
            Dim target As String = ExportOptions.DiskFileName
            If String.IsNullOrEmpty(target) Then Throw New InvalidOperationException("No export file name")
            Dim pdf As Boolean = ExportOptions.FormatType = CRExportFormatType.crEFTPortableDocFormat OrElse target.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase)
            File.WriteAllBytes(target, PlainReport.Export(ToString(), pdf, PaperOrientation = CRPaperOrientation.crLandscape))
        End Sub

        ''' <summary>The report as plain text: title, then the data of each table and subreport.</summary>
        Public Overrides Function ToString() As String
            Dim tables As New List(Of KeyValuePair(Of String, Object))
            AddTables(tables, Me, "")
            Return PlainReport.Compose({ReportTitle}, tables)
        End Function

        Private Shared Sub AddTables(ByVal list As List(Of KeyValuePair(Of String, Object)), ByVal report As Report, ByVal prefix As String)
            For i As Integer = 1 To report.Database.Tables.Count
                Dim t As DatabaseTable = report.Database.Tables(i)
                If t.DataSource IsNot Nothing Then list.Add(New KeyValuePair(Of String, Object)(prefix & t.Name, t.DataSource))
            Next
            For Each s In report.subreports
                AddTables(list, s.Value, prefix & s.Key & ".")
            Next
        End Sub
    End Class

    Public Class ExportOptions
        Public Property DestinationType As CRExportDestinationType
        Public Property FormatType As CRExportFormatType
        Public Property DiskFileName As String = ""
        Public Property ExcelConvertDateToString As Boolean
        Public Property ExcelExportAllPages As Boolean
        Public Property WORDWExportAllPages As Boolean
        Public Property PDFExportAllPages As Boolean
        Public Property NumberOfLinesPerPage As Integer
        Public Property UseDefaultCharactersPerInch As Boolean
        Public Property UserDefinedCharactersPerInch As Integer
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New DatabaseTables
    End Class

    Public Class DatabaseTables
        Private ReadOnly list As New List(Of DatabaseTable)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>The table at a position from 1; it and those before it are made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal pIndex As Integer) As DatabaseTable
            Get
                Do While list.Count < pIndex
                    list.Add(New DatabaseTable("Table" & (list.Count + 1)))
                Loop
                Return list(pIndex - 1)
            End Get
        End Property
    End Class

    Public Class DatabaseTable
        Friend DataSource As Object

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Location As String = ""
        Public Property DllName As String = ""
        Public ReadOnly Property ConnectionProperties As New ConnectionProperties

        ''' <summary>The data the table shows: an ADO recordset, DataTable or DataSet.</summary>
        Public Sub SetDataSource(ByVal data As Object, Optional ByVal dataTag As Object = Nothing)
            DataSource = data
        End Sub
    End Class

    Public Class ConnectionProperties
        Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub Add(ByVal Name As String, ByVal Value As Object)
            values(Name) = Value
        End Sub

        Public Sub DeleteAll()
            values.Clear()
        End Sub
    End Class

    Public Class Sections
        Implements IEnumerable

        Private ReadOnly list As New List(Of Section)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>A section by number from 1 or by name; a named one is made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Section
            Get
                If TypeOf index Is String Then
                    Dim s As Section = list.Find(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If s Is Nothing Then
                        s = New Section(CStr(index))
                        list.Add(s)
                    End If
                    Return s
                End If
                Return list(CInt(index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Section
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Width As Integer
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class ReportObjects
        Implements IEnumerable

        Private ReadOnly list As New List(Of FieldObject)

        ''' <summary>The object of that name; a field object is made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                If Not TypeOf index Is String Then Return list(CInt(index) - 1)
                Dim o As FieldObject = list.Find(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                If o Is Nothing Then
                    o = New FieldObject(CStr(index))
                    list.Add(o)
                End If
                Return o
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class FieldObject
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Width As Integer
    End Class

End Namespace
