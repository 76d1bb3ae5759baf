' Picks a product's tax plan from the rate entered on the form. The product row is sought in
' mytable8, its SALERATECHARGE threshold goes into the module-level mSaleRateCharge, and
' dmChangeTaxPlanOnRate decides which fields give the rate. When both are positive, Combo10 first
' gets the FindRetailTaxTax plan, then a charge-wise or plain sale tax plan chosen by the row's
' SALECONDITION, and DistributionCalTotal recalculates.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ELDETRO.DatabaseMangers
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ELDETRO.PmsMessageClass
Imports System.Data.SqlClient
Imports zxing
Imports MANTRA.MFS100

Partial Module Module7
    Public Sub dmGetTaxPlanAccordingToRate(ByRef asFrm As Object)
        ' Runtime errors are skipped, so a failing line simply has no effect and execution carries
        ' on.
        On Error Resume Next
        Dim lblbrt As Object
        Dim lngProductCode As Object
        Dim dblRate As Double
        Dim blnNormal As Boolean
        lngProductCode = Val(asFrm.TextPrd.AccessibleDescription)
        mytable8.Index = "product1"
        mytable8.Seek("=", Val(lngProductCode))

        If Not mytable8.NoMatch Then
            mSaleRateCharge = mytable8.Fields("SALERATECHARGE").Value
        End If


        ' Any other setting leaves dblRate at 0, so the tax plan is left unchanged.
        If dmChangeTaxPlanOnRate = 0 Then
            dblRate = Val(asFrm.Text8.Text)
        ElseIf dmChangeTaxPlanOnRate = 1 Then
            dblRate = Val(asFrm.Text16.Text)
        ElseIf dmChangeTaxPlanOnRate = 2 Then
            ' For example, 500 in Text8 and 50 in Text35 give a rate of 450.
            dblRate = Val(asFrm.Text8.Text) - Val(asFrm.Text35.Text)
        End If

        blnNormal = False
        If (mSaleRateCharge > 0 And dblRate > 0) Then
            lblbrt = FindRetailTaxTax(asFrm, asFrm.Text5, asFrm.Text5, Val(asFrm.TextPrd.AccessibleDescription),
             asFrm.txtCommon(5).Text, 0)


            asFrm.Combo10.text = lblbrt
            If Not mytable8.NoMatch Then

                ' For example, ">" with a threshold of 1000 and a rate of 1200 sets blnNormal,
                ' while an unrecognised condition leaves it False and gives saletax.
                If mytable8.Fields("SALECONDITION").Value = ">" Then
                    If dblRate > mSaleRateCharge Then blnNormal = True
                ElseIf mytable8.Fields("SALECONDITION").Value = "<" Then
                    If dblRate < mSaleRateCharge Then blnNormal = True
                ElseIf mytable8.Fields("SALECONDITION").Value = "=" Then
                    If dblRate = mSaleRateCharge Then blnNormal = True
                ElseIf mytable8.Fields("SALECONDITION").Value = ">=" Then
                    If dblRate >= mSaleRateCharge Then blnNormal = True
                ElseIf mytable8.Fields("SALECONDITION").Value = "<=" Then
                    If dblRate <= mSaleRateCharge Then blnNormal = True
                End If

                If blnNormal = True Then

                    ' The "IG" prefix is read from the plan FindRetailTaxTax just placed in
                    ' Combo10.
                    If UCase(Mid(asFrm.combo10.text, 1, 2)) = "IG" Then
                        asFrm.Combo10.text = mytable8.Fields("STAXRETAILCHARGEWISE").Value
                    Else
                        asFrm.Combo10.text = mytable8.Fields("STAXCHARGEWISE").Value
                    End If
                Else
                    asFrm.Combo10.text = mytable8.Fields("saletax").Value
                End If
                ' Runs only when the product row was found, after Combo10 holds its final plan.
                DistributionCalTotal(asFrm)
            End If
        End If
    End Sub
End Module
