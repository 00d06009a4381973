Imports System.ComponentModel

Public Class MainWindowCalendarTests

    ''' <summary>
    ''' RowOf maps a date to its row in the date grid; the tooltip sits on that row's DateColumn
    ''' cell.
    ''' </summary>
    Private Shared Function Tip(ByVal dlg As dlgMain, ByVal day As Date) As String
        Return dlg.dgvDateSchedule.Rows(RowOf(dlg, day)).Cells("DateColumn").ToolTipText
    End Function

    <Fact>
    Public Sub Calendar_RowsColoursHolidayTooltipsAndRokuyo()
        NewHome()
        StartProgram()
        With Settings.Instance
            ' Going back Now.Year - 2025 years puts the first row on today's month and day in
            ' 2025.
            .ViewTerm1 = Now.Year - 2025
            .ViewTerm2 = 1
            ' A value of 1 puts the day label in the tooltip ahead of any holiday name; a value of
            ' 2 shows it in its own column instead.
            .JapaneseLunisolarVisible = 1
            .WeekdayColor(0) = Color.Green
        End With
        Dim dlg As dlgMain = LoadMain()
        Dim first As Date = Now.Date.AddYears(-Settings.Instance.ViewTerm1)
        ' Rows run from the first day up to, but not including, the same day one year ahead. If
        ' today is 2026-03-10, for example, they run from 2025-03-10 to 2027-03-09, which is 730
        ' rows.
        Assert.Equal(CInt(DateDiff(DateInterval.Day, first, Now.Date.AddYears(1))), dlg.dgvDateSchedule.Rows.Count)
        Assert.Equal(0, RowOf(dlg, first))
        Dim labels As String() = JAPANESE_LUNISOLAR.Split(" "c)
        Assert.Equal(labels(GetJapaneseLunisolarIndex(#1/1/2026#)) & " 元日", Tip(dlg, #1/1/2026#))
        Assert.EndsWith("成人の日", Tip(dlg, #1/12/2026#))
        Assert.EndsWith("春分の日", Tip(dlg, #3/20/2026#))
        Assert.EndsWith("秋分の日", Tip(dlg, #9/23/2026#))
        ' 3 May 2026 is a Sunday and 4 and 5 May are holidays too, so the substitute holiday falls
        ' on Wednesday 6 May.
        Assert.EndsWith("振替休日", Tip(dlg, #5/6/2026#))
        ' 22 September 2026 lies between Respect for the Aged Day (the third Monday, the 21st) and
        ' the equinox on the 23rd, so it becomes a national holiday.
        Assert.EndsWith("国民の休日", Tip(dlg, #9/22/2026#))
        ' A day with no holiday shows the label alone.
        Assert.Equal(labels(GetJapaneseLunisolarIndex(#9/24/2026#)), Tip(dlg, #9/24/2026#))
        Dim cell = Function(d As Date) dlg.dgvDateSchedule.Rows(RowOf(dlg, d)).Cells("DateColumn")
        ' 6 December 2026 is a Sunday, so WeekdayColor(0) applies. 5 December is a Saturday, and
        ' 22 September is a Tuesday holiday, coloured red.
        Assert.Equal(Color.Green, cell(#12/6/2026#).Style.ForeColor)
        Assert.Equal(Color.Blue, cell(#12/5/2026#).Style.ForeColor)
        Assert.Equal(Color.Red, cell(#9/22/2026#).Style.ForeColor)
        ' The date cell shows month, day and the weekday in brackets; 6 May 2026 is a Wednesday.
        Assert.Equal("05月06日(水)", cell(#5/6/2026#).Value)
        dlg.Dispose()
        Settings.Instance.JapaneseLunisolarVisible = 2
        dlg = LoadMain()
        Assert.True(dlg.dgvDateSchedule.Columns("JapaneseLunisolarColumn").Visible)
        Assert.Equal(labels(GetJapaneseLunisolarIndex(#9/24/2026#)), dlg.dgvDateSchedule.Rows(RowOf(dlg, #9/24/2026#)).Cells("JapaneseLunisolarColumn").Value)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Schedule_TypedEntriesAndSecondRowsSurviveRestart()
        NewHome()
        StartProgram()
        ' AddStyle 2 is the mode that leaves a blank row under each filled one.
        Settings.Instance.AddStyle = 2
        Dim day As Date = Now.Date.AddDays(3)
        ' Every Schedule.dat line for that day begins with this date and a tab.
        Dim key As String = Format(day, "yyyy年MM月dd日") & vbTab
        Dim dlg As dlgMain = LoadMain()
        TypeIn(dlg.dgvDateSchedule, RowOf(dlg, day), "ScheduleColumn", "会議")
        ' Colour menu item 1 gives Red, as the saved line shows.
        dlg.cmsColor.DropDownItems(1).PerformClick()
        ' AddStyle 2 keeps a blank row under the filled one.
        Assert.Equal({key & "会議" & vbTab & "Red", key & vbTab & "Black"}, File.ReadAllLines(DataFile("Schedule.dat")))
        dlg.dgvDateSchedule.CurrentCell = dlg.dgvDateSchedule.Rows(RowOf(dlg, day.AddDays(1))).Cells("ScheduleColumn")
        ' The insert confirmation names the date of the current row; answering Cancel adds
        ' nothing.
        Assert.Equal({"行の追加:" & dlg.dgvDateSchedule.CurrentRow.Cells("DateColumn").Value & " に行を追加します。"},
                     AnswerDialogs(Sub() dlg.cmsRowInsert.PerformClick(), DialogResult.Cancel))
        Settings.Instance.ShowDialog = True
        ' With ShowDialog True, insert and delete run with no message box.
        Assert.Empty(AnswerDialogs(Sub() dlg.cmsRowInsert.PerformClick()))
        dlg.cmsRowInsert.PerformClick()
        Assert.Empty(AnswerDialogs(Sub() dlg.cmsRowDelete.PerformClick()))
        ' Two inserts and one delete leave one added row under day+1, and the file then holds four
        ' lines.
        Assert.Equal(4, File.ReadAllLines(DataFile("Schedule.dat")).Length)
        ' The added row lies just below day+1's first row.
        TypeIn(dlg.dgvDateSchedule, RowOf(dlg, day.AddDays(1)) + 1, "ScheduleColumn", "二行目")
        ' Autocomplete offers the entries typed before.
        dlg.dgvDateSchedule.CurrentCell = dlg.dgvDateSchedule.Rows(RowOf(dlg, day.AddDays(2))).Cells("ScheduleColumn")
        dlg.dgvDateSchedule.BeginEdit(True)
        Dim box As TextBox = CType(dlg.dgvDateSchedule.EditingControl, TextBox)
        ' The schedule editor's TextBox offers the entries already typed as a custom autocomplete
        ' list.
        Assert.Equal(AutoCompleteSource.CustomSource, box.AutoCompleteSource)
        Assert.Contains("会議", box.AutoCompleteCustomSource.Cast(Of String))
        dlg.dgvDateSchedule.CancelEdit()
        dlg.Dispose()
        dlg = LoadMain()
        Dim r As Integer = RowOf(dlg, day)
        Dim cells = Function(i As Integer) dlg.dgvDateSchedule.Rows(r + i).Cells("ScheduleColumn")
        ' After the reload, the day's rows hold 会議 and a blank, and day+1's rows hold a blank and
        ' 二行目. Convert.ToString turns Nothing into "".
        Assert.Equal({"会議", "", "", "二行目", "", ""}, Enumerable.Range(0, 6).Select(Function(i) Convert.ToString(cells(i).Value)))
        Assert.Equal(Color.Red, cells(0).Style.ForeColor)
        ' A second row for a day repeats that day's DateColumn value.
        Assert.Equal(dlg.dgvDateSchedule.Rows(r).Cells("DateColumn").Value, dlg.dgvDateSchedule.Rows(r + 1).Cells("DateColumn").Value)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Navigation_ButtonsMoveSelectionAndYearBoxFollows()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = LoadMain()
        ' PerformLayout forces a layout so that Placement shows where each item really went; Main
        ' means no item overflowed.
        dlg.tsInfo1.PerformLayout()
        Assert.All(dlg.tsInfo1.Items.Cast(Of ToolStripItem), Sub(i) Assert.Equal(ToolStripItemPlacement.Main, i.Placement))
        ' The year box is drawn on the strip: its TextBox sits inside tsInfo1 with a width.
        Dim box As Control = dlg.tstxtYear.Control
        Assert.Same(dlg.tsInfo1, box.Parent)
        Assert.True(box.Width > 0 AndAlso box.Left >= 0 AndAlso box.Right <= dlg.tsInfo1.ClientSize.Width, box.Bounds.ToString())
        Dim expected As Date = Now.Date
        ' Each step pairs a button with the date it should select. The first PrevYear through
        ' PrevMonth steps come back to about a year ago, and Today returns to now. The second
        ' NextYear would pass the last row, so the selection stops at
        ' Now.Date.AddYears(1).AddDays(-1).
        Dim steps As New List(Of Tuple(Of ToolStripButton, Func(Of Date, Date))) From {
            Tuple.Create(dlg.tsbtnPrevYear, New Func(Of Date, Date)(Function(d) d.AddYears(-1))), Tuple.Create(dlg.tsbtnNextMonth, New Func(Of Date, Date)(Function(d) d.AddMonths(1))),
            Tuple.Create(dlg.tsbtnNextWeek, New Func(Of Date, Date)(Function(d) d.AddDays(7))), Tuple.Create(dlg.tsbtnPrevWeek, New Func(Of Date, Date)(Function(d) d.AddDays(-7))),
            Tuple.Create(dlg.tsbtnPrevMonth, New Func(Of Date, Date)(Function(d) d.AddMonths(-1))), Tuple.Create(dlg.tsbtnToday, New Func(Of Date, Date)(Function(d) Now.Date)),
            Tuple.Create(dlg.tsbtnPrevWeek, New Func(Of Date, Date)(Function(d) d.AddDays(-7))), Tuple.Create(dlg.tsbtnNextYear, New Func(Of Date, Date)(Function(d) d.AddYears(1))),
            Tuple.Create(dlg.tsbtnNextYear, New Func(Of Date, Date)(Function(d) Now.Date.AddYears(1).AddDays(-1))), Tuple.Create(dlg.tsbtnToday, New Func(Of Date, Date)(Function(d) Now.Date))}
        For Each s In steps
            s.Item1.PerformClick()
            expected = s.Item2(expected)
            Assert.Equal(RowOf(dlg, expected), dlg.dgvDateSchedule.CurrentRow.Index)
            ' The selected row is on screen, from the row at the top to the last whole row shown.
            Dim top As Integer = dlg.dgvDateSchedule.HitTest(1, 1).RowIndex
            Assert.InRange(dlg.dgvDateSchedule.CurrentRow.Index, top, top + dlg.dgvDateSchedule.DisplayedRowCount(False) - 1)
            ' The year box follows the year of the selected date.
            Assert.Equal(expected.Year & "年", dlg.tstxtYear.Text)
        Next
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub TimeSchedule_SavedReadBackAndMarked()
        NewHome()
        StartProgram()
        Dim day As Date = Now.Date.AddDays(2)
        ' Each day's time schedule is a file named yyyyMMdd.dat in the TimeSchedule folder.
        Dim file As String = Path.Combine(DataFile("TimeSchedule"), Format(day, "yyyyMMdd") & ".dat")
        Dim dlg As dlgMain = LoadMain()
        Dim pick = Sub(d As Date) dlg.dgvDateSchedule.CurrentCell = dlg.dgvDateSchedule.Rows(RowOf(dlg, d)).Cells("ScheduleColumn")
        pick(day)
        TypeIn(dlg.dgvTimeSchedule, 9, "ScheduleColumn", "歯医者")
        Dim lines As String() = IO.File.ReadAllLines(file)
        ' The file has one line per hour, each holding the entry text, a tab and the colour; row 9
        ' is the 9:00 row.
        Assert.Equal(24, lines.Length)
        Assert.Equal("歯医者" & vbTab & "Black", lines(9))
        ' CheckColumn marks days that have a time schedule.
        Assert.Equal(Of Object)(True, dlg.dgvDateSchedule.Rows(RowOf(dlg, day)).Cells("CheckColumn").Value)
        pick(day.AddDays(1))
        ' Selecting another day reloads the time grid with that day's empty rows.
        Assert.Equal("", dlg.dgvTimeSchedule.Rows(9).Cells("ScheduleColumn").Value)
        pick(day)
        Assert.Equal("歯医者", dlg.dgvTimeSchedule.Rows(9).Cells("ScheduleColumn").Value)
        Assert.Equal(Color.Black.ToArgb(), dlg.dgvTimeSchedule.Rows(9).Cells("ScheduleColumn").Style.ForeColor.ToArgb())
        dlg.Dispose()
        ' Half-hour rows, hours outside ViewTime1..ViewTime2 hidden; the mark is read at start.
        With Settings.Instance
            ' Half-hour rows put hour h at row 2h and its half-hour at 2h+1. ViewTime1 8 starts at
            ' row 16, and ViewTime2 20 ends before row 40, so rows 16 to 39 (8:00 to 19:30) are
            ' shown.
            .ViewTimeIndex = 1
            .ViewTime1 = 8
            .ViewTime2 = 20
        End With
        dlg = LoadMain()
        Assert.Equal(Of Object)(True, dlg.dgvDateSchedule.Rows(RowOf(dlg, day)).Cells("CheckColumn").Value)
        Assert.Equal(48, dlg.dgvTimeSchedule.Rows.Count)
        Assert.Equal(Enumerable.Range(16, 24), dlg.dgvTimeSchedule.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) r.Index))
        pick(day)
        Assert.Equal("歯医者", dlg.dgvTimeSchedule.Rows(18).Cells("ScheduleColumn").Value)
        TypeIn(dlg.dgvTimeSchedule, 19, "ScheduleColumn", "会計")
        ' Both halves of an hour share one line in the file: the first half's text and colour,
        ' then the second half's.
        Assert.Equal("歯医者" & vbTab & "Black" & vbTab & "会計" & vbTab & "Black", IO.File.ReadAllLines(file)(9))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Entries_WithUnsetColour0_ReadAsBlack()
        NewHome()
        StartProgram()
        ' A colour written as 0 in any of the three files must read as Black.
        File.WriteAllText(DataFile("Schedule.dat"), Format(Now, "yyyy年MM月dd日") & vbTab & "資料送付" & vbTab & "0" & vbCrLf)
        File.WriteAllLines(Path.Combine(DataFile("TimeSchedule"), Format(Now, "yyyyMMdd") & ".dat"), Enumerable.Range(0, 24).Select(Function(h) If(h = 16, "資料送付" & vbTab & "0", "")))
        ' This memo line's fourth field holds the 0 colour.
        File.WriteAllText(DataFile("Memo.dat"), String.Join(vbTab, {"", "", "メモ", "0", "", "0", "", ""}) & vbCrLf)
        Dim dlg As dlgMain = LoadMain()
        Assert.All({dlg.dgvDateSchedule.Rows(RowOf(dlg, Now.Date)).Cells("ScheduleColumn"), dlg.dgvTimeSchedule.Rows(16).Cells("ScheduleColumn"), dlg.dgvMemo.Rows(0).Cells("MemoColumn1")},
                   Sub(c) Assert.Equal(Color.Black, c.Style.ForeColor))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Diary_SavedMarkedAndRemovedWhenCleared()
        NewHome()
        Dim frm As frmMain = StartProgram()
        ' DiaryCheckVisible shows DiaryColumn, which marks the days that have a diary file.
        Settings.Instance.DiaryVisible = True
        Settings.Instance.DiaryCheckVisible = True
        Dim day As Date = Now.Date.AddDays(-1)
        Dim file As String = Path.Combine(DataFile("Diary"), Format(day, "yyyyMMdd") & ".dat")
        Dim dlg As dlgMain = LoadMain()
        Dim pick = Sub(d As Date) dlg.dgvDateSchedule.CurrentCell = dlg.dgvDateSchedule.Rows(RowOf(dlg, d)).Cells("ScheduleColumn")
        dlg.rbDiary.Checked = True
        pick(day)
        dlg.txtDiary.Text = "晴れ"
        ' Raising Validating saves the diary text to the day's file.
        Raise(dlg.txtDiary, "OnValidating", New CancelEventArgs())
        Assert.Equal("晴れ", IO.File.ReadAllText(file))
        Assert.Equal(Of Object)(True, dlg.dgvDateSchedule.CurrentRow.Cells("DiaryColumn").Value)
        pick(day.AddDays(1))
        ' Moving to a day with no diary file clears the text box.
        Assert.Equal("", dlg.txtDiary.Text)
        dlg.Dispose()
        dlg = LoadMain()
        Assert.Equal(Of Object)(True, dlg.dgvDateSchedule.Rows(RowOf(dlg, day)).Cells("DiaryColumn").Value)
        pick(day)
        Assert.Equal("晴れ", dlg.txtDiary.Text)
        dlg.txtDiary.Text = ""
        Raise(dlg.txtDiary, "OnValidating", New CancelEventArgs())
        ' Validating empty text deletes the file and clears the day's mark.
        Assert.False(IO.File.Exists(file))
        Assert.Equal(Of Object)(False, dlg.dgvDateSchedule.CurrentRow.Cells("DiaryColumn").Value)
        dlg.Dispose()
        ' With the diary not shown, closing (children validated first, as Mono does) keeps the file.
        Settings.Instance.DiaryVisible = False
        IO.File.WriteAllText(file, "晴れ")
        dlg = LoadMain()
        pick(day)
        dlg.Owner = frm
        dlg.ValidateChildren()
        Raise(dlg, "OnFormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
        Assert.Equal("晴れ", IO.File.ReadAllText(file))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Rules_HolidayNamesRokuyoAndDateRules()
        NewHome()
        Dim holidays As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Holiday.dat"))
        ' The arguments are the "MM月dd日" text, the weekday numbered from Sunday as 1, and the
        ' year. 1 January 2027 is a Friday (6), and 11 January 2027 is the second Monday (2).
        Assert.Equal("元日", GetHolidayName(holidays, "01月01日", 6, 2027))
        Assert.Equal("成人の日", GetHolidayName(holidays, "01月11日", 2, 2027))
        Assert.Equal("", GetHolidayName(holidays, "01月04日", 2, 2027))
        ' The same date with a Tuesday (3) gives no name, so the weekday argument decides, not the
        ' calendar.
        Assert.Equal("", GetHolidayName(holidays, "01月11日", 3, 2027))
        Assert.Equal("春分の日", GetHolidayName(holidays, "03月20日", 4, 2024))
        Assert.Equal("", GetHolidayName(holidays, "03月21日", 5, 2024))
        Assert.Equal("秋分の日", GetHolidayName(holidays, "09月22日", 1, 2024))
        ' Lunar New Year is 先勝; a leap month counts as the month before it.
        Assert.Equal({2, 3, 4}, {GetJapaneseLunisolarIndex(#2/17/2026#), GetJapaneseLunisolarIndex(#3/22/2023#), GetJapaneseLunisolarIndex(#4/20/2023#)})
        ' 14 December 2026 is a Monday, the second one of that month, since the 1st is a Tuesday.
        Dim d As String() = {"2026年12月14日", ""}
        Assert.True(CheckDateSchedule("第2月曜日", "x", d))
        Assert.False(CheckDateSchedule("第3月曜日", "x", d))
        Assert.True(CheckDateSchedule("月曜日", "x", d))
        Assert.False(CheckDateSchedule("火曜日", "x", d))
        Assert.True(CheckDateSchedule("12月14日", "x", d))
        Assert.False(CheckDateSchedule("11月14日", "x", d))
        Assert.True(CheckDateSchedule("14日", "x", d))
        Assert.False(CheckDateSchedule("15日", "x", d))
        ' A rule matches only when the row's second field is empty or equals the entry text; "y"
        ' against "x" fails.
        Assert.True(CheckDateSchedule("14日", "x", {"2026年12月14日", "x"}))
        Assert.False(CheckDateSchedule("14日", "x", {"2026年12月14日", "y"}))
    End Sub

    <Fact>
    Public Sub Start_MovesEntriesBeforeFirstRowToLog()
        NewHome()
        StartProgram()
        ' This is the date of the first row; entries dated before it belong in Log.dat.
        Dim first As Date = Now.Date.AddYears(-Settings.Instance.ViewTerm1)
        Dim f = Function(d As Date) Format(d, "yyyy年MM月dd日")
        ' Two log lines share a day.
        File.WriteAllText(DataFile("Schedule.dat"), f(first.AddDays(-2)) & vbTab & "古い" & vbTab & "Black" & vbCrLf & vbTab & "古い二" & vbTab & "Red" & vbCrLf & f(first.AddDays(5)) & vbTab & "新しい" & vbTab & "Blue" & vbCrLf)
        File.WriteAllText(DataFile("Log.dat"), f(first.AddDays(-9)) & vbTab & "昔" & vbTab & "Black" & vbCrLf & f(first.AddDays(1)) & vbTab & "戻る" & vbTab & "Black" & vbCrLf & f(first.AddDays(1)) & vbTab & "戻る二" & vbTab & "Red" & vbCrLf)
        Dim dlg As dlgMain = LoadMain()
        ' Older schedule lines are added to the log after its existing lines, in date order. The
        ' continuation line with no date is written out with the full date of the line above it.
        Assert.Equal({f(first.AddDays(-9)) & vbTab & "昔" & vbTab & "Black", f(first.AddDays(-2)) & vbTab & "古い" & vbTab & "Black", f(first.AddDays(-2)) & vbTab & "古い二" & vbTab & "Red"}, File.ReadAllLines(DataFile("Log.dat")))
        ' Log lines on or after the first row come back to Schedule.dat, merged in date order.
        Assert.Equal({f(first.AddDays(1)) & vbTab & "戻る" & vbTab & "Black", f(first.AddDays(1)) & vbTab & "戻る二" & vbTab & "Red", f(first.AddDays(5)) & vbTab & "新しい" & vbTab & "Blue"}, File.ReadAllLines(DataFile("Schedule.dat")))
        Assert.Equal("戻る", dlg.dgvDateSchedule.Rows(1).Cells("ScheduleColumn").Value)
        dlg.Dispose()
        dlg = LoadMain()
        ' The first day+1 has two entries, so everything after it moves down one row: row 1 holds
        ' 戻る, row 2 holds 戻る二, and first+5 lands on row 6.
        Assert.Equal("新しい", dlg.dgvDateSchedule.Rows(6).Cells("ScheduleColumn").Value)
        dlg.Dispose()
        ' The log's first line goes back to the grid and an older entry moves in: no blank line is left.
        File.WriteAllText(DataFile("Log.dat"), f(first.AddDays(1)) & vbTab & "戻る" & vbTab & "Black" & vbCrLf)
        File.WriteAllText(DataFile("Schedule.dat"), f(first.AddDays(-2)) & vbTab & "古い" & vbTab & "Black" & vbCrLf & f(first.AddDays(5)) & vbTab & "新しい" & vbTab & "Blue" & vbCrLf)
        LoadMain().Dispose()
        ' The log ends up holding only the moved-in 古い line.
        Assert.Equal({f(first.AddDays(-2)) & vbTab & "古い" & vbTab & "Black"}, File.ReadAllLines(DataFile("Log.dat")))
    End Sub

End Class
