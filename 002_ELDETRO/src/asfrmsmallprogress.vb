''' <summary>
''' Small working window of asShowSmallProgress: Label1 the header, Label2 the description,
''' Label4 the calling form's name, lblImageSet the image set. Ticking Check1 makes the next
''' asShowSmallProgress call close the window.
''' </summary>
Public Class asfrmsmallprogress

End Class
