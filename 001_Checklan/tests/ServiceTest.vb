''' <summary>
''' Runs the service twice: once as Checklan.exe in a separate mono-service process with its own
''' event-log folder, and once in-process for shutdown. The first test drives pause, continue and
''' stop by signalling the process id that mono-service writes to the lock file. It waits on
''' event-log entries rather than fixed times, then reads the total running time from the final
''' entry. That total must count the 1 s and 0.5 s of running but not the 3 s pause. The second test
''' only counts how many total-time entries a shutdown adds.
''' </summary>
Public Class ServiceTest
    Const Started As String = "Checklan Control Service was Started at "
    Const TotalTime As String = "Checklan Control ran for a total time of "

    ' The pause lasts 3 s, the running time about 1.5 s. Runs Checklan.exe under mono-service, which stands in for the service control manager:
    ' SIGUSR1 pauses, SIGUSR2 continues and SIGTERM stops it.
    <Fact>
    Public Sub ServiceLogsEachStateAndLeavesPausesOutOfTheTotal()
        Dim sLog As String = Path.Combine(Folder, "service-eventlog")
        Dim sLock As String = Path.Combine(Folder, "service.lock")
        ' Old entries from an earlier run would break the counts of exactly one.
        If Directory.Exists(sLog) Then Directory.Delete(sLog, True)
        Dim info As New ProcessStartInfo("mono-service", "-d:" & Folder & " -l:" & sLock & " Checklan.exe")
        info.UseShellExecute = False
        info.EnvironmentVariables("MONO_EVENTLOG_TYPE") = "local:" & sLog
        ' Makes Mono ignore case and translate backslashes in the program's file paths.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(info).WaitForExit()
        WaitFor(Function() EntriesWith(Started, sLog) = 1)
        Threading.Thread.Sleep(1000)
        Signal("-USR1", sLock)
        ' Running 1 s, paused 3 s and running 0.5 s gives about 1.5 s. Had the pause been counted,
        ' about 4.5 s would exceed the upper bound of 4.
        Threading.Thread.Sleep(3000)
        Signal("-USR2", sLock)
        Threading.Thread.Sleep(500)
        Signal("-TERM", sLock)
        WaitFor(Function() EntriesWith(TotalTime, sLog) = 1)

        Assert.Equal(1, EntriesWith("Checklan Control Service was Paused at ", sLog))
        Assert.Equal(1, EntriesWith("Checklan Control Service Continued at ", sLog))
        Assert.Equal(1, EntriesWith("Checklan Control Service was Stopped at ", sLog))
        Dim sEntry As String = Directory.GetFiles(sLog, "*.log", SearchOption.AllDirectories).Select(Function(f) File.ReadAllText(f)).First(Function(t) t.Contains(TotalTime))
        ' The time follows the label and may carry trailing NUL characters, which are trimmed
        ' before parsing.
        Dim total As TimeSpan = TimeSpan.Parse(sEntry.Substring(sEntry.IndexOf(TotalTime) + TotalTime.Length).Trim(Chr(0)))
        Assert.InRange(total, TimeSpan.FromSeconds(1.2), TimeSpan.FromSeconds(4))
    End Sub

    ' The control manager calls OnShutdown when the machine shuts down; mono-service has no
    ' signal for it, so this host plays that part.
    Private Class ShutdownHost
        Inherits ChecklanControl
        Public Sub StartThenShutDown()
            OnStart(Nothing)
            OnShutdown()
        End Sub
    End Class

    <Fact>
    Public Sub ShutdownLogsLikeStop()
        ' The host is built directly, not through NewControl, so the event-log location must be
        ' set here first.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & EventLogFolder)
        Dim host As New ShutdownHost()
        Dim nTotals As Integer = EntriesWith(TotalTime)
        host.StartThenShutDown()
        HoldTimer(host)
        Assert.Equal(nTotals + 1, EntriesWith(TotalTime))
    End Sub

    Private Sub Signal(ByVal sSignal As String, ByVal sLock As String)
        Process.Start("kill", sSignal & " " & File.ReadAllText(sLock).Trim()).WaitForExit()
    End Sub

    Private Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            ' Fails the test after 30 s instead of hanging when an entry never appears.
            Assert.True(watch.Elapsed < TimeSpan.FromSeconds(30), "timed out")
            Threading.Thread.Sleep(100)
        End While
    End Sub
End Class
