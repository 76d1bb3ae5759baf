Option Strict Off
Option Explicit On

Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms

' Licence and registration side of the program. No licence is held on this machine and no
' registration server is reachable from it, so nothing here reports a registration, a licence
' number or a valid-until date, and every key offered is refused: the program runs its own demo
' period (company.rdlog) and locks after it, as pmsValidationOfLicense decides.
' Encrypt is the program's encryption of values it stores and reads back itself.
Namespace Global.PmsGuidSourceNet4

    ''' <summary>
    ''' Encrypts text the program stores (company.rdlog, parameter2 grace values, the disk id) and
    ''' decrypts what it wrote. The result is Base64 text, always longer than 17 characters, which
    ''' is how the readers tell an encrypted value from a plain one.
    ''' </summary>
    Public Class Encrypt

        Private Shared ReadOnly KeyBytes As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("ELDETRO stored values"))
        Private Shared ReadOnly IvBytes As Byte() = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes("ELDETRO stored values iv"))

        Public Function encryption(ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return String.Empty
            Using aes As Aes = CreateAes()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(text)
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    Return Convert.ToBase64String(enc.TransformFinalBlock(plain, 0, plain.Length))
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Text this class did not produce gives an empty string.
        ''' </summary>
        Public Function decryption(ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return String.Empty
            Try
                Dim cipher As Byte() = Convert.FromBase64String(text.Trim())
                Using aes As Aes = CreateAes()
                    Using dec As ICryptoTransform = aes.CreateDecryptor()
                        Return Encoding.UTF8.GetString(dec.TransformFinalBlock(cipher, 0, cipher.Length))
                    End Using
                End Using
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

        Private Shared Function CreateAes() As Aes
            Dim aes As Aes = Aes.Create()
            aes.Key = KeyBytes
            aes.IV = IvBytes
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7
            Return aes
        End Function

    End Class

    ''' <summary>
    ''' The licence object the main window keeps (pmslic).
    ''' </summary>
    Public Class main

        Private _con As Object

        ''' <summary>Version of the running program, set by the main window.</summary>
        Public Property getExeVersion As String = String.Empty

        ''' <summary>Logged-in operator, set by the main window.</summary>
        Public Property Myoperatorname As String = String.Empty

        ''' <summary>Product information chosen for the cloud match (PmsUtl.27).</summary>
        Public Property Proinfo As Object

        ''' <summary>
        ''' Takes the company connection the licence would be read through.
        ''' </summary>
        Public Sub main(ByVal con As Object, Optional ByVal regNo As String = "")
            _con = con
        End Sub

        ''' <summary>No licence is held: there is no valid-until date.</summary>
        Public ReadOnly Property getTillValid As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>No licence is held: there is no licence number.</summary>
        Public ReadOnly Property getLicenceNo As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Online check of a registration. The registration server is not reachable from here, so
        ''' the status is 0 (not verified) and onlineGuid stays empty.
        ''' </summary>
        Public Function JK_LicenceVerify(ByRef onlineGuid As String, ByVal regNo As String, ByVal online As Boolean,
                                         ByVal p4 As String, ByVal p5 As String, ByVal con As Object) As Integer
            onlineGuid = String.Empty
            Return 0
        End Function

        ''' <summary>The licence number a cloud backup file belongs to: none without a licence.</summary>
        Public Function GetLicNoForCloud(ByVal fileName As String, ByVal p2 As String) As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' The registration's cloud backups to restore ("name|…::name|…"): none without a
        ''' registration.
        ''' </summary>
        Public Function jkReturnListOfFileToRestore_MultiReg(ByVal regNo As String, ByVal p2 As String) As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Shows the registration window. A key can be typed, but it is always refused, since no
        ''' registration server can confirm it.
        ''' </summary>
        Public Sub ShowRegistrationForm(ByVal con As Object, ByVal regNo As String, ByVal owner As Object)
            Using dlg As New Form()
                dlg.Text = "Registration"
                dlg.FormBorderStyle = FormBorderStyle.FixedDialog
                dlg.StartPosition = FormStartPosition.CenterScreen
                dlg.MinimizeBox = False : dlg.MaximizeBox = False
                dlg.ClientSize = New Drawing.Size(360, 110)
                Dim lbl As New Label With {.Text = "Registration key", .Left = 12, .Top = 15, .AutoSize = True}
                Dim txt As New TextBox With {.Left = 120, .Top = 12, .Width = 225, .Text = regNo}
                Dim ok As New Button With {.Text = "&Register", .Left = 180, .Top = 70, .Width = 80}
                Dim cancel As New Button With {.Text = "&Cancel", .Left = 265, .Top = 70, .Width = 80, .DialogResult = DialogResult.Cancel}
                AddHandler ok.Click, Sub()
                                         MessageBox.Show(dlg, "The key is not accepted: the registration server cannot be reached.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                     End Sub
                dlg.Controls.AddRange(New Control() {lbl, txt, ok, cancel})
                dlg.AcceptButton = ok : dlg.CancelButton = cancel
                dlg.ShowDialog(TryCast(owner, IWin32Window))
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Writes registration keys. No key is made or accepted: the status is always 0.
    ''' </summary>
    Public Class JK_KeyRegistration
        Public Function JK_CreateAndSetKeys(ByVal guidNo As String, ByVal key As String) As Integer
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Signature of this machine, the second half of the disk id (PmsUtl.CreateGuidNo).
    ''' </summary>
    Public Class JK_ClassSyManager
        Public Function JKGetHDSignature() As String
            Dim seed As String = Environment.MachineName & "|" & Environment.OSVersion.VersionString & "|" & Environment.ProcessorCount
            Dim hash As Byte() = SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(seed))
            Dim parts As New List(Of String)
            For i As Integer = 0 To 7 Step 2
                parts.Add(hash(i).ToString("X2") & hash(i + 1).ToString("X2"))
            Next
            Return String.Join(":", parts)
        End Function
    End Class

End Namespace
