' Stand-in for the MSHierarchicalFlexGridLib type library (MSHFlexGrid ActiveX grid): the enums the program uses,
' the IRecordset marker interface and the OLE drag DataObject.
Namespace MSHierarchicalFlexGridLib

    Public Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
        flexAlignGeneral = 9
    End Enum

    Public Enum FillStyleSettings
        flexFillSingle = 0
        flexFillRepeat = 1
    End Enum

    Public Enum ScrollBarsSettings
        flexScrollBarNone = 0
        flexScrollBarHorizontal = 1
        flexScrollBarVertical = 2
        flexScrollBarBoth = 3
    End Enum

    Public Enum MergeCellsSettings
        flexMergeNever = 0
        flexMergeFree = 1
        flexMergeRestrictRows = 2
        flexMergeRestrictColumns = 3
        flexMergeRestrictAll = 4
    End Enum

    Public Enum SelectionModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
        flexSelectionByColumn = 2
    End Enum

    Public Enum GridLineSettings
        flexGridNone = 0
        flexGridFlat = 1
        flexGridInset = 2
        flexGridRaised = 3
    End Enum

    Public Enum BorderStyleSettings
        flexBorderNone = 0
        flexBorderSingle = 1
    End Enum

    Public Enum HighLightSettings
        flexHighlightNever = 0
        flexHighlightAlways = 1
        flexHighlightWithFocus = 2
    End Enum

    Public Enum FocusRectSettings
        flexFocusNone = 0
        flexFocusLight = 1
        flexFocusHeavy = 2
    End Enum

    Public Enum AppearanceSettings
        flexFlat = 0
        flex3D = 1
    End Enum

    Public Enum AllowUserResizeSettings
        flexResizeNone = 0
        flexResizeColumns = 1
        flexResizeRows = 2
        flexResizeBoth = 3
    End Enum

    Public Enum SortSettings
        flexSortNone = 0
        flexSortGenericAscending = 1
        flexSortGenericDescending = 2
        flexSortNumericAscending = 3
        flexSortNumericDescending = 4
        flexSortStringNoCaseAscending = 5
        flexSortStringNoCaseDescending = 6
        flexSortStringAscending = 7
        flexSortStringDescending = 8
        flexSortCustom = 9
    End Enum

    Public Enum DropEffectConstants
        flexOLEDropEffectNone = 0
        flexOLEDropEffectCopy = 1
        flexOLEDropEffectMove = 2
        flexOLEDropEffectScroll = &H80000000
    End Enum

    Public Enum OLEDropConstants
        flexOLEDropNone = 0
        flexOLEDropManual = 1
    End Enum

    Public Enum OLEDragConstants
        flexOLEDragManual = 0
        flexOLEDragAutomatic = 1
    End Enum

    ' The recordset interface the grid binds to (ADO recordsets are passed as Object and read late-bound).
    Public Interface IRecordset
    End Interface

    ' The data of an OLE drag: text (format 1, vbCFText) or any .NET format.
    Public Class DataObject
        Private ReadOnly m_Data As IDataObject

        Public Sub New(ByVal data As IDataObject)
            m_Data = If(data, New System.Windows.Forms.DataObject())
        End Sub

        Private Shared Function FormatName(ByVal format As Object) As String
            If format Is Nothing OrElse IsNumeric(format) AndAlso CInt(format) = 1 Then Return DataFormats.Text
            If IsNumeric(format) AndAlso CInt(format) = 8 Then Return DataFormats.Bitmap
            If IsNumeric(format) AndAlso CInt(format) = 15 Then Return DataFormats.FileDrop
            Return CStr(format)
        End Function

        Public Function GetFormat(ByVal format As Object) As Boolean
            Return m_Data.GetDataPresent(FormatName(format))
        End Function

        Public Function GetData(Optional ByVal format As Object = Nothing) As Object
            Return m_Data.GetData(FormatName(format))
        End Function

        Public Sub SetData(Optional ByVal value As Object = Nothing, Optional ByVal format As Object = Nothing)
            m_Data.SetData(FormatName(format), value)
        End Sub

        Public Sub Clear()
            For Each f As String In m_Data.GetFormats()
                m_Data.SetData(f, Nothing)
            Next
        End Sub
    End Class

End Namespace
