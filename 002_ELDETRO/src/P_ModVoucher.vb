' Opens the voucher-entry form and hands it to VoucherLoadJK with today's date already filled in.
' It uses either a new form per call or a single shared form, depending on the multi-window
' setting, and attaches it to an optional MDI parent.
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Runtime.CompilerServices
Imports Microsoft
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System.Data.Common
Imports ICSharpCode.SharpZipLib.Zip
Imports ELDETRO.pmsMarqueeClass

Partial Module P_ModVoucher

    Public pmsessgballVoucher As New pmsEssGbNetAll
    Public jkfrmAdvPaymentVoucher As New frmMoneyDetail
    Public pmsFrmRevChargVhrobjControl As New pmsFrmRevChargeVhrObjJK
    Public Form7 As Object
    Public SK_FrmMulticolSelection As SK_FrmMulticolSelection
    Dim SK_FrmSelection As SK_FrmSelection
    Dim Sk_FrmAdjustBill As Sk_FrmAdjustBill
    Dim Sk_FrmRecycleBin As Sk_FrmRecycleBin
    Dim SK_FrmMultiVchType As SK_FrmMultiVchType
    Dim Preview As Preview
    Dim Sk_FrmReport As Sk_FrmReport
    Public pmsFrmProductServeMaster As PmsproductserveMaster
    Dim Sk_FrmNmaster As Sk_FrmNmaster
    Dim Sk_Frmcreteria As Sk_Frmcreteria
    Private PrintDialog As New PrintDialog
    Private Form11 As New Form11
    Public jkproductname As New TextBox

    Public Sub jkShowVoucherEntry(ByVal G_conx As ADODB.Connection, Optional ByVal Operatorname As String = "", Optional ByVal mdiparent As Object = Nothing, Optional ByVal mno As String = "")
        ' Any failing step, such as a missing control, is skipped silently and execution carries
        ' on to the next line.
        On Error Resume Next
        Dim FrmVch As Object
        Dim vchtotype As String = String.Empty
        Dim FromDate As String = String.Empty
        ' With multiple windows enabled, each call creates a new Form7JK, so the open-form check
        ' is not needed.
        If pms.UseMultiWindow Then
            FrmVch = New Form7JK
            GoTo here

        Else
            FrmVch = Form7JK
            Dim frm As Object
            ' Forms are matched by name; if the shared voucher form is already open, loading stops
            ' here.
            For Each frm In Application.OpenForms()
                If frm.name = FrmVch.Name Then
                    MsgBox("Already Open The Voucher Entry", vbInformation)
                    Exit Sub
                End If
            Next

        End If

here:
        If Not IsNothing(mdiparent) Then
            FrmVch.MdiParent = mdiparent
        End If

        ' Text2 gets today's date as day-first dd/MM/yyyy text.
        FrmVch.Text2.Text = Format(Date.Now, "dd/MM/yyyy")

        ' mno is passed through unchanged and is empty when the caller omits it.
        Call VoucherLoadJK(FrmVch, mno)
        Exit Sub


    End Sub

End Module
