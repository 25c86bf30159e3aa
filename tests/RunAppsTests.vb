''' <summary>
''' The application (or the stand-in "mono"/"wine" found first on PATH) is a small shell script that
''' appends its arguments, one a line, to args.txt beside it.
''' </summary>
Public Class RunAppsTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own directory name, because xUnit makes a new instance for each test;
    ''' Dispose removes the directory with everything the scripts wrote.
    ''' </summary>
    Private strDir As String = Path.Combine(Path.GetTempPath(), "RunAppsTests" & Guid.NewGuid.ToString("N"))
    Private strArgsFile As String = Path.Combine(strDir, "args.txt")

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    End Sub

    Private Function WriteScript(strName As String) As String
        Dim strScript As String = Path.Combine(strDir, strName)
        Directory.CreateDirectory(strDir)
        ' The script writes each argument on its own line, and the quoted "$@" keeps "my part.dat"
        ' as one line. Because it appends with >>, every start of any script adds lines to the
        ' same args.txt.
        File.WriteAllText(strScript, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" >> """ & strArgsFile & """" & vbLf)
        ' The script must be executable before ExternalRun starts it, so this waits for chmod to
        ' finish.
        Process.Start("chmod", "+x """ & strScript & """").WaitForExit()
        Return strScript
    End Function

    ''' <summary>
    ''' Runs ExternalRun, closing a message box it shows; returns that box's caption or Nothing.
    ''' </summary>
    Private Function Run(strRunUnder As String, strApp As String, strParameter As String) As String
        Dim strCaption As String = Nothing
        ' The box shown by ExternalRun keeps the message loop running, so the ticks fire while it
        ' is open. Each tick closes all open forms and keeps the last caption. If no form ever
        ' opens, the result stays Nothing.
        Using tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                                         strCaption = frm.Text
                                         frm.Close()
                                     Next
                                 End Sub
            tmr.Start()
            XMPD.ExternalApps.RunApps.ExternalRun(strRunUnder, strApp, strParameter)
        End Using
        Return strCaption
    End Function

    Private Function StartedWith() As String()
        ' The script runs apart from the test, so this waits up to 10 seconds for args.txt to
        ' appear, then 300 ms more so all lines are written. If the file never appears,
        ' ReadAllLines throws and the test fails.
        Dim dtmEnd As Date = Now.AddSeconds(10)
        Do Until File.Exists(strArgsFile) OrElse Now > dtmEnd
            Threading.Thread.Sleep(50)
        Loop
        Threading.Thread.Sleep(300)
        Return File.ReadAllLines(strArgsFile)
    End Function

    <Fact>
    Public Sub NativeStartsApplicationWithParameter()
        Assert.Null(Run("native", WriteScript("app.sh"), "my part.dat"))
        Assert.Equal({"my part.dat"}, StartedWith())
    End Sub

    <Theory>
    <InlineData("mono")>
    <InlineData("wine")>
    Public Sub MonoAndWineStartRunnerWithApplicationAndParameter(strRunUnder As String)
        WriteScript(strRunUnder)
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting the test directory first on PATH, joined with ':', makes the script named mono
        ' or wine the one that gets found.
        Environment.SetEnvironmentVariable("PATH", strDir & ":" & strPath)
        Try
            Assert.Null(Run(strRunUnder, "/opt/my app.exe", "my part.dat"))
        Finally
            ' PATH is restored before the assertions, even if Run throws.
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
        Assert.Equal({"/opt/my app.exe", "my part.dat"}, StartedWith())
    End Sub

    <Fact>
    Public Sub NothingToRunStartsNothing()
        Dim strApp As String = WriteScript("app.sh")
        ' Each blank or missing input is expected to start nothing and show no box.
        Assert.Null(Run("native", strApp, " "))
        Assert.Null(Run("native", strApp, Nothing))
        Assert.Null(Run("native", " ", "a.dat"))
        Assert.Null(Run(" ", strApp, "a.dat"))
        ' Only "b.dat" is expected in the file, which shows that the four blank calls above wrote
        ' nothing.
        Run("native", strApp, "b.dat")
        Assert.Equal({"b.dat"}, StartedWith())
    End Sub

    <Fact>
    Public Sub UnknownRunUnderReportsError()
        Dim strApp As String = WriteScript("app.sh")
        ' "Native" differs from "native" only in case, and it is expected to be refused with a box
        ' captioned "Error".
        Assert.Equal("Error", Run("Native", strApp, "a.dat"))
        ' This pause gives any process that was wrongly started time to write args.txt before its
        ' absence is checked.
        Threading.Thread.Sleep(300)
        Assert.False(File.Exists(strArgsFile))
    End Sub
End Class
