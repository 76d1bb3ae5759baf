' Rescales the controls of a Windows Forms form for a different screen resolution.
' Resize_For_Resolution first lets the form auto-scale from an enlarged font and measures how much
' its first control grew. It stores those ratios in the module-level rScaleW and rScaleH, then
' walks the form's controls up to two container levels deep, scaling fonts, bounds and grid row
' and column sizes by control type. Any TabControl found on the way goes to
' TabResize_For_Resolutionjk with the same ratios, and that routine repeats the walk over the
' tab's pages. Both routines ignore runtime errors and carry on with the next statement, so one
' failing control does not stop the rest.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module KFullBackup

    ''' <summary>
    ''' SFX and SFY are the horizontal and vertical factors, and only their average is used
    ''' directly, as the starting font factor. myform is changed in place. With onlyGrid True, the
    ''' autoscale block is skipped and only flex grid column widths are rescaled, using whatever
    ''' rScaleW an earlier call left behind.
    ''' </summary>
    Public Sub Resize_For_Resolution(ByVal SFX As Double, ByVal SFY As Double, ByRef myform As Form, ByRef Wctl As Object, Optional ByVal onlyGrid As Boolean = False)
        ' L0 does Resume Next, so an error skips to the next statement: a control whose property
        ' cannot be read or set is passed over silently, and a failed assignment leaves its target
        ' at the previous value.
        On Error GoTo L0
        objErr.dorlelioDeleteExceptionTrackerFilejk("Resize_For_Resolution_" & myform.Name)
        Dim i, j, k, l As Integer
        Dim rSF, SFH, SFW, FSFX As Single
        Dim W, H As Double

        Dim cform As Form

        ' Example: SFX 1.25 and SFY 0.75 give rSF 1.0. This value is kept only when the autoscale
        ' block below does not run.
        rSF = CSng((SFX + SFY) / 2) ' ScaleFactor for Font.Size

        cform = myform

        ' Reposition is module-level state. When it is False, or when only grids are wanted,
        ' rScaleW and rScaleH are not recomputed and keep the values from the last call that ran
        ' this block.
        If Reposition = True And onlyGrid = False Then
            If KScreenX = 1024 And KScreenY = 768 Then
                H = cform.Height
                W = cform.Width
            Else
                If KScreenX = 800 And KScreenY = 600 Then
                    H = cform.Height
                    W = cform.Width
                Else
                    H = cform.Height
                    W = cform.Width
                End If
            End If

            ' rAdjust is untyped, so with Option Strict Off its Height and Width below are
            ' resolved at run time.
            Dim rAdjust

            ' The first control is the measuring stick. Size is a structure, so rAdjust keeps a
            ' copy of the size from before autoscaling changes the control.
            rAdjust = cform.Controls(0).Size

            ' Enlarging the form font by rSF and then calling PerformAutoScale lets Windows Forms
            ' resize and move the child controls in proportion when the form scales by font.
            cform.Font = New Font(cform.Font.FontFamily, cform.Font.Size * rSF, cform.Font.Style)
            cform.PerformAutoScale()
            ' Example: a first control of 100 by 20 that grows to 125 by 25 gives rScaleW 1.25 and
            ' rScaleH 1.25. These ratios drive all later bounds and grid sizing in both routines.
            rScaleH = cform.Controls(0).Size.Height / rAdjust.Height
            rScaleW = cform.Controls(0).Size.Width / rAdjust.Width

            ' A zero original height makes 0/0 give NaN. NaN or zero falls back to 1, which means
            ' no scaling on that axis.
            If Double.IsNaN(rScaleH) Or rScaleH = 0 Then
                rScaleH = 1
            End If
            If Double.IsNaN(rScaleW) Or rScaleW = 0 Then
                rScaleW = 1
            End If

            ' The font factor is recomputed from the measured ratios, so fonts follow what
            ' autoscaling actually did rather than the requested factors. In the example above it
            ' becomes 1.25.
            rSF = CSng((rScaleW + rScaleH) / 2)
            If Double.IsNaN(rSF) Or rSF = 0 Then
                rSF = 1
            End If

        End If

        ' Each top-level GroupBox or Panel is opened, and any GroupBox or Panel inside it is
        ' opened once more. Controls nested deeper than that are not visited, and the containers
        ' themselves are not moved or resized here.
        For l = 0 To cform.Controls.Count - 1
            If TypeOf cform.Controls(l) Is GroupBox Or TypeOf cform.Controls(l) Is Panel Then

                Dim frm As Control

                frm = cform.Controls(l)
                For i = 0 To frm.Controls.Count - 1
                    If TypeOf frm.Controls(i) Is GroupBox Or TypeOf frm.Controls(i) Is Panel Then

                        Dim gb As Control

                        gb = frm.Controls(i)
                        For k = 0 To gb.Controls.Count - 1
                            ' In full mode the treatment depends on type. Text and combo boxes get
                            ' only a larger font. Flex grids get columns, rows, bounds and font.
                            ' DataGridViews get column widths plus header and row template
                            ' heights. Tab controls are handed on.
                            If onlyGrid = False Then
                                If TypeOf gb.Controls(k) Is ComboBox Then
                                    ' FontChangeSize returns a new Font of the given size, and
                                    ' assigning it replaces the control's font. Example: 9 pt
                                    ' times 1.25 gives 11.25 pt.
                                    gb.Controls(k).Font = VB6.FontChangeSize(gb.Controls(k).Font, gb.Controls(k).Font.Size * rSF)

                                ElseIf TypeOf gb.Controls(k) Is TextBox Then
                                    gb.Controls(k).Font = VB6.FontChangeSize(gb.Controls(k).Font, gb.Controls(k).Font.Size * rSF)

                                ElseIf TypeOf gb.Controls(k) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                    grid = gb.Controls(k)
                                    ' The helper scales column widths with the width factor. Row
                                    ' heights are multiplied here, one row at a time, for every
                                    ' row from 0 to Rows - 1.
                                    Call ScaleMshFlexGridColumnWidths(grid, rScaleW)
                                    For j = 0 To grid.Rows - 1
                                        grid.RowHeight(j) = grid.RowHeight(j) * rScaleH
                                    Next j

                                    ' Position and size are scaled from their current values. CInt
                                    ' rounds half to even, so a Left of 10 at 1.25 becomes 12, not
                                    ' 13.
                                    gb.Controls(k).SetBounds(CInt(gb.Controls(k).Left * rScaleW), CInt(gb.Controls(k).Top * rScaleH), CInt(gb.Controls(k).Width * rScaleW), CInt(gb.Controls(k).Height * rScaleH))
                                    gb.Controls(k).Font = New Font(gb.Controls(k).Font.FontFamily, gb.Controls(k).Font.Size * rSF, gb.Controls(k).Font.Style)

                                ElseIf TypeOf gb.Controls(k) Is DataGridView Then
                                    Dim grid As DataGridView

                                    grid = gb.Controls(k)
                                    For j = 0 To grid.ColumnCount - 1
                                        ' Width is an Integer, so under Option Strict Off the
                                        ' scaled product is rounded back to a whole number.
                                        grid.Columns(j).Width = grid.Columns(j).Width * rScaleW
                                    Next j
                                    ' RowTemplate height applies only to rows added later; rows
                                    ' already in the grid keep their height. The DataGridView's
                                    ' own bounds and font are left unchanged.
                                    grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                                    grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                                ElseIf TypeOf gb.Controls(k) Is TabControl Then
                                    ' The measured ratios are passed as SFX and SFY, so when the
                                    ' autoscale block ran, the tab routine's font factor equals
                                    ' the rSF computed above.
                                    TabResize_For_Resolutionjk(rScaleW, rScaleH, gb.Controls(k))
                                Else
                                End If
                            Else
                                ' Grid-only mode changes only flex grid column widths. Rows,
                                ' bounds, fonts and DataGridViews are left as they are.
                                If TypeOf gb.Controls(k) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                    grid = gb.Controls(k)
                                    Call ScaleMshFlexGridColumnWidths(grid, rScaleW)
                                ElseIf TypeOf gb.Controls(k) Is DataGridView Then

                                End If
                            End If

                        Next k

                        If onlyGrid = False Then
                        End If

                        gb = Nothing
                    Else
                        ' Non-container children of a top-level container get the same per-type
                        ' treatment as the innermost level.
                        If onlyGrid = False Then
                            If TypeOf frm.Controls(i) Is ComboBox Then
                                frm.Controls(i).Font = VB6.FontChangeSize(frm.Controls(i).Font, frm.Controls(i).Font.Size * rSF)
                            ElseIf TypeOf frm.Controls(i) Is TextBox Then
                                frm.Controls(i).Font = VB6.FontChangeSize(frm.Controls(i).Font, frm.Controls(i).Font.Size * rSF)
                            ElseIf TypeOf frm.Controls(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                grid = frm.Controls(i)
                                Call ScaleMshFlexGridColumnWidths(grid, rScaleW)
                                For j = 0 To grid.Rows - 1
                                    grid.RowHeight(j) = grid.RowHeight(j) * rScaleH
                                Next j
                                frm.Controls(i).Font = New Font(frm.Controls(i).Font.FontFamily, frm.Controls(i).Font.Size * rSF, frm.Controls(i).Font.Style)
                                frm.Controls(i).SetBounds(CInt(frm.Controls(i).Left * rScaleW), CInt(frm.Controls(i).Top * rScaleH), CInt(frm.Controls(i).Width * rScaleW), CInt(frm.Controls(i).Height * rScaleH))

                            ElseIf TypeOf frm.Controls(i) Is DataGridView Then
                                Dim grid As DataGridView

                                grid = frm.Controls(i)
                                For j = 0 To grid.ColumnCount - 1
                                    grid.Columns(j).Width = grid.Columns(j).Width * rScaleW
                                Next j
                                grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                                grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                            ElseIf TypeOf frm.Controls(i) Is TabControl Then
                                TabResize_For_Resolutionjk(rScaleW, rScaleH, frm.Controls(i))
                            Else
                            End If
                        Else
                            If TypeOf frm.Controls(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                grid = frm.Controls(i)
                                Call ScaleMshFlexGridColumnWidths(grid, rScaleW)

                            ElseIf TypeOf frm.Controls(i) Is DataGridView Then

                            End If
                        End If
                    End If
                Next i
                If onlyGrid = False Then
                End If

                frm = Nothing
            Else
                ' Controls placed directly on the form are handled by the same type rules as the
                ' nested ones.
                If onlyGrid = False Then
                    If TypeOf cform.Controls(l) Is ComboBox Then
                        cform.Controls(l).Font = VB6.FontChangeSize(cform.Controls(l).Font, cform.Controls(l).Font.Size * rSF)

                    ElseIf TypeOf cform.Controls(l) Is TextBox Then
                        cform.Controls(l).Font = VB6.FontChangeSize(cform.Controls(l).Font, cform.Controls(l).Font.Size * rSF)

                    ElseIf TypeOf cform.Controls(l) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                        grid = cform.Controls(l)
                        Call ScaleMshFlexGridColumnWidths(grid, rScaleW)
                        For j = 0 To grid.Rows - 1
                            grid.RowHeight(j) = grid.RowHeight(j) * rScaleH
                        Next j

                        cform.Controls(l).Font = New Font(cform.Controls(l).Font.FontFamily, cform.Controls(l).Font.Size * rSF, cform.Controls(l).Font.Style)
                        cform.Controls(l).SetBounds(CInt(cform.Controls(l).Left * rScaleW), CInt(cform.Controls(l).Top * rScaleH), CInt(cform.Controls(l).Width * rScaleW), CInt(cform.Controls(l).Height * rScaleH))

                    ElseIf TypeOf cform.Controls(l) Is DataGridView Then
                        Dim grid As DataGridView

                        grid = cform.Controls(l)
                        For j = 0 To grid.ColumnCount - 1
                            grid.Columns(j).Width = grid.Columns(j).Width * rScaleW
                        Next j
                        grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                        grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                    ElseIf TypeOf cform.Controls(l) Is TabControl Then
                        TabResize_For_Resolutionjk(rScaleW, rScaleH, cform.Controls(l))
                    Else
                    End If
                Else
                    If TypeOf cform.Controls(l) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                        grid = cform.Controls(l)
                        Call ScaleMshFlexGridColumnWidths(grid, rScaleW)

                    ElseIf TypeOf cform.Controls(l) Is DataGridView Then

                    End If
                End If
            End If
        Next l

        cform = Nothing

        Exit Sub
' Resume Next continues after the statement that failed, inside whichever loop was running.
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Scales the controls on a tab control's pages by SFX and SFY directly, with no autoscale
    ''' step. Tab pages derive from Panel, so each page takes the container branch. Controls on a
    ''' page are therefore the second level, and a GroupBox or Panel on a page is opened once more.
    ''' </summary>
    Public Sub TabResize_For_Resolutionjk(ByVal SFX As Double, ByVal SFY As Double, ByRef mytab As TabControl, Optional ByVal onlyGrid As Boolean = False)
        On Error GoTo L0
        objErr.dorlelioDeleteExceptionTrackerFilejk("TabResize_For_Resolutionjk_" & mytab.Name)
        Dim i, j, k, l As Integer
        Dim rSF, SFH, SFW, FSFX As Single
        Dim W, H As Double

        Dim cform As TabControl

        ' Example: SFX 1.2 and SFY 1.0 give a font factor of 1.1, used only for flex grid fonts
        ' here.
        rSF = CSng((SFX + SFY) / 2) ' ScaleFactor for Font.Size

        cform = mytab

        For l = 0 To cform.Controls.Count - 1
            If TypeOf cform.Controls(l) Is GroupBox Or TypeOf cform.Controls(l) Is Panel Then

                Dim frm As Control

                frm = cform.Controls(l)
                For i = 0 To frm.Controls.Count - 1
                    If TypeOf frm.Controls(i) Is GroupBox Or TypeOf frm.Controls(i) Is Panel Then

                        Dim gb As Control

                        gb = frm.Controls(i)
                        For k = 0 To gb.Controls.Count - 1
                            If onlyGrid = False Then
                                ' Combo boxes are matched but left unchanged, and text boxes fall
                                ' into the empty Else. Unlike the form routine, no plain input
                                ' control gets a new font here.
                                If TypeOf gb.Controls(k) Is ComboBox Then

                                ElseIf TypeOf gb.Controls(k) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                    grid = gb.Controls(k)
                                    ' A flex grid gets its columns scaled by SFX through the
                                    ' helper and each row height by SFY, then its bounds by SFX
                                    ' and SFY and its font by the averaged factor.
                                    Call ScaleMshFlexGridColumnWidths(grid, SFX)
                                    For j = 0 To grid.Rows - 1
                                        grid.RowHeight(j) = grid.RowHeight(j) * SFY
                                    Next j

                                    gb.Controls(k).SetBounds(CInt(gb.Controls(k).Left * SFX), CInt(gb.Controls(k).Top * SFY), CInt(gb.Controls(k).Width * SFX), CInt(gb.Controls(k).Height * SFY))
                                    gb.Controls(k).Font = New Font(gb.Controls(k).Font.FontFamily, gb.Controls(k).Font.Size * rSF, gb.Controls(k).Font.Style)

                                ElseIf TypeOf gb.Controls(k) Is DataGridView Then
                                    Dim grid As DataGridView

                                    grid = gb.Controls(k)
                                    For j = 0 To grid.ColumnCount - 1
                                        grid.Columns(j).Width = grid.Columns(j).Width * SFX
                                    Next j
                                    ' Header and row template heights use the module-level
                                    ' rScaleH, not SFY. When called from Resize_For_Resolution the
                                    ' two are equal. A direct caller needs rScaleH already set for
                                    ' these heights to follow its factors.
                                    grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                                    grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                                Else
                                End If
                            Else
                                ' Grid-only mode rescales flex grid column widths only.
                                If TypeOf gb.Controls(k) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                    grid = gb.Controls(k)
                                    Call ScaleMshFlexGridColumnWidths(grid, SFX)
                                ElseIf TypeOf gb.Controls(k) Is DataGridView Then

                                End If
                            End If

                        Next k

                        If onlyGrid = False Then
                        End If

                        gb = Nothing
                    Else
                        ' Non-container children of a tab page follow the same type rules as the
                        ' innermost level.
                        If onlyGrid = False Then
                            If TypeOf frm.Controls(i) Is ComboBox Then

                            ElseIf TypeOf frm.Controls(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                grid = frm.Controls(i)
                                Call ScaleMshFlexGridColumnWidths(grid, SFX)
                                For j = 0 To grid.Rows - 1
                                    grid.RowHeight(j) = grid.RowHeight(j) * SFY
                                Next j
                                frm.Controls(i).Font = New Font(frm.Controls(i).Font.FontFamily, frm.Controls(i).Font.Size * rSF, frm.Controls(i).Font.Style)
                                frm.Controls(i).SetBounds(CInt(frm.Controls(i).Left * SFX), CInt(frm.Controls(i).Top * SFY), CInt(frm.Controls(i).Width * SFX), CInt(frm.Controls(i).Height * SFY))

                            ElseIf TypeOf frm.Controls(i) Is DataGridView Then
                                Dim grid As DataGridView

                                grid = frm.Controls(i)
                                For j = 0 To grid.ColumnCount - 1
                                    grid.Columns(j).Width = grid.Columns(j).Width * SFX
                                Next j
                                grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                                grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                            Else
                            End If
                        Else
                            If TypeOf frm.Controls(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                                grid = frm.Controls(i)
                                Call ScaleMshFlexGridColumnWidths(grid, SFX)

                            ElseIf TypeOf frm.Controls(i) Is DataGridView Then

                            End If
                        End If
                    End If
                Next i
                If onlyGrid = False Then
                End If

                frm = Nothing
            Else
                ' Non-container controls in the tab's own collection are handled by the same
                ' rules.
                If onlyGrid = False Then
                    If TypeOf cform.Controls(l) Is ComboBox Then

                    ElseIf TypeOf cform.Controls(l) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                        grid = cform.Controls(l)
                        Call ScaleMshFlexGridColumnWidths(grid, SFX)
                        For j = 0 To grid.Rows - 1
                            grid.RowHeight(j) = grid.RowHeight(j) * SFY
                        Next j

                        cform.Controls(l).Font = New Font(cform.Controls(l).Font.FontFamily, cform.Controls(l).Font.Size * rSF, cform.Controls(l).Font.Style)
                        cform.Controls(l).SetBounds(CInt(cform.Controls(l).Left * SFX), CInt(cform.Controls(l).Top * SFY), CInt(cform.Controls(l).Width * SFX), CInt(cform.Controls(l).Height * SFY))

                    ElseIf TypeOf cform.Controls(i) Is DataGridView Then
                        Dim grid As DataGridView

                        grid = cform.Controls(l)
                        For j = 0 To grid.ColumnCount - 1
                            grid.Columns(j).Width = grid.Columns(j).Width * SFX
                        Next j
                        grid.ColumnHeadersHeight = grid.ColumnHeadersHeight * rScaleH
                        grid.RowTemplate.Height = grid.RowTemplate.Height * rScaleH
                    Else
                    End If
                Else
                    If TypeOf cform.Controls(l) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                        Dim grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

                        grid = cform.Controls(l)
                        Call ScaleMshFlexGridColumnWidths(grid, SFX)

                    ElseIf TypeOf cform.Controls(l) Is DataGridView Then

                    End If
                End If
            End If
        Next l

        cform = Nothing
        j = Nothing
        i = Nothing
        k = Nothing
        l = Nothing

        rSF = Nothing
        W = Nothing
        H = Nothing

        Exit Sub
' As in Resize_For_Resolution, an error resumes at the next statement, so the walk continues with
' the remaining controls.
L0:
        Resume Next
    End Sub
End Module
