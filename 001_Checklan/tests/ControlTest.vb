''' <summary>
''' Log control: each pass compares the write time of today's MMddyyyy-checkengine.log with the
''' one the pass before saved, and restarts the engine through sc when it has not moved. A pass
''' sleeps 65 s, so this one test walks every branch, pause and continue too, with one control.
''' </summary>
Public Class LogControlTest
    Const Restarted As String = " # Checklan Engine restarted by Checklan Log Control"

    <Fact>
    Public Sub RestartsTheEngineOnlyWhenTheLogStopsMoving()
        Dim control As ChecklanControl = NewControl()
        Dim sLog As String = Path.Combine(Folder, Format(Now, "MMddyyyy") & "-checkengine.log")
        File.WriteAllText(sLog, "engine")
        Dim nEntries As Integer = EntriesWith(Restarted)

        Pass(control)
        Assert.Equal("", ScCalls())

        Pass(control)
        ' The stand-in's stop takes a second; start comes only after it.
        Assert.Equal("stop Checklan Engine" & vbLf & "start Checklan Engine" & vbLf, ScCalls())
        Assert.Equal(nEntries + 1, EntriesWith(Restarted))

        File.SetLastWriteTime(sLog, Now.AddMinutes(1))
        Pass(control)
        Assert.Equal("", ScCalls())

        ' Paused, the timer stops, and a pass already under way leaves it stopped; continue starts it.
        TimerOf(control).Enabled = True
        Handle(control, "OnPause")
        Assert.False(TimerOf(control).Enabled)

        ' A missing log reads as the file-time epoch, in this machine's zone and date format (here
        ' German): seen on two passes, the second ends early.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            File.Delete(sLog)
            Assert.False(Pass(control))
            Handle(control, "OnContinue")
            Assert.True(TimerOf(control).Enabled)
            HoldTimer(control)
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Pass(control)
            Assert.InRange(watch.Elapsed, TimeSpan.FromSeconds(5), TimeSpan.FromSeconds(30))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("", ScCalls())
        Assert.Equal(nEntries + 1, EntriesWith(Restarted))
    End Sub

    ' One timer pass, with what sc recorded cleared before it. Returns whether the pass left the
    ' timer on.
    Private Function Pass(ByVal control As ChecklanControl) As Boolean
        File.Delete(ScCallsFile)
        control.GoService()
        Pass = TimerOf(control).Enabled
        HoldTimer(control)
    End Function
End Class

''' <summary>
''' Lock control watches Databases\Schedule.mdb the same way and holds the timer off for five
''' minutes after each pass; a second pass would take over ten minutes, so this takes one.
''' </summary>
Public Class LockControlTest
    <Fact>
    Public Sub FirstPassNeverRestartsAndHoldsFiveMinutes()
        Dim control As ChecklanControl = NewControl()
        Directory.CreateDirectory(Path.Combine(Folder, "Databases"))
        File.WriteAllText(Path.Combine(Folder, "Databases", "Schedule.mdb"), "db")
        Dim nEntries As Integer = EntriesWith("restarted by Checklan Lock Control")
        Dim watch As Stopwatch = Stopwatch.StartNew()
        control.Checklock()
        HoldTimer(control)
        Assert.True(watch.Elapsed >= TimeSpan.FromMinutes(5))
        Assert.Equal(nEntries, EntriesWith("restarted by Checklan Lock Control"))
    End Sub
End Class
