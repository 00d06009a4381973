Imports System.IO.Compression
Imports System.Reflection

Public Class AlarmBackupTests

    Private Shared Function Field(ByVal dlg As dlgMain, ByVal name As String) As Object
        Return GetType(dlgMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg)
    End Function

    ' Loads the main window with the given Alarm.dat, lets the alarm's minute come (dtAlarm is moved to
    ' now, as no test can wait for it) and pumps messages until tmAlarm's message has been answered.
    Private Shared Function RingAlarm(ByVal lines As String(), ByRef dlg As dlgMain, Optional ByVal check As Action(Of Date) = Nothing) As List(Of String)
        If Now.Second > 55 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        File.WriteAllLines(DataFile("Alarm.dat"), lines)
        Dim d As dlgMain = LoadMain()
        dlg = d
        If check IsNot Nothing Then check(Field(d, "dtAlarm"))
        GetType(dlgMain).GetField("dtAlarm", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(d, Date.Parse(Now.ToString("yyyy/MM/dd HH:mm")))
        Return AnswerDialogs(Sub()
                                 Dim until As Date = Now.AddSeconds(2.5)
                                 Do While Now < until
                                     Application.DoEvents()
                                     Threading.Thread.Sleep(20)
                                 Loop
                             End Sub)
    End Function

    <Fact>
    Public Sub Alarm_DueNow_SoundsShowsMessageAndSetsNext()
        NewHome()
        StartProgram()
        Dim n As Date = Now
        Dim hm As String = n.ToString("HH:mm")
        Dim dlg As dlgMain = Nothing
        Dim nextWeek As Date = Date.Parse(n.ToString("yyyy/MM/dd ") & hm).AddDays(7)
        ' The yearly line of this minute moves to next year, the weekly one to next week, the earliest.
        Dim seen = RingAlarm({n.ToString("MM月dd日") & vbTab & hm & vbTab & "年",
                              WEEKDAY_STRING.Substring(Weekday(n) - 1, 1) & "曜日" & vbTab & hm & vbTab & "会議"}, dlg,
                             Sub(atLoad) Assert.Equal(nextWeek, atLoad))
        Assert.Equal({"アラーム:会議"}, seen)
        Assert.Equal(nextWeek, Field(dlg, "dtAlarm"))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Alarm_File_PlaysThroughMci_MissingFileShowsNothing()
        NewHome()
        StartProgram()
        Dim wav As String = DataFile("a.wav")
        File.WriteAllBytes(wav, New Byte(100) {})
        Settings.Instance.AlarmFileFlag = True
        Settings.Instance.AlarmFilePath = wav
        Dim dlg As dlgMain = Nothing
        Dim line As String = Now.ToString("MM月dd日") & vbTab & Now.ToString("HH:mm") & vbTab & "ファイル"
        Assert.Equal({"アラーム:ファイル"}, RingAlarm({line}, dlg))
        dlg.Dispose()
        Settings.Instance.AlarmFilePath = wav & ".none"
        Assert.Empty(RingAlarm({line}, dlg))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Startup_ShortcutWrittenAndRemovedWithFlag()
        NewHome()
        Dim lnk As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", "DESKTOP SCHEDULER.lnk")
        Settings.Instance.StartupFlag = True
        MainModule.SetStartup()
        Assert.Contains(Path.Combine(Application.StartupPath, "DESKTOP SCHEDULER.exe"), File.ReadAllText(lnk))
        Settings.Instance.StartupFlag = False
        MainModule.SetStartup()
        Assert.False(File.Exists(lnk))
    End Sub

End Class
