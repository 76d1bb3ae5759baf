Option Strict Off
Option Explicit On
''' <summary>
''' Names used by the bar-code entry of the transfer-out screen.
''' </summary>
Module Modulebarcode
    ''' <summary>
    ''' What a scanned code was resolved to.
    ''' </summary>
    Public Enum asGetBarCodeAnswer
        NotFound = 0
        Product = 1
        ProductAndBatch = 2
    End Enum
End Module

''' <summary>
''' How a product is picked from a scanned code (the prodselection setting): by name or by code.
''' </summary>
Public Enum SelectionMethod
    ByName = 1
    ByCode = 2
End Enum
