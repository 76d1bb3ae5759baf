' Adjusts a WinForms form and its controls to the screen's pixel density. ScaleForm is the entry
' point: it fixes the design basis at 96 DPI, compares it with the live Graphics DPI, and records
' both sizes in a ScaleDimensions instance. When the form must grow, it calls
' ApplicableControlForDpi before resizing and ApplicableControlForFont after frm.Scale. The caller
' later passes that same ScaleDimensions to the first AdjustBoundsDpiScaleForFlex overload so grid
' columns follow the form. DPIX, DPIY and DPI read the display's logical pixels per inch through
' GDI, and AdjustBounds uses them.
Imports Microsoft.VisualBasic.Compatibility

Public Class JK_ClsResizeControlByDpi
    ''' <summary>
    ''' GetDeviceCaps index constants for logical pixels per inch, horizontally (88) and vertically
    ''' (90).
    ''' </summary>
    Const LOGPIXELSX As Integer = 88
    Const LOGPIXELSY As Integer = 90

    Private Declare Function GetDeviceCaps Lib "Gdi32.dll" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    Private Declare Function CreateDC Lib "Gdi32.dll" Alias "CreateDC" (ByVal lpszDriver As String, ByVal lpszDeviceName As String, ByVal lpszOutput As String, ByVal devMode As IntPtr) As IntPtr

    ''' <summary>
    ''' Turns AutoSize off on TextBox and MaskedTextBox controls, so that a later font change does
    ''' not also change their height. The walk enters GroupBox, Panel and UserControl containers
    ''' only, and goes at most four levels deep; controls nested deeper are not visited. On Error
    ''' Resume Next means a failing assignment moves on to the next statement.
    ''' </summary>
    Public Sub ApplicableControlForDpi(frm As Form)

        On Error Resume Next

        For Each ctlMain As Control In frm.Controls
            If TypeOf ctlMain Is TextBox Then
                ctlMain.AutoSize = False
            ElseIf TypeOf ctlMain Is MaskedTextBox Then
                ctlMain.AutoSize = False
            End If
            If TypeOf ctlMain Is GroupBox Or TypeOf ctlMain Is Panel Or TypeOf ctlMain Is UserControl Then
                For Each chldCtl As Control In ctlMain.Controls
                    If TypeOf chldCtl Is TextBox Then
                        chldCtl.AutoSize = False
                    ElseIf TypeOf chldCtl Is MaskedTextBox Then
                        chldCtl.AutoSize = False
                    End If
                    If TypeOf chldCtl Is GroupBox Or TypeOf chldCtl Is Panel Or TypeOf chldCtl Is UserControl Then
                        For Each chldCtl4 As Control In chldCtl.Controls
                            If TypeOf chldCtl4 Is TextBox Then
                                chldCtl4.AutoSize = False
                            ElseIf TypeOf chldCtl4 Is MaskedTextBox Then
                                chldCtl4.AutoSize = False
                            End If
                            If TypeOf chldCtl4 Is GroupBox Or TypeOf chldCtl4 Is Panel Or TypeOf chldCtl4 Is UserControl Then
                                For Each chldCtl5 As Control In chldCtl4.Controls
                                    If TypeOf chldCtl5 Is TextBox Then
                                        chldCtl5.AutoSize = False
                                    ElseIf TypeOf chldCtl5 Is MaskedTextBox Then
                                        chldCtl5.AutoSize = False
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Multiplies text box font sizes by Fsize through VB6.FontChangeSize. It uses the same
    ''' four-level container walk as ApplicableControlForDpi. Example: a 9-point font with Fsize
    ''' 1.333 becomes about 12 points. Errors are skipped by On Error Resume Next.
    ''' </summary>
    Public Sub ApplicableControlForFont(frm As Form, ByVal Fsize As Single)

        On Error Resume Next

        For Each ctlMain As Control In frm.Controls
            If TypeOf ctlMain Is TextBox Then
                ctlMain.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
            ElseIf TypeOf ctlMain Is MaskedTextBox Then
                ctlMain.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
            End If
            If TypeOf ctlMain Is GroupBox Or TypeOf ctlMain Is Panel Or TypeOf ctlMain Is UserControl Then
                For Each chldCtl As Control In ctlMain.Controls
                    If TypeOf chldCtl Is TextBox Then
                        chldCtl.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                    ElseIf TypeOf chldCtl Is MaskedTextBox Then
                        chldCtl.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                    End If
                    If TypeOf chldCtl Is GroupBox Or TypeOf chldCtl Is Panel Or TypeOf chldCtl Is UserControl Then
                        For Each chldCtl4 As Control In chldCtl.Controls
                            If TypeOf chldCtl4 Is TextBox Then
                                chldCtl4.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                            ElseIf TypeOf chldCtl4 Is MaskedTextBox Then
                                chldCtl4.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                            End If
                            If TypeOf chldCtl4 Is GroupBox Or TypeOf chldCtl4 Is Panel Or TypeOf chldCtl4 Is UserControl Then
                                For Each chldCtl5 As Control In chldCtl4.Controls
                                    If TypeOf chldCtl5 Is TextBox Then
                                        chldCtl5.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                                    ElseIf TypeOf chldCtl5 Is MaskedTextBox Then
                                        chldCtl5.Font = VB6.FontChangeSize(ctlMain.Font, ctlMain.Font.Size * Fsize)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    Public Sub ScaleForm(ByVal frm As Form, ByVal MyScaleDimensions As ScaleDimensions)

        '-- set AutoScale to "DPI" after you have captured the design-time
        '-- scaling dimensions. Note that the design-time scaling dimensions
        '-- allow you to scale the form to arbitrary screens post-release
        '-- if that's your desired behavior. 
        frm.SuspendLayout()
        ' Sets the design-time basis to 96×96 before any comparison, so every factor below is
        ' measured against 96 DPI.
        frm.AutoScaleDimensions = New SizeF(96, 96)
        frm.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        frm.ResumeLayout()

        '-- create a new scaling factor based upon the ratio of the 
        '-- design-time scaling to the current (current "system") scalings. 
        '-- note that x and y can be different
        Dim xFactor As Single = 1
        ' Only xFactor is applied below; horizontal DPI drives the font and scale change in both
        ' directions.
        Dim yFactor As Single = 1
        Using currentGraphics = frm.CreateGraphics
            '-- set mode to "Font" when we are at the design-time DPI
            '-- otherwise leave on "DPI" mode for automatic scaling
            If frm.AutoScaleDimensions.Width > currentGraphics.DpiX Then
                xFactor = frm.AutoScaleDimensions.Width / currentGraphics.DpiX

                ' Because ScaleDimensions is a class, the caller's instance receives these sizes
                ' and can later pass them to AdjustBoundsDpiScaleForFlex.
                MyScaleDimensions.AutoScaleDimensions = frm.AutoScaleDimensions
                MyScaleDimensions.CurrentAutoScaleDimensions = frm.CurrentAutoScaleDimensions

                ' AutoSize must be off before the fonts grow; otherwise the text boxes would size
                ' themselves to the new font instead of scaling with the form.
                ApplicableControlForDpi(frm)

                ' The enlargement is applied only when the form's current scale still equals the
                ' 96×96 basis. That is the case where Dpi auto-scaling would not resize anything
                ' itself.
                If frm.AutoScaleDimensions = frm.CurrentAutoScaleDimensions Then
                    frm.SuspendLayout()
                    frm.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
                    ' The form font is enlarged while layout is suspended, and Scale then resizes
                    ' the form and its children by the same factor.
                    frm.Font = VB6.FontChangeSize(frm.Font, frm.Font.Size * xFactor)
                    frm.ResumeLayout()

                    frm.Scale(xFactor)

                    ' Text box fonts are scaled last, after frm.Scale has set the new control
                    ' sizes.
                    ApplicableControlForFont(frm, xFactor)
                End If
            Else
                frm.SuspendLayout()
                frm.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
                frm.ResumeLayout()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns a pixel-unit font in the original family and style, sized from a box height. Heights
    ''' below 8 are raised to 8. Then 7 is subtracted and the result is multiplied by the family's
    ''' em height over its line spacing. Example: height 20, em 2048 and line spacing 2355 give 13 ×
    ''' 2048 / 2355 ≈ 11.3 px.
    ''' </summary>
    Private Function GetFontForTextBoxHeight( _
         ByVal TextBoxHeight As Integer, _
         ByVal OriginalFont As Font) As Font
        ' Find the ideal point size so the font will
        ' fit in the text box.
        Dim new_pts As Double = TextBoxHeight

        ' Create a font at this point size.
        Dim new_font As New Font(OriginalFont.FontFamily, _
            OriginalFont.Size, OriginalFont.Style, OriginalFont.Unit)

        If new_pts < 8 Then new_pts = 8

        Dim units_per_em As Double = _
            new_font.FontFamily.GetEmHeight(new_font.Style)
        Dim line_spacing As Double = _
            new_font.FontFamily.GetLineSpacing(new_font.Style)

        Dim height As Double = _
            (new_pts - 7) * units_per_em / line_spacing

        new_font = New Font(new_font.FontFamily, _
            height, new_font.Style, GraphicsUnit.Pixel)

        Return new_font
    End Function

    Public Sub AdjustBoundsDpiScale(ByVal frm As Form, ByVal controlToAdjust As AxHost)
        ' Scales an ActiveX control's position and size by the current DPI over 96. Example: at
        ' 120 DPI, Left 100 becomes 125. An axis that is exactly 96 is left unchanged.
        If Not (frm.CurrentAutoScaleDimensions.Width = 96) Then
            ' Adjust the contained control so it will maintain its original relative position on the container
            controlToAdjust.Left = CInt((controlToAdjust.Left * frm.CurrentAutoScaleDimensions.Width) / 96)
            controlToAdjust.Width = CInt((controlToAdjust.Width * frm.CurrentAutoScaleDimensions.Width) / 96)
        End If
        If Not (frm.CurrentAutoScaleDimensions.Height = 96) Then
            controlToAdjust.Top = CInt((controlToAdjust.Top * frm.CurrentAutoScaleDimensions.Height) / 96)
            controlToAdjust.Height = CInt((controlToAdjust.Height * frm.CurrentAutoScaleDimensions.Height) / 96)
        End If
    End Sub
    ''' <summary>
    ''' Applies only when the recorded design basis exceeds the live DpiX. Each factor is the
    ''' recorded current width divided by DpiX.
    ''' </summary>
    Public Sub AdjustBoundsDpiScaleForFlex(ByVal frm As Form, ByVal controlToAdjust As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal frm1 As ScaleDimensions, Optional ChangePosition As Boolean = True)
        Dim g = frm.CreateGraphics
        If frm1.AutoScaleDimensions.Width > g.DpiX Then
            ' Adjust the contained control so it will maintain its original relative position on the container
            If ChangePosition Then controlToAdjust.Width = CInt((controlToAdjust.Width * frm1.CurrentAutoScaleDimensions.Width) / g.DpiX)

            ' Columns whose width is 1 or less are left unchanged, so hidden or collapsed columns
            ' stay that way. Example: current 96 and DpiX 72 turn a ColWidth of 1500 into 2000.
            For j As Integer = 0 To controlToAdjust.Cols - 1
                If controlToAdjust.ColWidth(j) > 1 Then
                    controlToAdjust.ColWidth(j) = CInt((controlToAdjust.ColWidth(j) * frm1.CurrentAutoScaleDimensions.Width) / g.DpiX)
                End If
            Next

            If Not (frm1.AutoScaleDimensions.Height = g.DpiY) Then
                If ChangePosition Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the overload above for the non-ActiveX grid, but reads the sizes directly
    ''' from the form. Left and Width are also scaled when ChangePosition is True.
    ''' </summary>
    Public Sub AdjustBoundsDpiScaleForFlex(ByVal frm As Form, ByVal controlToAdjust As MSHierarchicalFlexGridLib.MSHFlexGrid, Optional ChangePosition As Boolean = True)
        Dim g = frm.CreateGraphics
        If frm.AutoScaleDimensions.Width > g.DpiX Then
            ' Adjust the contained control so it will maintain its original relative position on the container
            If ChangePosition Then
                controlToAdjust.Left = (controlToAdjust.Left * (frm.CurrentAutoScaleDimensions.Width)) / g.DpiX
                controlToAdjust.Width = (controlToAdjust.Width * (frm.CurrentAutoScaleDimensions.Width)) / g.DpiX
            End If

            For j As Integer = 0 To controlToAdjust.Cols - 1
                If controlToAdjust.ColWidth(j) > 1 Then
                    controlToAdjust.ColWidth(j) = (controlToAdjust.ColWidth(j) * frm.CurrentAutoScaleDimensions.Width) / g.DpiX
                End If
            Next
        End If

        ' The vertical adjustment is tested separately from the horizontal one. It runs whenever
        ' the design height differs from DpiY, which includes screens above 96 DPI.
        If Not (frm.AutoScaleDimensions.Height = g.DpiY) Then
            If ChangePosition Then
                controlToAdjust.Top = (controlToAdjust.Top * (frm.CurrentAutoScaleDimensions.Height)) / g.DpiY
                controlToAdjust.Height = (controlToAdjust.Height * (frm.CurrentAutoScaleDimensions.Height)) / g.DpiY
            End If
        End If
    End Sub

    ''' <summary>
    ''' Position is scaled by the form's current scale over a base of 6 horizontally and 13
    ''' vertically. Size is first converted from the measured display DPI to a 96 basis, then scaled
    ''' the same way. Example: with DPIX 120 and current width 7, a width of 150 becomes 120 and
    ''' then 140.
    ''' </summary>
    Public Sub AdjustBounds(ByVal frm As Form, ByVal controlToAdjust As AxHost)
        If Not (frm.CurrentAutoScaleDimensions.Width = 6) Then
            ' Adjust the contained control so it will maintain its original relative position on the container
            controlToAdjust.Left = CInt((controlToAdjust.Left * (frm.CurrentAutoScaleDimensions.Width)) / 6)

            controlToAdjust.Width = CInt((controlToAdjust.Width / DPIX()) * 96)
            controlToAdjust.Width = CInt((controlToAdjust.Width * (frm.CurrentAutoScaleDimensions.Width)) / 6)
        End If
        If Not (frm.CurrentAutoScaleDimensions.Height = 13) Then
            controlToAdjust.Top = CInt((controlToAdjust.Top * (frm.CurrentAutoScaleDimensions.Height)) / 13)

            controlToAdjust.Height = CInt((controlToAdjust.Height / DPIY()) * 96)
            controlToAdjust.Height = CInt((controlToAdjust.Height * (frm.CurrentAutoScaleDimensions.Height)) / 13)
        End If
    End Sub
    Public Function DPIX() As Integer
        Return CInt(DPI(LOGPIXELSX))
    End Function
    Public Function DPIY() As Integer
        Return CInt(DPI(LOGPIXELSY))
    End Function
    ''' <summary>
    ''' Opens a device context for the display and returns the GetDeviceCaps value for the given
    ''' index. DPIX and DPIY pass LOGPIXELSX and LOGPIXELSY to it and convert the result to Integer.
    ''' </summary>
    Public Function DPI(logPixelOrientation As Integer)
        Dim g As Object = CreateDC("display", Nothing, Nothing, IntPtr.Zero)
        Return GetDeviceCaps(g, logPixelOrientation)
    End Function
End Class
