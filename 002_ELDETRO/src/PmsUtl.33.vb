Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Threading

' The user-activity log (table Userlog, the columns WriteUserlog_Sql in pmsCommon.vb writes), the
' popup option values of AS_LoadPopUp_081011, and the Win32 structures of the Declares in PmsUtl.vb.
Partial Module PmsUtl

    ''' <summary>
    ''' Preselected option of AS_LoadPopUp_081011: 0 for the first option, 1 for the second.
    ''' </summary>
    Public Enum AS_enmPopUpOption
        SelectOld = 0
        OptionNew = 1
    End Enum

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer

        ''' <summary>The upgrade wizard's names for Left and Right, used by the older modules.</summary>
        Public Property Left_Renamed As Integer
            Get
                Return Left
            End Get
            Set(value As Integer)
                Left = value
            End Set
        End Property

        Public Property Right_Renamed As Integer
            Get
                Return Right
            End Get
            Set(value As Integer)
                Right = value
            End Set
        End Property
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure CURRENCYFMT
        Public NumDigits As Integer
        Public LeadingZero As Integer
        Public Grouping As Integer
        Public lpDecimalSep As String
        Public lpThousandSep As String
        Public NegativeOrder As Integer
        Public PositiveOrder As Integer
        Public lpCurrencySymbol As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure NOTIFYICONDATA
        Public cbSize As Integer
        Public hwnd As Integer
        Public uID As Integer
        Public uFlags As Integer
        Public uCallbackMessage As Integer
        Public hIcon As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szTip As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure OSVERSIONINFO
        Public dwOSVersionInfoSize As Integer
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        Public dwPlatformId As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> Public szCSDVersion As String
    End Structure

    ''' <summary>
    ''' Entry modes of a user-log line (WriteUserlog's EntryMode).
    ''' </summary>
    Public Class UserLogEnumaration
        Public Enum EntryMode
            Add = 1
            Edit = 2
        End Enum
    End Class

    ''' <summary>
    ''' One product line of a logged voucher: product number, batch, rate, discount, line status
    ''' ("N" new, "M" modified, "D" deleted …) and the line's position in the voucher.
    ''' </summary>
    Public Class UserLogModel
        Public Property Pno1 As Long
        Public Property BatchNo As String
        Public Property Rate As Double
        Public Property Discount As Double
        Public Property Status As String
        Public Property ProductPos As Integer

        Public Sub New(ByVal pno1 As Object, ByVal batchNo As Object, ByVal rate As Object, ByVal discount As Object, ByVal status As Object, ByVal productPos As Object)
            Me.Pno1 = CLng(Val(LogText(pno1)))
            Me.BatchNo = LogText(batchNo)
            Me.Rate = Val(LogText(rate))
            Me.Discount = Val(LogText(discount))
            Me.Status = LogText(status)
            Me.ProductPos = CInt(Val(LogText(productPos)))
        End Sub

        Public Overrides Function ToString() As String
            Return Status & " " & Pno1 & "/" & BatchNo & " rate " & Rate & " disc " & Discount & " pos " & ProductPos
        End Function
    End Class

    ''' <summary>
    ''' A user-log line prepared while a voucher is saved (PrepareUserlogWorkItem), queued, and
    ''' written once the save releases it (ReleasePreparedUserlog).
    ''' </summary>
    Public Class UserLogWorkItem
        Friend Sequence As Long
        Friend QueuedAt As DateTime
        Friend Released As Boolean
        Friend Written As Boolean
        Public Property ModuleName As String
        Public Property RecNo As String
        Public Property RecType As String
        Public Property Values As String()
        Public Property Products As List(Of UserLogModel)
        Public Property EntryMode As Integer
        Public Property ScreenCode As Integer
        Public Property OperatorName As String
        Public Property LoggedAt As DateTime
    End Class

    ''' <summary>
    ''' Writes one line to the user log now. ModuleName is the screen or action ("Sale Entry"),
    ''' RecNo the record, RecType the record type ("SALE"); Value1 to Value5 are amounts or notes;
    ''' Products the product lines; EntryMode 1 new, 2 edit, 3 delete; ScreenCode the screen number.
    ''' </summary>
    Public Sub WriteUserlog(ByVal ModuleName As Object, ByVal RecNo As Object, Optional ByVal RecType As Object = "",
                            Optional ByVal Value1 As Object = "", Optional ByVal Value2 As Object = "", Optional ByVal Value3 As Object = "",
                            Optional ByVal Value4 As Object = "", Optional ByVal Value5 As Object = "",
                            Optional ByVal Products As IEnumerable(Of UserLogModel) = Nothing,
                            Optional ByVal EntryMode As Integer = 1, Optional ByVal ScreenCode As Integer = 0)
        WriteUserlogItem(PrepareUserlogWorkItem(ModuleName, RecNo, RecType, Value1, Value2, Value3, Value4, Value5, Products, EntryMode, ScreenCode))
    End Sub

    ''' <summary>
    ''' WriteUserlog on a separate thread, so the screen does not wait for the log.
    ''' </summary>
    Public Sub WriteUserlog_Thread(ByVal ModuleName As Object, ByVal RecNo As Object, Optional ByVal RecType As Object = "",
                                   Optional ByVal Value1 As Object = "", Optional ByVal Value2 As Object = "", Optional ByVal Value3 As Object = "",
                                   Optional ByVal Value4 As Object = "", Optional ByVal Value5 As Object = "",
                                   Optional ByVal Products As IEnumerable(Of UserLogModel) = Nothing,
                                   Optional ByVal EntryMode As Integer = 1, Optional ByVal ScreenCode As Integer = 0)
        Dim item As UserLogWorkItem = PrepareUserlogWorkItem(ModuleName, RecNo, RecType, Value1, Value2, Value3, Value4, Value5, Products, EntryMode, ScreenCode)
        Dim worker As New Thread(Sub() WriteUserlogItem(item))
        worker.Name = "Userlog"
        worker.Start()
    End Sub

    ''' <summary>
    ''' Takes a copy of everything the log line needs (operator, time, product lines) at the moment
    ''' of the save, without writing it.
    ''' </summary>
    Public Function PrepareUserlogWorkItem(ByVal ModuleName As Object, ByVal RecNo As Object, Optional ByVal RecType As Object = "",
                                           Optional ByVal Value1 As Object = "", Optional ByVal Value2 As Object = "", Optional ByVal Value3 As Object = "",
                                           Optional ByVal Value4 As Object = "", Optional ByVal Value5 As Object = "",
                                           Optional ByVal Products As IEnumerable(Of UserLogModel) = Nothing,
                                           Optional ByVal EntryMode As Integer = 1, Optional ByVal ScreenCode As Integer = 0) As UserLogWorkItem
        Dim item As New UserLogWorkItem()
        item.ModuleName = LogText(ModuleName)
        item.RecNo = LogText(RecNo)
        item.RecType = LogText(RecType)
        item.Values = New String() {LogText(Value1), LogText(Value2), LogText(Value3), LogText(Value4), LogText(Value5)}
        item.Products = If(Products Is Nothing, New List(Of UserLogModel), New List(Of UserLogModel)(Products))
        item.EntryMode = EntryMode
        item.ScreenCode = ScreenCode
        item.OperatorName = LogText(pms.LoginOperator)
        item.LoggedAt = Now
        Return item
    End Function

    ''' <summary>
    ''' Puts a prepared line in the queue. The queue's worker writes it after ReleasePreparedUserlog,
    ''' or on its own once it has waited PreparedUserLogForegroundFallbackMs.
    ''' </summary>
    Public Sub QueuePreparedUserlog(ByVal item As UserLogWorkItem)
        If item Is Nothing Then Exit Sub
        SyncLock PreparedUserLogQueueSync
            PreparedUserLogSequence += 1
            item.Sequence = PreparedUserLogSequence
            item.QueuedAt = DateTime.UtcNow
            PreparedUserLogQueue.Enqueue(item)
            If PreparedUserLogWorker Is Nothing OrElse Not PreparedUserLogWorker.IsAlive Then
                PreparedUserLogWorker = New Thread(AddressOf PreparedUserLogLoop)
                PreparedUserLogWorker.Name = "PreparedUserlog"
                PreparedUserLogWorker.Start()
            End If
            Monitor.PulseAll(PreparedUserLogQueueSync)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Lets the queued line be written now that the save has finished. A line that was never
    ''' queued is written here directly.
    ''' </summary>
    Public Sub ReleasePreparedUserlog(ByVal item As UserLogWorkItem)
        If item Is Nothing Then Exit Sub
        Dim writeHere As Boolean
        SyncLock PreparedUserLogQueueSync
            item.Released = True
            writeHere = (item.Sequence = 0 AndAlso Not item.Written)
            If writeHere Then item.Written = True
            Monitor.PulseAll(PreparedUserLogQueueSync)
        End SyncLock
        If writeHere Then WriteUserlogItem(item)
    End Sub

    Private Sub PreparedUserLogLoop()
        Do
            Dim item As UserLogWorkItem
            SyncLock PreparedUserLogQueueSync
                If PreparedUserLogQueue.Count = 0 Then
                    PreparedUserLogWorker = Nothing
                    Exit Sub
                End If
                item = PreparedUserLogQueue.Peek()
                Dim waited As Double = (DateTime.UtcNow - item.QueuedAt).TotalMilliseconds
                If Not item.Released AndAlso waited < PreparedUserLogForegroundFallbackMs Then
                    Monitor.Wait(PreparedUserLogQueueSync, CInt(PreparedUserLogForegroundFallbackMs - waited) + 1)
                    Continue Do
                End If
                PreparedUserLogQueue.Dequeue()
                item.Written = True
            End SyncLock
            WriteUserlogItem(item)
        Loop
    End Sub

    ''' <summary>
    ''' Inserts the line into Userlog. Any failure is dropped: the log never stops the job logged.
    ''' </summary>
    Private Sub WriteUserlogItem(ByVal item As UserLogWorkItem)
        Try
            Using cn As New OleDb.OleDbConnection(pms.ADOStrcnn)
                cn.Open()
                Using cmd As New OleDb.OleDbCommand("insert into Userlog (sno,username,Udate,Utime,Rtype,Recno,cname,action,effectedpage,details) values (0,?,?,?,?,?,?,?,?,?)", cn)
                    cmd.Parameters.AddWithValue("?", item.OperatorName)
                    cmd.Parameters.AddWithValue("?", Format(item.LoggedAt, "yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("?", Format(item.LoggedAt, "hh:mm:ss tt"))
                    cmd.Parameters.AddWithValue("?", item.RecType)
                    cmd.Parameters.AddWithValue("?", item.RecNo)
                    cmd.Parameters.AddWithValue("?", My.Computer.Name)
                    cmd.Parameters.AddWithValue("?", UserLogAction(item.EntryMode))
                    cmd.Parameters.AddWithValue("?", item.ModuleName)
                    cmd.Parameters.AddWithValue("?", UserLogDetails(item))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Debug.WriteLine("Userlog not written: " & ex.Message)
        End Try
    End Sub

    Friend Function UserLogAction(ByVal entryMode As Integer) As String
        Select Case entryMode
            Case 1 : Return "NEW"
            Case 2 : Return "EDIT"
            Case 3 : Return "DELETE"
            Case Else : Return CStr(entryMode)
        End Select
    End Function

    Friend Function UserLogDetails(ByVal item As UserLogWorkItem) As String
        Dim parts As New List(Of String)
        For Each v As String In item.Values
            If v.Trim <> "" Then parts.Add(v.Trim)
        Next
        If item.ScreenCode <> 0 Then parts.Add("Screen " & item.ScreenCode)
        For Each p As UserLogModel In item.Products
            parts.Add(p.ToString())
        Next
        Return String.Join("; ", parts)
    End Function

    Private Function LogText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
        Return Convert.ToString(value)
    End Function

End Module
