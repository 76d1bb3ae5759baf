' Works out sale rates and fills or clears fields on a pack entry form. asSetSalePlanPack looks up
' the sale plan named on the form and reads its base-rate kind, sign and percentage. It then reads
' the stock batch's rates, picks a base value and raises or lowers it by that percentage. The
' result and the plan's tax plan go to the form and on to asSaleRateInclusinveWhileSalePlan. Every
' routine runs under On Error Resume Next, so a failing step is skipped and the steps after it
' still run.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Ionic.Zip
Imports System.Math
Imports PMSWNET.pms
Imports System.Net.Mail
Imports System.Management
Imports System.Drawing.Printing
Imports Newtonsoft.Json

Partial Module Module333

    Public Sub asSetSalePlanPack(ByRef asFrm)
        On Error Resume Next
        Dim asBillDis As Double
        Dim asConFg As String = String.Empty
        Dim asPlanCd As String = String.Empty
        Dim asRs As New ADODB.Recordset
        Dim asRecds As Integer
        Dim asSalRateSale As String = String.Empty
        Dim asSalRateTypePer As Double
        Dim asSalRateTypeString As String = String.Empty
        Dim asPurRate As Double
        Dim asNetRate As Double
        Dim asBaseValue As Double
        Dim asSaleRa As Double
        Dim asRs1 As New ADODB.Recordset
        Dim asCmd As New ADODB.Command
        Dim asCmd1 As New ADODB.Command
        With asFrm
            ' A blank plan name leaves the form's rate fields as they are.
            If Trim(.txtSalePlan.Text) = "" Then Exit Sub
            asPlanCd = ""
            asConFg = "select * from saleplan where [name]=?"
            asCmd.ActiveConnection = G_Con
            asCmd.CommandText = asConFg
            asCmd.Parameters.Append(asCmd.CreateParameter("name", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, CStr(.txtSalePlan.Text)))
            ' A static cursor makes RecordCount return the true row count, so a missing plan is
            ' caught here and the routine exits.
            asRs.Open(asCmd, , CursorTypeEnum.adOpenStatic)
            asRecds = asRs.RecordCount
            If asRecds = 0 Then
                asRs.Close()
                Exit Sub
            End If
            asPlanCd = IIf(IsDBNull(asRs("taxplan").Value), "", asRs("taxplan").Value)
            asSalRateSale = ""
            asSalRateTypeString = ""
            asSalRateTypePer = 0
            asSalRateSale = IIf(IsDBNull(asRs("Saleratetype").Value), "", asRs("Saleratetype").Value)
            asSalRateTypeString = IIf(IsDBNull(asRs("Saleratetypecal").Value), "", asRs("Saleratetypecal").Value)
            ' A blank sign counts as a markup; any stored sign other than "+" takes the subtract
            ' branch below.
            If asSalRateTypeString = "" Then asSalRateTypeString = "+"
            asSalRateTypePer = asRs("saleratetypeper").Value
            asPurRate = 0
            asNetRate = 0
            asSaleRa = 0
            asCmd1.ActiveConnection = G_Con
            ' The product number comes from TextPrd.AccessibleDescription through Val, so
            ' non-numeric text gives 0. The batch number is bound as a parameter.
            asCmd1.CommandText = "select NETRATE,ActualRate,PRateWExcise,purchaserate,excise,salerate from stock where (pno1=" & Val(.TextPrd.AccessibleDescription) & " and batchno=?)"
            asCmd1.Parameters.Append(asCmd1.CreateParameter("batchno", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, .Text13.Text.ToString.Trim))
            asRs1.Open(asCmd1, , CursorTypeEnum.adOpenStatic)
            asNetRate = asRs1("netrate").Value
            asSaleRa = asRs1("salerate").Value

            ' With PurRateStyle 2 or 3, ActualRate wins when positive, then PRateWExcise, then
            ' purchaserate plus excise (a null excise counts as 0). With any other style,
            ' ActualRate is never looked at.
            If KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 2 Or KbModCommonForAll.GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                If asRs1("ActualRate").Value > 0 Then
                    asPurRate = asRs1("actualrate").Value
                Else
                    If asRs1("PRateWExcise").Value > 0 Then
                        asPurRate = asRs1("PRateWExcise").Value
                    Else
                        asPurRate = asRs1("purchaserate").Value + IIf(IsDBNull(asRs1("excise").Value), 0, asRs1("excise").Value)
                    End If
                End If
            Else
                If asRs1("PRateWExcise").Value > 0 Then
                    asPurRate = asRs1("PRateWExcise").Value
                Else
                    asPurRate = asRs1("purchaserate").Value + IIf(IsDBNull(asRs1("excise").Value), 0, asRs1("excise").Value)
                End If
            End If

            asRs1.Close()
            ' A rate kind matching none of the four names leaves asBaseValue at 0, so the computed
            ' rate is 0.
            If asSalRateSale = "PURCHASERATE" Then
                asBaseValue = asPurRate
            ElseIf asSalRateSale = "PURCHASENET" Then
                asBaseValue = asNetRate
            ElseIf asSalRateSale = "MRP" Then
                asBaseValue = Val(.Text43.Text)
            ElseIf asSalRateSale = "SALERATE" Then
                asBaseValue = asSaleRa
            End If
            ' Example: a base of 200 and a percentage of 5 give 210 with "+" and 190 with any
            ' other sign.
            If asSalRateTypeString = "+" Then
                asBillDis = asBaseValue + (asBaseValue * asSalRateTypePer / 100)
            Else
                asBillDis = asBaseValue - (asBaseValue * asSalRateTypePer / 100)
            End If

            ' Text47 is overwritten only when the plan has a tax plan. Otherwise the tax plan
            ' already on the form is passed on.
            If asPlanCd.Trim <> "" Then .Text47.Text = asPlanCd
            .Text8.Text = DecimalUpto24Num(asBillDis)
            ' Text8 is passed with its computed rate, the tax plan and the MRP from Text43, so
            ' that call can restate the rate.
            Call asSaleRateInclusinveWhileSalePlan(.Text8, .Text47.Text, Val(.Text8.Text), Val(.Text43.Text))
        End With
    End Sub

    Public Function asSetPackPolDari(ByRef asFrm As Object, ByRef vl As String)
        On Error Resume Next
        Dim Tval() As String
        If vl = "" Then
            asFrm.txtCommon(0).Text = ""
            asFrm.txtCommon(1).Text = ""
        Else
            ' Only the first two colon-separated parts are used. For a value with no colon,
            ' Tval(1) raises an error that is resumed, so txtCommon(1) keeps its old text.
            Tval = Split(vl, ":")
            asFrm.txtCommon(0).Text = Tval(0)
            asFrm.txtCommon(1).Text = Tval(1)
        End If

        Erase Tval
    End Function

    Public Sub asLockPACK_Reg(ByRef asFrm)
        Dim asX As Object

        On Error Resume Next
        If asX = 1 Then
        End If
        asX = Nothing
    End Sub

    Public Sub Pack_PackControlClear(ByRef pmsFrmPackForm)
        On Error Resume Next
        With pmsFrmPackForm
            ' Date boxes are reset to the empty slash pattern instead of "", so they keep the
            ' dd/mm/yyyy layout.
            .txtRMDate.Text = "  /  /    "
            ' The mask is removed while the text is blanked and then set back, so the time box
            ' ends empty with its "##:## ??" mask in place.
            .txtRMTime.mask = ""
            .txtRMTime.Text = ""
            .txtRMTime.mask = "##:## ??"

            .Text29.Text = ""
            .Text26.Text = ""

            .Text30.Text = "  /  /    "
            .Text25.Text = ""

            .txtChallanNo.Text = ""
            .txtChallanDate.Text = "  /  /    "

            .txtBank.Text = ""

            .txtOrderNo.Text = ""
            .txtOrderDate.Text = "  /  /    "
            .txtOrderBy.Text = ""

            .txtCaseIntact.Text = ""
            .txtLoose.Text = ""
            .txtRDPermit.Text = ""

            .txtPrivateMark.Text = ""

            .txtPlaceOfSupply.Text = ""
            .txtAddressOfSupply.Text = ""
            .txtSupplyState.Text = ""
            .txtSupplyStateCode.Text = ""

            .txtPlaceOfDeliveryDiff.Text = ""
            .txtDeliveryAddress.Text = ""
            .txtDeliveryState.Text = ""
            .txtDeliveryStateCode.Text = ""
            .txtDstring1.Text = ""
            .txtDstring2.Text = ""
        End With
    End Sub

End Module
