Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports DAO = Microsoft.Office.Interop.Access.Dao

' The closing library's pieces the program calls: bringing a company file's fields up to the start
' file (st_pmsw) and comparing this year's openings with the previous year's closing.
Namespace Global.pmsClosing

    Public Class clsClosingMain

        ''' <summary>
        ''' Adds to the company file (fileName + "." + dbType) every field that a table of the start
        ''' file (folder\st_pmsw.accdb) has and the file's table of the same name lacks. Returns the
        ''' fields added as "table.field"; with showMessage they are also shown.
        ''' </summary>
        Public Function pmsUpdateFields(ByVal fileName As String, ByVal folder As String, ByVal dbType As String, ByVal showMessage As Boolean) As ArrayList
            Dim added As New ArrayList
            Dim startFile As String = folder & "\st_pmsw.accdb"
            If Not IO.File.Exists(startFile) Then Return added
            Dim ws As DAO.Workspace = Global.ELDETRO.Module10.DAODBEngine_definst.Workspaces(0)
            Dim src As DAO.Database = ws.OpenDatabase(startFile, False, False, ";pwd=" & Global.ELDETRO.pms.D_pwd)
            Dim dst As DAO.Database = ws.OpenDatabase(fileName & "." & dbType, False, False, ";pwd=" & Global.ELDETRO.pms.D_pwd)
            Try
                Dim names As New List(Of String)
                For Each t As DAO.TableDef In dst.TableDefs
                    names.Add(t.Name)
                Next
                For Each st As DAO.TableDef In src.TableDefs
                    If st.Name.StartsWith("MSys", StringComparison.OrdinalIgnoreCase) OrElse Not names.Contains(st.Name, StringComparer.OrdinalIgnoreCase) Then Continue For
                    Dim dt As DAO.TableDef = dst.TableDefs(st.Name)
                    If dt.Connect <> "" Then Continue For
                    Dim have As New List(Of String)
                    For Each f As DAO.Field In dt.Fields
                        have.Add(f.Name)
                    Next
                    For Each f As DAO.Field In st.Fields
                        If have.Contains(f.Name, StringComparer.OrdinalIgnoreCase) Then Continue For
                        dt.Fields.Append(dt.CreateField(f.Name, f.Type, f.Size))
                        added.Add(st.Name & "." & f.Name)
                    Next
                Next
            Finally
                dst.Close()
                src.Close()
            End Try
            If showMessage AndAlso added.Count > 0 Then MsgBox("Fields Added:" & vbCrLf & String.Join(vbCrLf, added.ToArray()), MsgBoxStyle.Information)
            Return added
        End Function

        ''' <summary>
        ''' Shows where this year's openings differ from the previous year's (company.OldDataFile)
        ''' closing: from the product master the stock (product stock opening against last year's
        ''' stock), otherwise the party balances (opening Dr - Cr against last year's debit - credit).
        ''' </summary>
        Public Sub pmsOpenCompare(ByVal fileName As String, ByVal file2 As String, ByVal operatorName As String, ByVal owner As Object)
            Dim conStr As String = Global.ELDETRO.pms.ADOStrcnn
            Dim oldFile As String = Convert.ToString(Query(conStr, "select OldDataFile from company").Rows(0)(0))
            Dim oldPath As String = Global.ELDETRO.Module1.WArea & oldFile
            oldPath &= If(IO.File.Exists(oldPath & ".accdb"), ".accdb", ".mdb")
            Dim oldCon As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & oldPath & ";Persist Security Info=False;Jet OLEDB:Database Password=" & Global.ELDETRO.pms.D_pwd
            Dim forProducts As Boolean = TypeOf owner Is Global.ELDETRO.Form4
            Dim names As DataTable, cur As DataTable, last As DataTable
            If forProducts Then
                names = Query(conStr, "select pno1, pname from product")
                cur = Query(conStr, "select pno1, sum(quantity) from prodstockopening group by pno1")
                last = Query(oldCon, "select pno1, sum(quantity) from stock group by pno1")
            Else
                names = Query(conStr, "select pcode, pname from party")
                cur = Query(conStr, "select pcode, dropening - cropening from party")
                last = Query(oldCon, "select pcode, debit - credit from party")
            End If
            Dim result As New DataTable
            result.Columns.Add(If(forProducts, "Product", "Party"))
            result.Columns.Add("Last Year Closing", GetType(Double))
            result.Columns.Add("Opening", GetType(Double))
            result.Columns.Add("Difference", GetType(Double))
            For Each n As DataRow In names.Rows
                Dim a As Double = Sum(last, n(0)), b As Double = Sum(cur, n(0))
                If Math.Round(a - b, 2) <> 0 Then result.Rows.Add(n(1), a, b, a - b)
            Next
            Dim frm As New FrmOpeningCompare
            frm.Text = If(forProducts, "Stock Opening Compare", "Party Opening Compare") & " - " & oldFile
            frm.DG.DataSource = result
            frm.ShowDialog(TryCast(owner, Form))
        End Sub

        Private Shared Function Sum(ByVal t As DataTable, ByVal key As Object) As Double
            Dim s As Double = 0
            For Each r As DataRow In t.Rows
                If Val(Convert.ToString(r(0))) = Val(Convert.ToString(key)) Then s += Val(Convert.ToString(r(1)))
            Next
            Return s
        End Function

        Private Shared Function Query(ByVal conStr As String, ByVal sql As String) As DataTable
            Dim dt As New DataTable
            Using da As New OleDbDataAdapter(sql, conStr)
                da.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Public Class FrmOpeningCompare
        Inherits System.Windows.Forms.Form

        Private components As System.ComponentModel.IContainer
        Friend WithEvents DG As System.Windows.Forms.DataGridView

        Public Sub New()
            InitializeComponent()
        End Sub

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.DG = New System.Windows.Forms.DataGridView
            CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            Me.DG.AllowUserToAddRows = False
            Me.DG.AllowUserToDeleteRows = False
            Me.DG.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            Me.DG.Dock = System.Windows.Forms.DockStyle.Fill
            Me.DG.Name = "DG"
            Me.DG.ReadOnly = True
            Me.ClientSize = New System.Drawing.Size(640, 420)
            Me.Controls.Add(Me.DG)
            Me.Name = "FrmOpeningCompare"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
