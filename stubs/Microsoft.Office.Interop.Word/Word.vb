' Stands in for Word (Microsoft.Office.Interop.Word), a host that is not rebuilt here. The
' program reaches it through CreateObject("Word.Application") to put a grid into a table of a new
' document. The stand-in keeps documents, tables, cell text and border styles in memory; nothing is
' shown or saved.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum

    Public Enum WdBorderType
        wdBorderTop = -1
        wdBorderLeft = -2
        wdBorderBottom = -3
        wdBorderRight = -4
        wdBorderHorizontal = -5
        wdBorderVertical = -6
    End Enum

    Public Enum WdLineStyle
        wdLineStyleNone = 0
        wdLineStyleSingle = 1
    End Enum

    ''' <summary>The class that CreateObject("Word.Application") makes.</summary>
    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal
        Public ReadOnly Property Documents As New Documents
    End Class

    Public Class Documents
        ''' <summary>A new empty document; the template arguments are not used.</summary>
        Public Function Add(Optional ByRef Template As Object = Nothing, Optional ByRef NewTemplate As Object = Nothing, Optional ByRef DocumentType As Object = Nothing, Optional ByRef Visible As Object = Nothing) As Document
            Return New Document
        End Function
    End Class

    Public Class Document
        Public ReadOnly Property Tables As New Tables

        ''' <summary>A range of the document between two character positions.</summary>
        Public Function Range(Optional ByRef Start As Object = Nothing, Optional ByRef [End] As Object = Nothing) As Range
            Return New Range
        End Function
    End Class

    Public Class Range
        Public Property Text As String = ""
    End Class

    Public Class Tables
        Private ReadOnly list As New List(Of Table)

        ''' <summary>Adds a table of the given size at the range; tables are numbered from 1.</summary>
        Public Function Add(ByVal Range As Range, ByVal NumRows As Integer, ByVal NumColumns As Integer, Optional ByRef DefaultTableBehavior As Object = Nothing, Optional ByRef AutoFitBehavior As Object = Nothing) As Table
            Dim t As New Table(NumRows, NumColumns)
            list.Add(t)
            Return t
        End Function

        ''' <summary>The table at a position from 1.</summary>
        Public Function Item(ByVal Index As Integer) As Table
            Return list(Index - 1)
        End Function
    End Class

    Public Class Table
        Private ReadOnly cells(,) As Cell

        Friend Sub New(ByVal rows As Integer, ByVal columns As Integer)
            ReDim cells(rows - 1, columns - 1)
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To columns - 1
                    cells(r, c) = New Cell
                Next
            Next
        End Sub

        Public ReadOnly Property Borders As New Borders

        ''' <summary>The cell at a row and column, both from 1.</summary>
        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return cells(Row - 1, Column - 1)
        End Function
    End Class

    Public Class Cell
        Public ReadOnly Property Range As New Range
    End Class

    Public Class Borders
        Private ReadOnly map As New Dictionary(Of WdBorderType, Border)

        Public Function Item(ByVal Index As WdBorderType) As Border
            If Not map.ContainsKey(Index) Then map(Index) = New Border
            Return map(Index)
        End Function
    End Class

    Public Class Border
        Public Property LineStyle As WdLineStyle = WdLineStyle.wdLineStyleSingle
    End Class

End Namespace
