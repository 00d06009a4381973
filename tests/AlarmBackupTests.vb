Imports System.Reflection

Public Class AlarmBackupTests

    ''' <summary>
    ''' Reads a private instance field of dlgMain through reflection. An unknown name leaves
    ''' GetField returning Nothing, so GetValue then throws.
    ''' </summary>
    Private Shared Function Field(ByVal dlg As dlgMain, ByVal name As String) As Object
        Return GetType(dlgMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg)
    End Function

    ' Loads the main window with the given Alarm.dat, lets the alarm's minute come (dtAlarm is moved to
    ' now, as no test can wait for it) and pumps messages until tmAlarm's message has been answered.
    Private Shared Function RingAlarm(ByVal lines As String(), ByRef dlg As dlgMain, Optional ByVal check As Action(Of Date) = Nothing) As List(Of String)
        ' If more than 50 seconds of the minute have passed, the test sleeps into the next minute
        ' so that loading and the pumping all fit in one minute. For example, at :55 it sleeps
        ' (61-55)=6 seconds and resumes at :01.
        If Now.Second > 50 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        File.WriteAllLines(DataFile("Alarm.dat"), lines)
        Dim d As dlgMain = LoadMain()
        dlg = d
        If check IsNot Nothing Then check(Field(d, "dtAlarm"))
        ' Formatting drops the seconds, so the parsed date is this minute at :00, a time already
        ' reached.
        GetType(dlgMain).GetField("dtAlarm", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(d, Date.Parse(Now.ToString("yyyy/MM/dd HH:mm")))
        Return AnswerDialogs(Sub()
                                 ' Messages are pumped for 2.5 seconds so the alarm timer can tick
                                 ' while AnswerDialogs answers the message box.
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
        ' This is today at the current minute plus 7 days. At Monday 10:15, for example, it is
        ' next Monday at 10:15. The check run at load asserts that this was already chosen.
        Dim nextWeek As Date = Date.Parse(n.ToString("yyyy/MM/dd ") & hm).AddDays(7)
        ' The yearly line of this minute moves to next year, the weekly one to next week, the earliest.
        Dim seen = RingAlarm({n.ToString("MM月dd日") & vbTab & hm & vbTab & "年",
                              WEEKDAY_STRING.Substring(Weekday(n) - 1, 1) & "曜日" & vbTab & hm & vbTab & "会議"}, dlg,
                             Sub(atLoad) Assert.Equal(nextWeek, atLoad))
        ' One message is answered, the one for the weekly entry.
        Assert.Equal({"アラーム:会議"}, seen)
        Assert.Equal(nextWeek, Field(dlg, "dtAlarm"))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Alarm_File_PlaysThroughMci_MissingFileStillShowsMessage()
        NewHome()
        StartProgram()
        Dim wav As String = DataFile("a.wav")
        ' New Byte(100) gives 101 zero bytes, so the file exists but holds no sound data; the
        ' message is still expected.
        File.WriteAllBytes(wav, New Byte(100) {})
        Settings.Instance.AlarmFileFlag = True
        Settings.Instance.AlarmFilePath = wav
        Dim dlg As dlgMain = Nothing
        Dim line As String = Now.ToString("MM月dd日") & vbTab & Now.ToString("HH:mm") & vbTab & "ファイル"
        Assert.Equal({"アラーム:ファイル"}, RingAlarm({line}, dlg))
        dlg.Dispose()
        ' A path with no file behind it must still give the same alarm message.
        Settings.Instance.AlarmFilePath = wav & ".none"
        Assert.Equal({"アラーム:ファイル"}, RingAlarm({line}, dlg))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Backup_HoldsEveryFileAndFolders_RestorePutsItBack()
        NewHome()
        StartProgram()
        Dim day As String = Now.ToString("yyyyMMdd")
        Dim ts As String = DataFile(Path.Combine("TimeSchedule", day & ".dat"))
        Dim diary As String = DataFile(Path.Combine("Diary", day & ".dat"))
        File.WriteAllText(DataFile("Schedule.dat"), Now.ToString("yyyy年MM月dd日") & vbTab & "会議" & vbTab & "0" & vbCrLf)
        File.WriteAllLines(ts, {"朝会" & vbTab & "0"}.Concat(Enumerable.Repeat("", 23)))
        File.WriteAllText(diary, "日記")
        ' The expected names are every file in the data folder plus one archive each for the
        ' TimeSchedule and Diary folders. GetFiles lists files only.
        Dim names = Directory.GetFiles(MainModule.strPath).Select(Function(f) Path.GetFileName(f)).Concat({"TimeSchedule.dat", "Diary.dat"})
        ' The span has passed: the backup is made as the main window loads.
        Settings.Instance.BackupDate = Now.AddDays(-4)
        Dim dlg As dlgMain = LoadMain()
        Dim backup As String = Directory.GetFiles(DataFile("Backup")).Single()
        ' BackupDate is reset to about now once the backup is made.
        Assert.True(Settings.Instance.BackupDate > Now.AddMinutes(-1))
        Dim unzip As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim zip As New ZipFile(backup)
        zip.ExtractAll(unzip)
        zip.Close()
        ' Both lists are sorted because the archive's entry order is not fixed.
        Assert.Equal(names.OrderBy(Function(n) n), Directory.GetFiles(unzip).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
        For Each folder In {"TimeSchedule", "Diary"}
            ' Each folder is stored as a nested archive named after the folder with .dat.
            zip = New ZipFile(Path.Combine(unzip, folder & ".dat"))
            zip.ExtractAll(Path.Combine(unzip, folder))
            zip.Close()
            Assert.Equal({day & ".dat"}, Directory.GetFiles(Path.Combine(unzip, folder)).Select(Function(f) Path.GetFileName(f)))
        Next
        File.WriteAllText(DataFile("Schedule.dat"), "")
        File.WriteAllText(ts, "変更")
        File.WriteAllText(diary, "変更")
        ' A day file that is not in the backup, which the restore has to remove.
        File.WriteAllText(ts.Replace(day, "20000101"), "後から")
        Threading.Thread.Sleep(1000)
        ' Setup's restore: confirm, pick the backup in the file dialog, then Cancel, which still reloads.
        Dim seen As List(Of String) = Nothing
        ' Clicking tsbtnSetup shows dlgSetup modally and blocks. The timer ticks on the UI thread
        ' inside that dialog's message loop and drives it from there.
        Dim t As New Timer() With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim setup As dlgSetup = Application.OpenForms.OfType(Of dlgSetup).Single()
                               seen = AnswerDialogs(Sub() setup.btnRestore.PerformClick(), DialogResult.OK,
                                                    Sub(f)
                                                        ' The editable combo box is the file dialog's file
                                                        ' name box; typing the backup path there and
                                                        ' pressing the accept button picks that file.
                                                        f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = backup
                                                        CType(f.AcceptButton, Button).PerformClick()
                                                    End Sub)
                               setup.btnCancel.PerformClick()
                           End Sub
        t.Start()
        dlg.tsbtnSetup.PerformClick()
        ' The last message answered is the restore's success message.
        Assert.Equal("リストア:バックアップデータの復元に成功しました。", seen.Last())
        Assert.Equal("朝会" & vbTab & "0", File.ReadAllLines(ts)(0))
        Assert.Equal("日記", File.ReadAllText(diary))
        ' The restore removes files that were not in the backup.
        Assert.False(File.Exists(ts.Replace(day, "20000101")))
        Assert.Equal(2, Directory.GetFiles(DataFile("Backup")).Length)
        ' The grid has been reloaded after Cancel, since the restored entry is shown.
        Assert.Contains(dlg.dgvDateSchedule.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("ScheduleColumn").Value) = "会議")
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Startup_ShortcutWrittenAndRemovedWithFlag()
        NewHome()
        Dim lnk As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", "DESKTOP SCHEDULER.lnk")
        Settings.Instance.StartupFlag = True
        MainModule.SetStartup()
        ' WshShortcut.Save writes a text file holding TargetPath, so the exe path can be searched
        ' for as text.
        Assert.Contains(Path.Combine(Application.StartupPath, "DESKTOP SCHEDULER.exe"), File.ReadAllText(lnk))
        Settings.Instance.StartupFlag = False
        MainModule.SetStartup()
        Assert.False(File.Exists(lnk))
    End Sub

End Class
