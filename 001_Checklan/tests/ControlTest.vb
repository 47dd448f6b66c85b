''' <summary>
''' Log control: each pass compares the write time of today's MMddyyyy-checkengine.log with the
''' one the pass before saved, and restarts the engine through sc when it has not moved. A pass
''' sleeps 65 s, so this one test walks every branch with one control.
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
        Assert.Contains("stop Checklan Engine" & vbLf, ScCalls())
        Assert.Contains("start Checklan Engine" & vbLf, ScCalls())
        Assert.Equal(nEntries + 1, EntriesWith(Restarted))

        File.SetLastWriteTime(sLog, Now.AddMinutes(1))
        Pass(control)
        Assert.Equal("", ScCalls())

        ' A missing log reads as the 1601 text: seen on two passes, the second ends early.
        File.Delete(sLog)
        Pass(control)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Pass(control)
        Assert.InRange(watch.Elapsed, TimeSpan.FromSeconds(5), TimeSpan.FromSeconds(30))
        Assert.Equal("", ScCalls())
        Assert.Equal(nEntries + 1, EntriesWith(Restarted))
    End Sub

    ' One timer pass, with what sc recorded cleared before it.
    Private Sub Pass(ByVal control As ChecklanControl)
        File.Delete(ScCallsFile)
        control.GoService()
        HoldTimer(control)
    End Sub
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
