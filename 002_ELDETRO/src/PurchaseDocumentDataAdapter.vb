' Returns an import-ready copy of an extracted invoice JSON object. It deep-clones the input and
' makes sure an "invoice" object exists. It fills a blank invoice purchaseType from the caller's
' default and blanks any item taxPlan that parses as numeric zero. JsonText and IsNumericZero
' normalize token text for these checks.
Imports Newtonsoft.Json.Linq
Imports System.Globalization

Public NotInheritable Class PurchaseDocumentDataAdapter
    Private Sub New()
    End Sub

    Public Shared Function PrepareForDorlelio(ByVal source As JObject, ByVal defaultPurchaseType As String) As JObject
        If source Is Nothing Then Return Nothing

        ' All edits below touch only this clone, so the caller's source object is left unchanged.
        Dim root As JObject = DirectCast(source.DeepClone(), JObject)
        Dim invoice As JObject = TryCast(root("invoice"), JObject)
        ' A missing "invoice" entry, or one that is not a JSON object, is replaced by a new empty
        ' object.
        If invoice Is Nothing Then
            invoice = New JObject()
            root("invoice") = invoice
        End If

        Dim purchaseType As String = JsonText(invoice("purchaseType"))
        ' Only a null, missing or whitespace purchaseType is replaced, and the default is trimmed
        ' before it is stored.
        If purchaseType.Length = 0 AndAlso Not String.IsNullOrWhiteSpace(defaultPurchaseType) Then
            invoice("purchaseType") = defaultPurchaseType.Trim()
        End If

        Dim items As JArray = TryCast(root("items"), JArray)
        If items IsNot Nothing Then
            For Each itemToken As JToken In items
                Dim item As JObject = TryCast(itemToken, JObject)
                If item Is Nothing Then Continue For

                Dim taxPlan As String = JsonText(item("taxPlan"))
                ' For example "0", "0.00" or " 0 " become an empty string, while a blank value or
                ' "5" is kept.
                If IsNumericZero(taxPlan) Then
                    item("taxPlan") = ""
                End If
            Next
        End If

        Return root
    End Function

    Private Shared Function IsNumericZero(ByVal value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then Return False
        Dim number As Decimal
        Return Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, number) AndAlso number = 0D
    End Function

    Private Shared Function JsonText(ByVal value As JToken) As String
        If value Is Nothing OrElse value.Type = JTokenType.Null Then Return ""
        Return value.ToString().Trim()
    End Function
End Class
