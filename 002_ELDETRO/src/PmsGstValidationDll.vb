Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Net
Imports System.Text
Imports System.Windows.Forms

' GSTIN checks and the e-invoice service calls. The GSTIN check works offline. The e-invoice
' service is a web server reached at the address the caller gives; when it cannot be reached the
' call says so and returns an empty answer.
Namespace Global.PmsGstValidationDll

    Public Module CommonMod

        Private Const GstinChars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        ''' <summary>
        ''' True for a well-formed GSTIN: 2-digit state code, 10-character PAN, entity number,
        ''' "Z", and the check character computed from the first 14 characters.
        ''' </summary>
        Public Function VerifyGSTNo(ByVal gstNo As String) As Boolean
            If gstNo Is Nothing Then Return False
            Dim g As String = gstNo.Trim().ToUpperInvariant()
            If Not Text.RegularExpressions.Regex.IsMatch(g, "^[0-9]{2}[A-Z]{5}[0-9]{4}[A-Z][1-9A-Z]Z[0-9A-Z]$") Then Return False
            Return g(14) = GstinCheckChar(g.Substring(0, 14))
        End Function

        ''' <summary>
        ''' The GSTIN check character: each character's value (0-9, A-Z = 0-35) is multiplied by 1
        ''' and 2 in turn, the product's base-36 digits are summed, and the check makes the sum a
        ''' multiple of 36.
        ''' </summary>
        Friend Function GstinCheckChar(ByVal first14 As String) As Char
            Dim sum As Integer = 0
            For i As Integer = 0 To first14.Length - 1
                Dim product As Integer = GstinChars.IndexOf(first14(i)) * If(i Mod 2 = 0, 1, 2)
                sum += product \ 36 + product Mod 36
            Next
            Return GstinChars((36 - sum Mod 36) Mod 36)
        End Function

    End Module

    Public Module mdlCommon

        ''' <summary>
        ''' Runs a query and returns its rows. An empty connection string means the company data
        ''' (ADOStrcnn).
        ''' </summary>
        Public Function pmsFillTable(ByVal sql As String, Optional ByVal conStr As String = "") As DataTable
            Dim table As New DataTable
            If String.IsNullOrEmpty(conStr) Then conStr = Global.ELDETRO.pms.ADOStrcnn
            Using da As New OleDbDataAdapter(sql, conStr)
                da.Fill(table)
            End Using
            Return table
        End Function

        ''' <summary>
        ''' The e-invoice service user saved by openFrmLoginGstapi (parameter2 row GSTAPIUSER), or
        ''' Nothing when none is saved.
        ''' </summary>
        Public Function fnLodeGstApiUser() As clsApiUser
            Using cn As New OleDbConnection(Global.ELDETRO.pms.ADOStrcnn)
                cn.Open()
                Using cmd As New OleDbCommand("select FiledValue2, FIELDVALUE3, FiledUsedName from parameter2 where ucase(FieldName1) = ?", cn)
                    cmd.Parameters.AddWithValue("?", clsApiUser.ParameterName)
                    Using dr As OleDbDataReader = cmd.ExecuteReader()
                        If Not dr.Read() Then Return Nothing
                        Return New clsApiUser With {
                            .UserName = Convert.ToString(dr(0)),
                            .Password = New Global.PmsGuidSourceNet4.Encrypt().decryption(Convert.ToString(dr(1))),
                            .Gstin = Convert.ToString(dr(2))}
                    End Using
                End Using
            End Using
        End Function

    End Module

    ''' <summary>
    ''' The e-invoice service user: login name, password and the company GSTIN it acts for.
    ''' </summary>
    Public Class clsApiUser
        Friend Const ParameterName As String = "GSTAPIUSER"
        Public Property UserName As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property Gstin As String = String.Empty
    End Class

    ''' <summary>
    ''' E-invoice work for one registration, company database and operator.
    ''' </summary>
    Public Class clsMain

        Public ReadOnly Property RegistrationNo As String
        Public ReadOnly Property ConnectionString As String
        Public ReadOnly Property OperatorName As String

        Public Sub New(ByVal registrationNo As String, ByVal connectionString As String, ByVal operatorName As String)
            Me.RegistrationNo = If(registrationNo, "")
            Me.ConnectionString = If(connectionString, "")
            Me.OperatorName = If(operatorName, "")
        End Sub

        ''' <summary>
        ''' Checks the buyers of the listed invoices ('A1','A2',…) before they are sent: each must
        ''' have a valid GSTIN whose state code is the party's state. Returns "Ok", or one line per
        ''' problem. Numbers not found in the voucher table are passed over.
        ''' </summary>
        Public Function ValidateData(ByVal invoiceNos As String, ByVal fromDate As Object, ByVal toDate As Object,
                                     ByVal owner As Object, ByVal kind As String) As String
            Dim problems As New List(Of String)
            Using cn As New OleDbConnection(If(ConnectionString <> "", ConnectionString, Global.ELDETRO.pms.ADOStrcnn))
                cn.Open()
                For Each raw As String In If(invoiceNos, "").Split(","c)
                    Dim invNo As String = raw.Trim().Trim("'"c).Trim()
                    If invNo = "" Then Continue For
                    Using cmd As New OleDbCommand("select party.pname, party.bstno, party.statecode from sale left join party on sale.pcode = party.pcode where sale.invno = ?", cn)
                        cmd.Parameters.AddWithValue("?", invNo)
                        Using dr As OleDbDataReader = cmd.ExecuteReader()
                            If Not dr.Read() Then Continue For
                            Dim pname As String = Convert.ToString(dr(0)).Trim()
                            Dim gstin As String = Convert.ToString(dr(1)).Trim().ToUpperInvariant()
                            Dim state As String = Convert.ToString(dr(2)).Trim()
                            If gstin = "" Then
                                problems.Add(kind & " " & invNo & ": party " & pname & " has no GSTIN.")
                            ElseIf Not CommonMod.VerifyGSTNo(gstin) Then
                                problems.Add(kind & " " & invNo & ": GSTIN " & gstin & " of " & pname & " is not valid.")
                            ElseIf state <> "" AndAlso Val(state) <> Val(gstin.Substring(0, 2)) Then
                                problems.Add(kind & " " & invNo & ": GSTIN " & gstin & " does not belong to state " & state & ".")
                            End If
                        End Using
                    End Using
                Next
            End Using
            Return If(problems.Count = 0, "Ok", String.Join(vbCrLf, problems))
        End Function

        ''' <summary>
        ''' Reads url from the e-invoice service as the given user and returns the answer text.
        ''' </summary>
        Public Function APIRespoinsGetData(ByVal apiUser As clsApiUser, ByVal url As String) As String
            Return Send(url, "GET", Nothing, apiUser)
        End Function

        ''' <summary>
        ''' Calls url with the method (GET, POST …) and, for POST, the JSON body; returns the answer
        ''' text.
        ''' </summary>
        Public Function APIRespoinsGet(ByVal url As String, ByVal method As String, ByVal body As Object) As String
            Return Send(url, method, If(body Is Nothing, Nothing, Convert.ToString(body)), Nothing)
        End Function

        Private Function Send(ByVal url As String, ByVal method As String, ByVal body As String, ByVal apiUser As clsApiUser) As String
            Try
                Using wc As New WebClient()
                    wc.Encoding = Encoding.UTF8
                    wc.Headers(HttpRequestHeader.ContentType) = "application/json"
                    If apiUser IsNot Nothing AndAlso apiUser.UserName <> "" Then
                        wc.Headers(HttpRequestHeader.Authorization) = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(apiUser.UserName & ":" & apiUser.Password))
                        If apiUser.Gstin <> "" Then wc.Headers("Gstin") = apiUser.Gstin
                    End If
                    If String.Equals(method, "GET", StringComparison.OrdinalIgnoreCase) Then Return wc.DownloadString(url)
                    Return wc.UploadString(url, method.ToUpperInvariant(), If(body, ""))
                End Using
            Catch ex As Exception
                MessageBox.Show("The e-invoice service cannot be reached at " & url & "." & vbCrLf & ex.Message, "E-Invoice", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Asks for the e-invoice service user (login, password, GSTIN) and saves it as the
        ''' parameter2 row GSTAPIUSER, the password encrypted. Returns True when saved.
        ''' </summary>
        Public Function openFrmLoginGstapi(ByVal kind As String) As Boolean
            Dim current As clsApiUser = Nothing
            Try
                current = mdlCommon.fnLodeGstApiUser()
            Catch
            End Try
            Using dlg As New Form()
                dlg.Text = "GST API Login (" & kind & ")"
                dlg.FormBorderStyle = FormBorderStyle.FixedDialog
                dlg.StartPosition = FormStartPosition.CenterScreen
                dlg.MinimizeBox = False : dlg.MaximizeBox = False
                dlg.ClientSize = New Drawing.Size(330, 150)
                Dim txtUser As New TextBox With {.Left = 110, .Top = 12, .Width = 205, .Text = If(current Is Nothing, "", current.UserName)}
                Dim txtPwd As New TextBox With {.Left = 110, .Top = 42, .Width = 205, .UseSystemPasswordChar = True}
                Dim txtGstin As New TextBox With {.Left = 110, .Top = 72, .Width = 205, .Text = If(current Is Nothing, "", current.Gstin)}
                Dim ok As New Button With {.Text = "&Save", .Left = 150, .Top = 112, .Width = 80, .DialogResult = DialogResult.OK}
                Dim cancel As New Button With {.Text = "&Cancel", .Left = 235, .Top = 112, .Width = 80, .DialogResult = DialogResult.Cancel}
                dlg.Controls.AddRange(New Control() {
                    New Label With {.Text = "User name", .Left = 12, .Top = 15, .AutoSize = True}, txtUser,
                    New Label With {.Text = "Password", .Left = 12, .Top = 45, .AutoSize = True}, txtPwd,
                    New Label With {.Text = "GSTIN", .Left = 12, .Top = 75, .AutoSize = True}, txtGstin, ok, cancel})
                dlg.AcceptButton = ok : dlg.CancelButton = cancel
                If dlg.ShowDialog() <> DialogResult.OK OrElse txtUser.Text.Trim() = "" Then Return False
                If txtGstin.Text.Trim() <> "" AndAlso Not CommonMod.VerifyGSTNo(txtGstin.Text) Then
                    MessageBox.Show("The GSTIN is not valid.", "GST API Login", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                Using cn As New OleDbConnection(If(ConnectionString <> "", ConnectionString, Global.ELDETRO.pms.ADOStrcnn))
                    cn.Open()
                    Using del As New OleDbCommand("delete from parameter2 where ucase(FieldName1) = ?", cn)
                        del.Parameters.AddWithValue("?", clsApiUser.ParameterName)
                        del.ExecuteNonQuery()
                    End Using
                    Using ins As New OleDbCommand("insert into parameter2 (FieldName1, FieldValue1, FiledValue2, FIELDVALUE3, FiledUsedName) values (?, 1, ?, ?, ?)", cn)
                        ins.Parameters.AddWithValue("?", clsApiUser.ParameterName)
                        ins.Parameters.AddWithValue("?", txtUser.Text.Trim())
                        ins.Parameters.AddWithValue("?", New Global.PmsGuidSourceNet4.Encrypt().encryption(txtPwd.Text))
                        ins.Parameters.AddWithValue("?", txtGstin.Text.Trim().ToUpperInvariant())
                        ins.ExecuteNonQuery()
                    End Using
                End Using
                Return True
            End Using
        End Function

    End Class

End Namespace
