''' <summary>
''' Panel of the sale screens that shows the last sale of the current product to the party
''' (filled by PmsClsPrevDetailF2F3.asLoadSaleQtyF2): quantity, rates, tax and discounts.
''' </summary>
Public Class pmsSaleQuantityF2F3Detail
End Class
