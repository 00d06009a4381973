Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class dlgMain
   Inherits System.Windows.Forms.Form

#Region "dgvMemo(メモリスト)イベント"

   Private Sub dgvMemo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMemo.CellContentClick

      ' Header cells report RowIndex -1 and have no row to read.
      If e.RowIndex = -1 Then Exit Sub

      ' Mono never raises CurrentCellDirtyStateChanged, so a tick not taken in yet is taken in here.
      If dgvMemo.Columns(e.ColumnIndex).Name = "TodoCheckColumn" Then dgvMemo_CurrentCellDirtyStateChanged(sender, e)

      'アイコン列以外クリックならリターン
      If dgvMemo.Columns(e.ColumnIndex).Name <> "IconColumn" Then Exit Sub

      ' The path comes from the current cell's row; a Nothing cell compares equal to "" in VB, so
      ' an unset icon also falls into the edit branch below.
      Dim strFile As String = CStr(dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("IconColumn").Value)

      'アイコンが無ければ編集
      If strFile = "" Then
         ' PerformClick raises the edit menu item's Click handler, so editing runs exactly as if
         ' chosen from the menu.
         cmsEdit.PerformClick()
         Exit Sub
      End If

      ' Several paths can be joined with "|". Each is opened in turn, and a missing one is
      ' reported without stopping the rest. The full path is handed on, so a folder stored with a
      ' trailing "\" reaches the desktop as a real folder under Mono (MONO_IOMAP=all).
      For Each strOpen As String In strFile.Split("|"c)

         ' A file or a folder passes. For example, "a.txt|docs\" opens both entries, and if only
         ' the first exists, the second gets its own error box.
         If File.Exists(strOpen) Or Directory.Exists(strOpen) Then
            Process.Start(Path.GetFullPath(strOpen))
         Else
            ' The box is modal, so each missing path is reported before the loop moves on to the
            ' next entry.
            MessageBox.Show(strOpen + ControlChars.CrLf + ControlChars.CrLf + "上記ファイルは見つかりませんでした。", _
            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
         End If

      Next

   End Sub

   Private Sub dgvMemo_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvMemo.CurrentCellDirtyStateChanged

      ' ToDoチェックボックス列の変更時
      ' The tick is taken in while the edited value still differs from the stored one (Mono never
      ' marks the cell dirty, so IsCurrentCellDirty cannot tell).
      Dim blnToDo As Boolean = (dgvMemo.CurrentCell.ColumnIndex = dgvMemo.Columns("TodoCheckColumn").Index AndAlso CBool(dgvMemo.CurrentCell.EditedFormattedValue) <> CBool(dgvMemo.CurrentCell.FormattedValue))
      If blnToDo = False Then Exit Sub

      ' ToDoチェックボックス変更をコミット
      SetUndoTypeNone(dgvMemo, dgvMemo.CurrentCell.RowIndex, dgvMemo.CurrentCell.ColumnIndex, _
      (Not dgvMemo.CurrentCell.FormattedValue).ToString(), dgvMemo.CurrentCell.Style.ForeColor)

      ' FormattedValue still holds the state before the click. If the old state was False, the box
      ' is being ticked and today's date is kept. If it was True, the box is being cleared and the
      ' finish date becomes empty.
      Dim strDate As String = System.DateTime.Now.Date.ToString()
      If (CBool(dgvMemo.CurrentCell.FormattedValue) = True) Then strDate = ""
      ' 終了年月日に今日の日付をセット
      SetUndoTypeNone(dgvMemo, dgvMemo.CurrentCell.RowIndex, dgvMemo.Columns("FinishColumn").Index, _
      strDate, dgvMemo.CurrentCell.Style.ForeColor)
      ' The cell is set directly as well, because the memo file written below must already contain
      ' the date.
      dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("FinishColumn").Value = strDate

      ' After the commit, FormattedValue matches EditedFormattedValue, so a second call for the
      ' same click exits at the blnToDo test instead of adding another undo entry.
      dgvMemo.CommitEdit(DataGridViewDataErrorContexts.Commit)

      ' Written only after the commit, so the file holds the new tick.
      WriteMemo()

      UndoIndex += 1
      ' ChangeFlag is cleared because WriteMemo has just saved the grid.
      ChangeFlag = False

   End Sub

#End Region

#Region "txtDiary(日記テキストボックス)イベント"

   ''' <summary>
   ''' Sets the diary flag on the block of adjacent rows that share the current row's DateColumn
   ''' text, then saves the diary. Example: rows 4 to 6 share a date and row 5 is current. The
   ''' upward loop sets rows 5 and 4 and stops at row 3; the downward loop sets rows 5 and 6 and
   ''' stops at row 7.
   ''' </summary>
   Private Sub txtDiary_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDiary.Validating

      ' Any text, even a single space, counts as a diary; only an empty box clears the flag.
      Dim blnDiary As Boolean = (txtDiary.Text <> "")

      For i As Integer = dgvDateSchedule.CurrentRow.Index To 0 Step -1
         ' 選択行より上にある同一日付の日記有無列を更新
         If dgvDateSchedule.Rows(i).Cells("DateColumn").Value <> _
            dgvDateSchedule.CurrentRow.Cells("DateColumn").Value Then Exit For

         dgvDateSchedule.Rows(i).Cells("DiaryColumn").Value = blnDiary
      Next

      For i As Integer = dgvDateSchedule.CurrentRow.Index To dgvDateSchedule.Rows.Count - 1
         ' 選択行より下にある同一日付の日記有無列を更新
         If dgvDateSchedule.Rows(i).Cells("DateColumn").Value <> _
            dgvDateSchedule.CurrentRow.Cells("DateColumn").Value Then Exit For

         dgvDateSchedule.Rows(i).Cells("DiaryColumn").Value = blnDiary
      Next

      WriteDiary()

   End Sub

#End Region

#Region "メモ・日記 ラジオボタンイベント"

   ''' <summary>
   ''' Both buttons are greyed first, then the sender is painted black. Visibility follows Checked,
   ''' so only the chosen view is shown.
   ''' </summary>
   Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles rbMemo.CheckedChanged, rbDiary.CheckedChanged

      rbMemo.ForeColor = Color.Gray
      rbDiary.ForeColor = Color.Gray
      DirectCast(sender, RadioButton).ForeColor = Color.Black

      dgvMemo.Visible = rbMemo.Checked
      txtDiary.Visible = rbDiary.Checked

   End Sub

#End Region

#Region "タイマーイベント"

   ' アイドル時
   ' アプリケーション表示位置設定
   ' アプリケーションカーソル設定
   Private Sub tmIdle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' Brings the form back to its full shown position and clears its strip Region on every call.
      SetFormShowPosition()

      ' A Nothing Region means the form is fully shown. The resize cursor is used only when the
      ' form itself is passed as sender, not on a timer tick. "And" evaluates all three
      ' conditions, so CheckSizeChangeAreaContain is always called.
      If Me.Region Is Nothing And sender Is Me And _
         CheckSizeChangeAreaContain() = True Then
         Me.Cursor = Cursors.SizeWE
      Else
         Me.Cursor = Cursors.Default
      End If

   End Sub

   ' アラームタイマー
   Private Sub tmAlarm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' The minutes are compared as formatted text, so any tick during the alarm minute fires it,
      ' whatever the seconds. Any other interval is put back to TIMER_INTERVAL and the timer is
      ' restarted without sounding anything.
      If tmAlarm.Interval <> TIMER_INTERVAL OrElse _
         Now.ToString("yyyy/MM/dd HH:mm") <> dtAlarm.ToString("yyyy/MM/dd HH:mm") Then
         ' テスト要求時もしくは指定時刻と異なればアラーム処理キャンセル
         tmAlarm.Interval = TIMER_INTERVAL
         tmAlarm.Start()
         Exit Sub
      End If

      ' The text is captured before SetAlarm runs, so the box shows the alarm that fired even if
      ' SetAlarm replaces strAlarmInfo.
      Dim strAlarm As String = strAlarmInfo
      ' An MCI call returns 0 on success. The alias MediaFile names the open device for the play,
      ' stop and close calls that follow.
      SetAlarm()

      ' アラーム
      If Settings.Instance.AlarmFileFlag = True Then
         ' 音声(mp3/wav/wma/asf/aif/aac/au/flac/mid/rmi/m3u... でいけそうだがwavのみでテスト中)
         ' If the MCI open fails, no sound is played, but the message below is still shown.
         If mciSendString("open """ + Settings.Instance.AlarmFilePath + """ alias MediaFile", Nothing, 0, IntPtr.Zero) = 0 Then
            ' 再生(バックグラウンド再生のオプションはない模様)
            mciSendString("play MediaFile", Nothing, 0, IntPtr.Zero)
         End If
      Else
         ' 音声(Resourcesに追加するだけでいけた)
         My.Computer.Audio.Play(My.Resources.Alarm, AudioPlayMode.Background)
      End If

      ' お知らせ表示
      MessageBox.Show(strAlarm, "アラーム")

      ' The MessageBox is modal, so the sound plays until it is dismissed and is stopped only
      ' here. The stop and close calls are sent even when the open failed.
      If Settings.Instance.AlarmFileFlag = True Then
         ' 停止
         mciSendString("stop MediaFile", Nothing, 0, IntPtr.Zero)
         ' 閉じる
         mciSendString("close MediaFile", Nothing, 0, IntPtr.Zero)
      Else
         ' 停止
         My.Computer.Audio.Stop()
      End If

   End Sub

   ' バックアップタイマー
   Private Sub tmBackup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' Example: a BackupSpan of 7 makes the first tick more than seven days after BackupDate run
      ' the backup. Earlier ticks only restart the timer.
      If Settings.Instance.BackupDate.AddDays(Settings.Instance.BackupSpan) < Now() Then
         ' バックアップ処理
         BackupProcess()
      End If

      tmBackup.Start()

   End Sub

#End Region

#Region "スプリッターイベント"

   ''' <summary>
   ''' Either splitter's move saves both distances together.
   ''' </summary>
   Private Sub scView_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles scView1.SplitterMoved, scView2.SplitterMoved

      ' AppInitialized sets the distances while the flag is False, so those moves are not saved.
      If InitializedFlag = False Then Exit Sub
      ' Non-positive distances are never stored. AppInitialized treats a stored value of 0 or less
      ' as "use half the height".
      If scView1.SplitterDistance <= 0 Or scView2.SplitterDistance <= 0 Then Exit Sub

      Settings.Instance.SplitterDistance1 = scView1.SplitterDistance
      Settings.Instance.SplitterDistance2 = scView2.SplitterDistance
      Settings.SaveToBinaryFile()

   End Sub

#End Region

#Region "画面設定"

   ' アプリケーション初期化
   Private Sub AppInitialized()

      ' Set back to True only at the end, after the splitters, grids and menus are rebuilt.
      InitializedFlag = False

      ' --------------------------------------------------
      '  位置揃え
      ' --------------------------------------------------
      If Settings.Instance.AppPlace Mod 2 = 0 Then
         Me.Height = System.Windows.Forms.Screen.AllScreens(System.Windows.Forms.Screen.AllScreens.Length - 1).WorkingArea.Height
      Else
         Me.Height = System.Windows.Forms.Screen.AllScreens(0).WorkingArea.Height
      End If

      ' Mono does not hold a form to its MinimumSize as Windows does, so the width is kept to it
      ' here; narrower, the navigation toolbar overflows.
      Me.Width = Math.Max(Settings.Instance.FormWidth, Me.MinimumSize.Width)
      ' Mono draws no border, so the controls would cover the inner edge; a strip of the form is left there.
      If IsMono Then Me.Padding = If(Settings.Instance.AppPlace Mod 2 = 0, New Padding(3, 0, 0, 0), New Padding(0, 0, 3, 0))
      ' FormOpacity is a transparency percentage. For example, 30 gives an Opacity of 0.7.
      Me.Opacity = (100 - Settings.Instance.FormOpacity) / 100.0

      ' Adding 1 maps the stored index onto DockStyle, where None is 0, so a setting of 0 docks
      ' the strip at the top.
      tsInfo2.Dock = Settings.Instance.ToolbarDock + 1

      ' --------------------------------------------------
      '  SplitContainer設定
      ' --------------------------------------------------
      If Settings.Instance.SplitterDistance1 <= 0 Then
         ' With no stored distance, each splitter starts at half its container's height.
         scView1.SplitterDistance = CInt(scView1.Height * 1 / 2)
      Else
         scView1.SplitterDistance = Settings.Instance.SplitterDistance1
      End If

      If Settings.Instance.SplitterDistance2 <= 0 Then
         scView2.SplitterDistance = CInt(scView2.Height * 1 / 2)
      Else
         scView2.SplitterDistance = Settings.Instance.SplitterDistance2
      End If

      ' The lower panel of scView1 holds the time schedule (scView2 Panel1) and the memo or diary
      ' (scView2 Panel2), so it collapses only when both are hidden.
      scView1.Panel2Collapsed = Not (Settings.Instance.TimeScheduleVisible Or Settings.Instance.MemoVisible)

      Me.TopMost = Settings.Instance.TopMost
      DragFlag = False

      ' The setting is in seconds; 0 leaves the designer interval unchanged.
      If Settings.Instance.ShowIdleTime <> 0 Then
         tmIdle.Interval = Settings.Instance.ShowIdleTime * 1000
      End If

      SetFormShowPosition()

      ' --------------------------------------------------
      '  時間予定
      ' --------------------------------------------------
      If scView1.Panel2Collapsed = False Then

         scView2.Panel1Collapsed = Not Settings.Instance.TimeScheduleVisible

         If scView2.Panel1Collapsed = False Then
            SetdgvTimeSchedule()
         End If

         scView2.Panel2Collapsed = Not (Settings.Instance.MemoVisible Or Settings.Instance.DiaryVisible)

         tlpMemo.Visible = Settings.Instance.MemoVisible And Settings.Instance.DiaryVisible

         If Settings.Instance.MemoVisible = True Then
            SetdgvMemo()
         End If

      End If

      ' --------------------------------------------------
      '  日付予定
      ' --------------------------------------------------

      ' ファイル名を空にすることで、MyForm_Deactivateで書き込まれるのを防ぐ
      strFileName = ""

      ' The grid rows must exist before ReadDateSchedule fills them, and the memo is read only
      ' when its grid was set up above.
      SetdgvDateSchedule()
      acSource.Clear()

      ReadDateSchedule()

      If Settings.Instance.MemoVisible = True Then ReadMemo()

      ' ツールストリップのセット
      tsInfo1.Items.Clear()

      ' ツールストリップ配置設定
      tstxtYear.Alignment = Convert.ToInt32(Settings.Instance.AppPlace Mod 2 = 0)
      tsbtnPrevYear.Alignment = Convert.ToInt32(Settings.Instance.AppPlace Mod 2 = 1)
      tsbtnPrevMonth.Alignment = tsbtnPrevYear.Alignment
      tsbtnPrevWeek.Alignment = tsbtnPrevYear.Alignment
      tsbtnToday.Alignment = tsbtnPrevYear.Alignment
      tsbtnNextWeek.Alignment = tsbtnPrevYear.Alignment
      tsbtnNextMonth.Alignment = tsbtnPrevYear.Alignment
      tsbtnNextYear.Alignment = tsbtnPrevYear.Alignment
      tsSeparator5.Alignment = tsbtnPrevYear.Alignment
      tsbtnSetup.Alignment = tsbtnPrevYear.Alignment
      tsbtnPin.Alignment = tsbtnPrevYear.Alignment

      Dim items1 As ToolStripItem()
      If Settings.Instance.AppPlace Mod 2 = 0 Then
         items1 = New ToolStripItem() {tstxtYear, _
         tsbtnPrevYear, tsbtnPrevMonth, tsbtnPrevWeek, tsbtnToday, tsbtnNextWeek, tsbtnNextMonth, _
         tsbtnNextYear, tsSeparator5, tsbtnSetup, tsbtnPin}
      Else
         ' Right-aligned items are laid out from the right edge in collection order, so the
         ' reversed list keeps the buttons in the same left-to-right order on screen.
         items1 = New ToolStripItem() {tstxtYear, _
         tsbtnNextYear, tsbtnNextMonth, tsbtnNextWeek, tsbtnToday, tsbtnPrevWeek, _
         tsbtnPrevMonth, tsbtnPrevYear, tsSeparator5, tsbtnSetup, tsbtnPin}
      End If

      tsInfo1.Items.AddRange(items1)
      ' Mono's Items.Clear takes the year TextBox off tsInfo1 and AddRange does not put it back.
      tstxtYear.Control.Parent = tsInfo1

      ' ツールストリップのセット
      tsInfo2.Items.Clear()

      ' ツールストリップ配置設定
      tsbtnUndo.Alignment = tsbtnPrevYear.Alignment
      tsbtnRedo.Alignment = tsbtnPrevYear.Alignment
      tsSeparator1.Alignment = tsbtnPrevYear.Alignment
      tsbtnCut.Alignment = tsbtnPrevYear.Alignment
      tsbtnCopy.Alignment = tsbtnPrevYear.Alignment
      tsbtnPaste.Alignment = tsbtnPrevYear.Alignment
      tsSeparator2.Alignment = tsbtnPrevYear.Alignment
      tsbtnClear.Alignment = tsbtnPrevYear.Alignment
      tsSeparator3.Alignment = tsbtnPrevYear.Alignment
      tsbtnDayCount.Alignment = tsbtnPrevYear.Alignment
      tsbtnPreview.Alignment = tsbtnPrevYear.Alignment
      tsbtnLog.Alignment = tsbtnPrevYear.Alignment
      tsSeparator4.Alignment = tsbtnPrevYear.Alignment
      tsbtnHelp.Alignment = tsbtnPrevYear.Alignment

      Dim items2 As ToolStripItem()
      If Settings.Instance.AppPlace Mod 2 = 0 Then
         items2 = New ToolStripItem() {tsbtnUndo, _
         tsbtnRedo, tsSeparator1, tsbtnCut, tsbtnCopy, tsbtnPaste, tsSeparator2, tsbtnClear, tsSeparator3, tsbtnDayCount, _
         tsbtnPreview, tsbtnLog, tsSeparator4, tsbtnHelp}
      Else
         ' This list is reversed for the same reason, so the right-aligned edit buttons still read
         ' Undo to Help from left to right.
         items2 = New ToolStripItem() {tsbtnHelp, tsSeparator4, _
         tsbtnLog, tsbtnPreview, tsbtnDayCount, tsSeparator3, tsbtnClear, tsSeparator2, _
         tsbtnPaste, tsbtnCopy, tsbtnCut, tsSeparator1, tsbtnRedo, tsbtnUndo}
      End If

      tsInfo2.Items.AddRange(items2)

      If Settings.Instance.AppHide = True Then
         ' The pin image shows whether auto-hide is on.
         tsbtnPin.Image = My.Resources.Pin2
      Else
         tsbtnPin.Image = My.Resources.Pin1
      End If

      ' 色メニューの初期作成
      cmsColor.DropDownItems.Clear()

      Dim MenuItem As ToolStripMenuItem
      ' One item for each of the eight StringColor entries, 0 to 7. The item's Text carries the
      ' colour name that Color.FromName paints with.
      For iColor As Integer = 0 To 7
         MenuItem = New ToolStripMenuItem()
         MenuItem.Text = Settings.Instance.StringColor(iColor).Name
         MenuItem.Size = New Size(152, 22)
         MenuItem.Image = My.Resources.ColorIcon
         MenuItem.ImageScaling = ToolStripItemImageScaling.None

         ' 色を塗る
         Dim cImage As Bitmap = CType(MenuItem.Image, Bitmap)

         Try

            For x As Integer = 0 To cImage.Width - 1

               For y As Integer = 0 To cImage.Height - 1

                  ' A one-pixel black border around a fill in the named colour.
                  If x = 0 Or x = cImage.Width - 1 Or y = 0 Or y = cImage.Height - 1 Then
                     cImage.SetPixel(x, y, Color.Black)
                  Else
                     cImage.SetPixel(x, y, Color.FromName(MenuItem.Text))
                  End If

               Next

            Next

            MenuItem.Image = cImage

         Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
         End Try

         ' All items share one handler, which receives the clicked item as sender.
         AddHandler MenuItem.Click, AddressOf cmsColorName_Click
         cmsColor.DropDownItems.Add(MenuItem)

      Next

      ' Clicking Today fills the year box, and the width line below depends on that text.
      tsbtnToday.PerformClick()
      ' Mono sizes the year box by its text, so laid out empty it shrank to width 0; now it has the year.
      tstxtYear.Control.Width = tstxtYear.GetPreferredSize(Size.Empty).Width

      ' Setting Checked raises RadioButton_CheckedChanged, which shows the memo grid or the diary
      ' box.
      If Settings.Instance.MemoVisible = True Then
         rbMemo.Checked = True
      Else
         rbDiary.Checked = True
      End If

      ' アラーム設定
      SetAlarm()

      ' The grids have been rebuilt, so any earlier undo history no longer matches them.
      UndoData = Nothing
      UndoLength = 0
      UndoIndex = 0

      InitializedFlag = True

   End Sub

   ' アプリケーション表示位置設定
   Private Function SetFormShowPosition() As Boolean

      ' Example: if GetAllScreenWidth returns 1920 and the form is 300 wide, Left is 1620. Odd
      ' places sit at -1 on the left edge.
      If Settings.Instance.AppPlace Mod 2 = 0 Then
         Me.Left = GetAllScreenWidth() - Me.Width
      Else
         Me.Left = -1
      End If

      ' The strip's region set by SetFormHidePosition is freed once the form no longer uses it.
      Dim OldRegion As Region = Me.Region
      ' A Nothing Region is also what tmIdle_Tick checks to tell that the form is fully shown.
      Me.Region = Nothing
      If OldRegion IsNot Nothing Then OldRegion.Dispose()

      ' 終了日が過ぎたToDoの内容を消去
      If Settings.Instance.TodoMode = True Then

         Dim dtToday As DateTime = DateTime.Now.Date
         Dim iCol As Integer

         ' Only rows whose finish date is before today are emptied. A row finished today stays
         ' until the form is shown on a later day.
         For Each rowData As DataGridViewRow In dgvMemo.Rows

            ' 終了年月日が今日より前の行だけ値を消去
            If rowData.Cells("FinishColumn").FormattedValue <> "" AndAlso _
               rowData.Cells("FinishColumn").Value < dtToday Then

               For iCol = 0 To dgvMemo.Columns.Count - 1
                  rowData.Cells(iCol).Value = Nothing
               Next

            End If

         Next

      End If

      ' Always True; callers get no failure signal from this function.
      Return True

   End Function

   ' アプリケーション非表示位置設定
   Private Function SetFormHidePosition() As Boolean

      Dim MousePos As System.Drawing.Point = MousePosition

      ' メニューハンドル
      Dim hMenuHandle As Integer = GetFrameWindow(WindowMessageClass.WindowFromPoint(MousePos.X, MousePos.Y))

      If hMenuHandle = Me.Handle Then

         ' The bounds are strict, so a cursor exactly on the form's outer edge does not keep it
         ' open.
         If MousePos.X > Me.Left And MousePos.X < Me.Left + Me.Width And _
            MousePos.Y > Me.Top And MousePos.Y < Me.Top + Me.Height Then Return False

      Else

         If Settings.Instance.AppPlace Mod 2 = 0 Then

            If MousePos.X > Me.Left + Me.Width - 5 And MousePos.Y < Me.Top + 5 Then
               Return False
            End If

         Else

            If MousePos.X < Me.Left + 5 And MousePos.Y < Me.Top + 5 Then Return False

         End If

      End If

      Dim RegularArea As GraphicsPath = New GraphicsPath()

      ' The visible strip thickness. Every place except 0 gets one extra pixel; for example, a
      ' setting of 3 gives a 3-pixel strip at place 0 and 4 pixels elsewhere.
      Dim FormStickOut As Integer = Settings.Instance.FormStickOut

      If Settings.Instance.AppPlace <> 0 Then
         FormStickOut += 1
      End If

      Dim iRight As Integer = GetAllScreenWidth()

      ' 非表示にする場所指定
      If Settings.Instance.AppPlace = 0 Then
         Me.Left = iRight - FormStickOut
         RegularArea.AddRectangle(New Rectangle(0, 0, FormStickOut, System.Windows.Forms.Screen.GetWorkingArea(Me).Height))
      ElseIf Settings.Instance.AppPlace = 1 Then
         Me.Left = -1
         RegularArea.AddRectangle(New Rectangle(0, 0, FormStickOut, System.Windows.Forms.Screen.GetWorkingArea(Me).Height))
      ElseIf Settings.Instance.AppPlace = 2 Then
         Me.Left = iRight - Me.Width
         RegularArea.AddRectangle(New Rectangle(0, 0, Me.Width, FormStickOut))
      ElseIf Settings.Instance.AppPlace = 3 Then
         Me.Left = -1
         RegularArea.AddRectangle(New Rectangle(0, 0, Me.Width, FormStickOut))
      ElseIf Settings.Instance.AppPlace = 4 Then
         Me.Left = iRight - FormStickOut
         RegularArea.AddRectangle(New Rectangle(0, 0, FormStickOut, FormStickOut))
      ElseIf Settings.Instance.AppPlace = 5 Then
         Me.Left = -1
         RegularArea.AddRectangle(New Rectangle(0, 0, FormStickOut, FormStickOut))
      End If

      ' The form keeps no reference to the path or to the region it replaces, so both are freed.
      Dim OldRegion As Region = Me.Region
      Me.Region = New Region(RegularArea)
      RegularArea.Dispose()
      If OldRegion IsNot Nothing Then OldRegion.Dispose()

      Return True

   End Function

   ' DgvDateSchedule設定設定
   Private Sub SetdgvDateSchedule()

      lblInfo.Visible = True
      pbInfo.Visible = True

      ' データグリッドビューを初期設定
      dgvDateSchedule.Rows.Clear()

      ' 日付予定入力モード
      dgvDateSchedule.ImeMode = Windows.Forms.ImeMode.Off
      If Settings.Instance.InputMode = True Then
         ' InputMode turns the IME on for typing schedule text.
         dgvDateSchedule.ImeMode = Windows.Forms.ImeMode.On
      End If

      ' 日付・旧暦幅
      dgvDateSchedule.Columns("DateColumn").Width = Settings.Instance.DateColumnWidth
      dgvDateSchedule.Columns("JapaneseLunisolarColumn").Width = Settings.Instance.JapaneseLunisolarColumnWidth

      ' 予定部分を分かりやすくするために、予定列にフィルウェイト指定
      dgvDateSchedule.Columns("ScheduleColumn").FillWeight = 100

      ' 旧暦表示
      dgvDateSchedule.Columns("JapaneseLunisolarColumn").Visible = (Settings.Instance.JapaneseLunisolarVisible = 2)

      ' 時間比較表示
      dgvDateSchedule.Columns("CheckColumn").Visible = Settings.Instance.TimeCheckVisible

      ' 日記ありマーク
      dgvDateSchedule.Columns("DiaryColumn").Visible = Settings.Instance.DiaryCheckVisible

      ' Holiday.dat is read in full on every rebuild; if it cannot be read, the exception leaves
      ' this method with the grid already cleared.
      Dim strHolidayDateArray As String() = File.ReadAllLines(Path.Combine(strPath, "Holiday.dat"))
      Dim dtToday As DateTime = Now()
      Dim dtDateTime As DateTime = dtToday.AddYears(Settings.Instance.ViewTerm1 * -1)
      Dim dtTermEndTime As DateTime = dtToday.AddYears(Settings.Instance.ViewTerm2)
      ' The loop starts at the start date, so the end date itself gets no row. For example, one
      ' year back and one year forward gives about 730 rows.
      Dim iRows As Integer = DateDiff(DateInterval.Day, dtDateTime, dtTermEndTime)
      Dim bln As Boolean = False

      ' 行を再設定
      dgvDateSchedule.Rows.Add(iRows)

      ' カレンダー生成
      SetInfomation(iRows, "カレンダーの生成...")

      ' カレンダーの日付を生成
      For iRow As Integer = 0 To iRows - 1

         ' 年設定
         dgvDateSchedule.Rows(iRow).Tag = Format(dtDateTime, "yyyy") + "年"

         ' 日付設定
         Dim strDate As String = Format(dtDateTime, "MM月dd日")
         ' 曜日設定
         Dim iWeek As Integer = Weekday(dtDateTime)
         ' 祝日名
         Dim strHolidayName As String = GetHolidayName(strHolidayDateArray, strDate, iWeek, _
         Convert.ToInt32(dgvDateSchedule.Rows(iRow).Tag.ToString().Replace("年", "")))
         ' 振替休日フラグを立てる
         If strHolidayName <> "" Then
            ' A holiday on a Sunday sets a pending flag. The next day that is not a holiday is
            ' then shown as a substitute holiday; if Monday is also a holiday, the flag carries on
            ' to Tuesday.
            If iWeek = FirstDayOfWeek.Sunday Then bln = True
            iWeek = 8
         End If

         dgvDateSchedule.Rows(iRow).Cells("DateColumn").Value = strDate + "(" + WEEKDAY_STRING.Substring(iWeek - 1, 1) + ")"

         ' 旧暦
         Dim iJapaneseLunisolarIndex As Integer = GetJapaneseLunisolarIndex(dtDateTime)
         If Settings.Instance.JapaneseLunisolarVisible = 1 Then
            dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText = _
            JAPANESE_LUNISOLAR.Split(" "c)(iJapaneseLunisolarIndex)
         ElseIf Settings.Instance.JapaneseLunisolarVisible = 2 Then
            dgvDateSchedule.Rows(iRow).Cells("JapaneseLunisolarColumn").Value = _
            JAPANESE_LUNISOLAR.Split(" "c)(iJapaneseLunisolarIndex)
            dgvDateSchedule.Rows(iRow).Cells("JapaneseLunisolarColumn").Style.ForeColor = Settings.Instance.JapaneseLunisolarColor(iJapaneseLunisolarIndex)
         End If

         dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText += " " + strHolidayName
         dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText = dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText.Trim()
         ' WeekdayColor holds one colour per label, 0 to 7, and index 7 is the holiday
         ' colour.
         dgvDateSchedule.Rows(iRow).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(iWeek - 1)

         If iWeek <> 8 And bln = True Then
            dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText += " 振替休日"
            dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText = dgvDateSchedule.Rows(iRow).Cells("DateColumn").ToolTipText.Trim()
            dgvDateSchedule.Rows(iRow).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(7)
            bln = False
         End If

         ' When today is a holiday, the previous row is not labelled Sunday or holiday, and the
         ' day two back is also a holiday, the previous day sits between two holidays and is
         ' marked.
         If iRow > 0 AndAlso iWeek = 8 AndAlso _
         Not Convert.ToString(dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").Value).Contains("(日)") AndAlso _
         Not Convert.ToString(dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").Value).Contains("(祝)") Then

            Dim dtTime As DateTime = dtDateTime.AddDays(-2)
            Dim strFormatYear As String = Format(dtTime, "yyyy")
            Dim strFormatDate As String = Format(dtTime, "MM月dd日")
            Dim iFormatWeek As Integer = Weekday(dtTime)

            Dim strFormatHolidayName As String = GetHolidayName(strHolidayDateArray, strFormatDate, iFormatWeek, strFormatYear)

            If strFormatHolidayName <> "" Then
               dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").ToolTipText += " 国民の休日"
               dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").ToolTipText = dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").ToolTipText.Trim()
               dgvDateSchedule.Rows(iRow - 1).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(7)
            End If

         End If

         dtDateTime = dtDateTime.AddDays(1)
         ' One progress step for each generated day.
         pbInfo.Value += 1

      Next

      dgvDateSchedule.ContextMenuStrip = cmsMenu
      ' 行の色を設定
      dgvDateSchedule.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      ' Full-row selection uses the configured highlight colours.
      dgvDateSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
      dgvDateSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

      lblInfo.Visible = False
      pbInfo.Visible = False

   End Sub

#End Region

End Class
