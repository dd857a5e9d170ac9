' The tests share one class, so xunit runs them one at a time: two Windows Forms message loops at once crash Mono.
<TestCaseOrderer("nlog_win_example.ExceptionTestLast", "tests")>
Public Class FormTests
    ' Runs onTick once from a Windows Forms timer, inside the message loop that show starts.
    Private Shared Sub WhileShown(show As Action, onTick As Action)
        Using timer As New Timer With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       onTick()
                                   End Sub
            timer.Start()
            show()
        End Using
    End Sub

    Private Shared Function FindForm(text As String) As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = text)
    End Function

    Private Shared Function Button(form As Form, text As String) As Button
        Return form.Controls.OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    ' NLog keeps the log file open: the tests read what it holds, shared, and compare what they add.
    Private Shared Function LogLines() As String()
        Dim logFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.txt")
        If Not File.Exists(logFile) Then Return {}
        Using reader As New StreamReader(New FileStream(logFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return reader.ReadToEnd().Split(vbLf)
        End Using
    End Function

    <Fact>
    Public Sub StartOpensTheWindowAndReturnsWhenItIsClosed()
        Dim buttons As String() = Nothing
        WhileShown(Sub() Startup.Main({}),
                   Sub()
                       Dim form = FindForm("NLog example")
                       buttons = form.Controls.OfType(Of Button)().Select(Function(b) b.Text).OrderBy(Function(t) t).ToArray()
                       form.Close()
                   End Sub)
        Assert.Equal({"Cause exception", "Log a trace statement"}, buttons)
    End Sub

    <Fact>
    Public Sub LogButtonWritesTraceAndDebugEntriesEachClick()
        Dim before = LogLines().Length
        Using form As New Form1
            WhileShown(Sub() form.ShowDialog(),
                       Sub()
                           Button(form, "Log a trace statement").PerformClick()
                           Button(form, "Log a trace statement").PerformClick()
                           form.Close()
                       End Sub)
        End Using
        Dim added = LogLines().Skip(before - 1)
        Assert.Equal(2, added.Count(Function(l) l.Contains("|TRACE|MyLogger|Button1 clicked")))
        Assert.Equal(2, added.Count(Function(l) l.Contains("|DEBUG|MyLogger|Button1 clicked to do a debug log entry")))
    End Sub

    <Fact>
    Public Sub ExceptionButtonReachesTheFatalCatchInMain()
        Dim before = LogLines().Length
        Dim boxShown As Boolean = False
        ' The click lands after the first timer's single tick, so a second timer closes the message box.
        Using closer As New Timer With {.Interval = 1500}
            AddHandler closer.Tick, Sub()
                                        Dim box = FindForm("Fatal error")
                                        If box Is Nothing Then Return
                                        closer.Stop()
                                        boxShown = True
                                        box.Close()
                                    End Sub
            closer.Start()
            ' A real click, as a user's, reaches button2_Click through the window's message handling.
            WhileShown(Sub() Startup.Main({}),
                       Sub()
                           Dim button2 = Button(FindForm("NLog example"), "Cause exception")
                           Dim centre = button2.PointToScreen(New Drawing.Point(button2.Width \ 2, button2.Height \ 2))
                           Process.Start("xdotool", $"mousemove {centre.X} {centre.Y} click 1")
                       End Sub)
        End Using
        Assert.True(boxShown)
        Dim added = String.Join(vbLf, LogLines().Skip(before - 1))
        Assert.Contains("|FATAL|MyLogger|Attempted to divide by zero.|System.DivideByZeroException", added)
        Assert.Contains("button2_Click", added)
    End Sub
End Class

' Runs the exception test last: after Main's Catch, NLog stays shut down in this process, and under Mono a Form1 shown after it closes at once.
Public Class ExceptionTestLast
    Implements Xunit.Sdk.ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As Xunit.Abstractions.ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements Xunit.Sdk.ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(c) c.TestMethod.Method.Name = NameOf(FormTests.ExceptionButtonReachesTheFatalCatchInMain))
    End Function
End Class
