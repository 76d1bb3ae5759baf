''' <summary>
''' Report preview window: the caller sets Sk_CViewer.ReportSource, refreshes and zooms the
''' viewer and shows the form.
''' </summary>
Public Class Sk_FrmReport
End Class
