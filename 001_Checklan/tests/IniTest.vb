''' <summary>
''' The INI settings and the log file that they name, in checklan.ini beside the program.
''' </summary>
Public Class IniTest
    ReadOnly IniFile As String = Path.Combine(Folder, "checklan.ini")
    ReadOnly Control As ChecklanControl = NewControl()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own control and starts
    ''' with no checklan.ini beside the program.
    ''' </summary>
    Public Sub New()
        File.Delete(IniFile)
    End Sub

    <Fact>
    Public Sub IniFileNameFollowsTheIniFileKey()
        ' With no file, the name is the program's folder joined with a backslash, on every
        ' platform; a lowercase "inifile" key under "[Checklan]" then redirects it, so section and
        ' key lookup ignore case.
        Assert.Equal(Folder & "\checklan.ini", Control.IniFileName())
        Dim sOther As String = Path.Combine(Folder, "other.ini")
        File.WriteAllText(IniFile, "[Checklan]" & vbLf & "inifile = " & sOther & vbLf)
        Assert.Equal(sOther, Control.IniFileName())
    End Sub

    <Fact>
    Public Sub InitializeIniFileRewritesOnlyProgramAndFillsWhatIsMissing()
        ' Program starts as old.exe and must be overwritten. The blank IniFile must be filled, the
        ' blank LogFile must stay blank, and the missing TxtFile must be added.
        File.WriteAllText(IniFile, "[checklan]" & vbLf & "Program=old.exe" & vbLf & "IniFile=" & vbLf & "LogFile=" & vbLf)
        Control.InitializeIniFile()
        Assert.Equal(Folder & "\checklan.exe", Control.GetIni("checklan", "Program"))
        Assert.Equal(Folder & "\checklan.ini", Control.GetIni("checklan", "IniFile"))
        Assert.Equal("", Control.GetIni("checklan", "LogFile"))
        Assert.Equal(Folder & "\checklan.txt", Control.GetIni("checklan", "TxtFile"))

        ' A TxtFile that already has a value survives a second InitializeIniFile, so only Program
        ' is forced.
        Control.SetIni("checklan", "TxtFile", "kept.txt")
        Control.InitializeIniFile()
        Assert.Equal("kept.txt", Control.GetIni("checklan", "TxtFile"))
    End Sub

    <Fact>
    Public Sub GetAndSetIgnoreCaseAndReplaceValues()
        ' The second write replaces the first despite different case, while "Other" keeps its own
        ' Key.
        Control.SetIni("Section", "Key", "first")
        Control.SetIni("section", "KEY", "second")
        Control.SetIni("Other", "Key", "other")
        Control.SetIni("Section", "Long", New String("x"c, 300))
        Assert.Equal("second", Control.GetIni("SECTION", "key"))
        Assert.Equal("other", Control.GetIni("Other", "Key"))
        Assert.Equal("", Control.GetIni("Section", "Missing"))
        ' A 300-character value reads back as its first 254 characters, and a missing key reads as
        ' "".
        Assert.Equal(New String("x"c, 254), Control.GetIni("Section", "Long"))
    End Sub

    <Fact>
    Public Sub KeyExistsMatchesWholeNamesAndKeysWithoutValues()
        ' "Flag" has no "=" yet counts as present. "File" must not match inside "LogFile", and
        ' "Other" belongs to [next], not [checklan].
        File.WriteAllText(IniFile, "[checklan]" & vbLf & "LogFile=" & vbLf & "Flag" & vbLf & "Name=x" & vbLf & "[next]" & vbLf & "Other=1" & vbLf)
        Assert.True(Control.KeyExists("checklan", "LogFile"))
        Assert.True(Control.KeyExists("CHECKLAN", "Flag"))
        Assert.True(Control.KeyExists("checklan", "Name"))
        Assert.False(Control.KeyExists("checklan", "File"))
        Assert.False(Control.KeyExists("checklan", "Other"))

        ' LogFile already exists, so InsureKeyExists leaves it blank and only InsureKeyIsNotBlank
        ' fills it; Name already holds x and keeps it.
        Control.InsureKeyExists("checklan", "LogFile", "written.log")
        Control.InsureKeyExists("checklan", "TxtFile", "written.txt")
        Control.InsureKeyIsNotBlank("checklan", "LogFile", "filled.log")
        Control.InsureKeyIsNotBlank("checklan", "Name", "not used")
        Assert.Equal("filled.log", Control.GetIni("checklan", "LogFile"))
        Assert.Equal("written.txt", Control.GetIni("checklan", "TxtFile"))
        Assert.Equal("x", Control.GetIni("checklan", "Name"))
    End Sub

    <Fact>
    Public Sub WriteLogAppendsToTheLogFileUnlessItIsBlank()
        Dim sLog As String = Path.Combine(Folder, "writelog.log")
        File.Delete(sLog)
        Control.SetIni("checklan", "LogFile", Folder & "\writelog.log")
        Control.WriteLog("first")
        Control.WriteLog("second")
        Dim lines() As String = File.ReadAllLines(sLog)
        Assert.Equal(2, lines.Length)
        Assert.EndsWith(" second", lines(1))
        ' Each line is a date-time, a space and the message; the prefix must parse with CDate in
        ' the current culture and be under a minute old.
        Assert.True(Date.Now.Subtract(CDate(lines(0).Substring(0, lines(0).Length - " first".Length))).TotalMinutes < 1)

        ' A blank LogFile turns WriteLog into a no-op, so the file stays at two lines.
        Control.SetIni("checklan", "LogFile", "")
        Control.WriteLog("third")
        Assert.Equal(2, File.ReadAllLines(sLog).Length)
    End Sub
End Class
