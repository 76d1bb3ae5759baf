' The progress bar and progress text of the closing page, which the closing steps here and in the
' stock verification (common) move and update. The page has no designer part that creates its
' controls, so both are made with the form.
Partial Public Class pmsClosingPage3
    Friend WithEvents pbar As New System.Windows.Forms.ProgressBar
    Friend WithEvents lblProg As New System.Windows.Forms.Label
End Class
