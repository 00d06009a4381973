''' <summary>
''' Drives the setup dialog through its controls the way a user would, then checks what OK, Cancel,
''' Reset and preview leave in the data files and in Settings. Each test starts with NewHome and
''' StartProgram, so it gets a fresh data folder with the start-up files in place. Any message box
''' or other modal form that an action opens is answered by AnswerDialogs from a timer, and the test
''' checks the returned "caption:text" strings. Edit and PickFile answer grid cells and the file
''' dialog, and Lines reads back what was written.
''' </summary>
Public Class SetupTests

    ''' <summary>dlgSetup shown on the given tab (buttons click only on the shown tab).</summary>
    Private Shared Function Open(Optional tab As String = "tpGeneral") As dlgSetup
        ' The form is shown before its tab is selected. PerformClick does nothing on a button that
        ' cannot be selected, and buttons on an unshown form or a hidden tab page are not visible.
        Dim d As New dlgSetup()
        d.Show()
        d.tcSetup.SelectedTab = d.tcSetup.TabPages(tab)
        Return d
    End Function

    ''' <summary>Types text into a grid cell and leaves it; returns the messages shown.</summary>
    Private Shared Function Edit(g As DataGridView, row As Integer, col As String, text As String, Optional result As DialogResult = DialogResult.OK) As List(Of String)
        ' Wrapping the edit in AnswerDialogs catches any validation message that EndEdit raises
        ' and answers it with result, so a refused value cannot block the test.
        Return AnswerDialogs(Sub()
                                 ' If an earlier value was refused, the cell stays in edit mode
                                 ' and its editor is reused in place. Setting CurrentCell at that
                                 ' point would try to leave the cell first.
                                 If Not g.IsCurrentCellInEditMode Then
                                     g.CurrentCell = g.Rows(row).Cells(col)
                                     g.BeginEdit(True)
                                 End If
                                 ' Setting the editor's text and then calling EndEdit runs the
                                 ' grid's own validation and normalisation, just as typing would.
                                 g.EditingControl.Text = text
                                 g.EndEdit()
                             End Sub, result)
    End Function

    ''' <summary>Answers Mono's file dialog with a file.</summary>
    Private Shared Sub PickFile(f As Form, file As String)
        ' Only the form's direct controls are searched. The first combo box with DropDown style is
        ' taken as the file-name box.
        f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        DirectCast(f.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Reads a file from this test's data folder, not from the settings folder.
    ''' </summary>
    Private Shared Function Lines(name As String) As String()
        Return File.ReadAllLines(DataFile(name))
    End Function

    <Fact>
    Public Sub Ok_FromToolbar_StoresGeneralAndMemoTabs_MainFollows()
        NewHome()
        StartProgram()
        Dim main As dlgMain = LoadMain()
        Dim once As Boolean, tickedAfter As Boolean = True, enabledAfter As Boolean = True
        ' The answer runs on every timer tick while the form stays open, so the flag makes sure
        ' the dialog is filled in and closed only once.
        Dim seen = AnswerDialogs(Sub() main.tsbtnSetup.PerformClick(), answer:=
            Sub(f)
                If once Then Exit Sub
                once = True
                Dim d = DirectCast(f, dlgSetup)
                d.udOpacity.Value = 30
                d.cbToolbarDock.SelectedIndex = 1
                d.udMemoRows.Value = 7
                ' Ticking and then unticking the diary box checks that the dependent box is both
                ' cleared and disabled, not just disabled.
                d.chkDiary.Checked = True
                d.chkDiaryCheckVisible.Checked = True
                d.chkDiary.Checked = False
                tickedAfter = d.chkDiaryCheckVisible.Checked
                enabledAfter = d.chkDiaryCheckVisible.Enabled
                d.btnOK.PerformClick()
            End Sub)
        ' One entry means OK closed the setup dialog before the next tick and no other modal form
        ' appeared.
        Assert.Single(seen)
        Assert.False(tickedAfter)
        Assert.False(enabledAfter)
        ' An opacity setting of 30 gives a main-window Opacity of 1 - 30/100 = 0.7, compared to
        ' two decimal places.
        Assert.Equal(0.7, main.Opacity, 2)
        Assert.Equal(DockStyle.Bottom, main.tsInfo2.Dock)
        ' Reloading from disk proves the values were saved, not just held in memory.
        Settings.LoadFromBinaryFile()
        Assert.Equal(30, Settings.Instance.FormOpacity)
        Assert.Equal(7, Settings.Instance.MemoRows)
        Assert.False(Settings.Instance.DiaryCheckVisible)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub RecurringTab_AddEditDelete_WritesRegularSchedule()
        NewHome()
        StartProgram()
        ' The file is written before the dialog opens, so the grid loads exactly these two rules.
        File.WriteAllText(DataFile("RegularSchedule.dat"), "土曜日" & vbTab & "掃除" & vbCrLf & "03日" & vbTab & "集金" & vbCrLf)
        Dim d = Open("tpRegularSchedule")
        Dim g = d.dgvRegularSchedule
        Assert.Equal(2, g.Rows.Count)
        Assert.Contains("第2火曜日", g.Rows(0).Cells(0).ToolTipText)
        ' Add opens exactly one message, and the new row carries the same format tooltip as the
        ' loaded rows.
        Assert.Single(AnswerDialogs(Sub() d.btnRegularScheduleAdd.PerformClick()))
        Assert.Contains("第2火曜日", g.Rows(2).Cells(0).ToolTipText)
        Edit(g, 2, "RegularScheduleDateColumn", "第2火曜日")
        Edit(g, 2, "RegularScheduleNameColumn", "会議")
        ' Renaming an existing rule shows exactly one message.
        Assert.Single(Edit(g, 0, "RegularScheduleNameColumn", "大掃除"))
        g.CurrentCell = g.Rows(1).Cells(0)
        ' Declining the confirmation keeps the row visible, so deletion is checked through row
        ' visibility.
        Assert.Single(AnswerDialogs(Sub() d.btnRegularScheduleDelete.PerformClick(), DialogResult.Cancel))
        Assert.True(g.Rows(1).Visible)
        AnswerDialogs(Sub() d.btnRegularScheduleDelete.PerformClick())
        d.btnOK.PerformClick()
        ' The saved file lists the rows that are still visible, in grid order, and the deleted
        ' "03日" rule is gone.
        Assert.Equal({"土曜日" & vbTab & "大掃除", "第2火曜日" & vbTab & "会議"}, Lines("RegularSchedule.dat"))
        ' OK also expands the new rule into dated lines in Schedule.dat.
        Assert.Contains(Lines("Schedule.dat"), Function(l) l.EndsWith(vbTab & "会議"))
    End Sub

    <Fact>
    Public Sub Ok_ExpandsEachRuleKind_RemovesDeletedRule_KeepsOtherLines()
        NewHome()
        StartProgram()
        Dim today As Date = Now.Date
        ' next3 is the first 3rd of a month strictly after today. For example, from the 3rd or the
        ' 10th of January it is 3 February.
        Dim next3 As Date = today.AddDays(1)
        While next3.Day <> 3 : next3 = next3.AddDays(1) : End While
        Dim fmt = Function(dt As Date) dt.ToString("yyyy年MM月dd日")
        ' These lines must survive unchanged: an entry five years back, a line from the deleted
        ' rule two months before next3 (so already past), and today's ordinary entry.
        Dim before = {fmt(today.AddYears(-5)) & vbTab & "古い" & vbTab & "Red",
                      fmt(next3.AddMonths(-2)) & vbTab & "旧" & vbTab & "Black",
                      fmt(today) & vbTab & "予定" & vbTab & "Blue"}
        ' The dateless line that starts with a tab continues the line above it, and that line is a
        ' future occurrence of the rule about to be deleted.
        File.WriteAllLines(DataFile("Schedule.dat"), before.Concat({fmt(next3) & vbTab & "旧" & vbTab & "Black", vbTab & "続き" & vbTab & "Green"}))
        File.WriteAllText(DataFile("RegularSchedule.dat"), "03日" & vbTab & "旧" & vbCrLf)
        Dim d = Open("tpRegularSchedule")
        Dim g = d.dgvRegularSchedule
        g.CurrentCell = g.Rows(0).Cells(0)
        ' Deleting the only rule leaves its row hidden at index 0, so the new rules land at rows 1
        ' to 4.
        AnswerDialogs(Sub() d.btnRegularScheduleDelete.PerformClick())
        ' There is one rule of each kind: weekday, nth weekday of the month, day of month, and
        ' month with day.
        Dim rules = {"土曜日", "第2火曜日", "03日", "12月06日"}
        For i As Integer = 0 To 3
            AnswerDialogs(Sub() d.btnRegularScheduleAdd.PerformClick())
            Edit(g, i + 1, "RegularScheduleDateColumn", rules(i))
            Edit(g, i + 1, "RegularScheduleNameColumn", "R" & i)
        Next
        d.btnOK.PerformClick()
        Dim result = Lines("Schedule.dat")
        ' Untouched lines keep their order at the head of the file.
        Assert.Equal(before, result.Take(3))
        ' The continuation line is kept with its predecessor's date written out, even though the
        ' predecessor itself is removed.
        Assert.Contains(fmt(next3) & vbTab & "続き" & vbTab & "Green", result)
        Assert.DoesNotContain(result, Function(l) l.StartsWith(fmt(next3) & vbTab & "旧"))
        ' The second predicate picks the second Tuesday. (Day - 1) \ 7 = 1 holds for days 8 to 14,
        ' for example day 9 gives 8 \ 7 = 1.
        Dim rule As Func(Of Date, Boolean)() = {Function(x) x.DayOfWeek = DayOfWeek.Saturday,
                                                 Function(x) x.DayOfWeek = DayOfWeek.Tuesday And (x.Day - 1) \ 7 = 1,
                                                 Function(x) x.Day = 3, Function(x) x.Month = 12 And x.Day = 6}
        For i As Integer = 0 To 3
            Dim k = i
            ' The expected dates run from today up to the day before the same date next year (365
            ' or 366 days), in order, with today included if it matches.
            Dim want = Enumerable.Range(0, CInt((today.AddYears(1) - today).TotalDays)).Select(Function(n) today.AddDays(n)).Where(rule(k)).Select(Function(x) fmt(x) & vbTab & "R" & k)
            Assert.Equal(want, result.Where(Function(l) l.EndsWith(vbTab & "R" & k)))
        Next
    End Sub

    <Fact>
    Public Sub AlarmTab_AddEditDeleteAndSoundFile_WritesAlarmAndSettings()
        NewHome()
        StartProgram()
        ' The second alarm has an empty title, since its line ends with a tab.
        File.WriteAllText(DataFile("Alarm.dat"), "土曜日" & vbTab & "07:30" & vbTab & "起床" & vbCrLf & "12月06日" & vbTab & "09:00" & vbTab & vbCrLf)
        Dim wav = Path.Combine(MainModule.strPath, "a.wav")
        ' A one-byte file is enough, because only the path is picked and stored.
        File.WriteAllBytes(wav, {0})
        Dim d = Open("tpAlarm")
        Dim g = d.dgvAlarm
        Assert.Equal("起床", g.Rows(0).Cells("AlarmTitleColumn").Value)
        ' Called directly, so adding an alarm row must not open a modal form.
        d.btnAlarmAdd.PerformClick()
        Edit(g, 2, "AlarmDateColumn", "金曜日")
        Edit(g, 2, "AlarmTimeColumn", "17:00")
        Edit(g, 2, "AlarmTitleColumn", "会議")
        g.CurrentCell = g.Rows(1).Cells(0)
        ' Cancelling keeps all three rows.
        Assert.Equal({"削除確認:アラーム 12月06日 09:00 を削除してもよろしいですか？"}, AnswerDialogs(Sub() d.btnAlarmDelete.PerformClick(), DialogResult.Cancel))
        Assert.Equal(3, g.Rows.Count)
        AnswerDialogs(Sub() d.btnAlarmDelete.PerformClick())
        d.chkAlarmFile.Checked = True
        Assert.True(d.btnAlarmFile.Enabled)
        ' The file dialog has no msgbox_text field, so it is answered by PickFile, while message
        ' boxes would get the default result.
        AnswerDialogs(Sub() d.btnAlarmFile.PerformClick(), answer:=Sub(f) PickFile(f, wav))
        d.btnOK.PerformClick()
        Assert.Equal({"土曜日" & vbTab & "07:30" & vbTab & "起床", "金曜日" & vbTab & "17:00" & vbTab & "会議"}, Lines("Alarm.dat"))
        Settings.LoadFromBinaryFile()
        Assert.True(Settings.Instance.AlarmFileFlag)
        Assert.Equal(wav, Settings.Instance.AlarmFilePath)
    End Sub

    <Fact>
    Public Sub HolidayTab_ListsDateAndName_ImportWrittenOnOk()
        NewHome()
        StartProgram()
        ' This is the holiday file copied from the test output folder by StartProgram.
        Dim holidays = Lines("Holiday.dat")
        Dim d = Open("tpHoliday")
        Assert.Equal("01月01日", d.dgvHoliday.Rows(0).Cells(0).Value)
        Assert.Equal("元日", d.dgvHoliday.Rows(0).Cells(1).Value)
        ' The last line of the file is not a holiday. It is shown as the info label text, so the
        ' grid has one row fewer than the file has lines.
        Assert.Equal(holidays.Length - 1, d.dgvHoliday.Rows.Count)
        Assert.Equal(holidays.Last(), d.lblHolidayInfo.Text)
        Dim other = Path.Combine(MainModule.strPath, "other.dat")
        File.WriteAllText(other, "01月02日" & vbTab & "休み" & vbCrLf & "情報")
        ' Importing replaces both the grid rows and the info text with the picked file's contents.
        AnswerDialogs(Sub() d.btnHolidayInport.PerformClick(), answer:=Sub(f) PickFile(f, other))
        Assert.Equal("休み", d.dgvHoliday.Rows(0).Cells(1).Value)
        Assert.Equal("情報", d.lblHolidayInfo.Text)
        d.btnOK.PerformClick()
        Assert.Equal({"01月02日" & vbTab & "休み", "情報"}, Lines("Holiday.dat"))
    End Sub

    <Fact>
    Public Sub ColourTabs_Ok_StoresEveryColourAndLimitDays()
        NewHome()
        StartProgram()
        Dim d = Open()
        ' Index 6 shows Blue by default, matching the default weekday colours checked in
        ' StartTests.
        d.cbWeekday.SelectedIndex = 6
        Assert.Equal("Blue", d.cbColor.SelectedItem)
        d.cbColor.SelectedItem = "Green"
        ' The third radio button is stored as JapaneseLunisolarVisible 2.
        d.rbJapaneseLunisolarVisible3.Checked = True
        d.cbJapaneseLunisolar.SelectedIndex = 2
        d.cbJapaneseLunisolarColor.SelectedItem = "Orange"
        d.cbSelectionColor.Text = "Gold"
        d.cbHideColor.Text = "Gray"
        For Each i In {0, 7}
            d.lbStringColor.SelectedIndex = i
            d.lbColor.SelectedItem = "Navy"
            ' A double-click on the colour list assigns the chosen colour to the selected
            ' string-colour entry and keeps that entry selected.
            Raise(d.lbColor, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal(i, d.lbStringColor.SelectedIndex)
        Next
        Assert.Equal(8, d.lbStringColor.Items.Count)
        Assert.Equal("Red", d.lbStringColor.Items(1))
        ' The memo tab is shown before its limit grid is edited.
        d.tcSetup.SelectedTab = d.tpMemo
        ' Only row 1 of the three limit rows changes, so the stored days become 0, 5, 7.
        Edit(d.dgvLimit, 1, "LimitDayColumn1", "5")
        d.btnOK.PerformClick()
        Settings.LoadFromBinaryFile()
        With Settings.Instance
            Assert.Equal(Color.Green, .WeekdayColor(6))
            Assert.Equal(Color.Orange, .JapaneseLunisolarColor(2))
            Assert.Equal(2, .JapaneseLunisolarVisible)
            Assert.Equal(Color.Gold, .SelectionColor)
            Assert.Equal(Color.Gray, .HideColor)
            ' These are the default string colours with entries 0 and 7 replaced by Navy.
            Assert.Equal({Color.Navy, Color.Red, Color.Blue, Color.Green, Color.Yellow, Color.Purple, Color.Pink, Color.Navy}, .StringColor)
            Assert.Equal({0, 5, 7}, .LimitDay)
        End With
    End Sub

    <Fact>
    Public Sub DayCounterTab_PreviewUsesUnsavedValues()
        NewHome()
        StartProgram()
        Dim d = Open("tpDayCount")
        Dim start = Now.Date.AddDays(-10)
        ' The start date is entered as year, month and day in three separate up-downs.
        d.udDate1.Value = start.Year : d.udDate2.Value = start.Month : d.udDate3.Value = start.Day
        d.txtFront.Text = "開始から"
        d.txtBack.Text = "日"
        d.chkWindowTitle.Checked = True
        d.txtWindowTitle.Text = "試験"
        d.chkFirstDayCount.Checked = False
        ' The caption is the window title and the text is front text, count and back text
        ' separated by spaces: 10 days back gives 10 with first-day counting off.
        Assert.Equal({"試験:開始から 10 日"}, AnswerDialogs(Sub() d.btnPreview.PerformClick()))
        ' The preview reads the unsaved controls and writes nothing to Settings.
        Assert.Equal("", Settings.Instance.FrontText)
        d.btnOK.PerformClick()
        Assert.Equal(start, Settings.Instance.StartDate)
        Assert.Equal("試験", Settings.Instance.WindowTitle)
    End Sub

    <Fact>
    Public Sub Cancel_FromTray_LeavesSettingsAndFiles()
        NewHome()
        StartProgram()
        Dim main As dlgMain = LoadMain()
        ' The settings file already exists after StartProgram, so its exact bytes can be compared
        ' later.
        Dim saved = File.ReadAllBytes(Settings.GetSettingPath())
        Dim once As Boolean
        AnswerDialogs(Sub() main.cmsSetup.PerformClick(), answer:=
            Sub(f)
                If once Then Exit Sub
                once = True
                Dim d = DirectCast(f, dlgSetup)
                d.cbColor.SelectedItem = "Green"
                d.cbJapaneseLunisolarColor.SelectedItem = "Green"
                d.udOpacity.Value = 50
                d.tcSetup.SelectedTab = d.tpAlarm
                ' The alarm row is added on the shown tab, then the dialog is cancelled.
                d.btnAlarmAdd.PerformClick()
                d.btnCancel.PerformClick()
            End Sub)
        ' Red and an opacity of 0 are the defaults, so none of the dialog's changes reached
        ' Settings, the settings file or Alarm.dat.
        Assert.Equal(Color.Red, Settings.Instance.WeekdayColor(0))
        Assert.Equal(Color.Red, Settings.Instance.JapaneseLunisolarColor(0))
        Assert.Equal(0, Settings.Instance.FormOpacity)
        Assert.Equal(saved, File.ReadAllBytes(Settings.GetSettingPath()))
        Assert.Empty(Lines("Alarm.dat"))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Reset_RestoresDefaultsKeepsUser_ReloadsTabs_VersionShowsAbout()
        NewHome()
        StartProgram()
        ' These values are changed in memory only, before the dialog opens.
        Settings.Instance.UserID = "user"
        Settings.Instance.FormOpacity = 40
        Dim d = Open()
        d.cbColor.SelectedItem = "Green"
        Assert.Equal({"確認:現在の設定をすべてリセットします。"}, AnswerDialogs(Sub() d.btnReset.PerformClick()))
        ' Reset reloads the controls from defaults at once: opacity 0, Red, and three limit rows.
        Assert.Equal(0, d.udOpacity.Value)
        Assert.Equal("Red", d.cbColor.SelectedItem)
        Assert.Equal(3, d.dgvLimit.Rows.Count)
        ' The user ID survives the reset.
        Assert.Equal("user", Settings.Instance.UserID)
        ' The version button opens exactly one modal form.
        Dim about = AnswerDialogs(Sub() d.btnVersion.PerformClick())
        Assert.Single(about)
        d.btnOK.PerformClick()
        Settings.LoadFromBinaryFile()
        Assert.Equal("user", Settings.Instance.UserID)
        Assert.Equal(0, Settings.Instance.FormOpacity)
        Assert.Equal(Color.Red, Settings.Instance.WeekdayColor(0))
    End Sub

    <Fact>
    Public Sub RecurringAndAlarmGrids_ValidateAndNormaliseEntries()
        NewHome()
        StartProgram()
        Dim d = Open("tpRegularSchedule")
        AnswerDialogs(Sub() d.btnRegularScheduleAdd.PerformClick())
        Dim g = d.dgvRegularSchedule, c = "RegularScheduleDateColumn"
        ' Each of these is refused with the same format error: a weekday with no name, a sixth
        ' week, day 32, and month 13.
        For Each bad In {"毎週", "第6火曜日", "32日", "13月1日"}
            Assert.Equal({"入力エラー:日付に入力された形式が正しくありません。"}, Edit(g, 0, c, bad))
        Next
        ' Each pair is "typed:stored". Full-width digits are converted, and day and month are
        ' padded to two digits.
        For Each ok In {"土曜日:土曜日", "第2火曜日:第2火曜日", "3日:03日", "１２月６日:12月06日"}
            Assert.Empty(Edit(g, 0, c, ok.Split(":"c)(0)))
            Assert.Equal(ok.Split(":"c)(1), g.Rows(0).Cells(c).Value)
        Next
        Assert.Equal({"入力エラー:スケジュール名を入力してください。"}, Edit(g, 0, "RegularScheduleNameColumn", " "))
        ' Surrounding spaces are trimmed, and a name of only spaces is refused.
        Assert.Empty(Edit(g, 0, "RegularScheduleNameColumn", " 名前 "))
        Assert.Equal("名前", g.Rows(0).Cells(1).Value)
        d.tcSetup.SelectedTab = d.tpAlarm
        d.btnAlarmAdd.PerformClick()
        Dim a = d.dgvAlarm
        ' The alarm date refuses the day-of-month and nth-weekday forms that the recurring grid
        ' accepts, and the time must be a valid clock time.
        For Each bad In {"3日:AlarmDateColumn", "第2火曜日:AlarmDateColumn", "25:00:AlarmTimeColumn", "730:AlarmTimeColumn", " :AlarmTitleColumn"}
            ' The last colon splits off the column name, since the value "25:00" has a colon of
            ' its own.
            Dim p = bad.LastIndexOf(":"c)
            Assert.Single(Edit(a, 0, bad.Substring(p + 1), bad.Substring(0, p)))
            ' Retyping the cell's stored value takes the cell out of the edit mode the refusal
            ' left it in, before the next case.
            Edit(a, 0, bad.Substring(p + 1), Convert.ToString(a.Rows(0).Cells(bad.Substring(p + 1)).Value))
        Next
        Assert.Empty(Edit(a, 0, "AlarmDateColumn", "１２月６日"))
        Assert.Equal("12月06日", a.Rows(0).Cells(0).Value)
        Assert.Empty(Edit(a, 0, "AlarmTimeColumn", "７:３０"))
        ' The hour of an alarm time is not zero-padded, unlike dates.
        Assert.Equal("7:30", a.Rows(0).Cells(1).Value)
        ' The dialog is closed without OK, so nothing is saved.
        d.Close()
    End Sub

End Class
