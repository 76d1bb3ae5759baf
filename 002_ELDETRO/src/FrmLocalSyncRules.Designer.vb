Partial Class FrmLocalSyncRules
    Inherits System.Windows.Forms.Form

    Private ReadOnly _sources As New TextBox()
    Private ReadOnly _extensions As New TextBox()
    Private ReadOnly _includePatterns As New TextBox()
    Private ReadOnly _excludePatterns As New TextBox()
    Private ReadOnly _recursive As New CheckBox()
    Private ReadOnly _maximumMb As New NumericUpDown()
    Private ReadOnly _retention As New NumericUpDown()
    Private ReadOnly _preview As New DataGridView()
End Class
