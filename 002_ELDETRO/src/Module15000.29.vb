' Sets up a product grid for labour details on a form, but only when labour details are turned on.
' It resets the grid to a header row and one blank row, names eleven columns, hides four of them
' and aligns text and number columns differently.
Imports pmsMarqueeVB.modMarquee
Imports System.ServiceProcess
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Security.Cryptography
Imports PmsFssaiMapping.pmsFssaiProductMapping
Imports PmsUserRightsVb.pmsUserRightsDb
Imports MANTRA
Imports MANTRA.MFS100
Imports pmsClosing.B2bUploadMainForm
Imports PmsPartyModificationNet4.PartyModification
Imports ZXing
Imports System.Web

Partial Module Module15000
    ''' <summary>
    ''' frm has no type, so every grid call is late-bound and the form must have MSHFlexGrid1; On
    ''' Error Resume Next silently skips any call that fails.
    ''' </summary>
    Public Sub dmAddProductListInDocInfoGridStructure(frm)
        On Error Resume Next
        If pms.useLabourDetail = False Then Exit Sub
        frm.MSHFlexGrid1.set_Cols(11)
        ' Two rows with one fixed leaves a single empty data row and drops any existing rows.
        frm.MSHFlexGrid1.Rows = 2
        frm.MSHFlexGrid1.FixedRows = 1
        frm.MSHFlexGrid1.set_TextMatrix(0, 0, "TYPE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 1, "SNO")
        frm.MSHFlexGrid1.set_TextMatrix(0, 2, "PRODUCT NAME")
        frm.MSHFlexGrid1.set_TextMatrix(0, 3, "BATCH NO")
        frm.MSHFlexGrid1.set_TextMatrix(0, 4, "QTY")
        frm.MSHFlexGrid1.set_TextMatrix(0, 5, "UNLOADING RATE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 6, "To PAY")
        frm.MSHFlexGrid1.set_TextMatrix(0, 7, "LABOUR NAME")
        frm.MSHFlexGrid1.set_TextMatrix(0, 8, "LOADING TYPE")
        frm.MSHFlexGrid1.set_TextMatrix(0, 9, "PROD POS")
        frm.MSHFlexGrid1.set_TextMatrix(0, 10, "PNO1")
        ' A width of zero hides TYPE, SNO, PROD POS and PNO1, but their cells can still be read.
        frm.MSHFlexGrid1.set_ColWidth(0, "0")
        frm.MSHFlexGrid1.set_ColWidth(1, "0")
        frm.MSHFlexGrid1.set_ColWidth(2, "2300")
        frm.MSHFlexGrid1.set_ColWidth(3, "1200")
        frm.MSHFlexGrid1.set_ColWidth(4, "750")
        frm.MSHFlexGrid1.set_ColWidth(5, "1500")
        frm.MSHFlexGrid1.set_ColWidth(6, "1000")
        frm.MSHFlexGrid1.set_ColWidth(7, "2000")
        frm.MSHFlexGrid1.set_ColWidth(8, "1400")
        frm.MSHFlexGrid1.set_ColWidth(9, "0")
        frm.MSHFlexGrid1.set_ColWidth(10, "0")
        ' Alignment 1 is left-centre for text columns, and 7 below is right-centre for the QTY,
        ' rate and pay columns.
        frm.MSHFlexGrid1.set_ColAlignment(0, 1)
        frm.MSHFlexGrid1.set_ColAlignment(2, 1)
        frm.MSHFlexGrid1.set_ColAlignment(3, 1)
        frm.MSHFlexGrid1.set_ColAlignment(7, 1)
        frm.MSHFlexGrid1.set_ColAlignment(8, 1)

        frm.MSHFlexGrid1.set_ColAlignment(4, 7)
        frm.MSHFlexGrid1.set_ColAlignment(5, 7)
        frm.MSHFlexGrid1.set_ColAlignment(6, 7)
    End Sub
End Module
