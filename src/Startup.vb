Option Strict Off

Public Class Startup
    Public Shared Sub Main(CommandLineArguments() As String)
        Using form As New Form1
            Try
                form.ShowDialog()
            Catch ex As Exception
                Dim log = NLog.LogManager.GetLogger("MyLogger")
                log.Fatal(ex, ex.Message)
                ' Flushes pending entries before the message box blocks and the process exits.
                NLog.LogManager.Shutdown()
                MessageBox.Show(ex.Message, "Fatal error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
End Class
