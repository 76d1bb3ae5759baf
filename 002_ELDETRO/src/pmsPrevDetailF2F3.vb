''' <summary>
''' Panel that shows the previous purchase or transfer-in of an item from the party (filled by
''' PmsClsPrevDetailF2F3.PmsShowTransactionPreviousDetail).
''' </summary>
Public Class pmsPrevDetailF2F3
End Class
