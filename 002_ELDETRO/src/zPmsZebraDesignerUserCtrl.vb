' Plain data holders for a label layout: a result names a relative template file and a manual
' duplex flag, and holds one positioned field per printed value, such as product, batch, prices
' and barcode. Each field carries its position, font size in dots, character limit and sample
' text, and can be duplicated. A double-buffered panel serves as the preview surface.
Option Strict On
Option Explicit On


Public Class PmsZebraDesignerResult
    Public Property RelativeTemplateFile As String
    Public Property Product As PmsZebraDesignerField
    Public Property Batch As PmsZebraDesignerField
    Public Property Mfg As PmsZebraDesignerField
    Public Property Mrp As PmsZebraDesignerField
    Public Property Quantity As PmsZebraDesignerField
    Public Property SaleRate As PmsZebraDesignerField
    Public Property TradeRate As PmsZebraDesignerField
    Public Property ProductCode As PmsZebraDesignerField
    Public Property ExpDate As PmsZebraDesignerField
    Public Property Barcode As PmsZebraDesignerField
    Public Property ManualDuplex As Boolean
End Class


Public Class PmsZebraDesignerField
    ''' <summary>
    ''' The constructor sets every property except PmsLine, which stays 0 until it is assigned.
    ''' </summary>
    Public Sub New(keyValue As String, displayNameValue As String, enabledValue As Boolean, xValue As Integer, yValue As Integer, fontDotsValue As Integer, maxCharactersValue As Integer, sampleValueValue As String)
        Key = keyValue
        DisplayName = displayNameValue
        Enabled = enabledValue
        X = xValue
        Y = yValue
        FontDots = fontDotsValue
        MaxCharacters = maxCharactersValue
        SampleValue = sampleValueValue
    End Sub
    Public Property Key As String
    Public Property DisplayName As String
    Public Property Enabled As Boolean
    Public Property X As Integer
    Public Property Y As Integer
    Public Property FontDots As Integer
    Public Property MaxCharacters As Integer
    Public Property SampleValue As String

    Public Property PmsLine As Integer
    ''' <summary>
    ''' The constructor does not take PmsLine, so Clone copies it separately; the clone's properties
    ''' can then be edited without changing the original.
    ''' </summary>
    Public Function Clone() As PmsZebraDesignerField
        Dim c As New PmsZebraDesignerField(Key, DisplayName, Enabled, X, Y, FontDots, MaxCharacters, SampleValue)
        c.PmsLine = Me.PmsLine
        Return c
    End Function
End Class

Friend Class PmsZebraPreviewCanvas
    Inherits Panel

    Public Sub New()
        ' Double buffering draws to an off-screen buffer first, which reduces flicker when the
        ' preview repaints.
        Me.DoubleBuffered = True
    End Sub

End Class
