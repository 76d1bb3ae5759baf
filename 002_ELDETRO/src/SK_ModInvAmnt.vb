Option Strict Off
Option Explicit On

''' <summary>
''' Payment (currency box) logic of the invoice amount window SK_FrmInvCamnt. This piece holds
''' the key filters and text helpers that window uses; the payment steps (pmsShowCurrencyBox,
''' SK_AcceptInvAmount, the denomination and collection-grid methods) belong in further pieces.
''' </summary>
Partial Public Class SK_ModInvAmnt

    ''' <summary>Whole numbers: digits, Backspace, Tab and Enter pass; any other key gives 0.</summary>
    Public Function KeyValidateFixNum(ByVal keyAscii As Integer) As Integer
        If keyAscii >= 48 AndAlso keyAscii <= 57 Then Return keyAscii
        If keyAscii = 8 OrElse keyAscii = 9 OrElse keyAscii = 13 Then Return keyAscii
        Return 0
    End Function

    ''' <summary>
    ''' Amounts: as KeyValidateFixNum, plus one decimal point when currentText has none yet.
    ''' </summary>
    Public Function KeyValidateFixDouble(ByVal currentText As String, ByVal keyAscii As Integer) As Integer
        If keyAscii = 46 Then Return If(If(currentText, "").Contains("."), 0, keyAscii)
        Return KeyValidateFixNum(keyAscii)
    End Function

    ''' <summary>Selects the whole text of the box that got the focus, so typing replaces it.</summary>
    Public Sub TextSelect(ByVal ctl As Object)
        If TypeOf ctl Is TextBoxBase Then
            CType(ctl, TextBoxBase).SelectAll()
        ElseIf TypeOf ctl Is ComboBox Then
            CType(ctl, ComboBox).SelectAll()
        End If
    End Sub

    ''' <summary>"CHEQUE" → "Cheque": the payment mode as shown in messages.</summary>
    Public Function mpReturnProperCaseLetter(ByVal text As String) As String
        Return StrConv(If(text, ""), VbStrConv.ProperCase)
    End Function
End Class
