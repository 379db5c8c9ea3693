Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Each test starts the built VisitHomePage.exe under mono, as a user would, and reads the address that
' it handed to the shell from Mono's process log (Mono on Linux cannot open a browser from it).
Public Class VisitHomePageTests
    ''' <summary>
    ''' Expected address when the keyword is empty or not in the program's list.
    ''' </summary>
    Private Const Home As String = "http://www.evlarix.example"

    ''' <summary>
    ''' Runs the program under mono with debug process logging and returns the path Mono reported it
    ''' could not find as an executable, which is the address handed to the shell, or Nothing when
    ''' no such line appears.
    ''' </summary>
    Private Shared Function Run(arguments As String, ByRef exitCode As Integer, ByRef output As String) As String
        Dim bin As New DirectoryInfo(AppContext.BaseDirectory)
        ' Climbs four levels from the test output folder, then reuses the name of that folder's
        ' parent so both builds come from matching folders.
        Dim exe As String = Path.Combine(bin.FullName, "..", "..", "..", "..", "src", "bin", bin.Parent.Name, "net48", "VisitHomePage.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & arguments)
        info.Environment("MONO_LOG_LEVEL") = "debug"
        ' Restricting the mask to process logging keeps the output small while still showing the
        ' executable lookup.
        info.Environment("MONO_LOG_MASK") = "io-layer-process"
        info.RedirectStandardError = True
        info.RedirectStandardOutput = True
        Using p As Process = Process.Start(info)
            ' Reading stderr asynchronously while stdout is read keeps either pipe from filling
            ' and blocking the child.
            Dim errTask = p.StandardError.ReadToEndAsync()
            output = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(60000), "the program did not end")
            output &= errTask.Result
            exitCode = p.ExitCode
        End Using
        ' Mono writes its process log to stdout or stderr, depending on where they lead.
        Dim m As Match = Regex.Match(output, "Couldn't find executable (\S+)")
        ' Group 1 holds the address up to the first whitespace.
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    ''' <summary>
    ''' Wraps Run for tests that only need the address, discarding exit code and output.
    ''' </summary>
    Private Shared Function Opened(arguments As String) As String
        Dim exitCode As Integer, output As String = Nothing
        Return Run(arguments, exitCode, output)
    End Function

    <Fact>
    Public Sub ProductKeywordOpensItsPage()
        Assert.Equal("http://www.evlarix.example/uninstall/dj-music-mixer.html", Opened("Uninstall_DJMusicMixer"))
    End Sub

    <Fact>
    Public Sub CompanyKeywordOpensItsPage()
        Assert.Equal("http://www.evlarix.example/license-policy.html", Opened("EULA"))
    End Sub

    <Fact>
    Public Sub EmptyOrUnlistedKeywordOpensHomePage()
        Assert.Equal(Home, Opened(""))
        Assert.Equal(Home, Opened("NotAProduct"))
    End Sub

    <Fact>
    Public Sub OnlyTextBeforeFirstSlashIsTheKeyword()
        Assert.Equal("http://www.evlarix.example/buy.html", Opened("Buy/x"))
        ' A leading slash leaves an empty keyword, so the home page opens.
        Assert.Equal(Home, Opened("/Buy"))
    End Sub

    <Fact>
    Public Sub FailedBrowserLaunchEndsSilently()
        Dim exitCode As Integer, output As String = Nothing
        ' Here the launch fails, yet the program must exit with 0 and print no exception.
        Assert.Equal("http://twitter.com/EvlaRix", Run("Twitter", exitCode, output))
        Assert.Equal(0, exitCode)
        Assert.DoesNotContain("Exception", output)
    End Sub
End Class
