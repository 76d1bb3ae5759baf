' Stands in for the Crystal Reports .NET engine (CrystalDecisions.CrystalReports.Engine), a host
' that is not rebuilt here. The layout file named by FileName is not read: tables, subreports and
' text objects come into being when the program first addresses them, and hold what it gives them.
' Export and print write the report's text objects and data as plain text (see PlainReport).
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument

        Friend ReadOnly reportName As String

        Public Sub New()
            Me.New("")
        End Sub

        Private Sub New(ByVal reportName As String)
            Me.reportName = reportName
        End Sub

        ''' <summary>The layout file; it is remembered, not read.</summary>
        Public Property FileName As String = ""

        Public ReadOnly Property Database As New ReportDatabase
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property Subreports As New Subreports

        ''' <summary>The subreport of that name, made on first use.</summary>
        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            Dim s As ReportDocument = Subreports.Find(subreportName)
            If s Is Nothing Then
                s = New ReportDocument(subreportName)
                Subreports.Add(s)
            End If
            Return s
        End Function

        ''' <summary>Checks that every table addressed so far has data.</summary>
        Public Sub VerifyDatabase()
            For i As Integer = 0 To Database.Tables.Count - 1
                If Database.Tables(i).DataSource Is Nothing Then Throw New InvalidOperationException("No data source for table " & Database.Tables(i).Name)
            Next
        End Sub

        ''' <summary>The data is read when the report is exported or printed, so there is nothing to refresh.</summary>
        Public Sub Refresh()
        End Sub

        Public Function ExportToStream(ByVal formatType As ExportFormatType) As Stream
            Return New MemoryStream(PlainReport.Export(ToString(), formatType = ExportFormatType.PortableDocFormat, PrintOptions.PaperOrientation = PaperOrientation.Landscape))
        End Function

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            File.WriteAllBytes(fileName, PlainReport.Export(ToString(), formatType = ExportFormatType.PortableDocFormat, PrintOptions.PaperOrientation = PaperOrientation.Landscape))
        End Sub

        ''' <summary>Nothing is held open, so there is nothing to release.</summary>
        Public Sub Close()
        End Sub

        ''' <summary>The report as plain text: text objects, then the data of each table and subreport.</summary>
        Public Overrides Function ToString() As String
            Dim headings As New List(Of String)
            For Each o As ReportObject In ReportDefinition.ReportObjects
                If TypeOf o Is TextObject Then headings.Add(DirectCast(o, TextObject).Text)
            Next
            Dim tables As New List(Of KeyValuePair(Of String, Object))
            AddTables(tables, Me, "")
            Return PlainReport.Compose(headings, tables)
        End Function

        Private Shared Sub AddTables(ByVal list As List(Of KeyValuePair(Of String, Object)), ByVal report As ReportDocument, ByVal prefix As String)
            For i As Integer = 0 To report.Database.Tables.Count - 1
                Dim t As Table = report.Database.Tables(i)
                If t.DataSource IsNot Nothing Then list.Add(New KeyValuePair(Of String, Object)(prefix & t.Name, t.DataSource))
            Next
            For i As Integer = 0 To report.Subreports.Count - 1
                AddTables(list, report.Subreports(i), prefix & report.Subreports(i).reportName & ".")
            Next
        End Sub
    End Class

    Public Class Subreports
        Private ReadOnly list As New List(Of ReportDocument)

        Friend Sub Add(ByVal report As ReportDocument)
            list.Add(report)
        End Sub

        Friend Function Find(ByVal name As String) As ReportDocument
            Return list.Find(Function(r) String.Equals(r.reportName, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ReportDocument
            Get
                Return list(index)
            End Get
        End Property
    End Class

    ''' <summary>The tables of a report. Named apart from the engine's own Database class so that
    ''' files importing this namespace and DAO's can still say Database for DAO's.</summary>
    Public Class ReportDatabase
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Private ReadOnly list As New List(Of Table)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>The table at a position from 0; it and those before it are made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Table
            Get
                Do While list.Count <= index
                    list.Add(New Table("Table" & (list.Count + 1)))
                Loop
                Return list(index)
            End Get
        End Property
    End Class

    Public Class Table
        Friend DataSource As Object

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>The data the table shows: a DataTable, DataSet or ADO recordset.</summary>
        Public Sub SetDataSource(ByVal val As Object)
            DataSource = val
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PaperOrientation As PaperOrientation = PaperOrientation.DefaultPaperOrientation
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class ReportObjects
        Implements IEnumerable

        Private ReadOnly list As New List(Of ReportObject)

        ''' <summary>The object of that name; a text object is made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                Dim o As ReportObject = list.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If o Is Nothing Then
                    o = New TextObject(name)
                    list.Add(o)
                End If
                Return o
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public MustInherit Class ReportObject
        Protected Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class TextObject
        Inherits ReportObject

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Property Text As String = ""
    End Class

End Namespace
