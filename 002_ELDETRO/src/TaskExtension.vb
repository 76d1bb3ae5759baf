''' <summary>
''' Runs work on a pool thread without waiting for it; an error in it is logged, not raised.
''' </summary>
Module TaskExtension
    Public Sub Fire(ByVal Work As Action)
        Task.Run(Sub()
                     Try
                         Work()
                     Catch ex As Exception
                         GlobalErrorHandler.LogMessage(ex.Message, "TaskExtension.Fire", "TaskExtension")
                     End Try
                 End Sub)
    End Sub
End Module
