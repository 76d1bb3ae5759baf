Option Strict Off
Option Explicit On

' The maker's loyalty library PmsLoyaltyProNet4, class Main. The main window creates it at start-up into
' pmslol (an Object) and calls its screens late-bound (ShowLoyaltySettingEntry, ShowCardTypeEntry,
' ShowCardMasterEntry, ShowChoiceMasterEntry, ShowSummeryOfLoyaltyParty). Those screens are not in the
' source and are not made up, so those calls fail and the callers' On Error Resume Next passes over them.
Namespace Global.PmsLoyaltyProNet4

    Public Class Main
    End Class

End Namespace
