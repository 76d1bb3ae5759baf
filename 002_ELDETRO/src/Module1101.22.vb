Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Module Module1101

    ''' <summary>
    ''' Entry type codes of the multi-unit detail (pmsClsMultiUnit_UC), as the transfer-out saves
    ''' read them back (3301 the invoice, 3302 its return part).
    ''' </summary>
    Public Enum PmsTransactionCodes
        TOUT = 3301
        T_OUT_RETURN = 3302
    End Enum

    ''' <summary>
    ''' The InOut argument of dmReadMultiUnit: 1 for the outgoing lines, 2 for the returned ones.
    ''' </summary>
    Public Enum SaleUnitDetailsType
        TransferOut = 1
        SaleReturn = 2
    End Enum

    ''' <summary>
    ''' pms.sectorId values: 5 is the handloom trade, which always keeps multi-unit quantities.
    ''' </summary>
    Public Enum enumSectorCodes
        HandLoom = 5
    End Enum

    ''' <summary>
    ''' useMultiUnit = 1 means the multi-unit breakdown of each line is saved with the entry.
    ''' </summary>
    Public Enum EnumHandleMultiunitRec
        Save = 1
    End Enum

    ''' <summary>
    ''' Loads the transfer-out bill series into cmbSeriesName; the box is shown only when there is
    ''' at least one series of type TOUT.
    ''' </summary>
    Public Sub asCheckBillSeries_TOUT(ByVal asFrm As Form1101)
        On Error Resume Next
        Dim rs As Access.Dao.Recordset = Db.OpenRecordset("select seriesname from billseries where billtype='TOUT' order by seriesname", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        asFrm.cmbSeriesName.Items.Clear()
        Do While Not rs.EOF
            asFrm.cmbSeriesName.Items.Add(rs.Fields("seriesname").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        asFrm.cmbSeriesName.Visible = asFrm.cmbSeriesName.Items.Count > 0
    End Sub

    ''' <summary>
    ''' The rupee-discount box and its captions follow the stoponRsDisinSale setting, as on the
    ''' sale screen.
    ''' </summary>
    Public Sub asLoadRsDiscControls_TOUT(ByVal asFrm As Form1101)
        On Error Resume Next
        Dim onRsDisc As Boolean = (Mytable328.Fields("stoponRsDisinSale").Value = True)
        asFrm.Text53.TabStop = onRsDisc
        asFrm.Text53.Visible = onRsDisc
        asFrm.Label31.Visible = onRsDisc
    End Sub

    ''' <summary>
    ''' Fills the godown list (only the shop godowns when useToutFromShop is set).
    ''' </summary>
    Public Sub asLoadGodown_TOUT(ByVal asFrm As Form1101)
        On Error Resume Next
        Dim rs As Access.Dao.Recordset = Db.OpenRecordset(If(useToutFromShop, "select godownname from godown where shop=true order by godownname", "select godownname from godown order by godownname"), Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        asFrm.Combo16.Items.Clear()
        Do While Not rs.EOF
            asFrm.Combo16.Items.Add(rs.Fields("godownname").Value)
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Shows as many multi-discount boxes as the multidiscount setting asks for (as
    ''' pmsUseLevelOfMultiDiscount_quotation): 0 none, 2 (or -1) two of each group of four, 3
    ''' three, 4 all.
    ''' </summary>
    Public Sub dmUseLevelOfMultiDiscount_TOUT(ByVal asFrm As Form1101)
        On Error Resume Next
        Dim levId As Integer = Val(GetParameterDataTable("multidiscount", False, 0))
        Dim shown As Integer = If(levId = -1, 2, levId)
        For dino As Integer = 0 To 7
            asFrm.txtDiscCommon(dino).Visible = (dino Mod 4) < shown
        Next
        If levId = 0 Then asFrm.pnlMultiDisc.Visible = False
    End Sub
End Module
