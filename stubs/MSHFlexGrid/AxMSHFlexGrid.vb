' Stand-in for AxMSHierarchicalFlexGridLib.AxMSHFlexGrid (the Windows Forms wrapper of the MSHFlexGrid ActiveX
' grid). Mono cannot host ActiveX controls (AxHost cannot create its window), so the wrapper is the managed grid
' itself: it adds the get_X/set_X accessor methods the wrapper exposes beside the X(...) properties of the base
' class, and OcxState / ISupportInitialize for the designer code.
Imports MSHierarchicalFlexGridLib

Namespace AxMSHierarchicalFlexGridLib

    Public Class AxMSHFlexGrid
        Inherits MSHFlexGrid
        Implements ISupportInitialize

        Private m_OcxState As AxHost.State

        Public Sub New()
            MyBase.New()
        End Sub

        ' The saved ActiveX property bag of the designer; kept, not read (the layout is set by code).
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State
            Get
                Return m_OcxState
            End Get
            Set(ByVal value As AxHost.State)
                m_OcxState = value
            End Set
        End Property

        Public Function GetOcx() As Object
            Return Me
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Redraw = False
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Redraw = True
        End Sub

        Public Shadows Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Return TextMatrix(row, col)
        End Function

        Public Shadows Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            TextMatrix(row, col) = value
        End Sub

        Public Shadows Function get_TextArray(ByVal index As Integer) As String
            Return TextArray(index)
        End Function

        Public Shadows Sub set_TextArray(ByVal index As Integer, ByVal value As String)
            TextArray(index) = value
        End Sub

        Public Shadows Function get_Cols(Optional ByVal BandNumber As Integer = 0) As Integer
            Return Cols(BandNumber)
        End Function

        Public Shadows Sub set_Cols(ByVal BandNumber As Integer, ByVal value As Integer)
            Cols(BandNumber) = value
        End Sub

        ' The program's own calls give the column count alone (band 0): set_Cols(38), get_Cols().
        Public Shadows Sub set_Cols(ByVal value As Integer)
            Cols(0) = value
        End Sub

        Public Shadows Function get_ColWidth(ByVal index As Integer) As Integer
            Return ColWidth(index)
        End Function

        Public Shadows Function get_ColWidth(ByVal index As Integer, ByVal BandNumber As Integer) As Integer
            Return ColWidth(index, BandNumber)
        End Function

        Public Shadows Sub set_ColWidth(ByVal index As Integer, ByVal value As Integer)
            ColWidth(index) = value
        End Sub

        Public Shadows Sub set_ColWidth(ByVal index As Integer, ByVal BandNumber As Integer, ByVal value As Integer)
            ColWidth(index, BandNumber) = value
        End Sub

        Public Shadows Function get_RowHeight(ByVal index As Integer) As Integer
            Return RowHeight(index)
        End Function

        Public Shadows Sub set_RowHeight(ByVal index As Integer, ByVal value As Integer)
            RowHeight(index) = value
        End Sub

        Public Shadows Function get_ColAlignment(ByVal index As Integer) As Short
            Return ColAlignment(index)
        End Function

        Public Shadows Sub set_ColAlignment(ByVal index As Integer, ByVal value As Short)
            ColAlignment(index) = value
        End Sub

        Public Shadows Function get_ColAlignmentFixed(ByVal index As Integer) As Short
            Return ColAlignmentFixed(index)
        End Function

        Public Shadows Sub set_ColAlignmentFixed(ByVal index As Integer, ByVal value As Short)
            ColAlignmentFixed(index) = value
        End Sub

        Public Shadows Function get_ColData(ByVal index As Integer) As Integer
            Return ColData(index)
        End Function

        Public Shadows Sub set_ColData(ByVal index As Integer, ByVal value As Integer)
            ColData(index) = value
        End Sub

        Public Shadows Function get_RowData(ByVal index As Integer) As Integer
            Return RowData(index)
        End Function

        Public Shadows Sub set_RowData(ByVal index As Integer, ByVal value As Integer)
            RowData(index) = value
        End Sub

        Public Shadows Function get_MergeRow(ByVal index As Integer) As Boolean
            Return MergeRow(index)
        End Function

        Public Shadows Sub set_MergeRow(ByVal index As Integer, ByVal value As Boolean)
            MergeRow(index) = value
        End Sub

        Public Shadows Function get_MergeCol(ByVal index As Integer) As Boolean
            Return MergeCol(index)
        End Function

        Public Shadows Sub set_MergeCol(ByVal index As Integer, ByVal value As Boolean)
            MergeCol(index) = value
        End Sub

        Public Shadows Function get_ColHeaderCaption(ByVal BandNumber As Integer, ByVal ColIndex As Integer) As String
            Return ColHeaderCaption(BandNumber, ColIndex)
        End Function

        Public Shadows Sub set_ColHeaderCaption(ByVal BandNumber As Integer, ByVal ColIndex As Integer, ByVal value As String)
            ColHeaderCaption(BandNumber, ColIndex) = value
        End Sub

        Public Shadows Sub set_RowPosition(ByVal index As Integer, ByVal value As Integer)
            RowPosition(index) = value
        End Sub

        Public Shadows Sub set_ColPosition(ByVal index As Integer, ByVal value As Integer)
            ColPosition(index) = value
        End Sub

        Public Shadows Function get_RowIsVisible(ByVal index As Integer) As Boolean
            Return RowIsVisible(index)
        End Function

        Public Shadows Function get_ColIsVisible(ByVal index As Integer) As Boolean
            Return ColIsVisible(index)
        End Function

        Public Shadows Function get_RowPos(ByVal index As Integer) As Integer
            Return RowPos(index)
        End Function

        Public Shadows Function get_ColPos(ByVal index As Integer) As Integer
            Return ColPos(index)
        End Function
    End Class

End Namespace
