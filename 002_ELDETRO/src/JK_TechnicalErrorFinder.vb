''' <summary>
''' Checks whether each assembly the program depends on can be loaded and records every failure in a
''' text log. GenerateTechnicalError calls Reflection.Assembly.Load on a fixed list of full assembly
''' names, with one Try block per name, so a failure does not stop the remaining checks. The message
''' of each failure goes into one shared StringBuilder; a successful load adds nothing, and the
''' loaded assembly is not kept. The collected text is written to
''' OPERATION\errorlog\TechnicalError.txt under the startup folder only when at least one load
''' failed.
''' </summary>
Public Class JK_TechnicalErrorFinder
    Public Function GenerateTechnicalError() As Boolean
        ' Collects the exception messages from every failed load, in the order the names are tried
        ' below.
        Dim mystring As New System.Text.StringBuilder
        Try
            ' The name carries version, culture and public key token, so the load is resolved
            ' against that exact identity, not just the simple name; the result is discarded.
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.ADODB, Version=6.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            ' The exception message names the assembly that could not be loaded, so the log shows
            ' which entry failed without any further text.
            mystring.AppendLine(ex.Message)
            ' The blank line separates one failure's message from the next in the log.
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Microsoft.Office.Interop.Access.Dao, Version=12.0.0.0, Culture=neutral, PublicKeyToken=71e9bce111e9429c")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Microsoft.Office.Interop.Excel, Version=12.0.0.0, Culture=neutral, PublicKeyToken=71e9bce111e9429c")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("CrystalDecisions.CrystalReports.Engine, Version=13.0.2000.0, Culture=neutral, PublicKeyToken=692fbea5521e1304")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("CrystalDecisions.Shared, Version=13.0.2000.0, Culture=neutral, PublicKeyToken=692fbea5521e1304")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("CrystalDecisions.Windows.Forms, Version=13.0.2000.0, Culture=neutral, PublicKeyToken=692fbea5521e1304")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.CRAXDDRT, Version=9.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.MSHierarchicalFlexGridLib, Version=6.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxMSHFlexGridArray, Version=1.0.6583.23865, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.MSFlexGridLib, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.MSHierarchicalFlexGridLib, Version=6.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.MSFlexGridLib, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.IWshRuntimeLibrary, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            ' A framework assembly is probed the same way as the interop and add-on assemblies; an
            ' entry failing here shows up in the log like any other.
            Dim myobjval As Object = Reflection.Assembly.Load("System.Data, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.MSComCtl2, Version=2.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.CRUFLPRINT, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Interop.ADOX, Version=2.8.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.MSCommLib, Version=1.1.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.MSComCtl2, Version=2.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.MSChart20Lib, Version=2.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("AxInterop.Microsoft.Vbe.Interop.Forms, Version=11.0.0.0, Culture=neutral, PublicKeyToken=null")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Microsoft.Vbe.Interop.Forms, Version=11.0.0.0, Culture=neutral, PublicKeyToken=71e9bce111e9429c")
        Catch ex As Exception
            mystring.AppendLine(ex.Message)
            mystring.AppendLine()
        End Try
        Try
            Dim myobjval As Object = Reflection.Assembly.Load("Microsoft.Vbe.Interop, Version=12.0.0.0, Culture=neutral, PublicKeyToken=71e9bce111e9429c")
        Catch ex As Exception
            ' The last block adds no blank line after its message, so the log ends right after the
            ' final message line.
            mystring.AppendLine(ex.Message)
        End Try
        ' The builder stays empty when every load succeeds, so no file is written and any log from
        ' an earlier run is left as it was.
        If mystring.Length > 0 Then
            ' Passing False overwrites the file, so it holds only the failures from this run; an
            ' exception while writing is not caught here and goes to the caller.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\errorlog\TechnicalError.txt", mystring.ToString, False)
        End If
    End Function
End Class
