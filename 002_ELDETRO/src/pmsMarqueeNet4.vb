Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

' The "highlighted points" ticker of the main window. A worker thread reads the data for the chosen
' mode and writes it to expMarquee.txt and expMarquee.html in the program folder (records joined by
' ". || " inside a <marquee> element, the shape MDIFormNew's record limit reads); RefreshMarquee
' puts the text in the ticker box. Modes: 1 batches near expiry, 2 sold-out priced products.
Namespace Global.pmsMarqueeNet4

    Public Class ScrollOption
        Public Enum ScrollOptionEnum
            ExpPoint = 1
            SoldOutPriced = 2
            SoldOutPromo = 3
            ShortListedCust = 4
            ImportantData = 5
            ExpiryScroll = 6
            scrollexpiry = 7
            ShortListScroll = 8
            ImportantDateWise = 9
            POUTScroll = 10
            Scroll_Out = 11
            shortCode = 12
            FullColor = 13
            DownLoaded = 14
        End Enum

        ''' <summary>
        ''' The data mode (1 to 5) an option stands for; 0 for the display-only options.
        ''' </summary>
        Public Shared Function DataMode(ByVal opt As ScrollOptionEnum) As Integer
            Select Case opt
                Case ScrollOptionEnum.ExpPoint, ScrollOptionEnum.ExpiryScroll, ScrollOptionEnum.scrollexpiry : Return 1
                Case ScrollOptionEnum.SoldOutPriced : Return 2
                Case ScrollOptionEnum.SoldOutPromo : Return 3
                Case ScrollOptionEnum.ShortListedCust, ScrollOptionEnum.ShortListScroll : Return 4
                Case ScrollOptionEnum.ImportantData, ScrollOptionEnum.ImportantDateWise : Return 5
                Case Else : Return 0
            End Select
        End Function
    End Class

    Public Class ExpiryMarquee

        ''' <summary>Days ahead within which a batch counts as near expiry.</summary>
        Public Property ExpiryDays As Integer = 90

        ''' <summary>Raised by the worker: busy flag, percent done, status text.</summary>
        Public Event WorkStateChanged(ByVal isBusy As Boolean, ByVal progressPercent As Integer, ByVal statusText As String)

        Private Const ModeParameter As String = "MARQUEESCROLL"
        Private _conStr As String = String.Empty
        Private _operator As String = String.Empty
        Private _mode As Integer
        Private _worker As Thread
        Private _cancel As Boolean

        Public Shared ReadOnly Property TextFile As String
            Get
                Return Path.Combine(Application.StartupPath, "expMarquee.txt")
            End Get
        End Property

        Public Shared ReadOnly Property HtmlFile As String
            Get
                Return Path.Combine(Application.StartupPath, "expMarquee.html")
            End Get
        End Property

        ''' <summary>
        ''' Takes the company database (Data Source and password) and the operator.
        ''' </summary>
        Public Sub Main(ByVal connectionString As String, ByVal operatorName As String)
            _conStr = If(connectionString, "")
            If _conStr <> "" AndAlso _conStr.IndexOf("Provider=", StringComparison.OrdinalIgnoreCase) < 0 Then
                _conStr = "Provider=Microsoft.ACE.OLEDB.12.0;" & _conStr
            End If
            _operator = If(operatorName, "")
        End Sub

        ''' <summary>Saves the chosen option as the company's ticker setting (parameter2 MARQUEESCROLL).</summary>
        Public Sub ScrollDataSave(ByVal opt As ScrollOption.ScrollOptionEnum)
            Using cn As New OleDbConnection(_conStr)
                cn.Open()
                Using del As New OleDbCommand("delete from parameter2 where ucase(FieldName1) = ?", cn)
                    del.Parameters.AddWithValue("?", ModeParameter)
                    del.ExecuteNonQuery()
                End Using
                Using ins As New OleDbCommand("insert into parameter2 (FieldName1, FieldValue1) values (?, ?)", cn)
                    ins.Parameters.AddWithValue("?", ModeParameter)
                    ins.Parameters.AddWithValue("?", CInt(opt))
                    ins.ExecuteNonQuery()
                End Using
            End Using
            If ScrollOption.DataMode(opt) > 0 Then _mode = ScrollOption.DataMode(opt)
        End Sub

        ''' <summary>The saved data mode (1 to 5), or 0 when none is saved.</summary>
        Public Function GetScrollData() As Integer
            Try
                Using cn As New OleDbConnection(_conStr)
                    cn.Open()
                    Using cmd As New OleDbCommand("select FieldValue1 from parameter2 where ucase(FieldName1) = ?", cn)
                        cmd.Parameters.AddWithValue("?", ModeParameter)
                        Dim v As Object = cmd.ExecuteScalar()
                        If v Is Nothing OrElse IsDBNull(v) Then Return 0
                        Return ScrollOption.DataMode(CType(CInt(v), ScrollOption.ScrollOptionEnum))
                    End Using
                End Using
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>The mode the next ProcessStart loads.</summary>
        Public Sub SetExplicitScrollMode(ByVal mode As Integer)
            _mode = mode
        End Sub

        ''' <summary>Starts the worker that writes the ticker files for the current mode.</summary>
        Public Sub ProcessStart()
            ProcessClose()
            _cancel = False
            Dim mode As Integer = If(_mode > 0, _mode, GetScrollData())
            If mode = 0 Then mode = 1
            _worker = New Thread(Sub() Work(mode))
            _worker.IsBackground = True
            _worker.Name = "ExpiryMarquee"
            _worker.Start()
        End Sub

        ''' <summary>Stops a running worker.</summary>
        Public Sub ProcessClose()
            _cancel = True
            If _worker IsNot Nothing AndAlso _worker.IsAlive Then _worker.Join(2000)
            _worker = Nothing
        End Sub

        ''' <summary>True when the last run left a ticker page (expMarquee.html).</summary>
        Public Function extractExpMarqueeFile() As Boolean
            Return File.Exists(HtmlFile)
        End Function

        ''' <summary>Shows the ticker text in the host box.</summary>
        Public Sub RefreshMarquee(ByVal host As Object)
            Dim text As String = If(File.Exists(TextFile), File.ReadAllText(TextFile), "")
            If TypeOf host Is Control Then
                DirectCast(host, Control).Text = text
            ElseIf host IsNot Nothing Then
                host.Text = text
            End If
        End Sub

        Private Sub Work(ByVal mode As Integer)
            RaiseEvent WorkStateChanged(True, 0, "Preparing highlighted point data...")
            Try
                Dim header As String = Nothing
                Dim records As List(Of String) = LoadRecords(mode, header)
                If records IsNot Nothing AndAlso Not _cancel Then
                    RaiseEvent WorkStateChanged(True, 80, "Writing highlighted point data...")
                    Dim body As String = header & ". || " & String.Join(". || ", records)
                    File.WriteAllText(HtmlFile, "<html><body><marquee scrollamount=""3"">" & Security.SecurityElement.Escape(body) & "</marquee></body></html>")
                    File.WriteAllText(TextFile, body)
                End If
            Catch ex As Exception
                Debug.WriteLine("Marquee data not written: " & ex.Message)
            End Try
            ' A mode without data leaves the files untouched; the main window then treats the run
            ' as one that produced nothing.
            RaiseEvent WorkStateChanged(False, 100, "Highlighted point data ready.")
        End Sub

        Private Function LoadRecords(ByVal mode As Integer, ByRef header As String) As List(Of String)
            Dim records As New List(Of String)
            Using cn As New OleDbConnection(_conStr)
                cn.Open()
                Select Case mode
                    Case 1
                        header = "Expiring within " & ExpiryDays & " days"
                        Using cmd As New OleDbCommand("select p.pname, s.batchno, s.expdate, s.quantity from stock as s inner join product as p on s.pno1 = p.pno1 where s.quantity > 0 and s.expdate <= ? order by s.expdate", cn)
                            cmd.Parameters.AddWithValue("?", Today.AddDays(ExpiryDays))
                            Using dr As OleDbDataReader = cmd.ExecuteReader()
                                While dr.Read() AndAlso Not _cancel
                                    records.Add(Convert.ToString(dr(0)).Trim() & " B:" & Convert.ToString(dr(1)).Trim() &
                                                " Exp:" & If(IsDate(dr(2)), Format(CDate(dr(2)), "MM/yy"), "") & " Qty:" & Convert.ToString(dr(3)))
                                End While
                            End Using
                        End Using
                    Case 2
                        header = "Sold out"
                        Using cmd As New OleDbCommand("select p.pname, max(s.salerate) from stock as s inner join product as p on s.pno1 = p.pno1 group by p.pno1, p.pname having sum(s.quantity) <= 0 and max(s.salerate) > 0 order by p.pname", cn)
                            Using dr As OleDbDataReader = cmd.ExecuteReader()
                                While dr.Read() AndAlso Not _cancel
                                    records.Add(Convert.ToString(dr(0)).Trim() & " Rate:" & Format(Val(Convert.ToString(dr(1))), "0.00"))
                                End While
                            End Using
                        End Using
                    Case Else
                        ' Modes 3 to 5 (sold-out promotions, short-listed customers, important
                        ' data) are not produced here: no caller shows which records they hold.
                        Return Nothing
                End Select
            End Using
            Return records
        End Function

    End Class

End Namespace
