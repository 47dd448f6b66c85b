''' <summary>
''' What the tests share: the program's folder (where Checklan.exe, sc and libkernel32.so lie),
''' the local event log that the controls write to, and the calls that the sc stand-in recorded.
''' </summary>
Friend Module Harness
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Public ReadOnly EventLogFolder As String = Path.Combine(Folder, "eventlog")
    Public ReadOnly ScCallsFile As String = Path.Combine(Folder, "sc.calls")

    ' Every ChecklanControl starts Timer1, whose background passes would run beside the test's
    ' own calls; the tests hold it off after creating a control and after each pass they run.
    Public Function NewControl() As ChecklanControl
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & EventLogFolder)
        NewControl = New ChecklanControl()
        HoldTimer(NewControl)
    End Function

    Public Sub HoldTimer(ByVal control As ChecklanControl)
        TimerOf(control).Enabled = False
    End Sub

    Public Function TimerOf(ByVal control As ChecklanControl) As System.Timers.Timer
        Dim timer As PropertyInfo = GetType(ChecklanControl).GetProperty("Timer1", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return CType(timer.GetValue(control), System.Timers.Timer)
    End Function

    ' Calls a handler that the control manager calls (OnPause, OnContinue).
    Public Sub Handle(ByVal control As ChecklanControl, ByVal sHandler As String)
        GetType(ChecklanControl).GetMethod(sHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, Nothing)
    End Sub

    ' How many event-log entries in the folder hold the text.
    Public Function EntriesWith(ByVal sText As String, Optional ByVal sFolder As String = "") As Integer
        If sFolder = "" Then sFolder = EventLogFolder
        If Not Directory.Exists(sFolder) Then Return 0
        Return Directory.GetFiles(sFolder, "*.log", SearchOption.AllDirectories).Count(Function(f) File.ReadAllText(f).Contains(sText))
    End Function

    Public Function ScCalls() As String
        Return If(File.Exists(ScCallsFile), File.ReadAllText(ScCallsFile), "")
    End Function
End Module
