' Codes the screens pass to the user log (PmsUtl.WriteUserlog_Thread): the entry mode, the
' screen (bill) code, and the Menu8 mode of the money receipt delete.
Friend Enum UserLogEntryType
    Add = 1
    Modify = 2
End Enum

Friend Enum MenuId
    Stock_Surplus = 3701
End Enum

Friend Enum AccountVouMnu2
    mnuAccMoneyReceiptDelete = 8013
End Enum

Friend Enum AccountVouMnuUserLog
    mnuAccMoneyReceiptDelete = 3
End Enum

Friend Enum UserLogVouMnu2
    mnuAccMoneyReceiptDelete = 1501
End Enum
