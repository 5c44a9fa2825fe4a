Imports System.IO
Imports System.Threading

''' <summary>
''' Logging out restarts the whole program, so this test runs App.exe as its own process under the
''' same display and drives it with xdotool, as a person would.
''' </summary>
Public Class LogoutTests
    ''' <summary>
    ''' Runs xdotool under a 60-second timeout and returns the first non-empty line of its output,
    ''' such as a window ID from search, or Nothing when there is none.
    ''' </summary>
    Private Shared Function Xdo(ByVal args As String) As String
        Dim p = Process.Start(New ProcessStartInfo("timeout", "60 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
    End Function

    Private Shared Function Uploaders() As Integer()
        ' Lists the process IDs whose /proc command line contains App.exe. A process that exits
        ' during the scan throws IOException and counts as not matching.
        Return Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit)).
            Where(Function(n)
                      Try
                          Return File.ReadAllText("/proc/" & n & "/cmdline").Contains("App.exe")
                      Catch ex As IOException
                          Return False
                      End Try
                  End Function).Select(Function(n) CInt(n)).ToArray()
    End Function

    <Fact>
    Public Sub LogoutRestartsTheProgramAtTheLoginScreen()
        Sample.Reset()
        Dim app = Process.Start(New ProcessStartInfo("mono", "App.exe") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False})
        Try
            Dim login As String = Xdo("search --sync --onlyvisible --name ""^Login - Ralsanex""")
            ' The click inside the login window comes before the typing, so the keys go to that
            ' window.
            Xdo("mousemove --window " & login & " 100 45 click 1")
            Xdo("type " & Sample.Login)
            Xdo("key Tab")
            Xdo("type " & Sample.Password)
            Xdo("key Return")
            Dim browser As String = Xdo("search --sync --onlyvisible --name ""^Concert Browser""")
            Thread.Sleep(2000)
            ' The click at (940, 16) in the browser and the Return after it log out; the sleeps
            ' give each window time to appear first.
            Xdo("mousemove --window " & browser & " 940 16 click 1")
            Thread.Sleep(1000)
            Xdo("key Return")
            ' The first process must exit and a login window must appear again with exactly one
            ' App.exe running, which shows the program started itself anew.
            Assert.True(app.WaitForExit(30000))
            Assert.NotNull(Xdo("search --sync --onlyvisible --name ""^Login - Ralsanex"""))
            Assert.Single(Uploaders())
        Finally
            ' Kills every App.exe left, whether the test passed or not.
            For Each pid In Uploaders()
                Process.GetProcessById(pid).Kill()
            Next
        End Try
    End Sub
End Class
