Imports System.Threading
Imports System.IO

''' <summary>
''' Application-wide runtime error handling that complements GlobalErrorHandler.
''' 
''' The module provides:
''' - Application.ThreadException handler for WinForms UI thread exceptions
''' - AppDomain.UnhandledException handler for background thread exceptions
''' - TaskScheduler.UnobservedTaskException handler for unobserved task exceptions
''' - Initialize() method to register all handlers
''' 
''' Every captured exception is written to a local runtime log file and passed on
''' to GlobalErrorHandler.LogMessage().
''' </summary>
Friend Module RuntimeGlobalErrorHandler

    ''' <summary>
    ''' 0 until Initialize first runs, then 1. It is an Integer so Interlocked.Exchange can test and
    ''' set it in one step.
    ''' </summary>
    Private _initialized As Integer = 0

    ''' <summary>
    ''' Registers the global exception handlers.
    ''' Runs only once even if called multiple times.
    ''' </summary>
    Public Sub Initialize()
        ' Ensure initialization happens only once using thread-safe Interlocked operation
        If Interlocked.Exchange(_initialized, 1) = 1 Then Return

        ' Handlers added before a failure stay registered. The flag is already 1, so a later call
        ' will not retry.
        Try
            ' Register WinForms thread exception handler
            AddHandler Application.ThreadException, AddressOf ApplicationThreadException

            ' Register unhandled exception handler for background threads
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomainUnhandledException

            ' Enable unobserved task exception capture for async/await and Task.Run
            AddHandler TaskScheduler.UnobservedTaskException, AddressOf TaskSchedulerUnobservedTaskException
        Catch
            ' Fail-safe initialization
        End Try
    End Sub

    ''' <summary>
    ''' Handles exceptions that occur on the WinForms UI thread
    ''' </summary>
    ''' <param name="sender">Event sender</param>
    ''' <param name="e">Thread exception event arguments</param>
    Private Sub ApplicationThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ' Only logs; nothing here shows or rethrows the exception.
        Log(e.Exception, "WinForms.Application.ThreadException")
    End Sub

    ''' <summary>
    ''' Handles unhandled exceptions that occur on background threads
    ''' </summary>
    ''' <param name="sender">Event sender</param>
    ''' <param name="e">Unhandled exception event arguments</param>
    Private Sub CurrentDomainUnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        ' ExceptionObject may be a non-Exception object; such values are not logged.
        Dim ex = TryCast(e.ExceptionObject, Exception)
        If ex IsNot Nothing Then Log(ex, "UnhandledException")
    End Sub

    ''' <summary>
    ''' Handles exceptions from unobserved async/await and Task operations
    ''' </summary>
    ''' <param name="sender">Event sender</param>
    ''' <param name="e">Unobserved task exception event arguments</param>
    Private Sub TaskSchedulerUnobservedTaskException(ByVal sender As Object, ByVal e As UnobservedTaskExceptionEventArgs)
        Try
            Log(e.Exception, "UnobservedTaskException")
            ' Marks the exception observed so the runtime's unobserved-exception policy does not
            ' apply to it.
            e.SetObserved() ' mark the exception as observed
        Catch
            ' Fail-safe handler
        End Try
    End Sub

    ''' <summary>
    ''' Logs runtime exceptions to the runtime log and through GlobalErrorHandler.LogMessage()
    ''' </summary>
    ''' <param name="ex">The exception to log</param>
    ''' <param name="context">Context string: ThreadException, UnhandledException, etc.</param>
    Public Sub Log(ByVal ex As Exception, Optional ByVal context As String = "ERROR")
        If ex Is Nothing Then Exit Sub

        Try
            ' Line format is "yyyy-MM-dd HH:mm:ss [context] text" in local time; ex.ToString()
            ' adds type, message and stack trace.
            Dim message As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}", DateTime.Now, context, ex)
            WriteRuntimeLog(message)
            ' The file is written first; if that throws, LogMessage is skipped for this entry.
            GlobalErrorHandler.LogMessage(message, context, "RuntimeGlobalErrorHandler")
        Catch
            ' Fail-safe logging
        End Try
    End Sub

    ''' <summary>
    ''' Logs custom runtime information to the runtime log and through GlobalErrorHandler.LogMessage()
    ''' </summary>
    ''' <param name="messageText">Custom runtime message</param>
    ''' <param name="context">Context string: INFO, WARNING, etc.</param>
    Public Sub Log(ByVal messageText As String, Optional ByVal context As String = "INFO")
        Try
            ' A null message is logged as empty text after the context.
            Dim message As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}", DateTime.Now, context, If(messageText, String.Empty))
            WriteRuntimeLog(message)
            GlobalErrorHandler.LogMessage(message, context, "RuntimeGlobalErrorHandler")
        Catch
            ' Fail-safe logging
        End Try
    End Sub

    Private Sub WriteRuntimeLog(ByVal message As String)
        ' Per-user local application data folder; CreateDirectory does nothing if it already
        ' exists. Errors reach the caller's Try.
        Dim baseFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "PmsFlotingReportSystem")
        Directory.CreateDirectory(baseFolder)

        Dim logPath As String = Path.Combine(baseFolder, "runtime-errors.log")
        File.AppendAllText(logPath, String.Format("{0}{1}", message, Environment.NewLine))
    End Sub


End Module
