''' <summary>Kind of record the selective data recovery works on.</summary>
Public Enum SelectiveRecoveryDataType
    Party
    Product
    Purchase
    Sale
    TransferIn
    TransferOut
End Enum

''' <summary>How a purchase is recovered: fill in missing detail lines, or replace the current record.</summary>
Public Enum SelectivePurchaseRecoveryMode
    RepairMissingDetails
    ReplaceCurrentRecord
End Enum

''' <summary>Assistance mode of PMS Memory: observe only, assist, or replay automatically.</summary>
Public Enum PmsMemoryMode
    RedObserve = 0
    YellowAssist = 1
    GreenAuto = 2
End Enum

''' <summary>Help pages known to GlobalHelpTopicRegistry; None (0) is unresolved.</summary>
Public Enum GlobalHelpTopic
    None = 0
    PmsEntrySectionHelp = 1
End Enum

''' <summary>When the Today's Business report is shown on closing.</summary>
Public Enum TodaysBusinessCloseReportMode
    Always
    OnceToday
    AfterSixPm
    Never
End Enum

''' <summary>Source chosen in FrmPurchaseInvoiceImport.</summary>
Public Enum PurchaseInvoiceImportSource
    None
    JsonFile
    DocumentFile
End Enum

''' <summary>Invoice kinds counted by asGetInvoiceCount.</summary>
Public Enum enmInvTypeForCount260213
    enmAll
    enmSale
    enmTout
    enmPack
    enmPur
    enmTin
    enmMoney
    enmJournal
    enmVoucher
End Enum

''' <summary>
''' DAO field type codes returned by common.GetFieldType (Field.Type values: 3 Integer, 4 Long,
''' 5 Currency, 6 Single, 7 Double, 8 Date/Time, 16 BigInt); anything else is UnknownField.
''' </summary>
Public Enum DaoFieldType
    UnknownField = 0
    IntegerField = 3
    LongField = 4
    LongIntegerField = 4
    CurrencyField = 5
    SingleField = 6
    DoubleField = 7
    DateTimeField = 8
    BigIntegerField = 16
End Enum

''' <summary>
''' Book (account entry) type codes carried in the adjustment detail string that
''' SK_UPDATETADJBILLS reads; the same codes appear as numbers in SK_ModAdjustBillDAO/OLE.
''' </summary>
Public Enum BOOK_TYPE
    bk_SAL = 1
    bk_Dist_CR = 3
    bk_VR_DBT = 4
    bk_Purchase = 6
    bk_DR = 7
    bk_TIN = 8
    bk_Tin_DR = 9
    bk_Pur_DR = 11
    bk_RT_CDT = 15
    bk_JRNCRNDR = 20
    bk_JRNDRNNCR = 21
    bk_TOUT = 31
    bk_Tout_CR = 32
End Enum

''' <summary>Column alignment values of the flex grid (ColAlignment / ColAlignmentFixed).</summary>
Public Enum FlexColumnAlignmentSettings As Short
    flexAlignLeftTop = 0
    flexAlignLeftCenter = 1
    flexAlignLeftBottom = 2
    flexAlignCenterTop = 3
    flexAlignCenterCenter = 4
    flexAlignCenterBottom = 5
    flexAlignRightTop = 6
    flexAlignRightCenter = 7
    flexAlignRightBottom = 8
    flexAlignGeneral = 9
End Enum
