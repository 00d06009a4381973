' Saves the memo grid and the current day's diary to files under strPath, records undo entries,
' and provides helpers for the schedule grid, the regular-schedule expansion and the next alarm.
' Each memo row becomes one tab-separated line. The undo helpers share UndoData, UndoLength and
' UndoIndex: each call writes one entry at index UndoLength and then advances it. ReadDiary must
' fill txtDiary before WriteDiary runs, because WriteDiary treats an empty box as a request to
' delete that day's file.
Imports System.IO

Partial Public Class dlgMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' メモを書き込む
	''' </summary>
	Private Sub WriteMemo()
		Dim strMemo As String = ""
		For i As Integer = 0 To dgvMemo.Rows.Count - 1
			If Settings.Instance.TodoMode Then
				strMemo = strMemo & Convert.ToString(dgvMemo.Rows(i).Cells("TodoCheckColumn").Value) & vbTab
				strMemo = strMemo & Convert.ToString(dgvMemo.Rows(i).Cells("LimitColumn").Value) & vbTab
			Else
				strMemo &= vbTab & vbTab
			End If
			strMemo = strMemo & Convert.ToString(dgvMemo.Rows(i).Cells("MemoColumn1").Value) & vbTab & GetColorName(dgvMemo.Rows(i).Cells("MemoColumn1").Style.ForeColor)
			If Settings.Instance.MultiColumns Then
				strMemo = strMemo & vbTab & Convert.ToString(dgvMemo.Rows(i).Cells("MemoColumn2").Value) & vbTab & GetColorName(dgvMemo.Rows(i).Cells("MemoColumn2").Style.ForeColor)
			Else
				' A single-column memo stores an empty second text and "Black" in the second colour
				' field.
				strMemo &= vbTab & vbTab & "Black"
			End If
			strMemo &= vbTab
			If Settings.Instance.ShowTarget Then strMemo &= Convert.ToString(dgvMemo.Rows(i).Cells("IconColumn").Value)
			' FormattedValue stores the finish cell's display text, not its raw value.
			strMemo = strMemo & vbTab & Convert.ToString(dgvMemo.Rows(i).Cells("FinishColumn").FormattedValue)
			strMemo &= vbCrLf
		Next
		File.WriteAllText(Path.Combine(strPath, "Memo.dat"), strMemo)
	End Sub

	''' <summary>
	''' 日記を読み込む
	''' </summary>
	Private Sub ReadDiary()
		' The box is cleared first, so a day without a file does not keep showing the previous
		' day's text.
		txtDiary.Text = ""
		If File.Exists(Path.Combine(Path.Combine(strPath, "Diary"), strFileName)) Then
			txtDiary.Text = File.ReadAllText(Path.Combine(Path.Combine(strPath, "Diary"), strFileName))
		End If
	End Sub

	''' <summary>
	''' 日記を書き込む
	''' </summary>
	Private Sub WriteDiary()
		' The box holds the day's diary only while the diary is shown, as only then ReadDiary runs
		' (closing, which Mono validates the hidden box on too, must not delete the file).
		If Not Settings.Instance.DiaryVisible Then Exit Sub
		Dim strText As String = txtDiary.Text
		Dim strDiaryFile As String = Path.Combine(Path.Combine(strPath, "Diary"), strFileName)
		' An emptied box removes the file rather than leaving an empty one, so ReadDiary's
		' existence check still means the day has a diary.
		If strText.Length = 0 Then
			If File.Exists(strDiaryFile) Then File.Delete(strDiaryFile)
		Else
			File.WriteAllText(strDiaryFile, strText)
		End If
	End Sub

	''' <summary>
	''' 元に戻す情報を登録（セルの変更）
	''' </summary>
	Private Sub SetUndoTypeNone(ByVal dgv As DataGridView, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal NewValue As String, ByVal NewColor As Color)
		' The array is sized to exactly UndoLength + 1 entries, so if it was longer, any entries
		' past UndoLength are dropped before the new one is added.
		ReDim Preserve UndoData(UndoLength)
		UndoData(UndoLength) = New UndoRedoEX()
		UndoData(UndoLength).ViewName = dgv.Name
		UndoData(UndoLength).RowIndex = RowIndex
		UndoData(UndoLength).ColumnIndex = ColumnIndex
		' The icon cell keeps its raw Value. Every other column records the formatted text the
		' user sees.
		If dgv.Columns(ColumnIndex).Name = "IconColumn" Then
			UndoData(UndoLength).OldValue = Convert.ToString(dgv.Rows(RowIndex).Cells(ColumnIndex).Value)
		Else
			UndoData(UndoLength).OldValue = Convert.ToString(dgv.Rows(RowIndex).Cells(ColumnIndex).FormattedValue)
		End If
		UndoData(UndoLength).NewValue = NewValue
		UndoData(UndoLength).OldColor = dgv.Rows(RowIndex).Cells(ColumnIndex).Style.ForeColor
		UndoData(UndoLength).NewColor = NewColor
		UndoData(UndoLength).RowEdit = UndoRedoEX.RowEditType.None
		' This needs dgvDateSchedule to have a current cell. It records which date row was
		' selected when the change was made.
		UndoData(UndoLength).DateScheduleIndex = dgvDateSchedule.CurrentCell.RowIndex
		UndoData(UndoLength).UndoIndex = UndoIndex
		UndoLength += 1
	End Sub

	''' <summary>
	''' 元に戻す情報を登録（セルの変更、変更前の値を指定）
	''' </summary>
	Private Sub SetUndoTypeNone(ByVal dgv As DataGridView, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal NewValue As String, ByVal NewColor As Color, ByVal OldValue As String, ByVal OldColor As Color)
		' Same as the overload above, except that the old value and colour come from the caller
		' instead of being read from the cell.
		ReDim Preserve UndoData(UndoLength)
		UndoData(UndoLength) = New UndoRedoEX()
		UndoData(UndoLength).ViewName = dgv.Name
		UndoData(UndoLength).RowIndex = RowIndex
		UndoData(UndoLength).ColumnIndex = ColumnIndex
		UndoData(UndoLength).OldValue = OldValue
		UndoData(UndoLength).NewValue = NewValue
		UndoData(UndoLength).OldColor = OldColor
		UndoData(UndoLength).NewColor = NewColor
		UndoData(UndoLength).RowEdit = UndoRedoEX.RowEditType.None
		UndoData(UndoLength).DateScheduleIndex = dgvDateSchedule.CurrentCell.RowIndex
		UndoData(UndoLength).UndoIndex = UndoIndex
		UndoLength += 1
	End Sub

	''' <summary>
	''' 元に戻す情報を登録（行の追加・削除）
	''' </summary>
	Private Sub SetUndoTypeAddRemove(ByVal dgv As DataGridView, ByVal RowEditType As UndoRedoEX.RowEditType, ByVal RowIndex As Integer, ByVal ReferenceIndex As Integer)
		ReDim Preserve UndoData(UndoLength)
		UndoData(UndoLength) = New UndoRedoEX()
		UndoData(UndoLength).ViewName = dgv.Name
		UndoData(UndoLength).RowIndex = RowIndex
		UndoData(UndoLength).ColumnIndex = 0
		' An added row has no previous content, so an empty value and black are stored. For a
		' removal, the row's text and colour are captured before it goes: from ScheduleColumn for
		' the date grid, or from the current column for the memo grid.
		If RowEditType = UndoRedoEX.RowEditType.Add Then
			UndoData(UndoLength).OldValue = ""
			UndoData(UndoLength).OldColor = Color.Black
		ElseIf dgv Is dgvDateSchedule Then
			UndoData(UndoLength).OldValue = Convert.ToString(dgv.Rows(RowIndex).Cells("ScheduleColumn").Value)
			UndoData(UndoLength).OldColor = dgv.Rows(RowIndex).Cells("ScheduleColumn").Style.ForeColor
		ElseIf dgv Is dgvMemo Then
			UndoData(UndoLength).OldValue = Convert.ToString(dgv.Rows(RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Value)
			UndoData(UndoLength).OldColor = dgv.Rows(RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor
		End If
		' For row edits, NewValue holds ReferenceIndex as a string, not cell text.
		UndoData(UndoLength).NewValue = CStr(ReferenceIndex)
		UndoData(UndoLength).NewColor = Color.Black
		UndoData(UndoLength).RowEdit = RowEditType
		UndoData(UndoLength).UndoIndex = UndoIndex
		UndoLength += 1
	End Sub

	''' <summary>
	''' 時刻予定があるか確認
	''' </summary>
	Private Function CheckTimeSchedule() As Boolean
		Dim strSchedule As String
		If Not Settings.Instance.TimeCheckVisible Then
			Return False
		Else
			strSchedule = ""
			' All cells are joined, so the result is True when any row has text. With two rows
			' holding an empty cell and "A", the joined string is "A" and the result is True.
			For Each row As DataGridViewRow In dgvTimeSchedule.Rows
				strSchedule = strSchedule & row.Cells("ScheduleColumn").Value
			Next
			Return strSchedule <> ""
		End If
	End Function

	''' <summary>
	''' サイズ変更領域にマウスがあるか確認
	''' </summary>
	Private Function CheckSizeChangeAreaContain() As Boolean
		Dim intWidth As Integer = 5
		Dim pt As Point
		Dim b As Rectangle = Me.Bounds
		' Mono without a window manager shows the client area only, so its edges are the panel's.
		If IsMono Then b = Me.RectangleToScreen(Me.ClientRectangle)
		' The hit area is a 5-pixel strip on the left edge. An odd AppPlace moves it to the right
		' edge, so Left 100 and Width 300 give x values 395 to 399.
		Dim rect As New Rectangle(b.Left, b.Top, intWidth, b.Height)
		If Settings.Instance.AppPlace Mod 2 = 1 Then rect = New Rectangle(b.Right - intWidth, b.Top, intWidth, b.Height)
		pt = Control.MousePosition
		Return rect.Contains(pt)
	End Function

	''' <summary>
	''' 指定した日付の行の位置を取得
	''' </summary>
	Private Function GetFirstDisplayedScrollingRowIndex(ByVal ViewDate As DateTime, ByVal i As Integer) As Integer
		Dim strDate As String
		Dim intIndex As Integer = dgvDateSchedule.CurrentRow.Index
		strDate = ""
		Do
			' And binds tighter than Or, so the walk stops at row 0 when moving up and at the last
			' row when moving down. That row is returned if the date is never found.
			If i = -1 And intIndex = 0 Or i = 1 And intIndex = dgvDateSchedule.Rows.Count - 1 Then
				Exit Do
			End If
			intIndex += i
			' When moving up, a row whose date equals the row above clears the match. The walk
			' therefore lands on the first row of a date group.
			If i = -1 AndAlso intIndex <> 0 AndAlso dgvDateSchedule.Rows(intIndex).Cells("DateColumn").Value = dgvDateSchedule.Rows(intIndex - 1).Cells("DateColumn").Value Then
				strDate = ""
			Else
				' The key is the row Tag joined to the date text before "(", which is compared
				' with ViewDate in yyyy年MM月dd日 form.
				strDate = dgvDateSchedule.Rows(intIndex).Tag.ToString() & Convert.ToString(dgvDateSchedule.Rows(intIndex).Cells("DateColumn").Value).Split("("c)(0)
			End If
		Loop While strDate <> Format(ViewDate, "yyyy年MM月dd日")
		Return intIndex
	End Function

	''' <summary>
	''' 定期予定を予定に登録
	''' </summary>
	Private Sub SetRegularSchedule()
		Dim strSchedule As String
		Dim dtEnd As DateTime
		Dim intDays As Integer
		Dim dtNow As DateTime
		Dim dtStart As DateTime
		Dim strRegular() As String = File.ReadAllLines(Path.Combine(strPath, "RegularSchedule.dat"))
		Dim strLines() As String = File.ReadAllLines(Path.Combine(strPath, "Schedule.dat"))
		dtNow = Now
		dtStart = dtNow
		' The last line with a non-empty first field gives the latest scheduled date, and
		' generation starts the day after it. If there is none, it starts today.
		For i As Integer = strLines.Length - 1 To 0 Step -1
			If strLines(i).Split(ControlChars.Tab)(0) <> "" Then
				dtStart = CDate(strLines(i).Split(ControlChars.Tab)(0)).AddDays(1)
				Exit For
			End If
		Next
		dtEnd = dtNow.AddYears(Settings.Instance.ViewTerm2)
		' If dtStart is already past dtEnd, the count is zero or negative and the loop adds
		' nothing. With ViewTerm2 = 1 and the last date being today, about 364 days are generated.
		intDays = CInt(DateDiff(DateInterval.Day, dtStart, dtEnd))
		strSchedule = File.ReadAllText(Path.Combine(strPath, "Schedule.dat"))
		For j As Integer = 0 To intDays - 1
			Dim strDate As String = dtStart.AddDays(j).ToString("yyyy年MM月dd日")
			For l As Integer = 0 To strRegular.Length - 1
				Dim strTerm As String = strRegular(l).Split(ControlChars.Tab)(0)
				Dim strText As String = strRegular(l).Split(ControlChars.Tab)(1)
				If CheckDateSchedule(strTerm, strText, New String() {strDate, ""}) Then
					' The first match for a day writes the date. Later matches for the same day
					' append a line with an empty date field.
					If strSchedule.Contains(strDate) Then
						strSchedule = strSchedule & vbTab & strText & vbCrLf
					Else
						strSchedule = strSchedule & strDate & vbTab & strText & vbCrLf
					End If
				End If
			Next
		Next
		File.WriteAllText(Path.Combine(strPath, "Schedule.dat"), strSchedule)
	End Sub

	''' <summary>
	''' 処理中の情報を表示
	''' </summary>
	Private Sub SetInfomation(ByVal intMax As Integer, ByVal strInfo As String)
		' The label height is added before halving, so bar and label are centred as a pair. With a
		' client height of 400, a bar of 20 and a label of 14, the bar top is 197 and the label
		' top is 183.
		pbInfo.Left = CInt((ClientSize.Width - pbInfo.Width) / 2)
		pbInfo.Top = CInt((ClientSize.Height - pbInfo.Height + lblInfo.Height) / 2)
		lblInfo.Left = pbInfo.Left
		lblInfo.Top = pbInfo.Top - lblInfo.Height
		pbInfo.Maximum = intMax
		pbInfo.Value = 0
		lblInfo.Text = strInfo
		' Refresh repaints the label at once instead of waiting for the message loop.
		lblInfo.Refresh()
	End Sub

	''' <summary>
	''' 日付予定に行を追加
	''' </summary>
	Private Sub SetRowAdd(ByVal RowIndex As Integer)
		' The inserted row copies the date cells, check, diary and Tag from the row above, so it
		' belongs to the same day. Its schedule text stays empty.
		dgvDateSchedule.Rows.Insert(RowIndex + 1, New DataGridViewRow())
		dgvDateSchedule.Rows(RowIndex + 1).Cells("DateColumn").Value = dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").Value
		dgvDateSchedule.Rows(RowIndex + 1).Cells("DateColumn").ToolTipText = dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").ToolTipText
		dgvDateSchedule.Rows(RowIndex + 1).Cells("DateColumn").Style.ForeColor = dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").Style.ForeColor
		If Settings.Instance.JapaneseLunisolarVisible = 2 Then
			dgvDateSchedule.Rows(RowIndex + 1).Cells("JapaneseLunisolarColumn").Value = dgvDateSchedule.Rows(RowIndex).Cells("JapaneseLunisolarColumn").Value
			dgvDateSchedule.Rows(RowIndex + 1).Cells("JapaneseLunisolarColumn").Style.ForeColor = dgvDateSchedule.Rows(RowIndex).Cells("JapaneseLunisolarColumn").Style.ForeColor
		End If
		dgvDateSchedule.Rows(RowIndex + 1).Cells("CheckColumn").Value = dgvDateSchedule.Rows(RowIndex).Cells("CheckColumn").Value
		dgvDateSchedule.Rows(RowIndex + 1).Cells("DiaryColumn").Value = dgvDateSchedule.Rows(RowIndex).Cells("DiaryColumn").Value
		dgvDateSchedule.Rows(RowIndex + 1).Tag = dgvDateSchedule.Rows(RowIndex).Tag
	End Sub

	''' <summary>
	''' 次のアラームを設定
	''' </summary>
	Private Sub SetAlarm()
		' Nothing resets the DateTime to MinValue, which the loop treats as "no alarm found yet".
		dtAlarm = Nothing
		Dim strAlarm() As String = File.ReadAllLines(Path.Combine(strPath, "Alarm.dat"))
		Dim strItem() As String
		Dim dtDate As DateTime
		Dim intWeek, intIndex As Integer
		For Each strLine As String In strAlarm
			dtDate = Now
			strItem = strLine.Split(ControlChars.Tab)
			' A weekday entry moves today by i - w + 1, where i is its index in WEEKDAY_STRING and
			' w is today's Weekday (Sunday = 1). For example, i = 1 and w = 4 move back 2 days;
			' that time is already past, so 7 days are added.
			If strItem(0).Contains("曜日") Then
				intWeek = Weekday(dtDate, FirstDayOfWeek.Sunday)
				intIndex = WEEKDAY_STRING.IndexOf(strItem(0).Replace("曜日", ""))
				dtDate = dtDate.AddDays(intIndex - intWeek + 1)
				dtDate = DateTime.Parse(dtDate.ToString("yyyy/MM/dd") & " " & strItem(1) & ":00")
				If DateTime.Compare(dtDate, Now) <= 0 Then dtDate = dtDate.AddDays(7)
			Else
				' Other entries put the current year before the stored day text. A time already
				' passed this year rolls over to the next year.
				dtDate = DateTime.Parse(dtDate.Year.ToString() & "年" & strItem(0) & " " & strItem(1) & ":00")
				If DateTime.Compare(dtDate, Now) <= 0 Then dtDate = dtDate.AddYears(1)
			End If
			' Only the earliest upcoming alarm is kept. Its third field, if present, becomes the
			' message; otherwise the day and time are used.
			If dtAlarm.Equals(DateTime.MinValue) OrElse DateTime.Compare(dtAlarm, dtDate) > 0 Then
				dtAlarm = dtDate
				If strItem.Length = 3 Then
					strAlarmInfo = strItem(2)
				Else
					strAlarmInfo = strItem(0) & " " & strItem(1)
				End If
			End If
		Next
		' With no alarm lines, dtAlarm stays at MinValue and the timer is not started.
		If DateTime.Compare(dtAlarm, DateTime.MinValue) <> 0 Then
			If DateTime.Compare(Now, dtAlarm.AddDays(1)) < 0 Then
				tmAlarm.Interval = TIMER_INTERVAL
			Else
				tmAlarm.Interval = 86400000
			End If
			tmAlarm.Start()
		End If
	End Sub

	''' <summary>
	''' 全画面の幅を取得
	''' </summary>
	Private Function GetAllScreenWidth() As Object
		' The widths of all screens are added together, as if the screens were side by side, and
		' the sum is returned boxed as Object.
		Dim intWidth As Integer = 0
		For Each scr As Screen In Screen.AllScreens
			intWidth += scr.Bounds.Width
		Next
		Return intWidth
	End Function

	''' <summary>
	''' メモの番号を設定
	''' </summary>
	Private Sub SetdgvMemoIndex()
		' Rows are numbered from 1 in their current order, so this must run again after rows are
		' added, removed or moved.
		For Each row As DataGridViewRow In dgvMemo.Rows
			row.Cells("IndexColumn").Value = row.Index + 1
		Next
	End Sub

End Class
