Partial Class Form11New
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form11New))
        '
        'AscendingToolStripMenuItem
        '
        Me.AscendingToolStripMenuItem.Name = "AscendingToolStripMenuItem"
        Me.AscendingToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AscendingToolStripMenuItem.Tag = "sortasc"
        Me.AscendingToolStripMenuItem.Text = "Ascending"
        '
        'DescendingToolStripMenuItem
        '
        Me.DescendingToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.DescendingToolStripMenuItem.Image = My.Resources.descending_tool
        Me.DescendingToolStripMenuItem.Name = "DescendingToolStripMenuItem"
        Me.DescendingToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.DescendingToolStripMenuItem.Tag = "sortdesc"
        Me.DescendingToolStripMenuItem.Text = "Descending"
        '
        'ToolStripSeparator300
        '
        Me.ToolStripSeparator300.Name = "ToolStripSeparator300"
        Me.ToolStripSeparator300.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnExport
        '
        Me.ToolStripSplitBtnExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToExcelToolStripMenuItem, Me.ToExcelWithHeaderToolStripMenuItem, Me.ToCSVToolStripMenuItem, Me.ToWordToolStripMenuItem, Me.ToHTMLToolStripMenuItem, Me.ToPDFToolStripMenuItem})
        Me.ToolStripSplitBtnExport.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnExport.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnExport.Image = My.Resources.Export
        Me.ToolStripSplitBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnExport.Name = "ToolStripSplitBtnExport"
        Me.ToolStripSplitBtnExport.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnExport.Text = "Export"
        Me.ToolStripSplitBtnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparatorAnalytics
        '
        Me.ToolStripSeparatorAnalytics.Name = "ToolStripSeparatorAnalytics"
        Me.ToolStripSeparatorAnalytics.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripBtnAnalytics
        '
        Me.ToolStripBtnAnalytics.Enabled = True
        Me.ToolStripBtnAnalytics.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBtnAnalytics.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnAnalytics.Name = "ToolStripBtnAnalytics"
        Me.ToolStripBtnAnalytics.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnAnalytics.Tag = "analytics"
        Me.ToolStripBtnAnalytics.Text = "Analytics"
        Me.ToolStripBtnAnalytics.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToExcelToolStripMenuItem
        '
        Me.ToExcelToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToExcelToolStripMenuItem.Image = My.Resources.excelExport
        Me.ToExcelToolStripMenuItem.Name = "ToExcelToolStripMenuItem"
        Me.ToExcelToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToExcelToolStripMenuItem.Tag = "excel"
        Me.ToExcelToolStripMenuItem.Text = "To Excel"
        '
        'ToExcelWithHeaderToolStripMenuItem
        '
        Me.ToExcelWithHeaderToolStripMenuItem.Image = My.Resources.excelex_tool
        Me.ToExcelWithHeaderToolStripMenuItem.Name = "ToExcelWithHeaderToolStripMenuItem"
        Me.ToExcelWithHeaderToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToExcelWithHeaderToolStripMenuItem.Tag = "wexcel"
        Me.ToExcelWithHeaderToolStripMenuItem.Text = "To Excel (With Header)"
        '
        'ToCSVToolStripMenuItem
        '
        Me.ToCSVToolStripMenuItem.Image = My.Resources.CSVExport
        Me.ToCSVToolStripMenuItem.Name = "ToCSVToolStripMenuItem"
        Me.ToCSVToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToCSVToolStripMenuItem.Tag = "CSV"
        Me.ToCSVToolStripMenuItem.Text = "To CSV"
        '
        'ToWordToolStripMenuItem
        '
        Me.ToWordToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToWordToolStripMenuItem.Image = My.Resources.wordexport
        Me.ToWordToolStripMenuItem.Name = "ToWordToolStripMenuItem"
        Me.ToWordToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToWordToolStripMenuItem.Tag = "word"
        Me.ToWordToolStripMenuItem.Text = "To Word"
        '
        'ToHTMLToolStripMenuItem
        '
        Me.ToHTMLToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToHTMLToolStripMenuItem.Image = My.Resources.html_tool
        Me.ToHTMLToolStripMenuItem.Name = "ToHTMLToolStripMenuItem"
        Me.ToHTMLToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToHTMLToolStripMenuItem.Tag = "html"
        Me.ToHTMLToolStripMenuItem.Text = "To HTML"
        '
        'ToPDFToolStripMenuItem
        '
        Me.ToPDFToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToPDFToolStripMenuItem.Image = My.Resources.pdf_tool
        Me.ToPDFToolStripMenuItem.Name = "ToPDFToolStripMenuItem"
        Me.ToPDFToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToPDFToolStripMenuItem.Tag = "pdf"
        Me.ToPDFToolStripMenuItem.Text = "To PDF"
        '
        'ToolStripSeparator310
        '
        Me.ToolStripSeparator310.Name = "ToolStripSeparator310"
        Me.ToolStripSeparator310.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnSearch
        '
        Me.ToolStripSplitBtnSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ToolStripSplitBtnSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSearch.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSearch.Image = My.Resources.search_tool
        Me.ToolStripSplitBtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSearch.Name = "ToolStripSplitBtnSearch"
        Me.ToolStripSplitBtnSearch.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSearch.Text = "Searc&h"
        Me.ToolStripSplitBtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FindToolStripMenuItem.Image = My.Resources.find_tool
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.FindToolStripMenuItem.Tag = "find"
        Me.FindToolStripMenuItem.Text = "Find"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ReplaceToolStripMenuItem.Tag = "replace"
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        '
        'ToolStripSeparator320
        '
        Me.ToolStripSeparator320.Name = "ToolStripSeparator320"
        Me.ToolStripSeparator320.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnSetting
        '
        Me.ToolStripSplitBtnSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveDefaultColPosToolStripMenuItem, Me.GetDefaultColPosToolStripMenuItem})
        Me.ToolStripSplitBtnSetting.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSetting.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSetting.Image = My.Resources.tools_tool
        Me.ToolStripSplitBtnSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSetting.Name = "ToolStripSplitBtnSetting"
        Me.ToolStripSplitBtnSetting.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSetting.Text = "C&ustom"
        Me.ToolStripSplitBtnSetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SaveDefaultColPosToolStripMenuItem
        '
        Me.SaveDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SaveDefaultColPosToolStripMenuItem.Image = My.Resources.save_tool
        Me.SaveDefaultColPosToolStripMenuItem.Name = "SaveDefaultColPosToolStripMenuItem"
        Me.SaveDefaultColPosToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SaveDefaultColPosToolStripMenuItem.Tag = "sdefcp"
        Me.SaveDefaultColPosToolStripMenuItem.Text = "Save Default Col/Pos"
        '
        'GetDefaultColPosToolStripMenuItem
        '
        Me.GetDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.GetDefaultColPosToolStripMenuItem.Name = "GetDefaultColPosToolStripMenuItem"
        Me.GetDefaultColPosToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.GetDefaultColPosToolStripMenuItem.Tag = "gdefcp"
        Me.GetDefaultColPosToolStripMenuItem.Text = "Get Default Col/Pos"
        '
        'ToolStripSeparator330
        '
        Me.ToolStripSeparator330.Name = "ToolStripSeparator330"
        Me.ToolStripSeparator330.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnGrid
        '
        Me.ToolStripSplitBtnGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditableToolStripMenuItem, Me.SplitToolStripMenuItem, Me.FreezeToolStripMenuItem, Me.ToolStripSeparator34, Me.InsertRowToolStripMenuItem, Me.InsertColToolStripMenuItem, Me.RemoveRowToolStripMenuItem, Me.RemoveColToolStripMenuItem})
        Me.ToolStripSplitBtnGrid.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnGrid.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnGrid.Image = My.Resources.grid_tool
        Me.ToolStripSplitBtnGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnGrid.Name = "ToolStripSplitBtnGrid"
        Me.ToolStripSplitBtnGrid.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnGrid.Text = "Grid"
        Me.ToolStripSplitBtnGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'EditableToolStripMenuItem
        '
        Me.EditableToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.EditableToolStripMenuItem.Name = "EditableToolStripMenuItem"
        Me.EditableToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditableToolStripMenuItem.Tag = "EditGrid"
        Me.EditableToolStripMenuItem.Text = "Editable"
        '
        'SplitToolStripMenuItem
        '
        Me.SplitToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SplitToolStripMenuItem.Name = "SplitToolStripMenuItem"
        Me.SplitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SplitToolStripMenuItem.Tag = "SplitGrid"
        Me.SplitToolStripMenuItem.Text = "Split"
        '
        'FreezeToolStripMenuItem
        '
        Me.FreezeToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FreezeToolStripMenuItem.Name = "FreezeToolStripMenuItem"
        Me.FreezeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FreezeToolStripMenuItem.Tag = "FreezeGrid"
        Me.FreezeToolStripMenuItem.Text = "Freeze"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(149, 6)
        '
        'InsertRowToolStripMenuItem
        '
        Me.InsertRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InsertRowToolStripMenuItem.Tag = "irow"
        Me.InsertRowToolStripMenuItem.Text = "Insert Row"
        '
        'InsertColToolStripMenuItem
        '
        Me.InsertColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertColToolStripMenuItem.Name = "InsertColToolStripMenuItem"
        Me.InsertColToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InsertColToolStripMenuItem.Tag = "icol"
        Me.InsertColToolStripMenuItem.Text = "Insert Col"
        '
        'RemoveRowToolStripMenuItem
        '
        Me.RemoveRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveRowToolStripMenuItem.Name = "RemoveRowToolStripMenuItem"
        Me.RemoveRowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoveRowToolStripMenuItem.Tag = "rrow"
        Me.RemoveRowToolStripMenuItem.Text = "Remove Row"
        '
        'RemoveColToolStripMenuItem
        '
        Me.RemoveColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveColToolStripMenuItem.Name = "RemoveColToolStripMenuItem"
        Me.RemoveColToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoveColToolStripMenuItem.Tag = "rcol"
        Me.RemoveColToolStripMenuItem.Text = "Remove Col"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnSTotal
        '
        Me.ToolStripSplitBtnSTotal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubTotalToolStripMenuItem, Me.ClearSubTotalToolStripMenuItem})
        Me.ToolStripSplitBtnSTotal.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSTotal.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSTotal.Image = My.Resources.sum
        Me.ToolStripSplitBtnSTotal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSTotal.Name = "ToolStripSplitBtnSTotal"
        Me.ToolStripSplitBtnSTotal.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSTotal.Text = "S. Tota&l"
        Me.ToolStripSplitBtnSTotal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SubTotalToolStripMenuItem
        '
        Me.SubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SubTotalToolStripMenuItem.Name = "SubTotalToolStripMenuItem"
        Me.SubTotalToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SubTotalToolStripMenuItem.Tag = "stotal"
        Me.SubTotalToolStripMenuItem.Text = "Sub Total"
        '
        'ClearSubTotalToolStripMenuItem
        '
        Me.ClearSubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ClearSubTotalToolStripMenuItem.Name = "ClearSubTotalToolStripMenuItem"
        Me.ClearSubTotalToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ClearSubTotalToolStripMenuItem.Tag = "ctotal"
        Me.ClearSubTotalToolStripMenuItem.Text = "Clear Sub Total"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSplitBtnFunction
        '
        Me.ToolStripSplitBtnFunction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SUMRowToolStripMenuItem, Me.SUMColumnToolStripMenuItem, Me.ToolStripSeparator37, Me.MaxRowToolStripMenuItem, Me.MaxColumnToolStripMenuItem, Me.ToolStripSeparator38, Me.MinRowToolStripMenuItem, Me.MinColumnToolStripMenuItem})
        Me.ToolStripSplitBtnFunction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnFunction.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnFunction.Image = My.Resources.function_tool
        Me.ToolStripSplitBtnFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnFunction.Name = "ToolStripSplitBtnFunction"
        Me.ToolStripSplitBtnFunction.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnFunction.Text = "Function"
        Me.ToolStripSplitBtnFunction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SUMRowToolStripMenuItem
        '
        Me.SUMRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMRowToolStripMenuItem.Name = "SUMRowToolStripMenuItem"
        Me.SUMRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SUMRowToolStripMenuItem.Tag = "fsumr"
        Me.SUMRowToolStripMenuItem.Text = "SUM(Row)"
        '
        'SUMColumnToolStripMenuItem
        '
        Me.SUMColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMColumnToolStripMenuItem.Name = "SUMColumnToolStripMenuItem"
        Me.SUMColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SUMColumnToolStripMenuItem.Tag = "fsumc"
        Me.SUMColumnToolStripMenuItem.Text = "SUM(Column)"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(153, 6)
        '
        'MaxRowToolStripMenuItem
        '
        Me.MaxRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxRowToolStripMenuItem.Name = "MaxRowToolStripMenuItem"
        Me.MaxRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MaxRowToolStripMenuItem.Tag = "fmaxr"
        Me.MaxRowToolStripMenuItem.Text = "Max(Row)"
        '
        'MaxColumnToolStripMenuItem
        '
        Me.MaxColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxColumnToolStripMenuItem.Name = "MaxColumnToolStripMenuItem"
        Me.MaxColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MaxColumnToolStripMenuItem.Tag = "fmaxc"
        Me.MaxColumnToolStripMenuItem.Text = "Max(Column)"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(153, 6)
        '
        'MinRowToolStripMenuItem
        '
        Me.MinRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinRowToolStripMenuItem.Name = "MinRowToolStripMenuItem"
        Me.MinRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MinRowToolStripMenuItem.Tag = "fminr"
        Me.MinRowToolStripMenuItem.Text = "Min(Row)"
        '
        'MinColumnToolStripMenuItem
        '
        Me.MinColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinColumnToolStripMenuItem.Name = "MinColumnToolStripMenuItem"
        Me.MinColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MinColumnToolStripMenuItem.Tag = "fminc"
        Me.MinColumnToolStripMenuItem.Text = "Min(Column)"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripBtnPrint
        '
        Me.ToolStripBtnPrint.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBtnPrint.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnPrint.Image = My.Resources.print_tool
        Me.ToolStripBtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPrint.Name = "ToolStripBtnPrint"
        Me.ToolStripBtnPrint.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnPrint.Text = "&Print"
        Me.ToolStripBtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripBtnMail
        '
        Me.ToolStripBtnMail.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.ToolStripBtnMail.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnMail.Image = My.Resources.mailPng
        Me.ToolStripBtnMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnMail.Name = "ToolStripBtnMail"
        Me.ToolStripBtnMail.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnMail.Text = "E-Mail"
        Me.ToolStripBtnMail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripBtnExit
        '
        Me.ToolStripBtnExit.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBtnExit.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnExit.Image = My.Resources.exit_tool
        Me.ToolStripBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnExit.Name = "ToolStripBtnExit"
        Me.ToolStripBtnExit.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnExit.Text = "&Close"
        Me.ToolStripBtnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PopupMenuForm11
        '
        Me.PopupMenuForm11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuOpenNew, Me.PopupMenuUnfreeze, Me.PopupMenuChangeDate, Me.PopupMenuCurrentReportPeriod})
        Me.PopupMenuForm11.Name = "PopupMenuForm11"
        Me.PopupMenuForm11.Size = New System.Drawing.Size(234, 92)
        Me.PopupMenuForm11.Text = "Popup Menu"
        '
        'ByMinMaxWithStockValueToolStripMenuItem
        '
        Me.ByMinMaxWithStockValueToolStripMenuItem.Name = "ByMinMaxWithStockValueToolStripMenuItem"
        Me.ByMinMaxWithStockValueToolStripMenuItem.Size = New System.Drawing.Size(270, 24)
        Me.ByMinMaxWithStockValueToolStripMenuItem.Text = "By Min Max With Stock Value"
        '
        'PartyWiseCustomIIToolStripMenuItem
        '
        Me.PartyWiseCustomIIToolStripMenuItem.Name = "PartyWiseCustomIIToolStripMenuItem"
        Me.PartyWiseCustomIIToolStripMenuItem.Size = New System.Drawing.Size(341, 24)
        Me.PartyWiseCustomIIToolStripMenuItem.Text = "Party Wise(Custom) II"
        '
        'Form11New
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(1101, 620)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(11, 30)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "Form11New"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inventory/Stock && Account Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMenuArrangement.ResumeLayout(False)
        Me.pnlMenuArrangement.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.RightToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.RightToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.SettingBox.ResumeLayout(False)
        Me.SettingBox.PerformLayout()
        Me.PnlHelpForWindowRpt.ResumeLayout(False)
        Me.PnlHelpForWindowRpt.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.PopupMenuForm11.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
