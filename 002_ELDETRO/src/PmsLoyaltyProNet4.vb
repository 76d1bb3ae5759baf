Option Strict Off
Option Explicit On

' The maker's loyalty library PmsLoyaltyProNet4, class Main. The main window creates it into pmslol (an Object) and
' calls its screens late-bound. The card type master (loyaltycardtype) and the card master (loyaltyparty) are the
' tables the sale entry reads a party's card from (Form3.10); they open as the plain master list. The settings,
' choice master and party summary screens (ShowLoyaltySettingEntry, ShowChoiceMasterEntry, ShowSummeryOfLoyaltyParty)
' are not in the source and nothing says what they hold, so those calls fail and the callers' On Error Resume Next
' passes over them.
Namespace Global.PmsLoyaltyProNet4

    Public Class Main

        ''' <summary>The card types: number, name and the loyalty points account (a party code).</summary>
        Public Sub ShowCardTypeEntry(ByVal con As ADODB.Connection, ByVal operatorName As String, ByVal ownerHandle As Integer)
            ShowOver(New Global.PmsConversionNet4.FrmMasterList(con.ConnectionString, "loyaltycardtype", "Loyalty Card Type Master",
                     {"CardTypeNo", "CardName", "LoylityAc"}, {"Card Type No.", "Card Name", "Loyalty A/c"}), ownerHandle)
        End Sub

        ''' <summary>The cards issued: card number, party code, card type, printed number and valid-till date.</summary>
        Public Sub ShowCardMasterEntry(ByVal con As ADODB.Connection, ByVal operatorName As String, ByVal ownerHandle As Integer)
            ShowOver(New Global.PmsConversionNet4.FrmMasterList(con.ConnectionString, "loyaltyparty", "Loyalty Card Master",
                     {"CardNo", "pcode", "CardType", "CardNoText", "CvalidDate"}, {"Card No.", "Party Code", "Card Type", "Card No. Text", "Valid Till"}), ownerHandle)
        End Sub

        ''' <summary>Shows the screen inside the calling main window (given by its handle).</summary>
        Private Shared Sub ShowOver(ByVal frm As Form, ByVal ownerHandle As Integer)
            Dim owner As Form = TryCast(Control.FromHandle(New IntPtr(ownerHandle)), Form)
            If owner IsNot Nothing AndAlso owner.IsMdiContainer Then frm.MdiParent = owner
            frm.Show()
            frm.BringToFront()
        End Sub

    End Class

End Namespace
