' Shows tooltips on window handles and runs a godown-wise bill report. It also checks a web
' service flag on a background thread. ShowToolTip turns a handle into a WinForms control and
' reuses one shared ToolTip, and RemoveToolTip clears whatever the last call attached.
' pmsBillGodownWiseReport works in a fixed order: it reads the company year range, opens a date
' dialog, then an invoice/godown picker, then a print-format picker. It ends by handing a packed
' set of queries to the report previewer. asCheckBillOnCloudStatus_Thread starts
' asCheckBillOnCloudStatus, which sets isBillsOnCloudActive from the service reply.
Imports System.Threading

#Region "Module ToolTip"

Module mdlToolTip

'Tooltip window styles
Private Const WM_USER = &H400
Private Const SWP_NOMOVE = &H2
Private Const SWP_NOSIZE = &H1
Private Const TTS_BALLOON = &H40
Private Const HWND_TOPMOST = -1
Private Const TTF_SUBCLASS = &H10
Private Const TTS_NOPREFIX = 2
Private Const TTM_DELTOOLW = (WM_USER + 51)
Private Const TTM_ADDTOOLW = (WM_USER + 50)
Private Const TTM_SETTITLEW = (WM_USER + 33)
Private Const TTS_ALWAYSTIP = &H1
Private Const CW_USEDEFAULT = &H80000000
Private Const SWP_NOACTIVATE = &H10
Private Const TOOLTIPS_CLASSA = "tooltips_class32"
Private Const TTM_SETTIPBKCOLOR = (WM_USER + 19)
Private Const TTM_SETTIPTEXTCOLOR = (WM_USER + 20)

Private Structure POINTAPI
    Dim x As Integer
    Dim Y As Integer
End Structure
'RECT structure definition.
Private Structure RECT
    Dim Left_Renamed As Integer
    Dim Top As Integer
    Dim Right_Renamed As Integer
    Dim bottom As Integer
End Structure

'TOOLINFO structure definition.
Private Structure TOOLINFO
    Dim lSize As Integer
    Dim lFlags As Integer
    Dim lHwnd As Integer
    Dim lId As Integer
    Dim lpRect As RECT
    Dim hInst As Integer
    Dim lpStr As Integer
    Dim lParam As Integer
End Structure

''' <summary>
''' Cursor position saved after the last successful show; it starts at (0,0) and is never reset by
''' RemoveToolTip.
''' </summary>
Private m_MousePos As POINTAPI
''' <summary>
''' Native tooltip handle and its info; RemoveToolTip destroys the window only while the handle is
''' nonzero, then zeroes both.
''' </summary>
Private m_ToolTipHwnd As Integer
Private m_ToolTipInfo As TOOLINFO


''' <summary>
''' Created on the first show and reused by every later call, so per-call settings such as style,
''' title and icon are reassigned each time.
''' </summary>
Private m_ManagedToolTip As System.Windows.Forms.ToolTip
''' <summary>
''' The control the current tip is attached to, so the next call can hide it and clear its text.
''' </summary>
Private m_CurrentToolTipControl As System.Windows.Forms.Control

Public Enum ToolTipStyleEnum
    Tip_Normal = 0
    Tip_Balloon = 1
End Enum

Public Enum ToolTipTypeEnum
    Tip_None = 0
    Tip_Info = 1
    Tip_Warning = 2
    Tip_Error = 3
End Enum

Private Declare Function CreateWindowEx Lib "user32" Alias "CreateWindowExA" (ByVal dwExStyle As Integer, ByVal lpClassName As String, ByVal lpWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal hMenu As Integer, ByVal hInstance As Integer, ByRef lpParam As Object) As Integer
Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer
Private Declare Function DestroyWindow Lib "user32" (ByVal hwnd As Integer) As Integer
Private Declare Function GetClientRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
Private Declare Function SetWindowPos Lib "user32.dll" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
Private Declare Function GetCursorPos Lib "user32.dll" (ByRef lpPoint As POINTAPI) As Integer
''' <summary>
''' OleTranslateColor writes the RGB COLORREF through its ByRef third argument and returns 0 on
''' success.
''' </summary>
Private Declare Function OleTranslateColor Lib "OLEPRO32.DLL" (ByVal OLE_COLOR As Integer, ByVal HPALETTE As Integer, ByRef pccolorref As Integer) As Integer

''' <summary>
''' Shows mToolTipText near the centre of the control that owns hwnd. The handle must belong to a
''' WinForms control in this process, otherwise the call does nothing after clearing the previous
''' tip.
''' </summary>
Public Sub ShowToolTip(ByVal hwnd As Integer, ByVal mToolTipText As String, ByVal mToolTipHead As String, Optional ByVal mToolTipStyle As ToolTipStyleEnum = ToolTipStyleEnum.Tip_Balloon, Optional ByVal mToolTipType As ToolTipTypeEnum = ToolTipTypeEnum.Tip_None, Optional ByVal mBackColor As Integer = -1, Optional ByVal mTextColor As Integer = -1)
    ' Any failing step is skipped and execution continues at the next line, so errors never reach
    ' the caller.
    On Error Resume Next

    Dim mCurPos As POINTAPI
    Call GetCursorPos(mCurPos)

    ' If the cursor has not moved since the last shown tip, the call is ignored; repeated calls
    ' with the cursor still at (120,45) display once. The position is saved only after a
    ' successful show, so an empty text or unknown handle does not block a retry.
    If m_MousePos.x = mCurPos.x And m_MousePos.Y = mCurPos.Y Then
        Exit Sub
    End If

    ' The old tip is removed before the text check, so passing an empty string just clears the
    ' current tip.
    RemoveToolTip()
    If mToolTipText = vbNullString Then Exit Sub

    Dim mControl As System.Windows.Forms.Control
    mControl = System.Windows.Forms.Control.FromHandle(New System.IntPtr(hwnd))
    If mControl Is Nothing Then Exit Sub

    If m_ManagedToolTip Is Nothing Then
        m_ManagedToolTip = New System.Windows.Forms.ToolTip()
        m_ManagedToolTip.ShowAlways = True
        m_ManagedToolTip.UseAnimation = True
        m_ManagedToolTip.UseFading = True
    End If

    ' Balloon only for Tip_Balloon; any other style value gives a rectangular tip.
    m_ManagedToolTip.IsBalloon = (mToolTipStyle = ToolTipStyleEnum.Tip_Balloon)
    m_ManagedToolTip.ToolTipTitle = mToolTipHead

    ' Tip_None and any unlisted value both map to no icon.
    Select Case mToolTipType
        Case ToolTipTypeEnum.Tip_Info
            m_ManagedToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Case ToolTipTypeEnum.Tip_Warning
            m_ManagedToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Case ToolTipTypeEnum.Tip_Error
            m_ManagedToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Error
        Case Else
            m_ManagedToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.None
    End Select

    ' SetToolTip registers the text for hovering. Show displays it at once for 4000 ms at the
    ' control's client centre; a 200x30 control gives the point (100,15).
    m_ManagedToolTip.SetToolTip(mControl, mToolTipText)
    m_ManagedToolTip.Show(mToolTipText, mControl, System.Math.Max(0, mControl.Width \ 2), System.Math.Max(0, mControl.Height \ 2), 4000)

    m_CurrentToolTipControl = mControl
    m_MousePos.x = mCurPos.x
    m_MousePos.Y = mCurPos.Y
End Sub

Private Sub RemoveToolTip()
    'Destroys a given Tooltip if one exists
    On Error Resume Next

    ' Hide, then blank the text, so the tip neither stays up nor reappears when the mouse next
    ' hovers over that control.
    If m_ManagedToolTip IsNot Nothing AndAlso m_CurrentToolTipControl IsNot Nothing Then
        m_ManagedToolTip.Hide(m_CurrentToolTipControl)
        m_ManagedToolTip.SetToolTip(m_CurrentToolTipControl, String.Empty)
        m_CurrentToolTipControl = Nothing
    End If

    ' A nonzero Integer handle is treated as True here.
    If m_ToolTipHwnd Then
        DestroyWindow(m_ToolTipHwnd)
        m_ToolTipHwnd = 0
        m_ToolTipInfo = Nothing
    End If
End Sub

''' <summary>
''' Returns the RGB value for an OLE color; any nonzero result from OleTranslateColor makes the
''' function return -1 instead.
''' </summary>
Public Function TranslateColor(ByVal lcolor As Integer) As Integer
    On Error Resume Next
    If OleTranslateColor(lcolor, 0, TranslateColor) Then TranslateColor = -1
End Function

End Module

#End Region

Partial Module Module3

    ''' <summary>
    ''' Mtable names the bill header table and Dtable the bill detail table that feed the report.
    ''' Leaving any of the dialogs without the confirm box ticked ends the report early.
    ''' </summary>
    Public Sub pmsBillGodownWiseReport(ByVal Mtable As String, ByVal Dtable As String)
        ' Errors are skipped line by line, so a failed query or dialog call leaves the variables
        ' it would have set unchanged.
        On Error Resume Next

        Dim conpms As New ADODB.Connection
        Dim a, b, c, e, f, g, h, i, l, m, sno As Object
        conpms.Open(ADOStrcnn)

        Dim strdate1, strdate2, sql, sql2, stockrs, partyrs, tmprs, UnitRs As String
        Dim BRs As String
        Dim j As Object

        Dim tstring1, tstring2, tstring3, stmRptFile, Printhead, stmTitle, stm3Gdnw As String
        Dim InvList, InvList2 As String
        Dim APRs As ADODB.Recordset
        strdate1 = ""
        strdate2 = ""
        InvList = ""
        InvList2 = ""
        stmRptFile = ""
        Printhead = ""
        stmTitle = ""
        stm3Gdnw = ""


        cdt1 = a
        cdt2 = b
        APRs = New ADODB.Recordset
        sql = "SELECT yearfrom, yearto,prefix From company"
        ' Cursor type 3 is a static cursor; the lock type is left unspecified.
        APRs.Open(sql, conpms, 3, -1)

        ' cdt1 and cdt2 are not local. They take the company year bounds before the date dialog
        ' and are formatted after it, so the range used is whatever they hold when the dialog
        ' returns.
        cdt1 = APRs("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = APRs("yearto").Value
        cdt1.AddDays(1)
        APRs.Close()

        ' A dialog result of 5 ends the report.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        ' Dates go into Access-style #MM/dd/yyyy# literals, whatever the machine's locale.
        strdate1 = Format(cdt1, "MM/dd/yyyy")
        strdate2 = Format(cdt2, "MM/dd/yyyy")

        ' The picker's first grid lists invoice numbers in the date range, and its second lists
        ' godown names.
        sql = "SELECT Invno FROM Sale where invdate between #" & strdate1 & "# and #" & strdate2 & "# order by invdate,AutoInc"
        c = "1"
        e = "3000"
        f = "SELECT INVNO"
        sql2 = "SELECT GodownName FROM GODOWN ORDER BY GodownName"
        g = "4000"
        h = "1"
        i = "SELECT GODOWN"
        l = "Select Invoice Type Party Wise "
        Sk_LoadCusparty(sql, 0, f, e, c, 1, conpms, 0, "", "", sql2, 0, i, g, h, 1, conpms, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, l, "")
        If Not SK_FrmCusparty.cbCheckReject.Checked Then Exit Sub
        m = 0
        ' A grid with one row holds only its header, so there is nothing to pick.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        For sno = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' Column 1 holds the tick flag and column 2 the value. Single quotes are doubled so
            ' each value stays a valid quoted SQL literal.
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(sno, 1) = 1 Then
                If InvList = "" Then
                    InvList = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(sno, 2), "'", "''") & "'"
                Else
                    InvList = InvList & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(sno, 2), "'", "''") & "'"
                End If
                j = j + 1
                m = m + 1
            End If
        Next


        ' When nothing is ticked, every listed invoice is used; three unticked rows A, B and C
        ' give 'A','B','C'.
        If m = 0 Then
            For sno = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

                If InvList = "" Then
                    InvList = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(sno, 2), "'", "''") & "'"
                Else
                    InvList = InvList & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(sno, 2), "'", "''") & "'"
                End If
                j = j + 1

            Next
        End If

        m = 0
        ' Godowns follow the same rule. If the grid is empty, InvList2 stays "" and no godown
        ' filter is added.
        For sno = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(sno, 1) = 1 Then

                If InvList2 = "" Then
                    InvList2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid2.TextMatrix(sno, 2), "'", "''") & "'"
                Else
                    InvList2 = InvList2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid2.TextMatrix(sno, 2), "'", "''") & "'"
                End If
                j = j + 1
                m = m + 1
            End If
        Next
        If m = 0 Then
            For sno = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1

                If InvList2 = "" Then
                    InvList2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid2.TextMatrix(sno, 2), "'", "''") & "'"
                Else
                    InvList2 = InvList2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid2.TextMatrix(sno, 2), "'", "''") & "'"
                End If
                j = j + 1

            Next

        End If
        SK_FrmCusparty.Close()
        If InvList2 <> "" Then
            stm3Gdnw = "And " & "godownname In(" & InvList2 & ")"
        End If

        ' Print formats come from this parameter table, ordered by the numeric value of
        ' partynameprintsize.
        sql = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9081 Order by val(partynameprintsize)"

        l = "Select Print Format RPT"
        Sk_LoadCusparty(sql, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, conpms, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, l, "")


        If Not SK_FrmCusparty.cbCheckReject.Checked Then Exit Sub
        Printhead = ""

        ' Only the first ticked row counts, and its column 3 is the report file name.
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1) = 1 Then
                Printhead = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                Exit For
            End If
        Next

        ' A report file that CheckRPTFile does not find stops the report after a message.
        If CheckRPTFile(Printhead) = False Then
            MsgBox("File Name: " & Printhead & " Does Not Exists!" & vbNewLine &
            "You Can Download The Same File From Brilelio Server!",
            MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()

            Exit Sub
        End If

        stmRptFile = Printhead
        If stmRptFile = "" Then Exit Sub
        SK_FrmCusparty.Close()

        tstring1 = "SELECT * FROM company"
        ' Header rows are filtered only by the date range. Detail rows are filtered by the chosen
        ' invoice numbers and, when godowns were listed, by godown name as well.
        tstring2 = "SELECT * FROM [" & Mtable & "] where invdate between #" & strdate1 & "# and #" & strdate2 & "# order by invdate,AutoInc"
        tstring3 = "select * from " & Dtable & " where Invno In(" & InvList & ") " & stm3Gdnw & " "
        stockrs = "Select * from product"
        UnitRs = "Select * from Stock"
        partyrs = "Select * from Party"
        tmprs = "select * from temp3"
        Dim UnitRs2 As String

        UnitRs2 = "select * from Unit"
        ' The eight queries are joined with "::" in this order (company, header, detail, product,
        ' stock, party, temp3, unit) and passed as one string with the report file and date range.
        BRs = tstring1 & "::" & tstring2 & "::" & tstring3 & "::" & stockrs & "::" & UnitRs & "::" & partyrs & "::" & tmprs & "::" & UnitRs2

        RG_CustomWinPreview(BRs, stmRptFile, cdt1, cdt2, stmTitle, 0, True)
        SK_FrmCusparty.Close()
    End Sub

    Public Sub asCheckBillOnCloudStatus_Thread()
        ' The check runs on its own thread so the caller does not wait for the web call; the
        ' thread is neither joined nor tracked.
        Dim CloudStaus_Invoice_Thread As New Thread(AddressOf asCheckBillOnCloudStatus)
        CloudStaus_Invoice_Thread.Start()
    End Sub
    Public Sub asCheckBillOnCloudStatus()
        Dim strMsg As String = String.Empty
        Try
            Dim Obj As New com.telsavia.pmsWebService

            Dim WebResp As String = String.Empty
            ' Arguments are 18, the registration number, today's date as dd/MM/yyyy and True; only
            ' an exact "OK" reply enables the flag.
            WebResp = Obj.asWSCheckServices(18, asMdlXML.RegistrationNo, Format(Now.Date, "dd/MM/yyyy"), True)
            If WebResp = "OK" Then
                strMsg = Now.ToString + ": Bills on Cloud Active>> Allowed"
                isBillsOnCloudActive = True
            Else
                strMsg = Now.ToString + ": Bills on Cloud Active>> NOT Allowed"
                isBillsOnCloudActive = False
            End If
            ' The status file is overwritten on each successful check, not appended to.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\errorlog\BillsOnCloudStatus.txt", strMsg, False)

        Catch ex As Exception
            ' Only a name-resolution failure clears the flag. Any other exception leaves
            ' isBillsOnCloudActive as it was, and the error message is not written to the file.
            If ex.Message.Contains("The remote name could not be resolved") Then
                strMsg = Now.ToString + ": Error >> " + ex.Message.ToString
                isBillsOnCloudActive = False
            End If
        End Try
    End Sub
End Module
