' Wraps an MFS100 fingerprint reader to enroll fingers into a grid and to identify a party by
' matching a fresh scan against stored templates. The constructor creates the reader, wires its
' events and initialises it when a device is connected. StartCaptureFingerPrint and
' StartCampareFingerPrint clear the held template and start an asynchronous capture. The reader
' then raises OnCaptureCompleted, which uses the shared flgComp flag to decide between adding a
' grid row and searching the PartyBiometricDetail table. Status text goes to the host-supplied
' label and picture box, and all messages are appended to a log file under FingerData.
Imports MANTRA
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading

Public Class JK_BiometricClass

    Dim mfs100 As MFS100 = Nothing
    ''' <summary>
    ''' Passed to StartCapture as the minimum capture quality.
    ''' </summary>
    Dim quality As Integer = 60 '(1 - 100)
    Dim timeout As Integer = 10000 'Millisecond
    Dim datapath As String = Windows.Forms.Application.StartupPath + "\FingerData"

    Dim ISOTemplate As Byte() = Nothing
    Dim ISOTemplateOld As Byte() = Nothing
    Dim ANSITemplate As Byte() = Nothing
    Dim deviceInfo As DeviceInfo = Nothing

    Dim key As String = String.Empty
    ''' <summary>
    ''' MatchISO scores at or above this value count as a match; 1399 fails and 1400 succeeds.
    ''' </summary>
    Dim MatchThreshold As Integer = 1400

    ' Create finger data object
    Dim fingerprintData1 As FingerData
    Dim fingerprintData2 As FingerData
    ''' <summary>
    ''' Default grid so the class works before a host assigns FingerdataGridView; enrollment clones
    ''' its row 0, so the grid in use needs at least one row.
    ''' </summary>
    Dim dataGridView1 As New DataGridView()
    Dim picFinger As PictureBox
    Dim lblStatus As Label
    Dim DeviceConnected As Boolean = False
    Dim ds As DataSet
    Dim Dtr As OleDbDataReader
    Public UsefingerprintData As MANTRA.FingerData
    Public Property DeviceAvailable() As Boolean
        Get
            Return DeviceConnected
        End Get
        Set(ByVal value As Boolean)
            DeviceConnected = value
        End Set
    End Property
    Public Property FingerPicture() As PictureBox
        Get
            Return picFinger
        End Get
        Set(ByVal value As PictureBox)
            picFinger = value
        End Set
    End Property
    Public Property FingerStatus() As Label
        Get
            Return lblStatus
        End Get
        Set(ByVal value As Label)
            lblStatus = value
        End Set
    End Property
    Public Property FingerdataGridView() As DataGridView
        Get
            Return dataGridView1
        End Get
        Set(ByVal value As DataGridView)
            dataGridView1 = value
        End Set
    End Property
    Dim PartyCodejk As Integer
    Public Property PartyCode() As Integer
        Get
            Return PartyCodejk
        End Get
        Set(ByVal value As Integer)
            PartyCodejk = value
        End Set
    End Property
    ''' <summary>
    ''' Late-bound host form; a match calls its aschngparty, TextParty and asShowPartyDetail
    ''' members, so any assigned form must expose them.
    ''' </summary>
    Dim workingForm As Object = Nothing
    Public Property SelectionForm() As Object
        Get
            Return workingForm
        End Get
        Set(ByVal value As Object)
            workingForm = value
        End Set
    End Property


    ''' <summary>
    ''' Stays False when the MFS100 constructor throws, which makes both Start methods log and
    ''' return.
    ''' </summary>
    Private Function IsBiometricReady() As Boolean
        Return Not mfs100 Is Nothing
    End Function
    Public Sub New()
        ' Disabling this check lets preview threads and reader callbacks set control properties
        ' directly.
        Control.CheckForIllegalCrossThreadCalls = False
        dataGridView1 = New DataGridView()
        picFinger = New PictureBox()
        lblStatus = New Label
        ds = Nothing
        ' Runs only after picFinger has been created above, because resetControl dereferences it.
        resetControl()
        Try
            ' The folder must exist before ShowMessage can append to its log file.
            If (Not Directory.Exists(datapath)) Then
                Directory.CreateDirectory(datapath)
            End If
        Catch ex As Exception
            ShowMessage(ex.Message, True)
        End Try

        Try
            mfs100 = New MFS100(key)
            AddHandler mfs100.OnMFS100Attached, AddressOf OnMFS100Attached
            AddHandler mfs100.OnMFS100Detached, AddressOf OnMFS100Detached
            AddHandler mfs100.OnPreview, AddressOf OnPreview
            AddHandler mfs100.OnCaptureCompleted, AddressOf OnCaptureCompleted
        Catch ex As Exception
            DeviceAvailable = False
            ShowMessage(ex.ToString, True)
            Return
        End Try


        Try
            ' With no device attached, Init is not called and DeviceAvailable stays False, but
            ' event handlers remain wired.
            If (mfs100.IsConnected()) Then
                DeviceAvailable = True
                ShowMessage("Device Connected", False)
                Try
                    Dim ret As Int32 = mfs100.Init()
                    If ret <> 0 Then
                        ShowMessage(mfs100.GetErrorMsg(ret), True)
                    Else
                        deviceInfo = mfs100.GetDeviceInfo()
                        If deviceInfo IsNot Nothing Then
                            Dim info As String = "SERIAL NO.: " + deviceInfo.SerialNo + "     MAKE: " + deviceInfo.Make + "     MODEL: " + deviceInfo.Model + "" & vbLf & "WIDTH: " + deviceInfo.Width.ToString() + "     HEIGHT: " + deviceInfo.Height.ToString() + "     CERT: " + mfs100.GetCertification()
                        Else
                        End If
                        ' Reached only when Init returned 0, so this logs the library's message
                        ' for that code.
                        ShowMessage(mfs100.GetErrorMsg(ret), False)
                    End If
                Catch ex As Exception
                    ShowMessage(ex.ToString, True)
                Finally
                    GC.Collect()
                End Try
            Else
                DeviceAvailable = False
            End If

        Catch ex As Exception
            ShowMessage(ex.ToString, True)
        End Try
    End Sub
    ''' <summary>
    ''' True only between StartCampareFingerPrint and a successful match, so it selects search mode
    ''' for the next capture; a failed search leaves it True.
    ''' </summary>
    Dim flgComp As Boolean = False
    Public Sub OnCaptureCompleted(ByVal status As Boolean, ByVal errorCode As Integer, ByVal errorMsg As String, ByVal fingerprintData As FingerData)
        Try
            If status Then
                picFinger.Image = fingerprintData.FingerImage
                picFinger.Refresh()

                ' Both Start methods set ISOTemplate to Nothing, so the first capture after a
                ' start takes this branch and any later one falls to the ISOTemplateOld branch.
                If ISOTemplate Is Nothing Then
                    fingerprintData1 = fingerprintData
                    ' A VB array bound is the upper index, so this array is one element longer
                    ' than the source and ends with a zero byte.
                    ISOTemplate = New Byte(fingerprintData.ISOTemplate.Length) {}
                    fingerprintData.ISOTemplate.CopyTo(ISOTemplate, 0)

                    ANSITemplate = New Byte(fingerprintData.ANSITemplate.Length) {}
                    fingerprintData.ANSITemplate.CopyTo(ANSITemplate, 0)

                    If Not flgComp Then
                        Dim flg As Boolean = True
                        ' The check runs before the add, so additions stop once the grid holds 12
                        ' rows; the return skips the status text and success message, while
                        ' Finally still runs.
                        If dataGridView1.Rows.Count > 11 Then
                            MessageBox.Show("More than 10 Finger not allowed.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If

                        Dim dr As DataGridViewRow = DirectCast(dataGridView1.Rows(0).Clone(), DataGridViewRow)
                        ' The name uses the count before adding, so a grid with 3 rows gets a new
                        ' row called "Finger-3".
                        Dim head As String = "Finger-" & CStr(dataGridView1.Rows.Count) & ""


                        dr.Cells(0).Value = head
                        ' The grid cell keeps the whole FingerData object, not just the template
                        ' bytes.
                        dr.Cells(1).Value = fingerprintData

                        dataGridView1.Rows.Add(dr)
                    Else 'comparision
                        If ISOTemplate IsNot Nothing AndAlso ISOTemplate.Length > 0 Then
                            Dim con As New OleDbConnection(pms.ADOStrcnn4)
                            con.Open()

                            ' Column 0 is the party code and the ten finger columns follow; each
                            ' row is tested column by column until a score reaches the threshold.
                            Dim Cmd As New OleDbCommand("select pcode,F1,F2,F3,F4,F5,F6,F7,F8,F9,F10 from PartyBiometricDetail", con)
                            Dtr = Cmd.ExecuteReader
                            Dim matchScore As Integer = 0
                            If Dtr.HasRows Then

                                Do While Dtr.Read
                                    For i As Integer = 0 To Dtr.FieldCount - 1
                                        ' GetOrdinal of a column's own name gives its position, so
                                        ' this skips column 0, the pcode value.
                                        If Dtr.GetOrdinal(Dtr.GetName(i)) > 0 Then
                                            If Not Dtr(i) Is Nothing Then
                                                ISOTemplateOld = DirectCast(Dtr(i), Byte())
                                                ' A stored value of exactly 8 bytes ends the scan of
                                                ' that row's remaining columns and moves to the next
                                                ' row.
                                                If ISOTemplateOld.Length = 8 Then
                                                    Exit For
                                                End If
                                                matchScore = 0
                                                ' MatchISO returns 0 on success and writes the score
                                                ' through the ByRef argument; a non-zero return logs
                                                ' the error and the scan continues.
                                                Dim ret1 As Integer = mfs100.MatchISO(ISOTemplate, ISOTemplateOld, matchScore)
                                                If ret1 = 0 Then
                                                    If matchScore >= MatchThreshold Then
                                                        ' Exit Do leaves the reader loop at the first match,
                                                        ' so later rows are never scored.
                                                        PartyCode = Val(Dtr(0).ToString)
                                                        flgComp = False
                                                        Exit Do
                                                    End If
                                                Else
                                                    ShowMessage(mfs100.GetErrorMsg(ret1), True)
                                                End If
                                            End If
                                        End If
                                    Next

                                Loop
                            End If
                            con.Close()
                            con.Dispose()
                            Dtr = Nothing
                            ' flgComp is False here only if a match was found, so the host form is
                            ' told about the matched party.
                            If Not flgComp Then
                                If Not IsNothing(workingForm) Then
                                    Call workingForm.aschngparty(PartyCode)
                                    workingForm.TextParty.AccessibleName = ""
                                    workingForm.asShowPartyDetail()
                                End If
                            End If
                            If flgComp Then
                                PartyCode = 0
                                MessageBox.Show("Record not matched", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                    Dim outputString As String = "Quality: " + fingerprintData.Quality.ToString() + "     Nfiq: " + fingerprintData.Nfiq.ToString() + "     Bpp: " + fingerprintData.Bpp.ToString() + "     GrayScale:" + fingerprintData.GrayScale.ToString() + "" & vbLf & "W(in):" + fingerprintData.InWidth.ToString() + "     H(in):" + fingerprintData.InHeight.ToString() + "     area(in):" + fingerprintData.InArea.ToString() + "     Dpi/Ppi:" + fingerprintData.Resolution.ToString() + "     Compress Ratio:" + fingerprintData.WSQCompressRatio.ToString() + "     WSQ Info:" + fingerprintData.WSQInfo.ToString()
                    lblStatus.Text = outputString
                Else ' ISOTemplateold
                    ' Holds a second capture taken without a new start.
                    ISOTemplateOld = New Byte(fingerprintData.ISOTemplate.Length) {}
                    fingerprintData.ISOTemplate.CopyTo(ISOTemplateOld, 0)
                    fingerprintData2 = fingerprintData
                End If
                ShowMessage("Capture Success.", False)
            Else
                lblStatus.Text = "Failed: error: " & errorCode.ToString() & " (" + errorMsg + ")"
            End If

            lblStatus.Refresh()
        Catch ex As Exception
            ShowMessage(ex.ToString, True)
        Finally
            GC.Collect()
        End Try
    End Sub

    Public Sub OnPreview(ByVal fingerprintData As FingerData)
        Dim th As New Thread(Sub()
                                 Try
                                     If fingerprintData IsNot Nothing Then
                                         picFinger.Image = fingerprintData.FingerImage
                                         picFinger.Refresh()
                                         ' Each preview frame starts its own thread, and any
                                         ' exception thrown there is discarded.
                                         lblStatus.Text = "Quality: " + fingerprintData.Quality.ToString()
                                         lblStatus.Refresh()
                                     End If
                                 Catch ex As Exception
                                 End Try
                             End Sub)
        th.Start()
    End Sub

    Public Sub OnMFS100Attached()
    End Sub

    Public Sub OnMFS100Detached()
    End Sub


    Public Sub resetControl()
        picFinger.Image = Nothing
    End Sub

    Public Sub ShowMessage(ByVal msg As String, ByVal iserror As Boolean)
        ' Every message, whether or not it is flagged as an error, is appended as one line to
        ' error.txt; no message is shown on screen.
        Using w As StreamWriter = File.AppendText(datapath + "//error.txt")
            w.WriteLine(msg)
        End Using
    End Sub

    Public Sub StartCampareFingerPrint()
        ' Any runtime error inside this method is ignored and execution carries on at the next
        ' statement.
        On Error Resume Next
        If Not IsBiometricReady() Then
            ShowMessage("Biometric device library could not be initialized.", True)
            Return
        End If

        MessageBox.Show("Put your finger on scanner to verify.")
        resetControl()
        ISOTemplate = Nothing
        ANSITemplate = Nothing
        ' Set before StartCapture so OnCaptureCompleted sees search mode when the capture
        ' finishes.
        flgComp = True
        ' Returns at once; the result arrives later through OnCaptureCompleted, with a 10000 ms
        ' capture timeout.
        Dim ret As Int32 = mfs100.StartCapture(quality, timeout, True)

        If ret <> 0 Then
            ShowMessage(mfs100.GetErrorMsg(ret), True)

        Else
            ShowMessage("Please capture finger first", True)
        End If
    End Sub


    Public Sub StartCaptureFingerPrint()
        Try
            If Not IsBiometricReady() Then
                ShowMessage("Biometric device library could not be initialized.", True)
                Return
            End If

            resetControl()
            ' Clearing the templates makes the coming capture the primary one, and the capture
            ' runs in whatever mode flgComp already holds.
            ISOTemplate = Nothing
            ANSITemplate = Nothing

            Dim ret As Int32 = mfs100.StartCapture(quality, timeout, True)
            If ret <> 0 Then
                ShowMessage(mfs100.GetErrorMsg(ret), True)
            End If

        Catch ex As Exception
            ShowMessage(ex.ToString, True)
        Finally
            GC.Collect()
        End Try
    End Sub
End Class
