Partial Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    Public WithEvents txtLabel As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
