Option Strict Off

Public Class Startup
    Public Shared Sub Main(CommandLineArguments() As String)
        ' Rethrows an event handler's exception, with its own stack, out of ShowDialog to the Catch below.
        AddHandler Application.ThreadException, Sub(sender, e) System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.Exception).Throw()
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
