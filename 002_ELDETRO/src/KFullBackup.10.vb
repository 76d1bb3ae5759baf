' Scales a form or container, and the controls inside it, by a horizontal factor and a vertical
' factor so that a layout fits a different screen size. The walk reaches three levels: the root's
' controls, the children of any GroupBox or Panel, and the children of a GroupBox or Panel nested
' inside one of those. A TabControl is handled by calling the routine again with the TabControl as
' root, so its pages are walked as panels. Positions and sizes scale by SFX and SFY, fonts by
' their mean, and grids also get column widths and row heights; with onlyGrid set, only grid
' column widths change. When the Reposition flag is set, the root's own size is scaled last, and
' any statement that fails is skipped rather than reported.
Imports pmsCommonNet4
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Module KFullBackup

    ''' <summary>
    ''' SFX and SFY are multipliers applied to the current layout, so calling this twice scales
    ''' twice. The walk only runs when Wctl equals 0. The root's own bounds are changed only by the
    ''' Reposition step at the end.
    ''' </summary>
    Public Sub Resize_For_ResolutionFull(ByVal SFX As Double, ByVal SFY As Double, ByRef myform As Control, ByRef Wctl As Object, Optional ByVal onlyGrid As Boolean = False)
        ' With Resume Next at the handler, a statement that throws is skipped and the next one
        ' runs. One control that rejects a change does not stop the rest, and the caller never
        ' sees the error.
        On Error GoTo ErrHand
        ' Called with a key built from the root's Name before any control is touched.
        objErr.pmsDeleteExceptionTrackerFilejk("Resize_For_ResolutionFull_" & myform.Name)
        Dim ctl, kctl As Control
        Dim vRow, i, j, in_Renamed As Integer
        ' Fonts scale by the mean of the two factors. For example, SFX 1.25 and SFY 1.0 give f =
        ' 1.125, so an 8 pt font becomes 9 pt.
        Dim f As Single = (SFX + SFY) / 2
        Dim w, h As Double

        ' Any other Wctl value skips straight to the Reposition step. Recursive calls pass 0 as
        ' this fourth argument, so onlyGrid takes its default False inside them.
        If Wctl = 0 Then
            For j = 0 To myform.Controls.Count - 1
                ' GroupBox and Panel are treated as containers whose children are visited. TabPage
                ' derives from Panel, so the pages of a TabControl reached through recursion also
                ' take this path.
                If TypeOf myform.Controls.Item(j) Is GroupBox Or TypeOf myform.Controls.Item(j) Is Panel Then
                    kctl = myform.Controls.Item(j)
                    For i = 0 To kctl.Controls.Count - 1
                        ' A container nested one level down gets its own children visited too.
                        ' Containers any deeper fall to the final Else branches, where only their
                        ' own bounds and font are scaled.
                        If TypeOf kctl.Controls.Item(i) Is GroupBox Or TypeOf kctl.Controls.Item(i) Is Panel Then
                            ctl = kctl.Controls.Item(i)
                            For in_Renamed = 0 To ctl.Controls.Count - 1
                                ' The full branch moves, resizes and refonts every child. The
                                ' onlyGrid branch below touches grid column widths and nothing
                                ' else.
                                If onlyGrid = False Then
                                    If TypeOf ctl.Controls.Item(in_Renamed) Is ComboBox Then
                                        ' For a ComboBox, Left, Top and Width scale but Height
                                        ' does not, so the box's height stays as the control sets
                                        ' it. Assigning the Double product to an Integer property
                                        ' rounds, for example 101 * 1.25 = 126.25 becomes 126.
                                        ctl.Controls.Item(in_Renamed).Left = SFX * ctl.Controls.Item(in_Renamed).Left
                                        ctl.Controls.Item(in_Renamed).Top = SFY * ctl.Controls.Item(in_Renamed).Top
                                        ctl.Controls.Item(in_Renamed).Width = SFX * ctl.Controls.Item(in_Renamed).Width
                                        ctl.Controls.Item(in_Renamed).Font = VB6.FontChangeSize(ctl.Controls.Item(in_Renamed).Font, ctl.Controls.Item(in_Renamed).Font.Size * f)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is TextBox Then
                                        ' CInt rounds halves to even, so a width of 130 at SFX
                                        ' 1.25 gives 162.5 and becomes 162.
                                        ctl.Controls.Item(in_Renamed).SetBounds(CInt(ctl.Controls.Item(in_Renamed).Left * SFX), CInt(ctl.Controls.Item(in_Renamed).Top * SFY), CInt(ctl.Controls.Item(in_Renamed).Width * SFX), CInt(ctl.Controls.Item(in_Renamed).Height * SFY))
                                        ctl.Controls.Item(in_Renamed).Font = VB6.FontChangeSize(ctl.Controls.Item(in_Renamed).Font, ctl.Controls.Item(in_Renamed).Font.Size * f)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                        Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                                        mshf = ctl.Controls.Item(in_Renamed)
                                        ' Column widths go through the helper with SFX only. Every
                                        ' row from index 0, fixed rows included, then has its
                                        ' height scaled by SFY.
                                        ScaleMshFlexGridColumnWidths(mshf, SFX)
                                        With mshf
                                            For vRow = 0 To .Rows - 1
                                                .set_RowHeight(vRow, .get_RowHeight(vRow) * SFY)
                                            Next
                                        End With
                                        ctl.Controls.Item(in_Renamed).SetBounds(CInt(ctl.Controls.Item(in_Renamed).Left * SFX), CInt(ctl.Controls.Item(in_Renamed).Top * SFY), CInt(ctl.Controls.Item(in_Renamed).Width * SFX), CInt(ctl.Controls.Item(in_Renamed).Height * SFY))
                                        ctl.Controls.Item(in_Renamed).Font = VB6.FontChangeSize(ctl.Controls.Item(in_Renamed).Font, ctl.Controls.Item(in_Renamed).Font.Size * f)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is System.Windows.Forms.DataGridView Then
                                        Dim mshf As DataGridView
                                        mshf = ctl.Controls.Item(in_Renamed)
                                        For vRow = 0 To mshf.ColumnCount - 1
                                            mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                                        Next
                                        ' Header height and the row template scale vertically. The
                                        ' template applies to rows created afterwards, so rows
                                        ' already present keep their height.
                                        mshf.ColumnHeadersHeight = mshf.ColumnHeadersHeight * SFY
                                        mshf.RowTemplate.Height = mshf.RowTemplate.Height * SFY
                                        ctl.Controls.Item(in_Renamed).SetBounds(CInt(ctl.Controls.Item(in_Renamed).Left * SFX), CInt(ctl.Controls.Item(in_Renamed).Top * SFY), CInt(ctl.Controls.Item(in_Renamed).Width * SFX), CInt(ctl.Controls.Item(in_Renamed).Height * SFY))
                                        ctl.Controls.Item(in_Renamed).Font = VB6.FontChangeSize(ctl.Controls.Item(in_Renamed).Font, ctl.Controls.Item(in_Renamed).Font.Size * f)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is TabControl Then
                                        ' The recursive call walks this TabControl's pages as
                                        ' containers with full scaling. If Reposition is set, it
                                        ' also scales the TabControl's own size in its last step.
                                        Resize_For_ResolutionFull(SFX, SFY, ctl.Controls.Item(in_Renamed), 0)
                                        ' Only the position is scaled here; Width * 1 and Height *
                                        ' 1 keep whatever size the recursive call left. A 400 x
                                        ' 300 TabControl at factors 1.25 ends up 500 x 375 when
                                        ' Reposition is set, and stays 400 x 300 otherwise.
                                        ctl.Controls.Item(in_Renamed).SetBounds(CInt(ctl.Controls.Item(in_Renamed).Left * SFX), CInt(ctl.Controls.Item(in_Renamed).Top * SFY), ctl.Controls.Item(in_Renamed).Width * 1, ctl.Controls.Item(in_Renamed).Height * 1)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is UserControl Then
                                        ' A UserControl at this third level moves and widens, but
                                        ' its height and font are left alone. At the first two
                                        ' levels a UserControl is skipped entirely by the empty
                                        ' branches.
                                        ctl.Controls.Item(in_Renamed).Left = SFX * ctl.Controls.Item(in_Renamed).Left
                                        ctl.Controls.Item(in_Renamed).Top = SFY * ctl.Controls.Item(in_Renamed).Top
                                        ctl.Controls.Item(in_Renamed).Width = SFX * ctl.Controls.Item(in_Renamed).Width
                                    Else
                                        ' This covers labels, buttons and containers nested too
                                        ' deep. Their bounds and font scale, but their own
                                        ' children are not visited.
                                        ctl.Controls.Item(in_Renamed).SetBounds(CInt(ctl.Controls.Item(in_Renamed).Left * SFX), CInt(ctl.Controls.Item(in_Renamed).Top * SFY), CInt(ctl.Controls.Item(in_Renamed).Width * SFX), CInt(ctl.Controls.Item(in_Renamed).Height * SFY))
                                        ctl.Controls.Item(in_Renamed).Font = VB6.FontChangeSize(ctl.Controls.Item(in_Renamed).Font, ctl.Controls.Item(in_Renamed).Font.Size * f)
                                    End If
                                Else
                                    ' In grid-only mode, row heights, bounds and fonts stay as
                                    ' they are.
                                    If TypeOf ctl.Controls.Item(in_Renamed) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                        Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                                        mshf = ctl.Controls.Item(in_Renamed)
                                        ScaleMshFlexGridColumnWidths(mshf, SFX)
                                    ElseIf TypeOf ctl.Controls.Item(in_Renamed) Is System.Windows.Forms.DataGridView Then
                                        Dim mshf As DataGridView
                                        mshf = ctl.Controls.Item(in_Renamed)
                                        For vRow = 0 To mshf.ColumnCount - 1
                                            mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                                        Next
                                    End If

                                End If
                            Next
                            ' The container is scaled after its children, from its own unscaled
                            ' size, so each level is multiplied exactly once.
                            If onlyGrid = False Then
                                ctl.SetBounds(CInt(ctl.Left * SFX), CInt(ctl.Top * SFY), CInt(ctl.Width * SFX), CInt(ctl.Height * SFY))
                                ctl.Font = VB6.FontChangeSize(ctl.Font, ctl.Font.Size * f)
                            End If
                            ' This clears only the local reference; the control stays on its
                            ' parent.
                            ctl = Nothing
                        ElseIf TypeOf kctl.Controls.Item(i) Is UserControl Then

                        Else
                            ' This handles second-level controls that are neither containers nor
                            ' UserControls.
                            If onlyGrid = False Then
                                If TypeOf kctl.Controls.Item(i) Is ComboBox Then
                                    kctl.Controls.Item(i).Left = SFX * kctl.Controls.Item(i).Left
                                    kctl.Controls.Item(i).Top = SFY * kctl.Controls.Item(i).Top
                                    kctl.Controls.Item(i).Width = SFX * kctl.Controls.Item(i).Width
                                    kctl.Controls.Item(i).Font = VB6.FontChangeSize(kctl.Controls.Item(i).Font, kctl.Controls.Item(i).Font.Size * f)
                                ElseIf TypeOf kctl.Controls.Item(i) Is TextBox Then
                                    kctl.Controls.Item(i).SetBounds(CInt(kctl.Controls.Item(i).Left * SFX), CInt(kctl.Controls.Item(i).Top * SFY), CInt(kctl.Controls.Item(i).Width * SFX), CInt(kctl.Controls.Item(i).Height * SFY))
                                    kctl.Controls.Item(i).Font = VB6.FontChangeSize(kctl.Controls.Item(i).Font, kctl.Controls.Item(i).Font.Size * f)
                                ElseIf TypeOf kctl.Controls.Item(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                                    mshf = kctl.Controls.Item(i)
                                    ' This is the same grid handling as the third level, applied
                                    ' to a grid sitting directly in a first-level container.
                                    ScaleMshFlexGridColumnWidths(mshf, SFX)
                                    With mshf
                                        For vRow = 0 To .Rows - 1
                                            .set_RowHeight(vRow, .get_RowHeight(vRow) * SFY)
                                        Next
                                    End With
                                    kctl.Controls.Item(i).SetBounds(CInt(kctl.Controls.Item(i).Left * SFX), CInt(kctl.Controls.Item(i).Top * SFY), CInt(kctl.Controls.Item(i).Width * SFX), CInt(kctl.Controls.Item(i).Height * SFY))
                                    kctl.Controls.Item(i).Font = VB6.FontChangeSize(kctl.Controls.Item(i).Font, kctl.Controls.Item(i).Font.Size * f)
                                ElseIf TypeOf kctl.Controls.Item(i) Is System.Windows.Forms.DataGridView Then
                                    Dim mshf As DataGridView
                                    mshf = kctl.Controls.Item(i)
                                    For vRow = 0 To mshf.ColumnCount - 1
                                        mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                                    Next
                                    mshf.ColumnHeadersHeight = mshf.ColumnHeadersHeight * SFY
                                    mshf.RowTemplate.Height = mshf.RowTemplate.Height * SFY
                                    kctl.Controls.Item(i).SetBounds(CInt(kctl.Controls.Item(i).Left * SFX), CInt(kctl.Controls.Item(i).Top * SFY), CInt(kctl.Controls.Item(i).Width * SFX), CInt(kctl.Controls.Item(i).Height * SFY))
                                    kctl.Controls.Item(i).Font = VB6.FontChangeSize(kctl.Controls.Item(i).Font, kctl.Controls.Item(i).Font.Size * f)
                                ElseIf TypeOf kctl.Controls.Item(i) Is TabControl Then
                                    ' This is the same recursion as for a nested TabControl. The
                                    ' TabControl's size is scaled only if the recursive call's
                                    ' Reposition step ran.
                                    Resize_For_ResolutionFull(SFX, SFY, kctl.Controls.Item(i), 0)
                                    kctl.Controls.Item(i).SetBounds(CInt(kctl.Controls.Item(i).Left * SFX), CInt(kctl.Controls.Item(i).Top * SFY), kctl.Controls.Item(i).Width * 1, kctl.Controls.Item(i).Height * 1)
                                Else
                                    kctl.Controls.Item(i).SetBounds(CInt(kctl.Controls.Item(i).Left * SFX), CInt(kctl.Controls.Item(i).Top * SFY), CInt(kctl.Controls.Item(i).Width * SFX), CInt(kctl.Controls.Item(i).Height * SFY))
                                    kctl.Controls.Item(i).Font = VB6.FontChangeSize(kctl.Controls.Item(i).Font, kctl.Controls.Item(i).Font.Size * f)
                                End If
                            Else
                                If TypeOf kctl.Controls.Item(i) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                                    Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                                    mshf = kctl.Controls.Item(i)
                                    ScaleMshFlexGridColumnWidths(mshf, SFX)
                                ElseIf TypeOf kctl.Controls.Item(i) Is System.Windows.Forms.DataGridView Then
                                    Dim mshf As DataGridView
                                    mshf = kctl.Controls.Item(i)
                                    For vRow = 0 To mshf.ColumnCount - 1
                                        ' In this grid-only branch each width is capped at 65536.
                                        ' For example, 60000 * 1.2 = 72000 is stored as 65536,
                                        ' while the other branches multiply with no cap.
                                        If (mshf.Columns(vRow).Width * SFX) > 65536 Then
                                            mshf.Columns(vRow).Width = 65536
                                        Else
                                            mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                                        End If
                                    Next
                                End If

                            End If
                        End If
                    Next
                    ' The first-level container is scaled only after all of its children and
                    ' grandchildren have been handled.
                    If onlyGrid = False Then
                        kctl.SetBounds(CInt(kctl.Left * SFX), CInt(kctl.Top * SFY), CInt(kctl.Width * SFX), CInt(kctl.Height * SFY))
                        kctl.Font = VB6.FontChangeSize(kctl.Font, kctl.Font.Size * f)
                    End If
                    kctl = Nothing
                ElseIf TypeOf myform.Controls.Item(j) Is UserControl Then

                Else

                    ' This handles root-level controls that are not GroupBox, Panel or
                    ' UserControl; a UserControl at this level is left unchanged.
                    If onlyGrid = False Then
                        If TypeOf myform.Controls.Item(j) Is ComboBox Then
                            myform.Controls.Item(j).Left = SFX * myform.Controls.Item(j).Left
                            myform.Controls.Item(j).Top = SFY * myform.Controls.Item(j).Top
                            myform.Controls.Item(j).Width = SFX * myform.Controls.Item(j).Width
                            myform.Controls.Item(j).Font = VB6.FontChangeSize(myform.Controls.Item(j).Font, myform.Controls.Item(j).Font.Size * f)
                        ElseIf TypeOf myform.Controls.Item(j) Is TextBox Then
                            myform.Controls.Item(j).SetBounds(CInt(myform.Controls.Item(j).Left * SFX), CInt(myform.Controls.Item(j).Top * SFY), CInt(myform.Controls.Item(j).Width * SFX), CInt(myform.Controls.Item(j).Height * SFY))
                            myform.Controls.Item(j).Font = VB6.FontChangeSize(myform.Controls.Item(j).Font, myform.Controls.Item(j).Font.Size * f)
                        ElseIf TypeOf myform.Controls.Item(j) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                            Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                            mshf = myform.Controls.Item(j)
                            ' Grids placed directly on the root get the same column, row, bounds
                            ' and font scaling as grids inside containers.
                            ScaleMshFlexGridColumnWidths(mshf, SFX)
                            With mshf
                                For vRow = 0 To .Rows - 1
                                    .set_RowHeight(vRow, .get_RowHeight(vRow) * SFY)
                                Next
                            End With
                            myform.Controls.Item(j).SetBounds(CInt(myform.Controls.Item(j).Left * SFX), CInt(myform.Controls.Item(j).Top * SFY), CInt(myform.Controls.Item(j).Width * SFX), CInt(myform.Controls.Item(j).Height * SFY))
                            myform.Controls.Item(j).Font = VB6.FontChangeSize(myform.Controls.Item(j).Font, myform.Controls.Item(j).Font.Size * f)
                        ElseIf TypeOf myform.Controls.Item(j) Is System.Windows.Forms.DataGridView Then
                            Dim mshf As DataGridView
                            mshf = myform.Controls.Item(j)
                            For vRow = 0 To mshf.ColumnCount - 1
                                mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                            Next
                            mshf.ColumnHeadersHeight = mshf.ColumnHeadersHeight * SFY
                            mshf.RowTemplate.Height = mshf.RowTemplate.Height * SFY
                            myform.Controls.Item(j).SetBounds(CInt(myform.Controls.Item(j).Left * SFX), CInt(myform.Controls.Item(j).Top * SFY), CInt(myform.Controls.Item(j).Width * SFX), CInt(myform.Controls.Item(j).Height * SFY))
                            myform.Controls.Item(j).Font = VB6.FontChangeSize(myform.Controls.Item(j).Font, myform.Controls.Item(j).Font.Size * f)
                        ElseIf TypeOf myform.Controls.Item(j) Is TabControl Then
                            ' The recursion scales the TabControl's pages and their contents
                            ' first. The next line then moves the TabControl while keeping its
                            ' current size.
                            Resize_For_ResolutionFull(SFX, SFY, myform.Controls.Item(j), 0)
                            myform.Controls.Item(j).SetBounds(CInt(myform.Controls.Item(j).Left * SFX), CInt(myform.Controls.Item(j).Top * SFY), myform.Controls.Item(j).Width * 1, myform.Controls.Item(j).Height * 1)
                        Else
                            myform.Controls.Item(j).SetBounds(CInt(myform.Controls.Item(j).Left * SFX), CInt(myform.Controls.Item(j).Top * SFY), CInt(myform.Controls.Item(j).Width * SFX), CInt(myform.Controls.Item(j).Height * SFY))
                            myform.Controls.Item(j).Font = VB6.FontChangeSize(myform.Controls.Item(j).Font, myform.Controls.Item(j).Font.Size * f)
                        End If
                    Else
                        ' In grid-only mode, root-level grids get only their column widths scaled,
                        ' and DataGridView widths here are not capped.
                        If TypeOf myform.Controls.Item(j) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                            Dim mshf As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
                            mshf = myform.Controls.Item(j)
                            ScaleMshFlexGridColumnWidths(mshf, SFX)
                        ElseIf TypeOf myform.Controls.Item(j) Is System.Windows.Forms.DataGridView Then
                            Dim mshf As DataGridView
                            mshf = myform.Controls.Item(j)
                            For vRow = 0 To mshf.ColumnCount - 1
                                mshf.Columns(vRow).Width = mshf.Columns(vRow).Width * SFX
                            Next
                        End If

                    End If
                End If
            Next
        End If


        ' This step runs whether or not the walk above ran, and it scales the root's own size, not
        ' its position.
        If Reposition Then
            ' All three branches read the same height and width, so the screen size tested here
            ' does not change the result. An 800 x 600 root scaled by 1.28 on both axes becomes
            ' 1024 x 768.
            If KScreenX = 1024 And KScreenY = 768 Then
                h = myform.Height
                w = myform.Width
            ElseIf KScreenX = 800 And KScreenY = 600 Then
                h = myform.Height
                w = myform.Width
            Else
                h = myform.Height
                w = myform.Width
            End If
            ' Both products are rounded by CInt, halves to even, before the new Size is applied.
            myform.Size = New System.Drawing.Size(CInt(w * SFX), CInt(h * SFY))

        End If

        ' This leaves the routine before the handler, so normal completion does not fall into
        ' Resume Next.
        Exit Sub
ErrHand:
        ' Execution continues at the statement after the one that failed. For example, if a font
        ' change throws, that control keeps its old font and the loop moves on.
        Resume Next
    End Sub

End Module
