' Runs the load step of an organisation-information form. It first checks that maintenance is
' allowed and closes the form if not. Otherwise it opens the ADO connection P_Con to the Access
' file built from WArea and MasterFile, and makes sure a PMSSMPL folder exists under the startup
' path. If the StateMaster table has no rows, it fills the table with a fixed list of state names,
' types and codes. All errors go to one handler: for one specific error number it creates
' StateMaster and jumps back to read it again, and for any other error it resumes at the next
' statement.
Partial Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The permission check comes before any connection, folder or table work, so a refused check
    ''' leaves the database and the file system untouched.
    ''' </summary>
    Private Sub Sk_FrmOrganisationInfo_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        If JK_CanRunServerDatabaseMaintenance("Organisation Database Management", True) = False Then
            ' BeginInvoke queues Close to run after this Load handler returns, instead of closing
            ' the form while it is still loading; Exit Sub then skips the rest of the setup.
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Close))
            Exit Sub
        End If

        On Error Resume Next
        ' This second On Error replaces the first, so ErrHand is the active handler for every
        ' statement below.
        On Error GoTo ErrHand
        Dim StrStateAdd As String = String.Empty
        Dim StrQuery As String = String.Empty

        ' Focus moves to Text20 only when the first tab is already the selected one.
        If SSTab1.SelectedIndex = 0 Then
            SSTab1.SelectedIndex = 0
            Text20.Focus()
        End If

        Dim iChk As Integer
        Dim StrCon As String = String.Empty
        Dim StrFilePath As String = String.Empty

        iChk = 0
        ' P_Con is assigned a new connection here and is not closed anywhere in this method, so it
        ' stays open after Load finishes.
        P_Con = New ADODB.Connection
        ' The database path is the WArea folder plus MasterFile with an .accdb extension.
        ' Sk_GetConStr turns that path into the connection string that Open needs.
        StrFilePath = WArea & "\" & MasterFile & ".accdb"
        StrCon = Sk_GetConStr(StrFilePath)
        P_Con.Open(StrCon)
        List1.SelectedIndex = -1

        ' The folder sits next to the executable and is created only when missing, so later loads
        ' leave an existing folder and its contents alone.
        Dim PMSSMPLFolder As String = Application.StartupPath & "/PMSSMPL"

        If My.Computer.FileSystem.DirectoryExists(PMSSMPLFolder) = False Then
            My.Computer.FileSystem.CreateDirectory(PMSSMPLFolder)
        End If


' The error handler jumps back to this label after creating the table. Because the Dim below is
' reached again, each retry opens a fresh recordset.
TryAgain:
        Dim tRs As New ADODB.Recordset
        StrQuery = "Select * From StateMaster"
        ' A static cursor makes RecordCount report the real row count, where a forward-only cursor
        ' would give -1. The pessimistic lock allows the AddNew and Update calls below.
        tRs.Open(StrQuery, P_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim Rcds As Integer
        Rcds = tRs.RecordCount
        ' Seeding happens only when the table is completely empty. A table holding even one row is
        ' left exactly as it is, and nothing is topped up.
        If Rcds = 0 Then
            ' Each AddNew followed by Update writes one row. Codes are two-character text to fit
            ' the Text(2) columns: for example, name "JAMMU AND KASHMIR", type "STATE", code "01",
            ' short code "JK".
            tRs.AddNew()
            tRs("StateName").Value = "JAMMU AND KASHMIR"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "01"
            tRs("StateShortCode").Value = "JK"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "HIMACHAL PRADESH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "02"
            tRs("StateShortCode").Value = "HP"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "PUNJAB"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "03"
            tRs("StateShortCode").Value = "PB"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "CHANDIGARH"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "04"
            tRs("StateShortCode").Value = "CH"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "UTTARAKHAND"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "05"
            tRs("StateShortCode").Value = "UA"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "HARYANA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "06"
            tRs("StateShortCode").Value = "HR"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "DELHI"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "07"
            tRs("StateShortCode").Value = "DL"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "RAJASTHAN"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "08"
            tRs("StateShortCode").Value = "RJ"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "UTTAR PRADESH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "09"
            tRs("StateShortCode").Value = "UP"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "BIHAR"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "10"
            tRs("StateShortCode").Value = "BR"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "SIKKIM"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "11"
            tRs("StateShortCode").Value = "SK"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "ARUNACHAL PRADESH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "12"
            tRs("StateShortCode").Value = "AR"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "NAGALAND"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "13"
            tRs("StateShortCode").Value = "NL"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "MANIPUR"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "14"
            tRs("StateShortCode").Value = "MN"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "MIZORAM"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "15"
            tRs("StateShortCode").Value = "MZ"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "TRIPURA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "16"
            tRs("StateShortCode").Value = "TR"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "MEGHALAYA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "17"
            tRs("StateShortCode").Value = "ML"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "ASSAM"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "18"
            tRs("StateShortCode").Value = "AS"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "WEST BENGAL"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "19"
            tRs("StateShortCode").Value = "WB"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "JHARKHAND"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "20"
            tRs("StateShortCode").Value = "JH"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "ORISSA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "21"
            tRs("StateShortCode").Value = "OR"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "CHHATTISGARH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "22"
            tRs("StateShortCode").Value = "CG"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "MADHYA PRADESH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "23"
            tRs("StateShortCode").Value = "MP"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "GUJARAT"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "24"
            tRs("StateShortCode").Value = "GJ"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "DAMAN AND DIU"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "25"
            tRs("StateShortCode").Value = "DD"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "DADRA AND NAGAR HAVELI"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "26"
            tRs("StateShortCode").Value = "DN"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "MAHARASHTRA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "27"
            tRs("StateShortCode").Value = "MH"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "KARNATAKA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "29"
            tRs("StateShortCode").Value = "KA"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "GOA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "30"
            tRs("StateShortCode").Value = "GA"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "LAKSHADWEEP"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "31"
            tRs("StateShortCode").Value = "LD"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "KERALA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "32"
            tRs("StateShortCode").Value = "KL"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "TAMIL NADU"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "33"
            tRs("StateShortCode").Value = "TN"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "PUDUCHERRY"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "34"
            tRs("StateShortCode").Value = "PY"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "ANDAMAN AND NICOBAR ISLANDS"
            tRs("StateType").Value = "UT"
            tRs("StateCode").Value = "35"
            tRs("StateShortCode").Value = "AN"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "TELENGANA"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "36"
            tRs("StateShortCode").Value = "TL"
            tRs.Update()
            tRs.AddNew()
            tRs("StateName").Value = "ANDHRA PRADESH"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "37"
            tRs("StateShortCode").Value = "AP"
            tRs.Update()


            ' This is the last of the 37 seeded rows. Codes run 01 to 27, then 29 to 37, then 98
            ' for this entry.
            tRs.AddNew()
            tRs("StateName").Value = "OTHER TERRITORY"
            tRs("StateType").Value = "STATE"
            tRs("StateCode").Value = "98"
            tRs("StateShortCode").Value = "OT"
            tRs.Update()
        End If
        ' Only the recordset is closed here; the connection stays open.
        If Not (tRs Is Nothing) Then
            tRs.Close()
        End If
        StrStateAdd = Nothing
        ' Assigning Nothing to an Integer sets it to 0, and to a String it gives a null reference.
        iChk = Nothing
        StrCon = Nothing
        StrQuery = Nothing
        StrFilePath = Nothing
        Rcds = Nothing
        ' Exit Sub keeps the normal path from falling through into ErrHand.
        Exit Sub
ErrHand:
        Select Case Err.Number
            Case -2147217865
                ' The longest seeded name, "ANDAMAN AND NICOBAR ISLANDS", is 27 characters, which
                ' fits the 30-character StateName column. StateType holds "STATE" or "UT" within
                ' 10 characters.
                StrStateAdd = "Create Table StateMaster(StateName Text(30),StateType Text(10), StateCode Text(2), StateShortCode Text(2))"
                ' The table is created through the same open connection P_Con, so the retried
                ' query at TryAgain sees it straight away.
                P_Con.Execute(StrStateAdd)
                ' iChk counts how many times this error number has been handled. On the first
                ' through fourth occurrence the handler retries; on the fifth, iChk becomes 5,
                ' exceeds 4, and the method exits without seeding.
                iChk = iChk + 1
                If iChk > 4 Then
                    Exit Sub
                End If
                GoTo TryAgain
        End Select
        ' Any other error number skips the failing statement and continues with the next one, so
        ' failures elsewhere in Load do not stop the rest of the setup.
        Resume Next
    End Sub

End Class
