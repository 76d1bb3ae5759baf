''' <summary>
''' Menu and tool strip renderer of the report window Form111New: the professional renderer with
''' pale ice-blue gradients and a light blue highlight.
''' </summary>
Public Class ColorIce
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New IceColors())
    End Sub

    Private Class IceColors
        Inherits ProfessionalColorTable

        Private ReadOnly Ice As Color = Color.FromArgb(232, 244, 252)
        Private ReadOnly IceDeep As Color = Color.FromArgb(196, 222, 242)
        Private ReadOnly Highlight As Color = Color.FromArgb(168, 208, 238)
        Private ReadOnly Edge As Color = Color.FromArgb(110, 160, 205)

        Public Overrides ReadOnly Property MenuStripGradientBegin As Color
            Get
                Return Ice
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientEnd As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientBegin As Color
            Get
                Return Ice
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientMiddle As Color
            Get
                Return Ice
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientEnd As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripDropDownBackground As Color
            Get
                Return Ice
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
            Get
                Return Ice
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelected As Color
            Get
                Return Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Color
            Get
                Return Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Color
            Get
                Return Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Color
            Get
                Return IceDeep
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin As Color
            Get
                Return Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd As Color
            Get
                Return Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemBorder As Color
            Get
                Return Edge
            End Get
        End Property
        Public Overrides ReadOnly Property MenuBorder As Color
            Get
                Return Edge
            End Get
        End Property
    End Class

End Class
