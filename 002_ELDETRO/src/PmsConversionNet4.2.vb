Option Strict Off
Option Explicit On

Imports System.Data.OleDb

' Main's master screens. Each opens the plain list screen (FrmMasterList) on the master's table:
' company-file masters through the connection the caller passes (G_Con), manufacturing masters
' through PmsConMfg, the composition masters through the side file pmsur (ADOStrcnn4).
Namespace Global.PmsConversionNet4

    Partial Public Class Main

        Friend Shared ReadOnly Property FullScreen As Boolean
            Get
                Return _fullScreen
            End Get
        End Property

        ''' <summary>The company file's connection string: the handed-over connection's, else pms.ADOStrcnn.</summary>
        Friend Shared Function CompanyConStr() As String
            If _con IsNot Nothing AndAlso _con.ConnectionString <> "" Then Return _con.ConnectionString
            If _adoStrcnn <> "" Then Return _adoStrcnn
            Return Global.ELDETRO.pms.ADOStrcnn
        End Function

        Private Shared Function ConOf(ByVal con As ADODB.Connection) As String
            If con IsNot Nothing AndAlso con.ConnectionString <> "" Then Return con.ConnectionString
            Return CompanyConStr()
        End Function

        Private Shared Function MfgConStr() As String
            Return If(_conMfg <> "", _conMfg, Global.ELDETRO.Module10.PmsConMfg)
        End Function

        ''' <summary>Shows the screen as a child of an MDI window, else over the given window.</summary>
        Private Shared Sub ShowOver(ByVal frm As Form, ByVal owner As Object)
            Dim parent As Form = TryCast(owner, Form)
            If parent IsNot Nothing AndAlso parent.IsMdiContainer Then
                frm.MdiParent = parent
                frm.Show()
            ElseIf parent IsNot Nothing Then
                frm.Show(parent)
            Else
                frm.Show()
            End If
            frm.BringToFront()
        End Sub

        Private Shared Sub OpenList(ByVal owner As Object, ByVal conStr As String, ByVal table As String, ByVal caption As String,
                                ByVal cols() As String, ByVal heads() As String)
            ShowOver(New FrmMasterList(conStr, table, caption, cols, heads), owner)
        End Sub

        ' --- company-file masters ---

        Public Sub pmsShowGodownMaster(ByVal con As ADODB.Connection, Optional ByVal owner As Object = Nothing)
            _con = con
            ShowOver(New pmsgodownmaster, owner)
        End Sub

        Public Sub pmsShowGodownStructureMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "godownstructure", "Godown Structure", {"Sno", "Sname", "GodownNo"}, {"No.", "Rack / Shelf", "Godown No."})
        End Sub

        Public Sub pmsShowUnitMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            _con = con
            ShowOver(New PmsUnitMaster, owner)
        End Sub

        Public Sub pmsShowVehicleMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "VehicleMaster", "Vehicle Master", {"Sno", "Sname"}, {"No.", "Vehicle"})
        End Sub

        Public Sub pmsShowFactoryMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "factorymaster", "Factory Master", {"sno", "Sname"}, {"No.", "Factory"})
        End Sub

        Public Sub pmsShowpmsFrmProdLevel1Master(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "prodlevel1", "Product Category Level 1", {"Sno", "Sname"}, {"No.", "Level 1"})
        End Sub

        Public Sub pmsShowpmsFrmProdLevel2Master(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "prodlevel2", "Product Category Level 2", {"Sno", "Sname", "LEVEL1NO"}, {"No.", "Level 2", "Level 1 No."})
        End Sub

        Public Sub ShowProdLevel3(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "prodlevel3", "Product Category Level 3", {"Sno", "Sname", "LEVEL2NO"}, {"No.", "Level 3", "Level 2 No."})
        End Sub

        Public Sub ShowProdLevel4(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "prodlevel4", "Product Category Level 4", {"Sno", "Sname", "LEVEL3NO"}, {"No.", "Level 4", "Level 3 No."})
        End Sub

        Public Sub pmsShowpmsFrmlaceEntryMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "placemaster", "Place Master", {"Sno", "Sname"}, {"No.", "Place"})
        End Sub

        Public Sub pmsShowpmsFrmSaletype(ByVal con As ADODB.Connection, ByVal owner As Object)
            _con = con
            ShowOver(New FrmSaletype, owner)
        End Sub

        Public Sub pmsShowpmsFrmTargetEntryMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "target", "Target Entry", {"targetno", "msrno", "targetmonth"}, {"Target No.", "MSR No.", "Month"})
        End Sub

        Public Sub pmsShowFrmTargetPlan(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "targetplan", "Target Plan", {"Sno", "Sname", "Amount"}, {"No.", "Plan", "Amount"})
        End Sub

        Public Sub pmsShowpmsFrmProductMSRRate(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "productmsrrate", "Product MSR Rate", {"Sno", "pno1", "msrno", "Rate"}, {"No.", "Product No.", "MSR No.", "Rate"})
        End Sub

        Public Sub pmsShowpmsFrmProductDetailMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "productdetaildescription", "Product Detail", {"Sno", "pno1", "ShortDescription", "Description"}, {"No.", "Product No.", "Short Description", "Description"})
        End Sub

        Public Sub ShowMoneyReceiptIssue(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "mreceiptissue", "Issue Of Printed Money Receipt",
                 {"Issueno", "Issuedate", "Seriesname", "Fromno", "Tono", "Pcode", "MRCancelNo"},
                 {"Issue No.", "Date", "Series", "From No.", "To No.", "Party Code", "Cancelled No."})
        End Sub

        Public Sub pmsShowpmsFrmMuliLedgerMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "mledger", "Account Master Ledger", {"sno", "Pcode"}, {"No.", "Party Code"})
        End Sub

        Public Sub pmsShowFrmChequeRevieveFromBank(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "chequereceive", "Cheque Received From Bank", {"Sno", "ChequeNo", "ChequeDate", "BankName", "Pcode", "Amount"},
                 {"No.", "Cheque No.", "Date", "Bank", "Party Code", "Amount"})
        End Sub

        Public Sub pmsShowFrmchequeIssuedetail(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "chequeissue", "Cheque Issue Detail", {"Sno", "ChequeNo", "ChequeDate", "BankName", "Pcode", "Amount"},
                 {"No.", "Cheque No.", "Date", "Bank", "Party Code", "Amount"})
        End Sub

        Public Sub pmsShowpmsFrmBankInterestrateMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "bankinterestrate", "Bank Interest Rate", {"Sno", "Pcode", "FromDate", "Rate"}, {"No.", "Bank Code", "From", "Rate %"})
        End Sub

        Public Sub pmsShowpmsFrmBankReconcilationMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "clear", "Bank Reconciliation", {"sno", "pcode", "fromdate", "todate", "sdate"}, {"No.", "Bank Code", "From", "To", "Date"})
        End Sub

        Public Sub pmsShowpmsFrmBankcopyMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "letter", "Letter To Bank", {"letterno", "lettername", "letterbody"}, {"No.", "Letter", "Text"})
        End Sub

        Public Sub EComProductMasterShow(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "ecommercecolour", "Colour Suitable For Description", {"Sno", "Sname"}, {"No.", "Colour"})
        End Sub

        Public Sub EComProductEntryShow(ByVal con As ADODB.Connection, ByVal owner As Object)
            _con = con
            ShowOver(New ECommerceProduct, owner)
        End Sub

        ' --- composition masters ---

        Public Sub pmsShowCompositonMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            _con = con
            ShowOver(New pmscompositionmaster, owner)
        End Sub

        Public Sub pmsShowFrmCompIndication(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "compindication", "Indication", {"Sno", "Sname"}, {"No.", "Indication"})
        End Sub

        Public Sub pmsShowFrmDiagnosisMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "CompDiagnosis", "Diagnosis", {"Sno", "Diagnosisname"}, {"No.", "Diagnosis"})
        End Sub

        Public Sub pmsShowFrmCompDrugGroup(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "CompDrugGroup", "Drug Group", {"Sno", "Druggroup", "Diagnosis"}, {"No.", "Drug Group", "Diagnosis"})
        End Sub

        Public Sub pmsShowFrmCompContraInd(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "CompContraInd", "Contra Indication", {"Sno", "Sname"}, {"No.", "Contra Indication"})
        End Sub

        Public Sub pmsShowFrmCompSideEffect(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "CompSideeffect", "Side Effect", {"Sno", "Sname"}, {"No.", "Side Effect"})
        End Sub

        Public Sub pmsShowFrmCompDosage(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "Compdosage", "Dosage", {"Sno", "Sname"}, {"No.", "Dosage"})
        End Sub

        Public Sub pmsShowFrmCompChemical(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, Global.ELDETRO.pms.ADOStrcnn4, "CompChemical", "Chemical", {"Sno", "Chemicalname", "Druggroup"}, {"No.", "Chemical", "Drug Group"})
        End Sub

        ' --- production / manufacturing ---

        ''' <summary>The production / conversion entry: the program's own processing screen.</summary>
        Public Sub showProductionForm(ByVal owner As Object)
            ShowOver(New Global.ELDETRO.Sk_frmProcess, owner)
        End Sub

        Public Sub ShowProdGroupType(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "prodgrouptype", "Product Group Categorisation", {"Groupname", "Type"}, {"Group", "Type"})
        End Sub

        Public Sub pmsShowfrmProdChargeMaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "prodcharge", "Production Charge Master", {"Sno", "Sname"}, {"No.", "Charge"})
        End Sub

        Public Sub pmsShowfrmProdSectionmaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "prodsection", "Production Section Master", {"ProdSno", "ProdSname"}, {"No.", "Section"})
        End Sub

        ''' <summary>The departments are the production sections (as the department list report reads them).</summary>
        Public Sub pmsShowpmsFrmkfrmdept(ByVal con As ADODB.Connection, ByVal owner As Object)
            pmsShowfrmProdSectionmaster(con, owner)
        End Sub

        ''' <summary>The release orders (company file [release]).</summary>
        Public Sub SK_FrmRorder(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, ConOf(con), "release", "Release Order", {"invno", "invdate", "remarks", "remarks2", "gross"}, {"No.", "Date", "Remarks", "Remarks 2", "Gross"})
        End Sub

        Public Sub pmsShowFrmBMRProcedure(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "bmrprocedure", "BMR Procedure", {"Sno", "Sname"}, {"No.", "Procedure"})
        End Sub

        Public Sub pmsShowFRMFrmProdStart(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "prodstart", "Production Start",
                 {"Sno", "ProtocolName", "Sdate", "Batchno", "BatchSize", "BMRNo", "Mfgdate", "Expdate", "CommDate", "CompleteDate"},
                 {"No.", "Protocol", "Start Date", "Batch No.", "Batch Size", "BMR No.", "Mfg. Date", "Exp. Date", "Comm. Date", "Completed"})
        End Sub

        Public Sub FrmMfgStock(ByVal con As ADODB.Connection, ByVal owner As Object)
            OpenList(owner, MfgConStr, "mfgstockdetail", "Manufacturing Stock", {"Sno", "Date", "Protocol", "Type", "Qty", "ConvQty"},
                 {"No.", "Date", "Protocol", "Type", "Qty", "Conv. Qty"})
        End Sub

        ' The other manufacturing masters; their tables are not named anywhere in the program, so each
        ' is a list of number and name on a table named after the screen.
        Private Shared Sub MfgList(ByVal owner As Object, ByVal table As String, ByVal caption As String)
            OpenList(owner, MfgConStr, table, caption, {"Sno", "Sname"}, {"No.", caption})
        End Sub

        Public Sub pmsShowfrmEqmaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "eqmaster", "Equipment")
        End Sub
        Public Sub SK_frmEqIssue(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "eqissue", "Equipment Issue")
        End Sub
        Public Sub pmsShowFrmBMREqdetail(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "bmreqdetail", "BMR Equipment")
        End Sub
        Public Sub pmsShowFrmBMRMFGRecord(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "bmrmfgrecord", "BMR Manufacturing Record")
        End Sub
        Public Sub pmsShowFrmProdStartBMRdetail(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "prodstartbmrdetail", "Production BMR Detail")
        End Sub
        Public Sub FrmProtocolBMRdetail(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "protocolbmrdetail", "Protocol BMR Detail")
        End Sub
        Public Sub pmsShowFrmISlip(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "islip", "Intimation Slip")
        End Sub
        Public Sub pmsShowFrmISlipProdGroup(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "islipprodgroup", "Intimation Slip Product Group")
        End Sub
        Public Sub pmsShowsFrmSK_frmISlipType(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "isliptype", "Intimation Slip Type")
        End Sub
        Public Sub pmsShowpmsSKFrmRqTable(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rqtable", "Requisition")
        End Sub
        Public Sub pmsShowpmspmskfrmSK_frmRqTableType(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rqtabletype", "Requisition Type")
        End Sub
        Public Sub pmsShowsSK_FrmRqReturn(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rqreturn", "Requisition Return")
        End Sub
        Public Sub pmsShowfrmRqReturnType(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rqreturntype", "Requisition Return Type")
        End Sub
        Public Sub pmsShowfrmRorderType(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rordertype", "Release Order Type")
        End Sub
        Public Sub pmsShowpmskfrmfreqmaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "freqmaster", "Frequency")
        End Sub
        Public Sub pmsShowpmskfrmProdAnalysismaster(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "prodanalysismaster", "Product Analysis")
        End Sub
        Public Sub pmsShowpmsSkFrmPackProdAnalysis(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "packprodanalysis", "Packing Product Analysis")
        End Sub
        Public Sub pmsShowpmsSkFrmRawProdAnalysis(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "rawprodanalysis", "Raw Product Analysis")
        End Sub
        Public Sub FrmFinProdAnalysis(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "finprodanalysis", "Finished Product Analysis")
        End Sub
        Public Sub pmsShowpmsSkFrmWaterProdAnalysis(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "waterprodanalysis", "Water Analysis")
        End Sub
        Public Sub pmsShowpmskfrmwateranalysis(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "wateranalysis", "Water Analysis Master")
        End Sub
        Public Sub kfrmdailymgfwater(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "dailymfgwater", "Daily Manufacturing Water")
        End Sub
        Public Sub pmsShowFrmkfrmwasting(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "wasting", "Wastage")
        End Sub
        Public Sub pmsShowFrmmdailyconsuption(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "dailyconsumption", "Daily Consumption")
        End Sub
        Public Sub pmsShowpmskfrmplanning(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "planning", "Production Planning")
        End Sub
        Public Sub ProdComposition(ByVal con As ADODB.Connection, ByVal owner As Object)
            MfgList(owner, "prodcomposition", "Product Composition")
        End Sub

    End Class

    ' The plain list screen, and the named masters the product, sale and voucher screens create directly.

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class FrmMasterList
        Inherits System.Windows.Forms.Form

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer
        Friend WithEvents DG As System.Windows.Forms.DataGridView
        Friend WithEvents cmdSave As System.Windows.Forms.Button
        Friend WithEvents cmdClose As System.Windows.Forms.Button
        Friend WithEvents Panel1 As System.Windows.Forms.Panel

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.DG = New System.Windows.Forms.DataGridView
            Me.Panel1 = New System.Windows.Forms.Panel
            Me.cmdSave = New System.Windows.Forms.Button
            Me.cmdClose = New System.Windows.Forms.Button
            CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel1.SuspendLayout()
            Me.SuspendLayout()
            '
            'DG
            '
            Me.DG.Dock = System.Windows.Forms.DockStyle.Fill
            Me.DG.Name = "DG"
            Me.DG.TabIndex = 0
            Me.DG.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            '
            'Panel1
            '
            Me.Panel1.Controls.Add(Me.cmdSave)
            Me.Panel1.Controls.Add(Me.cmdClose)
            Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.Panel1.Name = "Panel1"
            Me.Panel1.Size = New System.Drawing.Size(560, 40)
            '
            'cmdSave
            '
            Me.cmdSave.BackColor = System.Drawing.Color.Lime
            Me.cmdSave.Location = New System.Drawing.Point(360, 6)
            Me.cmdSave.Name = "cmdSave"
            Me.cmdSave.Size = New System.Drawing.Size(90, 28)
            Me.cmdSave.TabIndex = 1
            Me.cmdSave.Text = "&Save"
            Me.cmdSave.UseVisualStyleBackColor = False
            '
            'cmdClose
            '
            Me.cmdClose.BackColor = System.Drawing.Color.Lime
            Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.cmdClose.Location = New System.Drawing.Point(460, 6)
            Me.cmdClose.Name = "cmdClose"
            Me.cmdClose.Size = New System.Drawing.Size(90, 28)
            Me.cmdClose.TabIndex = 2
            Me.cmdClose.Text = "&Close"
            Me.cmdClose.UseVisualStyleBackColor = False
            '
            'FrmMasterList
            '
            Me.CancelButton = Me.cmdClose
            Me.ClientSize = New System.Drawing.Size(560, 420)
            Me.Controls.Add(Me.DG)
            Me.Controls.Add(Me.Panel1)
            Me.KeyPreview = True
            Me.Name = "FrmMasterList"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
            Me.Panel1.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

    End Class

    Partial Public Class FrmMasterList

        Private ReadOnly _conStr As String
        Private ReadOnly _table As String
        Private ReadOnly _cols() As String
        Private ReadOnly _heads() As String
        Private ReadOnly _canAddDelete As Boolean
        ''' <summary>Rows shown and added are those with this column equal to FilterValue.</summary>
        Protected Friend FilterColumn As String = ""
        Protected Friend FilterValue As Object
        Private _dt As DataTable

        Public Sub New(ByVal conStr As String, ByVal table As String, ByVal caption As String, ByVal cols() As String, ByVal heads() As String,
                       Optional ByVal canAddDelete As Boolean = True)
            InitializeComponent()
            _conStr = conStr
            _table = table
            _cols = cols
            _heads = heads
            _canAddDelete = canAddDelete
            Me.Text = caption
            If Main.FullScreen Then Me.WindowState = FormWindowState.Maximized
        End Sub

        Private Function Q(ByVal name As String) As String
            Return "[" & name & "]"
        End Function

        Private Sub FrmMasterList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Try
                LoadRows()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        Private Sub LoadRows()
            Dim sql As String = "select " & String.Join(", ", _cols.Select(Function(c) Q(c))) & " from " & Q(_table)
            _dt = New DataTable
            Using cn As New OleDbConnection(_conStr)
                Using cmd As New OleDbCommand(sql, cn)
                    If FilterColumn <> "" Then
                        cmd.CommandText &= " where " & Q(FilterColumn) & " = ?"
                        cmd.Parameters.AddWithValue("?", FilterValue)
                    End If
                    cmd.CommandText &= " order by " & Q(_cols(1))
                    Using da As New OleDbDataAdapter(cmd)
                        da.Fill(_dt)
                    End Using
                End Using
            End Using
            DG.DataSource = _dt
            DG.AllowUserToAddRows = _canAddDelete
            DG.AllowUserToDeleteRows = _canAddDelete
            For i As Integer = 0 To _cols.Length - 1
                DG.Columns(i).HeaderText = _heads(i)
            Next
            ' Where rows are only edited (not added), their codes stay as they are.
            DG.Columns(0).ReadOnly = Not _canAddDelete
        End Sub

        Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
            Try
                DG.EndEdit()
                ' The row being typed in is still open on its binding (Mono's grid does not close it when Save is clicked).
                Me.BindingContext(_dt).EndCurrentEdit()
                SaveRows()
                LoadRows()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        Private Sub SaveRows()
            Dim key As String = _cols(0)
            Dim nextNo As Double = 0
            For Each r As DataRow In _dt.Rows
                If r.RowState <> DataRowState.Deleted Then nextNo = Math.Max(nextNo, Val(Convert.ToString(r(key))))
            Next
            Using cn As New OleDbConnection(_conStr)
                cn.Open()
                For Each r As DataRow In _dt.Rows
                    Dim cmd As New OleDbCommand("", cn)
                    Select Case r.RowState
                        Case DataRowState.Added
                            ' The grid's empty new row (closed on its binding by Save) is no record.
                            If _cols.All(Function(c) Convert.ToString(r(c)).Trim = "") Then Continue For
                            ' A new row left without a code gets the next one.
                            If Convert.ToString(r(key)).Trim = "" Then nextNo += 1 : r(key) = nextNo
                            If FilterColumn <> "" AndAlso Not _cols.Contains(FilterColumn, StringComparer.OrdinalIgnoreCase) Then
                                cmd.CommandText = "insert into " & Q(_table) & " (" & String.Join(", ", _cols.Select(Function(c) Q(c))) & ", " & Q(FilterColumn) &
                                                  ") values (" & String.Join(", ", _cols.Select(Function(c) "?")) & ", ?)"
                            Else
                                cmd.CommandText = "insert into " & Q(_table) & " (" & String.Join(", ", _cols.Select(Function(c) Q(c))) &
                                                  ") values (" & String.Join(", ", _cols.Select(Function(c) "?")) & ")"
                            End If
                            For Each c As String In _cols
                                cmd.Parameters.AddWithValue("?", r(c))
                            Next
                            If cmd.Parameters.Count > _cols.Length Then cmd.Parameters.AddWithValue("?", FilterValue)
                        Case DataRowState.Modified
                            cmd.CommandText = "update " & Q(_table) & " set " & String.Join(", ", _cols.Select(Function(c) Q(c) & " = ?")) &
                                              " where " & Q(key) & " = ?"
                            For Each c As String In _cols
                                cmd.Parameters.AddWithValue("?", r(c))
                            Next
                            cmd.Parameters.AddWithValue("?", r(key, DataRowVersion.Original))
                        Case DataRowState.Deleted
                            cmd.CommandText = "delete from " & Q(_table) & " where " & Q(key) & " = ?"
                            cmd.Parameters.AddWithValue("?", r(key, DataRowVersion.Original))
                        Case Else
                            Continue For
                    End Select
                    cmd.ExecuteNonQuery()
                Next
            End Using
            _dt.AcceptChanges()
        End Sub

        Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
            Me.Close()
        End Sub

    End Class

    ''' <summary>The godown master (godown: number, name, shop).</summary>
    Public Class pmsgodownmaster
        Inherits FrmMasterList
        Public Sub New()
            MyBase.New(Main.CompanyConStr, "godown", "Godown Master", {"GodownNo", "godownname", "shop"}, {"No.", "Godown Name", "Shop"})
        End Sub
    End Class

    ''' <summary>The product unit master (unit: number, name).</summary>
    Public Class PmsUnitMaster
        Inherits FrmMasterList
        Public Sub New()
            MyBase.New(Main.CompanyConStr, "unit", "Unit Master", {"unitno", "unitname"}, {"No.", "Unit Name"})
        End Sub
    End Class

    ''' <summary>The composition master ([comp]: number, name).</summary>
    Public Class pmscompositionmaster
        Inherits FrmMasterList
        Public Sub New()
            MyBase.New(Main.CompanyConStr, "comp", "Composition Master", {"Compno", "compname"}, {"No.", "Composition"})
        End Sub
    End Class

    ''' <summary>The sale type master (saletype: number, name).</summary>
    Public Class FrmSaletype
        Inherits FrmMasterList
        Public Sub New()
            MyBase.New(Main.CompanyConStr, "saletype", "Sale Type", {"sno", "saletype"}, {"No.", "Sale Type"})
        End Sub
    End Class

    ''' <summary>
    ''' The e-commerce information of products; with prdid filled (the product's code), only that
    ''' product's lines, and new lines are given that code.
    ''' </summary>
    Public Class ECommerceProduct
        Inherits FrmMasterList
        Friend WithEvents prdid As System.Windows.Forms.TextBox
        Public Sub New()
            MyBase.New(Main.CompanyConStr, "ecommerceproduct", "E-Commerce Product Info", {"Sno", "Colour", "Description"}, {"No.", "Colour", "Description"})
            prdid = New System.Windows.Forms.TextBox With {.Name = "prdid", .Dock = DockStyle.Top}
            Me.Controls.Add(prdid)
        End Sub
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If prdid.Text.Trim <> "" Then
                FilterColumn = "prdid"
                FilterValue = prdid.Text.Trim
            End If
            MyBase.OnLoad(e)
        End Sub
    End Class

End Namespace
