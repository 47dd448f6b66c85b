Imports System.IO
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports Microsoft.StdFormat
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class ChecklanControl
    Inherits System.ServiceProcess.ServiceBase

#Region " Component Designer generated code "

    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txTTL As System.Windows.Forms.TextBox
    Public WithEvents txIPAddress As System.Windows.Forms.TextBox
    Public WithEvents lbReturn As System.Windows.Forms.ListBox
    Public WithEvents btnPing As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Timer1 As System.Timers.Timer

    Private Declare Function lstrcpy Lib "kernel32" Alias "lstrcpyA" (ByVal lpString1 As String, ByVal lpString2 As Int32) As Int32
    ''' <summary>
    ''' With Declare, a ByVal String goes to the API as an ANSI buffer and its contents are copied
    ''' back. That is how the Get calls below fill the caller's preallocated string.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ' The same call with a null key name, which lists the key names of a section.
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Int32, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Int32, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Int32) As Int32
    Public Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Int32) As Int32

    Dim timeStart As DateTime
    Dim timeEnd As DateTime
    Dim timeElapsed As TimeSpan
    Dim timeDifference As TimeSpan
    Dim isPaused As Boolean

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()

        ' This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    <MTAThread()> _
    Shared Sub Main()
        ' More than one user Service may run within the same process. To add
        ' another service to this process, add a second service object to the array below.
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' NOTE: All user Services must be defined before calling the Run method.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ChecklanControl}

        ' Run blocks until every service in the array has stopped.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Timer1 = New System.Timers.Timer
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000.0
        '
        'ChecklanControl
        '
        Me.CanPauseAndContinue = True
        Me.CanShutdown = True
        Me.ServiceName = "CheckLan Control"
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Protected Overrides Sub OnContinue()
        ' This is performed when the Service is continued.
        If isPaused Then
            ' The start time is reset only when leaving a pause, so time spent paused is never
            ' added to the total.
            timeStart = DateTime.Now
        End If

        isPaused = False
        Timer1.Enabled = True
        EventLog.WriteEntry("Checklan Control Service Continued at " & _
         DateTime.Now.ToString())

    End Sub

    Protected Overrides Sub OnPause()
        ' This is performed when the Service is paused.
        timeEnd = DateTime.Now
        ' Skipped on a repeated pause so the same interval is not added twice.
        If Not isPaused Then
            timeDifference = timeEnd.Subtract(timeStart)
            timeElapsed = timeElapsed.Add(timeDifference)
        End If

        isPaused = True
        Timer1.Enabled = False

        EventLog.WriteEntry("Checklan Control Service was Paused at " & _
         DateTime.Now.ToString())

    End Sub

    Protected Overrides Sub OnShutdown()
        ' Shutdown runs the same time tally and log entries as Stop.
        OnStop()
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        Timer1.Enabled = True
        ' The running total starts from zero on each start, not from any earlier run.
        timeElapsed = New TimeSpan(0)
        timeStart = DateTime.Now
        isPaused = False
        EventLog.WriteEntry("Checklan Control Service was Started at " & timeStart.ToString())

    End Sub

    Protected Overrides Sub OnStop()
        timeEnd = DateTime.Now

        If Not isPaused Then
            ' Without remembering if we are in the Paused state, we would have counted the same
            ' Time elapsed twice since one call leads to the next.
            ' Actual Elapsed time will always be measured from Start until Last Pause or From
            ' Last Pause to Last Pause or from last pause to Final Stop.
            timeDifference = timeEnd.Subtract(timeStart)
            timeElapsed = timeElapsed.Add(timeDifference)
        End If

        EventLog.WriteEntry("Checklan Control Service was Stopped at " & timeEnd.ToString())
        EventLog.WriteEntry("Checklan Control ran for a total time of " & timeElapsed.ToString())

    End Sub

    Protected Sub DestroyInstance(ByVal instance As Object)
        System.Windows.Forms.Application.ExitThread()
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        GoService()
    End Sub

    Public Sub GoService()
        CheckControl()
    End Sub

    Public Sub CheckControl()

        ' System.Timers.Timer raises Elapsed on a pool thread. A pass takes over 65 seconds,
        ' longer than the 60-second interval, so the timer stays off to stop passes overlapping on
        ' the shared Static values.
        Timer1.Enabled = False
        Dim sCheckfile As String
        Static sWriteTime As String
        Static sLastWriteTime As String
        Dim logFile As FileInfo
        Dim sCheckfiletoday As String
        ' The name uses month, day and four-digit year, read once per pass. After midnight the
        ' first pass reads the new day's file, whose time differs from the saved one, so no
        ' restart. If that file does not exist yet, the following passes exit early until it
        ' appears.
        sCheckfiletoday = Format(Now, "MMddyyyy")
        Dim sStopCall As String
        Dim sStartCall As String

        sStopCall = GetPath() & "\sc stop ""Checklan Engine"""
        'This is used to determine if the engine service has quit,
        ' by monitoring the dated -checkengine.log file and seeing if the
        ' LastWriteTime has changed since the last check
        System.Threading.Thread.Sleep(5000)
        sStartCall = GetPath() & "\sc start ""Checklan Engine"""

        sCheckfile = GetPath() & "\" & sCheckfiletoday & "-checkengine.log"
        logFile = New FileInfo(sCheckfile)
        sWriteTime = logFile.LastWriteTime.ToString()

        ' A missing file reports its time as the 1601 file-time epoch shown in local time. When
        ' this pass and the previous one both saw that exact text, the check ends early, skipping
        ' the restart and the 60-second wait, and the saved value is left unchanged.
        If sWriteTime = DateTime.FromFileTime(0).ToString() And sLastWriteTime = DateTime.FromFileTime(0).ToString() Then
            Timer1.Enabled = Not isPaused
            Exit Sub
        ElseIf sWriteTime = DateTime.MinValue.ToString() And sLastWriteTime = DateTime.MinValue.ToString() Then
            Timer1.Enabled = Not isPaused
            Exit Sub
        End If

        ' Equal text means the log's write time has not moved since the previous pass, so the
        ' engine is taken to have stopped writing. On the first pass after start the saved value
        ' is Nothing, which never equals a date string, so no restart happens then.
        If sWriteTime = sLastWriteTime Then

            EventLog.WriteEntry(" # Checklan Engine restarted by Checklan Log Control")

            ' If either command cannot be launched, the error is logged only when it has a Source,
            ' and the pass still goes on to the wait. Start waits until the stop call has returned.
            Try
                Shell(sStopCall, vbMinimizedFocus, True)
                Shell(sStartCall, vbMinimizedFocus)
            Catch ex As System.Exception
                If ex.Source.ToString <> "" Then
                    EventLog.WriteEntry("System.Exception " + ex.Source.ToString())
                End If
            End Try
        End If
        ' Holds the timer off for a minute, which also gives a restarted engine time to write
        ' before the next comparison.
        System.Threading.Thread.Sleep(60000)

        ' FileInfo keeps the times it read on first access unless refreshed, so this stores the
        ' same value read before the sleep. The next pass compares its fresh reading against it.
        sLastWriteTime = logFile.LastWriteTime.ToString()

        ' The next pass starts about 60 seconds after this one ends, not on a fixed schedule, and
        ' not while the service is paused.
        Timer1.Enabled = Not isPaused

    End Sub

    ''' <summary>
    ''' This follows the same pattern as CheckControl, but watches the LastAccessTime of
    ''' Schedule.mdb. It checks only the 1601 text, and holds the timer off for five minutes after
    ''' each pass.
    ''' </summary>
    Public Sub Checklock()
        'This is the lock file control
        Timer1.Enabled = False

        Dim sCheckfile As String, DBfile As FileInfo
        Static sAccessTime As String
        Static sLastAccessTime As String
        Dim sStopCall As String, sStartCall As String

        sStopCall = GetPath() & "\sc stop ""Checklan Engine"""
        ' By monitoring the Schedule.mdb file and seeing if the 
        ' LastAccessTime has changed. We can determine if DB is in Lock
        ' status
        System.Threading.Thread.Sleep(5000)
        sStartCall = GetPath() & "\sc start ""Checklan Engine"""

        sCheckfile = GetPath() & "\Databases\Schedule.mdb"

        DBfile = New FileInfo(sCheckfile)
        sAccessTime = DBfile.LastAccessTime.ToString()
        If sAccessTime = DateTime.FromFileTime(0).ToString() And sLastAccessTime = DateTime.FromFileTime(0).ToString() Then
            Timer1.Enabled = Not isPaused
            Exit Sub
        End If

        If sAccessTime = sLastAccessTime Then

            EventLog.WriteEntry(" # Checklan Engine restarted by Checklan Lock Control")

            Try
                Shell(sStopCall, vbMinimizedFocus, True)
                Shell(sStartCall, vbMinimizedFocus)
            Catch ex As System.Exception
                If ex.Source.ToString <> "" Then
                    EventLog.WriteEntry("System.Exception " + ex.Source.ToString())
                End If
            End Try
        End If
        ' 300000 ms is 5 minutes.
        System.Threading.Thread.Sleep(300000)

        sLastAccessTime = DBfile.LastAccessTime.ToString()
        Timer1.Enabled = Not isPaused

    End Sub

    Public Sub WriteLog(ByRef sLogText As String)
        '------------------------------------------------------------------------------------------
        ' Name ...........: WriteLog
        ' Description ....: Writes a line to the log file (optional).  It's based on the section in the
        '       INI file as [appname].
        ' Parameters  ....: sLogText - object text to write to the log file
        '----------------------------------------------------------------

        Try
            ' A blank or missing LogFile key turns logging off. The INI file is found and read
            ' again on every call.
            If Trim(GetIni(LCase(GetEXEName), "LogFile")) = "" Then Exit Sub

            Dim intFileHandle As Integer
            ' The file is always number 1, the same number the Finally block closes.
            intFileHandle = 1

            FileOpen(intFileHandle, Trim(GetIni(LCase(GetEXEName), "LogFile")), OpenMode.Append, OpenAccess.ReadWrite)
            PrintLine(intFileHandle, Now & " " & sLogText)

        Catch ex As ArgumentNullException
            ' The path is a null reference (Nothing).
            Return
        Catch ex As System.IO.IOException
            ' An I/O error occurred.
            Return
        Catch ex As SystemException
            ' Every failure to open or write is swallowed, so logging never stops the caller.
            Return

        Finally
            ' This close runs even when the open failed.
            FileClose(1)
        End Try

    End Sub

    '-------------- utility functions

    Private Function GetPath() As String
        '------------------------------------------------------------------------------------------
        ' Name ...........: GetPath
        ' Description ....: Returns the folder that holds the program, without a trailing
        '       separator, so callers append "\file".
        '------------------------------------------------------------------------------------------
        GetPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    Private Function GetEXEName() As String
        '------------------------------------------------------------------------------------------
        ' Name ...........: GetEXEName
        ' Description ....: Returns the program's file name without its extension.
        '------------------------------------------------------------------------------------------
        GetEXEName = Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    Private Function InField(ByVal sList As String, ByVal sWord As String) As Boolean
        '------------------------------------------------------------------------------------------
        ' Name ...........: InField
        ' Description ....: Compares a comma delimited string to see if any one value in that list equals an item in the list.
        ' Parameters ....: sList - comma delimited list
        '         sWord - word to compare
        ' Remarks ........: This is not the quickest way to do it but gets the job done.
        '       In other words, it tells you if sWord is present in sList
        '

        sList = "," & sList & ","
        ' An empty list or "all" in any case matches every word. For "a,b" and "B" the test looks
        ' for ",B," in ",a,b," with text comparison and finds it.
        If sList = ",," Or LCase(sList) = ",all," Then
            InField = True
        ElseIf InStr(1, sList, "," & sWord & ",", CompareMethod.Text) Then
            InField = True
        Else
            InField = False
        End If

    End Function

    'Ini file Manipulation functions

    Public Sub InsureKeyIsNotBlank(ByRef sSection As String, ByRef sKey As String, ByRef sDefault As String, Optional ByRef sIniFile As String = "")
        '------------------------------------------------------------------------------------------
        ' Name ...........: InsureKeyIsNotBlank
        ' Description ....: Takes an ini file with a section and a key and checks to see if the
        '                   key is null.  If that is true, then it will write the default value into that
        '                   key.
        ' Parameters ....: sSection - section of the INI file (Between the [])
        '                  sKey - keyname
        '                  sDefault - value to write if the key has no value
        '                  sIniFile - name of the ini file.  This is optional, if passed
        '                               in it uses the value passed in, otherwise it uses
        '                               the value as determined by the function IniFileName
        ' Remarks ........: This function is not case-sensitive.
        '------------------------------------------------------------------------------------------
        Dim n As Integer, sData As String

        If sIniFile = "" Then sIniFile = IniFileName()

        sData = New String(Chr(0), 255)
        ' Values longer than the buffer come back cut to 254 characters. The count excludes the
        ' ending null, which Left then drops.
        n = GetPrivateProfileString(sSection, sKey, "", sData, 255, sIniFile)
        If n < 1 Then
            sData = ""
        Else
            sData = Left(sData, n)
        End If

        If sData = "" Then
            WritePrivateProfileString(sSection, sKey, sDefault, sIniFile)
        End If

    End Sub

    Public Sub InsureKeyExists(ByRef sSection As String, ByRef sKey As String, ByRef sValue As String, Optional ByRef sIniFile As String = "")
        '------------------------------------------------------------------------------------------
        ' Name ...........: InsureKeyExists
        ' Description ....: Takes an ini file with a section and a key and checks to see if the
        '                   key exists, even if it has no value.
        '                   If it does not, then it will write the value into that
        '                   key.
        ' Parameters ....: sSection - section of the INI file (Between the [])
        '                  sKey - keyname
        '                  sValue - value to write if the key does not exist
        '                  sIniFile - name of the ini file.  This is optional, if passed
        '                               in it uses the value passed in, otherwise it uses
        '                               the value as determined by the function IniFileName
        ' Remarks ........: This function is not case-sensitive.
        '------------------------------------------------------------------------------------------
        If sIniFile = "" Then sIniFile = IniFileName()

        If Not KeyExists(sSection, sKey, sIniFile) Then
            WritePrivateProfileString(sSection, sKey, sValue, sIniFile)
        End If
    End Sub

    Public Function KeyExists(ByRef sSectionName As String, ByRef sKeyName As String, Optional ByRef sIniFile As String = "") As Boolean
        '------------------------------------------------------------------------------------------
        ' Name ...........: KeyExists
        ' Description ....: This function queries the INI file and returns a -1 (True) if key exists,
        ' even if it has no value
        ' Parameters ....: sSectionName - section of the INI file (between the [])
        '         sKeyName - keyname
        '         sIniFile - name of the ini file.  This is optional, if passed
        '                                                       in it uses the value passed in, otherwise it uses
        '                                                       the value as determined by the function IniFileName
        ' Remarks ........: This function is not case-sensitive
        ' A change was made so it will return a -1 if no sKeyName is present, but
        'an equal sKeyName is there with no '=' following it in the ini file.
        '------------------------------------------------------------------------------------------
        Dim lSize As Integer
        ' The names of the whole section must fit in these 32767 characters, or the list is cut
        ' short.
        Dim sInfo As New String(Chr(0), 32767)
        If sIniFile = "" Then sIniFile = IniFileName()
        ' A null (0) key name asks for every key name in the section. Each name ends in a null, and
        ' the list ends with an extra null.
        lSize = GetPrivateProfileString(sSectionName, 0, "", sInfo, 32767, sIniFile)
        sInfo = Left(sInfo, lSize)
        ' Wrapping the name in nulls matches whole names only. For "LogFile\0IniFile\0", "IniFile"
        ' matches here but "File" does not.
        If InStr(LCase(sInfo), Chr(0) + LCase(sKeyName) + Chr(0)) = 0 Then
            ' The first name has no null before it, so it is matched at position 1 instead.
            If InStr(LCase(sInfo), LCase(sKeyName) + Chr(0)) = 1 Then
                KeyExists = True
            Else
                KeyExists = False
            End If
        Else
            KeyExists = True
        End If
    End Function

    Public Function IniFileName() As String
        '------------------------------------------------------------------------------------------
        ' Name ...........: IniFileName
        ' Description ....: Returns ini filename
        ' Parameters ....: None
        ' Remarks ........: This looks for a .ini file with the same name as the program.  If it does not
        '       exist, that name is used.  If it exists, it looks for an entry called "IniFile" in its
        '       [appname] section.  If that is missing, it just uses [appname].INI as the file name.
        '------------------------------------------------------------------------------------------
        Dim sIniFile As String, n As Integer, sData As String

        ' Either form of the path gives a single backslash before the file name.
        If Right(GetPath(), 1) = "\" Then
            sIniFile = GetPath()
        Else
            sIniFile = GetPath() & "\"
        End If
        sIniFile = sIniFile & LCase(GetEXEName()) & ".ini"

        'the sIniFile assignment only assigns the path and ini name, depending on whether the path is a \ or not we pick it up
        If Dir(sIniFile, FileAttribute.Normal) = "" Then
            IniFileName = sIniFile
        Else
            ' look in [appname]/Inifile for the file
            sData = New String(Chr(0), 255)
            n = GetPrivateProfileString(LCase(GetEXEName()), "IniFile", "", sData, 255, sIniFile)
            If n > 0 Then sIniFile = Left(sData, n)
            IniFileName = sIniFile
        End If
    End Function

    Public Sub InitializeIniFile()
        '------------------------------------------------------------------------------------------
        ' Name ...........: InitializeIniFile
        ' Description ....: Initializes whatever keys are necessary for the
        '           IniFileName and LogFile
        ' Parameters ....: None
        ' Remarks ........:
        '------------------------------------------------------------------------------------------
        Dim sPgm As String, sIniFile As String
        sPgm = GetPath() & "\" & LCase(GetEXEName()) & ".exe"
        sIniFile = IniFileName()

        ' Program is rewritten on every call, while the other keys are written only when blank or
        ' missing. So an existing IniFile redirect or LogFile setting is kept.
        WritePrivateProfileString(LCase(GetEXEName()), "Program", sPgm, sIniFile)
        InsureKeyIsNotBlank(LCase(GetEXEName()), "IniFile", sIniFile)
        InsureKeyExists(LCase(GetEXEName()), "LogFile", GetPath() & "\" & LCase(GetEXEName()) & ".log")
        InsureKeyExists(LCase(GetEXEName()), "TxtFile", GetPath() & "\" & LCase(GetEXEName()) & ".txt")

    End Sub

    Public Function GetIni(ByRef sSection As String, ByRef sKey As String, Optional ByRef sIniFile As String = "") As Object
        '------------------------------------------------------------------------------------------
        ' Name ...........: GetIni
        ' Description ....: Takes an ini file with a section and a key and retrieves it value.
        ' Parameters ....: sSection - section of the INI file (Between the [])
        '                  sKey - keyname
        '                  sIniFile - name of the ini file.  This is optional, if passed
        '                               in it uses the value passed in, otherwise it uses
        '                               the value as determined by the function IniFileName
        ' Remarks ........: This function is not case-sensitive.
        '------------------------------------------------------------------------------------------
        Dim n As Integer, sData As String
        If sIniFile = "" Then sIniFile = IniFileName()

        sData = New String(Chr(0), 255)
        ' The same 255-character limit applies here. Both a missing key and an empty value give
        ' "".
        n = GetPrivateProfileString(sSection, sKey, "", sData, 255, sIniFile)
        If n < 1 Then
            GetIni = ""
        Else
            GetIni = Left(sData, n)
        End If
    End Function

    Public Sub SetIni(ByRef sSection As String, ByRef sKey As String, ByRef sValue As String, Optional ByRef sIniFile As String = "")
        '------------------------------------------------------------------------------------------
        ' Name ...........: SetIni
        ' Description ....: Takes an ini file, a section, and a key.  It
        '           sets the value of the INI file key to the value passed in.
        ' Parameters ....: sSection - section of the INI file (Between the [])
        '         sKey - keyname
        '         sValue - value to place in the section/key
        '         sIniFile - name of the ini file.  This is optional, if passed
        '                         in it uses the value passed in, otherwise it uses
        '                         the value as determined by the function IniFileName
        ' Remarks ........: If the key exists, it just replaces the contents.
        '       If the key does not exist, it creates the key with the specified value.
        '------------------------------------------------------------------------------------------
        If sIniFile = "" Then sIniFile = IniFileName()

        WritePrivateProfileString(sSection, sKey, sValue, sIniFile)

    End Sub

End Class
