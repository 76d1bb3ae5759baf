Option Strict Off
Option Explicit On
Partial Module asMdlPackToDistribution

    ''' <summary>
    ''' Entry type codes of the multi-unit detail written for the documents a packing slip
    ''' becomes: the sale (1101) or the transfer-out (3301).
    ''' </summary>
    Public Enum pmsMultiUnitTransactionType
        Packing_Sale = 1101
        Packing_Tout = 3301
    End Enum

    ''' <summary>
    ''' The InOut argument of dmAcceptMultiUnit: day-book sales go out of stock (1).
    ''' </summary>
    Public Enum pmsMultiUnitSeries
        DayBooksSale = 1
    End Enum

    ''' <summary>
    ''' pms.sectorId of the trade that keeps multi-unit quantities (handloom).
    ''' </summary>
    Public Enum sectors
        MultiUnit = 5
    End Enum
End Module

''' <summary>
''' Document kinds as adjustvalue.type stores them.
''' </summary>
Public Module pmsDivisions2
    Public Enum pmsDivision
        _money = 15
    End Enum
End Module
