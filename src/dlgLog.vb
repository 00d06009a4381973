''' <summary>
''' Shows past log entries in two linked grids and a text box. The date grid lists every day from
''' the first date in Log.dat up to the day before the main view's start. Each day carries holiday
''' marks, an optional lunisolar label, a check for days that have a TimeSchedule or Diary file, and
''' the log text. Load builds the time grid first, then fills the date grid, then adds checks and
''' log lines, and finally moves the current cell to the first row. That move raises
''' CurrentCellChanged, which turns the selected row into a yyyyMMdd.dat name in strFileName and
''' loads that day's time schedule and diary.
''' </summary>
Public Class dlgLog
    ''' <summary>
    ''' Holds the file name of the day now shown; it starts empty, so the first selected row never
    ''' matches and always loads.
    ''' </summary>
    Private strFileName As String = ""  ' 表示するスケジュール帳

    ''' <summary>
    ''' Builds the grid columns in code. The date grid gets Date, JapaneseLunisolar, Schedule and
    ''' Check in that order, and cmsCopy relies on Check being index 3. The time grid gets Time and
    ''' Schedule. Everything else finds columns by name.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        '  Dateカラムを追加 
        Dim aColumn As New DataGridViewTextBoxColumn
        aColumn.Name = "DateColumn"
        ' The header text is simply the column name.
        aColumn.HeaderText = aColumn.Name
        aColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        aColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' With auto-sizing off, the widths that SetdgvDateSchedule takes from Settings are kept.
        aColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        aColumn.ReadOnly = True
        dgvDateSchedule.Columns.Add(aColumn)

        '  JapaneseLunisolarカラムを追加 
        aColumn = New DataGridViewTextBoxColumn
        aColumn.Name = "JapaneseLunisolarColumn"
        aColumn.HeaderText = aColumn.Name
        aColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        aColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        aColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        aColumn.ReadOnly = True
        dgvDateSchedule.Columns.Add(aColumn)

        '  Scheduleカラムを追加 
        aColumn = New DataGridViewTextBoxColumn
        aColumn.Name = "ScheduleColumn"
        aColumn.HeaderText = aColumn.Name
        aColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        aColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' SetdgvDateSchedule later sets the whole grid ReadOnly, so this cell is not editable in
        ' practice.
        aColumn.ReadOnly = False
        dgvDateSchedule.Columns.Add(aColumn)

        '  Checkカラムを追加 
        Dim bColumn As New DataGridViewCheckBoxColumn
        bColumn.Name = "CheckColumn"
        bColumn.HeaderText = bColumn.Name
        bColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        bColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The check column has a fixed width of 24 and cannot be resized, unlike the text columns
        ' whose widths come from Settings.
        bColumn.Width = 24
        bColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        ' 列幅の変更を不可にする
        bColumn.Resizable = DataGridViewTriState.[False]
        bColumn.ReadOnly = True
        dgvDateSchedule.Columns.Add(bColumn)

        '  Timeカラムを追加 
        aColumn = New DataGridViewTextBoxColumn
        aColumn.Name = "TimeColumn"
        aColumn.HeaderText = aColumn.Name
        aColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        aColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        aColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        aColumn.ReadOnly = True
        ' This column and the next belong to dgvTimeSchedule, not the date grid.
        dgvTimeSchedule.Columns.Add(aColumn)

        '  Scheduleカラムを追加 
        aColumn = New DataGridViewTextBoxColumn
        ' Both grids have a column named ScheduleColumn; every lookup goes through a specific
        ' grid, so the names do not clash.
        aColumn.Name = "ScheduleColumn"
        aColumn.HeaderText = aColumn.Name
        aColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        aColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        aColumn.ReadOnly = False
        dgvTimeSchedule.Columns.Add(aColumn)


    End Sub

    ''' <summary>
    ''' The time grid is built first so its rows exist before a change of the date grid's current
    ''' cell triggers ReadTimeSchedule.
    ''' </summary>
    Private Sub dlgLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 時系列の設定
        Call SetdgvTimeSchedule()

        ' 日付データグリッドの設定 
        Call SetdgvDateSchedule()

        ' An empty Log.dat leaves the date grid with no rows; ReadDateSchedule reads row 0, so it
        ' must be skipped.
        If dgvDateSchedule.Rows.Count = 0 Then
            Exit Sub
        End If

        ' 日付データグリッドの読み込み処理
        Call ReadDateSchedule()

        ' セル移動
        dgvDateSchedule.CurrentCell = Nothing
        If dgvDateSchedule.Rows.Count <> 0 Then
            ' Clearing the current cell and then setting it to row 0 makes CurrentCellChanged
            ' fire, which loads the first day's time schedule and diary.
            dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(0).Cells("DateColumn")   ' 最初のセルへ
        End If
    End Sub

    ''' <summary>
    ''' The form disposes itself once it has closed.
    ''' </summary>
    Private Sub dlgLog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the text of the date grid's current cell; the time grid's cells are never copied,
    ''' even when the menu is opened from that grid.
    ''' </summary>
    Private Sub cmsCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsCopy.Click
        ' セルの内容を文字列にしてクリップボードに設定する
        ' With no log lines the date grid has no rows and no current cell; the time grid still has the menu.
        If dgvDateSchedule.CurrentCell Is Nothing OrElse Convert.ToString(dgvDateSchedule.CurrentCell.Value) = "" Then Exit Sub
        ' Index 3 is CheckColumn, by the order the constructor adds the columns.
        If dgvDateSchedule.CurrentCell.ColumnIndex = 3 Then Exit Sub

        Clipboard.SetDataObject(Convert.ToString(dgvDateSchedule.CurrentCell.Value))
    End Sub

    ''' <summary>
    ''' Opens the search dialog modally, owned by this form, and hands it the date grid.
    ''' </summary>
    Private Sub cmsSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSearch.Click
        Dim dlg As New dlgSearch(dgvDateSchedule)
        dlg.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Rows without a Tag are ignored. Inserted duplicate rows copy their Tag, so selecting them
    ''' reloads nothing new because their file name is the same.
    ''' </summary>
    Private Sub dgvDateSchedule_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDateSchedule.CurrentCellChanged
        '=========================================================================
        ' データグリッドのセルが変更された時に発生
        '=========================================================================
        Dim strSelectFileName As String ' 選択されたスケジュール帳

        If dgvDateSchedule.CurrentRow Is Nothing OrElse dgvDateSchedule.CurrentRow.Tag Is Nothing Then
            ' NOP
        Else
            ' 年の表示を行う
            tstxtYear.Text = CStr(dgvDateSchedule.CurrentRow.Tag)

            ' 選択された行から対象スケジュール帳の取り出し
            strSelectFileName = Convert.ToString(dgvDateSchedule.CurrentRow.Cells("DateColumn").Value)
            ' Example: Tag "2023年" and label "05月03日(祝)" give "2023年05月03日", which is parsed and
            ' formatted as "20230503.dat", the name used under both TimeSchedule and Diary.
            strSelectFileName = Format(Convert.ToDateTime(tstxtYear.Text & strSelectFileName.Split("("c)(0)), "yyyyMMdd") & ".dat"

            ' 表示するスケジュール帳が同一であれば後続処理は行わない
            If strFileName = strSelectFileName Then Exit Sub

            ' 表示するスケジュール帳を設定
            strFileName = strSelectFileName

            ' 時系列データグリッドの読み込み処理
            Call ReadTimeSchedule()

            ' 日誌の読み込み
            Call ReadDiary()


        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the date grid with one row per calendar day, setting the year as the row Tag and
    ''' the date label as "MM月dd日(weekday)". ReadDateSchedule depends on this layout, and so does
    ''' CurrentCellChanged.
    ''' </summary>
    Private Sub SetdgvDateSchedule()
        dgvDateSchedule.Rows.Clear()

        ' 日付データグリッドの設定 
        dgvDateSchedule.ImeMode = ImeMode.Off   ' 日付データグリッドの入力モードを設定
        ' The IME is first forced off and is turned on only when the InputMode setting is True.
        If Settings.Instance.InputMode = True Then
            dgvDateSchedule.ImeMode = ImeMode.On   ' 日付データグリッドの入力モードを設定
        End If
        dgvDateSchedule.Columns("DateColumn").Width = Settings.Instance.DateColumnWidth
        ' The lunisolar column becomes visible only when JapaneseLunisolarVisible is 2.
        dgvDateSchedule.Columns("JapaneseLunisolarColumn").Width = Settings.Instance.JapaneseLunisolarColumnWidth

        '   日付データグリッドのカラムをマニュアルサイズに設定
        dgvDateSchedule.Columns("ScheduleColumn").FillWeight = 100.0F

        ' 旧暦データ列の可視制御
        dgvDateSchedule.Columns("JapaneseLunisolarColumn").Visible = (Settings.Instance.JapaneseLunisolarVisible = 2)
        dgvDateSchedule.Columns("CheckColumn").Visible = True


        ' 祝日ファイルの読み込み
        Dim strHoliday() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(MainModule.strPath, "Holiday.dat"))

        ' Logファイルの読み込み
        Dim strLogs() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(MainModule.strPath, "Log.dat"))
        ' With no log lines, no rows are added, and Load then stops before ReadDateSchedule.
        If strLogs.Length = 0 Then
            Exit Sub
        End If

        ' 先頭行の日付を取得
        Dim dtmTarget As Date = Date.Parse(strLogs(0).Split(vbTab)(0))    ' 日付を取得

        ' Rows run from the first log date to dtmViewEnd, the day before the main calendar's first
        ' row (today minus ViewTerm1 years). For example, if the first log date is 128 days before
        ' dtmViewEnd, 129 rows are added and the last is dtmViewEnd.
        Dim dtmViewStart As DateTime = Now.AddYears(Settings.Instance.ViewTerm1 * -1)
        Dim dtmViewEnd As DateTime = dtmViewStart.AddDays(-1)
        ' Adding 1 counts both end days, so the first log date and dtmViewEnd each get a row.
        Dim intRows As Integer = CInt(DateDiff(DateInterval.Day, dtmTarget, dtmViewEnd)) + 1

        Dim strYear As String
        Dim strMonth As String
        Dim intWeekOfDay As Integer
        Dim strHolidayName As String
        Dim dtmTargetPrev As DateTime
        ' blnTempHoliday carries a pending substitute holiday from a holiday on a Sunday to the
        ' next day that is not itself a holiday.
        Dim blnTempHoliday As Boolean

        ' 行数の調整
        blnTempHoliday = False
        ' All rows are added at once and then filled by index, so row n is n days after the first
        ' log date until ReadDateSchedule inserts extra rows.
        dgvDateSchedule.Rows.Add(intRows)

        ' 先頭行から探索終了行まで
        For intRow As Integer = 0 To intRows - 1
            ' 年を編集
            dgvDateSchedule.Rows(intRow).Tag = Format(dtmTarget, "yyyy") & "年"

            ' 月日+曜日を編集
            strMonth = Format(dtmTarget, "MM月dd日")
            ' Weekday gives 1 for Sunday through 7 for Saturday. The value 8 is used below for a
            ' holiday, so it indexes WEEKDAY_STRING and WeekdayColor at value minus 1.
            intWeekOfDay = Weekday(dtmTarget)

            ' 祝日の有無を検出する
            strHolidayName = GetHolidayName(strHoliday, strMonth, intWeekOfDay, Convert.ToInt32(dgvDateSchedule.Rows(intRow).Tag.ToString.Replace("年", "")))
            ' A holiday on a Sunday sets the pending flag. Any holiday then switches to weekday
            ' slot 8, so both its label letter and its color come from the holiday entry.
            If strHolidayName <> "" Then
                ' 振り替え休日の有無を検出する
                If intWeekOfDay = 1 Then
                    blnTempHoliday = True
                End If
                intWeekOfDay = 8
            End If

            ' The later checks look for "(日)" and "(祝)" in this label, and ReadDateSchedule strips
            ' "(祝)", so the label format must stay as built here.
            dgvDateSchedule.Rows(intRow).Cells("DateColumn").Value = strMonth & "(" & WEEKDAY_STRING.Substring(intWeekOfDay - 1, 1) & ")"

            '旧暦を定数から取得し、設定する
            Dim intJapaneseLunisolarIndex As Integer = GetJapaneseLunisolarIndex(dtmTarget)
            ' With setting 1 the lunisolar label goes into the date tooltip, with 2 into its own
            ' column with a per-index color, and with any other value nowhere.
            If Settings.Instance.JapaneseLunisolarVisible = 1 Then
                ' JAPANESE_LUNISOLAR is a space-separated list, and GetJapaneseLunisolarIndex
                ' picks the entry for this date.
                dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText = JAPANESE_LUNISOLAR.Split(" "c)(intJapaneseLunisolarIndex)
            ElseIf Settings.Instance.JapaneseLunisolarVisible = 2 Then
                dgvDateSchedule.Rows(intRow).Cells("JapaneseLunisolarColumn").Value = JAPANESE_LUNISOLAR.Split(" "c)(intJapaneseLunisolarIndex)
                ' The color comes from the same index as the label, so the list and the
                ' JapaneseLunisolarColor setting must line up.
                dgvDateSchedule.Rows(intRow).Cells("JapaneseLunisolarColumn").Style.ForeColor = Settings.Instance.JapaneseLunisolarColor(intJapaneseLunisolarIndex)
            End If

            ' 祝日があればToolTipを表示する
            dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText = (dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText & " " & strHolidayName).Trim()

            ' 曜日の色を置き換える
            dgvDateSchedule.Rows(intRow).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(intWeekOfDay - 1)

            ' 振り替え休日を検出する
            If intWeekOfDay <> 8 And blnTempHoliday = True Then
                ' The first non-holiday day after a Sunday holiday gets "振替休日" and the holiday
                ' color, and the flag is cleared so only one day is marked. Example: a Sunday
                ' holiday followed by a Monday holiday marks Tuesday.
                dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText = (dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText & " " & "振替休日").Trim()
                dgvDateSchedule.Rows(intRow).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(7)
                blnTempHoliday = False
            End If
            ' 当日が祝日で、前日が日曜・祝日でなく、前々日が祝日の場合に前日のToolTipに「国民の休日」を追加する
            If intRow > 0 AndAlso intWeekOfDay = 8 AndAlso Convert.ToString(dgvDateSchedule.Rows(intRow - 1).Cells("DateColumn").Value).Contains("(日)") = False AndAlso Convert.ToString(dgvDateSchedule.Rows(intRow - 1).Cells("DateColumn").Value).Contains("(祝)") = False Then
                ' Day two back is recomputed from the holiday list rather than read from the grid,
                ' since no row exists two back when intRow is 1. Example: holidays on the 15th and
                ' the 17th with a Tuesday 16th mark the 16th. This overwrites strMonth and
                ' intWeekOfDay, which nothing later in this iteration reads.
                dtmTargetPrev = dtmTarget.AddDays(-2)
                strYear = Format(dtmTargetPrev, "yyyy")
                strMonth = Format(dtmTargetPrev, "MM月dd日")
                intWeekOfDay = Weekday(dtmTargetPrev)
                strHolidayName = GetHolidayName(strHoliday, strMonth, intWeekOfDay, CInt(strYear))
                If strHolidayName <> "" Then
                    dgvDateSchedule.Rows(intRow - 1).Cells("DateColumn").ToolTipText = (dgvDateSchedule.Rows(intRow - 1).Cells("DateColumn").ToolTipText & " " & "国民の休日").Trim()
                    ' Index 7 is the holiday color, the same one used for slot 8.
                    dgvDateSchedule.Rows(intRow - 1).Cells("DateColumn").Style.ForeColor = Settings.Instance.WeekdayColor(7)
                End If
            End If

            ' 次の日付
            dtmTarget = dtmTarget.AddDays(1)
        Next

        ' コンテキストメニューの設定
        dgvDateSchedule.ContextMenuStrip = cmsMenu

        ' 行全体選択
        dgvDateSchedule.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Selected rows use the foreground color from GetForeColor and the SelectionColor setting
        ' as the background.
        dgvDateSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
        dgvDateSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

        '   日付データグリッドの入力を受け付けないよう設定をおこなう
        dgvDateSchedule.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Builds one day of time rows: 24 hourly rows when ViewTimeIndex is 0, or 48 half-hour rows
    ''' when it is 1. Hours outside ViewTime1 to ViewTime2 are hidden, and the row for the current
    ''' time becomes current.
    ''' </summary>
    Private Sub SetdgvTimeSchedule()
        ' データグリッドの初期化
        dgvTimeSchedule.Rows.Clear()

        ' 時系列データグリッドの設定 
        If Settings.Instance.InputMode = True Then
            ' Unlike the date grid, the IME here is only ever switched on and never forced off.
            dgvTimeSchedule.ImeMode = ImeMode.On   ' 時系列データグリッドの入力モードを設定
        End If
        dgvTimeSchedule.Columns("TimeColumn").Width = Settings.Instance.TimeColumnWidth

        '   時系列データグリッドのカラムをマニュアルサイズに設定
        dgvTimeSchedule.Columns("ScheduleColumn").FillWeight = 100.0F

        ' 行数の設定(1日分)
        dgvTimeSchedule.Rows.Add(24 * (Settings.Instance.ViewTimeIndex + 1))


        ' Timeカラムに時刻を設定
        For intRow As Integer = 0 To (dgvTimeSchedule.Rows.Count - 1) Step Settings.Instance.ViewTimeIndex + 1
            ' The loop steps by ViewTimeIndex+1, so each pass labels one hour. In hourly mode row
            ' 23 reads "23:00 ～ 24:00".
            If Settings.Instance.ViewTimeIndex = 0 Then
                ' 0:00～1:00を表示(時単位)
                dgvTimeSchedule.Rows(intRow).Cells("TimeColumn").Value = Format(intRow, "00") & ":00 ～ " & Format(intRow + 1, "00") & ":00"
            Else
                ' 0:00～0:30、0:30～1:00を表示(30分単位)
                dgvTimeSchedule.Rows(intRow).Cells("TimeColumn").Value = Format(intRow / 2, "00") & ":00 ～ " & Format(intRow / 2, "00") & ":30"
                ' Rows come in even/odd pairs, so intRow/2 is a whole hour. Example: intRow 18
                ' gives "09:00 ～ 09:30" and row 19 gives "09:30 ～ 10:00".
                dgvTimeSchedule.Rows(intRow + 1).Cells("TimeColumn").Value = Format(intRow / 2, "00") & ":30 ～ " & Format(intRow / 2 + 1, "00") & ":00"
            End If
        Next

        ' Hides the rows before hour ViewTime1. Example: ViewTime1 7 in half-hour mode hides rows
        ' 0 to 13.
        For intRow As Integer = 0 To Settings.Instance.ViewTime1 * (Settings.Instance.ViewTimeIndex + 1) - 1
            dgvTimeSchedule.Rows(intRow).Visible = False
        Next
        ' Hides the rows from hour ViewTime2 to the end. Example: ViewTime2 20 in half-hour mode
        ' hides rows 40 to 47.
        For intRow As Integer = Settings.Instance.ViewTime2 * (Settings.Instance.ViewTimeIndex + 1) To 24 * (Settings.Instance.ViewTimeIndex + 1) - 1
            dgvTimeSchedule.Rows(intRow).Visible = False
        Next
        Dim dtmNow As DateTime = Now
        ' If the current hour's first row is visible it becomes current. Example: at 14:45 in
        ' half-hour mode row 28 is chosen, then row 29.
        If dgvTimeSchedule.Rows(dtmNow.Hour * (Settings.Instance.ViewTimeIndex + 1)).Visible = True Then
            dgvTimeSchedule.CurrentCell = dgvTimeSchedule.Rows(dtmNow.Hour * (Settings.Instance.ViewTimeIndex + 1)).Cells("TimeColumn")
            If Settings.Instance.ViewTimeIndex = 1 And dtmNow.Minute >= 30 Then
                dgvTimeSchedule.CurrentCell = dgvTimeSchedule.Rows(dgvTimeSchedule.CurrentCell.RowIndex + 1).Cells("TimeColumn")
            End If
        Else
            ' Otherwise the first visible row, at hour ViewTime1, becomes current.
            dgvTimeSchedule.CurrentCell = dgvTimeSchedule.Rows(Settings.Instance.ViewTime1 * (Settings.Instance.ViewTimeIndex + 1)).Cells("TimeColumn")
        End If
        ' Scrolls so the current row is at the top of the view.
        dgvTimeSchedule.FirstDisplayedScrollingRowIndex = dgvTimeSchedule.CurrentCell.RowIndex

        ' コンテキストメニューの設定
        dgvTimeSchedule.ContextMenuStrip = cmsMenu

        ' 行全体選択
        dgvTimeSchedule.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' The selection colors match those of the date grid.
        dgvTimeSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
        dgvTimeSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

        '   時系列データグリッドの入力を受け付けないよう設定をおこなう
        dgvTimeSchedule.ReadOnly = True


    End Sub

    ''' <summary>
    ''' First checks every day that has a TimeSchedule or Diary file, then writes the Log.dat lines
    ''' into ScheduleColumn, adding extra rows for dates with several lines. Checking must come
    ''' first, because it turns day offsets straight into row indexes, which only holds before rows
    ''' are inserted.
    ''' </summary>
    Private Sub ReadDateSchedule()
        Dim intRow As Integer = 0
        Dim strFiles() As String

        ' 時系列ディレクトリを取得
        strFiles = System.IO.Directory.GetFiles(System.IO.Path.Combine(MainModule.strPath, "TimeSchedule"), "*.dat")
        For Each strFile As String In strFiles
            Dim strDay As String
            ' 該当時系列表示データグリッドの行の取得

            strDay = System.IO.Path.GetFileName(strFile).Replace(".dat", "")
            ' Inserting from the right keeps the earlier offsets valid. Example: "20230503"
            ' becomes "20230503日", then "202305月03日", then "2023年05月03日".
            strDay = strDay.Insert(8, "日").Insert(6, "月").Insert(4, "年")

            ' The row index is the number of days from row 0's date, built from its Tag and label
            ' with "(祝)" removed, to the date in the file name.
            intRow = CInt(DateDiff(DateInterval.Day, Date.Parse(dgvDateSchedule.Rows(0).Tag & Convert.ToString(dgvDateSchedule.Rows(0).Cells("DateColumn").Value).Replace("(祝)", "")), Date.Parse(strDay)))

            ' Files dated before the first row are ignored.
            If intRow < 0 Then
                ' 年をまたぐ部分の対応
            Else
                ' Files dated after the last row are skipped.
                If intRow >= dgvDateSchedule.Rows.Count Then
                    Continue For
                End If
                ' CheckBoxの列を有に設定
                dgvDateSchedule.Rows(intRow).Cells("CheckColumn").Value = True
            End If

        Next

        ' 日記ディレクトリを取得
        strFiles = System.IO.Directory.GetFiles(System.IO.Path.Combine(MainModule.strPath, "Diary"), "*.dat")
        ' Diary files are matched to rows in the same way as time-schedule files and set the same
        ' check.
        For Each strFile As String In strFiles
            Dim strDay As String

            strDay = System.IO.Path.GetFileName(strFile).Replace(".dat", "")
            strDay = strDay.Insert(8, "日").Insert(6, "月").Insert(4, "年")

            intRow = CInt(DateDiff(DateInterval.Day, Date.Parse(dgvDateSchedule.Rows(0).Tag & Convert.ToString(dgvDateSchedule.Rows(0).Cells("DateColumn").Value).Replace("(祝)", "")), Date.Parse(strDay)))

            If intRow < 0 Then
                ' 年をまたぐ部分の対応
            Else
                If intRow >= dgvDateSchedule.Rows.Count Then
                    Continue For
                End If
                ' CheckBoxの列を有に設定
                dgvDateSchedule.Rows(intRow).Cells("CheckColumn").Value = True
            End If

        Next


        ' Walks the rows and the log lines together, and intRow only moves forward. Lines must
        ' therefore be in ascending date order, because an earlier date would run intRow past the
        ' end.
        intRow = 0
        Dim strRowDate As String = dgvDateSchedule.Rows(intRow).Tag.ToString() & Convert.ToString(dgvDateSchedule.Rows(intRow).Cells("DateColumn").Value).Split("("c)(0)
        Dim strLogs() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(MainModule.strPath, "Log.dat"))
        ' Holds the date of the previous log line and is used both to fill blank dates and to
        ' detect a repeated date.
        Dim strDuplication As String = ""
        For intLogs As Integer = 0 To strLogs.Length - 1
            ' Logファイルの内容を展開する
            Dim strSeparate() As String = strLogs(intLogs).Split(vbTab)

            ' 日付が空の場合は直前の日付を使用する
            If strSeparate(0) = "" Then
                ' A blank date field means the line belongs to the previous line's date.
                strSeparate(0) = strDuplication
            End If

            ' 同一日付の行まで移動する
            Do While Date.Parse(strSeparate(0)) <> Date.Parse(strRowDate)
                ' 次の行へ
                intRow += 1

                ' 終了チェック
                If intRow >= dgvDateSchedule.Rows.Count Then
                    ' The line is dropped when no row has its date. Because intRow stays past the
                    ' end, each later line with a different date is dropped too.
                    Continue For
                End If

                strRowDate = dgvDateSchedule.Rows(intRow).Tag.ToString() & Convert.ToString(dgvDateSchedule.Rows(intRow).Cells("DateColumn").Value).Split("("c)(0)
            Loop

            ' 同一日付の最終行まで移動する
            Do While intRow < dgvDateSchedule.Rows.Count - 1
                ' Moves to the last row already holding this date, so a third line for the same
                ' date goes below the second.
                strRowDate = dgvDateSchedule.Rows(intRow + 1).Tag.ToString() & Convert.ToString(dgvDateSchedule.Rows(intRow + 1).Cells("DateColumn").Value).Split("("c)(0)
                If Date.Parse(strSeparate(0)) <> Date.Parse(strRowDate) Then
                    Exit Do
                End If
                intRow += 1
            Loop

            ' A repeat of the previous date gets a new row just below, copying the label, tooltip,
            ' colors, lunisolar text, check and Tag. Example: two lines for 2023/05/03 fill that
            ' day's row and then an inserted one.
            If strDuplication = strSeparate(0) Then
                ' Inserting shifts later rows down; this is fine because the walk always goes by
                ' current index.
                dgvDateSchedule.Rows.Insert(intRow + 1, New DataGridViewRow)

                dgvDateSchedule.Rows(intRow + 1).Cells("DateColumn").Value = dgvDateSchedule.Rows(intRow).Cells("DateColumn").Value
                dgvDateSchedule.Rows(intRow + 1).Cells("DateColumn").ToolTipText = dgvDateSchedule.Rows(intRow).Cells("DateColumn").ToolTipText
                dgvDateSchedule.Rows(intRow + 1).Cells("DateColumn").Style.ForeColor = dgvDateSchedule.Rows(intRow).Cells("DateColumn").Style.ForeColor
                If Settings.Instance.JapaneseLunisolarVisible = 2 Then
                    dgvDateSchedule.Rows(intRow + 1).Cells("JapaneseLunisolarColumn").Value = dgvDateSchedule.Rows(intRow).Cells("JapaneseLunisolarColumn").Value
                    dgvDateSchedule.Rows(intRow + 1).Cells("JapaneseLunisolarColumn").Style.ForeColor = dgvDateSchedule.Rows(intRow).Cells("JapaneseLunisolarColumn").Style.ForeColor
                End If
                dgvDateSchedule.Rows(intRow + 1).Cells("CheckColumn").Value = dgvDateSchedule.Rows(intRow).Cells("CheckColumn").Value
                dgvDateSchedule.Rows(intRow + 1).Tag = dgvDateSchedule.Rows(intRow).Tag
                intRow += 1
            End If

            ' The second tab field is the log text, and an optional third field is a color passed
            ' to GetColor.
            dgvDateSchedule.Rows(intRow).Cells("ScheduleColumn").Value = strSeparate(1)

            '色指定がある場合
            If strSeparate.Length = 3 Then
                dgvDateSchedule.Rows(intRow).Cells("ScheduleColumn").Style.ForeColor = GetColor(strSeparate(2))
            End If

            strDuplication = strSeparate(0)

            ' Refreshes the date of the current row for the next log line's comparison.
            If intRow < dgvDateSchedule.Rows.Count Then
                strRowDate = dgvDateSchedule.Rows(intRow).Tag.ToString() & Convert.ToString(dgvDateSchedule.Rows(intRow).Cells("DateColumn").Value).Split("("c)(0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the text cells, then fills them from TimeSchedule/strFileName, which holds one line
    ''' per hour; a missing or empty file leaves the grid blank.
    ''' </summary>
    Private Sub ReadTimeSchedule()
        '=========================================================================
        ' 時系列データグリッドの読み込み処理
        '=========================================================================

        ' データグリッドの初期化 
        For Row As Integer = 0 To (dgvTimeSchedule.Rows.Count - 1)
            ' Only the values are cleared here; cell colors set for an earlier day remain.
            dgvTimeSchedule.Rows(Row).Cells("ScheduleColumn").Value = ""
        Next

        ' スケジュール帳が存在しない場合は処理を終了する
        If Not System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.Combine(MainModule.strPath, "TimeSchedule"), strFileName)) Then
            Exit Sub
        End If

        ' 時系列ファイルの読み込み
        Dim strTimeSchedules() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(System.IO.Path.Combine(MainModule.strPath, "TimeSchedule"), strFileName))
        If strTimeSchedules.Length = 0 Then
            Exit Sub
        End If

        ' スケジュールの読み込み
        For Row As Integer = 0 To (dgvTimeSchedule.Rows.Count - 1) Step Settings.Instance.ViewTimeIndex + 1
            ' The file line index is the hour: Row in hourly mode, or Row/2 in half-hour mode,
            ' where Row is always even.
            Dim strDataArray() As String = strTimeSchedules(CInt(Row / (Settings.Instance.ViewTimeIndex + 1))).Split(vbTab)
            ' 情報としてデータが抜かれた場合の対応
            If strDataArray.Length <= 2 Then
                ' A line with one or two fields gives text and an optional color for the hour's
                ' first row only.
                dgvTimeSchedule.Rows(Row).Cells("ScheduleColumn").Value = strDataArray(0)
                If strDataArray.Length = 2 Then
                    dgvTimeSchedule.Rows(Row).Cells("ScheduleColumn").Style.ForeColor = GetColor(strDataArray(1))
                End If
            Else
                ' A line with four or more fields holds first-half text and color, then
                ' second-half text and color. The second half is shown only in half-hour mode, in
                ' row Row+1.
                dgvTimeSchedule.Rows(Row).Cells("ScheduleColumn").Value = strDataArray(0)
                dgvTimeSchedule.Rows(Row).Cells("ScheduleColumn").Style.ForeColor = GetColor(strDataArray(1))
                If Settings.Instance.ViewTimeIndex = 1 Then
                    dgvTimeSchedule.Rows(Row + 1).Cells("ScheduleColumn").Value = strDataArray(2)
                    dgvTimeSchedule.Rows(Row + 1).Cells("ScheduleColumn").Style.ForeColor = GetColor(strDataArray(3))
                End If
            End If


        Next

    End Sub

    ''' <summary>
    ''' Empties the box first, so a day without a diary file shows nothing, and then loads the whole
    ''' file as text.
    ''' </summary>
    Private Sub ReadDiary()
        '=========================================================================
        ' 日記の読み込み処理
        '=========================================================================
        txtDiary.Text = "" ' テキストボックスの初期化
        ' 日記がない場合は読み込み処理をスキップ
        If Not System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.Combine(MainModule.strPath, "Diary"), strFileName)) Then
            Exit Sub
        End If

        ' 日記ファイルの読み込み
        txtDiary.Text = System.IO.File.ReadAllText(System.IO.Path.Combine(System.IO.Path.Combine(MainModule.strPath, "Diary"), strFileName))
    End Sub

End Class
