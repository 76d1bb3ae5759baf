''' <summary>
''' Both sizes start at 96, matching the design-time baseline until ScaleForm sets them.
''' </summary>
Public Class ScaleDimensions

    '-- a "state" class used to track that we can use 
    '-- when scaiing and resizing the form
    Public AutoScaleDimensions As New SizeF(96, 96)
    Public CurrentAutoScaleDimensions As New SizeF(96, 96)
End Class
