Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

End Class
