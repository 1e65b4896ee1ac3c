' Thuiswerken and Update end the program, so these start it as its users do (mono, with the stand-ins'
' settings) and press its button under the test's display with xdotool.
<Collection("stand-ins")>
Public Class ProgramTests
    Implements IDisposable

    Private ReadOnly Stand As StandIns
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own folder to use as
    ''' appdata and HOME, and Dispose removes it.
    ''' </summary>
    Private ReadOnly Appdata As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Program As String = Path.Combine(StandIns.Here, "Thuiswerken.exe")

    Public Sub New(stand As StandIns)
        Me.Stand = stand
        Directory.CreateDirectory(Appdata)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Appdata, True)
    End Sub

    ''' <summary>
    ''' The tool's output is read to the end and trimmed, so a search that finds nothing compares
    ''' equal to "".
    ''' </summary>
    Private Function Xdotool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return tool.StandardOutput.ReadToEnd().Trim()
        End Using
    End Function

    'start het programma, druk op de knop die het aanbiedt en geef terug wat het en zijn kinderen meldden
    Private Function StartAndPress() As String
        ' The path is quoted so that spaces in the build folder keep it a single argument.
        Dim info As New ProcessStartInfo("mono", """" & Program & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' With http_proxy set, the program's web requests go to the local server that StandIns
        ' started.
        info.EnvironmentVariables("http_proxy") = Stand.Proxy
        info.EnvironmentVariables("appdata") = Appdata
        info.EnvironmentVariables("HOME") = Appdata
        ' Stubs comes first in PATH, so programs the started process runs by name are found there
        ' before any copy elsewhere.
        info.EnvironmentVariables("PATH") = StandIns.Stubs & ":" & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using started = Process.Start(info)
            Try
                Dim window = ""
                ' The search runs up to 300 times at 200 ms intervals, about one minute, and stops
                ' early once the window is found or the process has ended.
                For i = 1 To 300
                    window = Xdotool("search --onlyvisible --name ""^Voorbeeldschool - Thuiswerken$""")
                    If window <> "" OrElse started.HasExited Then Exit For
                    Threading.Thread.Sleep(200)
                Next
                Assert.NotEqual("", window)
                ' The window gets focus before Return is sent, so the key reaches the form's
                ' button.
                Xdotool("windowfocus --sync " & window & " key --window " & window & " Return")
                ' Pressing the button should end the program, and the 60-second timeout makes the
                ' test fail instead of hanging.
                Assert.True(started.WaitForExit(60000))
                Return started.StandardOutput.ReadToEnd()
            Finally
                ' If an assertion failed, the process is killed so that no window is left open for
                ' later tests.
                If Not started.HasExited Then started.Kill() : started.WaitForExit()
            End Try
        End Using
    End Function

    <Fact>
    Public Sub ThuiswerkenSavesTheConnectionAndOpensItInRemoteDesktop()
        ' The connection text uses LF line endings, and the saved file must match it exactly.
        Dim connection = "full address:s:rdp.school.example" & vbLf & "username:s:ADM\" & vbLf
        Stand.Serve("Thuiswerkversion.txt", FileVersionInfo.GetVersionInfo(Program).FileVersion)
        Stand.Serve("thuiswerken.txt", connection)
        Dim output = StartAndPress()
        Assert.Equal(connection, File.ReadAllText(Path.Combine(Appdata, "Thuiswerken", "thuiswerken.rdp")))
        Assert.Contains("MSTSC: " & Appdata & "/Thuiswerken/thuiswerken.rdp verbindt met rdp.school.example", output)
    End Sub

    <Fact>
    Public Sub UpdateDownloadsTheUpdaterAndHandsItTheProgram()
        Stand.Serve("Thuiswerkversion.txt", "9.8.7.6")
        Dim output = StartAndPress()
        Assert.True(File.Exists(Path.Combine(Appdata, "Thuiswerken", "Autoupdater.exe")))
        Assert.Contains("AutoUpdater: bijwerken van " & Program, output)
    End Sub

End Class
