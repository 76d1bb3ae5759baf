' Reads settings rows from the parameter2 table into module-level flags and serial-port values,
' and acts on them. It offers multi-window mode when a form is already open, switches the MDIForm1
' timers and marquee, writes two lines to a serial line display, and creates an opening stock
' batch. asDisplayInfoOnLED relies on the flags and port values that asVerifyLINEDISPLAY fills in.
' Most routines use Resume Next, so a failing statement is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms

Partial Module pms

    Public Function asSetMultiWindowAuto(ByVal asFormName As String, ByVal InvoiceType As String) As Boolean
        On Error GoTo ErrHandler
        Dim objTemp As Object
        Dim flgopen As String = String.Empty
        ' The open-check result is split on "|PMS|". A numeric first part greater than zero counts
        ' as the form being already open.
        flgopen = SK_ModFunctions.asCheckFormIsOpened(asFormName)
        Dim flgs() As String

        flgs = Split(flgopen, "|PMS|")
        Dim sSql As String = String.Empty
        Dim rsPram As ADODB.Recordset
        sSql = ""

        Dim UseNewForm As Boolean = False
        ' The prompt is offered only when NEWFORMALERT has fieldvalue1 = 1. If that row is
        ' missing, UseNewForm stays False and the function returns False.
        Dim drparamFiltered() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='NEWFORMALERT'", False, 0, False)
        If drparamFiltered.Length > 0 Then
            If CDbl(drparamFiltered(0)("fieldvalue1").ToString) = 1 Then
                UseNewForm = True
            End If
        End If
        rsPram = New ADODB.Recordset
        If UseNewForm = True Then
            If Val(flgs(0)) > 0 Then
                ' vbDefaultButton2 makes No the default, so pressing Enter keeps single-window
                ' mode.
                If (vbYes = MsgBox("The form for " & InvoiceType & " you are trying to open, allready opened." & vbCr & vbCr & vbCr & "Do you want to activate Multi Window Option to open more forms?" & vbCr & vbCr & "Note: If you press/click 'Yes' then all the entry forms can be opened in multi window mode.", vbQuestion + vbYesNo + vbDefaultButton2, "Confirm Multi Window")) Then
                    ' Besides the return value, the choice is set in UseMultiWindow for this
                    ' session and written to USEMULTIWINDOW so that it persists.
                    asSetMultiWindowAuto = True
                    UseMultiWindow = True

                    sSql = ""
                    sSql = "Select * from parameter2 where fieldname1='USEMULTIWINDOW'"
                    rsPram.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    ' An existing row is updated only when it is still 0. A missing row is
                    ' inserted with value 1, so repeated calls never add a second row.
                    If rsPram.RecordCount > 0 Then
                        'edit
                        If rsPram.Fields("fieldvalue1").Value = 0 Then
                            G_Con.Execute("Update parameter2 set fieldvalue1=1 where fieldname1='USEMULTIWINDOW'")
                        End If
                    Else
                        'add
                        G_Con.Execute("insert into parameter2(fieldname1,fieldvalue1)values('USEMULTIWINDOW',1)")
                    End If
                    If Not rsPram Is Nothing Then

                        rsPram.Close()

                    End If

                    Exit Function
                End If
            End If
        End If
        ' Every path other than a Yes answer ends here and returns False.
        asSetMultiWindowAuto = False
        flgopen = Nothing
        flgs = Nothing
        objTemp = Nothing
        rsPram = Nothing
        UseNewForm = False
        Exit Function
ErrHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Picture1 and Timer1/Timer2 always get the passed states first. Timer3 to Timer7 and
    ''' TimerSaver are set the same way on both branches.
    ''' </summary>
    Public Function asSetTimerSetting(ByVal tm1 As Boolean, ByVal tm2 As Boolean, ByVal tm3 As Boolean, ByVal tm4 As Boolean, ByVal tm5 As Boolean, ByVal tm6 As Boolean, ByVal tm7 As Boolean, ByVal tm8 As Boolean, ByVal pic1State As Boolean)
        On Error Resume Next


        If KbModCommonForAll.GetParameterDataTable("scrollexpiry", False, 0) = False Then

            MDIForm1.Picture1.Visible = pic1State
            MDIForm1.Timer1.Enabled = tm1
            MDIForm1.Timer2.Enabled = tm2

        Else

            MDIForm1.Picture1.Visible = pic1State
            MDIForm1.Timer1.Enabled = tm1
            MDIForm1.Timer2.Enabled = tm2

            ' When scrollexpiry is on, this overrides the pic1State just applied, so the picture
            ' and browser are always shown for the marquee.
            MDIForm1.Picture1.Visible = True
            MDIForm1.WebBrowser1.Visible = True

            MDIForm1.pmsCallMarquee()
        End If

        MDIForm1.Timer3.Enabled = tm3
        MDIForm1.Timer4.Enabled = tm4
        MDIForm1.Timer5.Enabled = tm5
        MDIForm1.Timer6.Enabled = tm6
        MDIForm1.Timer7.Enabled = tm7
        MDIForm1.TimerSaver.Enabled = tm8
    End Function

    Public Sub asVerifyLINEDISPLAY()
        On Error Resume Next
        ' Defaults are set before the lookups, so a missing row leaves port 1 at 9600,n,8,1.
        LineDisplayPort = 1
        LineCommPortSetting = "9600,n,8,1"
        LineDisplayPortTOUT = 1
        LineCommPortSettingTOUT = "9600,n,8,1"
        ' The filter accepts any fieldvalue1 above 0, but only the value 1 switches the display
        ' on. A value such as 2 leaves UseLineDisplay as it was.
        Dim drparamFiltered() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='SALELINEDISPLAY' AND FIELDVALUE1>0", False, 0, False)
        If drparamFiltered.Length > 0 Then
            If IsDBNull(drparamFiltered(0)("fieldvalue1").ToString) Then
                UseLineDisplay = False
            Else
                If drparamFiltered(0)("fieldvalue1").ToString = 1 Then
                    UseLineDisplay = True
                    ' The port number comes from FiledValue2 and the MSComm settings string from
                    ' FiledUsedName on the same row.
                    LineDisplayPort = Val(drparamFiltered(0)("FiledValue2").ToString)
                    LineCommPortSetting = drparamFiltered(0)("FiledUsedName").ToString
                End If
            End If
        Else
            UseLineDisplay = False
        End If
        ' Same lookup for the TOUT display, filling its own set of port fields.
        drparamFiltered = KbModCommonForAll.GetParameter2DataTable("fieldname1='TOUTLINEDISPLAY' AND FIELDVALUE1>0", False, 0, False)
        If drparamFiltered.Length > 0 Then
            If IsDBNull(drparamFiltered(0)("fieldvalue1").ToString) Then
                UseLineDisplayTOUT = False
            Else
                If drparamFiltered(0)("fieldvalue1").ToString = 1 Then
                    UseLineDisplayTOUT = True
                    LineDisplayPortTOUT = Val(drparamFiltered(0)("FiledValue2").ToString)
                    LineCommPortSettingTOUT = drparamFiltered(0)("FiledUsedName").ToString
                End If
            End If
        Else
            UseLineDisplayTOUT = False
        End If

        ' This only ever sets UseDateInDMY to True. It is never reset to False here.
        drparamFiltered = KbModCommonForAll.GetParameter2DataTable("fieldname1='UseExpDateInDMY' AND FIELDVALUE1=1", False, 0, False)
        If drparamFiltered.Length > 0 Then UseDateInDMY = True

        ' Val of a blank FiledValue2 gives 0, so a row without a port falls back to port 1. A
        ' blank settings column likewise falls back to 9600,n,8,1.
        If LineDisplayPort = 0 Then LineDisplayPort = 1
        If LineCommPortSetting = "" Then LineCommPortSetting = "9600,n,8,1"


        If LineDisplayPortTOUT = 0 Then LineDisplayPortTOUT = 1
        If LineCommPortSettingTOUT = "" Then LineCommPortSettingTOUT = "9600,n,8,1"
        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' tp 0 uses the sale display settings and tp 1 the TOUT settings. Any other tp returns without
    ''' output, as does a display that is switched off.
    ''' </summary>
    Public Sub asDisplayInfoOnLED(ByRef MSComm1 As AxMSCommLib.AxMSComm, ByVal asFirstMsg As String, ByVal asSecondMsg As String, Optional ByVal tp As Short = 0)
        On Error Resume Next
        Dim Bottom, Top As String
        Bottom = String.Empty
        Top = String.Empty


        If tp = 0 Then
            If UseLineDisplay = False Then Exit Sub
        ElseIf tp = 1 Then
            If UseLineDisplayTOUT = False Then Exit Sub
        Else
            Exit Sub
        End If
        ' The port is closed first so that CommPort and Settings can be changed, because MSComm
        ' rejects those changes while the port is open.
        If MSComm1.PortOpen = True Then

            MSComm1.PortOpen = False
        End If

        Dim tport, tremark As String
        tport = String.Empty
        tremark = String.Empty
        If tp = 0 Then
            tport = LineDisplayPort
            tremark = LineCommPortSetting
        Else
            tport = LineDisplayPortTOUT
            tremark = LineCommPortSettingTOUT
        End If

        MSComm1.CommPort = tport
        MSComm1.Settings = tremark


        MSComm1.PortOpen = True
        MSComm1.Output = Chr(12) ' first clear LED screen
        Top = asFirstMsg
        Bottom = asSecondMsg

        MSComm1.Output = ""
        MSComm1.Output = Top

        MSComm1.Output = ""
        MSComm1.Output = Bottom

        ' The port is closed after each message so the next call, possibly for the other display,
        ' can reconfigure it.
        MSComm1.PortOpen = False
        tport = Nothing
        tremark = Nothing
        Bottom = Nothing
        Top = Nothing

    End Sub

    ''' <summary>
    ''' Creates a batch only when no STOCK row has the same pno1 and trimmed batch number. A
    ''' duplicate call does nothing.
    ''' </summary>
    Public Sub asCreateBatch(ByVal Pno1 As Integer, ByVal BatchNo As String, ByVal MRP As Double, ByVal salerate As Double, ByVal quantity As Double, ByVal saleTax As String, ByVal GodownName As String, ByVal entdate As String, Optional ByVal asExpDate As String = "")
        On Error GoTo ErrHandler
        Dim ssql As String = String.Empty
        If BatchNo Is Nothing Then BatchNo = ""
        ' Quotes are doubled so the batch number can sit inside the SQL string literals below.
        Dim batchtarget As String = BatchNo.Trim.Replace("'", "''")
        ssql = "Select * from stock where pno1=" & Pno1 & " and Trim(batchno)='" & batchtarget & "'"
        Dim rsstock As New ADODB.Recordset
        rsstock.Open(ssql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If rsstock.RecordCount > 0 Then
            If Not rsstock Is Nothing Then
                rsstock.Close()
            End If
            Exit Sub
        End If
        Dim Dstr As String = String.Empty
        Dstr = "NULL"
        If asExpDate <> "" Then
            ' Any # in the expiry text is stripped and the text is rewrapped as a # date literal
            ' unchanged. Unlike entdate, it is not reformatted.
            Dstr = "#" & Replace(asExpDate, "#", "") & "#"
        End If
        ' The opening record carries the godown. The STOCK record below carries the entry date
        ' instead.
        ssql = "Insert into prodstockopening (pno1,batchno,quantity,mrp,salerate,godownname,expdate) values(" & Pno1 & ",'" & batchtarget & "'," & quantity & "," & MRP & "," & salerate & ",'" & Replace(GodownName, "'", "''") & "'," & Dstr & ")"
        G_Con.Execute(ssql)
        Dim entdatestr As String = String.Empty
        ' "/  /" is treated as an empty masked date, so it is stored as NULL like a blank string.
        If Trim(entdate) = "" Or Trim(entdate) = "/  /" Then
            entdatestr = "NULL"
        Else
            ' CDate parses the text and Format rewrites it as MM/dd/yyyy inside # delimiters.
            entdatestr = "#" & Format(CDate(entdate), "MM/dd/yyyy") & "#"
        End If
        ssql = "Insert into STOCK (pno1,batchno,quantity,mrp,salerate,entdate,expdate) values(" & Pno1 & ",'" & batchtarget & "'," & quantity & "," & MRP & "," & salerate & "," & entdatestr & "," & Dstr & ")"
        ' Because errors resume next, a failed opening insert does not stop this STOCK insert.
        G_Con.Execute(ssql)
        rsstock = Nothing
        entdatestr = Nothing : Dstr = Nothing : ssql = Nothing
        Exit Sub
ErrHandler:
        Resume Next
    End Sub
    ''' <summary>
    ''' Reads FiledValue2 of DOTNETVER and trims it. DotNetVal changes only for 2.0, 3.5, 4.0 or
    ''' 4.5; any other text keeps its previous value.
    ''' </summary>
    Public Sub asCheckFrameworkVersion()
        On Error GoTo ErrPart
        Dim val As String = String.Empty
        val = ""
        Dim drparamFiltered() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='DOTNETVER'", False, 0, False)
        If drparamFiltered.Length > 0 Then

            If Not IsDBNull(drparamFiltered(0)("FiledValue2").ToString) Then
                val = drparamFiltered(0)("FiledValue2").ToString
            End If
        End If
        val = LTrim(RTrim(val))
        If (val = "2.0") Or (val = "3.5") Or (val = "4.0") Or (val = "4.5") Then
            DotNetVal = val
        End If

        val = Nothing
        Exit Sub
ErrPart:
        Resume Next
    End Sub

    ''' <summary>
    ''' BatchWiseTaxPlan becomes True only when fieldvalue1 converts to 1. A missing row, or a
    ''' non-numeric value whose conversion error is skipped, leaves val at 0 and gives False.
    ''' </summary>
    Public Sub asCheckGlobalVariableSetting()
        On Error GoTo ErrPart
        Dim val As Integer = 0

        Dim drparamFiltered() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='BATCHWISETAXPLAN'", False, 0, False)
        If drparamFiltered.Length > 0 Then

            If Not IsDBNull(drparamFiltered(0)("fieldvalue1").ToString) Then
                val = drparamFiltered(0)("fieldvalue1").ToString
            End If
        End If

        If val = 1 Then
            BatchWiseTaxPlan = True
        Else
            BatchWiseTaxPlan = False
        End If
        val = Nothing
        Exit Sub
ErrPart:
        Resume Next
    End Sub


End Module
