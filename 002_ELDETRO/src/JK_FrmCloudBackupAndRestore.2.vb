' Declares part of a Windows form: text box, label and button fields, a window style override that
' adds a drop shadow, and helpers for an Access database and a backup folder. asOpenDB builds an
' ACE OLEDB connection string from the database name and password held in two labels, then opens
' the connection the caller passes in; asCloseDB closes it only when it is open. The backup path
' properties nest a Download folder under an AutoBackup folder beside the executable, and
' FileLooksValid rejects missing or empty files.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Bitmap
Imports System.Data.OleDb
Imports System.IO
Imports Web_ServerClient.Emailer
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net.Mime
Imports Ionic.Zip
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.ServiceProcess

Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    Public WithEvents txtmail_ft As System.Windows.Forms.TextBox
    Public WithEvents Label95 As System.Windows.Forms.Label
    Public WithEvents txtmobile__ft As System.Windows.Forms.TextBox
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents txtlicno_ft As System.Windows.Forms.TextBox
    Public WithEvents btnFreeTrial As System.Windows.Forms.Button
    Public WithEvents Label92 As System.Windows.Forms.Label
    Public WithEvents txtEpwd_ft As System.Windows.Forms.TextBox
    Public WithEvents lbstatus_ft As System.Windows.Forms.Label
    Public WithEvents Label97 As System.Windows.Forms.Label
    Public WithEvents txtrepwd_ft As System.Windows.Forms.TextBox
    Public WithEvents Label98 As System.Windows.Forms.Label
    Public WithEvents LbexoiredStatus As System.Windows.Forms.Label
    Public WithEvents lbinternetCon As System.Windows.Forms.Label
    Public WithEvents Label90 As System.Windows.Forms.Button

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' OR-ing keeps the existing class style bits and only adds the drop-shadow bit.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
    Private Sub btnReject_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub asOpenDB(ByVal asCon As OleDbConnection)
        Dim strConString As String = String.Empty
        Dim dbPath As String = lblMasterFileDB.Text.Trim
        ' A blank label falls back to pms, and .accdb is appended below, so a blank entry opens
        ' WArea\pms.accdb.
        If dbPath = "" Then dbPath = "pms"
        ' Relative names resolve under WArea, while rooted paths are used as given.
        If Not IO.Path.IsPathRooted(dbPath) Then dbPath = IO.Path.Combine(WArea, dbPath)
        strConString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ".accdb;Persist Security Info=False;" &
           "Jet OLEDB:Database Password=" & lblPassword.Text
        asCon.ConnectionString = strConString
        asCon.Open()
        strConString = Nothing
    End Sub
    Private Sub asCloseDB(ByVal asCon As OleDbConnection)
        ' Checking State first makes this do nothing for a connection that is closed or was never
        ' opened.
        If asCon.State = ConnectionState.Open Then asCon.Close()
    End Sub
    Private ReadOnly Property AutoBackupRootPath As String
        Get
            Return IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoBackup")
        End Get
    End Property

    Private ReadOnly Property AutoBackupDownloadPath As String
        Get
            Return IO.Path.Combine(AutoBackupRootPath, "Download")
        End Get
    End Property

    Private Function FileLooksValid(ByVal filePath As String) As Boolean
        ' AndAlso reads the length only when the file exists, and a zero-byte file counts as
        ' invalid.
        Return IO.File.Exists(filePath) AndAlso New IO.FileInfo(filePath).Length > 0
    End Function

End Class
