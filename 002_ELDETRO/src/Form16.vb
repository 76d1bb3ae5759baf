' Holds a Windows form's state: guard flags for closing, party loading and applying GST browser
' results, a timer with the path, id and start time of a pending GST browser request, and GSTIN
' constants.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports PmsGstValidationDll
Imports PmsSmEssNet4v2

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Dim MasCtrlName As String
    Dim ShowPartyState As Boolean
    Private isFormClosing As Boolean
    Private gstBrowserButton As Button
    Private gstBrowserResultTimer As System.Windows.Forms.Timer
    Private gstBrowserResultPath As String
    Private gstBrowserRequestId As String
    Private gstBrowserRequestStartedAt As DateTime
    Private isApplyingGstBrowserResult As Boolean
    Private isTransportMasterMigrationRunning As Boolean
    Private isPartyLoading As Boolean
    Private skipText1RegistrationSave As Boolean
    Public IsRankNameChanged As Boolean
    ''' <summary>
    ''' Matches 15 characters: 2 digits, 5 alphanumerics, 4 digits, 2 alphanumerics, one of
    ''' ZDSCFNRM, then one alphanumeric; unanchored, it can match inside longer text.
    ''' </summary>
    Private Const GSTIN_REGEX As String = "[0-9]{2}[0-9a-zA-Z]{5}[0-9]{4}[0-9a-zA-Z]{1}[0-9A-Za-z]{1}[ZDSCFNRM]{1}[0-9a-zA-Z]{1}"
    ''' <summary>
    ''' 36 characters, so each character's index is its value, from 0 for "0" to 35 for "Z".
    ''' </summary>
    Private Const CHECKSUM_CHARS As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

End Class
