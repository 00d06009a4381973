Imports System.Reflection

''' <summary>
''' Editing with undo/redo, search, day counter, side panel, tray menu and help of the main window.
''' </summary>
Public Class MainWindowToolsTests

    ''' <summary>
    ''' Formats today plus offset days in the 年月日 layout that every Schedule.dat line written here
    ''' starts with. For example, offset 1 gives tomorrow. Because Now.Date is used, every expected
    ''' value moves with the day the tests run.
    ''' </summary>
    Private Shared Function Day(ByVal offset As Integer) As String
        Return Format(Now.Date.AddDays(offset), "yyyy年MM月dd日")
    End Function

    ' dlgMain loaded with the given Schedule.dat lines.
    Private Shared Function LoadWith(ByVal ParamArray lines() As String) As dlgMain
        ' StartProgram runs before the file is written and LoadMain runs after it, so the window
        ' reads exactly these lines. With no arguments the file is written empty.
        StartProgram()
        File.WriteAllLines(DataFile("Schedule.dat"), lines)
        Return LoadMain()
    End Function

    Private Shared Function Cell(ByVal dlg As dlgMain, ByVal offset As Integer) As DataGridViewCell
        ' RowOf maps the date offset days from today to its grid row, so tests can address entries
        ' by day instead of by row index.
        Return dlg.dgvDateSchedule.Rows(RowOf(dlg, Now.Date.AddDays(offset))).Cells("ScheduleColumn")
    End Function

    Private Shared Function Saved() As String
        ' The whole Schedule.dat is read back and assertions match substrings of it, so each check
        ' relies on the window having saved the file as part of the action just performed.
        Return File.ReadAllText(DataFile("Schedule.dat"))
    End Function

    Private Shared Sub Key(ByVal dlg As dlgMain, ByVal k As Keys)
        ' The key goes to the date grid as a KeyDown. The Ctrl+Z, Ctrl+Shift+Z and F1 shortcuts
        ' are driven this way without a keyboard.
        Raise(dlg.dgvDateSchedule, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub Edit_CutCopyPasteClearColour_UndoRedoRewriteScheduleDat()
        NewHome()
        Dim dlg As dlgMain = LoadWith(Day(0) & vbTab & "会議" & vbTab & "Black")
        Dim g As DataGridView = dlg.dgvDateSchedule
        ' Today's cell is made current first so that it becomes the copy source for the paste into
        ' tomorrow.
        g.CurrentCell = Cell(dlg, 0)
        dlg.cmsCopy.PerformClick()
        ' 右クリックしたセルがメニューの対象になる
        Dim r As Rectangle = g.GetCellDisplayRectangle(2, Cell(dlg, 1).RowIndex, False)
        ' The real cursor is moved 5 pixels inside tomorrow's schedule cell. The message below
        ' carries this same screen point.
        Cursor.Position = g.PointToScreen(New Point(r.X + 5, r.Y + 5))
        Dim pt As Point = Cursor.Position
        ' Control.WndProc is invoked through reflection with message &H7B. The lParam packs the
        ' screen point as Y in the high 16 bits and X in the low 16 bits, so (300, 200) becomes
        ' 200 << 16 Or 300.
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {Message.Create(g.Handle, &H7B, g.Handle, New IntPtr(pt.Y << 16 Or pt.X))})
        ' The message must have made the cell under the point current, otherwise the paste below
        ' would land on today again.
        Assert.Same(Cell(dlg, 1), g.CurrentCell)
        dlg.cmsPaste.PerformClick()
        dlg.cmsMenu.Close()
        ' The paste copies the colour as well as the text, so tomorrow's line carries Black.
        Assert.Contains(Day(1) & vbTab & "会議" & vbTab & "Black", Saved())
        ' The colour item is found by its Text, so the lookup depends on the menu item being
        ' labelled Red.
        Dim red As ToolStripItem = dlg.cmsColor.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Red")
        red.PerformClick()
        Assert.Contains(Day(1) & vbTab & "会議" & vbTab & "Red", Saved())
        g.CurrentCell = Cell(dlg, 0)
        dlg.cmsCut.PerformClick()
        ' Cutting the only entry for today leaves no line with today's date in the file, and the
        ' text is left on the clipboard.
        Assert.DoesNotContain(Day(0), Saved())
        Assert.Equal("会議", Clipboard.GetText())
        ' At this point the history holds paste, colour and cut in that order. This undo brings
        ' the cut text back to today.
        dlg.tsbtnUndo.PerformClick()
        Assert.Contains(Day(0) & vbTab & "会議", Saved())
        ' The Ctrl+Z key undoes the next step back, the Red colour, so keyboard and toolbar share
        ' one history.
        Key(dlg, Keys.Control Or Keys.Z)
        Assert.Contains(Day(1) & vbTab & "会議" & vbTab & "Black", Saved())
        Key(dlg, Keys.Control Or Keys.Shift Or Keys.Z)
        Assert.Contains(Day(1) & vbTab & "会議" & vbTab & "Red", Saved())
        ' After Ctrl+Shift+Z has redone the colour, the toolbar redo repeats the cut, which
        ' removes today's line again.
        dlg.tsbtnRedo.PerformClick()
        Assert.DoesNotContain(Day(0), Saved())
        ' Clear on a date cell changes nothing.
        Dim before As String = Saved()
        ' A DateColumn cell is current, so the clear that follows targets a date cell rather than
        ' an entry.
        g.CurrentCell = g.Rows(Cell(dlg, 1).RowIndex).Cells("DateColumn")
        dlg.tsbtnClear.PerformClick()
        Assert.Equal(before, Saved())
        ' The date cell still shows its month and day text after the clear.
        Assert.StartsWith(Format(Now.Date.AddDays(1), "MM月dd日"), CStr(g.CurrentCell.Value))
        g.CurrentCell = Cell(dlg, 1)
        dlg.cmsClear.PerformClick()
        ' Clearing the last remaining entry leaves Schedule.dat completely empty.
        Assert.Equal("", Saved())
        dlg.tsbtnUndo.PerformClick()
        ' One undo restores both the cell's Red ForeColor and the Red field in the saved line.
        Assert.Equal(Color.Red, Cell(dlg, 1).Style.ForeColor)
        Assert.Contains(Day(1) & vbTab & "会議" & vbTab & "Red", Saved())
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Keys_EndRightTab_StayOnShownColumns()
        NewHome()
        Dim dlg As dlgMain = LoadWith()
        ' ProcessDataGridViewKey of DataGridViewEX is not public, so it is reached through
        ' reflection. This sends the keys through that key handling directly.
        Dim process As MethodInfo = GetType(DataGridViewEX).GetMethod("ProcessDataGridViewKey", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each g As DataGridView In {dlg.dgvDateSchedule, dlg.dgvMemo}
            ' Each grid starts on its first visible column in row 1. End, Right and Tab must then
            ' never move onto a hidden column.
            g.CurrentCell = g.Rows(1).Cells(g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
            For Each k As Keys In {Keys.End, Keys.Right, Keys.Tab}
                process.Invoke(g, {New KeyEventArgs(k)})
                ' The message names the grid and the key, so a failure shows which combination
                ' left the shown columns.
                Assert.True(g.CurrentCell.OwningColumn.Visible, g.Name & " " & k.ToString())
            Next
        Next
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Search_NextAndPrevious_MoveToEntry_AndSayWhenNoMore()
        NewHome()
        ' Only the entries three days back and two days ahead contain the search word. The entry
        ' five days ahead does not.
        Dim dlg As dlgMain = LoadWith(Day(-3) & vbTab & "歯医者", Day(2) & vbTab & "歯医者に行く", Day(5) & vbTab & "買い物")
        Dim g As DataGridView = dlg.dgvDateSchedule
        Dim found As New List(Of DataGridViewCell)
        Dim said As New List(Of String)
        ' The search dialog opens from the context menu and is answered with Cancel. The nested
        ' AnswerDialogs calls collect the message shown when a search finds nothing further.
        AnswerDialogs(Sub() dlg.cmsSearch.PerformClick(), DialogResult.Cancel,
                      Sub(f)
                          Dim s As dlgSearch = CType(f, dlgSearch)
                          s.txtSearch.Text = "歯医者"
                          ' The first Next finds the entry two days ahead. Pressing Next again
                          ' finds nothing after it and shows the end message.
                          s.btnNextSearch.PerformClick()
                          found.Add(g.CurrentCell)
                          said.AddRange(AnswerDialogs(Sub() s.btnNextSearch.PerformClick()))
                          ' Searching backwards from that entry skips today and lands three days
                          ' back. One more backwards search shows the same end message.
                          s.btnLastSearch.PerformClick()
                          found.Add(g.CurrentCell)
                          said.AddRange(AnswerDialogs(Sub() s.btnLastSearch.PerformClick()))
                          f.Close()
                      End Sub)
        Assert.Equal({Cell(dlg, 2), Cell(dlg, -3)}, found)
        Assert.Equal({"検索:すべての検索が終了しました。", "検索:すべての検索が終了しました。"}, said)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub DayCounter_ToolbarAndTray_ShowTextAsMessageOrBalloon()
        NewHome()
        Dim dlg As dlgMain = LoadWith()
        Dim s As Settings = Settings.Instance
        s.FrontText = "開始から"
        s.BackText = "日目"
        s.StartDate = Now.Date.AddDays(-10)
        s.FirstDayCount = True
        ' The start date is ten days back and FirstDayCount counts the start day itself, giving
        ' 11. FrontText and BackText surround the number with single spaces.
        Assert.Equal({"DAYカウンター:開始から 11 日目"}, AnswerDialogs(Sub() dlg.tsbtnDayCount.PerformClick()))
        ' ViewStyle 1 sends the count to the tray balloon instead of a message box, so no dialog
        ' opens. WindowTitleFlag makes WindowTitle the balloon's title.
        s.ViewStyle = 1
        s.WindowTitleFlag = True
        s.WindowTitle = "記念日"
        Assert.Empty(AnswerDialogs(Sub() dlg.cmsDayCount.PerformClick()))
        Assert.Equal("記念日", Notice.BalloonTipTitle)
        Assert.Equal("開始から 11 日目", Notice.BalloonTipText)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub SidePanel_HidesToStrip_ShowsOnHoverOrActivation_ResizesAndPins()
        NewHome()
        Dim dlg As dlgMain = LoadWith()
        Dim s As Settings = Settings.Instance
        ' The right edge is taken as the summed width of all screens, and the shown panel sits
        ' flush against it.
        Dim screenW As Integer = Screen.AllScreens.Sum(Function(x) x.Bounds.Width)
        Cursor.Position = New Point(screenW \ 2, 500)
        Assert.Equal(screenW - dlg.Width, dlg.Left)
        Assert.Null(dlg.Region)
        ' 右端: 離れると FormStickOut の幅だけ残る
        Raise(dlg, "OnMouseLeave", EventArgs.Empty)
        ' After the mouse leaves, only a 3-pixel strip remains. Left becomes screenW - 3 and the
        ' Region is 3 pixels wide.
        Assert.Equal(screenW - 3, dlg.Left)
        Assert.Equal(3.0F, dlg.Region.GetBounds(dlg.CreateGraphics()).Width)
        Raise(dlg, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(screenW - dlg.Width, dlg.Left)
        Assert.Null(dlg.Region)
        ' 非アクティブで隠れ、既定 (ShowWay 0) のアクティブ化では隠れたまま
        Raise(dlg, "OnDeactivate", EventArgs.Empty)
        Raise(dlg, "OnActivated", EventArgs.Empty)
        Assert.NotNull(dlg.Region)
        s.ShowWay = 1
        Raise(dlg, "OnActivated", EventArgs.Empty)
        Assert.Null(dlg.Region)
        ' 待ち時間のあるホバー
        s.ShowWay = 0
        ' ShowIdleTime 0.3 delays the show on hover. Messages are pumped for up to three seconds
        ' until the Region is cleared.
        s.ShowIdleTime = 0.3D
        Raise(dlg, "OnMouseLeave", EventArgs.Empty)
        Raise(dlg, "OnMouseEnter", EventArgs.Empty)
        Dim until As Date = Now.AddSeconds(3)
        While dlg.Region IsNot Nothing AndAlso Now < until
            Application.DoEvents()
        End While
        Assert.Null(dlg.Region)
        ' 左端
        s.AppPlace = 1
        Raise(dlg, "OnMouseLeave", EventArgs.Empty)
        ' With AppPlace 1 the hidden panel sits at Left -1 with a 4-pixel Region, so 1 pixel is
        ' off screen and 3 stay visible, the same as on the right edge.
        Assert.Equal(-1, dlg.Left)
        Assert.Equal(4.0F, dlg.Region.GetBounds(dlg.CreateGraphics()).Width)
        ' 通知アイコンの「表示」
        dlg.cmsShow.PerformClick()
        Assert.Null(dlg.Region)
        ' 内側の端をドラッグして幅を変える
        dlg.Cursor = Cursors.SizeWE
        ' The drag starts 2 pixels inside the inner edge with the SizeWE cursor set. Moving to x
        ' 349 makes the width 349.
        Raise(dlg, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, dlg.Width - 2, 10, 0))
        Raise(dlg, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 349, 10, 0))
        Raise(dlg, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 349, 10, 0))
        Assert.Equal(349, dlg.Width)
        ' ピンで自動で隠すを切り替え
        dlg.tsbtnPin.PerformClick()
        Raise(dlg, "OnMouseLeave", EventArgs.Empty)
        Assert.Null(dlg.Region)
        dlg.scView1.SplitterDistance = 200
        ' Reloading the binary settings file shows that the width, AppHide and the splitter
        ' distance were saved, not only held in memory.
        Settings.LoadFromBinaryFile()
        Assert.Equal(349, Settings.Instance.FormWidth)
        Assert.False(Settings.Instance.AppHide)
        Assert.Equal(200, Settings.Instance.SplitterDistance1)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub TrayLog_OpensLogViewer()
        NewHome()
        Dim dlg As dlgMain = LoadWith()
        Dim opened As New List(Of String)
        ' Every opened form's type name is recorded and the form is closed. Exactly one dlgLog
        ' must open.
        AnswerDialogs(Sub() dlg.cmsLog.PerformClick(), DialogResult.Cancel, Sub(f)
                                                                                opened.Add(f.GetType().Name)
                                                                                f.Close()
                                                                            End Sub)
        Assert.Equal({"dlgLog"}, opened)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Help_F1ToolbarTray_OpenHelpPageInBrowser()
        Dim home As String = NewHome()
        Dim bin As String = Path.Combine(home, "bin")
        Dim log As String = Path.Combine(home, "opened.txt")
        Directory.CreateDirectory(bin)
        ' A shell script named xdg-open is placed first on PATH. It appends each argument it
        ' receives to opened.txt, so every help launch is recorded instead of opening a browser.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        ' The script must be executable to be found and run through PATH.
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The test's bin folder is prepended to PATH. The Finally block restores the old value so
        ' later tests see the usual PATH.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Dim dlg As dlgMain = LoadWith()
            Key(dlg, Keys.F1)
            dlg.tsbtnHelp.PerformClick()
            dlg.cmsHelp.PerformClick()
            Dim until As Date = Now.AddSeconds(5)
            ' The launches may complete after the clicks return, so the log is polled every 100 ms
            ' for up to 5 seconds until it has three lines.
            While (Not File.Exists(log) OrElse File.ReadAllLines(log).Length < 3) AndAlso Now < until
                Threading.Thread.Sleep(100)
            End While
            ' F1, the toolbar and the tray menu must all open the same help page, whose path
            ' includes MajorVersionNo.
            Dim url As String = "http://sellanor-plus.net/windows/DS/Help" & Settings.Instance.MajorVersionNo & "/Help.html"
            Assert.Equal({url, url, url}, File.ReadAllLines(log))
            dlg.Dispose()
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub UndoRedo_UndoesWholeGroups_AndNewEditDropsRedo()
        NewHome()
        Dim dlg As dlgMain = LoadWith(Day(0) & vbTab & "A" & vbTab & "Black")
        Settings.Instance.ShowDialog = True
        Dim g As DataGridView = dlg.dgvDateSchedule
        Dim m As DataGridView = dlg.dgvMemo
        ' Splitting the file on today's date gives one more piece than there are occurrences. Two
        ' lines for today give 3 pieces, so the count is 2.
        Dim today As Func(Of Integer) = Function() Saved().Split({Day(0)}, StringSplitOptions.None).Length - 1
        g.CurrentCell = Cell(dlg, 0)
        ' Inserting a row at today's cell adds a second row and a second saved line for today.
        dlg.cmsRowInsert.PerformClick()
        Assert.Equal(2, today())
        g.CurrentCell = g.Rows(g.CurrentRow.Index + 1).Cells("ScheduleColumn")
        Clipboard.SetText("B")
        dlg.cmsPaste.PerformClick()
        Assert.Contains(Day(0) & vbTab & "B", Saved())
        ' 上へ移動は1行すべてのセルを1グループで記録する
        m.Rows(0).Cells("MemoColumn1").Value = "M1"
        m.Rows(1).Cells("MemoColumn1").Value = "M2"
        m.CurrentCell = m.Rows(1).Cells("MemoColumn1")
        dlg.cmsUp.PerformClick()
        ' Moving M2 up makes it the first Memo.dat line, which starts with False, an empty field,
        ' then the text.
        Assert.StartsWith("False" & vbTab & vbTab & "M2", File.ReadAllText(DataFile("Memo.dat")))
        ' A single undo reverses both cells of the move. The paste is still in place afterwards.
        dlg.tsbtnUndo.PerformClick()
        Assert.Equal({"M1", "M2"}, {m.Rows(0).Cells("MemoColumn1").Value, m.Rows(1).Cells("MemoColumn1").Value})
        Assert.Contains(Day(0) & vbTab & "B", Saved())
        ' The next undos remove the pasted B and then the inserted row, leaving one line for
        ' today.
        dlg.tsbtnUndo.PerformClick()
        Assert.DoesNotContain(vbTab & "B" & vbTab, Saved())
        dlg.tsbtnUndo.PerformClick()
        Assert.Equal(1, today())
        ' This fourth undo goes past the start of the history and changes nothing. The redo then
        ' brings back the inserted row.
        dlg.tsbtnUndo.PerformClick()
        dlg.tsbtnRedo.PerformClick()
        Assert.Equal(2, today())
        dlg.tsbtnRedo.PerformClick()
        Assert.Contains(Day(0) & vbTab & "B", Saved())
        ' The paste is undone again and a Clear is made as a new edit. This drops the redo
        ' entries, so the redo below cannot bring B back.
        dlg.tsbtnUndo.PerformClick()
        g.CurrentCell = Cell(dlg, 0)
        dlg.cmsClear.PerformClick()
        dlg.tsbtnRedo.PerformClick()
        Assert.DoesNotContain(vbTab & "B" & vbTab, Saved())
        ' Two empty Black lines remain for today: the first row's A was cleared and the inserted
        ' row never got B back.
        Assert.Equal(Day(0) & vbTab & vbTab & "Black" & vbCrLf & Day(0) & vbTab & vbTab & "Black" & vbCrLf, Saved())
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub GetDayCount_PastFutureMinusAndFirstDay()
        NewHome()
        ' Three days back gives 3, or 4 when the last flag counts the first day. Five days ahead
        ' gives 5, or -5 with both flags, or 6 with the last flag alone. Today gives 0, or 1 when
        ' the first day is counted.
        Assert.Equal("3", GetDayCount(Now.Date.AddDays(-3), False, False))
        Assert.Equal("4", GetDayCount(Now.Date.AddDays(-3), True, True))
        Assert.Equal("5", GetDayCount(Now.Date.AddDays(5), False, False))
        Assert.Equal("-5", GetDayCount(Now.Date.AddDays(5), True, True))
        Assert.Equal("6", GetDayCount(Now.Date.AddDays(5), False, True))
        Assert.Equal("1", GetDayCount(Now.Date, True, True))
        Assert.Equal("0", GetDayCount(Now.Date, True, False))
    End Sub

End Class
