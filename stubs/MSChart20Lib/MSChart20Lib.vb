' Stands in for the MSChart20Lib type library (Microsoft Chart Control 6.0): the chart parts,
' fonts and enums that the AxMSChart stand-in and the program's chart code use.
Namespace MSChart20Lib

    Public Enum VtChChartType
        VtChChartType2dBar = 1
        VtChChartType2dLine = 3
        VtChChartType2dPie = 14
    End Enum

    Public Enum VtChAxisId
        VtChAxisIdX = 0
        VtChAxisIdY = 1
    End Enum

    Public Enum VtFontEffect
        VtFontEffectStrikeThrough = 256
        VtFontEffectUnderline = 512
    End Enum

    Public Enum VtFontStyle
        VtFontStyleItalic = 1
        VtFontStyleBold = 2
    End Enum

    ''' <summary>A plot rectangle; the program only declares one.</summary>
    Public Class Rect
    End Class

    Public Class VtColor
        Public Property Red As Short
        Public Property Green As Short
        Public Property Blue As Short
    End Class

    Public Class VtFont
        Public Property Name As String = "Arial"
        Public Property Size As Single = 10
        Public Property Effect As Integer
        Public Property Style As Integer
        Public ReadOnly Property VtColor As New VtColor

        ''' <summary>The Windows Forms font these settings describe.</summary>
        Public Function ToFont() As Font
            Dim fs As FontStyle = FontStyle.Regular
            If (Style And VtFontStyle.VtFontStyleBold) <> 0 Then fs = fs Or FontStyle.Bold
            If (Style And VtFontStyle.VtFontStyleItalic) <> 0 Then fs = fs Or FontStyle.Italic
            If (Effect And VtFontEffect.VtFontEffectUnderline) <> 0 Then fs = fs Or FontStyle.Underline
            If (Effect And VtFontEffect.VtFontEffectStrikeThrough) <> 0 Then fs = fs Or FontStyle.Strikeout
            Return New Font(Name, If(Size > 0, Size, 10), fs)
        End Function

        Public Function ToColor() As Color
            Return Color.FromArgb(VtColor.Red And 255, VtColor.Green And 255, VtColor.Blue And 255)
        End Function
    End Class

    ''' <summary>A text part of the chart: title, footnote, axis title.</summary>
    Public Class TextPart
        Public Property Text As String = ""
        Public ReadOnly Property VtFont As New VtFont
    End Class

    Public Class Legend
        Public ReadOnly Property VtFont As New VtFont
    End Class

    Public Class Axis
        Public ReadOnly Property AxisTitle As New TextPart
    End Class

    Public Class Series
        Public Property LegendText As String = ""
    End Class

    Public Class SeriesCollection
        Private ReadOnly items As New Dictionary(Of Integer, Series)

        ''' <summary>Series by number, from 1; each is made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal index As Short) As Series
            Get
                If Not items.ContainsKey(index) Then items(index) = New Series With {.LegendText = "C" & index}
                Return items(index)
            End Get
        End Property
    End Class

    Public Class Plot
        Private ReadOnly axes As New Dictionary(Of String, Axis)

        Public ReadOnly Property SeriesCollection As New SeriesCollection

        Public ReadOnly Property Axis(ByVal axisId As VtChAxisId, Optional ByVal index As Short = 1) As Axis
            Get
                Dim key As String = CInt(axisId) & ":" & index
                If Not axes.ContainsKey(key) Then axes(key) = New Axis
                Return axes(key)
            End Get
        End Property
    End Class

End Namespace
