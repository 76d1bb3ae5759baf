' Codes passed to pmsClsMultiUnit_UC.dmAcceptMultiUnit: the document (bill) code of the entry and
' the stock direction (1 out, as for sales).
Friend Enum pmsEssGbTranType
    Hold = 31101
End Enum

Friend Enum enumMultiUnitProcessCode
    MULTIUNIT_RELEASE = 31201
End Enum

Friend Enum enumMultiUnitTransactionType
    SALES = 1
End Enum
