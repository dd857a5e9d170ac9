''' <summary>
''' Demo form for NLog logging: Load fetches the "MyLogger" logger into a shared field, button1
''' writes trace and debug entries through it, and button2 raises an exception that escapes its
''' click handler.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Stays Nothing until Load runs.
    ''' </summary>
    Private log As NLog.Logger

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load 'Initialise NLog
        log = NLog.LogManager.GetLogger("MyLogger")
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub button1_Click(sender As Object, e As EventArgs) Handles button1.Click
        log.Trace("Button1 clicked")
        log.Debug("Button1 clicked to do a debug log entry")

    End Sub

    Private Sub button2_Click(sender As Object, e As EventArgs) Handles button2.Click
        ' Cause an error exception to occur
        Dim i As Integer = 0
        ' Decimal division by zero throws DivideByZeroException, so Truncate and CInt never run.
        Dim result As Integer = CInt(Decimal.Truncate(88D / i))
    End Sub
End Class
