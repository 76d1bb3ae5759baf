Option Strict Off
Option Explicit On

Imports System.Collections.Generic

''' <summary>
''' The e-invoice IRN generation request (schema version 1.1) that clsPmsToTallyExport fills and
''' serialises with JsonConvert. Property names are the schema's JSON names.
''' </summary>
Public Class ReqPlGenIRN
    Public Property Version As String
    Public Property TranDtls As TranDetails
    Public Property DocDtls As DocSetails
    Public Property SellerDtls As SellerDetails
    Public Property BuyerDtls As BuyerDetails
    Public Property ItemList As List(Of ItmList)
    Public Property ValDtls As ValDetails

    Public Class TranDetails
        Public Property TaxSch As String
        Public Property SupTyp As String
        Public Property RegRev As String
        Public Property IgstOnIntra As String
    End Class

    Public Class DocSetails
        Public Property Typ As String
        Public Property No As String
        Public Property Dt As String
    End Class

    Public Class SellerDetails
        Public Property Gstin As String
        Public Property LglNm As String
        Public Property Addr1 As String
        Public Property Addr2 As String
        Public Property Loc As String
        Public Property Pin As Integer
        Public Property Stcd As String
        Public Property Ph As String
        Public Property Em As String
    End Class

    Public Class BuyerDetails
        Public Property Gstin As String
        Public Property LglNm As String
        Public Property TrdNm As String
        Public Property Pos As String
        Public Property Addr1 As String
        Public Property Addr2 As String
        Public Property Loc As String
        Public Property Pin As Integer
        Public Property Stcd As String
        Public Property Ph As String
        Public Property Em As String
    End Class

    Public Class ItmList
        Public Property SlNo As String
        Public Property PrdDesc As String
        Public Property IsServc As String
        Public Property HsnCd As String
        Public Property BchDtls As BatchDetails
        Public Property Qty As Double
        Public Property Unit As String
        Public Property UnitPrice As Double
        Public Property TotAmt As Double
        Public Property Discount As Double
        Public Property AssAmt As Double
        Public Property GstRt As Double
        Public Property IgstAmt As Double
        Public Property CgstAmt As Double
        Public Property SgstAmt As Double
        Public Property CesRt As Double
        Public Property CesAmt As Double
        Public Property CesNonAdvlAmt As Double
        Public Property StateCesRt As Double
        Public Property StateCesAmt As Double
        Public Property StateCesNonAdvlAmt As Double
        Public Property OthChrg As Double
        Public Property TotItemVal As Double
        ''' <summary>Item attributes; the program sends none (null).</summary>
        Public Property AttribDtls As Object
    End Class

    Public Class ValDetails
        Public Property AssVal As Double
        Public Property CgstVal As Double
        Public Property SgstVal As Double
        Public Property IgstVal As Double
        Public Property CesVal As Double
        Public Property StCesVal As Double
        Public Property Discount As Double
        Public Property OthChrg As Double
        Public Property RndOffAmt As Double
        Public Property TotInvVal As Double
    End Class
End Class

''' <summary>
''' Batch of an e-invoice item: name, expiry date and warranty date.
''' </summary>
Public Class BatchDetails
    Public Property Nm As String
    Public Property ExpDt As String
    Public Property WrDt As String
End Class
